''' <summary>
''' 主選單：每個沒有其他畫面開啟的作業，在這裡有一個按鈕；需要平台商店或匯入類型的作業，由上方選取。
''' </summary>
Public Class frmMenu

    ''' <summary>
    ''' Sets the window icon and a title that ends with the user name, then fills the two pickers.
    ''' The shop picker is loaded from TBA142 and the import-type picker from fixed code/name
    ''' arrays. Every handler below reads one of these two pickers.
    ''' </summary>
    Private Sub frmMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MBastIn.AppFromIcon
        Me.Text = "SeltaLor " & strUserName

        Dim dt As New DataTable
        ' The display column joins the right-trimmed platform code, shop number and name with
        ' single spaces. For example, A01 "shopee_API ", A02 "123" and C02 "Shop" become
        ' "shopee_API 123 Shop". The raw A01, A02 and C02 columns stay in each row so pri_商店 can
        ' read them.
        Fun_GetData(AdoConn1, "select A01,A02,C02,rtrim(A01)+' '+rtrim(A02)+' '+rtrim(C02) as 顯示 from TBA142 order by A01,A02", dt, False)
        ComboShop.DataSource = dt
        ComboShop.DisplayMember = "顯示"
        ' Only A02 is the bound value, so handlers that need the platform code or name read them
        ' from the selected row through pri_商店 rather than from SelectedValue.
        ComboShop.ValueMember = "A02"
        '匯入類型(frmCustOrderInput 的轉入代碼)與平台名稱
        ComboListsNotDB(ComboType, New String() { _
            "mallyahoo", "bidyahoo", "ruten", "shopee", "shopee_", "shopee_24h", "shopee_24h(非寄倉)", _
            "momoshop", "momoshopSB", "momo購物超取", "momoC1105", "Mo店宅配", "Mo店超商", "Mo店宅配(非整合)", "myacg", _
            "pcstore", "PCStation", "pchomeWH", "citysocial", "books", "Taobao", "pinkoi", "pinkoiFR", _
            "shopline", "udesign", "market", "lotte", "Friday", "Friday宅配", "Pcone", "Pcone711", "Trplus", _
            "Crazymike", "lolo", "loloNew", "WIX", "WIXNew", "EHS", "7ELEVENeasy", "meetshop", "superlihi", _
            "jambo", "91App", "EasyStore", "iplusonego", "1Shop", "Line購物", "JooShop", "購麻吉", "LiteShop", _
            "iOpenMall", "小樹購", "WACA", "SHOP2000", "i開店", "天天樂活", "Showmore"}, New String() { _
            "雅虎購物中心", "雅虎拍賣", "露天拍賣", "蝦皮購物(舊版)", "蝦皮購物", "蝦皮超商寄件", "蝦皮24h(非寄倉)", "MOMO購物網", "MOMO超取", _
            "momo購物超取", "momo購物訂單明細表", "Mo店+宅配", "Mo店+超商", "Mo店+宅配(非整合)", "買動漫", "PChome商店街", "PChome 24h", _
            "PChome寄倉", "citiesocial", "博客來", "淘寶", "Pinkoi", "Pinkoi(FR)", "SHOPLINE", "udesign", "尚青購", _
            "樂天市場", "friDay購物", "friDay購物宅配", "松果購物", "松果購物超商", "特力屋", "瘋狂賣客", "樂樂購", "樂樂購(新版)", "WIX(舊版)", _
            "WIX", "東森購物", "7-11賣貨便", "meepShop", "SuperLiHi", "就醬播", "91APP", "EasyStore", "愛+1", _
            "1Shop一頁商店", "LINE購物", "JooShop", "購麻吉", "LiteShop", "iOpenMall", "小樹購", "WACA", "SHOP2000", _
            "i開店", "天天樂活", "Showmore"})
    End Sub

    '選取的商店：平台代碼(A01)、商店號碼(A02)、名稱
    Private Function pri_商店(ByVal rField As String) As String
        ' With no selected row (for example when TBA142 returns nothing), every field comes back
        ' as "". Callers treat an empty A02 as "no shop" and stop.
        If ComboShop.SelectedItem Is Nothing Then Return ""
        Return Trim(CType(ComboShop.SelectedItem, DataRowView)(rField))
    End Function

    Private Sub btnItemQuest_Click(sender As Object, e As EventArgs) Handles btnItemQuest.Click
        ' aRet holds indexes 0 to 6 and aSelFlag holds 0 to 4. After the dialog, only aRet(1) and
        ' aRet(2) are read, and only when gHelp returns True.
        Dim aRet(6) As String
        Dim aSelFlag(4) As String
        Dim tb As New DataTable
        Dim tx1 As String = "", tx2 As String = ""
        Using f As New frmItemQuest
            If f.gHelp(aRet, aSelFlag, tb, tx1, tx2) Then LabMsg.Text = Trim(aRet(1)) & " " & Trim(aRet(2))
        End Using
    End Sub

    Private Sub btnPhraseTBA014_Click(sender As Object, e As EventArgs) Handles btnPhraseTBA014.Click
        Dim f As New frmPhraseAll
        f.Owner = Me
        f.gHelp("TBA014")
    End Sub

    Private Sub btnPhraseTBB009AC_Click(sender As Object, e As EventArgs) Handles btnPhraseTBB009AC.Click
        Dim f As New frmPhraseAll
        f.Owner = Me
        f.gHelp("TBB009AC")
    End Sub

    Private Sub btnGetHelp_Click(sender As Object, e As EventArgs) Handles btnGetHelp.Click
        ' Concatenating with "" turns a Nothing result into an empty string before it reaches the
        ' label.
        LabMsg.Text = ShowHelp.GetHelp("1", "COL1") & ""
    End Sub

    Private Sub btnLoadImage_Click(sender As Object, e As EventArgs) Handles btnLoadImage.Click
        Using dlg As New OpenFileDialog
            ' The description and the pattern are the same four extensions, so the dialog lists
            ' only jpg, png, bmp and gif files.
            dlg.Filter = "*.jpg;*.png;*.bmp;*.gif|*.jpg;*.png;*.bmp;*.gif"
            ' The viewer is created only when the user confirms a file, and it receives the full
            ' path.
            If dlg.ShowDialog(Me) = DialogResult.OK Then Call New frmLoadImage().gHelp(dlg.FileName)
        End Using
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Fun_App.get_teach("N19")
    End Sub

    Private Sub btnCustOrderSet_Click(sender As Object, e As EventArgs) Handles btnCustOrderSet.Click
        ' An empty import code means nothing usable is selected, so no dialog opens.
        If Trim(ComboType.SelectedValue) = "" Then Exit Sub
        Using f As New frmCustOrderSet
            ' The second argument is this window's title ("SeltaLor " plus the user name).
            ' btnCustOrderInput passes a fixed caption in that position instead.
            f.gHelp(ComboType.SelectedValue, Me.Text, ComboType.Text)
        End Using
    End Sub

    Private Sub btnCustOrderSet4_Click(sender As Object, e As EventArgs) Handles btnCustOrderSet4.Click
        Dim sYN As String = "", s據點 As String = ""
        ' Requires a selected shop. The platform code, shop number and name are then each read
        ' again from the same selected row.
        If pri_商店("A02") = "" Then Exit Sub
        Using f As New frmCustOrderSet4
            ' sYN and s據點 start empty. They appear in the label only when the dialog's gHelp
            ' returns True.
            If f.gHelp(pri_商店("A01"), pri_商店("A02"), pri_商店("C02"), sYN, s據點) Then LabMsg.Text = sYN & " " & s據點
        End Using
    End Sub

    Private Sub btnCustOrderSet5_Click(sender As Object, e As EventArgs) Handles btnCustOrderSet5.Click
        Dim sYN As String = "", s據點 As String = ""
        If pri_商店("A02") = "" Then Exit Sub
        Using f As New frmCustOrderSet5
            ' Follows the same selected-shop rule and result display as btnCustOrderSet4, but
            ' opens frmCustOrderSet5.
            If f.gHelp(pri_商店("A01"), pri_商店("A02"), pri_商店("C02"), sYN, s據點) Then LabMsg.Text = sYN & " " & s據點
        End Using
    End Sub

    '訂單助手(A)或庫存助手(B)的異常紀錄
    Private Sub btnHelpDB_Click(sender As Object, e As EventArgs) Handles btnHelpDB.Click, btnHelpDBB.Click
        ' A connection is opened on each click. If OpenDB fails, its message is shown and the
        ' handler exits before any use or Close of db.
        Dim db As ClassMSDB = Nothing
        Dim msg As String = ""
        If Not OpenDB(db, msg) Then
            MsgBox_fw(msg)
            Exit Sub
        End If
        ' One handler serves both buttons: btnHelpDBB selects mode "B" and btnHelpDB selects mode
        ' "A". Unlike Set4/Set5, no shop is required here, so the shop number can be "".
        Call New sHelpDB().gHelp(db, If(sender Is btnHelpDBB, "B", "A"), pri_商店("A02"))
        db.Close()
    End Sub

    Private Sub btnItemGroup_Click(sender As Object, e As EventArgs) Handles btnItemGroup.Click
        Using f As New frmItemGroup
            f.ShowDialog()
        End Using
    End Sub

    Private Sub btnCustOrderInput2_Click(sender As Object, e As EventArgs) Handles btnCustOrderInput2.Click
        ' A form shown with ShowDialog is not disposed when it closes, so the explicit Dispose
        ' after it returns does the same job as the Using blocks used elsewhere in this class.
        Dim f As New frmCustOrderInput2
        f.Owner = Me
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub btnMomo_Click(sender As Object, e As EventArgs) Handles btnMomo.Click
        Dim f As New frmCustOrderInput_API_momo
        f.Owner = Me
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub btnMomo1_Click(sender As Object, e As EventArgs) Handles btnMomo1.Click
        Dim f As New frmCustOrderInput_API_momo1
        f.Owner = Me
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub btnShopeeAPI_Click(sender As Object, e As EventArgs) Handles btnShopeeAPI.Click
        Dim f As New frmCustOrderInput_API
        f.Owner = Me
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub btnShopeeAPIV2_Click(sender As Object, e As EventArgs) Handles btnShopeeAPIV2.Click
        Dim f As New frmCustOrderInput_API_V2
        f.Owner = Me
        f.ShowDialog()
        f.Dispose()
    End Sub

    '蝦皮商店：選取的商店是 shopee_API 時為商店號碼，否則為 0
    Private Function pri_蝦皮商店() As Long
        ' Only a shop whose platform code is exactly "shopee_API" counts. Val reads the leading
        ' digits of the shop number, so "123" gives 123 and a number with no leading digits gives
        ' 0, which every caller treats as "no Shopee shop".
        If pri_商店("A01") <> "shopee_API" Then Return 0
        Return CLng(Val(pri_商店("A02")))
    End Function

    Private Sub btnShopeeItemEz_Click(sender As Object, e As EventArgs) Handles btnShopeeItemEz.Click
        Dim leedit As Boolean = False
        ' The shop number is looked up again inside the Using block, so the selection is read
        ' twice.
        If pri_蝦皮商店() = 0 Then Exit Sub
        Using f As New frmShopeeItemEz_V2
            f.gHelp(pri_蝦皮商店(), leedit)
        End Using
    End Sub

    Private Sub btnItemAddshopee4_Click(sender As Object, e As EventArgs) Handles btnItemAddshopee4.Click
        ' There is no zero check here, so frmItemAddshopee4 receives 0 when the selected shop is
        ' not a shopee_API shop.
        Call New frmItemAddshopee4().gHelp(pri_蝦皮商店())
    End Sub

    Private Sub btnItemAddplatform_Click(sender As Object, e As EventArgs) Handles btnItemAddplatform.Click
        Dim leedit As Boolean = False
        Dim dt As New DataTable
        If pri_蝦皮商店() = 0 Then Exit Sub
        ' The shop number (A02) is bound to @A01. The query selects TBA171 rows with an empty C01
        ' and C13 = 'shopee'. A False result is reported as "no platform items without a product",
        ' and the dialog is skipped.
        If Not Fun_GetData(AdoConn1, "select A01 as EZ_platform_id from TBA171 where C01='' and C13='shopee' and C14=@A01", dt, False, {pri_商店("A02")}) Then
            LabMsg.Text = fw("沒有未建立商品的平台商品")
            Exit Sub
        End If
        ' The dialog receives the matched rows as a single EZ_platform_id column, together with
        ' the shop number.
        Call New frmItemAddplatform().gHelp(dt, pri_商店("A02"), leedit)
    End Sub

    Private Sub btnItemAddshopee2_Click(sender As Object, e As EventArgs) Handles btnItemAddshopee2.Click
        Using f As New frmItemAddshopee2_V2
            f.ShowDialog()
        End Using
    End Sub

    Private Sub btnCustOrderInput_Click(sender As Object, e As EventArgs) Handles btnCustOrderInput.Click
        ' Uses the same empty-code guard as btnCustOrderSet. The second argument here is the fixed
        ' caption "Excel 訂單匯入" rather than this window's title.
        If Trim(ComboType.SelectedValue) = "" Then Exit Sub
        Using f As New frmCustOrderInput
            f.gHelp(ComboType.SelectedValue, "Excel 訂單匯入", ComboType.Text)
        End Using
    End Sub

End Class
