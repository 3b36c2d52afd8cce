Partial Public Class frmCustOrderInput2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 匯入訂單：預覽區勾選(DL='V')的訂單逐張經 Fun_App2.OrderIn、OrderIn_DtillUpdate、AddCuID 存成訂單，
    ''' 每張訂單一個交易。全部檢查通過才開始寫入。
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim errMsg As String = ""
        Dim strExc As New System.Text.StringBuilder
        Dim sWhere As String = ""
        Dim wkA As String = ""
        Dim sql As String = ""

        ' A leftover view filter is removed because the checks below reuse dtO.DefaultView with
        ' their own filters.
        If dtO.DefaultView.RowFilter <> "" Then dtO.DefaultView.RowFilter = ""

        If dtO.Rows.Count = 0 Then
            MsgBox_fw("預覽區無任何資料可匯入", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        ' EndEdit commits any cell still being edited, so CheckDetailData sees the final values.
        ' clsrow then removes the filters on all three tables.
        gvP.EndEdit()
        gvOrder.EndEdit()
        CheckDetailData()
        clsrow()

        '勾選的訂單有對應不到的商品
        dtO.DefaultView.RowFilter = "明細='" & str明細缺 & "' and DL='V'"
        ' One checked order whose 明細 equals str明細缺 blocks the whole import. Unchecked orders with
        ' unmatched products do not block it.
        If dtO.DefaultView.Count > 0 Then
            dtO.DefaultView.RowFilter = ""
            Call ShowgvO()
            MsgBox_fw("匯入的資料中，有商品對應不到EzTooL內的商品(紅色資料列)" & vbCrLf2 & "請更正您EXCEL中的商品資料，或是在明細欄的【商品名稱】點2下，將正確的商品填入。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        ' The number of checked orders is kept as text because it is used both in the confirmation
        ' and in the final success message.
        dtO.DefaultView.RowFilter = "DL='V'"
        Dim cnt As String = CStr(dtO.DefaultView.Count)
        dtO.DefaultView.RowFilter = ""
        If CDBL_X(cnt) = 0 Then
            MsgBox_fw("請勾選資料，供轉入。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        errMsg = String.Format("本次即將匯入【訂單】{0} 筆 " & vbCrLf2 & "是否確認匯入?", cnt)
        If MsgBox_fw(fw(errMsg), MsgBoxStyle.YesNo, PuMsgHand) = MsgBoxResult.No Then
            Exit Sub
        End If
        errMsg = ""

        ' myDataFlag is always set to 1 here, so wkA is always "A" when it is passed to OrderIn.
        myDataFlag = 1
        If myDataFlag = 1 Then wkA = "A"
        btnAdd.Enabled = False
        TL1.Visible = True
        Application.DoEvents()

        Try
            ' The sub_FormLoadMose(True) call is undone by the Finally block, on both success and
            ' failure.
            sub_FormLoadMose(True)

            ' The loop goes over every preview row by index and skips unchecked ones. The progress
            ' text shows the row position (idata + 1), not how many orders have been imported.
            For idata As Integer = 0 To dtO.Rows.Count - 1
                If Trim(dtO.Rows(idata).Item("DL") & "") <> "V" Then Continue For

                TL1.Text = fw("處理中...") & (idata + 1).ToString
                ' DoEvents runs only on row indexes 0, 10, 20 and so on, which keeps the screen
                ' responsive without slowing the loop.
                If idata Mod 10 = 0 Then Application.DoEvents()

                '單頭放到 Panel1 的欄位，給 Fun_App2 讀取
                With dtO.Rows(idata)
                    ' OrderIn receives the form itself, so each order's header is first copied
                    ' into these controls and overwrites the previous order's values. TxtA01 is
                    ' cleared so that the number it holds afterwards comes from OrderIn.
                    TxtA01.Text = ""
                    TxtC01.Text = .Item("訂購日期").ToString.Trim
                    TxtC02.Text = ""
                    TxtC03.Text = .Item("訂單備註").ToString.Trim
                    TxtC04.Text = ""
                    ComboC05.SelectedValue = .Item("服務員").ToString.Trim

                    TxtC35.Text = .Item("折扣").ToString.Trim
                    TxtC36.Text = .Item("運費").ToString.Trim

                    TxtC37.Text = .Item("收件人").ToString.Trim
                    TxtC38.Text = .Item("郵遞區號").ToString.Trim
                    TxtC39.Text = .Item("收件地址").ToString.Trim
                    TxtC40.Text = .Item("收件人行動電話").ToString.Trim
                    TxtC41.Text = .Item("收件人電話").ToString.Trim

                    txtC46.Text = .Item("訂金").ToString.Trim

                    TxtC49.Text = .Item("訂購人").ToString.Trim
                    TxtC50.Text = .Item("訂購人行動電話").ToString.Trim
                    TxtC51.Text = .Item("訂購人電話").ToString.Trim

                    TxtC59.Text = .Item("物流商").ToString.Trim
                    TxtC60.Text = ""
                    TxtC62.Text = .Item("物流方式").ToString.Trim
                    TxtC55.Text = .Item("統一編號").ToString.Trim
                    TxtC56.Text = .Item("發票抬頭").ToString.Trim

                    LabelC46.Text = .Item("顧客付款方式").ToString.Trim
                    txtC42.Text = .Item("收件人EMail").ToString.Trim
                    txtC70.Text = .Item("預計出貨日").ToString.Trim

                    txtPS.Text = .Item("顧客備註").ToString.Trim
                    txtPS1.Text = ""
                    txtC72.Text = ""
                    txtC73.Text = ""
                End With

                '取得運費
                Dim sql2 As String = "select a.C02 from TBA104 a "
                sql2 = sql2 & " where a.A01=@A01 and a.A02=@A02"
                ' The shipping charge is looked up in TBA104 by logistics vendor and method. When
                ' there is no match, the empty result becomes "0".
                Dim ctemp2 As String = Fun_Days.Fun_GetData(AdoConn1, sql2, {Trim(TxtC59.Text), Trim(TxtC62.Text)})
                If ctemp2 = "" Then
                    TxtC77.Text = "0"
                Else
                    TxtC77.Text = ctemp2
                End If

                '取得商品
                Dim dtx As New DataTable
                Dim dtLine As DataTable
                ' The product lines of this order are copied out with ToTable, and the filter is
                ' removed right away so later lookups see the whole table.
                dtP.DefaultView.RowFilter = "編號='" & dtO.Rows(idata).Item("編號").ToString.Trim & "'"
                dtLine = dtP.DefaultView.ToTable
                dtP.DefaultView.RowFilter = ""

                Dim lst商品代碼 As New List(Of Object)
                For idata2 As Integer = 0 To dtLine.Rows.Count - 1
                    lst商品代碼.Add(Trim(dtLine.Rows(idata2).Item("商品代碼") & ""))
                Next
                ' The TBA011 query runs only when there is at least one product code, with one
                ' SqlPar placeholder per code; for example, three lines give three parameters. A
                ' query error is raised before this order's transaction starts.
                If lst商品代碼.Count > 0 Then
                    sql = " select A01,C59 as free,C51 from TBA011 where A01 in(" & SqlPar(lst商品代碼.Count) & ")"
                    dtx = AdoConn1.GetDataTable(AdoConn1, sql, errMsg, lst商品代碼.ToArray)
                    If errMsg.Trim <> "" Then
                        Err.Description = errMsg
                        Err.Raise(1)
                    End If
                End If

                ' mydt3 is rebuilt for each order. C04 is quantity times unit price; for example,
                ' 2 × 150 = 300. Columns that the import does not supply get fixed defaults.
                mydt3.Clear()
                For idata2 As Integer = 0 To dtLine.Rows.Count - 1
                    With dtLine.Rows(idata2)
                        Dim C04 As Double = CDBL_X(.Item("商品數量")) * CDBL_X(.Item("商品單價"))
                        Dim drx As DataRow = mydt3.NewRow
                        drx.Item("G2D") = "DL"
                        drx.Item("G2Image") = Nothing
                        drx.Item("C01") = .Item("商品代碼").ToString.Trim
                        drx.Item("C01Name") = .Item("商品名稱").ToString.Trim
                        drx.Item("C02") = .Item("商品數量").ToString.Trim
                        drx.Item("C03") = .Item("商品單價").ToString.Trim
                        drx.Item("C04") = C04
                        drx.Item("C06") = 100
                        drx.Item("C07") = ""
                        drx.Item("C08") = ""
                        drx.Item("C10") = ""
                        drx.Item("C05") = dtO.Rows(idata).Item("服務員").ToString.Trim
                        drx.Item("C05Name") = ""
                        drx.Item("kindid") = ""
                        drx.Item("staffp") = 0
                        drx.Item("C11") = ""
                        drx.Item("C12") = ""
                        drx.Item("C13") = ctime4(CDbl(.Item("序號").ToString.Trim))
                        drx.Item("C14") = 0
                        drx.Item("C15") = 0
                        drx.Item("C16") = 0
                        drx.Item("A03") = 0
                        drx.Item("G2Flag") = ""
                        drx.Item("C17") = ""
                        drx.Item("C17List") = ""
                        drx.Item("inv") = 0
                        drx.Item("ord") = 0
                        drx.Item("pur") = 0
                        drx.Item("DefAmt") = 0
                        drx.Item("C19") = ""
                        drx.Item("C20") = ""
                        drx.Item("C21") = ""
                        drx.Item("C22") = ""
                        drx.Item("C23") = ""
                        drx.Item("C24") = 0
                        drx.Item("C25") = 0
                        drx.Item("free") = ""
                        'C17 紀錄是否為組合品
                        For Each r As DataRow In dtx.Select("A01=" & SqlInsert(.Item("商品代碼").ToString.Trim, False))
                            drx.Item("free") = r("free") & ""
                            If Trim(r("C51") & "") <> "" Then drx.Item("C17") = fw("組合品")
                        Next
                        mydt3.Rows.Add(drx)
                    End With
                Next

                '服務
                mydt2.Clear()
                ' The services are filtered by the same 編號. C03 is quantity times unit price, and
                ' C22 keeps the quantity.
                dtS.DefaultView.RowFilter = "編號='" & dtO.Rows(idata).Item("編號").ToString.Trim & "'"
                For Each r As DataRow In dtS.DefaultView.ToTable.Rows
                    Dim drx As DataRow = mydt2.NewRow
                    drx.Item("G1D") = "DL"
                    drx.Item("C01") = r("服務代碼").ToString.Trim
                    drx.Item("C01Name") = r("服務名稱").ToString.Trim
                    drx.Item("C02") = r("服務單價").ToString.Trim
                    drx.Item("C03") = CDBL_X(r("服務數量")) * CDBL_X(r("服務單價"))
                    drx.Item("C07") = 100
                    drx.Item("C04") = dtO.Rows(idata).Item("服務員").ToString.Trim
                    drx.Item("C20") = ctime4(CDbl(r("序號").ToString.Trim))
                    drx.Item("C21") = 0
                    drx.Item("C22") = r("服務數量").ToString.Trim
                    drx.Item("C23") = 0
                    drx.Item("A03") = 0
                    drx.Item("DefAmt") = 0
                    mydt2.Rows.Add(drx)
                Next
                dtS.DefaultView.RowFilter = ""

                Dim strQuotationNo As String = ""
                Try
                    '每張訂單一個交易
                    AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction

                    ' OrderIn returns the new order number in strQuotationNo. A call that succeeds
                    ' but returns a blank number is also treated as a failure by the check below.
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

                    ' The product lines (mydt3) and services (mydt2) are written inside the same
                    ' transaction as the header. mydt4 is passed as it stands.
                    If OrderIn_DtillUpdate(Me, errMsg, AdoConn1, mydt2, mydt3, mydt4) = False Then
                        Err.Description = errMsg
                        Err.Raise(1)
                    End If

                    If AddCuID(myInfileFlag, Me, errMsg, AdoConn1, True, "", "", "") = False Then
                        Err.Description = errMsg
                        Err.Raise(1)
                    End If

                    ' The commit happens only after the header, details and AddCuID all succeed,
                    ' so each order is stored whole or not at all.
                    AdoConn1.objCmd.Transaction.Commit()

                    ' Each committed order is recorded so the list can be shown if a later order
                    ' fails.
                    strExc.AppendLine("訂單單號:" & strQuotationNo & " " & String.Format("日期:{0},訂購人:{1}", TxtC01.Text, TxtC49.Text))
                Catch ex As Exception
                    ' Only the failing order is rolled back. Raising again leaves the loop, so
                    ' orders committed earlier stay in the database and the remaining checked
                    ' orders are not attempted.
                    AdoConn1.objCmd.Transaction.Rollback()
                    Err.Description = Err.Description
                    Err.Raise(1)
                End Try
            Next

            TL1.Visible = False

            '已匯入的訂單從預覽區移除
            For idata As Integer = dtO.Rows.Count - 1 To 0 Step -1
                If Trim(dtO.Rows(idata).Item("DL") & "") = "V" Then
                    For Each r As DataRow In dtP.Select("編號='" & dtO.Rows(idata).Item("編號") & "'")
                        dtP.Rows.Remove(r)
                    Next
                    For Each r As DataRow In dtS.Select("編號='" & dtO.Rows(idata).Item("編號") & "'")
                        dtS.Rows.Remove(r)
                    Next
                    dtO.Rows.RemoveAt(idata)
                End If
            Next

            MsgBox_fw("匯入成功，共產生 " & cnt & " 張訂單" & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
            ' When the preview is empty, the form is reset through the same handler as the again
            ' button; otherwise the remaining orders are shown again.
            If dtO.Rows.Count = 0 Then
                btnClear_Click(btnAgain, System.EventArgs.Empty)
            Else
                Call ShowgvO()
            End If

        Catch ex As Exception
            ' The message comes from Err.Description. If some orders had already committed before
            ' the failure, their numbers, dates and buyers are listed as created.
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, PuMsgHand)
            If strExc.Length > 0 Then
                fun_sbTxtopen(fw("以下資料 已成功產生訂單。!!"), strExc)
            End If
        Finally
            ' The add button, the progress label and sub_FormLoadMose are restored on both success
            ' and failure.
            btnAdd.Enabled = True
            TL1.Visible = False
            Call sub_FormLoadMose(False)
        End Try
    End Sub

End Class
