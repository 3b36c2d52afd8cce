''' <summary>
''' 程式啟動：啟動畫面、登入載入的人員與系統參數、主選單。
''' </summary>
<Collection("StandIn")>
Public Class StartTests

    <Fact>
    Public Sub 啟動畫面取得專案資源中的背景圖()
        ' The form is only constructed, never shown, so the background image must already be set
        ' by its constructor.
        Using f As New SeltaLor.frmLogImage
            Assert.NotNull(f.BackgroundImage)
        End Using
    End Sub

    <Fact>
    Public Sub 登入後主選單列出平台商店()
        ' Filled by the fixture's login; an empty name means login loaded no user.
        Assert.NotEqual("", SeltaLor.Fun_Days.strUserName)
        Using f As New SeltaLor.frmMenu
            f.Show()
            ' Lets Load and queued messages run before Visible and the shop list are checked.
            Application.DoEvents()
            Assert.True(f.Visible)
            Assert.Equal(2, f.ComboShop.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub 主選單開的Excel訂單匯入按關閉後_主選單仍可使用()
        ' done makes the handler act on the first frmCustOrderInput only; every other form returns
        ' False and is left unhandled here.
        Dim done As Boolean = False
        Using f As New SeltaLor.frmMenu, d As New Dialogs(Function(frm)
                                                                If done OrElse Not TypeOf frm Is SeltaLor.frmCustOrderInput Then Return False
                                                                done = True
                                                                ' Deferred with BeginInvoke so the close click runs
                                                                ' from the dialog's own message loop, after it is
                                                                ' up.
                                                                frm.BeginInvoke(New Action(Sub() DirectCast(frm, SeltaLor.frmCustOrderInput).btnClose.PerformClick()))
                                                                Return True
                                                            End Function)
            f.Show()
            Application.DoEvents()
            ' The asserts after the click check that the dialog was met and closed, and that the
            ' menu is enabled again afterwards.
            f.btnCustOrderInput.PerformClick()
            Assert.True(done)
            Assert.True(f.Enabled)
        End Using
    End Sub

End Class
