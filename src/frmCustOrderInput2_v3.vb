' Handles product-line editing on the gvP grid of a customer order entry form and keeps the total
' labels up to date. Double-clicking the name or combination column opens a product picker.
' Setting the product code cell looks the code up in TBA011 and fills in the name, match status
' and combination mark, then calls CheckDetailData. Quantity and price edits must pass a numeric
' check before they are committed, and RestMaoney then totals them from dtP. chggrid sets column
' sizing, sorting and freezing for each grid, btnClear_Click resets the tables and counters, and
' suball totals orders, quantities and money including services.
Partial Public Class frmCustOrderInput2
    Inherits System.Windows.Forms.Form

    Private Sub gvP_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellDoubleClick
        If gvP.RowCount <= 0 OrElse gvP.CurrentCell.RowIndex < 0 Then Exit Sub

        Dim ss1(), ss2() As String, dtTmp As New DataTable, tmpstr1 As String = "", tmpstr2 As String = ""
        Dim col_idx As Integer = e.ColumnIndex

        Select Case col_idx
            Case dtPCol商品名稱
                Try
                    ReDim ss1(6), ss2(4)
                    ' gHelp fills ss1 by reference: index 1 is used as the code and index 2 as the
                    ' name. The only difference from the combination branch is this sixth argument
                    ' being False.
                    If New frmItemQuest().gHelp(ss1, ss2, dtTmp, tmpstr1, tmpstr2, False, "", False, False) Then
                        ' Setting the code raises CellValueChanged, whose lookup fills the name
                        ' and combination mark from TBA011; the two writes that follow then
                        ' overwrite those with the picker's values.
                        gvP.Item(dtPCol商品代碼, e.RowIndex).Value = ss1(1)
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = ss1(2)
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = String.Empty
                        CheckDetailData()
                    End If
                Catch ex As Exception
                    ShowMsg(Me, ex, Err, "", False)
                End Try
            Case dtPCol組合商品
                Try
                    ReDim ss1(6), ss2(4)
                    If New frmItemQuest().gHelp(ss1, ss2, dtTmp, tmpstr1, tmpstr2, True, "", False, False) Then
                        gvP.Item(dtPCol商品代碼, e.RowIndex).Value = ss1(1)
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = ss1(2)
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                        CheckDetailData()
                    End If
                Catch ex As Exception
                    ShowMsg(Me, ex, Err, "", False)
                End Try
        End Select
    End Sub

    Private Sub gvP_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellValueChanged
        If gvP.RowCount <= 0 OrElse gvP.CurrentCell.RowIndex < 0 Then Exit Sub

        Select Case e.ColumnIndex
            Case dtPCol商品數量, dtPCol商品單價
                ' Quantity or price edits on a row with no product code do not retotal, which
                ' matches RestMaoney skipping such rows.
                If gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim = "" Then Exit Sub
                RestMaoney()

            Case dtPCol商品代碼
                Dim dt As New DataTable
                ' The command object is shared through AdoConn1, so its parameters are cleared
                ' both before and after the query to leave no stale @A01.
                AdoConn1.objCmd.Parameters.Clear()
                AdoConn1.objCmd.CommandText = "select A01,C01,C51 from TBA011 where A01=@A01 "
                AdoConn1.objCmd.Parameters.AddWithValue("@A01", gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim)
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(dt)
                AdoConn1.objCmd.Parameters.Clear()
                ' An unknown code blanks the name and combination mark, so the row cannot keep a
                ' previous product's data.
                If dt.Rows.Count = 0 Then
                    gvP.Item(dtPCol商品名稱, e.RowIndex).Value = ""
                    gvP.Item(dtPCol比對, e.RowIndex).Value = "失敗"
                    gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                Else
                    ' Mono 的 DataGridView 設相同值也會再觸發 CellValueChanged，值不同才寫回
                    If gvP.Item(dtPCol商品代碼, e.RowIndex).Value & "" <> dt.Rows(0)("A01") & "" Then gvP.Item(dtPCol商品代碼, e.RowIndex).Value = dt.Rows(0)("A01") & ""
                    gvP.Item(dtPCol商品名稱, e.RowIndex).Value = dt.Rows(0)("C01") & ""
                    gvP.Item(dtPCol比對, e.RowIndex).Value = fw("比對成功")

                    ' A non-blank C51 is what marks the product as a combination item.
                    If Trim(dt.Rows(0)("C51") & "") <> String.Empty Then
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = fw("組合品")
                    Else
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = String.Empty
                    End If
                End If
                CheckDetailData()
        End Select
    End Sub

    ''' <summary>
    ''' Handling DataError with an empty body stops the grid from showing its default error dialog
    ''' when a cell value cannot be converted.
    ''' </summary>
    Private Sub gvP_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvP.DataError
    End Sub

    Private Sub gvP_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles gvP.CellValidating
        ' Empty text is accepted without any numeric check.
        If e.FormattedValue.ToString.Length = 0 Then Exit Sub
        Dim abc As String
        Select Case e.ColumnIndex
            Case dtPCol商品數量
                If Not IsNumeric_X(e.FormattedValue.ToString) Then
                    abc = fw("錯誤!!數量，請輸入數值，勿輸入全形字體。")
                    gvP.Rows(e.RowIndex).ErrorText = abc
                    ' Cancel keeps the cell in edit mode and CancelEdit restores its previous
                    ' value, so the rejected text is not committed.
                    e.Cancel = True
                    gvP.CancelEdit()

                    MsgBox_fw(abc, MsgBoxStyle.OkOnly, "")
                    Exit Sub
                End If
            Case dtPCol商品單價
                If Not IsNumeric_X(e.FormattedValue.ToString) Then
                    abc = fw("錯誤!!金額，請輸入數值，勿輸入全形字體。")
                    gvP.Rows(e.RowIndex).ErrorText = abc
                    e.Cancel = True
                    gvP.CancelEdit()

                    MsgBox_fw(abc, MsgBoxStyle.OkOnly, "")
                End If

        End Select
    End Sub

    Private Sub RestMaoney()
        Dim tmpMoney As Decimal = 0, tmpPro As Decimal = 0

        ' Only rows with a product code count; the money label is the sum of quantity times unit
        ' price.
        For Each r As DataRow In dtP.Rows
            If r("商品代碼") & "" <> "" Then
                tmpPro += r("商品數量")
                tmpMoney += CDec(r("商品數量")) * CDec(r("商品單價"))
            End If
        Next
        ' Example: rows with (qty 2, price 10) and (qty 3, price 5) give Labelpro 5 and Labelmoney
        ' 35.
        Labelpro.Text = tmpPro
        Labelmoney.Text = tmpMoney
    End Sub


    ''' <summary>
    ''' Returns the form to its starting state: btnOpen and btnIn reappear, btnAgain hides, every
    ''' counter label reads zero and dtO, dtP and dtS are emptied.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgain.Click
        btnOpen.Visible = True
        btnIn.Visible = True
        btnAgain.Visible = False
        lblErr.Text = "0"
        lblRt.Text = "0"
        lblCount.Text = "0"
        dtO.Clear()
        dtP.Clear()
        dtS.Clear()
        btnAdd.Enabled = True
        ComboC122.Enabled = True
        List2.Items.Clear()
        Labelorder.Text = "0"
        Labelpro.Text = "0"
        Labelmoney.Text = "0"
    End Sub

    Private Sub chggrid(ByRef dg1 As DataGridView)
        Dim i1 As Integer = 0
        For i1 = 0 To dg1.Columns.Count - 1
            If dg1.Name = "gvOrder" Then
                ' dtOColDL is left out of AllCells sizing so the fixed width of 90 set below
                ' holds.
                If i1 <> dtOColDL Then dg1.Columns(i1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Else
                dg1.Columns(i1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If

            dg1.Columns(i1).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' dtOCol編號 is hidden on every grid passed in, so each grid given here needs a column at
        ' that index.
        dg1.Columns(dtOCol編號).Visible = False
        Select Case dg1.Name
            Case "gvOrder"
                ' Freezing column 4 also freezes every column to its left during horizontal
                ' scrolling.
                dg1.Columns(4).Frozen = True     '商品代碼
                dg1.Columns(dtOColDL).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dg1.Columns(dtOColDL).Width = 90

                dg1.Columns(dt0Col明細).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Case "gvP"
                dg1.Columns(3).Frozen = True     '商品代碼
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Unlike RestMaoney, sums every dtP row whether or not it has a code, and adds each dtS
    ''' service price to the money total. Example: 2 orders, products (2 × 10) and (3 × 5), and one
    ''' service at 100 give o1 2, p1 5, s1 135.
    ''' </summary>
    Private Sub suball(ByRef o1 As Double, ByRef p1 As Double, ByRef s1 As Double)
        o1 = 0
        p1 = 0
        s1 = 0
        Dim i1 As Integer = 0
        o1 = dtO.Rows.Count
        For i1 = 0 To dtP.Rows.Count - 1
            p1 = p1 + Convert.ToDouble(dtP.Rows(i1)("商品數量").ToString)
            s1 = s1 + (Convert.ToDouble(dtP.Rows(i1)("商品數量").ToString) * Convert.ToDouble(dtP.Rows(i1)("商品單價").ToString))
        Next
        For i1 = 0 To dtS.Rows.Count - 1
            s1 = s1 + Convert.ToDouble(dtS.Rows(i1)("服務單價").ToString)
        Next
    End Sub

End Class
