' Imports one order-export workbook from the platform selected in myInfileFlag, checks it row by
' row and builds the pending header table dtO, with detail rows added through the mydt2Add_
' helpers into dtP. checkExl first picks the platform's first data row, opens the file and loads
' its column definitions, then reads each row until the column held in sA goes blank. For each row
' it normalises contact, date, shipping, payment and amount fields and collects every problem into
' one message. A row with no problems either opens a new header or joins an existing one, and
' always gets its detail line. The row's result is written back into the sheet. After the loop,
' header totals and discounts are recomputed from the detail rows for some platforms. Finally END1
' is set, which the rest of the form reads.
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relies on form state shared with other members: dtO and dtP, the counters intErr and
    ''' intRight, strErr, END1 and the column-letter variables read from the sheet. set_欄位定義 and
    ''' set_欄位符號 run before any data row is read. Problems in one row are reported for that row only
    ''' and do not stop the rows after it. A failure outside the per-row Try ends the whole import
    ''' with a message box.
    ''' </summary>
    Private Sub checkExl(ByVal filename As String)
        Dim whereX As String = ""
        Dim msg As String = ""
        Dim sqlstr As String
        Dim strMark As String
        Dim strErrRow As String = ""
        Dim strErr1 As String = ""
        Dim errX As Boolean = False
        Dim cnt As Integer = 0
        Dim strErrChack As String
        Dim checkflag As Boolean
        ' The first data row depends on the platform: row 3 for the first group, row 4 for
        ' 7ELEVENeasy and 天天樂活, and row 2 for every other value. intRowchack keeps that starting
        ' row so the grouping step below can tell the first data row apart from later ones.
        Select Case myInfileFlag
            Case "myacg", "udesign", "Trplus", "Crazymike", "pchomeWH", "WACA", "PCStation"
                intRowY = 3
                intRowchack = 3
            Case "7ELEVENeasy", "天天樂活"
                intRowY = 4
                intRowchack = 4
            Case Else
                intRowY = 2
                intRowchack = 2
        End Select
        Try
            ' The workbook is opened hidden. All later reads and writes go to X1.Worksheets(1),
            ' including the result column and row colouring.
            PubOpenExcelApplication(X1)
            PubOpenExcel(X1, filename)
            X1.Visible = False

            X1.Worksheets(1).Activate()

            ' MaxCol comes from GetExcelCol applied to the used range's column count plus 3.
            MaxCol = GetExcelCol(X1.Worksheets(1).UsedRange.Columns.Count + 3)

            ' When set_欄位定義 rejects the platform, the sub returns here without a message of its
            ' own and without reading any rows. END1 keeps whatever value it already had.
            If set_欄位定義(myInfileFlag) = False Then
                Exit Sub
            End If
            X1.Cells.Select()
        Catch ex As Exception
            Err.Description = Err.Description
            ShowMsg(Me, ex, Err, "")
            END1 = True
            Exit Sub
        End Try
        strErrChack = ""
        ' This text is only passed to ExcelColChack as extra explanation for a header mismatch. It
        ' points the user to the sample workbook and the problem-report route.
        strErrChack = vbCrLf2 & "如果您是突然異常，可能是該平台已經更改EXCEL格式，" & vbCrLf2 & _
                      "請按上方【範例EXCEL】去比對目前的EXCEL欄位順序是否一樣。" & vbCrLf2 & _
                      "並使用【諮詢】【我有新問題】【異常,回報】將該平台最新的EXCEL傳給我們。" & vbCrLf2 & _
                      "我們會立即為您處理。"
        checkflag = False
        Try
            '檢查 EXCEL 欄位輸入符號。
            set_欄位符號(ComboC63.SelectedValue)

            With X1.Worksheets(1)
                ' ExcelColChack receives whereX and msg along with the guidance text. A False
                ' result ends the import. Whatever whereX holds afterwards is later put in front
                ' of the system remark and the G1/G2 platform notes.
                If ExcelColChack(whereX, strErrChack, msg) = False Then
                    Exit Sub
                End If

                ' An empty first data row in the sA column stops the import at once with a no-data
                ' message, so the loop below always starts on a non-empty row.
                If Trim(.Range(sA & intRowY).Value & "") = "" Then
                    MsgBox_fw("EXCEL錯誤,EXCEL內並無資料", MsgBoxStyle.OkOnly, "")
                    Exit Sub
                End If
                Dim TG销售Flag As String = Trim(.Range(sA & intRowY).Value & "").Replace("'", "")
                ' strSerialNo is a String used as a counter. strSerialNo + 1 converts it to a
                ' number and stores it back as text, so "1" becomes "2". 目錄項次 only counts loop
                ' passes.
                Dim strSerialNo As String = "0"
                Dim TG销售FN As String = ""
                Dim 目錄項次 As Int64 = 1
                ' The loop runs until the first row whose sA cell is blank after trimming. A blank
                ' row in the middle of the data therefore ends the import, and the rows below it
                ' are never read.
                While TG销售Flag <> ""
                    checkflag = True
                    Dim rowFlag As Boolean = False
                    ' Only rows whose XX cell matches XX判斷文字 are processed. For PCStation the test
                    ' is reversed, and only rows that do not match are processed. Rows that fail
                    ' the test are skipped without any error, but the row counter and showmsg1(1)
                    ' still advance for them.
                    If myInfileFlag = "PCStation" Then
                        If Trim(.Range(XX & intRowY).Value & "") <> XX判斷文字 Then
                            rowFlag = True
                        End If
                    Else
                        If Trim(.Range(XX & intRowY).Value & "") = XX判斷文字 Then
                            rowFlag = True
                        End If
                    End If
                    If rowFlag = True Then
                        TG销售Flag = Trim(.Range(sA & intRowY).Value & "").Replace("'", "")

                        ' Every string below is reset for each row, so nothing carries over from
                        ' the previous row except strSerialNo, TG销售FN and the warning counter cnt.
                        strErrRow = ""
                        Dim strCustCode As String = ""
                        Dim DTCX As New Data.DataTable
                        Dim strOP1 As String = ""
                        Dim strGet物流商 As String = ""
                        Dim strGet物流方式 As String = ""
                        Dim strGet物流名稱 As String = ""
                        Dim strGet物流方式P As String = ""
                        Dim strGet顧客付款方式 As String = ""
                        Dim strGet顧客付款方式名稱 As String = ""
                        Dim strCX06 As String = ""
                        Dim strGetB002 As String = ""
                        Dim strCX08 As String = ""
                        Dim strCX09 As String = ""
                        Dim strCX10 As String = ""
                        Dim strCX11 As String = ""
                        Dim strCX12 As String = ""
                        Dim strCX13 As String = ""
                        Dim strCX14 As String = ""

                        Dim decJ2 As Decimal = 0

                        Dim strCX16 As String = ""
                        Dim strCX17 As String = ""
                        Dim strCX18 As String = ""
                        Dim strCX19 As String = ""
                        Dim strGetSendNOT As String = ""
                        Dim strGetHohit As String = ""
                        Dim strCX15 As String = ""
                        Dim strGet超取金額 As String = ""
                        Dim strGet超取店名 As String = ""
                        Dim strB008 As String = ""      '物流備註1
                        Dim strB009 As String = ""      '物流備註2
                        Dim strGet手機載具 As String = ""

                        Dim strJA As String = "0"
                        Dim strJB As String = "0"
                        Dim strJC As String = "0"

                        ' Single quotes are stripped from nearly every cell value. strCX08,
                        ' strCX09 and similar values are later placed inside single-quoted
                        ' DataView RowFilter literals, where a stray quote would end the literal
                        ' early. These three amounts go through CDBL_X and are kept as strings.
                        strJA = CDBL_X(Trim(.Range(pM & intRowY).Value & "").Replace("'", ""))        '蝦幣折抵
                        strJB = CDBL_X(Trim(.Range(qM & intRowY).Value & "").Replace("'", ""))        '蝦皮優惠券
                        strJC = CDBL_X(Trim(.Range(pZ & intRowY).Value & "").Replace("'", ""))        '買家總支付金額
                        strB008 = Trim(.Range(aN & intRowY).Value & "").Replace("'", "")
                        strB009 = Trim(.Range(bN & intRowY).Value & "").Replace("'", "")
                        strGet手機載具 = Trim(.Range(G3 & intRowY).Value & "")
                        ' A carrier code is kept only if it passes this check. When the text
                        ' starts with "/" and is 8 characters long, any character for which CLEN
                        ' returns 2 clears the whole value. Values not in that form are kept
                        ' unchanged.
                        If strGet手機載具.Trim <> "" AndAlso Microsoft.VisualBasic.Left(strGet手機載具, 1) = "/" AndAlso strGet手機載具.Length = 8 Then
                            For ii As Integer = 1 To strGet手機載具.Length
                                If CLEN(Mid(strGet手機載具.Trim, ii, 1)) = 2 Then
                                    strGet手機載具 = ""
                                    Exit For
                                End If
                            Next
                        End If

                        strCX08 = Trim(.Range(sB & intRowY).Value & "").Replace("'", "")
                        strCX09 = Trim(.Range(sC & intRowY).Value & "").Replace("'", "")
                        strCX10 = Trim(.Range(sD & intRowY).Value & "").Replace("'", "")
                        strCX11 = Trim(.Range(sE & intRowY).Value & "").Replace("'", "")
                        strCX12 = Trim(.Range(sF & intRowY).Value & "").Replace("'", "")
                        strCX13 = Trim(.Range(sG & intRowY).Value & "").Replace("'", "")

                        ' Double quotes are removed from the buyer and recipient phone fields
                        ' before the phone helpers below see them.
                        strCX09 = strCX09.Replace("""", "")
                        strCX10 = strCX10.Replace("""", "")
                        strCX12 = strCX12.Replace("""", "")
                        strCX13 = strCX13.Replace("""", "")
                        ' These are fallbacks between buyer and recipient. For pinkoi, empty buyer
                        ' name and phones are filled from the recipient columns. For jambo, the
                        ' recipient name and mobile are always copied from the buyer. For all
                        ' other platforms, the buyer's name and mobile are copied only when the
                        ' recipient name and mobile are both empty.
                        Select Case myInfileFlag
                            Case "pinkoi"
                                If strCX09.Trim = "" Then
                                    strCX09 = strCX12
                                End If
                                If strCX10.Trim = "" Then
                                    strCX10 = strCX13
                                End If
                                If strCX08.Trim = "" Then
                                    strCX08 = strCX11
                                End If
                            Case "jambo"
                                strCX11 = strCX08
                                strCX12 = strCX09
                            Case Else
                                If strCX11.Trim = "" And strCX12.Trim = "" Then
                                    strCX11 = strCX08
                                    strCX12 = strCX09
                                End If
                        End Select

                        strCX14 = Trim(.Range(sH & intRowY).Value & "").Replace("'", "")
                        ' The tracking number comes from the aZ cell, or from dZ when aZ is blank.
                        strGetSendNOT = Trim(.Range(aZ & intRowY).Value & "").Replace("'", "")
                        If strGetSendNOT.Trim = "" Then
                            strGetSendNOT = Trim(.Range(dZ & intRowY).Value & "").Replace("'", "")
                        End If
                        strCX15 = Trim(.Range(bZ & intRowY).Value & "").Replace("'", "")
                        strGet超取金額 = CDBL_X(Trim(.Range(cZ & intRowY).Value & "").Replace("'", "")).ToString

                        Dim strGetB001 As String = ""
                        ' The platform order number strGetB001 is read from Z1 for the first group
                        ' and from bZ for the second. For momo-type platforms it is the part of bZ
                        ' before the first "-", so "12345-2" gives "12345". In each of these cases
                        ' strCX15 is overwritten with it. For other platforms strGetB001 stays
                        ' empty and strCX15 keeps the bZ value.
                        Select Case myInfileFlag
                            Case "shopee_", "lolo", "loloNew", "WIXNew", "meetshop", "superlihi", "jambo", "PCStation", "pinkoi"
                                strGetB001 = Trim(.Range(Z1 & intRowY).Value & "").ToString
                                strCX15 = strGetB001
                            Case "ruten", "market", "7ELEVENeasy", "91App", "1Shop", "Line購物", "iOpenMall", "Friday宅配", "小樹購", "WACA", "SHOP2000", "JooShop", "shopee_24h(非寄倉)", "天天樂活"
                                strGetB001 = Trim(.Range(bZ & intRowY).Value & "").ToString
                                strCX15 = strGetB001
                            Case "momoshop", "momoshopSB", "momo購物超取", "momoC1105", "Mo店宅配", "Mo店超商", "Mo店宅配(非整合)"
                                strGetB001 = Trim(Split(Trim(.Range(bZ & intRowY).Value & "").ToString, "-")(0))
                                strCX15 = strGetB001
                        End Select

                        Dim strGet貨運關鍵字 As String = ""
                        Dim strGet付款方式 As String = ""
                        strGet貨運關鍵字 = Trim(.Range(sU & intRowY).Value & "").Replace("'", "")
                        strGet付款方式 = Trim(.Range(sX & intRowY).Value & "").Replace("'", "")
                        Dim strBJ31 As String = Trim(.Range(G1 & intRowY).Value & "")
                        fun_chack_貨運關鍵字(strGet貨運關鍵字, strGet超取店名, strCX15, strGet超取金額, myInfileFlag, strGetHohit, strBJ31, ComboAPID.SelectedValue & "")

                        strCX16 = Trim(.Range(aI & intRowY).Value & "").Replace("'", "")
                        strCX17 = Trim(.Range(bI & intRowY).Value & "").Replace("'", "")
                        strCX18 = Trim(.Range(sI & intRowY).Value & "").Replace("'", "")

                        ' The address is built from the aI, bI and sI cells in that order, with no
                        ' separator between them.
                        strCX19 = strCX16 + strCX17 + strCX18

                        ' CR+LF, tabs and any lone CR or LF are removed from the address.
                        strCX19 = Replace(strCX19, vbCrLf, "")
                        strCX19 = Replace(strCX19, vbTab, "")
                        strCX19 = Replace(Replace(strCX19, vbLf, ""), vbCr, "")

                        ' The buyer's mobile and phone are normalised first, then the recipient's,
                        ' and each pair goes through the blank-mobile helper after its own two
                        ' calls.
                        pub_處理手機號碼(strCX09)
                        pub_處理電話號碼(strCX10)
                        pub_處理手機空白(strCX10, strCX09)
                        pub_處理手機號碼(strCX12)
                        pub_處理電話號碼(strCX13)
                        pub_處理手機空白(strCX13, strCX12)

                        Try

                            ' The order date comes from the sA cell, the same cell that drives the
                            ' loop. For jambo and 天天樂活 the compact form yyyyMMdd is first
                            ' rewritten as yyyy/MM/dd. A parse failure adds the date error, and
                            ' the generic check below may add it a second time.
                            strCX06 = Trim(.Range(sA & intRowY).Value & "").Replace("'", "")
                            Select Case myInfileFlag
                                Case "jambo", "天天樂活"
                                    Try
                                        strCX06 = DateTime.ParseExact(strCX06, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.AllowWhiteSpaces).ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
                                    Catch ex As Exception
                                        strErrRow &= "訂購日期請輸入正確日期格式!!" & ChrW(12288)
                                    End Try
                            End Select
                            ' A date is accepted only if IsDate passes and the yyyy/MM/dd text is
                            ' 10 characters long with slashes at positions 4 and 7. The first
                            ' length test formats with the current culture, and the slash test
                            ' uses the invariant culture. When both pass, strCX06 is replaced by
                            ' the invariant yyyy/MM/dd form.
                            If IsDate(strCX06.Replace("'", "")) Then
                                If Convert.ToDateTime(strCX06.Replace("'", "")).ToString("yyyy/MM/dd").Length <> 10 Then
                                    strErrRow &= "訂購日期請輸入正確日期格式!!" & ChrW(12288)
                                Else
                                    If Convert.ToDateTime(strCX06.Replace("'", "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Substring(4, 1) <> "/" Or _
                                       Convert.ToDateTime(strCX06.Replace("'", "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Substring(7, 1) <> "/" Then
                                        strErrRow &= "訂購日期請輸入正確日期格式!!" & ChrW(12288)
                                    Else
                                        Select Case myInfileFlag
                                            ' Only the shopee_ export carries a time of day, which
                                            ' is kept as HH:mm in strGetB002 for the header's 時間
                                            ' column.
                                            Case "shopee_"      '取訂購時間
                                                strGetB002 = Convert.ToDateTime(Trim(strCX06).Replace("'", "")).ToString("HH:mm", System.Globalization.CultureInfo.InvariantCulture)
                                        End Select
                                        strCX06 = Convert.ToDateTime(Trim(strCX06).Replace("'", "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                    End If
                                End If
                            Else
                                strErrRow &= "訂購日期請輸入正確日期格式!!" & ChrW(12288)
                            End If
                            ' fun_chack_10year's result is added to the row errors whatever the
                            ' date checks above decided.
                            strErrRow &= fun_chack_10year(strCX06)
                            ' A row needs at least a buyer name or a recipient name. When the raw
                            ' sB cell is empty, the buyer name is taken again from the sE cell.
                            ' The buyer mobile and phone are taken from sF and sG only when their
                            ' own raw cells are also empty. These rereads skip the earlier
                            ' double-quote stripping and the platform fallbacks.
                            If strCX08.Trim = "" And strCX11.Trim = "" Then
                                strErrRow &= "請至少輸入收件人"
                            Else
                                If Trim(.Range(sB & intRowY).Value & "").Replace("'", "") = "" Then
                                    strCX08 = Trim(.Range(sE & intRowY).Value & "").Replace("'", "")
                                    If Trim(.Range(sC & intRowY).Value & "").Replace("'", "") = "" Then
                                        strCX09 = Trim(.Range(sF & intRowY).Value & "").Replace("'", "")
                                    End If
                                    If Trim(.Range(sD & intRowY).Value & "").Replace("'", "") = "" Then
                                        strCX10 = Trim(.Range(sG & intRowY).Value & "").Replace("'", "")
                                    End If
                                End If
                            End If

                            '檢查服務員是否有效。
                            If Trim(.Range(sJ & intRowY).Value & "").Replace("'", "") <> "" Then
                                ' A staff value matches on C02, A01 or C03 of TBA007, and the
                                ' first A01 found becomes the header's staff code. A value that
                                ' matches nothing adds an error.
                                sqlstr = "select top 1 A01 from TBA007 where C02 =" & SqlInsert(Trim(.Range(sJ & intRowY).Value & ""))
                                sqlstr &= " or A01 =" & SqlInsert(Trim(.Range(sJ & intRowY).Value & ""))
                                sqlstr &= " or C03 =" & SqlInsert(Trim(.Range(sJ & intRowY).Value & "")) & ""

                                strOP1 = Fun_GetData(AdoConn1, sqlstr)
                                If strOP1 = "" Then
                                    strErrRow = strErrRow + "系統內並無建立該服務員: " + Trim(.Range(sJ & intRowY).Value & "") & "!!" & ChrW(12288)
                                End If

                            End If
                            ' When no staff value was given, or the lookup failed, the staff code
                            ' falls back to the employee chosen in ComboEmp.
                            If strOP1.Trim = "" Then strOP1 = ComboEmp.SelectedValue

                            If Trim(strGet貨運關鍵字) <> "" Then
                                ' fun_物流方式處理 maps the shipping keyword to carrier, method and
                                ' name, with msg passed along. DTCX is cleared after this step.
                                fun_物流方式處理(myInfileFlag, strGet貨運關鍵字, strGet物流商, strGet物流方式, strGet物流名稱, strGet物流方式P, msg)
                                If strGet超取店名.Trim = "" Then
                                    fun_chack_貨運關鍵字(strGet物流方式P, strGet超取店名, strCX15, strGet超取金額, myInfileFlag, strGetHohit, strBJ31, ComboAPID.SelectedValue & "")
                                End If
                                DTCX.Clear()
                                DTCX.Reset()
                            End If
                            ' This second keyword check runs only for the listed platforms, and
                            ' only when the shipping check above left strGetHohit blank. It uses
                            ' the platform order text in strCX15.
                            If strGetHohit.Trim = "" Then
                                Select Case myInfileFlag
                                    Case "market", "7ELEVENeasy", "WIXNew", "1Shop", "Line購物", "momoshop", "momoshopSB", "momo購物超取", "momoC1105", "PCStation", "小樹購", "WACA", "SHOP2000"
                                        fun_chack_C86其餘用途關鍵字(strCX15, myInfileFlag, strGetHohit)
                                End Select
                            End If
                            If Trim(strGet付款方式 & "") <> "" Then
                                fun_付款方式處理(myInfileFlag, strGet付款方式, strGet顧客付款方式, strGet顧客付款方式名稱, msg)
                            End If
                            Dim strJ1 As String = Trim(.Range(sK & intRowY).Value & "")      '訂金
                            If strJ1.Length > 0 Then
                                strJ1 = strJ1.Replace("'", "")
                                strJ1 = strJ1.Replace("NT$", "")
                            End If

                            ' The deposit has quotes and "NT$" removed before conversion, so
                            ' "NT$150" becomes "150". A negative result adds an error, while zero
                            ' passes.
                            strJ1 = CDBL_X(strJ1)
                            If CDBL_X(strJ1) < 0 Then
                                strErrRow &= "訂金必須大於 0" & ChrW(12288)
                            End If
                            ' The discount is the negated sum of aM, bM and sM, plus tM. For
                            ' example, aM 50, bM 20, sM 0 and tM 10 give -(50+20+0)+10 = -60.
                            decJ2 = DEC_X(Trim(.Range(aM & intRowY).Value & ""))
                            decJ2 += DEC_X(Trim(.Range(bM & intRowY).Value & ""))
                            decJ2 += DEC_X(Trim(.Range(sM & intRowY).Value & ""))
                            decJ2 *= -1                                                   '做反向成減項
                            decJ2 += DEC_X(Trim(.Range(tM & intRowY).Value & ""))

                            ' Shipping gets the same cleanup and negative check as the deposit.
                            ' The header later stores it again through CDBL_X.
                            Dim strJ3 As String = Trim(.Range(sL & intRowY).Value & "")           '運費
                            If strJ3.Length > 0 Then
                                strJ3 = strJ3.Replace("'", "")
                                strJ3 = strJ3.Replace("NT$", "")
                            End If
                            strJ3 = CDBL_X(strJ3)
                            If CDBL_X(strJ3) < 0 Then
                                strErrRow &= "運費必須大於 0" & ChrW(12288)
                            End If

                            ' When the aB cell holds a customer code, pri_get顧客資料 is called with
                            ' it and the contact fields. A False result adds msg to the row
                            ' errors.
                            If Trim(.Range(aB & intRowY).Value & "") <> "" Then     '有顧客編號
                                strCustCode = Trim(.Range(aB & intRowY).Value & "")

                                If Not pri_get顧客資料(AdoConn1, strCustCode, strCX08, strCX09, strCX10, strCX11, strCX12, strCX13, strCX14, strCX19, msg) Then
                                    strErrRow &= msg
                                End If
                            End If

                            If Trim(.Range(sO & intRowY).Value & "").Replace("'", "") = "" And Trim(.Range(sR & intRowY).Value & "").Replace("'", "") = "" Then
                                strErrRow &= "訂購商品或訂購服務 請至少輸入一項!!" & ChrW(12288)
                            Else
                                If Trim(.Range(sO & intRowY).Value & "").Replace("'", "") <> "" Then
                                    Select Case myInfileFlag
                                        ' Only the value "shopee" takes this branch; "shopee_"
                                        ' uses the generic check.
                                        Case "shopee"
                                            strErrRow &= chackNuceric_蝦皮(.Range(sP & intRowY).Value & "", Trim(.Range(sQ & intRowY).Value & ""))
                                            GoTo rtcc
                                        ' For Friday, the quantity is the text inside the first
                                        ' parentheses of sQ, and the price is the sP text before
                                        ' "(". A non-empty sQ with no "(" raises an exception,
                                        ' which the row's Catch turns into the row error.
                                        Case "Friday"
                                            Dim aa As String = If(Trim(.Range(sQ & intRowY).Value & "").Replace("'", "") = "", "", Trim(.Range(sQ & intRowY).Value & "").Replace("'", "").Split("(")(1).Split(")")(0))
                                            Dim bb As String = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", "", Trim(.Range(sP & intRowY).Value & "").Replace("'", "").Split("(")(0))

                                            strErrRow &= chackNuceric_正常(aa, bb)
                                            GoTo rtcc
                                        Case "Pcone", "Pcone711"
                                            Dim aa As String = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", "", Trim(.Range(sP & intRowY).Value & "").Replace("'", ""))
                                            Dim bb As String = IIf(Trim(.Range(sQ & intRowY).Value & "".Replace("'", "")) = "", "", Trim(.Range(sQ & intRowY).Value & "").Replace("'", "").Replace("$", ""))
                                            strErrRow &= chackNuceric_正常(aa, bb)
                                            GoTo rtcc
                                        ' For Crazymike, the amount checked is sQ times aQ, each
                                        ' blank cell counting as 0. A product of 0 is passed as an
                                        ' empty string.
                                        Case "Crazymike"
                                            Dim aa As String = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", "", Trim(.Range(sP & intRowY).Value & "").Replace("'", "").Split("(")(0))
                                            Dim bb As Decimal
                                            bb = Convert.ToDecimal(IIf(Trim(.Range(sQ & intRowY).Value & "").Replace("'", "") = "", "0", Trim(.Range(sQ & intRowY).Value & "").Replace("'", ""))) * Convert.ToDecimal(IIf(Trim(.Range(aQ & intRowY).Value & "").Replace("'", "") = "", "0", Trim(.Range(aQ & intRowY).Value & "").Replace("'", "")))
                                            Dim d As String = bb.ToString
                                            If d = "0" Then
                                                d = ""
                                            End If
                                            strErrRow &= chackNuceric_正常(aa, d)
                                            GoTo rtcc
                                        ' A Taobao row is always checked as quantity 1, with the
                                        ' price taken from sQ minus "NT$".
                                        Case "Taobao"
                                            Dim aaP As String = "1"
                                            Dim bbP As String = IIf(Trim(.Range(sQ & intRowY).Value & "".Replace("'", "")) = "", "", Trim(.Range(sQ & intRowY).Value & "").Replace("'", "").Replace("NT$", ""))
                                            strErrRow &= chackNuceric_正常(aaP, bbP)
                                            GoTo rtcc
                                    End Select
                                    strErrRow &= chackNuceric_正常(Trim(.Range(sP & intRowY).Value & "").Replace("'", ""), Trim(.Range(sQ & intRowY).Value & "").Replace("'", ""))
rtcc:
                                End If
                                ' The service price in sS and quantity in sT must pass IsNumeric.
                                ' A quantity whose trimmed text is exactly "0" is rejected.
                                If Trim(.Range(sR & intRowY).Value & "") <> "" Then
                                    If Not IsNumeric(Trim(.Range(sS & intRowY).Value & "").Replace("'", "")) Then
                                        strErrRow &= "服務單價 請輸入數值，勿輸入全形字體。" & ChrW(12288)
                                    End If
                                    If Not IsNumeric(Trim(.Range(sT & intRowY).Value & "").Replace("'", "")) Then
                                        strErrRow &= "服務數量 請輸入數值，勿輸入全形字體。" & ChrW(12288)
                                    Else
                                        If Trim(.Range(sT & intRowY).Value & "").Replace("'", "") = "0" Then
                                            strErrRow &= "服務數量 不得為0" & ChrW(12288)
                                        End If

                                    End If
                                End If
                            End If
                            '預計出貨日
                            Dim strJU As String = Trim(.Range(sZ & intRowY).Value & "").Replace("'", "")
                            ' The expected ship date is optional. When present, it is rewritten as
                            ' invariant yyyy/MM/dd and must pass the same length and slash checks
                            ' as the order date.
                            If Trim(strJU) <> "" Then
                                If IsDate(strJU) Then
                                    strJU = Convert.ToDateTime(strJU).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                    If Trim(strJU).Length <> 10 Then
                                        strErrRow &= "預計出貨日請輸入正確日期格式!!" & ChrW(12288)
                                    Else
                                        If Trim(strJU).Substring(4, 1) <> "/" Or _
                                           Trim(strJU).Substring(7, 1) <> "/" Then
                                            strErrRow &= "預計出貨日請輸入正確日期格式!!" & ChrW(12288)
                                        End If
                                    End If
                                Else
                                    strErrRow &= "預計出貨日請輸入正確日期格式!!" & ChrW(12288)
                                End If
                            End If

                            If strErrRow.Trim <> "" Then
                                strErr = strErrRow
                                Err.Description = strErr
                                Err.Raise(1)
                            End If
                            ' The first data row always starts serial 1. A later row looks for an
                            ' existing header with the same buyer, recipient and phones, and also
                            ' the same order date when ComboC122 is "A".
                            If intRowY = intRowchack Then
                                strSerialNo = 1
                            Else
                                Dim strRowFilter As String = ""
                                strRowFilter = "訂購人='" + strCX08 + "' and 訂購人行動電話='" + strCX09 + "' and 收件人行動電話='" + strCX12 + "' and 收件人電話='" + strCX13 + "' and 收件人='" + strCX11 + "' and 訂購人電話='" + strCX10 + "'"
                                If ComboC122.SelectedValue = "A" Then
                                    '訂購日期判斷
                                    strRowFilter += " and 訂購日期='" + Convert.ToDateTime(Trim(strCX06).Replace("'", "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) + "'"
                                End If

                                ' For these platforms a non-empty order number replaces the whole
                                ' contact filter. Rows sharing an order number are then grouped
                                ' even if their contact fields differ.
                                Select Case myInfileFlag
                                    Case "shopee_", "ruten", "market", "7ELEVENeasy", "WIXNew", "meetshop", "superlihi", "jambo", "91App", "1Shop", "Line購物", "JooShop", "momo購物超取", "momoC1105", "momoshop", "momoshopSB", "iOpenMall", "Friday宅配", "PCStation", "小樹購", "WACA", "SHOP2000", "Mo店宅配", "shopee_24h(非寄倉)", "天天樂活", "Mo店超商", "Mo店宅配(非整合)", "pinkoi"
                                        If strGetB001.Replace("'", "") <> "" Then
                                            strRowFilter = "訂單單號='" + strGetB001.Replace("'", "") + "'"
                                        End If

                                End Select
                                dtO.DefaultView.RowFilter = strRowFilter
                                ' With no match, the next serial is used and TG销售FN is cleared, so
                                ' a new header is created. With a match, TG销售FN takes that
                                ' header's 編號 and the row only adds a detail line to it.
                                If dtO.DefaultView.Count = 0 Then
                                    strSerialNo = strSerialNo + 1
                                    TG销售FN = ""
                                Else
                                    TG销售FN = dtO.DefaultView.ToTable.Rows(0)("編號").ToString
                                End If

                            End If
                            ' The 編號 to check is TG销售FN when set, otherwise strSerialNo. For
                            ' example, if rows 2 and 3 share order A1, row 2 gets 編號 1 and a
                            ' header, row 3 finds 編號 1 and adds only its detail, and a row 4 with
                            ' a new order gets 編號 2.
                            dtO.DefaultView.RowFilter = "編號='" & IIf(TG销售FN = "", strSerialNo, TG销售FN) & "'"
                            If dtO.DefaultView.Count = 0 Then
                                '超過3個月要秀訊息
                                If Math.Abs(DateDiff(DateInterval.Month, Now, Convert.ToDateTime(Trim(strCX06).Replace("'", "")))) > 3 Then
                                    ' cnt is shared by the date warning and the three duplicate
                                    ' checks below. Messages are added while cnt is 0 to 20, which
                                    ' makes 21 lines. The omission note is added once, when cnt is
                                    ' 21.
                                    If cnt <= 20 Then
                                        strErr1 = strErr1 & "Excel行號 " & intRowY & " 訂購日期超過3個月以上:" & strCX06 & vbCrLf
                                    End If
                                    If cnt = 21 Then
                                        strErr1 = strErr1 & "......以下省略印出"
                                    End If
                                    cnt += 1
                                End If
                                Dim DRR As Data.DataRow
                                ' The new header copies the checked values. 編號 links it to the
                                ' detail rows the mydt2Add_ helpers add below, and the later total
                                ' recalculation filters dtP on that 編號.
                                DRR = dtO.NewRow
                                DRR("訂單單號") = strGetB001
                                DRR("DL") = "V"
                                DRR("編號") = IIf(TG销售FN = "", strSerialNo, TG销售FN)
                                DRR("明細") = ""
                                DRR("訂購日期") = strCX06
                                DRR("時間") = Trim(strGetB002)
                                DRR("訂購人") = strCX08
                                DRR("訂購人行動電話") = strCX09
                                DRR("訂購人電話") = strCX10
                                DRR("收件人") = strCX11
                                DRR("收件人行動電話") = strCX12
                                DRR("收件人電話") = strCX13
                                DRR("郵遞區號") = strCX14
                                DRR("收件地址") = strCX19
                                DRR("服務員") = strOP1
                                DRR("訂金") = strJ1
                                DRR("運費") = CDBL_X(strJ3)
                                DRR("折扣") = decJ2
                                Dim strMark1 As String = ""
                                Dim strMark2 As String = ""
                                ' The order remark is the sN text, followed by cN and dN when
                                ' present, each added after a space.
                                strMark1 = Trim(.Range(sN & intRowY).Value & "").Replace("'", "")
                                If Trim(.Range(cN & intRowY).Value & "").Replace("'", "") <> "" Then
                                    strMark1 = strMark1 + " " + Trim(.Range(cN & intRowY).Value & "").Replace("'", "")
                                End If
                                If Trim(.Range(dN & intRowY).Value & "").Replace("'", "") <> "" Then
                                    strMark1 = strMark1 + " " + Trim(.Range(dN & intRowY).Value & "").Replace("'", "")
                                End If
                                ' The system remark joins each configured label (Z1Name, Z2Name,
                                ' Z3Name) with its cell value and removes the literal 【訂單編號】
                                ' marker. It is then cut to 200 characters together with the
                                ' whereX prefix. The result becomes 系統備註 and is also appended to
                                ' 訂單備註.
                                strMark = ""
                                If Z1Name.Trim <> "" Then
                                    strMark = strMark + Z1Name + Trim(.Range(Z1 & intRowY).Value & "").Replace("'", "")
                                End If
                                If Z2Name.Trim <> "" Then
                                    strMark = strMark + Z2Name + Trim(.Range(Z2 & intRowY).Value & "").Replace("'", "")
                                End If
                                If Z3Name.Trim <> "" Then
                                    strMark = strMark + Z3Name + Trim(.Range(Z3 & intRowY).Value & "").Replace("'", "")
                                End If
                                If strMark.Trim <> "" Then
                                    strMark = Replace(strMark, "【訂單編號】", "")
                                End If
                                strMark2 = Microsoft.VisualBasic.Left(whereX + strMark.Trim, 200)
                                DRR("物流備註1") = strB008   '物流備註一
                                DRR("物流備註2") = strB009   '物流備註二
                                DRR("訂單備註") = strMark1 & strMark2    '訂單備註
                                DRR("系統備註") = strMark2 '系統備註
                                DRR("物流商") = strGet物流商
                                DRR("物流方式") = strGet物流方式
                                DRR("物流名稱") = strGet物流名稱
                                DRR("統一編號") = Trim(.Range(sV & intRowY).Value & "").Replace("'", "")
                                DRR("發票抬頭") = Trim(.Range(sW & intRowY).Value & "").Replace("'", "")
                                DRR("顧客付款方式") = strGet顧客付款方式
                                DRR("顧客付款方式名稱") = strGet顧客付款方式名稱
                                DRR("收件人EMail") = Trim(.Range(sY & intRowY).Value & "").Replace("'", "")
                                DRR("EZ顧客編號") = strCustCode
                                DRR("預計出貨日") = strJU                   '出貨日
                                DRR("貨運單號") = strGetSendNOT            '貨運單號
                                DRR("ChackFlag") = strGetHohit
                                DRR("平台單號") = strCX15
                                DRR("超商貨運店") = strGet超取店名
                                DRR("超商收付金額") = strGet超取金額
                                DRR("平台顧客帳號") = ""
                                DRR("txtPS") = ""
                                DRR("txtPS1") = ""
                                DRR("手機載具") = strGet手機載具
                                DRR("蝦幣折抵") = CDBL_X(strJA).ToString
                                DRR("蝦皮優惠券") = CDBL_X(strJB).ToString
                                DRR("買家總支付金額") = CDBL_X(strJC).ToString
                                ' When get顧客平台關鍵字 returns a keyword for the platform, the G1 value
                                ' becomes 平台顧客帳號 and is stored as keyword【value】. Otherwise, if
                                ' G1Name is set, the note becomes whereX + G1Name + value; if not,
                                ' the raw value is kept.
                                strMark = Trim(.Range(G1 & intRowY).Value & "")
                                If strMark.Trim <> "" Then
                                    strMark = strMark.Replace("'", "")
                                    Dim strMark3 As String = get顧客平台關鍵字(myInfileFlag)
                                    If strMark3.Trim <> "" Then
                                        DRR("平台顧客帳號") = strMark
                                        strMark = strMark3 + "【" + strMark + "】"
                                    Else
                                        If G1Name.Trim <> "" Then
                                            strMark = whereX + G1Name + Trim(.Range(G1 & intRowY).Value & "").Replace("'", "")
                                        End If
                                    End If
                                    DRR("txtPS") = strMark
                                    DRR("txtPS1") = ""
                                End If

                                ' G2 is handled the same way into txtPS1. When both G1 and G2 have
                                ' values, G2's value is the one left in 平台顧客帳號.
                                strMark = Trim(.Range(G2 & intRowY).Value & "")
                                If strMark.Trim <> "" Then
                                    strMark = strMark.Replace("'", "")
                                    Dim strMark3 As String = get顧客平台關鍵字(myInfileFlag)
                                    If strMark3.Trim <> "" Then
                                        DRR("平台顧客帳號") = strMark
                                        strMark = strMark3 + "【" + strMark + "】"
                                    Else
                                        If G2Name.Trim <> "" Then
                                            strMark = whereX + G2Name + Trim(.Range(G2 & intRowY).Value & "").Replace("'", "")
                                        End If
                                    End If
                                    DRR("txtPS1") = strMark
                                End If
                                ' Each enabled duplicate check stores strMark, as it stands after
                                ' the call, in its own column: CheckBox1 for orders, CheckBox3 for
                                ' sales and CheckBox2 for quotes. A disabled check stores an empty
                                ' string. A non-empty result is also added to the warnings shown
                                ' after the loop.
                                If CheckBox1.Checked = True Then
                                    frmGet_doubleTBB009L_訂單(DRR("訂購日期") & "", DRR("訂購人") & "", DRR("訂購人行動電話") & "", DRR("訂購人電話") & "", DRR("平台單號") & "", myInfileFlag, strMark)
                                    DRR("可能重複訂單說明") = strMark
                                    If strMark.Trim <> "" Then
                                        If cnt <= 20 Then
                                            strErr1 = strErr1 & "Excel行號 " & intRowY & strMark & vbCrLf
                                        End If
                                        If cnt = 21 Then
                                            strErr1 = strErr1 & "......以下省略印出"
                                        End If
                                        cnt += 1
                                    End If
                                Else
                                    DRR("可能重複訂單說明") = ""
                                End If

                                If CheckBox3.Checked = True Then
                                    frmGet_doubleTBB009L_銷售(DRR("訂購日期") & "", DRR("訂購人") & "", DRR("訂購人行動電話") & "", DRR("訂購人電話") & "", DRR("平台單號") & "", myInfileFlag, strMark)
                                    DRR("可能重複銷售單說明") = strMark
                                    If strMark.Trim <> "" Then
                                        If cnt <= 20 Then
                                            strErr1 = strErr1 & "Excel行號 " & intRowY & strMark & vbCrLf
                                        End If
                                        If cnt = 21 Then
                                            strErr1 = strErr1 & "......以下省略印出"
                                        End If
                                        cnt += 1
                                    End If
                                Else
                                    DRR("可能重複銷售單說明") = ""
                                End If

                                If CheckBox2.Checked = True Then
                                    frmGet_doubleTBB009L_報價(DRR("訂購日期") & "", DRR("訂購人") & "", DRR("訂購人行動電話") & "", DRR("訂購人電話") & "", DRR("平台單號") & "", myInfileFlag, strMark)
                                    DRR("可能重複報價單說明") = strMark
                                    If strMark.Trim <> "" Then
                                        If cnt <= 20 Then
                                            strErr1 = strErr1 & "Excel行號 " & intRowY & strMark & vbCrLf
                                        End If
                                        If cnt = 21 Then
                                            strErr1 = strErr1 & "......以下省略印出"
                                        End If
                                        cnt += 1
                                    End If
                                Else
                                    DRR("可能重複報價單說明") = ""
                                End If

                                ' 行數 keeps the sheet row number, so each header can be traced back
                                ' to the row that created it.
                                DRR("行數") = intRowY
                                dtO.Rows.Add(DRR)
                                ' errX records that at least one header was added. It is one of
                                ' the conditions for END1 at the end.
                                errX = True
                            End If
                            '明細----------------------------------------------------------------------------------------
                            Dim strCX04 As String = Trim(.Range(aO & intRowY).Value & "").Replace("'", "")
                            Dim strB011 As String = Trim(.Range(bO & intRowY).Value & "").Replace("'", "")
                            Dim strK1 As String = Trim(.Range(sO & intRowY).Value & "").Replace("'", "")
                            Dim strK2 As String = Trim(.Range(gO & intRowY).Value & "").Replace("'", "")
                            Dim strK4 As String = Trim(.Range(lO & intRowY).Value & "").Replace("'", "")
                            Dim strK5 As String = ""
                            Dim strK6 As String = ""
                            Dim strK7 As String = ""
                            strK7 += Trim(.Range(Y1 & intRowY).Value & "").Replace("'", "")
                            strK7 += Trim(.Range(Y2 & intRowY).Value & "").Replace("'", "")
                            strK7 += Trim(.Range(Y3 & intRowY).Value & "").Replace("'", "")
                            ' strK5 and strK6 take the quantity and price in the same
                            ' platform-specific way as the check above. A blank quantity defaults
                            ' to 1. For Taobao the quantity is always 1.
                            Select Case myInfileFlag
                                Case "Friday" '數量與單價調整
                                    strK5 = If(Trim(.Range(sQ & intRowY).Value & "").Replace("'", "") = "", "1", Trim(.Range(sQ & intRowY).Value & "").Replace("'", "").Split("(")(1).Split(")")(0))
                                    strK6 = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", 1, Trim(.Range(sP & intRowY).Value & "").Replace("'", "").Split("(")(0))
                                Case "Pcone", "Pcone711"
                                    strK5 = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", 1, .Range(sP & intRowY).Value)
                                    strK6 = Trim(Trim(.Range(sQ & intRowY).Value & "").Replace("$", "").Replace("'", ""))
                                Case "Taobao"
                                    strK5 = 1
                                    strK6 = IIf(Trim(.Range(sQ & intRowY).Value & "".Replace("'", "")) = "", "", Trim(.Range(sQ & intRowY).Value & "").Replace("'", "").Replace("NT$", ""))
                                Case Else
                                    strK5 = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", 1, Trim(.Range(sP & intRowY).Value).Replace("'", ""))
                                    strK6 = Trim(.Range(sQ & intRowY).Value & "").Replace("'", "")
                            End Select

                            ' A detail line is added only if the product, aO or bO cell is
                            ' non-empty. A service-only row still needs one of these three to get
                            ' a detail line.
                            If Trim(strK1) <> "" Or _
                                Trim(strCX04) <> "" Or _
                                   Trim(strB011) <> "" Then

                                Select Case myInfileFlag
                                    Case "shopee_"
                                        ' For shopee_, a numeric aQ value replaces the price
                                        ' before the detail is added.
                                        If Trim(.Range(aQ & intRowY).Value & "").Replace("'", "") <> "" AndAlso IsNumeric_X(Trim(.Range(aQ & intRowY).Value & "").Replace("'", "")) Then
                                            strK6 = Trim(.Range(aQ & intRowY).Value & "").Replace("'", "")
                                        End If
                                        mydt2Add_新蝦皮(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011)

                                    Case "bidyahoo", "citysocial"
                                        strK2 = ""
                                        mydt2Add_雅虎拍賣(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011)
                                    Case "shopline"
                                        If Trim(strCX04) <> "" Then
                                            strCX04 = Replace(Trim(strCX04), Chr(34), "")
                                        End If
                                        strK2 = ""
                                        mydt2Add_金額_單價(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011)

                                    Case "Crazymike"
                                        If Trim(.Range(bO & intRowY).Value & "").Replace("'", "") <> "" Then
                                            strCX04 = Trim(.Range(bO & intRowY).Value & "").Replace("'", "")
                                        End If
                                        mydt2Add_金額_單價(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011)
                                    Case "lolo", "loloNew"
                                        mydt2Add_樂樂(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011)

                                    Case "ruten", "market", "lotte", "WIX", "WIXNew", "Friday", "PCStation", "Trplus", "Pcone", "shopee_24h", "pchomeWH", "meetshop", "superlihi", "jambo", "1Shop", "7ELEVENeasy", "JooShop", "iOpenMall", "SHOP2000", "shopee_24h(非寄倉)", "天天樂活", "EHS"
                                        mydt2Add_金額_單價(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011)
                                    Case "mallyahoo"
                                        mydt2Add_正常(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011, 0)
                                    Case "91App"
                                        ' 91App passes -(aM+sM)+tM to its detail helper. Unlike
                                        ' the header discount, bM is not included.
                                        Dim dblJ3P As Double = 0
                                        dblJ3P = DEC_X(Trim(.Range(aM & intRowY).Value & ""))
                                        dblJ3P += DEC_X(Trim(.Range(sM & intRowY).Value & ""))
                                        dblJ3P *= -1                                                   '做反向成減項
                                        dblJ3P += DEC_X(Trim(.Range(tM & intRowY).Value & ""))
                                        strK2 = ""
                                        mydt2Add_91app(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011, dblJ3P)

                                    Case "Line購物"
                                        ' For Line購物, the price is reduced by the xM amount, so a
                                        ' price of 300 with xM 30 becomes 270.
                                        Dim dblK As Double = 0
                                        dblK += DEC_X(Trim(.Range(xM & intRowY).Value & "")) * -1
                                        strK6 = CDBL_X(strK6) + dblK
                                        strK2 = ""
                                        mydt2Add_91app(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011, 0)

                                    Case Else
                                        strK2 = ""
                                        mydt2Add_正常(TG销售FN, strSerialNo, strCX04, strK1, strK2, strK4, strK5, strK6, strK7, strB011, 0)
                                End Select
                            End If
                            ' intRight counts only rows that reached this point without an
                            ' exception. showmsg1 is called with 3 here and with 2 in the Catch.
                            intRight += 1
                            showmsg1(3)
                        Catch ex As Exception
                            ' The row's error text comes from Err.Description. That is the raised
                            ' validation text, or the message of any unexpected exception in the
                            ' row.
                            strErr = Err.Description
                            strErrRow = strErr
                            showmsg1(2)
                        End Try

                        ' A failed row writes the 檢查結果 heading in row 1 and the message in column
                        ' MaxColMsgErr, both passed through fw, with the time appended. The row is
                        ' coloured, intErr is increased, and the row number and message are added
                        ' to List2.
                        If strErrRow.Trim <> "" Then
                            .Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                            .Range(MaxColMsgErr & intRowY).Value = fw(strErrRow) & "【" & FormatDay(Now, "HH:mm") & "】"
                            intErr = intErr + 1
                            .Range("A" & intRowY & ":" & MaxColMsgErr & intRowY).Interior.Color = RGB(200, 160, 35)
                            Dim aStrErr As String = fw("Excel行號 " & intRowY & "：" & strErrRow) & "【" & FormatDay(Now, "HH:mm") & "】"       '行號說明
                            List2.Items.Add(aStrErr)
                            List2.Refresh()
                        Else
                            '全部OK才寫入
                            If CheckOPEN.Checked = True Then
                                .Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                                .Range(MaxColMsgErr & intRowY).Value = "OK"
                                .Range("A" & intRowY & ":" & MaxColMsgErr & intRowY).Interior.ColorIndex = -4142
                            End If
                        End If
                    End If

                    showmsg1(1)

                    intRowY = intRowY + 1

                    ' The next row's sA cell decides whether the loop goes on. This read does not
                    ' strip quotes, but the processing branch reads the cell again with quotes
                    ' stripped.
                    TG销售Flag = Trim(.Range(sA & intRowY).Value & "")
                    ' Crazymike exports end with a summary row whose sA text contains 訂單總數.
                    ' Reading stops there, even though the cell is not blank.
                    If myInfileFlag = "Crazymike" Then
                        If TG销售Flag.IndexOf("訂單總數") <> -1 Then
                            Exit While
                        End If
                    End If

                    目錄項次 = 目錄項次 + 1

                    ' The UI message queue is pumped every tenth row so the form keeps responding
                    ' during long imports.
                    If intRowY Mod 10 = 0 Then
                        Application.DoEvents()
                    End If
                End While

                Dim dtChack As New Data.DataTable

                ' After all rows are read, some platforms have header totals and discounts
                ' recomputed from their detail rows in dtP. Each filter is cleared after copying,
                ' so dtP's view ends unfiltered.
                Select Case myInfileFlag

                    Case "ruten"
                        ' For ruten, this runs only when ComboDown is "A". The detail total is the
                        ' sum of quantity times unit price, each product rounded with RoundS to
                        ' intRound.
                        If ComboDown.SelectedValue = "A" Then
                            For iX As Integer = 0 To dtO.Rows.Count - 1
                                dtP.DefaultView.RowFilter = " 編號='" & Trim(dtO.Rows(iX)("編號")) & "'"
                                dtChack = dtP.DefaultView.ToTable
                                dtP.DefaultView.RowFilter = ""
                                Dim dblT1 As Double = 0
                                For jX As Integer = 0 To dtChack.Rows.Count - 1
                                    dblT1 += RoundS(CDBL_X(dtChack.Rows(jX)("商品數量")) * CDBL_X(dtChack.Rows(jX)("商品單價")), intRound)
                                Next
                                dtO.Rows(iX)("明細總額") = dblT1
                                ' The discount is the collected amount minus shipping and the
                                ' detail total. For example, 500 collected, 60 shipping and items
                                ' of 2 × 200 give 500 - (60 + 400) = 40.
                                dtO.Rows(iX)("折扣") = CDBL_X(dtO.Rows(iX)("超商收付金額") - (CDBL_X(dtO.Rows(iX)("運費")) + dblT1))
                                dtChack.Clear()
                            Next
                        End If
                    Case "meetshop"
                        For iX As Integer = 0 To dtO.Rows.Count - 1
                            dtP.DefaultView.RowFilter = " 編號='" & Trim(dtO.Rows(iX)("編號")) & "'"
                            dtChack = dtP.DefaultView.ToTable
                            dtP.DefaultView.RowFilter = ""
                            Dim dblT1 As Double = 0
                            For jX As Integer = 0 To dtChack.Rows.Count - 1
                                dblT1 += RoundS(CDBL_X(dtChack.Rows(jX)("商品數量")) * CDBL_X(dtChack.Rows(jX)("商品單價")), intRound)
                            Next
                            dtO.Rows(iX)("明細總額") = dblT1
                            dtO.Rows(iX)("折扣") = CDBL_X(dtO.Rows(iX)("超商收付金額") - (CDBL_X(dtO.Rows(iX)("運費")) + dblT1))
                            dtChack.Clear()
                        Next
                    ' For 91App and Line購物, the header discount is replaced by the sum of the 折扣金額
                    ' values on its detail rows.
                    Case "91App", "Line購物"
                        For iX As Integer = 0 To dtO.Rows.Count - 1
                            dtP.DefaultView.RowFilter = " 編號='" & Trim(dtO.Rows(iX)("編號")) & "'"
                            dtChack = dtP.DefaultView.ToTable
                            dtP.DefaultView.RowFilter = ""
                            Dim dblT1 As Double = 0
                            For jX As Integer = 0 To dtChack.Rows.Count - 1
                                dblT1 += CDBL_X(dtChack.Rows(jX)("折扣金額"))
                            Next
                            dtO.Rows(iX)("折扣") = dblT1
                            dtChack.Clear()
                        Next
                    ' For shopee_, each line is rounded to whole units. Mode A makes 明細總額 include
                    ' shipping and sets the discount to the buyer's total payment minus it. Mode C
                    ' also adds back the coin deduction and the coupon. Any other mode only sets
                    ' 明細總額 to the item sum.
                    Case "shopee_"
                        For iX As Integer = 0 To dtO.Rows.Count - 1
                            dtP.DefaultView.RowFilter = " 編號='" & Trim(dtO.Rows(iX)("編號")) & "'"
                            dtChack = dtP.DefaultView.ToTable
                            dtP.DefaultView.RowFilter = ""
                            Dim dblT1 As Double = 0
                            For jX As Integer = 0 To dtChack.Rows.Count - 1
                                dblT1 += RoundS(CDBL_X(dtChack.Rows(jX)("商品數量")) * CDBL_X(dtChack.Rows(jX)("商品單價")), 0)
                            Next
                            Select Case Trim(ComboDownSpp.SelectedValue & "")
                                Case "A"
                                    dtO.Rows(iX)("明細總額") = dblT1 + CDBL_X(dtO.Rows(iX)("運費"))
                                    dtO.Rows(iX)("折扣") = CDBL_X(dtO.Rows(iX)("買家總支付金額")) - CDBL_X(dtO.Rows(iX)("明細總額"))
                                Case "C"
                                    dtO.Rows(iX)("明細總額") = dblT1 + CDBL_X(dtO.Rows(iX)("運費"))
                                    ' For example, with items 400, shipping 60, a payment of 430,
                                    ' coins 10 and a coupon of 20, the result is 430 - 460 + 10 +
                                    ' 20 = 0.
                                    dtO.Rows(iX)("折扣") = CDBL_X(dtO.Rows(iX)("買家總支付金額")) - CDBL_X(dtO.Rows(iX)("明細總額")) + CDBL_X(dtO.Rows(iX)("蝦幣折抵")) + CDBL_X(dtO.Rows(iX)("蝦皮優惠券"))
                                Case Else
                                    dtO.Rows(iX)("明細總額") = dblT1
                            End Select
                            dtChack.Clear()
                        Next
                End Select
                ' All date and duplicate warnings collected during the loop are shown together in
                ' a single box.
                If strErr1 <> "" Then
                    strErr1 = "注意!!請檢查資訊，以下：" & vbCrLf2 & strErr1
                    MsgBox_fw(strErr1, MsgBoxStyle.OkOnly, "")
                End If

                ' intRowY now points at the row that ended the loop. END1 becomes True only if
                ' column A of the next three rows is empty and at least one header was added.
                ' Otherwise it is False.
                Dim str1 As String = Trim(.Range("A" & intRowY + 1).Value & "").Replace("'", "")
                Dim str2 As String = Trim(.Range("A" & intRowY + 2).Value & "").Replace("'", "")
                Dim str3 As String = Trim(.Range("A" & intRowY + 3).Value & "").Replace("'", "")

                If str1 = "" And str2 = "" And str3 = "" And errX = True Then
                    END1 = True
                Else
                    END1 = False
                End If
            End With
            ' This message appears only if checkflag is still False, meaning the loop body never
            ' ran.
            If checkflag = False Then
                MsgBox_fw("Excel中無資料可讀取!!" & vbCrLf2 & "Worksheets", MsgBoxStyle.OkOnly, "")
            End If
        Catch ex As Exception
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub
End Class
