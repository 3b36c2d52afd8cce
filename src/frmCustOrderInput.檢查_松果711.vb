' Validates an order-import Excel workbook for the Pcone711 and Pcone file flags and turns its
' rows into order headers in dtO and detail lines passed to mydt2Add_正常. The workbook is opened
' hidden, the column set-up calls run, and four header cells in row 1 are compared to their
' expected titles. After that every used row from row 2 is read; only rows whose marker cell
' equals XX判斷文字 are processed. Consecutive rows sharing an order key form one order: the first row
' of a key is fully validated and adds a header, and each row may add a detail line. Errors go
' back into the sheet, List2 and the counters, and END1 is set from what follows the last row.
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports MomoSDK.Model
Imports MomoSDK
Imports MomoSDK.clsMomo
Imports ShopeeSdkV2
Imports ShopeeSDK.clsShopee

Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

#Region "松果211107規格"
    ''' <summary>
    ''' The only output is side effects: rows in dtO, detail lines, intRight and intErr, cell text
    ''' and fill in the sheet, List2 entries, and END1. END1 becomes True when the workbook cannot
    ''' be opened. The header-mismatch and empty-sheet exits return without setting it.
    ''' </summary>
    Private Sub checkExl_松果711(filename As String)

        '接收檔案資料進來
        Dim c As String = "", s As String = ""
        ' Collects non-blocking warnings (old order dates, possible duplicates) across all rows so
        ' they are shown in one message box after the loop.
        Dim strMyMsg1 As String = ""
        ' Both are scratch strings reused many times: strCmd5 for each SQL text, strT1 for the
        ' ship date, the remark text and the duplicate-check results.
        Dim strCmd5, strT1 As String
        Dim aaa As String = ""
        ' Becomes True once any header row has been added to dtO. The END1 decision at the end
        ' depends on it.
        Dim correct As Boolean = False
        ' Shared by every warning type. Messages are added while the count is 0 through 20 (21
        ' messages). At exactly 21 the omission note is appended once, and later warnings only
        ' raise the count.
        Dim ErrorCount1 As Integer = 0

        ' Both branches start at row 2, so row 1 is always treated as the header row whatever the
        ' flag.
        Select Case myInfileFlag
            Case "Pcone711"
                intRowY = 2
                intRowchack = 2

            Case Else
                intRowY = 2
                intRowchack = 2
        End Select

        Try

            ' Excel is opened invisibly and the first worksheet is activated. Any failure here
            ' shows the error, sets END1 and leaves before any row is read.
            Call PubOpenExcelApplication(X1)
            Call PubOpenExcel(X1, filename)
            X1.Visible = False
            X1.Worksheets(1).Activate()

            MaxCol = GetExcelCol(X1.Worksheets(1).UsedRange.Columns.Count + 3)
            X1.Cells.Select()

        Catch ex As Exception
            Err.Description = Err.Description
            ShowMsg(Me, ex, Err, "", False)
            END1 = True
            Exit Sub
        End Try

        Try
            '###
            Call set_欄位定義(myInfileFlag)
            ' Column set-up runs before the With block, because every Range address and expected
            ' header text below is built from the column variables.
            Call set_欄位符號(ComboC63.SelectedValue)
            With X1.Worksheets(1)
                Select Case myInfileFlag
                    Case "Pcone711"
                        '#E0159B 該列判斷為 Pcone711
                        If Trim(.Range(sA & "1").Value & "") <> fw(sAName) Or Trim(.Range(sB & "1").Value & "") <> fw(sBName) Or Trim(.Range(sC & "1").Value & "") <> fw(sCName) Or Trim(.Range(XX & "1").Value & "") <> fw(XXName) Then
                            Call MsgBox_fw("EXCEL錯誤,請使用【松果購物】匯入!", MsgBoxStyle.OkOnly, "")
                            Exit Sub
                        End If
                        ' s is later prefixed to the order remark and to txtPS. For flags other
                        ' than these two, no header check happens and s stays empty.
                        s = "【松果購物】"
                    Case "Pcone"
                        '#E0159B 該列判斷為 Pcone
                        If Trim(.Range(sA & "1").Value & "") <> fw(sAName) Or
                            Trim(.Range(sB & "1").Value & "") <> fw(sBName) Or
                            Trim(.Range(sC & "1").Value & "") <> fw(sCName) Or
                            Trim(.Range(XX & "1").Value & "") <> fw(XXName) Then
                            Call MsgBox_fw("EXCEL錯誤,請使用【松果購物超商】匯入!", MsgBoxStyle.OkOnly, "")
                            Exit Sub
                        End If
                        s = "【松果購物】"
                End Select

                ' Only the first data row is tested. An empty order-date cell there is treated as
                ' an empty workbook.
                If Trim(.Range(sA & intRowY).Value & "") = "" Then
                    Call MsgBox_fw("EXCEL錯誤,EXCEL內並無資料", MsgBoxStyle.OkOnly, "")
                    Exit Sub
                End If

                Dim strNo客戶編號 As String = ""

                Dim strDay As String = Trim(.Range(sA & intRowY).Value & "")
                ' myI is the running order number, starting at "0". myT0 holds the current order
                ' key. bAddtmp marks a row that opens a new order. 是否為第一筆 stays True until the
                ' first matched row.
                Dim myI As String = "0", myTJ As String = "", myT0 As String = "", bAddtmp As Boolean = False, 是否為第一筆 As Boolean = True
                Dim correct1 As Boolean = False
                ' The loop runs from row 2 to the used-range row count. intRowY keeps the row
                ' being handled, which the end-of-sheet test reads after the loop.
                For myY As Object = 2 To X1.Worksheets(1).UsedRange.Rows.count

                    intRowY = myY
                    Dim bRowOK As Boolean = False
                    ' Rows whose marker cell does not equal XX判斷文字 are neither validated nor
                    ' written back. They only reach showmsg1(1).
                    If Trim(.Range(XX & intRowY).Value & "") = XX判斷文字 Then
                        bRowOK = True
                    End If

                    If bRowOK Then
                        strDay = Trim(.Range(sA & intRowY).Value & "")

                        c = ""

                        ' A fresh table per row holds the staff, logistics and payment lookup
                        ' results.
                        Dim mydt2 As New DataTable
                        ' myTA to myTD hold the logistics lookup, myTT and myTX the payment code
                        ' and name, strFlag_Type the convenience-store tag, and strGet3 the
                        ' €-separated check string.
                        Dim a01Str As String = "", myTA As String = "", myTB As String = "", myTC As String = "",
                            myTD As String = "", myTT As String = "", myTX As String = "", myTS As String = "",
                            myTM As String = "", myTN As String = "", myTQ As String = "", myTR As String = "",
                            myTY As String = "", myT2 As String = "", myT8 As String = "",
                            myT4 As String = "", strGet3 As String = "", myT5 As String = "", strDecMoney As String = "",
                            strFlag_Type As String = ""
                        Dim decTN As Decimal = 0
                        Dim myT7 As String = ""

                        myTS = Trim(.Range(sB & intRowY).Value & "") '訂購人
                        myTM = Trim(.Range(sC & intRowY).Value & "") '訂購人行動電話
                        myTN = Trim(.Range(sD & intRowY).Value & "") '訂購人電話
                        myTQ = Trim(.Range(sE & intRowY).Value & "") '收件人
                        myTR = Trim(.Range(sF & intRowY).Value & "") '收件人行動電話
                        myTY = Trim(.Range(sG & intRowY).Value & "") '收件人電話
                        myT2 = Trim(.Range(sH & intRowY).Value & "") '郵遞區號
                        myT7 = Trim(.Range(sI & intRowY).Value & "") '收件地址
                        myT7 = Trim(.Range(sI & intRowY).Value & "")
                        ' CR+LF, tabs and any lone LF or CR are removed from the address.
                        myT7 = Replace(myT7, vbCrLf, "")
                        myT7 = Replace(myT7, vbTab, "")
                        myT7 = Replace(Replace(myT7, vbLf, ""), vbCr, "")
                        myT4 = Trim(.Range(aZ & intRowY).Value & "").Replace("'", "") '貨運單號
                        myT5 = Trim(.Range(bZ & intRowY).Value & "").Replace("'", "") '平台單號
                        Dim myTW, myTP As String
                        ' The amount cell goes through CDBL_X with apostrophes removed. Its Double
                        ' text form is used both in strGet3 and in 超商收付金額.
                        Dim dblMoney As Double = CDBL_X(Trim(.Range(cZ & intRowY).Value & "").Replace("'", ""))
                        strDecMoney = dblMoney.ToString
                        myTW = ""
                        ' Only the bidyahoo, shopee_ and ruten flags have branches here. For
                        ' Pcone711 and Pcone nothing is set, so strFlag_Type and strGet3 stay
                        ' empty unless the logistics lookup below fills them.
                        Select Case myInfileFlag
                            Case "bidyahoo"
                                myTW = Trim(.Range(sU & intRowY).Value & "")
                                ' The tests run in order and the first keyword found wins, so a
                                ' text containing two store names gets the earlier one's tag.
                                If myTW.IndexOf("全家取貨") >= 0 Then
                                    strFlag_Type = "(FamilyMart)"

                                ElseIf myTW.IndexOf("萊爾富取貨") >= 0 Then
                                    strFlag_Type = "(Hi-Life)"

                                ElseIf myTW.IndexOf("7-ELEVEN取貨") >= 0 Then
                                    strFlag_Type = "(7-11)"

                                End If

                                '* 取收件人、商店代號、商店名稱、訂單編號
                                strGet3 = myT5

                                ' strGet3 has six €-separated fields: platform number, empty,
                                ' store tag, amount, empty, (flag). Example: myT5 "A1", tag
                                ' "(7-11)", amount 150, flag ruten gives
                                ' "A1€€(7-11)€150€€(ruten)".
                                strGet3 = strGet3 & "€"
                                strGet3 = strGet3 & "€" & strFlag_Type
                                strGet3 = strGet3 & "€" & strDecMoney
                                strGet3 = strGet3 & "€"
                                strGet3 = strGet3 & "€(" & myInfileFlag & ")"

                            Case "shopee_"
                                myTW = Trim(.Range(sU & intRowY).Value & "")
                                ' "OK" is tested last, so it only decides the tag when none of the
                                ' other store keywords appear in the logistics text.
                                If myTW.IndexOf("全家") >= 0 Then
                                    strFlag_Type = "(FamilyMart)"
                                ElseIf myTW.IndexOf("萊爾富") >= 0 Then
                                    strFlag_Type = "(Hi-Life)"
                                ElseIf myTW.IndexOf("7-11") >= 0 Then
                                    strFlag_Type = "(7-11)"
                                ElseIf myTW.IndexOf("OK") >= 0 Then
                                    strFlag_Type = "(OKmart)"
                                End If

                                strGet3 = myT5
                                strGet3 = strGet3 & "€"
                                strGet3 = strGet3 & "€" & strFlag_Type
                                strGet3 = strGet3 & "€" & strDecMoney
                                strGet3 = strGet3 & "€"
                                strGet3 = strGet3 & "€(" & myInfileFlag & ")"

                            Case "ruten"
                                myTW = Trim(.Range(sU & intRowY).Value & "")
                                If myTW.IndexOf("全家") >= 0 Then
                                    strFlag_Type = "(FamilyMart)"
                                ElseIf myTW.IndexOf("萊爾富") >= 0 Then
                                    strFlag_Type = "(Hi-Life)"
                                ElseIf myTW.IndexOf("7-11") >= 0 Then
                                    strFlag_Type = "(7-11)"
                                ElseIf myTW.IndexOf("OK") >= 0 Then
                                    strFlag_Type = "(OKmart)"
                                End If

                                strGet3 = myT5
                                strGet3 = strGet3 & "€"
                                strGet3 = strGet3 & "€" & strFlag_Type
                                strGet3 = strGet3 & "€" & strDecMoney
                                strGet3 = strGet3 & "€"
                                strGet3 = strGet3 & "€(" & myInfileFlag & ")"
                        End Select

                        myT7 = Replace(myT7, vbCrLf, "")
                        myT7 = Replace(myT7, vbTab, "")
                        myT7 = Replace(Replace(myT7, vbLf, ""), vbCr, "")

                        ' The orderer's mobile and phone are normalised first and then the pair is
                        ' handled together. The recipient's pair goes through the same three
                        ' calls.
                        Call pub_處理手機號碼(myTM)
                        Call pub_處理電話號碼(myTN)
                        Call pub_處理手機空白(myTN, myTM)

                        Call pub_處理手機號碼(myTR)
                        Call pub_處理電話號碼(myTY)
                        Call pub_處理手機空白(myTY, myTR)

                        ' The order key is the Z1 cell, with "_" and the Z2 cell added when Z2 is
                        ' non-empty. For example "P100" and "3" give "P100_3", and "P100" with a
                        ' blank Z2 stays "P100".
                        myT8 = Trim(.Range(Z1 & intRowY).Value & "")

                        If Trim(.Range(Z2 & intRowY).Value & "") <> "" Then
                            myT8 = myT8 & "_" & Trim(.Range(Z2 & intRowY).Value & "")
                        End If

                        myTP = Trim(.Range(sP & intRowY).Value & "")
                        Try
                            ' After the first matched row, a row opens a new order only when its
                            ' sP cell and its key are non-empty and the key differs from myT0. For
                            ' keys A, A, B, the first row opens order 1, the second adds no
                            ' header, and the third opens order 2. Since myI is a String, myI + 1
                            ' is a numeric addition stored back as text ("1" becomes "2").
                            If Not (是否為第一筆) Then

                                If myTP.Trim <> "" Then
                                    If myT8.Trim <> "" Then
                                        If myT0.Trim <> myT8.Trim Then
                                            bAddtmp = True
                                            myI = myI + 1
                                            myT0 = myT8
                                        End If

                                    End If

                                End If

                            Else
                                ' The first matched row always opens order number 1, whatever its
                                ' sP or key cells hold.
                                bAddtmp = True
                                myI = 1
                                是否為第一筆 = False
                                myT0 = myT8
                            End If

                            ' Full validation runs only for a row that opens an order. Follow-on
                            ' item rows skip it and are checked only by the numeric test further
                            ' down.
                            If bAddtmp Then

                                '### 每執行一筆要檢查有無跳資料
                                '訂購日期
                                If IsDate(.Range(sA & intRowY).Value & "") = False Then
                                    c = c & "訂購日期請輸入正確日期格式!!　"
                                Else
                                    '訂購日期
                                    If Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "")).ToString("yyyy/MM/dd").Length <> 10 Then
                                        ' The length test formats with the current culture, where
                                        ' "/" in a format string is the culture's date separator.
                                        ' The slash-position test uses the invariant culture, so
                                        ' it always yields "/" at index 4 and 7.
                                        c = c & "訂購日期請輸入正確日期格式!!　"
                                    ElseIf Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Substring(4, 1) <> "/" Or Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Substring(7, 1) <> "/" Then
                                        c = c & "訂購日期請輸入正確日期格式!!　"
                                    End If
                                End If

                                ' Whatever fun_chack_10year returns is appended to the row's error
                                ' text, so an empty return adds nothing.
                                c = c & fun_chack_10year(Trim(.Range(sA & intRowY).Value & ""))

                                '至少輸入收件人、寄件人
                                If myTS = "" And myTQ = "" Then
                                    ' Both names blank is an error. Otherwise a blank orderer cell
                                    ' takes the recipient's name, and each blank orderer phone
                                    ' cell takes the recipient's raw phone cell, not the
                                    ' normalised myTR or myTY.
                                    c = c & "請至少輸入收件人"

                                Else
                                    If Trim(.Range(sB & intRowY).Value & "") = "" Then
                                        myTS = Trim(.Range(sE & intRowY).Value & "")
                                        If Trim(.Range(sC & intRowY).Value & "") = "" Then
                                            myTM = Trim(.Range(sF & intRowY).Value & "")
                                        End If
                                        If Trim(.Range(sD & intRowY).Value & "") = "" Then
                                            myTN = Trim(.Range(sG & intRowY).Value & "")
                                        End If
                                    End If

                                End If

                                If Trim(.Range(sJ & intRowY).Value & "") <> "" Then
                                    ' The staff cell is matched against C02, A01 or C03 of TBA007,
                                    ' and the first A01 found is taken. No match records an error,
                                    ' and the row then uses the ComboEmp default below.
                                    strCmd5 = "select top 1 A01 from TBA007 where C02 =" & SqlInsert(Trim(.Range(sJ & intRowY).Value & ""), False)

                                    strCmd5 &= " or A01 =" & SqlInsert(Trim(.Range(sJ & intRowY).Value & ""), False)
                                    strCmd5 &= " or C03 =" & SqlInsert(Trim(.Range(sJ & intRowY).Value & ""), False) & ""

                                    a01Str = Fun_GetData(AdoConn1, strCmd5)

                                    If a01Str = "" Then
                                        c = c & "系統內並無建立該服務員: " & Trim(.Range(sJ & intRowY).Value & "") & "!!　"
                                    End If
                                End If

                                ' A blank or unmatched staff cell falls back to the staff member
                                ' chosen in ComboEmp.
                                If a01Str.Trim = "" Then
                                    a01Str = ComboEmp.SelectedValue
                                End If

                                '物流商
                                If Trim(.Range(sU & intRowY).Value & "") <> "" Then

                                    ' First tries a direct match of the logistics text against
                                    ' TBA104.C01, joined to TBA103, with blank C06 and C10. If
                                    ' that returns no rows, it looks up the TBA137 mapping keyed
                                    ' by file flag and cell text. Results are used only when aaa
                                    ' comes back blank.
                                    myTA = ""
                                    myTB = ""
                                    myTC = ""
                                    myTD = ""
                                    strCmd5 = "select top 1 a.A01,a.A02,rtrim(a.C01) as C01,a.C01+' '+b.C01 as strFlag "
                                    strCmd5 &= " from TBA104 a "
                                    strCmd5 &= " inner join TBA103 b on a.A01=b.A01 "
                                    strCmd5 &= " where a.C06='' "
                                    strCmd5 &= " and b.C10=''"
                                    strCmd5 &= " and a.C01 =" & SqlInsert(.Range(sU & intRowY).Value & "", False)

                                    mydt2 = AdoConn1.GetDataTable(AdoConn1, strCmd5, aaa)
                                    If aaa.Trim = "" Then
                                        If mydt2.Rows.Count > 0 Then
                                            myTA = Trim(mydt2.Rows(0).Item("A01") & "")
                                            myTB = Trim(mydt2.Rows(0).Item("A02") & "")
                                            myTC = Trim(mydt2.Rows(0).Item("C01") & "")
                                            ' strFlag is the TBA104 name, a space and the TBA103
                                            ' name. It is searched below for store keywords when
                                            ' the platform text gave none.
                                            myTD = Trim(mydt2.Rows(0).Item("strFlag") & "")

                                        Else
                                            mydt2.Reset()
                                            strCmd5 = " select b.A01,b.A02,rtrim(b.C01) as C01,b.C01+' '+c.C01 as strFlag"
                                            strCmd5 &= " from ((TBA137 as a "
                                            strCmd5 &= " inner join TBA104 as b  on a.C01=b.A02) "
                                            strCmd5 &= " inner join TBA103 as c  on b.A01=c.A01)"
                                            strCmd5 &= " where a.A01 =" & SqlInsert(myInfileFlag, False)
                                            strCmd5 &= " and a.A02 =" & SqlInsert(.Range(sU & intRowY).Value & "", False)
                                            strCmd5 &= " and b.C06='' and c.C10='' "

                                            mydt2 = AdoConn1.GetDataTable(AdoConn1, strCmd5, aaa)
                                            If aaa.Trim = "" Then
                                                If mydt2.Rows.Count > 0 Then
                                                    myTA = Trim(mydt2.Rows(0).Item("A01") & "")
                                                    myTB = Trim(mydt2.Rows(0).Item("A02") & "")
                                                    myTC = Trim(mydt2.Rows(0).Item("C01") & "")
                                                    myTD = Trim(mydt2.Rows(0).Item("strFlag") & "")

                                                End If
                                            End If

                                        End If
                                    End If

                                    ' When no tag came from the platform branch, bidyahoo and
                                    ' ruten rows derive it from the looked-up logistics name,
                                    ' where both "7-ELEVEN" and "7-11" map to "(7-11)". strGet3 is
                                    ' then rebuilt in the same six-field layout. Other flags keep
                                    ' an empty tag here.
                                    If strFlag_Type.Trim = "" Then
                                        Select Case myInfileFlag
                                            Case "bidyahoo", "ruten"
                                                myTW = myTD
                                                '松果711超取寫法
                                                If myTW.IndexOf("全家") >= 0 Then
                                                    strFlag_Type = "(FamilyMart)"

                                                ElseIf myTW.IndexOf("萊爾富") >= 0 Then
                                                    strFlag_Type = "(Hi-Life)"

                                                ElseIf myTW.IndexOf("7-ELEVEN") >= 0 Then
                                                    strFlag_Type = "(7-11)"

                                                ElseIf myTW.IndexOf("7-11") >= 0 Then
                                                    strFlag_Type = "(7-11)"

                                                End If

                                                '* 取收件人、商店代號、商店名稱、訂單編號
                                                strGet3 = myT5

                                                strGet3 = strGet3 & "€"
                                                strGet3 = strGet3 & "€" & strFlag_Type
                                                strGet3 = strGet3 & "€" & strDecMoney
                                                strGet3 = strGet3 & "€"
                                                strGet3 = strGet3 & "€(" & myInfileFlag & ")"

                                        End Select

                                    End If

                                    ' Clearing and resetting drops both rows and schema, so the
                                    ' payment query below starts from an empty table.
                                    mydt2.Clear()
                                    mydt2.Reset()
                                End If

                                '顧客付款方式
                                If Trim(.Range(sX & intRowY).Value & "") <> "" Then
                                    ' The payment name is matched directly in TBB009AC, excluding
                                    ' the PubAR多種支付 code. If nothing matches, it falls back to the
                                    ' TBA138 mapping for this file flag. If neither finds a row,
                                    ' the code and name stay empty and no error is recorded.
                                    strCmd5 = "select top 1 * from TBB009AC where A01 <>" & SqlInsert(PubAR多種支付, False)
                                    strCmd5 &= " and  C01 =" & SqlInsert(.Range(sX & intRowY).Value & "", False)

                                    mydt2 = AdoConn1.GetDataTable(AdoConn1, strCmd5, aaa)
                                    If aaa.Trim = "" Then
                                        If mydt2.Rows.Count > 0 Then
                                            myTT = Trim(mydt2.Rows(0).Item("A01") & "")
                                            myTX = Trim(mydt2.Rows(0).Item("C01") & "")
                                        Else
                                            mydt2.Reset()
                                            strCmd5 = "select top 1 b.* "
                                            strCmd5 &= " from (TBA138 as a "
                                            strCmd5 &= " inner join TBB009AC as b "
                                            strCmd5 &= " on a.C01=b.A01) "
                                            strCmd5 &= " where a.A01 =" & SqlInsert(myInfileFlag, False)
                                            strCmd5 &= " and  a.A02 =" & SqlInsert(.Range(sX & intRowY).Value & "", False)

                                            mydt2 = AdoConn1.GetDataTable(AdoConn1, strCmd5, aaa)
                                            If aaa.Trim = "" Then
                                                If mydt2.Rows.Count > 0 Then
                                                    myTT = Trim(mydt2.Rows(0).Item("A01") & "")
                                                    myTX = Trim(mydt2.Rows(0).Item("C01") & "")
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                                '訂金
                                If Trim(.Range(sK & intRowY).Value & "") <> "" Then
                                    ' A blank deposit is allowed. A non-numeric one is an error.
                                    ' Among numbers, only negative values are rejected, so zero
                                    ' passes.
                                    If IsNumeric(.Range(sK & intRowY).Value) Then
                                        If CDbl(.Range(sK & intRowY).Value) < 0 Then
                                            c = c & "訂金必須大於 0　"
                                        End If
                                    Else
                                        c = c & "訂金 請輸入數值　"
                                    End If
                                End If

                                '折扣
                                decTN = DEC_X(Trim(.Range(aM & intRowY).Value & ""))
                                ' The discount is the sum of two cells, each converted by DEC_X.
                                ' For example 20 and 30 give 50.
                                decTN = decTN + DEC_X(Trim(.Range(sM & intRowY).Value & ""))

                                '運費
                                If Trim(.Range(sL & intRowY).Value & "") <> "" Then
                                    ' Same rule as the deposit. The NT$ prefix is only stripped
                                    ' later when the value is stored, so a cell such as "NT$60"
                                    ' fails IsNumeric here.
                                    If IsNumeric(.Range(sL & intRowY).Value) Then
                                        If CDbl(.Range(sL & intRowY).Value) < 0 Then
                                            c = c & "運費必須大於 0　"
                                        End If
                                    Else
                                        c = c & "運費 請輸入數值　"
                                    End If
                                End If

                                '預計出貨日
                                strT1 = Trim(.Range(sZ & intRowY).Value & "")
                                ' The expected ship date is optional. When present, it must parse
                                ' as a date and format to yyyy/MM/dd with slashes at index 4 and
                                ' 7.
                                If Trim(strT1) <> "" Then
                                    If IsDate(strT1) Then
                                        strT1 = Convert.ToDateTime(strT1).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                        If Trim(strT1).Length <> 10 Then
                                            c = c & "預計出貨日請輸入正確日期格式!!　"
                                        ElseIf Trim(strT1).Substring(4, 1) <> "/" Or Trim(strT1).Substring(7, 1) <> "/" Then
                                            c = c & "預計出貨日請輸入正確日期格式!!　"
                                        End If
                                    Else
                                        c = c & "預計出貨日請輸入正確日期格式!!　"
                                    End If
                                End If

                                ' A row must name a product (sO) or a service (sR). Product
                                ' quantity and price go to chackNuceric_正常. Service price and
                                ' quantity must be numeric, and a quantity cell whose text is
                                ' exactly "0" is rejected.
                                If Trim(.Range(sO & intRowY).Value & "") = "" And Trim(.Range(sR & intRowY).Value & "") = "" Then
                                    c = c & "訂購商品或訂購服務 請至少輸入一項!!　"
                                Else
                                    If Trim(.Range(sO & intRowY).Value & "") <> "" Then
                                        c = c & chackNuceric_正常(.Range(sP & intRowY).Value & "", Trim(.Range(sQ & intRowY).Value & ""))
                                    End If
                                    If Trim(.Range(sR & intRowY).Value & "") <> "" Then
                                        If Not IsNumeric(Trim(.Range(sS & intRowY).Value & "")) Then
                                            c = c & "服務單價 請輸入數值，勿輸入全形字體。　"
                                        End If
                                        If Not IsNumeric(Trim(.Range(sT & intRowY).Value & "")) Then
                                            c = c & "服務數量 請輸入數值，勿輸入全形字體。　"
                                        ElseIf Trim(.Range(sT & intRowY).Value & "") = "0" Then
                                            c = c & "服務數量 不得為0　"
                                        End If
                                    End If
                                End If

                                ' Reset so that the next row with the same key is treated as an
                                ' item line and not revalidated.
                                bAddtmp = False
                            End If

                            ' Runs for every matched row, header or item. A detail line is
                            ' recorded only when chackNuceric_松果超商_正常 returns an empty string for
                            ' the sP and sQ cells.
                            If chackNuceric_松果超商_正常(.Range(sP & intRowY).Value & "", Trim(.Range(sQ & intRowY).Value & "")) <> "" Then
                                correct1 = False
                            Else
                                correct1 = True
                            End If

                            ' Raising here jumps straight to the Catch below, so a row with any
                            ' error adds neither a header nor a detail line and does not raise
                            ' intRight.
                            If c <> "" Then
                                strErr = c
                                Err.Description = strErr
                                Err.Raise(1)
                            End If

                            '訂單單號
                            dtO.DefaultView.RowFilter = "編號='" & IIf(myTJ = "", myI, myTJ) & "'"
                            ' The header is added only when dtO has no row with this 編號 yet. IIf
                            ' uses myTJ when it is non-empty and myI otherwise, so an item row of
                            ' an existing order adds nothing.
                            If dtO.DefaultView.Count = 0 Then
                                ' DateDiff counts calendar-month boundaries, and Math.Abs makes
                                ' past and future dates alike. An order date four boundaries back
                                ' gives -4, and 4 > 3 adds a warning, but the row is still
                                ' imported.
                                If Math.Abs(DateDiff(DateInterval.Month, Now, Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "").Replace("'", "")))) > 3 Then
                                    If ErrorCount1 <= 20 Then
                                        strMyMsg1 &= "Excel行號 " & intRowY & " 訂購日期超過3個月以上:" & .Range(sA & intRowY).Value & vbCrLf
                                    End If
                                    If ErrorCount1 = 21 Then
                                        strMyMsg1 = strMyMsg1 & "......以下省略印出"
                                    End If
                                    ErrorCount1 = ErrorCount1 + 1
                                End If

                                Dim myRow As DataRow = dtO.NewRow
                                myRow.Item("訂單單號") = myT0
                                myRow.Item("DL") = "V"
                                myRow.Item("編號") = IIf(myTJ = "", myI, myTJ)
                                myRow.Item("明細") = ""
                                ' The order date is stored as invariant yyyy/MM/dd text, whatever
                                ' format the cell holds.
                                myRow.Item("訂購日期") = Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "").Replace("'", "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                myRow.Item("訂購人") = myTS
                                myRow.Item("訂購人行動電話") = myTM
                                myRow.Item("訂購人電話") = myTN
                                myRow.Item("收件人") = myTQ
                                myRow.Item("收件人行動電話") = myTR
                                myRow.Item("收件人電話") = myTY
                                myRow.Item("郵遞區號") = myT2
                                myRow.Item("收件地址") = myT7
                                myRow.Item("服務員") = a01Str
                                ' A blank deposit is stored as 0. Otherwise the raw cell value is
                                ' stored.
                                myRow.Item("訂金") = IIf(.Range(sK & intRowY).Value & "" = "", 0, .Range(sK & intRowY).Value)
                                Dim strTP As String = Trim(.Range(sL & intRowY).Value & "")
                                If strTP.Length > 0 Then
                                    ' Strips a leading NT$ currency mark so that CDBL_X receives a
                                    ' plain number.
                                    strTP = strTP.Replace("NT$", "")
                                End If
                                myRow.Item("運費") = CDBL_X(strTP)
                                myRow.Item("折扣") = decTN
                                Dim myTO As String = "", myT9 As String = ""
                                myTO = Trim(.Range(sN & intRowY).Value & "").Replace("'", "")

                                strT1 = ""
                                ' Each remark part is its label followed by the cell value, and is
                                ' added only when the label is non-blank. The 【訂單編號】 label text is
                                ' then removed from the combined string.
                                If Z1Name.Trim <> "" Then
                                    strT1 = strT1 & Z1Name & Trim(.Range(Z1 & intRowY).Value & "").Replace("'", "")
                                End If
                                If Z2Name.Trim <> "" Then
                                    strT1 = strT1 & Z2Name & Trim(.Range(Z2 & intRowY).Value & "").Replace("'", "")
                                End If
                                If Z3Name.Trim <> "" Then
                                    strT1 = strT1 & Z3Name & Trim(.Range(Z3 & intRowY).Value & "").Replace("'", "")
                                End If

                                If strT1.Trim <> "" Then
                                    strT1 = Replace(strT1, "【訂單編號】", "")
                                End If

                                ' With s "【松果購物】" and remark text "X123", myT9 becomes
                                ' "【松果購物】X123". Left then keeps at most 200 characters.
                                myT9 = Microsoft.VisualBasic.Left(s & strT1.Trim, 200)
                                ' The order remark is the sN note, a space and myT9. The system
                                ' remark keeps only myT9.
                                myRow.Item("訂單備註") = myTO & Space(1) & myT9
                                myRow.Item("系統備註") = myT9 '驗貨備註欄位
                                myRow.Item("物流商") = myTA
                                myRow.Item("物流方式") = myTB
                                myRow.Item("物流名稱") = myTC
                                myRow.Item("統一編號") = Trim(.Range(sV & intRowY).Value & "").Replace("'", "")
                                myRow.Item("發票抬頭") = Trim(.Range(sW & intRowY).Value & "").Replace("'", "")
                                myRow.Item("顧客付款方式") = myTT
                                myRow.Item("顧客付款方式名稱") = myTX
                                myRow.Item("收件人EMail") = Trim(.Range(sY & intRowY).Value & "").Replace("'", "")
                                myRow.Item("EZ顧客編號") = strNo客戶編號

                                ' The ship date is re-read from the cell. A value that does not
                                ' parse as a date is stored as empty.
                                strT1 = Trim(.Range(sZ & intRowY).Value & "").Replace("'", "")
                                If strT1.Trim <> "" Then
                                    If IsDate(strT1) Then
                                        strT1 = Convert.ToDateTime(Trim(strT1)).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                    Else
                                        strT1 = ""
                                    End If
                                End If

                                myRow.Item("預計出貨日") = strT1
                                myRow.Item("貨運單號") = myT4

                                myRow.Item("ChackFlag") = strGet3

                                myRow.Item("平台單號") = myT5
                                myRow.Item("超商貨運店") = strFlag_Type
                                myRow.Item("超商收付金額") = strDecMoney
                                strT1 = ""
                                ' txtPS is s, the G1 label and the G1 cell when the label is
                                ' non-blank, and empty otherwise. The same text is then in strT1
                                ' when the first duplicate check is called.
                                If G1Name.Trim <> "" Then
                                    strT1 = s & G1Name & Trim(.Range(G1 & intRowY).Value & "").Replace("'", "")
                                End If
                                myRow.Item("txtPS") = strT1
                                myRow.Item("txtPS1") = ""

                                ' Each enabled duplicate check is called with order date, orderer,
                                ' both phones, platform number, flag and strT1. Whatever strT1
                                ' holds afterwards is stored as the explanation, and any non-blank
                                ' result becomes a capped warning.
                                If CheckBox1.Checked Then
                                    Call frmGet_doubleTBB009L_訂單(myRow.Item("訂購日期") & "", myRow.Item("訂購人") & "", myRow.Item("訂購人行動電話") & "", myRow.Item("訂購人電話") & "", myRow.Item("平台單號") & "", myInfileFlag, strT1)

                                    myRow.Item("可能重複訂單說明") = strT1

                                    If strT1.Trim <> "" Then
                                        If ErrorCount1 <= 20 Then
                                            strMyMsg1 = strMyMsg1 & "Excel行號 " & intRowY & strT1 & vbCrLf
                                        End If
                                        If ErrorCount1 = 21 Then
                                            strMyMsg1 = strMyMsg1 & "......以下省略印出"
                                        End If
                                        ErrorCount1 = ErrorCount1 + 1
                                    End If

                                Else
                                    myRow.Item("可能重複訂單說明") = ""
                                End If
                                ' The sales-document check follows the same pattern, and its
                                ' warnings share the same ErrorCount1 cap.
                                If CheckBox3.Checked Then
                                    Call frmGet_doubleTBB009L_銷售(myRow.Item("訂購日期") & "", myRow.Item("訂購人") & "", myRow.Item("訂購人行動電話") & "", myRow.Item("訂購人電話") & "", myRow.Item("平台單號") & "", myInfileFlag, strT1)

                                    myRow.Item("可能重複銷售單說明") = strT1

                                    If strT1.Trim <> "" Then
                                        If ErrorCount1 <= 20 Then
                                            strMyMsg1 = strMyMsg1 & "Excel行號 " & intRowY & strT1 & vbCrLf
                                        End If
                                        If ErrorCount1 = 21 Then
                                            strMyMsg1 = strMyMsg1 & "......以下省略印出"
                                        End If
                                        ErrorCount1 = ErrorCount1 + 1
                                    End If
                                Else
                                    myRow.Item("可能重複銷售單說明") = ""
                                End If
                                ' The quotation check follows the same pattern, again counted
                                ' against the same cap.
                                If CheckBox2.Checked Then
                                    Call frmGet_doubleTBB009L_報價(myRow.Item("訂購日期") & "", myRow.Item("訂購人") & "", myRow.Item("訂購人行動電話") & "", myRow.Item("訂購人電話") & "", myRow.Item("平台單號") & "", myInfileFlag, strT1)
                                    myRow.Item("可能重複報價單說明") = strT1
                                    If strT1.Trim <> "" Then
                                        If ErrorCount1 <= 20 Then
                                            strMyMsg1 = strMyMsg1 & "Excel行號 " & intRowY & strT1 & vbCrLf
                                        End If
                                        If ErrorCount1 = 21 Then
                                            strMyMsg1 = strMyMsg1 & "......以下省略印出"
                                        End If
                                        ErrorCount1 = ErrorCount1 + 1
                                    End If
                                Else
                                    myRow.Item("可能重複報價單說明") = ""

                                End If

                                ' Adding the row and setting correct together record that at least
                                ' one order header came from this sheet.
                                dtO.Rows.Add(myRow)

                                correct = True
                            End If

                            ' The detail line does not depend on whether this row opened the
                            ' order. Every matched row that passed the numeric check contributes
                            ' one.
                            If correct1 Then

                                Dim strMemo As String = Trim(.Range(aO & intRowY).Value & "").Replace("'", "") '備註
                                Dim strPayWay As String = Trim(.Range(bO & intRowY).Value & "").Replace("'", "") '收款方式
                                Dim strItemNo As String = Trim(.Range(sO & intRowY).Value & "").Replace("'", "")
                                Dim strState As String = Trim(.Range(gO & intRowY).Value & "").Replace("'", "") '訂單狀態
                                Dim strCancel As String = Trim(.Range(lO & intRowY).Value & "").Replace("'", "") '取消狀態
                                Dim strNo_Name As String = ""
                                Dim strPro_Name As String = ""
                                ' The detail text joins the Y1 cell with the combined Y2 and Y3
                                ' cell values, with apostrophes removed.
                                Dim strT9 As String = Trim(.Range(Y1 & intRowY).Value & "").Replace("'", "") & Trim(.Range(Y2 & intRowY).Value & .Range(Y3 & intRowY).Value & "").Replace("'", "")

                                Select Case myInfileFlag
                                    Case "Pcone", "Pcone711"
                                        ' A blank quantity becomes 1. For the two Pcone flags the
                                        ' raw cell value is kept and "$" is stripped from the
                                        ' price. The other flags only remove apostrophes. The
                                        ' price is passed through CDBL_X and stored back as text.
                                        strNo_Name = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", 1, .Range(sP & intRowY).Value)
                                        strPro_Name = Trim(Trim(.Range(sQ & intRowY).Value & "").Replace("$", "").Replace("'", ""))
                                        strPro_Name = CDBL_X(strPro_Name)
                                    Case Else
                                        strNo_Name = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", 1, Trim(.Range(sP & intRowY).Value).Replace("'", ""))
                                        strPro_Name = Trim(.Range(sQ & intRowY).Value & "").Replace("'", "")
                                        strPro_Name = CDBL_X(strPro_Name)
                                End Select

                                ' A detail line is written only when item, memo or payment text is
                                ' present. The order state is cleared first, and myTJ and myI tie
                                ' the line to the current order number.
                                If Trim(strItemNo) <> "" Or Trim(strMemo) <> "" Or Trim(strPayWay) <> "" Then

                                    strState = ""

                                    Call mydt2Add_正常(myTJ, myI, strMemo, strItemNo, strState, strCancel, strNo_Name,
                                                    strPro_Name, strT9, strPayWay, 0)

                                End If
                            End If

                            ' Only rows that got through without an exception are counted here and
                            ' reported with showmsg1(3).
                            intRight += 1
                            Call showmsg1(3)

                        Catch ex As Exception
                            ' For validation errors Err.Description already holds c, so c is
                            ' unchanged. Any other exception replaces c with its own description,
                            ' so that row is still marked as an error.
                            strErr = Err.Description
                            c = strErr
                            showmsg1(2)

                        End Try

                        ' A failed row gets the result-column title in row 1, its message with an
                        ' HH:mm time stamp, a coloured fill across the row up to the result
                        ' column, and an entry in List2.
                        If c.Trim <> "" Then
                            .Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                            .Range(MaxColMsgErr & intRowY).Value = fw(c) & "【" & FormatDay(Now, "HH:mm") & "】"
                            intErr = intErr + 1

                            .Range("A" & intRowY & ":" & MaxColMsgErr & intRowY).Interior.Color = RGB(200, 160, 35)

                            Dim strLI As String = fw("Excel行號 " & intRowY & "：" & c) & "【" & FormatDay(Now, "HH:mm") & "】"

                            List2.Items.Add(strLI)
                            List2.Refresh()
                        Else

                            ' With CheckOPEN ticked, passing rows are marked "OK" and their fill
                            ' is cleared. ColorIndex -4142 is Excel's no-fill value.
                            If CheckOPEN.Checked Then
                                .Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                                .Range(MaxColMsgErr & intRowY).Value = "OK"

                                .Range("A" & intRowY & ":" & MaxColMsgErr & intRowY).Interior.ColorIndex = -4142

                            End If
                        End If
                    End If

                    ' Runs for every row, including rows skipped by the marker test.
                    showmsg1(1)

                Next

                ' All warnings from the loop are shown once, under a heading.
                If strMyMsg1 <> "" Then
                    strMyMsg1 = "注意!!請檢查資訊，以下：" & vbCrLf2 & strMyMsg1

                    Call MsgBox_fw(strMyMsg1, MsgBoxStyle.OkOnly, "")
                End If

                ' intRowY holds the last row handled. An empty cell gives Nothing, which VB
                ' compares as equal to "".
                Dim strT111 As String = .Range("A" & intRowY + 1).Value
                Dim strT222 As String = .Range("A" & intRowY + 2).Value
                Dim strT333 As String = .Range("A" & intRowY + 3).Value


                ' END1 is True only when column A is empty in the three rows after the last row
                ' and at least one header was added. Otherwise it is False.
                If strT111 = "" And strT222 = "" And strT333 = "" And correct Then
                    END1 = True

                Else
                    END1 = False
                End If

            End With

        Catch ex As Exception
            ' Errors outside the per-row Try, such as in the header checks or the final test, are
            ' only shown, and END1 keeps its earlier value.
            Call MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try

    End Sub
#End Region

End Class
