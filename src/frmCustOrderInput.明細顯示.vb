' Filters the shared product detail table dtP to the rows whose 編號 matches one order number and
' binds that view to gvP. It then sets which columns are editable or visible, colours each row's
' cells, and finally passes the caller's row index and check-all flag to CheckDetailData. clsrow
' clears the row filters on dtO, dtP and dtS so their default views show all rows again.
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    Private Sub ShowgvP(ByVal sNo As String, ByVal row_index As Integer, Optional ByVal ck_all As Boolean = False)
        ' Single quotes are doubled so that an order number containing an apostrophe still forms a
        ' valid filter expression; for example, O'1 becomes 編號='O''1'.
        dtP.DefaultView.RowFilter = "編號='" & Replace(sNo, "'", "''") & "'"
        gvP.DataSource = dtP.DefaultView

        gvP.Columns.Item(dtPCol序號).ReadOnly = True

        gvP.Columns.Item(dtPCol商品代碼).ReadOnly = False
        gvP.Columns.Item(dtPCol商品名稱).ReadOnly = True
        gvP.Columns.Item(dtPCol商品數量).ReadOnly = True
        gvP.Columns.Item(dtPCol商品單價).ReadOnly = True
        gvP.Columns.Item(dtPCol組合商品).ReadOnly = False
        gvP.Columns.Item(dtPCol平台名稱).ReadOnly = False
        gvP.Columns.Item(dtPCol比對).ReadOnly = True
        gvP.Columns.Item(dtPColEZ平台商品對應碼).Visible = False

        gvP.Columns.Item(dtPColDLp).Visible = False

        ' The 組合商品 column is shown only when PuC703 equals "A"; any other value hides it.
        If PuC703 = "A" Then
            gvP.Columns.Item(dtPCol組合商品).Visible = True
        Else
            gvP.Columns.Item(dtPCol組合商品).Visible = False
        End If
        ' Loops over only the rows left in the filtered view. 商品代碼 and 平台名稱 get UnLockColor,
        ' matching their ReadOnly False setting, while 數量, 單價 and 比對 get LockColor.
        For i As Integer = 0 To gvP.Rows.Count - 1
            gvP.Rows(i).Cells(dtPCol商品代碼).Style.BackColor = UnLockColor
            gvP.Rows(i).Cells(dtPCol商品代碼).Style.SelectionBackColor = UnLockColor

            gvP.Rows(i).Cells(dtPCol商品名稱).Style.SelectionForeColor = Color.Black
            gvP.Rows(i).Cells(dtPCol商品名稱).Style.SelectionBackColor = SelectColor
            gvP.Rows(i).Cells(dtPCol商品名稱).Style.BackColor = SelectColor

            gvP.Rows(i).Cells(dtPCol商品數量).Style.BackColor = LockColor
            gvP.Rows(i).Cells(dtPCol商品數量).Style.SelectionBackColor = LockColor

            gvP.Rows(i).Cells(dtPCol商品單價).Style.BackColor = LockColor
            gvP.Rows(i).Cells(dtPCol商品單價).Style.SelectionBackColor = LockColor

            gvP.Rows(i).Cells(dtPCol組合商品).Style.SelectionForeColor = Color.Black
            gvP.Rows(i).Cells(dtPCol組合商品).Style.BackColor = SelectColor
            gvP.Rows(i).Cells(dtPCol組合商品).Style.SelectionBackColor = SelectColor

            gvP.Rows(i).Cells(dtPCol平台名稱).Style.BackColor = UnLockColor
            gvP.Rows(i).Cells(dtPCol平台名稱).Style.SelectionBackColor = UnLockColor

            gvP.Rows(i).Cells(dtPCol比對).Style.BackColor = LockColor
            gvP.Rows(i).Cells(dtPCol比對).Style.SelectionBackColor = LockColor
        Next
        ' Called last, once gvP holds only the filtered rows with their styles applied.
        CheckDetailData(row_index, ck_all)
    End Sub

    Public Sub clsrow()
        ' An empty filter string removes the filtering, so every row in each table becomes visible
        ' again.
        dtO.DefaultView.RowFilter = ""
        dtP.DefaultView.RowFilter = ""
        dtS.DefaultView.RowFilter = ""
    End Sub

End Class
