''' <summary>
''' 程式啟動：啟動畫面與主選單。
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub 啟動畫面取得專案資源中的背景圖()
        Using f As New SeltaLor.frmLogImage
            Assert.NotNull(f.BackgroundImage)
        End Using
    End Sub

    <Fact>
    Public Sub 主選單可以開啟()
        Using f As New SeltaLor.frmMenu
            f.Show()
            Application.DoEvents()
            Assert.True(f.Visible)
        End Using
    End Sub

End Class
