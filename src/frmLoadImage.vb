''' <summary>
''' Shows an image file in a modal dialog sized to the picture, capped at 1024 by 768 with
''' stretching beyond that. gHelp reads the file into a memory stream, sizes the form and picture
''' box, then blocks on ShowDialog. It releases the image and stream only after the dialog returns.
''' Double-clicking the picture closes the form, and closing disposes it.
''' </summary>
Public Class frmLoadImage
    ''' <summary>
    ''' Stays 0 until the first non-minimized resize, so the picture box is fitted to the form only
    ''' once; PrevResizeY is only written.
    ''' </summary>
    Private PrevResizeX As Long = 0
    Private PrevResizeY As Long = 0

    Public Function gHelp(ByVal cRFileImage As String) As Boolean
        ' A missing file clears the picture without showing anything; every path returns True.
        If Not My.Computer.FileSystem.FileExists(cRFileImage) Then
            PictureBox1.Image = Nothing
            Return True
        End If

        Try
            With PictureBox1
                Dim bytes() As Byte = My.Computer.FileSystem.ReadAllBytes(cRFileImage)
                Dim mstream As New System.IO.MemoryStream(bytes)

                ' The image keeps reading from this stream, so the stream is disposed only after
                ' the image.
                Dim img As Image = Image.FromStream(mstream)
                .Image = img
                ' For a 1100x600 image, 1120 exceeds 1024, so the form is capped and the picture
                ' stretched; an 800x600 image gives an 820x650 form.
                If .Image.Width + 20 > 1024 Or .Image.Height + 50 > 768 Then
                    .Width = 1004
                    .Height = 718
                    .SizeMode = PictureBoxSizeMode.StretchImage
                    Me.Width = 1024
                    Me.Height = 768
                Else
                    Me.Width = .Image.Width + 20
                    Me.Height = .Image.Height + 50
                    .SizeMode = PictureBoxSizeMode.Normal
                End If
                Me.ShowDialog()
                img.Dispose()
                mstream.Dispose()
            End With
        Catch ex As Exception
            ' Any load failure, such as a file that is not an image, shows a message and clears
            ' the picture.
            Fun_Days.MsgBox_fw("圖片讀取錯誤!!", MsgBoxStyle.OkOnly, "")
            PictureBox1.Image = Nothing
        End Try

        Return True
    End Function

    Private Sub frmLoadImage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmLoadImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = MBastIn.AppFromIcon

        Dim cRTitle As String = ""
        cRTitle = Fun_frmAuto.fw("※※點擊2下關閉")
        Me.Text = IIf(Fun_Days.titletype = True, "[" & Me.Name & "]", "") & cRTitle


        Fun_frmAuto.SetFontSize(Me)
        Fun_Days.ms_ttf(Me, "微軟正黑體")
    End Sub

    Private Sub frmLoadImage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If

        If PrevResizeX = 0 Then
            PrevResizeX = Me.Size.Width
            PrevResizeY = Me.Size.Height
            PictureBox1.Width = Me.Size.Width - 2
            PictureBox1.Height = Me.Size.Height - PictureBox1.Top - 2
        End If
    End Sub

    Private Sub PictureBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        Me.Close()
    End Sub

End Class
