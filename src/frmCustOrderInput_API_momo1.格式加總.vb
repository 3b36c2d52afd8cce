' Sets up the order and product grids and totals the loaded data. chggrid makes most columns
' auto-size, turns off sorting, hides the dtOCol編號 column and freezes the leading columns,
' choosing settings by grid name. suball returns the order row count, the summed product quantity,
' and the product amount plus service prices, read from dtO, dtP and dtS.
Partial Public Class frmCustOrderInput_API_momo1
    Inherits System.Windows.Forms.Form

    Private Sub chggrid(ByRef dg1 As DataGridView)
        Dim i As Integer = 0

        For i = 0 To dg1.Columns.Count - 1
            If dg1.Name = "gvOrder" Then
                Select Case i
                    ' These gvOrder columns skip auto-size, so the fixed widths set below stay in
                    ' effect.
                    Case dtOColDL, dtOCol訂單備註, dtOCol可能重複訂單說明, dt0Col可能重複報價單說明, dt0Col可能重複銷售單說明
                    Case Else
                        dg1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End Select
            Else
                dg1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
            dg1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' The same index is hidden on every grid, gvP included.
        dg1.Columns.Item(dtOCol編號).Visible = False

        Select Case dg1.Name
            Case "gvOrder"
                ' Freezing column 4 keeps columns 0 to 4 in view during horizontal scrolling.
                dg1.Columns(4).Frozen = True
                dg1.Columns.Item(dtOColDL).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dg1.Columns.Item(dtOColDL).Width = 90
                dg1.Columns.Item(dt0Col明細).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dg1.Columns.Item(dtOCol訂單備註).Width = 150

                If CheckBox1.Checked Then dg1.Columns(dtOCol可能重複訂單說明).Width = 150
                If CheckBox2.Checked Then dg1.Columns(dt0Col可能重複報價單說明).Width = 150
                If CheckBox3.Checked Then dg1.Columns(dt0Col可能重複銷售單說明).Width = 150
            Case "gvP"
                dg1.Columns(3).Frozen = True
        End Select
    End Sub


    Private Sub suball(ByRef o1 As Double, ByRef p1 As Double, ByRef s1 As Double)
        o1 = 0 : p1 = 0 : s1 = 0
        Dim i As Integer = 0
        o1 = dtO.Rows.Count

        ' Each product row adds its quantity to p1 and quantity times unit price to s1; for
        ' example, 3 at 100 adds 300.
        For i = 0 To dtP.Rows.Count - 1
            p1 += CDBL_X(dtP.Rows(i).Item("商品數量"))
            s1 += CDBL_X(dtP.Rows(i).Item("商品數量")) * CDBL_X(dtP.Rows(i).Item("商品單價"))
        Next

        For i = 0 To dtS.Rows.Count - 1
            s1 += Convert.ToDouble(dtS.Rows(i).Item("服務單價").ToString)
        Next
    End Sub
End Class
