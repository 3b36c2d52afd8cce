' Supports editing of the gvP detail grid for the order shown in gvOrder. Double-clicking the
' product-name or combo column opens the frmItemQuest lookup, seeded with text cut from the row,
' and writes the chosen code and name back. Writing a product code fires CellValueChanged, which
' looks the code up in TBA011 to fill the name, match status and combo flag, then re-checks the
' current order row through CheckDetailData. Changing quantity or price recomputes the totals from
' dtP, and btnAgain clears every table and counter for a new run.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports MomoSDK
Imports System.Security.Cryptography

Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    Private Sub gvP_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellDoubleClick
        If gvP.RowCount <= 0 Then Return
        If gvP.CurrentCell.RowIndex < 0 Then Return

        Select Case e.ColumnIndex
            Case dtPCol商品名稱
                Try
                    Dim rStr7(6) As String
                    Dim ReturnArr(4) As String

                    Dim xGrp As New DataTable
                    Dim cGrp1 As String = ""
                    Dim cGrp2 As String = ""


                    Dim mo As String = ""
                    Dim mo1 As Integer
                    mo = gvP.Item(dtPCol平台名稱, e.RowIndex).Value
                    ' InStr is 1-based and returns 0 when the full-width closing parenthesis is
                    ' absent, so any nonzero position counts as True and only then is the text
                    ' trimmed.
                    mo1 = InStr(mo, "）")
                    If mo1 Then
                        Try
                            ' Remove(mo1 - 1) keeps only the characters before the parenthesis;
                            ' for example, a parenthesis at position 8 keeps the first 7
                            ' characters. Any failure here just leaves the search text empty.
                            mo = gvP.Item(dtPCol平台名稱, e.RowIndex).Value.ToString().Trim().Remove(mo1 - 1)
                            ' Stripping the prefix label and the placeholder text leaves only the
                            ' remaining text as the lookup's search text.
                            mo = mo.Replace(fw("（規格名稱: "), "")
                            mo = mo.Replace(fw("未設"), "")
                        Catch ex As Exception
                            mo = ""
                        End Try
                    Else
                        mo = ""
                    End If

                    ' The sixth argument is False here and True in the combo branch. On a True
                    ' result, rStr7(1) and rStr7(2) hold the chosen code and name.
                    If New frmItemQuest().gHelp(rStr7, ReturnArr, xGrp, cGrp1, cGrp2, False, mo, False, False) Then
                        ' Assigning the code fires gvP_CellValueChanged, which fills name and
                        ' combo from TBA011. The next two lines run afterwards, so their values
                        ' win.
                        gvP.Item(dtPCol商品代碼, e.RowIndex).Value = rStr7(1)
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = rStr7(2)
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                        CheckDetailData(gvOrder.CurrentRow.Index, False)
                    End If

                Catch ex As Exception
                    MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")
                End Try

            Case dtPCol組合商品
                Try
                    Dim rStr7(6) As String
                    Dim ReturnArr(4) As String
                    Dim c As Integer

                    Dim xGrp As New DataTable
                    Dim cGrp1 As String = ""
                    Dim cGrp2 As String = ""

                    Dim mo As String = ""

                    mo = gvP.Item(dtPCol商品名稱, e.RowIndex).Value
                    ' The text after the double arrow becomes the search text. For "AB→→CD", c is
                    ' 3, and Remove(0, 4) drops both arrows and leaves "CD".
                    c = InStr(mo, "→→")
                    If c Then
                        Try
                            mo = gvP.Item(dtPCol商品名稱, e.RowIndex).Value.ToString().Trim().Remove(0, c + 1)
                        Catch ex As Exception
                            mo = ""
                        End Try
                    Else
                        mo = ""
                    End If

                    If New frmItemQuest().gHelp(rStr7, ReturnArr, xGrp, cGrp1, cGrp2, True, mo, False, False) Then
                        gvP.Item(dtPCol商品代碼, e.RowIndex).Value = rStr7(1)
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = rStr7(2)
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                        CheckDetailData(gvOrder.CurrentRow.Index, False)
                    End If
                Catch ex As Exception
                    MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")
                End Try

        End Select
    End Sub

    Private Sub gvP_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellValueChanged
        ' Negative row indexes come from header cells, which hold no detail data.
        If e.RowIndex < 0 Then Return

        If gvP.RowCount <= 0 Then Return
        If gvP.CurrentCell.RowIndex < 0 Then Return
        Select Case e.ColumnIndex
            Case dtPCol商品數量, dtPCol商品單價
                ' Rows without a product code are left out of the totals.
                If gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim <> "" Then
                    RestMaoney()
                    Exit Sub
                End If
            Case dtPCol商品代碼
                Dim xGrp As New DataTable

                ' The typed code is matched exactly against A01. C51 is read only to decide
                ' whether the item is a combo product.
                AdoConn1.objCmd.CommandText = "select A01,C01,C51 from TBA011 where A01=@A01 "
                AdoConn1.objCmd.Parameters.Clear()
                AdoConn1.objCmd.Parameters.AddWithValue("@A01", gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim)
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(xGrp)
                ' Clearing the parameters again leaves the shared command clean for its next user.
                AdoConn1.objCmd.Parameters.Clear()

                ' An unknown code blanks the name and combo flag and marks the row as a failed
                ' match.
                If xGrp.Rows.Count = 0 Then
                    gvP.Item(dtPCol商品名稱, e.RowIndex).Value = ""
                    gvP.Item(dtPCol比對, e.RowIndex).Value = "失敗"
                    gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                Else
                    'Mono 值相同也會再觸發 CellValueChanged，相同時不寫回
                    If (gvP.Item(dtPCol商品代碼, e.RowIndex).Value & "") <> (xGrp.Rows(0)("A01") & "") Then gvP.Item(dtPCol商品代碼, e.RowIndex).Value = xGrp.Rows(0)("A01") & ""
                    gvP.Item(dtPCol商品名稱, e.RowIndex).Value = xGrp.Rows(0)("C01") & ""
                    gvP.Item(dtPCol比對, e.RowIndex).Value = fw("比對成功")
                    ' A non-blank C51 is what marks an item as a combo product.
                    If Trim(xGrp.Rows(0)("C51") & "") <> "" Then
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                    Else
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                    End If
                End If
                ' Without a current order row there is nothing to re-check.
                If gvOrder.CurrentRow Is Nothing Then Exit Sub

                CheckDetailData(gvOrder.CurrentRow.Index, False)
        End Select

    End Sub

    ''' <summary>
    ''' Because an empty handler exists, the grid does not show its own DataError dialog.
    ''' </summary>
    Private Sub gvP_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvP.DataError

    End Sub

    Private Sub gvP_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gvP.CellValidating
        If e.RowIndex < 0 Then Exit Sub
        Dim ss As String
        ' An empty cell passes validation unchanged.
        If e.FormattedValue.ToString.Length = 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case dtPCol商品數量
                If Not Fun_App.IsNumeric_X(e.FormattedValue.ToString()) Then

                    ss = fw("錯誤!!數量，請輸入數值，勿輸入全形字體。")
                    gvP.Rows(e.RowIndex).ErrorText = ss 'DataGridView 的 Rows 屬性
                    ' Cancelling keeps focus in the cell, and CancelEdit restores its previous
                    ' value before the message appears.
                    e.Cancel = True
                    gvP.CancelEdit() ' cancel current edit
                    MsgBox_fw(ss, MsgBoxStyle.OkOnly, "")
                End If
            Case dtPCol商品單價
                If Not Fun_App.IsNumeric_X(e.FormattedValue.ToString()) Then

                    ss = fw("錯誤!!金額，請輸入數值，勿輸入全形字體。")
                    gvP.Rows(e.RowIndex).ErrorText = ss 'DataGridView 的 Rows 屬性

                    e.Cancel = True
                    gvP.CancelEdit() ' cancel current edit
                    MsgBox_fw(ss, MsgBoxStyle.OkOnly, "")

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Quantities are summed, and each row adds quantity times unit price. For example, rows
    ''' (2, 100) and (1, 50) give 3 items and 250.
    ''' </summary>
    Private Sub RestMaoney()
        Dim Moneys As Decimal = 0
        Dim Pros As Decimal = 0
        ' The totals read the bound table dtP rather than the grid cells, and only rows with a
        ' product code count.
        For Each rR As System.Data.DataRow In dtP.Rows
            If rR("商品代碼") & "" <> "" Then
                Pros += rR("商品數量")
                Moneys += rR("商品數量") * rR("商品單價")
            End If
        Next
        Labelpro.Text = Pros
        Labelmoney.Text = Moneys
    End Sub

    ''' <summary>
    ''' The layout is reset for a new import: btnIn returns in place of btnAgain, all three tables
    ''' are emptied, and every counter label goes back to "0".
    ''' </summary>
    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnAgain.Click
        btnIn.Visible = True
        btnAgain.Visible = False

        lblErr.Text = "0"
        lblRt.Text = "0"
        lblCount.Text = "0"
        dtO.Clear()
        dtP.Clear()
        dtS.Clear()
        btnAdd.Enabled = True
        ComboC01.Enabled = True
        List2.Items.Clear()

        Labelorder.Text = "0"
        Labelpro.Text = "0"
        Labelmoney.Text = "0"

    End Sub
End Class
