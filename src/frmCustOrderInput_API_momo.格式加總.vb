' Lays out the order and product grids and totals the order, product and service tables. chggrid
' sets sorting, sizing, visibility and frozen columns by grid name, while suball reads dtO, dtP
' and dtS and returns the order count, product quantity and total amount through its ByRef
' arguments.
Option Strict Off
Option Explicit On
Imports EZTSLogic.DataAccess
Imports EZTSLogic.SpinUpdater
Imports EZTSLogic.SpinUpdater.Timer
Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    'gvOrder

    Private Sub chggrid(ByRef dg1 As DataGridView)
        Dim i As Integer
        ' Sorting is turned off on every column; on gvOrder the listed free-text columns skip
        ' auto-sizing so the fixed widths set below apply.
        For i = 0 To dg1.Columns.Count - 1
            dg1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            If dg1.Name = "gvOrder" Then
                Select Case i
                    Case dtOColDL, dtOCol訂單備註, dtOCol可能重複訂單說明, dt0Col可能重複報價單說明, dt0Col可能重複銷售單說明
                    Case Else
                        dg1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End Select
            Else
                dg1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        Next
        ' The 編號 column is hidden on whichever grid is passed, so every grid given here must have
        ' that column.
        dg1.Columns.Item(dtOCol編號).Visible = False

        Select Case dg1.Name
            Case "gvOrder"
                ' Freezing index 4 keeps columns 0 to 4 in place while scrolling sideways; gvP
                ' freezes through index 3.
                dg1.Columns(4).Frozen = True
                '訂單數量 
                dg1.Columns.Item(dtOColDL).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dg1.Columns.Item(dtOColDL).Width = 90
                '規格 
                dg1.Columns.Item(dt0Col明細).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                '訂單備註
                dg1.Columns.Item(dtOCol訂單備註).Width = 150
                ' Each duplicate-explanation column is widened only when its checkbox is ticked.
                If Me.CheckBox1.Checked = True Then
                    dg1.Columns(dtOCol可能重複訂單說明).Width = 150
                End If
                If Me.CheckBox2.Checked = True Then
                    dg1.Columns(dt0Col可能重複報價單說明).Width = 150
                End If
                If Me.CheckBox3.Checked = True Then
                    dg1.Columns(dt0Col可能重複銷售單說明).Width = 150
                End If
            Case "gvP"
                dg1.Columns(3).Frozen = True
            Case Else
        End Select
    End Sub

    Private Sub suball(ByRef o1 As Double, ByRef p1 As Double, ByRef s1 As Double)
        o1 = 0 : p1 = 0 : s1 = 0
        Dim i As Integer
        ' For example, products 3×10 and 1×5 plus one service at 20 give p1 = 4 and s1 = 55.
        o1 = dtO.Rows.Count
        For i = 0 To dtP.Rows.Count - 1
            ' An empty or DBNull cell counts as 0.
            p1 += CDBL_X(dtP.Rows(i)("商品數量"))
            s1 += CDBL_X(dtP.Rows(i)("商品數量")) * CDBL_X(dtP.Rows(i)("商品單價"))
        Next

        For i = 0 To dtS.Rows.Count - 1
            ' Service prices are parsed from text, so an empty or non-numeric cell raises an
            ' exception instead of counting as 0.
            s1 += Convert.ToDouble(dtS.Rows(i)("服務單價").ToString)
        Next

    End Sub

End Class
