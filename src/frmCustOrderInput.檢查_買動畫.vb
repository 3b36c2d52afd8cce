' Checks an order spreadsheet opened through Excel automation and turns its rows into order header
' rows in dtO plus detail lines passed to mydt2Add_正常. set_欄位定義 and set_欄位符號 run before any cell
' is read, because every later read uses the column letters (sA, sB, aZ, Z1 and so on) and header
' names they set up. Rows are grouped into orders by the platform-number column, and only the
' first row of each group gets the full checks against the staff, logistics and payment tables.
' Row errors are written back into the sheet and listed in List2, while softer warnings are
' gathered and shown once at the end. END1 reports whether the run finished with at least one
' order built and nothing left below the last row.
Imports EZTSlogic.Fun_App
Imports EZTSlogic.Fun_Days
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the first worksheet of the given workbook. The results go into the form-level state it
    ''' shares with the rest of the form: dtO, intErr, intRight, strErr, intRowY and END1. Any
    ''' failure outside the per-row Try shows a message and ends the sub.
    ''' </summary>
    Private Sub checkExl_買動畫(ByVal filename As String)
        Dim strMsgErr As String = ""
        Dim strMsgErr2 As String = ""
        Dim strLastKeep1 As String
        Dim strSQL As String
        Dim strTemp1 As String
        Dim lastErr2 As String = ""
        Dim strTitle As String = ""
        Dim str明細 As String = ""
        Dim blnFlag1 As Boolean = False
        Dim intLineErr2 As Integer = 0
        ' Sets the first data row. The "myacg" layout has a header row at row 2, so its data
        ' starts at row 3. Other layouts start at row 2.
        Select Case myInfileFlag
            Case "myacg"
                intRowY = 3
                intRowchack = 3
            Case Else
                intRowY = 2
                intRowchack = 2
        End Select
        Try
            ' Any failure while opening the workbook sets END1 to True and leaves the sub before
            ' any row is read.
            PubOpenExcelApplication(X1)
            PubOpenExcel(X1, filename)
            X1.Visible = False
            X1.Worksheets.Item(1).Activate()
            ' The column count of the used range plus three is passed to GetExcelCol to get
            ' MaxCol, which lies past the columns that hold data.
            MaxCol = GetExcelCol(X1.Worksheets.Item(1).UsedRange.Columns.Count + 3)
            X1.Cells.Select()
        Catch ex As Exception
            Err.Description = Err.Description
            ShowMsg(Me, ex, Err)
            END1 = True
            Exit Sub
        End Try

        Try
            ' These two calls must run before any .Range read below, because sA, XX, sU and the
            ' other column variables, with their Name counterparts, are used only after this
            ' point.
            Call set_欄位定義(myInfileFlag)
            Call set_欄位符號(ComboC63.SelectedValue)
            With X1.Worksheets.Item(1)
                Select Case myInfileFlag
                    Case "myacg"
                        ' Unless CheckBox4 is ticked, the row-2 captions of columns sA, sB, sC and
                        ' XX must match the expected names after fw. A single mismatch raises an
                        ' error that goes to the outer Catch, which shows the layout message and
                        ' stops the check.
                        If Not CheckBox4.Checked AndAlso (Trim(.Range(sA & "2").Value & "") <> fw(sAName) Or Trim(.Range(sB & "2").Value & "") <> fw(sBName) Or
                            Trim(.Range(sC & "2").Value & "") <> fw(sCName) Or Trim(.Range(XX & "2").Value & "") <> fw(XXName)) Then
                            Err.Description = "EXCEL欄位順序錯誤,請檢查【買動漫】格式是否有誤!"
                            Err.Raise(1, , Err.Description)
                        End If
                        strTitle = "【買動漫】"
                End Select

                ' An empty order-date cell in the first data row is taken to mean the sheet holds
                ' no data, so the sub exits before the loop starts.
                If Trim(.Range(sA & intRowY).Value & "") = "" Then
                    Call MsgBox_fw("EXCEL錯誤,EXCEL內並無資料")
                    Exit Sub
                End If


                Dim strEZ顧客編號 As String = ""
                strLastKeep1 = Trim(.Range(sA & intRowY).Value & "")
                ' strLastKeep8 is the running order number, kept as a string. VB converts it to a
                ' number when it is incremented and back to a string afterwards. strLastKeep9 is
                ' never given a value here, so strLastKeep8 always becomes the order key.
                Dim strLastKeep8 As String = "0"
                Dim strLastKeep9 As String = ""
                ' strLastKeep9Flag holds the platform value of the current order group. A new
                ' group starts only when a later row shows a different non-empty value.
                Dim strLastKeep9Flag As String = ""
                Dim blnNew As Boolean = False
                Dim blnFirst As Boolean = True
                Dim blnFlagNo As Boolean = False
                ' The loop always starts at worksheet row 3 and runs up to the row count of the
                ' used range. intRowY is set to p each time so that the shared helpers and the
                ' error-marking code point at the current row.
                For p = 3 To X1.Worksheets.Item(1).UsedRange.Rows.count
                    intRowY = p
                    Dim blnFlagLine As Boolean = False
                    Select Case myInfileFlag
                        Case Else
                            ' A row is processed only when its XX cell equals XX判斷文字. Every other
                            ' row is skipped, apart from the progress call at the bottom of the
                            ' loop.
                            If Trim(.Range(XX & intRowY).Value & "") = XX判斷文字 Then
                                blnFlagLine = True
                            End If
                    End Select

                    If blnFlagLine = True Then

                        strLastKeep1 = Trim(.Range(sA & intRowY).Value & "")
                        ' strMsgErr is cleared on every processed row, so each error message
                        ' written back to the sheet covers only that row.
                        strMsgErr = ""

                        Dim myds1 As New DataTable
                        Dim txt客戶訂單編號 As String = ""
                        Dim txt物流別 As String = ""
                        Dim txt物流方式 As String = ""
                        Dim txt物流NAME As String = ""
                        Dim txt顧客付款方式 As String = ""
                        Dim txt顧客付款方式NAME As String = ""

                        Dim setB5_D10_Name As String = ""
                        Dim setC5_D10_txt As String = ""
                        Dim setD5_D10_txt As String = ""
                        Dim setE5_D10_txt As String = ""
                        Dim setF5_D10_txt As String = ""
                        Dim setG5_D10_txt As String = ""
                        Dim setH5_D10_txt As String = ""
                        Dim txt物流商簡稱 As String = ""
                        Dim txt出貨單號 As String = ""
                        Dim txt兩碼備註 As String = ""
                        Dim txtPlatform As String = ""
                        Dim txt超商收付金額 As String = ""
                        Dim saveTxt超商貨運店 As String = ""
                        Dim decOrderM1 As Decimal = 0
                        Dim setI5_txt As String = ""

                        ' The buyer fields are B to D and the recipient fields are E to I. They
                        ' are read once at the start, and the phone helpers and the recipient
                        ' fallback below may rewrite them.
                        setB5_D10_Name = Trim(.Range(sB & intRowY).Value & "")
                        setC5_D10_txt = Trim(.Range(sC & intRowY).Value & "")
                        setD5_D10_txt = Trim(.Range(sD & intRowY).Value & "")
                        setE5_D10_txt = Trim(.Range(sE & intRowY).Value & "")
                        setF5_D10_txt = Trim(.Range(sF & intRowY).Value & "")
                        setG5_D10_txt = Trim(.Range(sG & intRowY).Value & "")
                        setH5_D10_txt = Trim(.Range(sH & intRowY).Value & "")
                        setI5_txt = Trim(.Range(sI & intRowY).Value & "")
                        setI5_txt = Trim(.Range(sI & intRowY).Value & "")
                        ' Removes CR+LF pairs, tabs and any lone CR or LF from the address.
                        setI5_txt = Replace(setI5_txt, vbCrLf, "")
                        setI5_txt = Replace(setI5_txt, vbTab, "")
                        setI5_txt = Replace(Replace(setI5_txt, vbLf, ""), vbCr, "")
                        ' Single quotes are removed from these text cells. This affects cells
                        ' whose text starts with the Excel text-prefix apostrophe and any
                        ' apostrophe inside the value.
                        txt出貨單號 = Trim(.Range(aZ & intRowY).Value & "").Replace("'", "")
                        txtPlatform = Trim(.Range(bZ & intRowY).Value & "").Replace("'", "")
                        ' The convenience-store amount goes through CDBL_X and is stored as text.
                        ' A missing amount is still converted before it is saved.
                        txt超商收付金額 = CDBL_X(Trim(.Range(cZ & intRowY).Value & "").Replace("'", "")).ToString

                        setI5_txt = Replace(setI5_txt, vbCrLf, "")
                        setI5_txt = Replace(setI5_txt, vbTab, "")
                        setI5_txt = Replace(Replace(setI5_txt, vbLf, ""), vbCr, "")

                        ' The same three normalisers are applied to the buyer mobile/phone pair
                        ' (C, D) and then to the recipient pair (F, G). pub_處理手機空白 gets each pair
                        ' as (phone, mobile).
                        pub_處理手機號碼(setC5_D10_txt)
                        pub_處理電話號碼(setD5_D10_txt)
                        pub_處理手機空白(setD5_D10_txt, setC5_D10_txt)
                        pub_處理手機號碼(setF5_D10_txt)
                        pub_處理電話號碼(setG5_D10_txt)
                        pub_處理手機空白(setG5_D10_txt, setF5_D10_txt)
                        ' The carrier short name and the platform number are both read from column
                        ' bZ. Because of this, the grouping test below compares one value against
                        ' itself under two names.
                        txt物流商簡稱 = Trim(.Range(bZ & intRowY).Value & "").Replace("'", "")
                        txtPlatform = Trim(.Range(bZ & intRowY).Value & "").Replace("'", "")

                        '20230808 是否重複的防呆檢查
                        Dim srrMsg2 As String = txtPlatform

                        Try
                            ' The first qualifying row always opens order 1. Later rows open a new
                            ' order only when the test below is met.
                            If blnFirst = True Then
                                blnNew = True
                                strLastKeep8 = 1
                                blnFirst = False
                                strLastKeep9Flag = txt物流商簡稱
                            Else
                                ' A row starts a new order only when its platform value is not
                                ' blank, not "--", and differs from the current group's value. For
                                ' example, bZ values "A", "", "A", "B" give orders 1, 1, 1, 2, so
                                ' blank or repeated values attach the row as another detail line.
                                If srrMsg2.Trim <> "" And srrMsg2.Trim <> "--" AndAlso
                                      txt物流商簡稱.Trim <> "" AndAlso
                                      strLastKeep9Flag.Trim <> txt物流商簡稱.Trim Then
                                    blnNew = True
                                    ' Here strLastKeep8 is incremented in place. For example, "1"
                                    ' + 1 gives 2, which is stored back as "2".
                                    strLastKeep8 = strLastKeep8 + 1
                                    strLastKeep9Flag = txt物流商簡稱
                                End If
                            End If

                            ' Header-level checks run only on the first row of each order group.
                            ' blnNew is cleared at the end of this block, even when errors were
                            ' found.
                            If blnNew Then
                                '2.1檢查訂購日期:
                                If IsDate(.Range(sA & intRowY).Value & "") Then
                                    ' InvariantCulture keeps "/" as the separator, so the checks
                                    ' do not depend on the current culture.
                                    If Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "")).ToString("yyyy/MM/dd").Length <> 10 Then
                                        strMsgErr = strMsgErr & "訂購日期請輸入正確日期格式!!　"
                                    Else
                                        If Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Substring(4, 1) <> "/" Or
                                       Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Substring(7, 1) <> "/" Then
                                            strMsgErr = strMsgErr & "訂購日期請輸入正確日期格式!!　"
                                        End If
                                    End If
                                Else
                                    ' Text in the order-date cell that IsDate does not accept
                                    ' reaches this branch and gets the same date-format message as
                                    ' a badly shaped date.
                                    strMsgErr = strMsgErr & "訂購日期請輸入正確日期格式!!　"
                                End If

                                ' fun_chack_10year gets the raw order-date text, and whatever text
                                ' it returns is added to this row's errors.
                                strMsgErr = strMsgErr & fun_chack_10year(Trim(.Range(sA & intRowY).Value & ""))

                                ' At least one of buyer name and recipient name is required. When
                                ' the buyer name cell is empty, the recipient's name is copied
                                ' into it. The recipient's mobile and phone are also copied, but
                                ' only into buyer cells that are themselves empty.
                                If setB5_D10_Name = "" And setE5_D10_txt = "" Then
                                    strMsgErr = strMsgErr & "請至少輸入收件人"
                                Else
                                    If Trim(.Range(sB & intRowY).Value & "") = "" Then
                                        setB5_D10_Name = Trim(.Range(sE & intRowY).Value & "")
                                        If Trim(.Range(sC & intRowY).Value & "") = "" Then
                                            setC5_D10_txt = Trim(.Range(sF & intRowY).Value & "")
                                        End If
                                        If Trim(.Range(sD & intRowY).Value & "") = "" Then
                                            setD5_D10_txt = Trim(.Range(sG & intRowY).Value & "")
                                        End If
                                    End If
                                End If

                                ' The staff cell is matched against columns C02, A01 or C03 of
                                ' TBA007, and the first match's A01 is used. A value that is
                                ' filled in but unknown is an error. A blank value falls back to
                                ' the employee chosen in ComboEmp.
                                If Trim(.Range(sJ & intRowY).Value & "") <> "" Then
                                    strSQL = "select top 1 A01 from TBA007 where C02 =" & Fun_Days.SqlInsert(Trim(.Range(sJ & intRowY).Value & ""), False)
                                    strSQL = strSQL & " or A01 =" & Fun_Days.SqlInsert(Trim(.Range(sJ & intRowY).Value & ""), False)
                                    strSQL = strSQL & " or C03 =" & Fun_Days.SqlInsert(Trim(.Range(sJ & intRowY).Value & ""), False) & ""
                                    txt客戶訂單編號 = Fun_Days.Fun_GetData(AdoConn1, strSQL)

                                    If txt客戶訂單編號 = "" Then
                                        strMsgErr = strMsgErr & "系統內並無建立該服務員: " & Trim(.Range(sJ & intRowY).Value & "") & "!!　"
                                    End If

                                End If
                                If txt客戶訂單編號.Trim = "" Then
                                    txt客戶訂單編號 = ComboEmp.SelectedValue
                                End If

                                '2.4檢查物流商:
                                If Trim(.Range(sU & intRowY).Value & "") <> "" Then
                                    ' The logistics results are reset before each lookup so that
                                    ' values from an earlier order do not carry over when nothing
                                    ' matches.
                                    txt物流別 = ""
                                    txt物流方式 = ""
                                    txt物流NAME = ""
                                    ' The first lookup matches the cell against the logistics name
                                    ' C01 in TBA104, joined to TBA103, and keeps only rows whose
                                    ' C06 and C10 are empty. When nothing matches, the second
                                    ' query maps the cell through TBA137 for the current import
                                    ' flag. No match in either table leaves the fields blank
                                    ' without adding an error.
                                    strSQL = "select top 1 a.A01,a.A02,rtrim(a.C01) as C01,a.C01+' '+b.C01 as strFlag "
                                    strSQL = strSQL & " from TBA104 a "
                                    strSQL = strSQL & " inner join TBA103 b on a.A01=b.A01 "
                                    strSQL = strSQL & " where a.C06='' "
                                    strSQL = strSQL & " and b.C10=''"
                                    strSQL = strSQL & " and a.C01 =" & SqlInsert(.Range(sU & intRowY).Value & "", False)
                                    myds1 = AdoConn1.GetDataTable(AdoConn1, strSQL, lastErr2)
                                    If lastErr2.Trim = "" Then
                                        If myds1.Rows.Count > 0 Then
                                            txt物流別 = Trim(myds1.Rows(0).Item("A01") & "")
                                            txt物流方式 = Trim(myds1.Rows(0).Item("A02") & "")
                                            txt物流NAME = Trim(myds1.Rows(0).Item("C01") & "")
                                            str明細 = Trim(myds1.Rows(0).Item("strFlag") & "")
                                        Else
                                            myds1.Reset()
                                            strSQL = " select b.A01,b.A02,rtrim(b.C01) as C01,b.C01+' '+c.C01 as strFlag"
                                            strSQL = strSQL & " from ((TBA137 as a "
                                            strSQL = strSQL & " inner join TBA104 as b  on a.C01=b.A02) "
                                            strSQL = strSQL & " inner join TBA103 as c  on b.A01=c.A01)"
                                            strSQL = strSQL & " where a.A01 =" & SqlInsert(myInfileFlag, False)
                                            strSQL = strSQL & " and a.A02 =" & SqlInsert(.Range(sU & intRowY).Value & "", False)
                                            strSQL = strSQL & " and b.C06='' and c.C10='' "
                                            myds1 = AdoConn1.GetDataTable(AdoConn1, strSQL, lastErr2)
                                            If lastErr2.Trim = "" Then
                                                If myds1.Rows.Count > 0 Then
                                                    txt物流別 = Trim(myds1.Rows(0).Item("A01") & "")
                                                    txt物流方式 = Trim(myds1.Rows(0).Item("A02") & "")
                                                    txt物流NAME = Trim(myds1.Rows(0).Item("C01") & "")
                                                    str明細 = Trim(myds1.Rows(0).Item("strFlag") & "")
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' myds1 is cleared and reset so that the payment lookup below
                                    ' starts with an empty table.
                                    myds1.Clear()
                                    myds1.Reset()
                                End If

                                '2.5檢查付款方式
                                If Trim(.Range(sX & intRowY).Value & "") <> "" Then
                                    ' The payment method is matched by name in TBB009AC, leaving
                                    ' out the multi-payment code PubAR多種支付. If that fails, the
                                    ' cell is mapped through TBA138 for the current import flag.
                                    ' No match leaves the payment fields blank and adds no error.
                                    strSQL = "select top 1 * from TBB009AC where A01 <>" & Fun_Days.SqlInsert(PubAR多種支付, False)
                                    strSQL = strSQL & " and  C01 =" & SqlInsert(.Range(sX & intRowY).Value & "", False)
                                    myds1 = AdoConn1.GetDataTable(AdoConn1, strSQL, lastErr2)
                                    If lastErr2.Trim = "" Then
                                        If myds1.Rows.Count > 0 Then
                                            txt顧客付款方式 = Trim(myds1.Rows(0).Item("A01") & "")
                                            txt顧客付款方式NAME = Trim(myds1.Rows(0).Item("C01") & "")
                                        Else
                                            myds1.Reset()
                                            strSQL = "select top 1 b.* "
                                            strSQL = strSQL & " from (TBA138 as a "
                                            strSQL = strSQL & " inner join TBB009AC as b "
                                            strSQL = strSQL & " on a.C01=b.A01) "
                                            strSQL = strSQL & " where a.A01 =" & SqlInsert(myInfileFlag, False)
                                            strSQL = strSQL & " and  a.A02 =" & SqlInsert(.Range(sX & intRowY).Value & "", False)
                                            myds1 = AdoConn1.GetDataTable(AdoConn1, strSQL, lastErr2)
                                            If lastErr2.Trim = "" Then
                                                If myds1.Rows.Count > 0 Then
                                                    txt顧客付款方式 = Trim(myds1.Rows(0).Item("A01") & "")
                                                    txt顧客付款方式NAME = Trim(myds1.Rows(0).Item("C01") & "")
                                                End If
                                            End If
                                        End If
                                    End If
                                End If


                                '2.一般檢查:
                                If Trim(.Range(sK & intRowY).Value & "") <> "" Then
                                    ' The deposit must be numeric and not negative. A blank cell
                                    ' skips this check, and it becomes 0 when the header row is
                                    ' built.
                                    If IsNumeric(.Range(sK & intRowY).Value) = True Then
                                        If CDbl(.Range(sK & intRowY).Value) < 0 Then
                                            strMsgErr = strMsgErr & "訂金必須大於 0　"
                                        End If
                                    Else
                                        strMsgErr = strMsgErr & "訂金 請輸入數值　"
                                    End If
                                End If

                                ' The discount is the sum of the aM and sM cells as converted by
                                ' DEC_X.
                                decOrderM1 = DEC_X(Trim(.Range(aM & intRowY).Value & ""))
                                decOrderM1 = decOrderM1 + DEC_X(Trim(.Range(sM & intRowY).Value & ""))

                                ' Freight has the same rules as the deposit. If the cell holds a
                                ' currency prefix such as "NT$", IsNumeric decides whether it is
                                ' accepted here, while the stored value has "NT$" removed first.
                                If Trim(.Range(sL & intRowY).Value & "") <> "" Then
                                    If IsNumeric(.Range(sL & intRowY).Value) = True Then
                                        If CDbl(.Range(sL & intRowY).Value) < 0 Then
                                            strMsgErr = strMsgErr & "運費必須大於 0　"
                                        End If
                                    Else
                                        strMsgErr = strMsgErr & "運費 請輸入數值　"
                                    End If
                                End If
                                ' The expected ship date is optional. When it is filled in, it
                                ' must parse as a date and reformat to yyyy/MM/dd with "/" at
                                ' positions 4 and 7.
                                strTemp1 = Trim(.Range(sZ & intRowY).Value & "")
                                If Trim(strTemp1) <> "" Then
                                    If IsDate(strTemp1) Then
                                        strTemp1 = Convert.ToDateTime(strTemp1).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                        If Trim(strTemp1).Length <> 10 Then
                                            strMsgErr = strMsgErr & "預計出貨日請輸入正確日期格式!!　"
                                        Else
                                            If Trim(strTemp1).Substring(4, 1) <> "/" Or
                                                Trim(strTemp1).Substring(7, 1) <> "/" Then

                                                strMsgErr = strMsgErr & "預計出貨日請輸入正確日期格式!!　"
                                            End If
                                        End If
                                    Else
                                        strMsgErr = strMsgErr & "預計出貨日請輸入正確日期格式!!　"
                                    End If
                                End If

                                ' A header row needs a product (column sO) or a service (column
                                ' sR). Products are checked by chackNuceric_正常 on quantity and
                                ' price. Services need a numeric unit price and a numeric quantity
                                ' that is not the literal text "0".
                                If Trim(.Range(sO & intRowY).Value & "") = "" And Trim(.Range(sR & intRowY).Value & "") = "" Then
                                    strMsgErr = strMsgErr & "訂購商品或訂購服務 請至少輸入一項!!　"
                                Else
                                    '請至少輸入一項!!
                                    If Trim(.Range(sO & intRowY).Value & "") <> "" Then
                                        strMsgErr = strMsgErr & chackNuceric_正常(.Range(sP & intRowY).Value & "", Trim(.Range(sQ & intRowY).Value & ""))
                                    End If

                                    If Trim(.Range(sR & intRowY).Value & "") <> "" Then
                                        If IsNumeric(Trim(.Range(sS & intRowY).Value & "")) = False Then
                                            strMsgErr = strMsgErr & "服務單價 請輸入數值，勿輸入全形字體。　"
                                        End If

                                        If IsNumeric(Trim(.Range(sT & intRowY).Value & "")) = False Then
                                            strMsgErr = strMsgErr & "服務數量 請輸入數值，勿輸入全形字體。　"
                                        Else
                                            If Trim(.Range(sT & intRowY).Value & "") = "0" Then
                                                strMsgErr = strMsgErr & "服務數量 不得為0　"
                                            End If
                                        End If
                                    End If

                                End If
                                ' blnNew is cleared before a possible raise. So if this row fails,
                                ' the next rows of the same group skip the header checks.
                                blnNew = False
                            End If

                            ' The detail-line flag is set on every qualifying row. A line is added
                            ' only when chackNuceric_買動畫_正常 returns no message for the quantity
                            ' and price cells.
                            If chackNuceric_買動畫_正常(.Range(sP & intRowY).Value & "", Trim(.Range(sQ & intRowY).Value & "")) <> "" Then
                                blnFlagNo = False
                            Else
                                blnFlagNo = True
                            End If

                            ' Raising here sends control to the inner Catch. The rest of the row
                            ' is skipped, so no header row and no detail line are added for it.
                            If strMsgErr <> "" Then
                                strErr = strMsgErr
                                Err.Description = strErr
                                Err.Raise(1)
                            End If
                            ' The header row is looked up in dtO by order key through the default
                            ' view filter. The header is created only when no row with this key
                            ' exists yet, which makes the first row that gets this far the one
                            ' that builds the header.
                            dtO.DefaultView.RowFilter = "編號='" & IIf(strLastKeep9 = "", strLastKeep8, strLastKeep9) & "'"
                            If dtO.DefaultView.Count = 0 Then
                                ' Order dates more than three calendar months away from now, in
                                ' either direction, produce a warning without blocking the row.
                                If Math.Abs(DateDiff(DateInterval.Month, Now, Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "").Replace("'", "")))) > 3 Then
                                    ' All warning kinds share one counter, and at most 21 messages
                                    ' are kept. For example, counts 0 to 20 add their text, count
                                    ' 21 adds the "omitted" note once, and counts of 22 and more
                                    ' add nothing.
                                    If intLineErr2 <= 20 Then
                                        strMsgErr2 = strMsgErr2 & "Excel行號 " & intRowY & " 訂購日期超過3個月以上:" & .Range(sA & intRowY).Value & vbCrLf
                                    End If
                                    If intLineErr2 = 21 Then
                                        strMsgErr2 = strMsgErr2 & "......以下省略印出"
                                    End If
                                    intLineErr2 = intLineErr2 + 1
                                End If
                                Dim myDR As DataRow
                                myDR = dtO.NewRow
                                ' 訂單單號 takes the group's platform value, and 編號 takes the numeric
                                ' order key that the detail lines are linked to.
                                myDR("訂單單號") = strLastKeep9Flag
                                myDR("DL") = "V"
                                myDR("編號") = IIf(strLastKeep9 = "", strLastKeep8, strLastKeep9)
                                myDR("明細") = ""
                                myDR("訂購日期") = Convert.ToDateTime(Trim(.Range(sA & intRowY).Value & "").Replace("'", "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                myDR("訂購人") = setB5_D10_Name
                                myDR("訂購人行動電話") = setC5_D10_txt
                                myDR("訂購人電話") = setD5_D10_txt
                                myDR("收件人") = setE5_D10_txt
                                myDR("收件人行動電話") = setF5_D10_txt
                                myDR("收件人電話") = setG5_D10_txt
                                myDR("郵遞區號") = setH5_D10_txt
                                myDR("收件地址") = setI5_txt
                                myDR("服務員") = txt客戶訂單編號

                                ' A blank deposit cell is stored as 0. Otherwise the raw cell
                                ' value is stored.
                                myDR("訂金") = IIf(.Range(sK & intRowY).Value & "" = "", 0, .Range(sK & intRowY).Value)
                                Dim strTemp2 As String = Trim(.Range(sL & intRowY).Value & "")
                                If strTemp2.Length > 0 Then
                                    strTemp2 = strTemp2.Replace("NT$", "")
                                End If
                                ' The "NT$" prefix is removed from freight before CDBL_X converts
                                ' it.
                                myDR("運費") = CDBL_X(strTemp2)
                                myDR("折扣") = decOrderM1
                                Dim strOrderMS As String = ""
                                Dim strSysMS As String = ""
                                ' The order remark is the sN cell followed by a space and the
                                ' system remark.
                                strOrderMS = Trim(.Range(sN & intRowY).Value & "").Replace("'", "")
                                strTemp1 = ""
                                ' Each optional extra column Z1 to Z3 adds its caption and cell
                                ' text, but only when a caption is configured. Any "【訂單編號】" text
                                ' is then removed from the result.
                                If Z1Name.Trim <> "" Then
                                    strTemp1 = strTemp1 & Z1Name & Trim(.Range(Z1 & intRowY).Value & "").Replace("'", "")
                                End If
                                If Z2Name.Trim <> "" Then
                                    strTemp1 = strTemp1 & Z2Name & Trim(.Range(Z2 & intRowY).Value & "").Replace("'", "")
                                End If
                                If Z3Name.Trim <> "" Then
                                    strTemp1 = strTemp1 & Z3Name & Trim(.Range(Z3 & intRowY).Value & "").Replace("'", "")
                                End If
                                If strTemp1.Trim <> "" Then
                                    strTemp1 = Replace(strTemp1, "【訂單編號】", "")
                                End If
                                ' The system remark is the sheet title followed by those extra
                                ' fields, cut to at most 200 characters.
                                strSysMS = Strings.Left(strTitle & strTemp1.Trim, 200)
                                myDR("訂單備註") = strOrderMS & Space(1) & strSysMS
                                myDR("系統備註") = strSysMS
                                myDR("物流商") = txt物流別
                                myDR("物流方式") = txt物流方式
                                myDR("物流名稱") = txt物流NAME
                                myDR("統一編號") = Trim(.Range(sV & intRowY).Value & "").Replace("'", "")
                                myDR("發票抬頭") = Trim(.Range(sW & intRowY).Value & "").Replace("'", "")
                                myDR("顧客付款方式") = txt顧客付款方式
                                myDR("顧客付款方式名稱") = txt顧客付款方式NAME
                                myDR("收件人EMail") = Trim(.Range(sY & intRowY).Value & "").Replace("'", "")
                                myDR("EZ顧客編號") = strEZ顧客編號
                                ' Unlike the validation above, a ship date that cannot be parsed
                                ' is stored as blank rather than reported.
                                strTemp1 = Trim(.Range(sZ & intRowY).Value & "").Replace("'", "")
                                If strTemp1.Trim <> "" Then
                                    If IsDate(strTemp1) Then
                                        strTemp1 = Convert.ToDateTime(Trim(strTemp1)).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                    Else
                                        strTemp1 = ""
                                    End If
                                End If
                                myDR("預計出貨日") = strTemp1
                                myDR("貨運單號") = txt出貨單號
                                myDR("ChackFlag") = txt兩碼備註
                                myDR("平台單號") = txtPlatform
                                myDR("超商貨運店") = saveTxt超商貨運店
                                myDR("超商收付金額") = txt超商收付金額

                                ' txtPS is filled only when a G1 caption is set, and it takes the
                                ' form title, caption, cell text.
                                strTemp1 = ""
                                If G1Name.Trim <> "" Then
                                    strTemp1 = strTitle & G1Name & Trim(.Range(G1 & intRowY).Value & "").Replace("'", "")
                                End If
                                myDR("txtPS") = strTemp1
                                myDR("txtPS1") = ""
                                ' Three optional duplicate checks (orders, sales and quotations)
                                ' each get the new header's date, buyer, phones and platform
                                ' number. Whatever text is left in strTemp1 after the call is
                                ' stored and also added to the shared warning list.
                                If CheckBox1.Checked Then
                                    Call frmGet_doubleTBB009L_訂單(myDR("訂購日期") & "", myDR("訂購人") & "", myDR("訂購人行動電話") & "",
                                                             myDR("訂購人電話") & "", myDR("平台單號") & "", myInfileFlag, strTemp1)
                                    myDR("可能重複訂單說明") = strTemp1
                                    If strTemp1.Trim <> "" Then
                                        If intLineErr2 <= 20 Then
                                            strMsgErr2 = strMsgErr2 & "Excel行號 " & intRowY & strTemp1 & vbCrLf
                                        End If
                                        If intLineErr2 = 21 Then
                                            strMsgErr2 = strMsgErr2 & "......以下省略印出"
                                        End If
                                        intLineErr2 = intLineErr2 + 1
                                    End If
                                Else
                                    myDR("可能重複訂單說明") = ""
                                End If
                                If CheckBox3.Checked Then
                                    Call frmGet_doubleTBB009L_銷售(myDR("訂購日期") & "", myDR("訂購人") & "", myDR("訂購人行動電話") & "",
                                                             myDR("訂購人電話") & "", myDR("平台單號") & "", myInfileFlag, strTemp1)
                                    myDR("可能重複銷售單說明") = strTemp1
                                    If strTemp1.Trim <> "" Then
                                        If intLineErr2 <= 20 Then
                                            strMsgErr2 = strMsgErr2 & "Excel行號 " & intRowY & strTemp1 & vbCrLf
                                        End If
                                        If intLineErr2 = 21 Then
                                            strMsgErr2 = strMsgErr2 & "......以下省略印出"
                                        End If
                                        intLineErr2 = intLineErr2 + 1
                                    End If
                                Else
                                    myDR("可能重複銷售單說明") = ""
                                End If
                                If CheckBox2.Checked Then
                                    Call frmGet_doubleTBB009L_報價(myDR("訂購日期") & "", myDR("訂購人") & "", myDR("訂購人行動電話") & "",
                                                             myDR("訂購人電話") & "", myDR("平台單號") & "", myInfileFlag, strTemp1)
                                    myDR("可能重複報價單說明") = strTemp1
                                    If strTemp1.Trim <> "" Then
                                        If intLineErr2 <= 20 Then
                                            strMsgErr2 = strMsgErr2 & "Excel行號 " & intRowY & strTemp1 & vbCrLf
                                        End If
                                        If intLineErr2 = 21 Then
                                            strMsgErr2 = strMsgErr2 & "......以下省略印出"
                                        End If
                                        intLineErr2 = intLineErr2 + 1
                                    End If
                                Else
                                    myDR("可能重複報價單說明") = ""
                                End If
                                ' blnFlag1 records that at least one order header was built. The
                                ' end-of-sheet test uses it.
                                dtO.Rows.Add(myDR)
                                blnFlag1 = True
                            End If

                            ' Detail lines are added for every qualifying row that passes the
                            ' quantity/price check, including the first row of a group, and are
                            ' linked by the same order key.
                            If blnFlagNo = True Then
                                Dim str商品編號 As String = Trim(.Range(aO & intRowY).Value & "").Replace("'", "")
                                Dim str商品自定義編號 As String = Trim(.Range(bO & intRowY).Value & "").Replace("'", "")
                                Dim strQTY As String = Trim(.Range(sO & intRowY).Value & "").Replace("'", "")
                                Dim str商品條碼 As String = Trim(.Range(gO & intRowY).Value & "").Replace("'", "")
                                Dim str品名 As String = Trim(.Range(lO & intRowY).Value & "").Replace("'", "")
                                Dim strVals As String = ""
                                Dim strValU As String = ""
                                ' strValO joins the Y1, Y2 and Y3 cells with no separator.
                                Dim strValO As String = String.Concat(Trim(.Range(Y1 & intRowY).Value & "").Replace("'", ""),
                                                                      Trim(.Range(Y2 & intRowY).Value & "").Replace("'", ""),
                                                                      Trim(.Range(Y3 & intRowY).Value & "").Replace("'", ""))
                                ' A blank quantity becomes 1. The Pcone layouts also remove "$"
                                ' from the unit price, and both branches pass the price through
                                ' CDBL_X.
                                Select Case myInfileFlag
                                    Case "Pcone", "Pcone711"
                                        strVals = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", 1, .Range(sP & intRowY).Value)
                                        strValU = Trim(Trim(.Range(sQ & intRowY).Value & "").Replace("$", "").Replace("'", ""))
                                        strValU = CDBL_X(strValU)

                                    Case Else
                                        strVals = IIf(Trim(.Range(sP & intRowY).Value & "").Replace("'", "") = "", 1, Trim(.Range(sP & intRowY).Value).Replace("'", ""))
                                        strValU = Trim(.Range(sQ & intRowY).Value & "").Replace("'", "")
                                        strValU = CDBL_X(strValU)

                                End Select

                                ' A detail line is added only when the row has a quantity, a
                                ' product number or a custom product number. The barcode is
                                ' cleared for every layout before the line is added.
                                If Trim(strQTY) <> "" Or Trim(str商品編號) <> "" Or Trim(str商品自定義編號) <> "" Then
                                    Select Case myInfileFlag
                                        Case Else
                                            str商品條碼 = ""
                                    End Select
                                    mydt2Add_正常(strLastKeep9, strLastKeep8, str商品編號,
                                                  strQTY, str商品條碼, str品名,
                                                  strVals, strValU, strValO, str商品自定義編號, 0)
                                End If
                            End If

                            ' intRight counts rows that finished without raising. The error branch
                            ' in the Catch leaves it unchanged.
                            intRight += 1
                            showmsg1(3)
                        Catch ex As Exception
                            ' A raised row error, whether from this row's checks or from a helper,
                            ' is copied into strMsgErr so that the block below marks the row in
                            ' the sheet.
                            strErr = Err.Description
                            strMsgErr = strErr '追加顯示在LOG視窗上。
                            showmsg1(2)
                        End Try


                        ' A failing row gets a result header in row 1, the message with an HH:mm
                        ' time stamp in the MaxColMsgErr column, a highlight fill across its
                        ' columns, and an entry in List2. intErr counts these rows.
                        If strMsgErr.Trim <> "" Then
                            .Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                            .Range(MaxColMsgErr & intRowY).Value = fw(strMsgErr) & "【" & FormatDay(Now, "HH:mm") & "】"
                            intErr += 1
                            .Range("A" & intRowY & ":" & MaxColMsgErr & intRowY).Interior.Color = RGB(200, 160, 35)

                            Dim stemp As String = "Excel行號 " & intRowY & "：" & strMsgErr
                            stemp = fw(stemp) & "【" & FormatDay(Now, "HH:mm") & "】"
                            List2.Items.Add(stemp)
                            List2.Refresh()
                        Else
                            ' When CheckOPEN is ticked, rows that pass are marked "OK" and their
                            ' fill is cleared, which removes the highlight left by an earlier
                            ' failing run.
                            If CheckOPEN.Checked Then
                                .Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                                .Range(MaxColMsgErr & intRowY).Value = "OK"
                                .Range("A" & intRowY & ":" & MaxColMsgErr & intRowY).Interior.ColorIndex = -4142
                            End If
                        End If
                    End If
                    showmsg1(1)
                Next
                ' The collected warnings are shown in one message box after all rows have been
                ' checked.
                If strMsgErr2 <> "" Then
                    strMsgErr2 = "注意!!請檢查資訊，以下：" & vbCrLf2 & strMsgErr2
                    Call MsgBox_fw(strMsgErr2)
                End If

                ' After the loop, intRowY is the last used row. END1 is True only when the three
                ' cells in column A below it are empty and at least one order header was created.
                Dim strND As String = .Range("A" & intRowY + 1).Value
                Dim strND2 As String = .Range("A" & intRowY + 2).Value
                Dim strND3 As String = .Range("A" & intRowY + 3).Value
                If strND = "" And strND2 = "" And strND3 = "" And blnFlag1 = True Then
                    END1 = True
                Else
                    END1 = False
                End If
            End With

        Catch ex As Exception
            ' Errors raised outside the per-row Try, such as a wrong header layout, end up here
            ' and show Err.Description.
            Call MsgBox_fw(Err.Description)
        End Try
    End Sub

End Class
