' Handles the order-detail grid gvP. Double-clicking the product-name or combo cell builds a
' search string from text already in the row. It passes that string to frmItemQuest.gHelp and
' writes the picked code, name and combo mark back. Changing a product code looks the code up in
' TBA011 through the shared AdoConn1 command, and changing quantity or price recomputes the totals
' from dtP. Both paths then call CheckDetailData for the order row selected in gvOrder. btnAgain
' clears dtO, dtP and dtS and resets the buttons and labels.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Partial Public Class frmCustOrderInput_API_momo1
    Inherits System.Windows.Forms.Form

    Private Sub gvP_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellDoubleClick
        If gvP.RowCount > 0 AndAlso gvP.CurrentCell.RowIndex >= 0 Then

            '開窗
            Dim dr_fld(6), dr_tbl(4) As String
            Dim dt_fld As New DataTable
            Dim RET_fld, RET_tbl As String
            RET_fld = ""
            RET_tbl = ""
            Select Case e.ColumnIndex
                Case dtPCol商品名稱 '商品名稱改變，商品代碼要改為該商品的代碼
                    Try
                        dr_fld = New String(6) {}
                        dr_tbl = New String(4) {}
                        Dim str商品規格 As String = ""
                        ' InStr is 1-based, so Remove(index_first - 1) keeps only the text before
                        ' "）". For "AB）CD", index_first is 3 and Remove(2) keeps "AB". The search
                        ' string is empty when there is no "）" or the cut fails.
                        Dim index_first As Integer = InStr(gvP.Item(dtPCol平台名稱, e.RowIndex).Value, "）")
                        If index_first <> 0 Then
                            Try
                                str商品規格 = gvP.Item(dtPCol平台名稱, e.RowIndex).Value.ToString.Trim.Remove(index_first - 1)

                                str商品規格 = str商品規格.Replace(fw("（規格名稱: "), "")
                                str商品規格 = str商品規格.Replace(fw("未設"), "")

                            Catch ex As Exception
                                str商品規格 = ""
                            End Try
                        Else
                            str商品規格 = ""
                        End If


                        ' A True result means a product was chosen, and dr_fld(1), (2) and (6)
                        ' supply its code, name and combo value. Writing the code cell raises
                        ' gvP_CellValueChanged, which runs its own TBA011 lookup before the next
                        ' lines run.
                        If New frmItemQuest().gHelp(dr_fld, dr_tbl, dt_fld, RET_fld, RET_tbl, False, str商品規格, False, False) = True Then
                            gvP.Item(dtPCol商品代碼, e.RowIndex).Value = dr_fld(1)
                            gvP.Item(dtPCol商品名稱, e.RowIndex).Value = dr_fld(2)
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = dr_fld(6)
                            Call CheckDetailData(gvOrder.CurrentRow.Index, False)
                        End If
                    Catch ex As Exception
                        MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")
                    End Try
                Case dtPCol組合商品
                    Try
                        dr_fld = New String(6) {}
                        dr_tbl = New String(4) {}
                        Dim str商品品名 As String = ""
                        ' Remove(0, index_first + 1) drops everything through both arrows. For
                        ' "AB→→CD", index_first is 3, the first four characters go, and "CD" is
                        ' left as the search text.
                        Dim index_first As Integer = InStr(gvP.Item(dtPCol商品名稱, e.RowIndex).Value, "→→")

                        If index_first <> 0 Then
                            Try
                                str商品品名 = gvP.Item(dtPCol商品名稱, e.RowIndex).Value.ToString.Trim.Remove(0, index_first + 1)

                            Catch ex As Exception
                                str商品品名 = ""
                            End Try
                        Else
                            str商品品名 = ""
                        End If
                        ' This call differs from the product-name case only in its sixth argument
                        ' (True here) and in the search text. On success the combo cell is set to
                        ' the fixed combo label instead of dr_fld(6).
                        If New frmItemQuest().gHelp(dr_fld, dr_tbl, dt_fld, RET_fld, RET_tbl, True, str商品品名, False, False) = True Then
                            gvP.Item(dtPCol商品代碼, e.RowIndex).Value = dr_fld(1)
                            gvP.Item(dtPCol商品名稱, e.RowIndex).Value = dr_fld(2)
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                            Call CheckDetailData(gvOrder.CurrentRow.Index, False)
                        End If
                    Catch ex As Exception
                        MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")
                    End Try
            End Select

        End If

    End Sub
    Private Sub gvP_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellValueChanged
        ' A negative RowIndex is the header row, so header changes are ignored.
        If e.RowIndex >= 0 AndAlso gvP.RowCount > 0 AndAlso gvP.CurrentCell.RowIndex >= 0 Then
            Select Case e.ColumnIndex
                Case dtPCol商品數量, dtPCol商品單價
                    ' Totals are only recomputed for rows that already hold a product code,
                    ' matching the rows RestMaoney counts.
                    If gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim <> "" Then
                        Call RestMaoney()
                    End If
                Case dtPCol商品代碼
                    Dim da As New DataTable
                    ' The query is parameterized on A01. Parameters are cleared before filling and
                    ' again in Finally, so the shared command carries no stale value into its next
                    ' use, even if Fill throws.
                    AdoConn1.objCmd.CommandText = "select A01,C01,C51 from TBA011 where A01=@A01 "
                    AdoConn1.objCmd.Parameters.Clear()
                    AdoConn1.objCmd.Parameters.AddWithValue("@A01", gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim)
                    AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                    Try
                        AdoConn1.objAdapt.Fill(da)
                    Finally
                        AdoConn1.objCmd.Parameters.Clear()
                    End Try
                    ' An unknown code leaves the row unnamed, marked as a failed match and without
                    ' a combo mark.
                    If da.Rows.Count = 0 Then
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = ""
                        gvP.Item(dtPCol比對, e.RowIndex).Value = fw("失敗")
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                    Else
                        'Mono 值相同也會再觸發 CellValueChanged，相同時不寫回
                        If (gvP.Item(dtPCol商品代碼, e.RowIndex).Value & "") <> (da.Rows(0).Item("A01") & "") Then gvP.Item(dtPCol商品代碼, e.RowIndex).Value = da.Rows(0).Item("A01") & ""
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = da.Rows(0).Item("C01") & ""
                        gvP.Item(dtPCol比對, e.RowIndex).Value = fw("比對成功")
                        ' A non-blank C51 in TBA011 is what marks the product as a combo item.
                        If Trim(da.Rows(0).Item("C51") & "") <> "" Then
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                        Else
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                        End If
                    End If
                    Call CheckDetailData(gvOrder.CurrentRow.Index, False)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Handling DataError with an empty body stops the grid from showing its default error dialog
    ''' when a cell value can't be converted.
    ''' </summary>
    Private Sub gvP_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvP.DataError

    End Sub
    Private Sub gvP_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gvP.CellValidating
        ' Blank input is not checked, so a quantity or price cell can be emptied.
        If e.RowIndex >= 0 AndAlso e.FormattedValue.ToString.Length <> 0 Then
            Dim errorMsg As String
            Select Case e.ColumnIndex
                Case dtPCol商品數量
                    If IsNumeric_X(e.FormattedValue.ToString) = False Then
                        errorMsg = fw("錯誤!!數量，請輸入數值，勿輸入全形字體。")
                        gvP.Rows(e.RowIndex).ErrorText = errorMsg
                        ' Setting Cancel keeps the user in the cell, and CancelEdit reverts the
                        ' typed text to the previous value.
                        e.Cancel = True
                        gvP.CancelEdit()
                        MsgBox_fw(errorMsg, MsgBoxStyle.OkOnly, "")
                    End If
                Case dtPCol商品單價
                    If IsNumeric_X(e.FormattedValue.ToString) = False Then
                        errorMsg = fw("錯誤!!金額，請輸入數值，勿輸入全形字體。")
                        gvP.Rows(e.RowIndex).ErrorText = errorMsg
                        e.Cancel = True
                        gvP.CancelEdit()
                        MsgBox_fw(errorMsg, MsgBoxStyle.OkOnly, "")
                    End If
            End Select
        End If
    End Sub
    Private Sub RestMaoney()
        Dim m As New Decimal(0)
        Dim pr As New Decimal(0)
        Dim row As DataRow
        ' Quantities are summed, and each row adds quantity times unit price; 2 units at 100 plus
        ' 3 at 50 gives 5 and 350.
        For Each row In dtP.Rows
            ' Rows without a product code add nothing to the totals.
            If (row("商品代碼") & "") <> "" Then
                pr = pr + row("商品數量")
                m = m + row("商品數量") * row("商品單價")
            End If
        Next
        Labelpro.Text = pr '這是商品數量
        Labelmoney.Text = m
    End Sub
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgain.Click

        ' Resetting swaps btnAgain back to btnIn, clears the order, detail and dtS tables,
        ' re-enables adding and ComboC01, and zeroes the three counters.
        btnIn.Visible = True
        btnAgain.Visible = False
        dtO.Clear()
        dtP.Clear()
        dtS.Clear()
        btnAdd.Enabled = True
        ComboC01.Enabled = True
        Labelorder.Text = "0"
        Labelpro.Text = "0"
        Labelmoney.Text = "0"
    End Sub


End Class
