' Opens the two shared pickers used by the entry forms: a calendar for dates and a lookup grid for
' code tables. SelectDate puts the incoming date text into yyyy/MM/dd form, shows the UseDate
' form, and returns the resulting text in the same format. Blank text and the empty mask come back
' unchanged. GetHelp maps a lookup code to a title, 1-based column headings and a SQL query, and
' has sHelp.gHelp show the grid. It then joins the chosen row's columns with "|_|" as the caller's
' output code asks, or returns the caller's own cData1 when the grid returns False.
Imports System.IO.SearchOption

Module ShowHelp
    ''' <summary>
    ''' leX receives the picker's Boolean result. le勾選整批 and OpCancelVs are passed straight through
    ''' to SelectFormDate.
    ''' </summary>
    Public Function SelectDate(Optional cYmd As String = "", Optional strUser As String = "", Optional OpCancelVs As Boolean = False, Optional ByRef le勾選整批 As Boolean = False, Optional ByRef leX As Boolean = False) As String
        Dim cHelp As String
        Dim cYmd_Temp As String
        ' cYmd_Temp keeps the caller's raw text, because cYmd itself may be reformatted below. The
        ' picker receives cYmd_Temp, and cYmd_Temp is what the function finally returns.
        cYmd_Temp = cYmd
        Try
            '2017/02/10 改正日曆格式yyyy/MM/dd
            If Len(cYmd) = 10 Then
                If IsDate(cYmd) Then
                    ' Example: "2017-02-10" passes IsDate and becomes "2017/02/10", which is the
                    ' start date handed to the picker.
                    cYmd = FormatDay(CDate(cYmd), "yyyy/MM/dd")
                    cHelp = cYmd
                Else
                    cHelp = FormatDay(CDate(Cdays), "yyyy/MM/dd")
                End If
            Else
                cHelp = FormatDay(CDate(Cdays), "yyyy/MM/dd")
            End If
            Dim fcal As New UseDate()
            ' cHelp is the date the calendar opens on. cYmd_Temp is the value that is formatted on
            ' return.
            Dim lResult As Boolean = fcal.SelectFormDate(cHelp, cYmd_Temp, strUser, OpCancelVs, le勾選整批)
            ' Any exception in this block is swallowed, so if the form cannot be created or shown,
            ' leX keeps whatever the caller passed in.
            leX = lResult
            fcal.Close()
            fcal.Dispose()

        Catch ex As Exception

        End Try
        '2016/11/24:將Winbook的日期給換成EZRp格式
        Try
            ' Dashes are turned into slashes so that both "2017-02-10" and "2017/02/10" are
            ' handled alike by the mask test and CDate.
            cYmd_Temp = cYmd_Temp.Replace("-", "/")
            ' The empty input mask or a blank value means no date was chosen. It is returned as is
            ' rather than run through CDate, which would throw.
            If cYmd_Temp = "____/__/__" Or cYmd_Temp.Trim = "" Then
                SelectDate = cYmd_Temp
            Else
                SelectDate = FormatDay(CDate(cYmd_Temp), "yyyy/MM/dd")
            End If
        Catch ex As Exception
            ' Text that CDate cannot parse is returned unformatted, after the dash replacement,
            ' instead of raising an error to the caller.
            SelectDate = cYmd_Temp
        End Try
    End Function
    ''' <summary>
    ''' Declared without As, so the String in cHelpS is returned as Object. Only some cIn codes use
    ''' cData1, cData2, staffin and form_name, and combohouse is not read.
    ''' </summary>
    Public Function GetHelp(ByVal cIn As String,
                            ByVal cOut As String,
                            Optional ByVal cData1 As String = "",
                            Optional ByVal cData2 As String = "",
                            Optional ByVal cData3 As String = "",
                            Optional ByVal cData4 As String = "",
                            Optional ByVal staffin As Boolean = True,
                            Optional ByRef combohouse As ComboBox = Nothing,
                            Optional form_name As String = "")
        'cIn:動作指令
        'cOut:接收地
        Dim nHelp As Boolean
        ' The arrays are ReDim'd per case with index 0 unused, so column n of the grid is element
        ' n. A cIn with no case leaves them Nothing and cSql empty.
        Dim cHead() As String = Nothing
        Dim nHSize() As String = Nothing
        Dim sHelpOut() As String = Nothing
        Dim cHeadTx As String = ""
        Dim cSql As String = ""
        Dim cHelp As String = ""
        Dim cHelpS As String = ""
        Dim strField As String = ""
        Select Case cIn
            Case "1" '//人員資料
                ReDim cHead(3)
                ReDim nHSize(3)
                ReDim sHelpOut(3)
                cHeadTx = "人員資料"
                cHead(1) = "員工碼"
                cHead(2) = "顯示名稱"
                cHead(3) = "真實姓名"
                strField = "A01,C02 as C01,C26 as C02"
                cSql = "select " & strField & " from TBA007 "
                If staffin Then
                    ' staffin True lists rows whose C22 is empty, and False lists rows whose C22
                    ' is filled. cData1 is a code prefix with single quotes doubled.
                    cSql = cSql & " where C22='' and  A01 like '" & Replace(cData1, "'", "''") & "%' "
                Else
                    cSql = cSql & " where C22<>'' and  A01 like '" & Replace(cData1, "'", "''") & "%' "
                End If


                ' A non-blank cData2 adds one row with an empty code and the label 清除選擇. Picking
                ' it hands back an empty employee code. The row comes from TBA007, so it appears
                ' only when that table has at least one row.
                If cData2.Trim <> "" Then
                    cSql = cSql & " union all"
                    cSql = cSql & " select Top 1 ''" & " as A01," & "'清除選擇' as C01," & "'清除選擇' as C02" & " from TBA007"
                End If
                ' The ORDER BY applies to the whole UNION ALL, so the empty-code row sorts first.
                cSql = cSql & " order by A01"
            Case "3" '//廠商資料查詢
                ReDim cHead(2)
                ReDim nHSize(2)
                ReDim sHelpOut(2)
                cHeadTx = "廠商資料查詢"
                cHead(1) = "廠商代號"
                cHead(2) = "廠商名稱"
                ' A blank cData1 lists every vendor. Otherwise the list is limited to codes
                ' starting with it.
                If Trim(cData1) = "" Then
                    cSql = "select A01,C02 from TBA006 order by 1"
                Else
                    cSql = "select A01,C02 from TBA006 where A01 like '" & Replace(cData1, "'", "''") & "%' order by 1"
                End If

            Case "4" '//收款方式
                'PuC140:帳務模式("B"五大碼模式|其餘是F99模式)
                ReDim cHead(3)
                ReDim nHSize(3)
                ReDim sHelpOut(3)
                cHeadTx = "收款方式"
                cHead(1) = "方式代號"
                cHead(2) = "方式名稱"
                cHead(3) = "自動沖帳"
                'TBB009AC:收款方式檔(01郵政劃撥|04統一發票|05郵儲匯款|0x其他類)
                If PuC140 = "B" Then
                    ' In mode B, only frmDailySale hides code 00004, and every other form sees all
                    ' methods. In any other mode, 00004 is always hidden.
                    If form_name <> "" Then
                        If form_name = "frmDailySale" Then
                            cSql = " select A01,C01,C02 from TBB009AC where A01 <> '00004'"
                        Else
                            ' where 1=1 lets the optional cData1 exclusion below be added with a
                            ' plain " and".
                            cSql = " select A01,C01,C02 from TBB009AC where 1=1"
                        End If
                    Else
                        cSql = " select A01,C01,C02 from TBB009AC where 1=1"
                    End If
                Else
                    cSql = " select A01,C01,C02 from TBB009AC where A01 <> '00004'"   ' for_DailySaleSalary
                End If
                If cData1.Trim <> "" Then '邏輯艾特會傳入要排除的項目到cData1
                    ' Example: mode B, form_name "" and cData1 "00001" give "select A01,C01,C02
                    ' from TBB009AC where 1=1 and A01<>'00001' order by A01".
                    cSql = cSql & String.Format(" and A01<>'{0}'", Replace(cData1, "'", "''"))
                End If
                cSql = cSql & " order by A01"
            Case "5" '//商品資料查詢
                ReDim cHead(2)
                ReDim nHSize(2)
                ReDim sHelpOut(2)
                cHeadTx = "商品資料查詢"
                cHead(1) = "商品代號"
                cHead(2) = "名稱"
                If Trim(cData1) = "" Then
                    cSql = "select A01,C01 from TBA011  order by 1"
                Else
                    cSql = "select A01,C01 from TBA011 Where A01 like '" & Replace(cData1, "'", "''") & "%' order by 1"
                End If

            Case "6" '//服務項目查詢:排除組襯
                ReDim cHead(3)
                ReDim nHSize(3)
                ReDim sHelpOut(3)
                cHeadTx = "服務項目查詢"
                cHead(1) = "服務代號"
                cHead(2) = "簡稱"
                cHead(3) = "名稱"
                If Trim(cData1) = "" Then
                    ' rtrim(C01) <>'' drops service items whose short name is blank or only
                    ' spaces.
                    cSql = "select A01,C01,C03 from TBA015 where rtrim(C01) <>'' order by 1"
                Else
                    cSql = "select A01,C01,C03 from TBA015 Where rtrim(C01) <>'' and A01 like '" & Replace(cData1, "'", "''") & "%' order by 1"
                End If


                'TBA0xx:各種型態片語'
            Case "TBA029" '//髮型
                ' The phrase-table cases below each show one column, C01, from the table named by
                ' cIn, in alphabetical order.
                ReDim cHead(1)
                ReDim sHelpOut(1)
                ReDim nHSize(1)
                cHeadTx = "髮型片語查詢"
                cHead(1) = "名稱"
                cSql = "select C01 from TBA029 order by 1 "
            Case "TBA030" '//捲型
                ReDim cHead(1)
                ReDim sHelpOut(1)
                ReDim nHSize(1)
                cHeadTx = "捲型片語查詢"
                cHead(1) = "名稱"
                cSql = "select C01 from TBA030 order by 1 "
            Case "TBA031" '//髮性
                ReDim cHead(1)
                ReDim sHelpOut(1)
                ReDim nHSize(1)
                cHeadTx = "髮性片語查詢"
                cHead(1) = "名稱"
                cSql = "select C01 from TBA031 order by 1 "
            Case "TBA032" '//券子
                ReDim cHead(1)
                ReDim sHelpOut(1)
                ReDim nHSize(1)
                cHeadTx = "券子片語查詢"
                cHead(1) = "名稱"
                cSql = "select C01 from TBA032 order by 1 "
            Case "TBA033" '//髮色
                ReDim cHead(1)
                ReDim sHelpOut(1)
                ReDim nHSize(1)
                cHeadTx = "髮色片語查詢"
                cHead(1) = "名稱"
                cSql = "select C01 from TBA033 order by 1 "
            Case "TBA034" '//染劑及數量
                ReDim cHead(1)
                ReDim sHelpOut(1)
                ReDim nHSize(1)
                cHeadTx = "染劑及數量片語查詢"
                cHead(1) = "名稱"
                cSql = "select C01 from TBA034 order by 1 "
            Case "TBA035" '//染髮程序
                ReDim cHead(1)
                ReDim sHelpOut(1)
                ReDim nHSize(1)
                cHeadTx = "染髮程序片語查詢"
                cHead(1) = "名稱"
                cSql = "select C01 from TBA035 order by 1 "

                'TBA0xx:各種型態片語----End
            Case "TBA051" '//販售 回數券
                ReDim cHead(4)
                ReDim nHSize(4)
                ReDim sHelpOut(4)
                cHeadTx = "販售 回數券"
                cHead(1) = "回數券"
                cHead(2) = "名稱"
                cHead(3) = "有效天數"
                ' nHSize carries a "Y" or "N" flag only for the columns set here. The other
                ' entries stay Nothing and are passed to gHelp unchanged.
                nHSize(3) = "N"
                cHead(4) = "販售金額"
                nHSize(4) = "Y"
                ' The query reads TBA151 even though the case code is TBA051.
                cSql = " select A01,C01,C02,C04 from TBA151 order by A01"
            Case "TBB147" '//抵扣 回數券
                ReDim cHead(5)
                ReDim nHSize(5)
                ReDim sHelpOut(5)
                cHeadTx = "抵扣 回數券"
                cHead(1) = "回數券"
                cHead(2) = "名稱"
                cHead(3) = "次數/金額"
                nHSize(3) = "Y"
                cHead(4) = "有效日期"
                cHead(5) = "抵扣"
                ' The second column is built by wrapping d.C01 in 「」 and appending the service
                ' name c.C01. Column 5, a.A03, is what the frmDailySaleCardEDIT output picks up.
                cSql = " select a.A02,'「'+d.C01+'」'+c.C01,a.C03 as Qty,a.C02,a.A03 "
                cSql = cSql & " from (((TBB147 a "
                cSql = cSql & " left join TBA153 b on a.A02=b.A01 and a.A03=b.A02) "
                cSql = cSql & " left join TBA015 c on b.A03=c.A01)"
                cSql = cSql & " left join TBA151 d on a.A02=d.A01)"
                ' This case filters on cData2, not cData1.
                cSql = cSql & " where a.A01='" & Replace(cData2, "'", "''") & "' order by 1 "
            Case "frmCardOutOption" '//科目
                ReDim cHead(4)
                ReDim nHSize(4)
                ReDim sHelpOut(4)
                cHeadTx = "科目"
                cHead(1) = "代號"
                cHead(2) = "名稱"
                cHead(3) = "科目碼"
                cHead(4) = "名稱"
                cSql = "Select  a.A01,a.C01,a.C11,b.C01 from TBA015 a left join TBA012 b on a.C11=b.A01 "
                ' Lists only service items that are linked to an account code (C11 not empty) and
                ' whose C38 is not 'Y'.
                cSql = cSql & " where a.C38<>'Y' and a.C11<>'' "
                cSql = cSql & " Order by 1"
            Case "TBT001" '//預約摘要
                ReDim cHead(1)
                ReDim nHSize(1)
                ReDim sHelpOut(1)
                cHeadTx = "預約摘要"
                cHead(1) = "預約摘要"
                cSql = "Select C01 from TBT001 order by 1"

            Case "TBT002" '//簡訊摘要
                ReDim cHead(1)
                ReDim nHSize(1)
                ReDim sHelpOut(1)
                cHeadTx = "簡訊摘要"
                cHead(1) = "簡訊摘要"
                cSql = "Select C01 from TBT002 order by 1"
            Case "TBA103" '//物流選擇
                ReDim cHead(4)
                ReDim nHSize(4)
                ReDim sHelpOut(4)
                cHeadTx = "物流選擇"
                cHead(1) = "物流商碼"
                cHead(2) = "貨運碼"
                cHead(3) = "物流"
                cHead(4) = "貨運"
                cSql = "Select b.A01,b.A02,a.C01,b.C01 from TBA103 a "
                cSql = cSql & " inner join TBA104 b on a.A01=b.A01"
                ' Keeps only providers whose C10 is empty, and only their carriers whose C06 is
                ' not 'Y'.
                cSql = cSql & " where a.C10='' and b.C06<>'Y'"
                cSql = cSql & " order by b.A01,b.A02"
        End Select
        '/*/通用的
        Select Case cIn
            ' Code "12" skips the grid, so nHelp stays False and the caller gets cData1 back.
            Case "12" 'CashCheck
            Case Else
                Dim fHelp As New sHelp()
                ' gHelp receives the same sHelpOut array that is read below. The column values of
                ' the chosen row are taken from its elements 1 to n.
                nHelp = fHelp.gHelp(cHeadTx, cSql, cHead, nHSize, sHelpOut)
        End Select
        ' An output code that matches no case leaves cHelpS as "". An output code that reads more
        ' columns than the cIn case sized sHelpOut for throws IndexOutOfRangeException.
        If nHelp Then
            Select Case cOut
                ' "COL1".ToUpper is just "COL1", so these cases compare case-sensitively like the
                ' others.
                Case "COL1".ToUpper
                    cHelpS = sHelpOut(1)
                Case "COL2".ToUpper
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2)
                Case "COL3".ToUpper
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2) & "|_|" & sHelpOut(3)
                Case "COL4"
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2) & "|_|" & sHelpOut(3) & "|_|" & sHelpOut(4)
                Case "COL5"
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2) & "|_|" & sHelpOut(3) & "|_|" & sHelpOut(4) & "|_|" & sHelpOut(5)
                Case "COL6"
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2) & "|_|" & sHelpOut(3) & "|_|" & sHelpOut(4) & "|_|" & sHelpOut(5) & "|_|" & sHelpOut(6)
                ' These codes return only the first column, usually the code field.
                Case "1.1", "frmDailySale", "frmReserveMsg" '2013/4/10 add
                    cHelpS = sHelpOut(1)
                Case "frmDailySaleCardEDIT"
                    ' Returns the ticket code and the column-5 value of the TBB147 lookup, joined
                    ' by "|_|".
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(5)
                Case "1.2" '2017/04/20日新
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2)
                Case "1.3" '2017/04/20技新
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(3)
                Case "2.1"
                    cHelpS = sHelpOut(1)
                Case "3.1"
                    cHelpS = sHelpOut(1)
                Case "4.1"
                    cHelpS = sHelpOut(1)
                Case "5.1"
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2)
                Case "6.1"
                    cHelpS = sHelpOut(1)
                Case "7.1"
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2)
                Case "8.1"  '回數卷
                    cHelpS = sHelpOut(1)
                Case "9.1"
                    cHelpS = sHelpOut(1)
                Case "10.1"
                    cHelpS = sHelpOut(1)
                Case "11.1"
                    ' Unlike the other outputs, the first column and the trimmed second column are
                    ' joined with no "|_|" separator.
                    cHelpS = sHelpOut(1) & Fun_Days.Trim(sHelpOut(2))
                Case "12.1"
                    cHelpS = sHelpOut(1)
                Case "12.2"
                    ' Returns only the second column, without the first.
                    cHelpS = sHelpOut(2)
                Case "14.1"
                    cHelpS = sHelpOut(1)
                Case "frmHairDye", "frmHairPerm", "prnSalaryEmpHAI", "frmCodeToAcc", "frmEmpOption" '2013/04/08 add
                    cHelpS = sHelpOut(1)
                Case "frmCardOutOption"
                    cHelpS = sHelpOut(1) & "|_|" & sHelpOut(2)
            End Select
        Else
            ' When the grid returns False, or is skipped for code "12", the caller's input text is
            ' returned so the field keeps its value.
            cHelpS = cData1
        End If
        ' Multi-column results use "|_|" between values. Example: COL2 on vendor "V01" named "ABC"
        ' gives "V01|_|ABC", which callers split on that token.
        Return cHelpS
    End Function


End Module
