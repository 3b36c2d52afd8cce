Partial Public Class frmCustOrderInput2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 建立預覽用的訂單(dtO)、商品明細(dtP)、服務明細(dtS)表，及存檔用的 mydt2(服務)、mydt3(商品)、mydt4(組合品)。
    ''' dtO、dtP 的欄位順序與 dtOCol…、dtPCol… 及 gvOrder 的欄位相同。
    ''' </summary>
    Private Sub Create_Table()
        ' Every order column is typed String, including money columns such as 訂金, 運費 and 折扣, so
        ' the numbers checkExl computes are stored as text.
        dtO = New DataTable
        For Each s As String In New String() {"DL", "編號", "明細", "訂購日期", "訂購人", "訂購人行動電話", "訂購人電話", "收件人", "收件人行動電話", "收件人電話",
                                              "郵遞區號", "收件地址", "服務員", "訂金", "運費", "折扣", "訂單備註", "物流商", "物流方式", "物流名稱",
                                              "統一編號", "發票抬頭", "顧客付款方式", "顧客付款方式名稱", "收件人EMail", "預計出貨日", "顧客備註"}
            dtO.Columns.Add(s, GetType(String))
        Next

        dtP = New DataTable
        dtP.Columns.Add("DLp", GetType(String))
        dtP.Columns.Add("編號", GetType(String))
        ' 序號 is Integer and 商品數量 and 商品單價 are Decimal, so mydt2Add_正常 converts the Excel text with
        ' DEC_X before it assigns them.
        dtP.Columns.Add("序號", GetType(Integer))
        dtP.Columns.Add("商品代碼", GetType(String))
        dtP.Columns.Add("商品名稱", GetType(String))
        dtP.Columns.Add("商品數量", GetType(Decimal))
        dtP.Columns.Add("商品單價", GetType(Decimal))
        dtP.Columns.Add("組合商品", GetType(String))
        dtP.Columns.Add("平台名稱", GetType(String))
        dtP.Columns.Add("比對", GetType(String))

        dtS = New DataTable
        dtS.Columns.Add("編號", GetType(String))
        dtS.Columns.Add("序號", GetType(Integer))
        dtS.Columns.Add("服務代碼", GetType(String))
        dtS.Columns.Add("服務名稱", GetType(String))
        dtS.Columns.Add("服務數量", GetType(Decimal))
        dtS.Columns.Add("服務單價", GetType(Decimal))

        '服務明細(TBB010L)
        mydt2 = New DataTable
        ' Columns added without a type default to String in ADO.NET, so every field of the save
        ' tables except G2Image holds text.
        For Each s As String In New String() {"G1D", "C01", "C01Name", "C02", "C03", "C04", "C04Name", "C07", "C09", "C10", "C15", "C15Name",
                                              "C17", "C18", "C19", "C20", "C21", "C22", "C23", "A03", "G1Flag", "DefAmt"}
            mydt2.Columns.Add(s)
        Next
        '商品明細(TBB011L)
        mydt3 = New DataTable
        For Each s As String In New String() {"G2D", "C01", "C01Name", "C02", "Unit", "C03", "C04", "C05", "C05Name", "C06", "C07", "C08", "C10",
                                              "kindid", "staffp", "C11", "C12", "C13", "C14", "C15", "C16", "A03", "G2Flag", "C17", "C17List",
                                              "inv", "ord", "pur", "DefAmt", "C19", "C20", "C21", "C22", "C23", "C24", "C25", "free"}
            mydt3.Columns.Add(s)
        Next
        ' G2Image is the only Object column, and it is added after the string columns, so it is
        ' the last column of mydt3.
        mydt3.Columns.Add("G2Image", GetType(Object))
        '組合品(TBB011LGR)
        mydt4 = New DataTable
        For Each s As String In New String() {"C01", "C02", "C03", "C04", "C05", "C06", "C13", "C18", "C22"}
            mydt4.Columns.Add(s)
        Next
    End Sub

    ''' <summary>
    ''' 本畫面讀取的 EXCEL 格式：第 1 列標題，第 2 列起一列一個商品或服務(或兩者)，A~Z 欄依序為
    ''' 訂購日期、訂購人、訂購人行動電話、訂購人電話、收件人、收件人行動電話、收件人電話、郵遞區號、收件地址、服務員、
    ''' 訂金、運費、折扣、訂單備註、商品代碼、商品數量、商品單價、服務代碼、服務單價、服務數量、物流方式、統一編號、發票抬頭、
    ''' 付款方式、收件人EMail、預計出貨日。檢查結果寫在最後一欄之後。
    ''' </summary>
    Private Sub setCol_標準()
        ' checkExl reads every cell through these variables rather than literal letters, so these
        ' assignments decide which sheet column feeds which field.
        sA = "A" : sB = "B" : sC = "C" : sD = "D" : sE = "E" : sF = "F" : sG = "G" : sH = "H" : sI = "I"
        sJ = "J" : sK = "K" : sL = "L" : sM = "M" : sN = "N" : sO = "O" : sP = "P" : sQ = "Q"
        sR = "R" : sS = "S" : sT = "T" : sU = "U" : sV = "V" : sW = "W" : sX = "X" : sY = "Y" : sZ = "Z"
        ' checkExl sets MaxCol just before this call, from the used column count plus three, and
        ' that column then receives each row's check result.
        MaxColMsgErr = MaxCol
    End Sub

    ''' <summary>
    ''' 逐列檢查 EXCEL，錯誤寫回 EXCEL 的檢查結果欄及 List2；正確的列依訂購人、收件人及電話(C122=A 時再加訂購日期)
    ''' 合併成訂單寫入 dtO，商品寫入 dtP，服務寫入 dtS。整個檔讀完 END1 = True。
    ''' </summary>
    Private Sub checkExl(ByVal filename As String)
        Dim sqlstr As String
        Dim strErrRow As String = ""
        Dim strSerialNo As Integer = 0
        Dim msg As String = ""

        ' END1 stays False on every early exit. It is set True only after the loop reaches a blank
        ' cell in column A.
        END1 = False
        ' Row 1 is the header, so reading starts at row 2.
        Y = 2
        Try
            ' Any failure while opening the workbook is reported and ends the method, with END1
            ' still False.
            PubOpenExcelApplication(X1)
            PubOpenExcel(X1, filename)
            X1.Visible = False

            X1.Worksheets(1).Activate()

            ' This must run before setCol_標準, which copies MaxCol into MaxColMsgErr.
            MaxCol = GetExcelCol(X1.Worksheets(1).UsedRange.Columns.Count + 3)

            setCol_標準()
        Catch ex As Exception
            ShowMsg(Me, ex, Err, "")
            Exit Sub
        End Try

        Try
            With X1.Worksheets(1)
                ' A blank A2 means there are no data rows, so the user is told and nothing is
                ' added.
                If Trim(.Range(sA & Y).Value & "") = "" Then
                    MsgBox_fw("EXCEL錯誤,EXCEL內並無資料", MsgBoxStyle.OkOnly, "")
                    Exit Sub
                End If

                ' The loop stops at the first row whose order-date cell is blank. A blank A cell
                ' in the middle of the sheet therefore ends reading there, and the rows after it
                ' are ignored.
                While Trim(.Range(sA & Y).Value & "") <> ""
                    ' Each row starts with no messages. Errors are appended with a ChrW(12288)
                    ' separator, so one row can report several problems.
                    strErrRow = ""
                    Try
                        ' Apostrophes are removed from each text cell. These values are later
                        ' placed inside single-quoted DataView row filters.
                        Dim strCX06 As String = Trim(.Range(sA & Y).Value & "").Replace("'", "")   '訂購日期
                        Dim strCX08 As String = Trim(.Range(sB & Y).Value & "").Replace("'", "")   '訂購人
                        Dim strCX09 As String = Trim(.Range(sC & Y).Value & "").Replace("'", "")   '訂購人行動電話
                        Dim strCX10 As String = Trim(.Range(sD & Y).Value & "").Replace("'", "")   '訂購人電話
                        Dim strCX11 As String = Trim(.Range(sE & Y).Value & "").Replace("'", "")   '收件人
                        Dim strCX12 As String = Trim(.Range(sF & Y).Value & "").Replace("'", "")   '收件人行動電話
                        Dim strCX13 As String = Trim(.Range(sG & Y).Value & "").Replace("'", "")   '收件人電話
                        Dim strCX14 As String = Trim(.Range(sH & Y).Value & "").Replace("'", "")   '郵遞區號
                        Dim strCX19 As String = Trim(.Range(sI & Y).Value & "").Replace("'", "")   '收件地址
                        ' Line breaks and tabs are removed, so a multi-line address cell becomes
                        ' one line.
                        strCX19 = Replace(Replace(strCX19, vbCrLf, ""), vbTab, "")

                        '收件人空白時同訂購人
                        If strCX11.Trim = "" And strCX12.Trim = "" Then
                            ' The copy happens only when the recipient name and recipient mobile
                            ' are both blank. If just one of them is blank, the recipient keeps
                            ' what was typed.
                            strCX11 = strCX08
                            strCX12 = strCX09
                        End If

                        ' Phone cleanup runs after the recipient copy, so a copied mobile is
                        ' cleaned too. It also runs before the merge filter, so matching compares
                        ' cleaned numbers.
                        pub_處理手機號碼(strCX09)
                        pub_處理電話號碼(strCX10)
                        pub_處理手機空白(strCX10, strCX09)
                        pub_處理手機號碼(strCX12)
                        pub_處理電話號碼(strCX13)
                        pub_處理手機空白(strCX13, strCX12)

                        If IsDate(strCX06) Then
                            ' Dates are normalised to yyyy/MM/dd with the invariant culture. This
                            ' lets one date typed in different forms compare equal in the merge
                            ' filter when ComboC122 is A.
                            strCX06 = Convert.ToDateTime(strCX06).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                        Else
                            strErrRow &= "訂購日期請輸入正確日期格式!!" & ChrW(12288)
                        End If

                        ' Because the recipient may have been filled from the buyer above, this
                        ' fails only when the buyer and recipient names are both blank.
                        If strCX08.Trim = "" And strCX11.Trim = "" Then
                            strErrRow &= "請至少輸入收件人" & ChrW(12288)
                        End If

                        '檢查服務員是否有效。
                        Dim strOP1 As String = ""
                        If Trim(.Range(sJ & Y).Value & "").Replace("'", "") <> "" Then
                            ' The cell value may match TBA007 on C02, A01 or C03. The A01 of the
                            ' first matching row becomes the staff value.
                            sqlstr = "select top 1 A01 from TBA007 where C02 =@A01 or A01 =@A01 or C03 =@A01"

                            strOP1 = Fun_GetData(AdoConn1, sqlstr, {Trim(.Range(sJ & Y).Value & "")})
                            If strOP1 = "" Then
                                strErrRow &= "系統內並無建立該服務員: " & Trim(.Range(sJ & Y).Value & "") & "!!" & ChrW(12288)
                            End If
                        End If
                        ' A blank or unmatched staff cell falls back to the ComboEmp selection. An
                        ' unmatched name still adds its message, but a blank cell skips the check
                        ' entirely.
                        If strOP1.Trim = "" Then strOP1 = ComboEmp.SelectedValue & ""

                        ' NT$ and apostrophes are stripped before numeric conversion. Note the
                        ' variable order: strJ2 (discount) reads column M and strJ3 (shipping)
                        ' reads column L.
                        Dim strJ1 As String = Trim(.Range(sK & Y).Value & "").Replace("'", "").Replace("NT$", "")      '訂金
                        Dim strJ2 As String = Trim(.Range(sM & Y).Value & "").Replace("'", "").Replace("NT$", "")      '折扣
                        Dim strJ3 As String = Trim(.Range(sL & Y).Value & "").Replace("'", "").Replace("NT$", "")      '運費
                        ' Only values that CDBL_X returns below zero are rejected, so zero passes.
                        If CDBL_X(strJ1) < 0 Then
                            strErrRow &= "訂金必須大於 0" & ChrW(12288)
                        End If
                        If CDBL_X(strJ3) < 0 Then
                            strErrRow &= "運費必須大於 0" & ChrW(12288)
                        End If

                        '商品、服務(一列至少一項)
                        Dim strK1 As String = Trim(.Range(sO & Y).Value & "").Replace("'", "")     '商品代碼
                        Dim strK5 As String = Trim(.Range(sP & Y).Value & "").Replace("'", "")     '商品數量
                        Dim strK6 As String = Trim(.Range(sQ & Y).Value & "").Replace("'", "").Replace("NT$", "")      '商品單價
                        Dim strS1 As String = Trim(.Range(sR & Y).Value & "").Replace("'", "")     '服務代碼
                        Dim strS2 As String = Trim(.Range(sS & Y).Value & "").Replace("'", "").Replace("NT$", "")      '服務單價
                        Dim strS3 As String = Trim(.Range(sT & Y).Value & "").Replace("'", "")     '服務數量
                        If strK1 = "" And strS1 = "" Then
                            strErrRow &= "訂購商品或訂購服務 請至少輸入一項!!" & ChrW(12288)
                        End If
                        If strK1 <> "" Then
                            ' A blank product quantity defaults to 1 before validation. The unit
                            ' price gets no default.
                            If strK5 = "" Then strK5 = "1"
                            If Not IsNumeric_X(strK5) Then
                                strErrRow &= "商品數量 請輸入數值，勿輸入全形字體。" & ChrW(12288)
                            End If
                            If Not IsNumeric_X(strK6) Then
                                strErrRow &= "商品單價 請輸入數值，勿輸入全形字體。" & ChrW(12288)
                            End If
                        End If
                        If strS1 <> "" Then
                            If Not IsNumeric_X(strS2) Then
                                strErrRow &= "服務單價 請輸入數值，勿輸入全形字體。" & ChrW(12288)
                            End If
                            If Not IsNumeric_X(strS3) Then
                                strErrRow &= "服務數量 請輸入數值，勿輸入全形字體。" & ChrW(12288)
                            ElseIf strS3 = "0" Then
                                strErrRow &= "服務數量 不得為0" & ChrW(12288)
                            End If
                        End If

                        '預計出貨日
                        Dim strJU As String = Trim(.Range(sZ & Y).Value & "").Replace("'", "")
                        ' The ship date is optional. When it is present, it is normalised the same
                        ' way as the order date.
                        If strJU <> "" Then
                            If IsDate(strJU) Then
                                strJU = Convert.ToDateTime(strJU).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                            Else
                                strErrRow &= "預計出貨日請輸入正確日期格式!!" & ChrW(12288)
                            End If
                        End If

                        ' Raising jumps to the Catch below, which copies Err.Description back into
                        ' strErrRow. Validation errors and unexpected exceptions therefore share
                        ' one reporting path, and the row adds nothing to dtO, dtP or dtS.
                        If strErrRow.Trim <> "" Then
                            Err.Description = strErrRow
                            Err.Raise(1)
                        End If

                        '同訂購人、收件人、電話(C122=A 時再加訂購日期)合併成一張訂單
                        Dim TG销售FN As String = ""
                        ' Order numbers are counters. The first valid row gets 1. A later row
                        ' whose buyer, recipient and phone fields match an existing order (plus
                        ' the date when ComboC122 is A) reuses that order's 編號; otherwise
                        ' strSerialNo goes up by one. Example: rows for buyer X, buyer Y, buyer X
                        ' get 編號 1, 2, 1.
                        If dtO.Rows.Count = 0 Then
                            strSerialNo = 1
                        Else
                            Dim strRowFilter As String = "訂購人='" + strCX08 + "' and 訂購人行動電話='" + strCX09 + "' and 收件人行動電話='" + strCX12 + "' and 收件人電話='" + strCX13 + "' and 收件人='" + strCX11 + "' and 訂購人電話='" + strCX10 + "'"
                            If ComboC122.SelectedValue = "A" Then
                                strRowFilter += " and 訂購日期='" + strCX06 + "'"
                            End If
                            dtO.DefaultView.RowFilter = strRowFilter
                            If dtO.DefaultView.Count = 0 Then
                                strSerialNo = strSerialNo + 1
                            Else
                                TG销售FN = dtO.DefaultView(0)("編號").ToString
                            End If
                            ' The filter is cleared so that later reads of dtO.DefaultView see
                            ' every order.
                            dtO.DefaultView.RowFilter = ""
                        End If

                        ' Header fields come only from the row that creates the order. A row
                        ' merged into an existing order contributes only its product or service;
                        ' its shipping, deposit, discount, notes and payment cells are not used.
                        If TG销售FN = "" Then
                            TG销售FN = strSerialNo.ToString

                            Dim strGet物流商 As String = "", strGet物流方式 As String = "", strGet物流名稱 As String = "", strGet物流方式P As String = ""
                            Dim strGet顧客付款方式 As String = "", strGet顧客付款方式名稱 As String = ""
                            Dim strGet貨運關鍵字 As String = Trim(.Range(sU & Y).Value & "").Replace("'", "")
                            Dim strGet付款方式 As String = Trim(.Range(sX & Y).Value & "").Replace("'", "")
                            If strGet貨運關鍵字 <> "" Then
                                ' When the shipping keyword or payment cell is blank, its lookup
                                ' is skipped and the logistics or payment fields stay blank. msg
                                ' is not examined here.
                                fun_物流方式處理(myInfileFlag, strGet貨運關鍵字, strGet物流商, strGet物流方式, strGet物流名稱, strGet物流方式P, msg)
                            End If
                            If strGet付款方式 <> "" Then
                                fun_付款方式處理(myInfileFlag, strGet付款方式, strGet顧客付款方式, strGet顧客付款方式名稱, msg)
                            End If

                            Dim DRR As DataRow = dtO.NewRow
                            ' New orders start checked, with DL set to V.
                            DRR("DL") = "V"
                            DRR("編號") = TG销售FN
                            DRR("明細") = ""
                            DRR("訂購日期") = strCX06
                            DRR("訂購人") = strCX08
                            DRR("訂購人行動電話") = strCX09
                            DRR("訂購人電話") = strCX10
                            DRR("收件人") = strCX11
                            DRR("收件人行動電話") = strCX12
                            DRR("收件人電話") = strCX13
                            DRR("郵遞區號") = strCX14
                            DRR("收件地址") = strCX19
                            DRR("服務員") = strOP1
                            DRR("訂金") = CDBL_X(strJ1)
                            DRR("運費") = CDBL_X(strJ3)
                            ' Example: a discount of 50 in column M is stored as -50.
                            DRR("折扣") = CDBL_X(strJ2) * -1     '做反向成減項
                            DRR("訂單備註") = Trim(.Range(sN & Y).Value & "").Replace("'", "")
                            DRR("物流商") = strGet物流商
                            DRR("物流方式") = strGet物流方式
                            DRR("物流名稱") = strGet物流名稱
                            DRR("統一編號") = Trim(.Range(sV & Y).Value & "").Replace("'", "")
                            DRR("發票抬頭") = Trim(.Range(sW & Y).Value & "").Replace("'", "")
                            DRR("顧客付款方式") = strGet顧客付款方式
                            DRR("顧客付款方式名稱") = strGet顧客付款方式名稱
                            DRR("收件人EMail") = Trim(.Range(sY & Y).Value & "").Replace("'", "")
                            DRR("預計出貨日") = strJU
                            DRR("顧客備註") = ""
                            dtO.Rows.Add(DRR)
                        End If

                        ' Despite its name, this call adds the product to dtP, not to mydt2.
                        If strK1 <> "" Then mydt2Add_正常(TG销售FN, strK1, strK5, strK6)
                        If strS1 <> "" Then
                            Dim drS As DataRow = dtS.NewRow
                            drS("編號") = TG销售FN
                            ' 序號 counts the services this order already has in dtS, plus one. The
                            ' services of order 1 are therefore numbered 1, 2, 3 in sheet order.
                            drS("序號") = dtS.Select("編號='" & TG销售FN & "'").Length + 1
                            drS("服務代碼") = strS1
                            drS("服務數量") = DEC_X(strS3)
                            drS("服務單價") = DEC_X(strS2)
                            dtS.Rows.Add(drS)
                        End If

                        ' A row is counted as right only after every add above succeeded. An
                        ' exception in the lookups is counted as an error instead.
                        intRight += 1
                        showmsg1(3)
                    Catch ex As Exception
                        ' Err.Description holds either the joined validation messages or the text
                        ' of an unexpected exception.
                        strErrRow = Err.Description
                        intErr = intErr + 1
                        showmsg1(2)
                    End Try

                    If strErrRow.Trim <> "" Then
                        ' The header cell of the result column is written only when a row produces
                        ' output.
                        .Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                        .Range(MaxColMsgErr & Y).Value = fw(strErrRow) & "【" & FormatDay(Now, "HH:mm") & "】"
                        ' The whole row, from column A to the result column, is shaded so failed
                        ' rows stand out in the workbook.
                        .Range("A" & Y & ":" & MaxColMsgErr & Y).Interior.Color = RGB(200, 160, 35)
                        List2.Items.Add(fw("Excel行號 " & Y & "：" & strErrRow) & "【" & FormatDay(Now, "HH:mm") & "】")
                        List2.Refresh()
                    ElseIf CheckOPEN.Checked = True Then
                        .Range(MaxColMsgErr & 1).Value = fw("檢查結果")
                        .Range(MaxColMsgErr & Y).Value = "OK"
                        .Range("A" & Y & ":" & MaxColMsgErr & Y).Interior.ColorIndex = -4142
                    End If

                    showmsg1(1)
                    Y = Y + 1
                    ' Calling DoEvents every tenth row keeps the form responsive and lets the
                    ' counters repaint on long sheets.
                    If Y Mod 10 = 0 Then Application.DoEvents()
                End While
                END1 = True
            End With
        Catch ex As Exception
            ' Errors outside the per-row Try, such as a failure while reading column A, end the
            ' loop with END1 still False.
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    ''' <summary>
    ''' 加一筆商品明細到 dtP：商品代碼先依 C248、C249 符號取出，再到 TBA011 比對名稱及是否為組合品。
    ''' </summary>
    Private Sub mydt2Add_正常(ByVal str編號 As String, ByVal str商品代碼 As String, ByVal str數量 As String, ByVal str單價 As String)
        Dim dt As New DataTable
        Dim drP As DataRow = dtP.NewRow

        ' This runs before any field is filled, so 商品代碼, 平台名稱 and the TBA011 lookup all use the
        ' code as it stands after this step.
        Fun_Appdef.fun_代碼加工_符號_蝦皮API(myInfileFlag, str商品代碼)

        drP("DLp") = "X"
        drP("編號") = str編號
        ' Numbering is per order: it counts the product rows this order already has in dtP, so the
        ' third product of order 2 gets 3.
        drP("序號") = dtP.Select("編號='" & str編號 & "'").Length + 1
        drP("商品代碼") = str商品代碼
        drP("商品數量") = DEC_X(str數量)
        drP("商品單價") = DEC_X(str單價)
        ' 平台名稱 keeps the code that was read. 商品代碼 may be replaced below by TBA011's A01.
        drP("平台名稱") = str商品代碼

        ' The lookup must succeed and return a row. Otherwise the row is still added, with 比對 set
        ' to 失敗, so CheckDetailData flags the order.
        If Fun_GetData(AdoConn1, "select A01,C01,C51 from TBA011 where A01=@A01", dt, False, {Trim(str商品代碼)}) AndAlso dt.Rows.Count > 0 Then
            drP("商品代碼") = dt.Rows(0)("A01") & ""
            drP("商品名稱") = dt.Rows(0)("C01") & ""
            drP("比對") = fw("比對成功")
            ' A non-blank C51 on the item marks it as a bundle.
            If Trim(dt.Rows(0)("C51") & "") <> String.Empty Then
                drP("組合商品") = fw("組合品")
            Else
                drP("組合商品") = String.Empty
            End If
        Else
            drP("商品名稱") = ""
            drP("組合商品") = ""
            drP("比對") = "失敗"
        End If
        dtP.Rows.Add(drP)
    End Sub

    ''' <summary>
    ''' 顯示 gvOrder 的訂單及第一張訂單的明細。
    ''' </summary>
    Private Sub ShowgvO()
        clsrow()
        gvOrder.DataSource = dtO
        gvOrder.Refresh()
        chggrid(gvOrder)
        If dtO.Rows.Count > 0 Then
            ' Only the first order's details are shown here. Other orders' details appear when
            ' ShowgvP is called with their 編號.
            ShowgvP(dtO.Rows(0)("編號").ToString)
            chggrid(gvP)
        End If
        lKC705C1.Visible = True
        LinkLabel4.Visible = True
        LinkLabel1.Visible = True
        gvOrder.RowHeadersWidth = 45

        Dim o1 As Double = 0, p1 As Double = 0, s1 As Double = 0
        ' The three totals come back from suball and are then shown in the labels.
        suball(o1, p1, s1)
        Labelorder.Text = o1
        Labelpro.Text = p1
        Labelmoney.Text = s1
    End Sub

    ''' <summary>
    ''' 檢查每張訂單的明細：有商品代碼比對失敗(或沒有商品也沒有服務)的訂單，明細欄標 str明細缺 並以紅字顯示，全部比對成功則清除。
    ''' </summary>
    Private Sub CheckDetailData()
        For Each dr As DataRow In dtO.Rows
            Dim bol缺 As Boolean = False
            ' The filter quotes 編號 in single quotes. The counter-based order numbers from checkExl
            ' contain none.
            Dim drs() As DataRow = dtP.Select("編號='" & dr("編號") & "'")
            ' An order with neither product rows nor service rows is flagged.
            If drs.Length = 0 AndAlso dtS.Select("編號='" & dr("編號") & "'").Length = 0 Then bol缺 = True
            For Each drp As DataRow In drs
                ' Any product row with a blank code, or with a 比對 value other than the success
                ' text, flags the whole order.
                If Trim(drp("商品代碼")) = "" OrElse drp("比對") & "" <> fw("比對成功") Then bol缺 = True
            Next
            dr("明細") = IIf(bol缺, str明細缺, "")
        Next
        For i As Integer = 0 To gvOrder.Rows.Count - 1
            ' Grid rows are matched through DataBoundItem rather than by index, so colouring stays
            ' correct even if the grid is sorted differently from dtO.
            Dim drv As DataRowView = TryCast(gvOrder.Rows(i).DataBoundItem, DataRowView)
            If drv Is Nothing Then Continue For
            If drv("明細") & "" = str明細缺 Then
                gvOrder.Rows(i).DefaultCellStyle.ForeColor = Color.Red
                gvOrder.Rows(i).DefaultCellStyle.SelectionForeColor = Color.Red
            Else
                ' Rows that are not flagged are reset explicitly; otherwise a row flagged by an
                ' earlier check would keep its red style.
                gvOrder.Rows(i).DefaultCellStyle.ForeColor = Fun_Days.GridUnSelectColor
                gvOrder.Rows(i).DefaultCellStyle.SelectionForeColor = Fun_Days.GridUnSelectColor
            End If
        Next
    End Sub

End Class
