Partial Public Class frmCustOrderInput
    Inherits Form

    ''' <summary>
    ''' Opens the workbook hidden and checks every row whose XX column equals XX判斷文字. It builds one
    ''' dtO row per order and one line item per row, writes each row's result into column
    ''' MaxColMsgErr, and sets END1.
    ''' </summary>
    Private Sub checkExl_EasyStore(ByVal filename As String)
        '資料檢查
        Dim str訂單編號檢察ERR As String = ""
        ' strMsg gathers the old-date and possible-duplicate warnings for a single message box
        ' after the loop. Row errors go to List2 and to the sheet instead.
        Dim strMsg As String = ""
        Dim strSQL As String
        Dim strTmp As String
        Dim strSqlMsg As String = ""
        Dim strErrMsg As String = ""
        ' ISchackOKy records whether any order row was added during this run.
        Dim ISchackOKy As Boolean = False
        Dim num行號 As Integer = 0
        ' str訂單單號Ex keeps the bZ value of the order opened last. The grouping test compares each
        ' row against it, and it is also stored as the order's 訂單單號.
        Dim str訂單單號Ex As String = ""

        ' intRowY and intRowchack are form fields. intRowchack is the same first-data-row setting
        ' that ExcelColChack uses to find its header row.
        intRowY = 2
        intRowchack = 2

        Try
            '初始化 EXCEL
            Call Fun_Excel.PubOpenExcelApplication(X1)
            Call Fun_Excel.PubOpenExcel(X1, filename)
            X1.Visible = False

            '作用表單
            X1.Worksheets(1).Activate()
            ' MaxCol is derived from the used column count plus 3.
            MaxCol = Fun_Excel.GetExcelCol(X1.Worksheets(1).UsedRange.Columns.Count + 3)
            X1.Cells.Select()
        Catch ex As Exception
            ' A failure to open the file is shown through ShowMsg, sets END1 and returns before
            ' any row is read.
            Err.Description = Err.Description
            ShowMsg(Me, ex, Err, "", False)
            END1 = True
            Exit Sub
        End Try

        Try
            ' Column letters and header names must be loaded for the current format before any
            ' cell is addressed, because every Range below is built from them.
            Call set_欄位定義(Me.myInfileFlag)
            ' The code symbols are loaded for the warehouse chosen in ComboC63.
            Call set_欄位符號(Me.ComboC63.SelectedValue)
            Dim xlsSheet As Object = X1.Worksheets(1)

            '檢驗第一筆資料
            '=====================================================
            If myInfileFlag = "EasyStore" Then
                If Me.CheckBox4.Checked = False Then
                    ' Header check, run only for the EasyStore format and only when CheckBox4 is
                    ' unchecked. It compares row 2 against the expected column names.
                    If Trim(xlsSheet.Range(CStr(sA & 2)).Value & "") <> fw(sAName) Or Trim(xlsSheet.Range(CStr(sB & 2)).Value & "") <> fw(sBName) Or _
                        Trim(xlsSheet.Range(CStr(sC & 2)).Value & "") <> fw(sCName) Or Trim(xlsSheet.Range(CStr(XX & 2)).Value & "") <> fw(XXName) Then
                        Err.Description = "EXCEL欄位順序錯誤,請檢查【Easy Store】格式是否有誤!"
                        ' Raising here jumps to the outer Catch, which shows the message and ends
                        ' the check before any row is processed.
                        Err.Raise(1)
                    End If
                End If
                ' This prefix is later put in front of the system note and txtPS.
                strErrMsg = "【Easy Store】"
            End If
            ' An empty first date cell stops the run before any row is marked.
            If Trim(xlsSheet.Range(CStr(sA & intRowY)).Value & "") = "" Then
                MsgBox_fw("EXCEL錯誤,EXCEL內並無資料", MsgBoxStyle.OkOnly, "")
                ' Returning here leaves END1 at whatever value it already held.
                Exit Sub
            End If

            '=====================================================
            Dim str顧客編號 As String = ""
            Dim str顧客編號A As String = Trim(xlsSheet.Range(CStr(sA & intRowY)).Value & "")
            ' num編號 is the running order number shared by all rows. It starts at "0" and is set to
            ' 1 by the first qualifying row.
            Dim num編號 As String = "0"
            Dim str編號 As String = ""
            Dim chk履約 As Boolean = False
            ' chk履約OK stays True only until the first qualifying row opens an order.
            Dim chk履約OK As Boolean = True
            ' chk數量OK decides, row by row, whether the row adds a line item.
            Dim chk數量OK As Boolean = False
            ' Because intRowY is a form field, after the loop it holds the used row count plus
            ' one.
            For intRowY = 2 To X1.Worksheets(1).UsedRange.Rows.count
                Dim isChackSelect As Boolean = False
                ' Every format takes the Case Else branch, so row selection rests on the XX column
                ' alone.
                Select Case myInfileFlag
                    Case Else
                        ' Rows whose XX column does not match are skipped, but they are still
                        ' counted by showmsg1(1).
                        If Trim(xlsSheet.Range(CStr(XX & intRowY)).Value & "") = XX判斷文字 Then
                            '收集資料
                            isChackSelect = True
                        End If
                End Select
                If isChackSelect = True Then
                    ' Errors are collected per row, so the text is cleared before each qualifying
                    ' row.
                    str訂單編號檢察ERR = ""
                    Dim tmpDT As New DataTable
                    Dim str服務員代號 As String = ""
                    Dim str物流商代號 As String = ""
                    Dim str物流碼 As String = ""
                    Dim str物流方式名 As String = ""  '名字 2013/06/25 新增存取物流名稱
                    Dim str付款方式名 As String = ""  '名字 2013/06/25 新增存取付款名稱
                    Dim str顧客付款方式 As String = ""
                    Dim str顧客付款方式名 As String = ""
                    Dim str訂購人 As String = ""
                    Dim str訂購人行動電話 As String = ""
                    Dim str訂購人電話 As String = ""
                    Dim str收件人 As String = ""
                    Dim str收件人行動電話 As String = ""
                    Dim str收件人電話 As String = ""
                    Dim str郵遞區號 As String = ""
                    Dim str收件地址 As String = ""
                    Dim str超商收發件金額 As String = ""
                    Dim str物流碼1 As String = ""
                    Dim str物流碼2 As String = ""
                    Dim str物流碼3 As String = ""
                    Dim str郵寄費 As String = ""
                    Dim str200641 As String = ""
                    Dim dec售價 As Decimal = 0
                    Dim strPS_D As String = ""
                    Dim strPS_DW As String = ""
                    Dim strPSS As String = ""

                    '取得資料
                    '=================================
                    str訂購人 = Trim(xlsSheet.Range(CStr(bB & intRowY)).Value & "") & Trim(xlsSheet.Range(CStr(sB & intRowY)).Value & "")
                    ' Phones come from sC and sD for the orderer, and from sF and sG for the
                    ' recipient.
                    str訂購人行動電話 = Trim(xlsSheet.Range(CStr(sC & intRowY)).Value & "")
                    str訂購人電話 = Trim(xlsSheet.Range(CStr(sD & intRowY)).Value & "")
                    str收件人 = Trim(xlsSheet.Range(CStr(eE & intRowY)).Value & "") & Trim(xlsSheet.Range(CStr(sE & intRowY)).Value & "")
                    str收件人行動電話 = Trim(xlsSheet.Range(CStr(sF & intRowY)).Value & "")
                    str收件人電話 = Trim(xlsSheet.Range(CStr(sG & intRowY)).Value & "")
                    str郵遞區號 = Trim(xlsSheet.Range(CStr(sH & intRowY)).Value & "")
                    strPSS = Trim(xlsSheet.Range(CStr(sI & intRowY)).Value & "")
                    strPS_D = Trim(xlsSheet.Range(CStr(aI & intRowY)).Value & "").Replace("'", "")
                    strPS_DW = Trim(xlsSheet.Range(CStr(bI & intRowY)).Value & "").Replace("'", "")
                    strPSS = Trim(xlsSheet.Range(CStr(sI & intRowY)).Value & "").Replace("'", "")
                    ' The address joins aI, bI and sI after their apostrophes are removed. Line
                    ' breaks and tabs are then dropped so the address stays on one line.
                    str收件地址 = strPS_D & strPS_DW & strPSS
                    str收件地址 = Replace(str收件地址, vbNewLine, "")
                    str收件地址 = Replace(str收件地址, vbTab, "")
                    ' vbNewLine is CR+LF. Any lone CR or LF left inside the address is removed
                    ' here.
                    str收件地址 = Replace(Replace(str收件地址, vbLf, ""), vbCr, "")

                    ' Column bZ feeds str物流碼3, the platform number and the grouping key in this
                    ' row.
                    str物流碼1 = Trim(xlsSheet.Range(CStr(aZ & intRowY)).Value & "").Replace("'", "")
                    str物流碼3 = Trim(xlsSheet.Range(CStr(bZ & intRowY)).Value & "").Replace("'", "")
                    ' The cZ amount is converted with CDBL_X and kept as text.
                    str郵寄費 = CDBL_X(Trim(xlsSheet.Range(CStr(cZ & intRowY)).Value & "").Replace("'", "")).ToString
                    ' The shared helpers normalize mobile and phone numbers before the swap, first
                    ' for the orderer and then for the recipient.
                    pub_處理手機號碼(str訂購人行動電話)
                    pub_處理電話號碼(str訂購人電話)
                    '電話與手機不可能同時為空白,通常都是電話是空白,因此要對調！
                    pub_處理手機空白(str訂購人電話, str訂購人行動電話)

                    pub_處理手機號碼(str收件人行動電話)
                    pub_處理電話號碼(str收件人電話)
                    pub_處理手機空白(str收件人電話, str收件人行動電話)

                    str超商收發件金額 = Trim(xlsSheet.Range(CStr(bZ & intRowY)).Value & "").Replace("'", "")
                    str物流碼3 = Trim(xlsSheet.Range(CStr(bZ & intRowY)).Value & "").Replace("'", "")
                    ' The platform number comes from the same cell as the grouping key.
                    Dim str平台單號 As String = str物流碼3

                    Try
                        ' Grouping rule: the first qualifying row always opens order 1. A later
                        ' row opens the next order only when its platform number is not blank, not
                        ' "--", and differs from the previous order's. str平台單號 and str超商收發件金額 are
                        ' both read from column bZ, so all three tests look at the same cell.
                        ' Example: bZ = A1, A1, --, B2 gives orders 1, 1, 1, 2.
                        If chk履約OK Then
                            chk履約 = True
                            ' num編號 is a String. Assigning 1 and adding 1 rely on implicit numeric
                            ' conversion, so "1" + 1 gives "2".
                            num編號 = 1
                            chk履約OK = False
                            str訂單單號Ex = str超商收發件金額
                        ElseIf str平台單號.Trim <> "" And str平台單號.Trim <> "--" AndAlso str超商收發件金額.Trim <> "" AndAlso str訂單單號Ex.Trim <> str超商收發件金額.Trim Then
                            chk履約 = True
                            num編號 = num編號 + 1
                            str訂單單號Ex = str超商收發件金額
                        End If

                        ' The order-level checks below run only on the row that opened an order.
                        ' chk履約 is cleared at the end of the block, so follow-on rows of the same
                        ' order skip them.
                        If chk履約 Then
                            ' A date cell that does not parse as a date goes straight to the error
                            ' branch.
                            If IsDate(xlsSheet.Range(CStr(sA & intRowY)).Value & "") Then
                                ' InvariantCulture keeps "/" as the separator, so the separator
                                ' tests below do not depend on the current culture.
                                If Convert.ToDateTime(Trim(xlsSheet.Range(CStr(sA & intRowY)).Value & "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Length <> 10 Then
                                    str訂單編號檢察ERR = str訂單編號檢察ERR & "訂購日期請輸入正確日期格式!!" & ChrW(12288)
                                ElseIf Convert.ToDateTime(Trim(xlsSheet.Range(CStr(sA & intRowY)).Value & "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Substring(4, 1) <> "/" Or Convert.ToDateTime(Trim(xlsSheet.Range(CStr(sA & intRowY)).Value & "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture).Substring(7, 1) <> "/" Then
                                    str訂單編號檢察ERR = str訂單編號檢察ERR & "訂購日期請輸入正確日期格式!!" & ChrW(12288)
                                End If
                            Else
                                str訂單編號檢察ERR = str訂單編號檢察ERR & "訂購日期請輸入正確日期格式!!" & ChrW(12288)
                            End If
                            ' The ten-year test adds its own message, or nothing, after the format
                            ' result.
                            str訂單編號檢察ERR = str訂單編號檢察ERR & fun_chack_10year(Trim(xlsSheet.Range(CStr(sA & intRowY)).Value & ""))

                            ' When both names are blank, this message is added without the
                            ' full-width separator, so any later message runs straight on after
                            ' it.
                            If str訂購人 = "" And str收件人 = "" Then
                                str訂單編號檢察ERR = str訂單編號檢察ERR & "請至少輸入收件人"
                            ElseIf Trim(xlsSheet.Range(CStr(sB & intRowY)).Value & "") = "" Then
                                str訂購人 = Trim(xlsSheet.Range(CStr(sE & intRowY)).Value & "")
                                If Trim(xlsSheet.Range(CStr(sC & intRowY)).Value & "") = "" Then
                                    str訂購人行動電話 = Trim(xlsSheet.Range(CStr(sF & intRowY)).Value & "")
                                End If
                                If Trim(xlsSheet.Range(CStr(sD & intRowY)).Value & "") = "" Then
                                    str訂購人電話 = Trim(xlsSheet.Range(CStr(sG & intRowY)).Value & "")
                                End If
                            End If

                            ' A blank salesperson cell skips the lookup. A filled one must match
                            ' TBA007 by C02, A01 or C03.
                            If Trim(xlsSheet.Range(CStr(sJ & intRowY)).Value & "") <> "" Then
                                ' The salesperson is matched by C02, A01 or C03. When several rows
                                ' match, top 1 picks one.
                                strSQL = "select top 1 A01 from TBA007 where C02 =" & SqlInsert(Trim(xlsSheet.Range(CStr(sJ & intRowY)).Value & ""), False)
                                strSQL = strSQL & " or A01 =" & SqlInsert(Trim(xlsSheet.Range(CStr(sJ & intRowY)).Value & ""), False)
                                strSQL = strSQL & " or C03 =" & SqlInsert(Trim(xlsSheet.Range(CStr(sJ & intRowY)).Value & ""), False) & ""

                                ' This Fun_GetData call with SQL alone is used as returning a
                                ' single value as text. A blank result means no salesperson
                                ' matched.
                                str服務員代號 = Fun_GetData(AdoConn1, strSQL)

                                If str服務員代號 = "" Then
                                    ' The unmatched salesperson text is quoted in the message.
                                    str訂單編號檢察ERR = str訂單編號檢察ERR & "系統內並無建立該服務員: " & Trim(xlsSheet.Range(CStr(sJ & intRowY)).Value & "") & "!!" & ChrW(12288)
                                End If
                            End If

                            ' A blank salesperson cell takes the default from ComboEmp. An
                            ' unmatched one already carries an error.
                            If str服務員代號.Trim = "" Then
                                str服務員代號 = ComboEmp.SelectedValue '如果密技的服務員為空白就給它預設
                            End If

                            ' The payment text comes from sU, with aU as the fallback, and it is
                            ' matched against the logistics tables TBA104 and TBA103.
                            Dim str付款方式 As String = Trim(xlsSheet.Range(CStr(sU & intRowY)).Value & "")
                            If str付款方式.Trim = "" Then
                                str付款方式 = Trim(xlsSheet.Range(CStr(aU & intRowY)).Value & "")
                            End If

                            ' With no payment text, no lookup runs and the logistics fields stay
                            ' blank.
                            If str付款方式.Trim <> "" Then
                                str物流商代號 = ""
                                str物流碼 = ""
                                str物流方式名 = ""
                                ' First a direct match on the logistics name, limited to rows with
                                ' a blank TBA104.C06 and TBA103.C10. If nothing is found, the
                                ' TBA137 mapping for this import format is tried. If both miss, or
                                ' the query reports an error, the logistics fields stay blank and
                                ' no error is added.
                                strSQL = "select top 1 a.A01,a.A02,rtrim(a.C01) as C01,a.C01+' '+b.C01 as strFlag " & _
                                         " from TBA104 a " & _
                                         " inner join TBA103 b on a.A01=b.A01 " & _
                                         " where a.C06='' " & _
                                         " and b.C10=''"
                                strSQL = strSQL & " and a.C01 =" & SqlInsert(str付款方式, False)

                                ' Each branch reads rows only when strSqlMsg comes back blank.
                                tmpDT = AdoConn1.GetDataTable(AdoConn1, strSQL, strSqlMsg)
                                If strSqlMsg.Trim = "" Then
                                    If tmpDT.Rows.Count > 0 Then
                                        ' The code, logistics code, trimmed name and the combined
                                        ' name-plus-carrier label are all taken from the first
                                        ' matching row.
                                        str物流商代號 = Trim(tmpDT.Rows(0).Item("A01") & "")
                                        str物流碼 = Trim(tmpDT.Rows(0).Item("A02") & "")
                                        str物流方式名 = Trim(tmpDT.Rows(0).Item("C01") & "")
                                        str付款方式名 = Trim(tmpDT.Rows(0).Item("strFlag") & "")
                                    Else
                                        ' Reset drops the previous schema, so the fallback query's
                                        ' columns load fresh.
                                        tmpDT.Reset()
                                        strSQL = " select b.A01,b.A02,rtrim(b.C01) as C01,b.C01+' '+c.C01 as strFlag"
                                        strSQL = strSQL & " from ((TBA137 as a "
                                        strSQL = strSQL & " inner join TBA104 as b " & _
                                            " on a.C01=b.A02) " & _
                                            " inner join TBA103 as c " & _
                                            " on b.A01=c.A01)"
                                        ' The fallback finds TBA137 rows for this import format
                                        ' whose A02 equals the sheet text, then reaches TBA104
                                        ' through a.C01 = b.A02.
                                        strSQL = strSQL & " where a.A01 =" & SqlInsert(myInfileFlag, False)
                                        strSQL = strSQL & " and a.A02 =" & SqlInsert(str付款方式, False)
                                        strSQL = strSQL & " and b.C06='' and c.C10='' "
                                        tmpDT = AdoConn1.GetDataTable(AdoConn1, strSQL, strSqlMsg)
                                        If strSqlMsg.Trim = "" AndAlso tmpDT.Rows.Count > 0 Then
                                            str物流商代號 = Trim(tmpDT.Rows(0).Item("A01") & "")
                                            str物流碼 = Trim(tmpDT.Rows(0).Item("A02") & "")
                                            str物流方式名 = Trim(tmpDT.Rows(0).Item("C01") & "")
                                            str付款方式名 = Trim(tmpDT.Rows(0).Item("strFlag") & "")
                                        End If
                                    End If
                                End If
                                ' The table is cleared and reset so the payment lookups below
                                ' start from an empty DataTable.
                                tmpDT.Clear()
                                tmpDT.Reset()
                            End If

                            '===============================================================================
                            '2013/1/30 新增物流商支付功能選項
                            If Trim(xlsSheet.Range(CStr(sX & intRowY)).Value & "") <> "" Then
                                '先取得支付碼代號
                                strSQL = "select top 1 * from TBB009AC where A01 <>" & SqlInsert(PubAR多種支付, False)
                                strSQL = strSQL & " and  C01 =" & SqlInsert(xlsSheet.Range(CStr(sX & intRowY)).Value & "", False)

                                tmpDT = AdoConn1.GetDataTable(AdoConn1, strSQL, strSqlMsg)
                                If strSqlMsg.Trim = "" Then
                                    If tmpDT.Rows.Count > 0 Then
                                        str顧客付款方式 = Trim(tmpDT.Rows(0).Item("A01") & "")
                                        str顧客付款方式名 = Trim(tmpDT.Rows(0).Item("C01") & "")
                                    Else
                                        ' The table is reset before the fallback so its columns
                                        ' come from the new query.
                                        tmpDT.Reset()

                                        strSQL = "select top 1 b.* "
                                        strSQL = strSQL & " from (TBA138 as a "
                                        strSQL = strSQL & " inner join TBB009AC as b "
                                        strSQL = strSQL & " on a.C01=b.A01) "
                                        ' The fallback reads TBA138 rows for this format and joins
                                        ' their C01 to the payment table's A01.
                                        strSQL = strSQL & " where a.A01 =" & SqlInsert(myInfileFlag, False)
                                        strSQL = strSQL & " and  a.A02 =" & SqlInsert(xlsSheet.Range(CStr(sX & intRowY)).Value & "", False)

                                        tmpDT = AdoConn1.GetDataTable(AdoConn1, strSQL, strSqlMsg)
                                        ' When both lookups miss, the payment fields stay blank
                                        ' and no error is added.
                                        If strSqlMsg.Trim = "" AndAlso tmpDT.Rows.Count > 0 Then
                                            str顧客付款方式 = Trim(tmpDT.Rows(0).Item("A01") & "")
                                            str顧客付款方式名 = Trim(tmpDT.Rows(0).Item("C01") & "")
                                        End If
                                    End If
                                End If
                            End If

                            If Trim(xlsSheet.Range(CStr(sK & intRowY)).Value & "") <> "" Then
                                ' A non-numeric deposit is an error, and any error stops the row
                                ' from becoming an order or a line item.
                                If IsNumeric(xlsSheet.Range(CStr(sK & intRowY)).Value) Then
                                    ' Only a negative deposit is rejected, so zero is accepted
                                    ' despite the message text.
                                    If CDbl(xlsSheet.Range(CStr(sK & intRowY)).Value) < 0 Then
                                        str訂單編號檢察ERR = str訂單編號檢察ERR & "訂金必須大於 0" & ChrW(12288)
                                    End If
                                Else
                                    '金額 欄位如為數字，稍後自動儲存在計算過中儲存處理
                                    str訂單編號檢察ERR = str訂單編號檢察ERR & "訂金 請輸入數值" & ChrW(12288)
                                End If
                            End If

                            ' The stored discount is the sum of columns aM and sM. Example: 50 and
                            ' 20 give 70.
                            dec售價 = DEC_X(Trim(xlsSheet.Range(CStr(aM & intRowY)).Value & ""))
                            dec售價 = dec售價 + DEC_X(Trim(xlsSheet.Range(CStr(sM & intRowY)).Value & ""))
                            If Trim(xlsSheet.Range(CStr(sL & intRowY)).Value & "") <> "" Then
                                If IsNumeric(xlsSheet.Range(CStr(sL & intRowY)).Value) Then
                                    '運費
                                    If CDbl(xlsSheet.Range(CStr(sL & intRowY)).Value) < 0 Then
                                        ' As with the deposit, only a negative shipping fee is
                                        ' rejected, so zero passes.
                                        str訂單編號檢察ERR = str訂單編號檢察ERR & "運費必須大於 0" & ChrW(12288)
                                    End If
                                Else
                                    '金額 欄位如為數字，稍後自動儲存在計算過中儲存處理
                                    str訂單編號檢察ERR = str訂單編號檢察ERR & "運費 請輸入數值" & ChrW(12288)
                                End If
                            End If

                            ' The expected ship date is optional. When present it must parse as a
                            ' date, and the same cell is read again later when the order row is
                            ' filled.
                            strTmp = Trim(xlsSheet.Range(CStr(sZ & intRowY)).Value & "")
                            If Trim(strTmp) <> "" Then
                                If IsDate(strTmp) Then
                                    ' InvariantCulture keeps "/" as the separator, so any year
                                    ' from 1000 to 9999 yields 10 characters.
                                    strTmp = Convert.ToDateTime(strTmp).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                    If Trim(strTmp).Length <> 10 Then
                                        str訂單編號檢察ERR = str訂單編號檢察ERR & "預計出貨日請輸入正確日期格式!!" & ChrW(12288)
                                    Else
                                        '必須是下列格式 =============================================================================================
                                        If Trim(strTmp).Substring(4, 1) <> "/" Or Trim(strTmp).Substring(7, 1) <> "/" Then
                                            str訂單編號檢察ERR = str訂單編號檢察ERR & "預計出貨日請輸入正確日期格式!!" & ChrW(12288)
                                        End If
                                        '=============================================================================================
                                    End If
                                Else
                                    str訂單編號檢察ERR = str訂單編號檢察ERR & "預計出貨日請輸入正確日期格式!!" & ChrW(12288)
                                End If
                            End If

                            ' A row needs a product name in sO or a service name in sR. Product
                            ' quantity and price are checked only when sO is filled, and service
                            ' price and quantity only when sR is filled.
                            If Trim(xlsSheet.Range(CStr(sO & intRowY)).Value & "") = "" And Trim(xlsSheet.Range(CStr(sR & intRowY)).Value & "") = "" Then
                                str訂單編號檢察ERR = str訂單編號檢察ERR & "訂購商品或訂購服務 請至少輸入一項!!" & ChrW(12288)
                            Else
                                If Trim(xlsSheet.Range(CStr(sO & intRowY)).Value & "") <> "" Then
                                    ' The quantity cell is passed untrimmed, and chackNuceric_正常
                                    ' trims it itself.
                                    str訂單編號檢察ERR = str訂單編號檢察ERR & chackNuceric_正常(xlsSheet.Range(CStr(sP & intRowY)).Value & "", Trim(xlsSheet.Range(CStr(sQ & intRowY)).Value & ""))
                                End If

                                If Trim(xlsSheet.Range(CStr(sR & intRowY)).Value & "") <> "" Then
                                    ' These service tests use plain IsNumeric on trimmed text,
                                    ' unlike the product tests, which go through chackNuceric_正常.
                                    If Not IsNumeric(Trim(xlsSheet.Range(CStr(sS & intRowY)).Value & "")) Then  '服務單價
                                        str訂單編號檢察ERR = str訂單編號檢察ERR & "服務單價 請輸入數值，勿輸入全形字體。" & ChrW(12288)
                                    End If
                                    If Not IsNumeric(Trim(xlsSheet.Range(CStr(sT & intRowY)).Value & "")) Then  '服務數量
                                        str訂單編號檢察ERR = str訂單編號檢察ERR & "服務數量 請輸入數值，勿輸入全形字體。" & ChrW(12288)
                                    Else
                                        ' Only the literal text "0" is rejected. Other spellings
                                        ' of zero, such as "0.0", pass this test.
                                        If Trim(xlsSheet.Range(CStr(sT & intRowY)).Value & "") = "0" Then
                                            str訂單編號檢察ERR = str訂單編號檢察ERR & "服務數量 不得為0" & ChrW(12288)
                                        End If
                                    End If
                                End If
                            End If
                            chk履約 = False
                        End If

                        '檢查 買動畫不可以輸入數量   09/0522
                        If chackNuceric_買動畫_正常(xlsSheet.Range(CStr(sP & intRowY)).Value & "", Trim(xlsSheet.Range(CStr(sQ & intRowY)).Value & "")) <> "" Then
                            chk數量OK = False
                        Else
                            chk數量OK = True
                        End If

                        If str訂單編號檢察ERR <> "" Then
                            '記錄在畫面
                            strErr = str訂單編號檢察ERR
                            ' Err.Description carries the text into the Catch, which reads it back
                            ' into str訂單編號檢察ERR.
                            Err.Description = strErr
                            ' Raising jumps straight to the Catch below, which reads
                            ' Err.Description back. A row with any error therefore adds no order
                            ' row and no line item, and intRight is not incremented.
                            Err.Raise(1)
                        End If

                        '加入定位
                        '=================================
                        dtO.DefaultView.RowFilter = "編號='" & IIf(str編號 = "", num編號, str編號) & "'"
                        ' Only one order row is created per 編號. Later rows of the same order only
                        ' contribute line items.
                        If dtO.DefaultView.Count = 0 Then
                            ' DateDiff by month counts calendar-month boundaries, and Math.Abs
                            ' makes future dates warn too. Example: an order on Jan 31 checked on
                            ' May 1 gives 4, so it warns.
                            If Math.Abs(DateDiff(DateInterval.Month, Now, Convert.ToDateTime(Trim(xlsSheet.Range(CStr(sA & intRowY)).Value & "").Replace("'", "")))) > 3 Then
                                ' num行號 is one counter shared by the old-date warnings and all
                                ' three duplicate warnings. Values 0 to 20 are listed (21
                                ' messages), 21 adds a single omission note, and later ones are
                                ' only counted.
                                If num行號 <= 20 Then
                                    ' The date is printed as Excel returns the cell value, not as
                                    ' the formatted date stored in dtO.
                                    strMsg = strMsg & "Excel行號 " & intRowY & " 訂購日期超過3個月以上:" & xlsSheet.Range(CStr(sA & intRowY)).Value & vbNewLine
                                End If
                                If num行號 = 21 Then
                                    strMsg = strMsg & "......以下省略印出"
                                End If
                                num行號 = num行號 + 1
                            End If

                            ' The new order row stays detached until Rows.Add after the duplicate
                            ' checks, so those checks read values from the row before it joins
                            ' dtO.
                            Dim dtRow As DataRow = Me.dtO.NewRow
                            ' The order keeps, as its 訂單單號, the bZ value of the row that opened
                            ' it.
                            dtRow.Item("訂單單號") = str訂單單號Ex
                            dtRow.Item("DL") = "V" '有打勾者才可以被選到匯入
                            dtRow.Item("編號") = IIf(str編號 = "", num編號, str編號)
                            dtRow.Item("明細") = ""
                            ' The date is stored as yyyy/MM/dd text after apostrophes are removed.
                            dtRow.Item("訂購日期") = Convert.ToDateTime(Trim(xlsSheet.Range(sA & intRowY).Value & "").Replace("'", "")).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)

                            dtRow.Item("訂購人") = str訂購人
                            dtRow.Item("訂購人行動電話") = str訂購人行動電話
                            dtRow.Item("訂購人電話") = str訂購人電話

                            dtRow.Item("收件人") = str收件人
                            dtRow.Item("收件人行動電話") = str收件人行動電話
                            dtRow.Item("收件人電話") = str收件人電話
                            dtRow.Item("郵遞區號") = str郵遞區號
                            dtRow.Item("收件地址") = str收件地址

                            dtRow.Item("服務員") = str服務員代號
                            ' A blank deposit stores 0. Otherwise the raw cell value is stored.
                            dtRow.Item("訂金") = IIf(xlsSheet.Range(sK & intRowY).Value & "" = "", 0, xlsSheet.Range(sK & intRowY).Value)

                            Dim str運費1 As String = Trim(xlsSheet.Range(CStr(sL & intRowY)).Value & "")
                            ' The aL cell is the postage that is added to the shipping fee.
                            Dim str郵寄費1 As String = Trim(xlsSheet.Range(CStr(aL & intRowY)).Value & "")
                            If str運費1.Length > 0 Then
                                str運費1 = str運費1.Replace("NT$", "")
                            End If
                            If str郵寄費1.Length > 0 Then
                                str郵寄費1 = str郵寄費1.Replace("NT$", "")
                            End If
                            ' Shipping is sL plus aL after removing "NT$". Example: "NT$60" and
                            ' "NT$20" give 80.
                            str運費1 = (CDBL_X(str運費1) + CDBL_X(str郵寄費1)).ToString

                            ' Shipping is stored as a number, taken from the combined text through
                            ' CDBL_X.
                            dtRow.Item("運費") = CDBL_X(str運費1)
                            ' 折扣 takes the sum of aM and sM computed in the order checks.
                            dtRow.Item("折扣") = dec售價
                            Dim str訂單備註1 As String = ""
                            Dim str訂單備註2 As String = ""

                            ' The sheet's own note comes from sN, with apostrophes removed.
                            str訂單備註1 = Trim(xlsSheet.Range(CStr(sN & intRowY)).Value & "").Replace("'", "")

                            strTmp = ""
                            '檢查購買與出貨特別注意，以及備註。
                            If Z1Name.Trim <> "" Then
                                strTmp = strTmp & Z1Name & Trim(xlsSheet.Range(CStr(Z1 & intRowY)).Value & "").Replace("'", "")
                            End If
                            If Z2Name.Trim <> "" Then
                                strTmp = strTmp & Z2Name & Trim(xlsSheet.Range(CStr(Z2 & intRowY)).Value & "").Replace("'", "")
                            End If
                            If Z3Name.Trim <> "" Then
                                strTmp = strTmp & Z3Name & Trim(xlsSheet.Range(CStr(Z3 & intRowY)).Value & "").Replace("'", "")
                            End If

                            If strTmp.Trim <> "" Then
                                ' The "【訂單編號】" label text is removed from the combined note.
                                strTmp = Replace(strTmp, "【訂單編號】", "")
                            End If
                            ' The system note is the format prefix plus the Z1 to Z3 labels and
                            ' values, cut to 200 characters in total.
                            str訂單備註2 = Strings.Left(strErrMsg & strTmp.Trim, 200)
                            ' The order note is the sheet's own note, one space, then the system
                            ' note.
                            dtRow.Item("訂單備註") = str訂單備註1 & Space(1) & str訂單備註2
                            ' 系統備註 holds only the prefixed, trimmed part, without the sheet's own
                            ' note.
                            dtRow.Item("系統備註") = str訂單備註2
                            ' The logistics fields come from the lookups above and stay blank when
                            ' nothing matched.
                            dtRow.Item("物流商") = str物流商代號
                            dtRow.Item("物流方式") = str物流碼
                            dtRow.Item("物流名稱") = str物流方式名

                            ' The tax ID and invoice title come straight from sV and sW, with
                            ' apostrophes removed.
                            dtRow.Item("統一編號") = Trim(xlsSheet.Range(CStr(sV & intRowY)).Value & "").Replace("'", "")
                            dtRow.Item("發票抬頭") = Trim(xlsSheet.Range(CStr(sW & intRowY)).Value & "").Replace("'", "")

                            dtRow.Item("顧客付款方式") = str顧客付款方式
                            dtRow.Item("顧客付款方式名稱") = str顧客付款方式名

                            dtRow.Item("收件人EMail") = Trim(xlsSheet.Range(CStr(sY & intRowY)).Value & "").Replace("'", "")

                            ' str顧客編號 is never assigned in this method, so the customer number is
                            ' stored blank.
                            dtRow.Item("EZ顧客編號") = str顧客編號

                            strTmp = Trim(xlsSheet.Range(CStr(sZ & intRowY)).Value & "").Replace("'", "")
                            If strTmp.Trim <> "" Then
                                '=========================================================
                                '-----------EEE 非常核心地方勿改 020/227----------------------
                                '=========================================================
                                If IsDate(strTmp) Then
                                    ' A ship date that is not a valid date is stored as blank
                                    ' rather than raising an error.
                                    strTmp = Convert.ToDateTime(Trim(strTmp)).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                                Else
                                    strTmp = ""
                                End If
                            End If
                            dtRow.Item("預計出貨日") = strTmp

                            dtRow.Item("貨運單號") = str物流碼1
                            ' ChackFlag and 超商貨運店 are stored blank, because str物流碼2 and str200641
                            ' are never assigned here. 貨運單號 gets the aZ value.
                            dtRow.Item("ChackFlag") = str物流碼2
                            dtRow.Item("平台單號") = str物流碼3
                            dtRow.Item("超商貨運店") = str200641
                            ' The amount stored here comes from column cZ after CDBL_X, not from
                            ' str超商收發件金額.
                            dtRow.Item("超商收付金額") = str郵寄費

                            strTmp = ""
                            If G1Name.Trim <> "" Then
                                ' txtPS is the format prefix plus the G1 label and value. It stays
                                ' blank when G1Name is not configured.
                                strTmp = strErrMsg & G1Name & Trim(xlsSheet.Range(CStr(G1 & intRowY)).Value & "").Replace("'", "")
                            End If

                            dtRow.Item("txtPS") = strTmp
                            dtRow.Item("txtPS1") = ""

                            '檢查資料是否重複
                            '=======================================
                            If CheckBox1.Checked = True Then
                                ' strTmp is reused as the output of each duplicate check. txtPS
                                ' must be stored from it first, at 459, before it is overwritten
                                ' here.
                                Call frmGet_doubleTBB009L_訂單(dtRow.Item("訂購日期") & "", dtRow.Item("訂購人") & "", dtRow.Item("訂購人行動電話") & "", dtRow.Item("訂購人電話") & "", dtRow.Item("平台單號") & "", Me.myInfileFlag, strTmp)
                                ' The check runs on the values already placed in dtRow, so it
                                ' compares the orderer after the recipient fallback and the
                                ' normalized phones.
                                dtRow.Item("可能重複訂單說明") = strTmp
                                If strTmp.Trim <> "" Then
                                    If num行號 <= 20 Then
                                        strMsg = strMsg & "Excel行號 " & intRowY & strTmp & vbNewLine
                                    End If
                                    If num行號 = 21 Then
                                        strMsg = strMsg & "......以下省略印出"
                                    End If
                                    num行號 = num行號 + 1
                                End If
                            Else
                                dtRow.Item("可能重複訂單說明") = ""
                            End If

                            ' The sales-order check runs second even though it is tied to
                            ' CheckBox3, and the quote check for CheckBox2 runs last. All three
                            ' add to the same num行號 counter.
                            If CheckBox3.Checked = True Then
                                Call frmGet_doubleTBB009L_銷售(dtRow.Item("訂購日期") & "", dtRow.Item("訂購人") & "", dtRow.Item("訂購人行動電話") & "", dtRow.Item("訂購人電話") & "", dtRow.Item("平台單號") & "", Me.myInfileFlag, strTmp)
                                dtRow.Item("可能重複銷售單說明") = strTmp
                                If strTmp.Trim <> "" Then
                                    If num行號 <= 20 Then
                                        strMsg = strMsg & "Excel行號 " & intRowY & strTmp & vbNewLine
                                    End If
                                    If num行號 = 21 Then
                                        strMsg = strMsg & "......以下省略印出"
                                    End If
                                    num行號 = num行號 + 1
                                End If
                            Else
                                dtRow.Item("可能重複銷售單說明") = ""
                            End If

                            If CheckBox2.Checked = True Then
                                Call frmGet_doubleTBB009L_報價(dtRow.Item("訂購日期") & "", dtRow.Item("訂購人") & "", dtRow.Item("訂購人行動電話") & "", dtRow.Item("訂購人電話") & "", dtRow.Item("平台單號") & "", Me.myInfileFlag, strTmp)
                                dtRow.Item("可能重複報價單說明") = strTmp
                                If strTmp.Trim <> "" Then
                                    If num行號 <= 20 Then
                                        strMsg = strMsg & "Excel行號 " & intRowY & strTmp & vbNewLine
                                    End If
                                    If num行號 = 21 Then
                                        strMsg = strMsg & "......以下省略印出"
                                    End If
                                    num行號 = num行號 + 1
                                End If
                            Else
                                dtRow.Item("可能重複報價單說明") = ""
                            End If
                            ' ISchackOKy turns True once any order row is added, which END1
                            ' requires.
                            Me.dtO.Rows.Add(dtRow)
                            ISchackOKy = True
                        End If
                        '寫入一筆資料
                        '=================================
                        If chk數量OK = True Then
                            ' Brand from aO, model from bO and name from sO feed the line item,
                            ' each with apostrophes removed.
                            Dim str品牌 As String = Trim(xlsSheet.Range(CStr(aO & intRowY)).Value & "").Replace("'", "")
                            Dim str型號 As String = Trim(xlsSheet.Range(CStr(bO & intRowY)).Value & "").Replace("'", "")
                            Dim str品名2 As String = Trim(xlsSheet.Range(CStr(sO & intRowY)).Value & "").Replace("'", "")
                            Dim str數量2 As String = Trim(xlsSheet.Range(CStr(gO & intRowY)).Value & "").Replace("'", "")
                            Dim str售價2 As String = Trim(xlsSheet.Range(CStr(lO & intRowY)).Value & "").Replace("'", "")
                            Dim str數量3 As String = ""
                            Dim str售價3 As String = ""
                            Dim dt_NO As String = ""
                            Dim str小計2 As String = ""
                            ' Y1, Y2 and Y3 are joined with no separators into the option text for
                            ' the line item.
                            Dim dt_NOS As String = Trim(xlsSheet.Range(CStr(Y1 & intRowY)).Value & "").Replace("'", "") & Trim(xlsSheet.Range(CStr(Y2 & intRowY)).Value & "").Replace("'", "") & Trim(xlsSheet.Range(CStr(Y3 & intRowY)).Value & "").Replace("'", "")

                            ' A blank quantity defaults to 1.
                            str數量3 = IIf(Trim(xlsSheet.Range(CStr(sP & intRowY)).Value & "").Replace("'", "") = "", 1, Trim(xlsSheet.Range(CStr(sP & intRowY)).Value).Replace("'", ""))
                            ' mydt2Add_EasyStore writes the line's quantity and price from sP and
                            ' sQ, not from the gO and lO values read above.
                            str售價3 = Trim(xlsSheet.Range(CStr(sQ & intRowY)).Value & "").Replace("'", "")
                            ' tQ is the line subtotal. mydt2Add_EasyStore treats its difference
                            ' from dt_NO as the line discount.
                            str小計2 = Trim(xlsSheet.Range(CStr(tQ & intRowY)).Value & "").Replace("'", "")
                            ' CDbl throws on a blank or non-numeric price or quantity. The row
                            ' then lands in the Catch and its error is written to the sheet.
                            ' Example: quantity 2 and price 99.5 give 199 before rounding to
                            ' intRound.
                            dt_NO = RoundS(CStr(CDbl(str數量3) * CDbl(str售價3)), intRound)

                            ' A line item needs at least a product name, brand or model.
                            If Trim(str品名2) <> "" Or Trim(str品牌) <> "" Or Trim(str型號) <> "" Then
                                ' str編號 is blank, so pri_mydt2Add files the line under num編號, the
                                ' same key as its order row.
                                Call mydt2Add_EasyStore(str編號, num編號, str品牌, str品名2, str數量2, str售價2, str數量3, str售價3, dt_NO, str小計2, dt_NOS, str型號)
                            End If
                        End If

                        '讀取筆數增加
                        '=================================
                        intRight += 1
                        showmsg1(3)
                    Catch ex As Exception
                        '檢查錯誤並記錄
                        '=================================
                        strErr = Err.Description
                        ' The message may come from the row checks or from any runtime failure in
                        ' the row, such as the CDbl conversion.
                        str訂單編號檢察ERR = strErr
                        showmsg1(2)
                    End Try

                    If str訂單編號檢察ERR.Trim <> "" Then
                        ' Row 1 of the result column receives the header on every marked row.
                        xlsSheet.Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                        ' The cell gets the error text with the current time in HH:mm appended.
                        xlsSheet.Range(MaxColMsgErr & intRowY).Value = fw(str訂單編號檢察ERR) & "【" & FormatDay(Now(), "HH:mm") & "】"
                        ' intErr counts rows that carry an error and is kept separately from
                        ' intRight.
                        intErr += 1

                        '顏色
                        xlsSheet.Range("A" & intRowY & ":" & MaxColMsgErr & intRowY).Interior.Color = RGB(200, 160, 35)

                        '在清單中註記
                        Dim strListItem As String = fw("Excel行號 " & intRowY & "：" & str訂單編號檢察ERR) & "【" & FormatDay(Now(), "HH:mm") & "】"
                        List2.Items.Add(strListItem)
                        List2.Refresh()
                    ElseIf Me.CheckOPEN.Checked = True Then
                        xlsSheet.Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                        xlsSheet.Range(MaxColMsgErr & intRowY).Value = "OK"
                        '顏色
                        xlsSheet.Range("A" & intRowY & ":" & MaxColMsgErr & intRowY).Interior.ColorIndex = -4142
                    End If
                End If

                '讀取筆數增加
                '=================================
                showmsg1(1)
            Next


            ' Warnings are shown once, after all rows, under a heading line.
            If strMsg <> "" Then
                strMsg = "注意!!請檢查資訊，以下：" & vbCrLf2 & strMsg
                MsgBox_fw(strMsg, MsgBoxStyle.OkOnly, "")
            End If
            '結束判斷
            '=================================
            Dim str訂購人組合為空白 As String = xlsSheet.Range("A" & CStr(intRowY + 1)).Value
            Dim strSelectLIKE As String = xlsSheet.Range("A" & CStr(intRowY + 2)).Value
            Dim str訂單內容為空白 As String = xlsSheet.Range("A" & CStr(intRowY + 3)).Value
            ' END1 is True only when those three cells are empty and at least one order row was
            ' added.
            If str訂購人組合為空白 = "" And strSelectLIKE = "" And str訂單內容為空白 = "" And ISchackOKy = True Then
                END1 = True
            Else
                END1 = False
            End If
            xlsSheet = Nothing
        Catch ex As Exception
            ' An exception outside the per-row Try, such as a failure in the setup calls or the
            ' header check, is shown here and leaves END1 unchanged.
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

End Class
