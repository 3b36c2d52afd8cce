' Shows the detail lines of one order in the gvP grid. It filters the shared dtP table down to the
' rows whose 編號 matches the chosen order and binds that view to gvP. It then sets which columns
' are editable or visible, along with header texts, cell colours and column sizing. Last, it hands
' the row index to CheckDetailData.
Imports System.Data.SqlClient
Imports EZTSlogic

Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both row_index and ck_all are only forwarded to CheckDetailData once the grid has been set
    ''' up; sNo picks the order.
    ''' </summary>
    Private Sub ShowgvP(sNo As String, row_index As Integer, Optional ck_all As Boolean = False)
        ' The filter goes on dtP.DefaultView itself, so any other code reading that view also sees
        ' only this order's rows until the filter is changed.
        dtP.DefaultView.RowFilter = "編號='" & sNo & "'"
        gvP.DataSource = dtP.DefaultView
        ' Only the product-code, combo-product and platform-name columns stay editable; the other
        ' shown data columns are locked.
        gvP.Columns(dtPCol序號).ReadOnly = True
        gvP.Columns(dtPCol商品代碼).ReadOnly = False
        gvP.Columns(dtPCol商品名稱).ReadOnly = True
        gvP.Columns(dtPCol商品數量).ReadOnly = True
        gvP.Columns(dtPCol商品單價).ReadOnly = True
        gvP.Columns(dtPCol組合商品).ReadOnly = False
        gvP.Columns(dtPCol平台名稱).ReadOnly = False

        gvP.Columns(dtPCol蝦皮商品代碼).Visible = False
        gvP.Columns(dtPCol蝦皮商品名稱).ReadOnly = True

        gvP.Columns(dtPColitem_id).Visible = False
        gvP.Columns(dtPColvariation_id).Visible = False
        gvP.Columns(dtPColEZ平台商品對應碼).Visible = False
        gvP.Columns(dtPCol商品金額).ReadOnly = True
        Dim xxx As Boolean = False
        ' Checks cell index 2 of each gvOrder row after Trim and ToUpper, so " x " also counts,
        ' and stops at the first match.
        For j As Integer = 0 To gvOrder.Rows.Count - 1
            If gvOrder.Rows(j).Cells(2).Value.ToString.Trim.ToUpper = "X" Then
                xxx = True
                Exit For
            End If
        Next
        ' If any order row is flagged, the headers carry longer matching hints; otherwise they use
        ' shorter labels.
        If xxx Then
            gvP.Columns(dtPCol平台名稱).HeaderText = fw("【主商品貨號】【商品選項貨號】刮號內，請至少有一個能比對到EzTooL內的商品代碼；若您都未在蝦皮設定，則無法比對到商品")
            gvP.Columns(dtPCol商品名稱).HeaderText = fw("EzTooL商品名稱 ( 若無法比對，點擊2下可選擇商品 )")
            gvP.Columns(dtPCol蝦皮商品名稱).HeaderText = fw("蝦皮商品名稱 ( 點擊可連結至蝦皮編輯主貨號、選項貨號 )")
        Else
            gvP.Columns(dtPCol平台名稱).HeaderText = fw("蝦皮欄位資料 ( 商品比對依據 )")
            gvP.Columns(dtPCol商品名稱).HeaderText = fw("EzTooL商品名稱")
        End If

        gvP.Columns(dtPCol比對).ReadOnly = True

        gvP.Columns(dtPColDLp).Visible = False
        ' The combo-product column is shown only when PuC703 is exactly "A".
        If PuC703 = "A" Then
            gvP.Columns(dtPCol組合商品).Visible = True
        Else
            gvP.Columns(dtPCol組合商品).Visible = False
        End If

        ' Cell colours are set per row after binding, because the rows only exist once DataSource
        ' is set.
        For k As Integer = 0 To gvP.Rows.Count - 1
            gvP.Rows(k).Cells(dtPCol商品代碼).Style.BackColor = UnLockColor
            gvP.Rows(k).Cells(dtPCol商品代碼).Style.SelectionBackColor = UnLockColor
            gvP.Rows(k).Cells(dtPCol商品名稱).Style.SelectionForeColor = Color.Black
            gvP.Rows(k).Cells(dtPCol商品名稱).Style.SelectionBackColor = SelectColor
            gvP.Rows(k).Cells(dtPCol商品名稱).Style.BackColor = SelectColor

            gvP.Rows(k).Cells(dtPCol商品數量).Style.BackColor = LockColor
            gvP.Rows(k).Cells(dtPCol商品數量).Style.SelectionBackColor = LockColor
            gvP.Rows(k).Cells(dtPCol商品單價).Style.BackColor = LockColor
            gvP.Rows(k).Cells(dtPCol商品單價).Style.SelectionBackColor = LockColor
            gvP.Rows(k).Cells(dtPCol組合商品).Style.SelectionForeColor = Color.Black
            gvP.Rows(k).Cells(dtPCol組合商品).Style.BackColor = SelectColor
            gvP.Rows(k).Cells(dtPCol組合商品).Style.SelectionBackColor = SelectColor

            gvP.Rows(k).Cells(dtPCol平台名稱).Style.BackColor = UnLockColor
            gvP.Rows(k).Cells(dtPCol平台名稱).Style.SelectionBackColor = UnLockColor

            gvP.Rows(k).Cells(dtPCol比對).Style.BackColor = LockColor
            gvP.Rows(k).Cells(dtPCol比對).Style.SelectionBackColor = LockColor


            gvP.Rows(k).Cells(dtPCol商品金額).Style.BackColor = LockColor
            gvP.Rows(k).Cells(dtPCol商品金額).Style.SelectionBackColor = LockColor
        Next
        For k As Integer = 0 To gvP.ColumnCount - 1
            gvP.Columns(k).SortMode = DataGridViewColumnSortMode.NotSortable
            ' The product-code and combo columns get a fixed width of 100, price and quantity get
            ' short headers, and every other column auto-sizes to its cells.
            Select Case k
                Case dtPCol商品代碼, dtPCol組合商品
                    gvP.Columns(k).Width = 100
                Case dtPCol商品單價
                    gvP.Columns(k).HeaderText = fw("單價")
                Case dtPCol商品數量
                    gvP.Columns(k).HeaderText = fw("數量")
                Case Else
                    gvP.Columns(k).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End Select
        Next
        ' The check runs last, after the columns and styles are in place, and passes False as its
        ' third argument.
        CheckDetailData(row_index, ck_all, False)

    End Sub
End Class
