' Formats the order and product grids and totals the order, product and service tables. chggrid
' autosizes and unsorts columns, hides the numbering column and freezes the leading columns of
' gvOrder or gvP; suball recomputes order count, product quantity and amount from dtO, dtP and
' dtS.
Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    Private Sub chggrid(ByRef dg1 As System.Windows.Forms.DataGridView)
        Dim i As Integer = 0

        For i = 0 To dg1.Columns.Count - 1
            If dg1.Name = "gvOrder" Then
                ' Excluded columns stay out of AllCells autosizing, because autosizing would
                ' override the fixed widths assigned below.
                If dtOColDL <> i AndAlso dtOCol訂單備註 <> i AndAlso dtOCol可能重複訂單說明 <> i AndAlso dt0Col可能重複報價單說明 <> i AndAlso dt0Col可能重複銷售單說明 <> i Then
                    dg1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End If
            Else
                dg1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If

            dg1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        dg1.Columns.Item(dtOCol編號).Visible = False
        Select Case dg1.Name
            Case "gvOrder"
                ' Freezing column 4 also freezes every column to its left, so columns 0–4 stay
                ' visible while scrolling.
                dg1.Columns(4).Frozen = True
                dg1.Columns.Item(dtOColDL).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dg1.Columns.Item(dtOColDL).Width = 90

                dg1.Columns.Item(dt0Col明細).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                dg1.Columns.Item(dtOCol訂單備註).Width = 150
                If CheckBox1.Checked Then
                    dg1.Columns(dtOCol可能重複訂單說明).Width = 150
                End If

                If CheckBox2.Checked Then
                    dg1.Columns(dt0Col可能重複報價單說明).Width = 150
                End If

                If CheckBox3.Checked Then
                    dg1.Columns(dt0Col可能重複銷售單說明).Width = 150
                End If

            Case "gvP"
                dg1.Columns(3).Frozen = True
        End Select
    End Sub

    Private Sub suball(ByRef o1 As Double, ByRef p1 As Double, ByRef s1 As Double)
        Dim i As Integer = 0

        o1 = 0
        p1 = 0
        s1 = 0

        ' Each dtO row counts as one order.
        o1 = dtO.Rows.Count

        For i = 0 To dtP.Rows.Count - 1
            p1 = p1 + Convert.ToDouble(dtP.Rows(i).Item("商品數量").ToString)
            s1 = s1 + Convert.ToDouble(dtP.Rows(i).Item("商品數量").ToString) * Convert.ToDouble(dtP.Rows(i).Item("商品單價").ToString)
        Next

        For i = 0 To dtS.Rows.Count - 1
            s1 = s1 + Convert.ToDouble(dtS.Rows(i).Item("服務單價").ToString)
        Next
    End Sub

End Class
