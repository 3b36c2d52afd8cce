''' <summary>
''' 程式啟動：啟動畫面、登入載入的人員與系統參數、主選單。
''' </summary>
<Collection("StandIn")>
Public Class StartTests

    <Fact>
    Public Sub 啟動畫面取得專案資源中的背景圖()
        Using f As New SeltaLor.frmLogImage
            Assert.NotNull(f.BackgroundImage)
        End Using
    End Sub

    <Fact>
    Public Sub 登入後主選單列出平台商店()
        Assert.NotEqual("", SeltaLor.Fun_Days.strUserName)
        Using f As New SeltaLor.frmMenu
            f.Show()
            Application.DoEvents()
            Assert.True(f.Visible)
            Assert.Equal(2, f.ComboShop.Items.Count)
        End Using
    End Sub

End Class
