Partial Public Class frmItemAddshopee2_V2
    Inherits System.Windows.Forms.Form

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)
        Try
            ' Maximum is one more than the row count, so one step per row never passes it; 10 rows
            ' give Maximum 11 and the last step reaches 10.
            ProgressBar1.Maximum = mydt.Rows.Count + 1
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            Label14.Text = mydt.Rows.Count
            Label14.Refresh()
            Label11.Text = "0"
            Label11.Refresh()
            Panel2.Visible = True
            Panel2.Refresh()
            ' The grid stays hidden while rows are restyled, and the Finally block shows it again
            ' even if the loop throws.
            DataGridView4.Visible = False
            Application.DoEvents()


            For i = 0 To mydt.Rows.Count - 1
                ' Row i of mydt is styled through row i of DataGridView4, so both must list rows
                ' in the same order.
                mydt.Rows(i)("CK") = CheckBox1.Checked
                If CDbl(mydt.Rows(i)("CK").ToString.Trim) = 1 Then
                    DataGridView4.Rows(i).DefaultCellStyle.ForeColor = GridSelectColor
                    DataGridView4.Rows(i).DefaultCellStyle.SelectionForeColor = GridSelectColor
                Else
                    DataGridView4.Rows(i).DefaultCellStyle.ForeColor = Color.Black
                    DataGridView4.Rows(i).DefaultCellStyle.SelectionForeColor = Color.Black
                End If

                BP1(1)
                ' Messages are pumped on rows 0, 4, 8 and so on, not on every row.
                If (i Mod 4 = 0) Then Application.DoEvents()
            Next
            ProgressBar1.Value = 0
            Label14.Text = "0"
            Label14.Refresh()
            Label11.Text = "0"
            Label11.Refresh()
            Panel2.Visible = False
            Panel2.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            DataGridView4.Visible = True
            Application.DoEvents()
        End Try
    End Sub

    Private Sub btnQry_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Errors are swallowed here, so a failed step never stops the row loop. BP2P does the same
    ''' steps but lets errors through.
    ''' </summary>
    Private Sub BP1(ByVal step1 As Integer)
        Try

            If step1 = 1 Then
                ProgressBar1.Value = ProgressBar1.Value + 1
                ProgressBar1.Refresh()
                ' Label11 holds the counter as text and must start at "0".
                Label11.Text = Convert.ToInt32(Label11.Text) + 1
                Label11.Refresh()
                Label12.Text = " / "
                Label12.Refresh()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BN1()
        ShowGrid(0)
        ProgressBar1.Value = 0
        Panel2.Visible = False
    End Sub

    Private Sub sub1()

    End Sub
    Private Sub BP2P(ByVal step1 As Integer)
        If step1 = 1 Then
            ProgressBar1.Value = ProgressBar1.Value + 1
            ProgressBar1.Refresh()
            Label11.Text = Convert.ToInt32(Label11.Text) + 1
            Label11.Refresh()
            Label12.Text = " / "
            Label12.Refresh()
        End If
    End Sub

    Private Sub BP2E()
        Panel2.Visible = False
        Labelcount.Text = fw("共 ") & mydt.Rows.Count & fw(" 筆")
        MsgBox_fw(fw("整批修改成功"), MsgBoxStyle.OkOnly, "")
        ProgressBar1.Value = 0
    End Sub

End Class
