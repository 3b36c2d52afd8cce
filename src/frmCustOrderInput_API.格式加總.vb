' Formats order grids and totals figures from three tables. chggrid sets auto-sizing and disables
' sorting on every column of the grid passed in, then applies widths, alignment and frozen columns
' chosen by the grid's Name, some depending on three checkboxes. suball resets three ByRef totals
' and fills them from dtO, dtP and dtS.
Partial Public Class frmCustOrderInput_API
    Inherits System.Windows.Forms.Form

    Private Sub chggrid(ByRef dg1 As DataGridView)
        Dim i As Integer = 0
        Dim c As Integer
        For i = 0 To dg1.Columns.Count - 1
            If dg1.Name = "gvOrder" Then
                c = i

                ' The listed columns are left out of AllCells sizing; they are the ones given
                ' fixed widths below.
                If c = dtOColDL OrElse c = dtOCol訂單備註 OrElse c = dtOCol可能重複訂單說明 OrElse c = dt0Col可能重複報價單說明 OrElse c = dt0Col可能重複銷售單說明 Then
                Else
                    dg1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

                End If
            Else
                dg1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

            End If
            dg1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i
        ' Runs for every grid, so dtOCol編號 must be a valid index in gvP too.
        dg1.Columns.Item(dtOCol編號).Visible = False

        Select Case dg1.Name
            Case "gvOrder"
                ' Freezing column 4 also freezes every column left of it during horizontal
                ' scrolling.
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
        o1 = 0
        p1 = 0
        s1 = 0
        Dim i As Integer = 0
        o1 = dtO.Rows.Count
        For i = 0 To dtP.Rows.Count - 1
            p1 = p1 + Convert.ToDouble(dtP.Rows(i)("商品數量").ToString)
            ' Adds quantity times unit price, e.g. 3 at 20 adds 60.
            s1 = s1 + Convert.ToDouble(dtP.Rows(i)("商品數量").ToString) * Convert.ToDouble(dtP.Rows(i)("商品單價").ToString)
        Next i
        For i = 0 To dtS.Rows.Count - 1
            ' Each dtS row adds its 服務單價 once, with no quantity factor.
            s1 = s1 + Convert.ToDouble(dtS.Rows(i)("服務單價").ToString)
        Next i
    End Sub
End Class
