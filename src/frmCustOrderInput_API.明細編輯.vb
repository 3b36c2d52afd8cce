' Handles editing of the product detail grid gvP, whose rows are also read from dtP.
' Double-clicking the 商品名稱 or 組合商品 column opens frmItemQuest to pick a product. Typing into the
' 商品代碼 column looks the code up in TBA011 and fills the name, match status and combo flag. Each
' product change then calls CheckDetailData for gvOrder's current row. Quantity and price edits
' are checked as numeric before commit and then re-total through RestMaoney, and btnAgain resets
' the whole input session.
Partial Public Class frmCustOrderInput_API
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the 商品名稱 and 組合商品 columns react to a double-click; any other column does nothing.
    ''' </summary>
    Private Sub gvP_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellDoubleClick
        Dim aa As Integer
        If gvP.RowCount = 0 Then Exit Sub
        If gvP.CurrentCell.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dtPCol商品名稱 Then '商品名稱才有作用
            '因應要銷售用名稱查詢(而不是用代碼!複製到時會有進貨量、銷售量等資料，才知道庫存為何~)，故增加定義字串陣列以帶入查詢程式 20120321
            Try
                '以下為所需執行之程式方法
                Dim SendArr2(6), SendArr4(4) As String
                Dim DtRt2 As New System.Data.DataTable '傳回之代碼
                Dim Rtn1Custom As String = ""
                Dim Rtn2Custom As String = ""
                Dim PTStr As String
                PTStr = ""
                ' InStr is 1-based and gives 0 when "）" is absent or the cell is empty, so 0 means
                ' no search hint.
                aa = InStr(gvP.Item(dtPCol平台名稱, e.RowIndex).Value, "）")
                If aa <> 0 Then
                    Try
                        ' Keeps the text before the bracket, e.g. "ABC）DEF" gives aa=4 and
                        ' Remove(3) leaves "ABC".
                        PTStr = gvP.Item(dtPCol平台名稱, e.RowIndex).Value.ToString.Trim.Remove(aa - 1)
                        PTStr = PTStr.Replace(fw("（規格名稱: "), "")
                        PTStr = PTStr.Replace(fw("未設"), "")
                    Catch ex2 As Exception
                        ' Any failure while cutting the text falls back to an empty search hint,
                        ' so the lookup still opens.
                        PTStr = ""
                    End Try
                Else
                    PTStr = ""
                End If
                Dim frm As New frmItemQuest
                ' Writes back only when gHelp returns True, using SendArr2(1) as the code and
                ' SendArr2(2) as the name; False as the sixth argument separates this branch from
                ' the combo branch.
                If frm.gHelp(SendArr2, SendArr4, DtRt2, Rtn1Custom, Rtn2Custom, False, PTStr, False, False) = True Then
                    ' Setting the code raises CellValueChanged, which does its own TBA011 lookup;
                    ' the two lines after it then overwrite the name and clear the combo flag.
                    gvP.Item(dtPCol商品代碼, e.RowIndex).Value = SendArr2(1)
                    gvP.Item(dtPCol商品名稱, e.RowIndex).Value = SendArr2(2)
                    gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                    ' The check uses gvOrder's current row, not the gvP row that was edited.
                    CheckDetailData(Me.gvOrder.CurrentRow.Index, False)
                End If
            Catch ex As Exception
                MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        ElseIf e.ColumnIndex = dtPCol組合商品 Then '組合商品
            Try
                '以下為所需執行之程式方法
                Dim SendArr2(6), SendArr4(4) As String
                Dim DtRt2 As New System.Data.DataTable '傳回之代碼
                Dim Rtn1Custom As String = ""
                Dim Rtn2Custom As String = ""
                Dim PTStr As String
                PTStr = ""
                ' Remove(0, aa + 1) drops everything up to and including the two-character marker,
                ' e.g. "AB→→CD" gives aa=3 and leaves "CD".
                aa = InStr(gvP.Item(dtPCol商品名稱, e.RowIndex).Value, "→→")
                If aa <> 0 Then
                    Try
                        PTStr = gvP.Item(dtPCol商品名稱, e.RowIndex).Value.ToString.Trim.Remove(0, aa + 1)
                    Catch ex2 As Exception
                        PTStr = ""
                    End Try
                Else
                    PTStr = ""
                End If
                Dim frm As New frmItemQuest
                If frm.gHelp(SendArr2, SendArr4, DtRt2, Rtn1Custom, Rtn2Custom, True, PTStr, False, False) = True Then
                    gvP.Item(dtPCol商品代碼, e.RowIndex).Value = SendArr2(1)
                    gvP.Item(dtPCol商品名稱, e.RowIndex).Value = SendArr2(2)
                    ' The row is marked as a combo whatever the code lookup in CellValueChanged
                    ' wrote.
                    gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                    CheckDetailData(Me.gvOrder.CurrentRow.Index, False)
                End If
            Catch ex As Exception
                MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        End If
    End Sub

    Private Sub gvP_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellValueChanged
        If e.RowIndex < 0 Then Exit Sub
        If gvP.RowCount = 0 Then Exit Sub
        If gvP.CurrentCell.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case dtPCol商品數量, dtPCol商品單價
                ' Rows without a code are skipped, but RestMaoney re-totals the whole of dtP, not
                ' just this row.
                If gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim <> "" Then RestMaoney()
                Exit Sub
            Case dtPCol商品代碼
                Dim tmp1 As New System.Data.DataTable
                ' AdoConn1.objCmd is shared, so its parameters are cleared both before and after
                ' this query.
                AdoConn1.objCmd.CommandText = "select A01,C01,C51 from TBA011 where A01=@A01 "
                AdoConn1.objCmd.Parameters.Clear()
                AdoConn1.objCmd.Parameters.AddWithValue("@A01", gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim)
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(tmp1)
                AdoConn1.objCmd.Parameters.Clear()
                ' For an unknown code, the row is marked as failed and CheckDetailData is not run.
                If tmp1.Rows.Count = 0 Then
                    gvP.Item(dtPCol商品名稱, e.RowIndex).Value = ""
                    gvP.Item(dtPCol比對, e.RowIndex).Value = fw("失敗")
                    gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                    Exit Sub
                End If
                ' Writing the stored A01 back replaces whatever was typed with the code as held in
                ' TBA011.
                '代碼相同時不寫回，寫回會再觸發 CellValueChanged(一再遞迴)
                If gvP.Item(dtPCol商品代碼, e.RowIndex).Value & "" <> tmp1.Rows(0).Item("A01") & "" Then gvP.Item(dtPCol商品代碼, e.RowIndex).Value = tmp1.Rows(0).Item("A01") & ""
                gvP.Item(dtPCol商品名稱, e.RowIndex).Value = tmp1.Rows(0).Item("C01") & ""
                gvP.Item(dtPCol比對, e.RowIndex).Value = fw("比對成功")
                ' A non-blank C51 is what marks a product as a combo.
                If Trim(tmp1.Rows(0).Item("C51") & "") <> "" Then
                    gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                Else
                    gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                End If
                CheckDetailData(Me.gvOrder.CurrentRow.Index, False)
        End Select
    End Sub

    ''' <summary>
    ''' An empty handler stops DataGridView from showing its default error dialog for bad cell
    ''' values.
    ''' </summary>
    Private Sub gvP_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvP.DataError

    End Sub

    Private Sub gvP_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gvP.CellValidating
        If e.RowIndex < 0 Then Exit Sub
        ' An empty entry passes validation without the numeric check.
        If e.FormattedValue.ToString.Length = 0 Then Exit Sub
        Dim dstr As String
        Select Case e.ColumnIndex
            Case dtPCol商品數量
                If Not IsNumeric_X(e.FormattedValue.ToString) Then
                    dstr = fw("錯誤!!數量，請輸入數值，勿輸入全形字體。")
                    gvP.Rows(e.RowIndex).ErrorText = dstr
                    ' Cancel keeps focus in the cell, CancelEdit restores the old value, and the
                    ' row error text stays until it is overwritten.
                    e.Cancel = True
                    gvP.CancelEdit()
                    MsgBox_fw(dstr, MsgBoxStyle.OkOnly, "")
                End If
            Case dtPCol商品單價
                If Not IsNumeric_X(e.FormattedValue.ToString) Then
                    dstr = fw("錯誤!!金額，請輸入數值，勿輸入全形字體。")
                    gvP.Rows(e.RowIndex).ErrorText = dstr
                    e.Cancel = True
                    gvP.CancelEdit()
                    MsgBox_fw(dstr, MsgBoxStyle.OkOnly, "")
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Sums dtP rows that have a 商品代碼, e.g. qty 2 at 15.5 plus qty 1 at 10 gives a count of 3 and
    ''' money of 41.
    ''' </summary>
    Private Sub RestMaoney()
        Dim SellMoney As Decimal = 0
        Dim SellCount As Decimal = 0
        For Each r As DataRow In dtP.Rows
            If r.Item("商品代碼") & "" <> "" Then
                SellCount = SellCount + r.Item("商品數量") '考慮數字為有小數位之情況
                SellMoney = SellMoney + CDec(r.Item("商品數量")) * CDec(r.Item("商品單價"))
            End If
        Next
        Me.Labelpro.Text = CStr(SellCount)
        Me.Labelmoney.Text = CStr(SellMoney)
    End Sub

    ''' <summary>
    ''' Returns the form to its pre-import state: swaps the two buttons, zeroes the counters, clears
    ''' the three tables and the message list, and unlocks adding and customer selection.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgain.Click
        btnIn.Visible = True : btnAgain.Visible = False
        lblErr.Text = "0" : lblRt.Text = "0" : lblCount.Text = "0"
        dtO.Clear() : dtP.Clear() : dtS.Clear()
        btnAdd.Enabled = True
        ComboC01.Enabled = True
        Me.List2.Items.Clear() '清除暫存訊息
        Me.Labelorder.Text = "0"
        Me.Labelpro.Text = "0"
        Me.Labelmoney.Text = "0"
    End Sub
End Class
