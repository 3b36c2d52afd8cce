' A modal lookup form: gHelp runs a SQL query through the shared adapter, shows the rows in a
' grid, and waits for the user. Double-clicking a data row marks a pick, and after the dialog
' closes the picked row is copied into the caller's array. The form disposes itself at the end, so
' each instance serves one call.
Option Explicit On
Public Class sHelp

    ''' <summary>
    ''' Set only by a double-click on a data row, and read after ShowDialog returns.
    ''' </summary>
    Dim lReturn As Boolean
    Dim aReturn() As String
    Dim mydt As New DataTable

    ''' <summary>
    ''' Element i+1 of cFname and rColLen describes grid column i. Each aRet slot from index 1 gets
    ''' column i-1 of the picked row.
    ''' </summary>
    Public Function gHelp(ByVal cHname As String, ByVal rStr As String, ByVal cFname() As String, ByVal rColLen() As String, ByRef aRet() As String) As Boolean
        'Mono 在視窗顯示時會重建已繫結表格的欄位；先建立表格，欄位標題與隱藏設定才會保留
        Dim hGrid As IntPtr = DataGridView1.Handle
        lReturn = False

        Dim i As Integer
        Try

            mydt.Clear()
            Fun_Days.AdoConn1.objCmd.CommandText = rStr
            Fun_Days.AdoConn1.objAdapt.SelectCommand = Fun_Days.AdoConn1.objCmd
            Fun_Days.AdoConn1.objAdapt.Fill(mydt)

            myRS.DataSource = mydt
            myRS.ResetBindings(False)
            If myRS.Count > 0 Then

                DataGridView1.DefaultCellStyle.SelectionBackColor = SelectColor
                DataGridView1.Width = Me.Width - 10
                DataGridView1.Height = Me.Height - 35
                DataGridView1.DataSource = myRS.DataSource
                With DataGridView1
                    .RowHeadersWidth = 25
                    ' If UBound(cFname) is 3, columns 0..2 take titles cFname(1)..cFname(3);
                    ' missing columns throw into Catch.
                    For i = 0 To UBound(cFname) - 1
                        .Columns(i).HeaderText = cFname(i + 1)
                        .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        If Trim(rColLen(i + 1) & "") <> "" Then
                            ' "Y" adds the PubNumericGrid format and centers, "N" only centers,
                            ' and anything else keeps the defaults.
                            Select Case Trim(rColLen(i + 1) & "")
                                Case "Y"
                                    .Columns(i).DefaultCellStyle.Format = PubNumericGrid
                                    .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                                Case "N"
                                    .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                            End Select
                        End If
                    Next

                    '自動調整長度
                    If UBound(cFname) = 1 Then
                        .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                        .Columns(0).Width = DataGridView1.Width - 50
                    End If
                End With
                ' Blocks until a double-click or a manual close; only the double-click sets
                ' lReturn.
                Me.ShowDialog()

                If lReturn Then
                    For i = 1 To UBound(aRet)
                        ' Appending "" turns DBNull into an empty string.
                        aRet(i) = myRS.Current(i - 1) & ""
                    Next
                End If
            Else
                ' An empty result is raised as an error so the Catch shows the message, and False
                ' is returned.
                Err.Description = LanguageText("1297")
                Err.Raise(1)
            End If


        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, LanguageText("1298"))
        Finally
            ' The form is disposed even on success, so a new instance is needed for each lookup.
            mydt.Dispose()
            MyBase.Dispose()

        End Try
        Return lReturn
    End Function
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A header double-click gives row -1, so it closes without choosing.
        If e.RowIndex >= 0 Then
            myRS.Position = e.RowIndex
            lReturn = True
        End If
        Me.Close()
    End Sub

    Private Sub sHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = AppFromIcon()
        Text = IIf(titletype, "[" & Name & "]", "") & Text
        SetFontSize(Me)
    End Sub
End Class
