Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 確定匯入：預覽的訂單存成訂單或報價單(frmCOITooLs2 選 A 全部/V 勾選 轉訂單，AA/VV 轉報價單)。
    ''' 先檢查全部資料，再一張一張存檔，每張單據各自一個交易。
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' errMsg is reused: it first holds the confirmation prompt, then receives any failure text
        ' from the save helpers before that text is raised.
        Dim errMsg$ = ""
        ' One line is appended per committed document. The outer Catch shows these lines so the
        ' user knows which documents were saved before the failure.
        Dim strExc As New System.Text.StringBuilder
        Dim sWhere$ = ""
        Dim wkA$ = ""
        ' Set per preview row. It is True when that row should be saved in the current mode.
        Dim Call_is0803400 As Boolean = True

        ' frmCOITooLs2.gHelp replaces this value with the user's choice. The first letter picks
        ' the scope: A means every row and V means only ticked rows. The doubled forms AA and VV
        ' save quotations instead of orders.
        Dim wk訂單單號 = "A"

        ' The filter is cleared first, so Rows.Count and later DefaultView counts start from the
        ' whole preview and not from a leftover filter.
        If dtO.DefaultView.RowFilter <> "" Then dtO.DefaultView.RowFilter = ""

        If dtO.Rows.Count = 0 Then
            MsgBox_fw("預覽區無任何資料可匯入", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        gvP.EndEdit()
        gvOrder.EndEdit()
        ' CheckDetailData is expected to mark rows whose products could not be matched by setting
        ' 明細 to str明細缺. The filters below rely on that mark.
        CheckDetailData(0, True)
        dtO.DefaultView.RowFilter = ""

        Dim sWhereCol$ = ""
        Dim sWhereColG1Image$ = ""
        Dim sWhereColC01$ = ""

        Dim frmT As New frmCOITooLs2
        frmT.Owner = Me
        '取消(C)時不匯入
        If frmT.gHelp(wk訂單單號, Me.Left, Me.Top, sWhereCol, sWhereColG1Image, sWhereColC01) = False OrElse wk訂單單號.Trim = "C" Then
            Call ShowgvO()
            Exit Sub
        End If

        '檢查明細
        dtO.DefaultView.RowFilter = ""
        ' In A mode any unmatched row blocks the import. In V mode only ticked unmatched rows do,
        ' so untouched rows can stay unresolved.
        If wk訂單單號.Trim.Substring(0, 1) = "A" Then
            dtO.DefaultView.RowFilter = "明細='" + str明細缺 + "'"
        Else
            dtO.DefaultView.RowFilter = "明細='" + str明細缺 + "' and DL='V'"
        End If
        If dtO.DefaultView.Count > 0 Then
            dtO.DefaultView.RowFilter = ""
            Call ShowgvO()
            MsgBox_fw("匯入的資料中，有商品對應不到EzTooL內的商品(紅色資料列)" & vbCrLf2 & "請更正您EXCEL中的商品資料，或是在明細欄的【商品名稱】點2下，將正確的商品填入。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        dtO.DefaultView.RowFilter = ""

        Dim cnt$ = "0"
        ' cnt is the number of documents about to be created. For example, with 5 preview rows of
        ' which 2 are ticked, A gives "5" and V gives "2".
        If wk訂單單號.Trim.Substring(0, 1) = "A" Then  '轉檔程序
            cnt = CStr(dtO.DefaultView.Count)
        Else
            dtO.DefaultView.RowFilter = "DL='V'"
            cnt = CStr(dtO.DefaultView.Count)
            dtO.DefaultView.RowFilter = ""
        End If

        If CDBL_X(cnt) = 0 Then
            Call ShowgvO()
            MsgBox_fw("請勾選資料，供轉入。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        If wk訂單單號.Trim = "AA" Or wk訂單單號.Trim = "VV" Then
            errMsg = String.Format("本次即將匯入【報價單】{0} 筆" & vbCrLf2 & "是否確認匯入?", cnt)
        Else
            errMsg = String.Format("本次即將匯入【訂單】{0} 筆 " & vbCrLf2 & "是否確認匯入?", cnt)
        End If
        If MsgBox_fw(fw(errMsg), MsgBoxStyle.YesNo, PuMsgHand) = MsgBoxResult.No Then
            Call ShowgvO()
            Exit Sub
        End If

        '檢查商品是否都存在
        Dim lst商品代碼 As New List(Of Object)
        Dim sql As String
        For Each drO As DataRow In dtO.Rows
            ' Product codes are gathered from the detail table dtP for every order selected in
            ' this mode. A code is added once per detail line, so repeated codes appear more than
            ' once in the IN list.
            If wk訂單單號.Trim.Substring(0, 1) = "A" OrElse Trim(drO("DL") & "") = "V" Then
                For Each drP As DataRow In dtP.Select("編號=" & SqlInsert(drO("編號") & "", False))
                    lst商品代碼.Add(Trim(drP("商品代碼") & ""))
                Next
            End If
        Next
        If lst商品代碼.Count = 0 Then
            MsgBox_fw("無任何明細，可供轉檔!!", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Dim dt As New DataTable
        Dim sqlErrMsg As String = ""
        ' SqlPar is given the count of collected codes, and the codes themselves are passed as the
        ' parameter array, so each code appears in the query as a parameter and is not pasted into
        ' the SQL text.
        sql = " select A01,C51 from TBA011 where A01 in(" & SqlPar(lst商品代碼.Count) & ")"
        dt = AdoConn1.GetDataTable(AdoConn1, sql, sqlErrMsg, lst商品代碼.ToArray)
        If sqlErrMsg.Trim <> "" Then
            MsgBox_fw(sqlErrMsg, MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' All checks finish before anything is saved. The first missing code, or the first combo
        ' product (C51 not blank) found during a quotation run, stops the whole import with
        ' nothing written.
        For Each drO As DataRow In dtO.Rows
            If wk訂單單號.Trim.Substring(0, 1) = "A" OrElse Trim(drO("DL") & "") = "V" Then
                For Each drP As DataRow In dtP.Select("編號=" & SqlInsert(drO("編號") & "", False))
                    Dim drItem() As DataRow = dt.Select("A01=" & SqlInsert(drP("商品代碼") & "", False))
                    If drItem.Length = 0 Then
                        MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & drP("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                        Exit Sub
                    End If
                    '組合品不能轉報價單
                    If (wk訂單單號.Trim = "AA" Or wk訂單單號.Trim = "VV") And Trim(drItem(0)("C51") & "") <> "" Then
                        MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & drP("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                        Exit Sub
                    End If
                Next
            End If
        Next

        '一律代入某一顧客：勾選的訂單換成該顧客
        If ComboCUS.SelectedValue = "C" Then
            If TxtC.Text.Trim <> "" Then
                For idata As Integer = 0 To dtO.Rows.Count - 1
                    If Trim(dtO.Rows(idata).Item(dtOColDL) & "") = "V" Then
                        dtO.Rows(idata).Item(dtOCol訂購人) = LabC.Text
                        dtO.Rows(idata).Item(dt0Col訂購人行動電話) = cell_1
                        dtO.Rows(idata).Item(dt0Col訂購人電話) = cell_2
                        dtO.Rows(idata).Item(dt0ColEZ顧客編號) = TxtC.Text.Trim
                    End If
                Next
            Else
                MsgBox_fw("選擇顧客資料代入某一顧客者，請在右方上選擇顧客", MsgBoxStyle.OkOnly, "")
                Exit Sub
            End If
        End If

        myDataFlag = 1
        ' myDataFlag is set to 1 just above, so wkA is always "A" here. Both values go to OrderIn
        ' and QuotationIn.
        If myDataFlag = 1 Then wkA = "A"
        btnAdd.Enabled = False
        TL1.Visible = True
        Application.DoEvents()

        PanLoad.Visible = True
        ' There is one step per preview row plus one extra. For example, 5 rows give a Maximum of
        ' 6 and the label starts at "0/5".
        ProgressBar1.Maximum = dtO.Rows.Count + 1
        ProgressBar1.Value = 0
        LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
        Application.DoEvents()

        Try
            sub_FormLoadMose(True)
            ' The form's text boxes act as the document header that OrderIn and QuotationIn read.
            ' They are emptied before the first row is loaded into them.
            CLSTXT(Panel1, "TextBox")

            '商品是否為贈品(C59)
            Dim dtx As New DataTable
            Dim msgerr$ = ""
            ' This runs inside the Try, so a query error goes to the outer Catch before any
            ' document is written.
            sql = " select A01,C59 as free from TBA011 where A01 in(" & SqlPar(lst商品代碼.Count) & ")"
            dtx = AdoConn1.GetDataTable(AdoConn1, sql, msgerr, lst商品代碼.ToArray)
            If msgerr.Trim <> "" Then
                Err.Description = msgerr
                Err.Raise(1)
            End If

            ' Each selected row is copied into the form's header boxes and into the detail tables
            ' mydt3 and mydt2, totalled, and saved in its own transaction. The boxes are then
            ' cleared for the next row.
            For idata As Integer = 0 To dtO.Rows.Count - 1
                '檢查那一筆要匯入
                If wk訂單單號.Trim.Substring(0, 1) = "V" Then
                    Call_is0803400 = (Trim(dtO.Rows.Item(idata).Item("DL") & "") = "V")
                Else
                    Call_is0803400 = True
                End If

                If Call_is0803400 = True Then
                    TL1.Text = fw("處理中...") & (idata + 1).ToString
                    ' The screen repaints only on every tenth row index, to limit the cost of
                    ' DoEvents.
                    If idata Mod 10 = 0 Then Application.DoEvents()

                    Dim drO As DataRow = dtO.Rows(idata)
                    Dim achk As Boolean = False
                    Dim cusadd As String = Trim(drO("收件地址") & "")
                    If cusadd.Trim <> "" Then
                        ' achk becomes True when the last character of the recipient address
                        ' equals fw("店"). An empty address skips this test, which also keeps
                        ' Substring from running on a zero-length string.
                        If cusadd.Substring(cusadd.Length - 1, 1) = fw("店") Then achk = True
                    End If

                    TxtA01.Text = ""
                    TxtC01.Text = drO("訂購日期").ToString.Trim
                    TxtC02.Text = drO("時間").ToString.Trim
                    TxtC03.Text = drO("訂單備註").ToString.Trim
                    TxtC04.Text = drO("EZ顧客編號").ToString.Trim
                    ComboC05.SelectedValue = drO("服務員").ToString.Trim
                    TxtC35.Text = drO("折扣").ToString.Trim
                    TxtC36.Text = drO("運費").ToString.Trim
                    TxtC37.Text = drO("收件人").ToString.Trim
                    TxtC38.Text = drO("郵遞區號").ToString.Trim
                    TxtC39.Text = drO("收件地址").ToString.Trim
                    '超商取貨：門市地址放在訂單備註
                    If cusadd.Contains("門市") Or achk Then
                        ' For these platforms, a convenience-store pickup keeps the store's
                        ' postcode and address in the order remark, and the delivery postcode and
                        ' address boxes are left blank.
                        Select Case myInfileFlag
                            Case "ruten", "shopee", "shopee_", "myacg"
                                TxtC03.Text = drO("訂單備註").ToString.Trim & drO("郵遞區號").ToString.Trim & drO("收件地址").ToString.Trim
                                TxtC38.Text = ""
                                TxtC39.Text = ""
                        End Select
                    End If
                    TxtC40.Text = drO("收件人行動電話").ToString.Trim
                    TxtC41.Text = drO("收件人電話").ToString.Trim
                    txtC46.Text = drO("訂金").ToString.Trim
                    TxtC49.Text = drO("訂購人").ToString.Trim
                    TxtC50.Text = drO("訂購人行動電話").ToString.Trim
                    TxtC51.Text = drO("訂購人電話").ToString.Trim
                    TxtC59.Text = drO("物流商").ToString.Trim
                    TxtC60.Text = drO("貨運單號").ToString.Trim
                    TxtC62.Text = drO("物流方式").ToString.Trim
                    TxtC55.Text = drO("統一編號").ToString.Trim
                    TxtC56.Text = drO("發票抬頭").ToString.Trim
                    LabelC46.Text = drO("顧客付款方式").ToString.Trim
                    txtC42.Text = drO("收件人EMail").ToString.Trim
                    txtC70.Text = drO("預計出貨日").ToString.Trim
                    txtPS.Text = drO("txtPS").ToString.Trim
                    txtPS1.Text = drO("txtPS1").ToString.Trim
                    txtC72.Text = drO("物流備註1").ToString.Trim
                    txtC73.Text = drO("物流備註2").ToString.Trim
                    TxtC86.Text = drO("ChackFlag").ToString.Trim
                    TxtC87.Text = drO("系統備註").ToString.Trim
                    TxtC89.Text = drO("平台單號").ToString.Trim

                    '取得運費
                    Dim sql2 As String
                    Dim ctemp2 As String
                    sql2 = "select a.C02 from TBA104 a "
                    sql2 = sql2 & " where a.A01=@A01 and a.A02=@A02"
                    ' The shipping charge is looked up by carrier (TxtC59) and shipping method
                    ' (TxtC62). When no value comes back, TxtC77 is set to "0".
                    ctemp2 = Fun_Days.Fun_GetData(AdoConn1, sql2, New Object() {Trim(TxtC59.Text), Trim(TxtC62.Text)})
                    TxtC77.Text = IIf(ctemp2 = "", "0", ctemp2)

                    '取得商品
                    mydt3.Clear()
                    For Each drP As DataRow In dtP.Select("編號=" & SqlInsert(drO("編號").ToString.Trim, False))
                        ' The line amount is quantity times unit price, rounded by RoundS to
                        ' intRound places. For example, 3 × 12.5 gives 37.5.
                        Dim C04 As Double = RoundS(CDBL_X(drP("商品數量")) * CDBL_X(drP("商品單價")), intRound)
                        Dim drx As DataRow = mydt3.NewRow
                        drx.Item("G2D") = "DL"
                        drx.Item("G2Image") = Nothing
                        drx.Item("C01") = drP("商品代碼").ToString.Trim
                        drx.Item("C01Name") = drP("商品名稱").ToString.Trim
                        drx.Item("C02") = drP("商品數量").ToString.Trim
                        drx.Item("C03") = drP("商品單價").ToString.Trim
                        drx.Item("C04") = C04
                        drx.Item("C06") = 100
                        drx.Item("C05") = drO("服務員").ToString.Trim
                        drx.Item("C13") = ctime4(CDbl(drP("序號").ToString.Trim))
                        drx.Item("C14") = 0
                        drx.Item("C15") = 0
                        drx.Item("C16") = 0
                        drx.Item("A03") = 0
                        drx.Item("staffp") = 0
                        drx.Item("inv") = 0
                        drx.Item("ord") = 0
                        drx.Item("pur") = 0
                        drx.Item("DefAmt") = 0
                        drx.Item("C22") = drP("EZ平台商品對應碼").ToString.Trim
                        drx.Item("C24") = 0
                        drx.Item("C25") = 0
                        Dim drFree() As DataRow = dtx.Select("A01=" & SqlInsert(drP("商品代碼").ToString.Trim, False))
                        ' The value comes from the C59 column queried into dtx. Codes not found
                        ' there get an empty string.
                        drx.Item("free") = IIf(drFree.Length > 0, drFree(0)("free") & "", "")
                        '組合品(C51 有值)由組合明細存檔
                        Dim drGR() As DataRow = dt.Select("A01=" & SqlInsert(drP("商品代碼").ToString.Trim, False) & " and C51<>''")
                        If drGR.Length > 0 Then
                            drx.Item("C17") = fw("組合品")
                            drx.Item("C17List") = ""
                        End If
                        mydt3.Rows.Add(drx)
                    Next

                    '服務
                    mydt2.Clear()
                    For Each drS As DataRow In dtS.Select("編號=" & SqlInsert(drO("編號").ToString.Trim, False))
                        Dim drx As DataRow = mydt2.NewRow
                        drx.Item("G1D") = "DL"
                        drx.Item("C01") = drS("服務代碼").ToString.Trim
                        drx.Item("C01Name") = drS("服務名稱").ToString.Trim
                        drx.Item("C02") = drS("服務單價").ToString.Trim
                        ' The service amount is quantity times unit price, rounded the same way as
                        ' product lines. The quantity itself is stored separately in C22.
                        drx.Item("C03") = RoundS(CDBL_X(drS("服務數量")) * CDBL_X(drS("服務單價")), intRound)
                        drx.Item("C07") = 100
                        drx.Item("C04") = drO("服務員").ToString.Trim
                        drx.Item("C20") = ctime4(CDbl(drS("序號").ToString.Trim))
                        drx.Item("C21") = 0
                        drx.Item("C22") = drS("服務數量").ToString.Trim
                        drx.Item("C23") = 0
                        drx.Item("A03") = 0
                        drx.Item("DefAmt") = 0
                        mydt2.Rows.Add(drx)
                    Next

                    '要先計算才能送單
                    SamMoney(True, True, True)

                    Dim strVal$ = ""
                    Dim strQuotationNo$ = ""
                    Try
                        ' Each document opens its own transaction on AdoConn1.Cn. The header,
                        ' detail lines and customer record commit or roll back together.
                        AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction

                        If wk訂單單號.Trim = "AA" Or wk訂單單號.Trim = "VV" Then
                            If QuotationIn(Me, errMsg, AdoConn1, myDataFlag, sWhere, wkA, strQuotationNo) = True Then
                                TxtA01.Text = strQuotationNo
                            Else
                                Err.Description = errMsg
                                Err.Raise(1)
                            End If
                            ' A call that reports success but returns no document number is still
                            ' treated as a failure and rolled back.
                            If TxtA01.Text.Trim = "" Then
                                Err.Description = "資料異常，請重新開啟頁面。"
                                Err.Raise(1)
                            End If
                            If QuotationIn_DtillUpdate(Me, errMsg, AdoConn1, mydt2, mydt3, mydt4) = False Then
                                Err.Description = errMsg
                                Err.Raise(1)
                            End If
                        Else
                            If OrderIn(Me, errMsg, AdoConn1, myDataFlag, sWhere, wkA, strQuotationNo) = True Then
                                TxtA01.Text = strQuotationNo
                            Else
                                Err.Description = errMsg
                                Err.Raise(1)
                            End If
                            If TxtA01.Text.Trim = "" Then
                                Err.Description = "資料異常，請重新開啟頁面。"
                                Err.Raise(1)
                            End If
                            If OrderIn_DtillUpdate(Me, errMsg, AdoConn1, mydt2, mydt3, mydt4) = False Then
                                Err.Description = errMsg
                                Err.Raise(1)
                            End If
                        End If

                        '顧客資料(pcstore 不建顧客)
                        Select Case myInfileFlag
                            Case "pcstore"
                            Case Else
                                ' choose_auto is False only when ComboCUS is "A"; every other
                                ' choice passes True to AddCuID.
                                Dim choose_auto As Boolean = (ComboCUS.SelectedValue <> "A")
                                If AddCuID(myInfileFlag, Me, errMsg, AdoConn1, choose_auto, get顧客平台關鍵字(myInfileFlag), Fun_Days.Trim(drO("平台顧客帳號")), Fun_Days.Trim(drO("手機載具"))) = False Then
                                    Err.Description = errMsg
                                    Err.Raise(1)
                                End If
                        End Select

                        ' The commit is reached only after the header, the details and, for
                        ' non-pcstore platforms, the customer step have all succeeded. Only after
                        ' the commit is the document added to strExc.
                        AdoConn1.objCmd.Transaction.Commit()

                        strVal = String.Format("日期:{0}", TxtC01.Text)
                        If Trim(TxtC89.Text) <> "" Then strVal = strVal & String.Format(",平台單號:{0}", Fun_Days.Trim(TxtC89.Text))
                        If Trim(TxtC49.Text) <> "" Then strVal = strVal & String.Format(",訂購人:{0}", Fun_Days.Trim(TxtC49.Text))
                        If Trim(TxtC50.Text) <> "" Then strVal = strVal & String.Format(",訂購手機:{0}", Fun_Days.Trim(TxtC50.Text))
                        If Trim(TxtC51.Text) <> "" Then strVal = strVal & String.Format(",訂購人電話:{0}", Fun_Days.Trim(TxtC51.Text))
                        ' For example, one entry might read "單號:<no> 日期:<date>,平台單號:<id>", with
                        ' empty phone or name fields left out.
                        strExc.AppendLine("單號:" & strQuotationNo & " " & strVal)
                    Catch ex As Exception
                        '只還原這一張，之前存好的保留
                        AdoConn1.objCmd.Transaction.Rollback()
                        Err.Description = Err.Description
                        Err.Raise(1)
                    End Try

                    ' The header boxes are cleared so the next row's values do not mix with this
                    ' one.
                    CLSTXT(Panel1, "TextBox")
                End If

                ' The counter advances for skipped rows as well, so the bar and label follow the
                ' row index and not the number of saved documents.
                ProgressBar1.Value += 1
                LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
                If ProgressBar1.Value Mod 2 = 0 Then Application.DoEvents()
            Next

            TL1.Visible = False
            TL1.Refresh()

            ' s1 names the document type in the closing messages: 報價單 for AA or VV, 訂單 otherwise.
            Dim s1$ = IIf(wk訂單單號.Trim = "AA" Or wk訂單單號.Trim = "VV", "報價單", "訂單")
            If wk訂單單號.Trim.Substring(0, 1) = "A" Then
                ' In A mode the count reported is every preview row, and the form is then reset
                ' through btnClear_Click.
                MsgBox_fw("匯入成功，共產生" & dtO.Rows.Count.ToString & "張" & s1 & "，您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
                btnClear_Click(btnAgain, System.EventArgs.Empty)
            Else
                ' The ticked count must be taken before sub_DLDtill removes those rows.
                Dim strCounts As String = dtO.Select("DL='V'").Length.ToString
                '已匯入的(勾選)移出預覽
                sub_DLDtill()
                ' If nothing is left after removing the saved rows, the form is reset. Otherwise
                ' the remaining rows are shown again for a later run.
                If dtO.Rows.Count <= 0 Then
                    MsgBox_fw("匯入成功，共產生 " & strCounts & " 張" & s1 & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
                    btnClear_Click(btnAgain, System.EventArgs.Empty)
                Else
                    Call ShowgvO()
                    MsgBox_fw("匯入成功，共產生 " & strCounts & " 張" & s1 & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
                End If
            End If

        Catch ex As Exception
            ' This catches any failure raised before or during the loop. The loop stops at the
            ' first failed document, and documents committed earlier stay saved.
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, PuMsgHand)
            If strExc.Length > 0 Then
                fun_sbTxtopen(fw("以下資料 已成功產生" & IIf(wk訂單單號.Trim = "AA" Or wk訂單單號.Trim = "VV", "報價單", "訂單") & "。!!"), strExc)
            End If
        Finally
            ' Whatever the outcome, the button, status label, mouse state and progress panel are
            ' restored.
            btnAdd.Enabled = True
            TL1.Visible = False
            Call sub_FormLoadMose(False)
            PanLoad.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' 清空容器內指定型別(例 "TextBox")的控制項文字；傳回清空的個數。
    ''' </summary>
    Private Function CLSTXT(ByVal ctlParent As Control, ByVal strType As String) As Integer
        ' n counts only the controls whose text was cleared. btnAdd_Click ignores this return
        ' value.
        Dim n As Integer = 0
        For Each ctl As Control In ctlParent.Controls
            ' The match is on the exact runtime type name. A control of a TextBox subclass, whose
            ' type name differs, is not cleared.
            If ctl.GetType.Name = strType Then
                ctl.Text = ""
                n += 1
            End If
            ' The method recurses into nested containers. For example, a Panel holding a GroupBox
            ' with 2 TextBoxes returns 2 when called on the Panel.
            If ctl.HasChildren Then n += CLSTXT(ctl, strType)
        Next
        Return n
    End Function

    ''' <summary>
    ''' 依存檔明細計算單頭金額：商品小計 TxtC10(mydt3 C04)、服務小計 TxtC11(mydt2 C03)、
    ''' 總計 TxtC15 = 商品 + 服務 + 其他費用(TxtC35) + 運費(TxtC36)、尚需支付 txtC46P = 總計 - 訂金；未稅額、含稅總計同總計(匯入不計稅)。
    ''' </summary>
    Private Sub SamMoney(ByVal le商品 As Boolean, ByVal le服務 As Boolean, ByVal le稅額 As Boolean)
        Dim dbl商品 As Double = 0
        Dim dbl服務 As Double = 0
        ' Passing False reuses the subtotal already in TxtC10 and skips the recount, and likewise
        ' TxtC11 for services.
        If le商品 Then
            For Each dr As DataRow In mydt3.Rows
                ' Lines with a blank product code are skipped, so empty grid rows add nothing.
                If Trim(dr("C01") & "") <> "" Then dbl商品 += CDBL_X(dr("C04"))
            Next
            TxtC10.Text = dbl商品.ToString
        Else
            dbl商品 = CDBL_X(TxtC10.Text)
        End If
        If le服務 Then
            For Each dr As DataRow In mydt2.Rows
                If Trim(dr("C01") & "") <> "" Then dbl服務 += CDBL_X(dr("C03"))
            Next
            TxtC11.Text = dbl服務.ToString
        Else
            dbl服務 = CDBL_X(TxtC11.Text)
        End If
        ' The values are added and then rounded. For example, goods 100, services 50, TxtC35 10
        ' and TxtC36 60 give 220. With a deposit of 20 in txtC46, txtC46P becomes 200.
        Dim dbl總計 As Double = RoundS(dbl商品 + dbl服務 + CDBL_X(TxtC35.Text) + CDBL_X(TxtC36.Text), intRound)
        TxtC15.Text = dbl總計.ToString
        txtC46P.Text = (dbl總計 - CDBL_X(txtC46.Text)).ToString
        ' With le稅額 set, the untaxed amount and the taxed total both equal the total, and the tax
        ' amount is 0.
        If le稅額 Then
            Txttax1.Text = dbl總計.ToString
            Txttax2.Text = "0"
            Txttax3.Text = dbl總計.ToString
        End If
    End Sub

    ''' <summary>
    ''' 刪除已匯入(勾選 DL='V')的訂單及其商品、服務明細。
    ''' </summary>
    Private Sub sub_DLDtill()
        ' Select works on the table and not on the view. Clearing the filter keeps the screen
        ' consistent once rows are removed.
        dtO.DefaultView.RowFilter = ""
        ' Select returns an array, so deleting rows inside these loops does not change the
        ' collection being iterated.
        For Each drO As DataRow In dtO.Select("DL='V'")
            ' The detail rows are removed by matching 編號, so each product and service line leaves
            ' together with its order.
            For Each dr As DataRow In dtP.Select("編號=" & SqlInsert(drO("編號") & "", False))
                dr.Delete()
            Next
            For Each dr As DataRow In dtS.Select("編號=" & SqlInsert(drO("編號") & "", False))
                dr.Delete()
            Next
            drO.Delete()
        Next
        ' AcceptChanges removes the rows marked Deleted. After it, dtO.Rows.Count reflects only
        ' the rows still waiting, which btnAdd_Click checks next.
        dtO.AcceptChanges()
        dtP.AcceptChanges()
        dtS.AcceptChanges()
    End Sub

End Class
