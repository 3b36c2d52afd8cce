' Handles edits in the product detail grid gvP of the customer order form. When a product code
' changes, the code is looked up in TBA011 and the row's name, match result and bundle marker are
' filled in; when a quantity or price changes, the totals are recomputed from dtP. Validation
' rejects non-numeric quantity and price text before it is committed. The clear handler empties
' dtO, dtP and dtS and resets the counters and input controls. chggrid sets column layout for the
' order and product grids, and suball returns grand totals through ByRef arguments.
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    Private Sub gvP_CellValueChanged(sender As Object,
                                     e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellValueChanged
        ' Runs only when the grid has rows and the current cell sits on a data row.
        If gvP.RowCount > 0 Then
            If gvP.CurrentCell.RowIndex >= 0 Then
                Select Case e.ColumnIndex
                    ' A blank product code leaves the totals as they are. Otherwise RestMaoney
                    ' recomputes them over every row of dtP, not just the edited row.
                    Case dtPCol商品數量, dtPCol商品單價
                        '20180122 04 共用增加
                        If gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim = "" Then
                            Exit Sub
                        Else
                            RestMaoney()
                        End If
                    Case dtPCol商品代碼
                        Dim dtbase As New DataTable
                        ' The trimmed cell text is passed as @A01. The shared command's parameters
                        ' are cleared before and after the fill, so the next user of
                        ' AdoConn1.objCmd starts with an empty parameter list.
                        AdoConn1.objCmd.CommandText = "select A01,C01,C51 from TBA011 " &
                        "where A01=@A01 "
                        AdoConn1.objCmd.Parameters.Clear()
                        AdoConn1.objCmd.Parameters.AddWithValue("@A01", gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim)
                        AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                        AdoConn1.objAdapt.Fill(dtbase)
                        AdoConn1.objCmd.Parameters.Clear()
                        ' With no match, the name and bundle cells are blanked and the row is
                        ' marked as failed. With a match, only the first result row is used.
                        If dtbase.Rows.Count = 0 Then
                            gvP.Item(dtPCol商品名稱, e.RowIndex).Value = "" '清空
                            gvP.Item(dtPCol比對, e.RowIndex).Value = "失敗"
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                        Else
                            ' The code and name are written back as stored in TBA011, so the cell
                            ' holds the master's form of the code.
                            'Mono 設定相同的值也會再觸發 CellValueChanged，不同時才寫回
                            If gvP.Item(dtPCol商品代碼, e.RowIndex).Value & "" <> dtbase.Rows(0)("A01") & "" Then gvP.Item(dtPCol商品代碼, e.RowIndex).Value = dtbase.Rows(0)("A01") & ""
                            gvP.Item(dtPCol商品名稱, e.RowIndex).Value = dtbase.Rows(0)("C01") & ""
                            gvP.Item(dtPCol比對, e.RowIndex).Value = fw("比對成功")
                            '加入組合品

                            If Trim(dtbase.Rows(0)("C51") & "") <> "" Then
                                gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                            Else
                                gvP.Item(dtPCol組合商品, e.RowIndex).Value = "" '清空
                            End If
                        End If
                        ' After every code lookup, the detail check reruns for the row selected in
                        ' gvOrder, not for e.RowIndex.
                        CheckDetailData(gvOrder.CurrentRow.Index, False)
                End Select

            End If
        End If
    End Sub
    Private Sub gvP_DataError(sender As Object,
                              e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvP.DataError
        ' Leaving the event empty suppresses the grid's default error dialog when a cell value
        ' cannot be parsed or formatted.
        Exit Sub
    End Sub
    Private Sub gvP_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gvP.CellValidating
        ' Empty text passes unchecked. Only non-empty quantity and price text goes through
        ' IsNumeric_X.
        If e.FormattedValue.ToString.Length = 0 Then
        Else
            Dim strErr As String
            Select Case e.ColumnIndex
                Case dtPCol商品數量
                    If IsNumeric_X(e.FormattedValue.ToString) = False Then
                        strErr = fw("錯誤!!數量，請輸入數值，勿輸入全形字體。")
                        gvP.Rows(e.RowIndex).ErrorText = strErr
                        ' Cancel keeps focus in the cell, CancelEdit restores the previous value,
                        ' and ErrorText shows the message in the row header.
                        e.Cancel = True
                        gvP.CancelEdit()
                        MsgBox_fw(strErr)
                    End If
                Case dtPCol商品單價
                    If IsNumeric_X(e.FormattedValue.ToString) = False Then
                        strErr = fw("錯誤!!金額，請輸入數值，勿輸入全形字體。")
                        gvP.Rows(e.RowIndex).ErrorText = strErr
                        e.Cancel = True
                        gvP.CancelEdit()
                        MsgBox_fw(strErr)
                    End If
            End Select

        End If
    End Sub
    ''' <summary>
    ''' Quantities are summed raw, while each line amount is rounded by RoundS with intRound before
    ''' it is added. Example: quantities 2 and 3 at prices 100 and 50 give 5 items and line amounts
    ''' of 200 and 150 before rounding.
    ''' </summary>
    Private Sub RestMaoney()
        Dim m1 As Decimal = 0
        Dim p1 As Decimal = 0
        For Each dr As DataRow In dtP.Rows
            ' Rows with an empty or null product code count toward neither total.
            If dr("商品代碼") & "" <> "" Then
                p1 = p1 + dr("商品數量")
                m1 = m1 + RoundS(CDBL_X(dr("商品單價")) * CDBL_X(dr("商品數量")), intRound)
            End If
        Next
        Labelpro.Text = p1
        Labelmoney.Text = m1
    End Sub
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnAgain.Click
        ' Clearing is refused while BackgroundWorkerBKCk is running, so the tables are not emptied
        ' during its work.
        If BackgroundWorkerBKCk.IsBusy = True Then
            MsgBox_fw("請稍後!!處理資料中........................")
            Exit Sub
        End If
        ComboAPID.Enabled = True
        btnOpen.Visible = True
        btnIn.Visible = True
        btnAgain.Visible = False
        lblErr.Text = "0"
        lblRt.Text = "0"
        lblCount.Text = "0"
        ' Only rows are removed. The table columns stay, so the grids keep their layout.
        dtO.Clear()
        dtP.Clear()
        dtS.Clear()
        btnAdd.Enabled = True
        ComboC122.Enabled = True
        List2.Items.Clear()

        Labelorder.Text = "0"
        Labelpro.Text = "0"
        Labelmoney.Text = "0"
    End Sub
    Private Sub chggrid(ByRef dg1 As DataGridView)
        Dim intI As Integer = 0
        '初始化
        For intI = 0 To dg1.Columns.Count - 1
            ' In gvOrder, the DL, remark and duplicate-explanation columns keep manual widths. All
            ' other columns auto-size to their cells, and sorting is disabled everywhere.
            If dg1.Name = "gvOrder" Then
                Select Case intI
                    Case dtOColDL, dtOCol訂單備註, dtOCol可能重複訂單說明, dt0Col可能重複報價單說明, dt0Col可能重複銷售單說明
                    Case Else
                        dg1.Columns(intI).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End Select
            Else
                dg1.Columns(intI).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
            dg1.Columns(intI).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' The column is hidden at the order table's index on whichever grid is passed in.
        dg1.Columns.Item(dtOCol編號).Visible = False

        Select Case dg1.Name
            Case "gvOrder"
                ' Freezing a column also freezes every column to its left, so the leading columns
                ' stay visible while scrolling.
                dg1.Columns(4).Frozen = True
                dg1.Columns.Item(dtOColDL).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dg1.Columns.Item(dtOColDL).Width = 90
                dg1.Columns.Item(dt0Col明細).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dg1.Columns.Item(dtOCol訂單備註).Width = 150
                ' Each duplicate-explanation column is widened only when its checkbox is ticked.
                If CheckBox1.Checked = True Then
                    dg1.Columns(dtOCol可能重複訂單說明).Width = 150
                End If
                If CheckBox2.Checked = True Then
                    dg1.Columns(dt0Col可能重複報價單說明).Width = 150
                End If
                If CheckBox3.Checked = True Then
                    dg1.Columns(dt0Col可能重複銷售單說明).Width = 150
                End If
                dg1.Columns.Item(dt0Col顧客備註).HeaderText = "EZ顧客備註"
                Select Case myInfileFlag
                    Case "meetshop"
                        dg1.Columns.Item(dtOCol超商收付金額).HeaderText = "訂單總金額"

                    Case Else
                End Select
            Case "gvP"
                dg1.Columns(3).Frozen = True
        End Select
    End Sub
    ''' <summary>
    ''' Unlike RestMaoney, the sums include rows with a blank code and apply no per-line rounding.
    ''' Example: a product line of 2 × 100 plus a service priced 30 gives p1 = 2 and s1 = 230.
    ''' </summary>
    Private Sub suball(ByRef o1 As Double, ByRef p1 As Double, ByRef s1 As Double)
        o1 = 0
        p1 = 0
        s1 = 0
        o1 = dtO.Rows.Count
        Dim o11 As Double = 0
        Dim p11 As Double = 0
        Dim s11 As Double = 0
        p11 = Convert.ToDecimal(dtP.AsEnumerable().Sum(Function(x) Convert.ToDecimal(x.Item("商品數量"))))
        s11 = Convert.ToDecimal(dtP.AsEnumerable().Sum(Function(x) Convert.ToDecimal(x.Item("商品數量")) * Convert.ToDecimal(x.Item("商品單價"))))
        o11 = Convert.ToDecimal(dtS.AsEnumerable().Sum(Function(x) Convert.ToDecimal(x.Item("服務單價"))))
        p1 = p11
        s1 = s11
        s1 = s1 + o11
    End Sub
End Class
