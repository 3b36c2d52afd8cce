' Handles the order grid and the product-line grid of the customer order input form. Clicking an
' order row toggles its delete mark in the DL column. It also passes the row's 編號 to ShowgvP,
' which filters dtP down to that order's lines, sets which columns can be edited and colors the
' cells. Clicking the logistics or payment name cell opens a sHelpSEL selector and writes the
' chosen codes and names back into dtO. Clicking column 0 of the product grid removes a line and
' then runs RestMaoney and CheckDetailData. The tables share their default views with the grids,
' and clsrow clears all three filters.
Partial Public Class frmCustOrderInput2
    Inherits System.Windows.Forms.Form

    '----------------------------復值變數 DataGridView
    '----------------------------復值變數 DataGridView

    Private Sub ShowgvP(ByVal sNo As String)
        ' For example, sNo "A01" gives the filter 編號='A01', so gvP shows only that order's product
        ' lines.
        dtP.DefaultView.RowFilter = "編號='" & sNo & "'"
        gvP.DataSource = dtP.DefaultView()
        '---------------------------
        '序號不可編輯
        gvP.Columns.Item(dtPCol序號).ReadOnly = True
        gvP.Columns.Item(dtPCol商品代碼).ReadOnly = False
        gvP.Columns.Item(dtPCol商品名稱).ReadOnly = True
        gvP.Columns.Item(dtPCol商品數量).ReadOnly = True
        gvP.Columns.Item(dtPCol商品單價).ReadOnly = True
        gvP.Columns.Item(dtPCol組合商品).ReadOnly = True
        gvP.Columns.Item(dtPCol平台名稱).ReadOnly = True
        gvP.Columns.Item(dtPCol比對).ReadOnly = True
        gvP.Columns.Item(dtPColDLp).Visible = False  '隱藏
        ' The combination column is shown only when PuC703 is exactly "A".
        If PuC703 = "A" Then
            gvP.Columns.Item(dtPCol組合商品).Visible = True
        Else
            gvP.Columns.Item(dtPCol組合商品).Visible = False '隱藏
        End If

        ' The visible rows change with every filter, so the cell colors are applied again on each
        ' call.
        For i As Integer = 0 To gvP.Rows.Count - 1
            gvP.Rows(i).Cells(dtPCol商品代碼).Style.BackColor = UnLockColor
            gvP.Rows(i).Cells(dtPCol商品名稱).Style.SelectionForeColor = Color.Black
            gvP.Rows(i).Cells(dtPCol商品名稱).Style.BackColor = SelectColor
            gvP.Rows(i).Cells(dtPCol商品數量).Style.BackColor = LockColor

            gvP.Rows(i).Cells(dtPCol商品單價).Style.BackColor = LockColor
            gvP.Rows(i).Cells(dtPCol組合商品).Style.SelectionForeColor = Color.Black
            gvP.Rows(i).Cells(dtPCol組合商品).Style.BackColor = SelectColor
            gvP.Rows(i).Cells(dtPCol平台名稱).Style.BackColor = LockColor
            gvP.Rows(i).Cells(dtPCol比對).Style.BackColor = LockColor
        Next
        '---------------------------
        CheckDetailData()
    End Sub
    Public Sub clsrow()
        ' Clearing the filters makes every row of the three tables visible again, and the next
        ' ShowgvP call narrows dtP once more.
        dtO.DefaultView.RowFilter = ""
        dtP.DefaultView.RowFilter = ""
        dtS.DefaultView.RowFilter = ""
    End Sub

    Private Sub gvOrder_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellContentClick
        If gvOrder.RowCount <= 0 Then Exit Sub
        '----
        If gvOrder.CurrentCell.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            '物流選擇
            Case dt0Col物流名稱
                Dim Sqlstr As String() = Nothing
                Dim sSel As New sHelpSEL
                sSel.Owner = Me
                ' gHelp returns True only when a choice was made, and then Sqlstr holds the chosen
                ' row's fields; indexes 0, 1 and 3 are copied and index 2 is not used. Otherwise
                ' the row is left unchanged.
                If sSel.gHelp("TBA103", Me.Name, Sqlstr, "", "", "", "") = True Then
                    '"F001,順豐速運,冷凍 "
                    dtO.Rows(e.RowIndex).Item(dt0Col物流商) = Trim(Sqlstr(0))  '物流商
                    dtO.Rows(e.RowIndex).Item(dt0Col物流方式) = Trim(Sqlstr(1))    '物流方式
                    dtO.Rows(e.RowIndex).Item(dt0Col物流名稱) = Trim(Sqlstr(3)) '物流名稱
                End If
                ' The selector is closed and disposed whether or not a choice was made.
                sSel.Close()
                sSel.Dispose()
                '顧客付款方式選擇
            Case dt0Col顧客付款方式名稱
                Dim Sqlstr As String() = Nothing
                Dim sSel As New sHelpSEL
                sSel.Owner = Me
                If sSel.gHelp("TBB009AC", Me.Name, Sqlstr, "", "", "", "") = True Then
                    dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式) = Sqlstr(0) '顧客付款方式代碼
                    dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式名稱) = Sqlstr(1) '顧客付款方式名稱
                End If
                sSel.Close()
                sSel.Dispose()
        End Select
    End Sub
    Private Sub gvOrder_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gvOrder.CellClick
        '-----
        If e.ColumnIndex = dtOColDL AndAlso e.RowIndex >= 0 Then '可刪除
            ' "V" becomes empty, and any other value, including empty, becomes "V".
            If dtO.Rows(e.RowIndex).Item("DL") = "V" Then
                dtO.Rows(e.RowIndex).Item("DL") = ""
            Else
                dtO.Rows(e.RowIndex).Item("DL") = "V"
            End If
        End If
        ' The DL toggle above runs before this row-count guard.
        If gvOrder.RowCount <= 0 Then Exit Sub
        '----
        If e.RowIndex >= 0 Then
            Try
                Application.DoEvents()
                ' Appending "" turns an empty cell value into an empty string, so the filter then
                ' matches 編號=''. DoEvents before and after lets pending grid messages run, and any
                ' error is shown instead of being raised.
                ShowgvP(gvOrder.Item("編號", e.RowIndex).Value & "")
            Catch ex As Exception
                ShowMsg(Me, ex, Err, "", False)
            Finally
                Application.DoEvents()
            End Try
        End If
    End Sub
    Private Sub gvOrder_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles gvOrder.DataBindingComplete

    End Sub

    ''' <summary>
    ''' An empty handler stops the grid from showing its default data error dialog.
    ''' </summary>
    Private Sub gvOrder_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvOrder.DataError

    End Sub
    Private Sub gvP_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gvP.CellClick

    End Sub
    Private Sub gvP_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gvP.CellContentClick
        If gvP.RowCount <= 0 Then Exit Sub
        '----
        If gvP.CurrentCell.RowIndex < 0 OrElse e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            ' A click in column 0 removes that product line. If the current row cannot be used,
            ' the error is shown and no row is removed.
            Case 0
                Try
                    gvP.Rows.RemoveAt(gvP.CurrentRow.Index)
                Catch ex As Exception
                    ShowMsg(Me, ex, Err, "", False)
                End Try
                ' RestMaoney and CheckDetailData run after the removal attempt whether or not it
                ' succeeded, so they see the lines that remain.
                RestMaoney()
                CheckDetailData()
        End Select
    End Sub

End Class
