Imports System.IO
Imports System.Reflection

''' <summary>
''' 蝦皮商品畫面：同步蝦皮商品、比對及手動連結 EzTooL 商品、為未連結的蝦皮商品建立商品、
''' 清除已消失的蝦皮商品、匯出 Excel、權杖更新、登錄電腦。
''' 範例商店 10001 的資料在 StandIn.DataFolder/shopee/10001；每個測試結束時刪除它新增的 TBA171/TBA172/TBA011 資料。
''' </summary>
<Collection("StandIn")>
Public Class ShopeeItemTests
    Implements IDisposable

    ''' <summary>
    ''' This is the shared fixture. Its DataFolder holds the sample marketplace JSON files that the
    ''' forms read.
    ''' </summary>
    Private ReadOnly fx As StandIn
    ''' <summary>
    ''' This is the largest TBA171 key before the test runs. Dispose deletes every row above it, and
    ''' test keys such as 900000000001 sort above the existing ones as strings.
    ''' </summary>
    Private ReadOnly max171 As String
    ''' <summary>
    ''' These are the product codes that existed before the test. Dispose deletes any TBA011 row
    ''' whose code is not in this set.
    ''' </summary>
    Private ReadOnly items011 As New HashSet(Of String)
    ''' <summary>
    ''' An exception thrown inside a dialog's message loop is stored here and rethrown by 結果 on the
    ''' test thread, because otherwise it would not fail the test.
    ''' </summary>
    Private failure As Exception

    ''' <summary>
    ''' xUnit creates a new instance for each test, so the snapshots taken here describe the
    ''' database just before that one test.
    ''' </summary>
    Public Sub New(ByVal rFx As StandIn)
        fx = rFx
        max171 = 取值("select max(A01) from TBA171")
        For Each r As DataRow In 查詢("select A01 from TBA011").Rows
            items011.Add(r(0).ToString.Trim)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' If TBA171 was empty, max171 is "" and w is empty, so cleanup deletes every row. TBA172
        ' is cleared first because its rows are found through the TBA171 keys that the next
        ' statement removes.
        Dim w As String = If(max171 = "", "", " where A01>" & SeltaLor.Fun_Days.SqlInsert(max171))
        執行("delete from TBA172 where A01 in (select A01 from TBA171" & w & ")")
        執行("delete from TBA171" & w)
        ' The codes are trimmed on both sides so that padded column values still match the
        ' snapshot.
        For Each r As DataRow In 查詢("select A01 from TBA011").Rows
            If Not items011.Contains(r(0).ToString.Trim) Then 執行("delete from TBA011 where A01=" & SeltaLor.Fun_Days.SqlInsert(r(0)))
        Next
    End Sub

    <Fact>
    Public Sub 全商品處理_同步上架商品並以貨號比對EzTooL商品()
        範例商店的商品()
        ' edited is passed ByRef to gHelp. This test only needs it as a variable.
        Dim edited As Boolean = False
        ' The handler built by 操作 waits for frmShopeeItemEz_V2 to open, clicks Button3 once inside
        ' it and then closes it. Dialogs collects the message boxes raised meanwhile.
        Using d As New Dialogs(操作(Of SeltaLor.frmShopeeItemEz_V2)(Sub(w) w.Button3.PerformClick()))
            Call New SeltaLor.frmShopeeItemEz_V2().gHelp(10001, edited)
            結果()
            ' Six rows are read: five listed items, one of which has two variants, count as 4 + 2.
            Assert.Contains("成功讀取 6筆，蝦皮商品資料。", d.Messages)
        End Using
        '上架商品 5 個，其中 100003 有 2 個規格；100004 下架不讀；ZZ-NO-MATCH-999 沒有商品
        Dim dt = 查詢("select rtrim(C02)+'/'+rtrim(C03)+'='+rtrim(C01) from TBA171 where C13='shopee' and C14='10001' order by C02,C03")
        ' Each entry is item/model=linked code. Model 0 means an item without variants, and each
        ' variant row is linked by its own SKU. 100004 is absent because unlisted items are not
        ' read.
        Assert.Equal({"100001/0=CF-DRIP-01", "100002/0=MUG-350", "100003/3000101=TS-BASIC-WM", "100003/3000102=TS-BASIC-BL",
                      "100005/0=", "100006/0=BAG-CANVAS"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        ' A variant's price is stored in its TBA172 detail row (C05), not in TBA171.
        Assert.Equal("390", 取值("select cast(b.C05 as int) from TBA171 a inner join TBA172 b on a.A01=b.A01 where a.C03='3000102'"))
    End Sub

    <Fact>
    Public Sub 過期的權杖更新後寫回中央資料庫_沒有授權的商店傳回訊息()
        Dim db As SeltaLor.ClassMSDB = Nothing
        Dim msg As String = ""
        Assert.True(SeltaLor.Fun_Days.OpenDB(db, msg), msg)
        Try
            ' Backdating access_token_time makes the stored token look expired, so
            ' fun_蝦皮AsscessToken has to refresh it.
            db.objCmd.CommandText = "update shopdata_tb01 set access_token_time='2024-01-01T00:00:00' where shop_id=10001"
            db.objCmd.ExecuteNonQuery()
            Dim client As ShopeeSdkV2.Client = Nothing
            Assert.True(SeltaLor.fun_Module1.fun_蝦皮AsscessToken(client, SeltaLor.Fun_Days.pub_E蝦皮_EZID_V2, 10001, SeltaLor.Fun_Days.pub_E蝦皮_EZkey_V2, msg), msg)
            Assert.False(client.IsExpired)
            Dim row As New DataTable
            ' After the refresh, the central database row must hold the refresh token that appears
            ' in the sample auth.json, and the token time must be recent.
            SeltaLor.Fun_Days.Fun_GetData(db, "select refresh_token,access_token_time from shopdata_tb01 where shop_id=10001", row)
            Dim auth As String = File.ReadAllText(Path.Combine(fx.DataFolder, "shopee", "10001", "auth.json"))
            Assert.Contains("""" & row.Rows(0)(0).ToString & """", auth)
            Assert.True(CDate(row.Rows(0)(1)) > Now.AddMinutes(-10))
            ' C07 = "A" in TBA142 marks the shop as authorised. The next test expects "B" after a
            ' failed refresh.
            Assert.Equal("A", 取值("select C07 from TBA142 where A01='shopee_API' and A02='10001'"))

            ' Shop 99999 has no authorisation row, so the call fails and the message asks for the
            ' shop ID.
            Assert.False(SeltaLor.fun_Module1.fun_蝦皮AsscessToken(client, 0, 99999, "", msg))
            Assert.Contains("輸入您的蝦皮商店ID", msg)
        Finally
            ' This connection was opened separately from AdoConn1 by OpenDB, so it is closed here
            ' even when an assertion fails.
            db.Close()
        End Try
    End Sub

    <Fact>
    Public Sub 更新權杖用的不是商店目前的權杖_顯示授權已到期()
        ' The current refresh token is saved so that Finally can put it back for later tests.
        Dim token As String = 取值("select refresh_token from telbevia.dbo.shopdata_tb01 where shop_id=10001")
        執行("update telbevia.dbo.shopdata_tb01 set refresh_token='other-refresh-token',access_token_time='2024-01-01T00:00:00' where shop_id=10001")
        Try
            Dim messages As New List(Of String)
            依上架狀態查詢(10001, messages)
            ' Messages raised while the screen queries by listing status are collected by 依上架狀態查詢
            ' and checked here.
            Assert.Contains(messages, Function(m) m.Contains("蝦皮賣家授權已到期，或授權失敗"))
            ' The failed refresh switches the shop's authorisation flag to "B". Finally resets it
            ' to "A".
            Assert.Equal("B", 取值("select C07 from TBA142 where A01='shopee_API' and A02='10001'"))
        Finally
            執行("update telbevia.dbo.shopdata_tb01 set refresh_token=" & SeltaLor.Fun_Days.SqlInsert(token) & " where shop_id=10001")
            執行("update TBA142 set C07='A' where A01='shopee_API' and A02='10001'")
        End Try
    End Sub

    <Fact>
    Public Sub 蝦皮商品連結_按EzTooL商品代號選商品後寫入連結()
        新增蝦皮商品("900000000001", "100005", "0", "")
        Dim picked As Boolean = False
        Dim shown As String = ""
        ' This handler only acts on frmItemAddshopee4. The Dialogs function below falls back to it
        ' for every form except the first frmItemQuest.
        Dim link = 操作(Of SeltaLor.frmItemAddshopee4)(
            Sub(w)
                w.Button1.PerformClick()
                ' Column 1 holds the marketplace item ID, and column 7 is the link cell whose
                ' content click opens the product query.
                Dim i As Integer = w.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(1).Value.ToString.Trim = "100005").Index
                w.DataGridView1.CurrentCell = w.DataGridView1(7, i)
                觸發(w.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(7, i))
                ' When the query dialog returns, the link cell shows the chosen code. It is read
                ' here, while the form is still open.
                shown = w.DataGridView1(7, i).Value.ToString
            End Sub)
        Using d As New Dialogs(Function(f)
                                   ' picked makes sure only the first product-query form is
                                   ' driven. Any later one falls through to the link handler.
                                   If TypeOf f Is SeltaLor.frmItemQuest AndAlso Not picked Then
                                       '商品查詢：輸入代號按 Enter，再雙擊那一列
                                       picked = True
                                       Try
                                           Dim q = DirectCast(f, SeltaLor.frmItemQuest)
                                           q.TxtC01.Text = "A0001"
                                           觸發(q.TxtC01, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                                           Dim n As Integer = q.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("A01").Value.ToString.Trim = "A0001").Index
                                           觸發(q.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, n))
                                       Catch ex As Exception
                                           ' On failure the exception is recorded and the query
                                           ' form is closed, so gHelp can return and 結果 can
                                           ' rethrow the error.
                                           failure = ex
                                           f.Close()
                                       End Try
                                       Return True
                                   End If
                                   ' Every form other than the first query form is passed to link,
                                   ' which returns False for any form that is not
                                   ' frmItemAddshopee4.
                                   Return link(f)
                               End Function)
            Call New SeltaLor.frmItemAddshopee4().gHelp(10001)
        End Using
        結果()
        Assert.Equal("A0001", shown)
        ' The chosen code must also be saved in C01 of the TBA171 row, not only shown in the grid.
        Assert.Equal("A0001", 取值("select C01 from TBA171 where A01='900000000001'"))
    End Sub

    <Fact>
    Public Sub 平台商品建EZ商品_輸入代碼與分類後新增商品並連結()
        新增蝦皮商品("900000000011", "100005", "0", "")
        新增蝦皮商品("900000000012", "100004", "0", "")
        Dim edited As Boolean = False
        ' left starts at -1, so the later check for 0 also proves that the handler ran as far as
        ' reading the row count.
        Dim left As Integer = -1
        Using d As New Dialogs(操作(Of SeltaLor.frmItemAddplatform)(
                               Sub(w)
                                   '上次選的分類，在分類欄按右鍵帶入
                                   w.COLC04 = "A01" : w.COLC04N = "一般商品"
                                   '每次只填第一列，不離開這一列就按新增；第二次時只剩一筆
                                   For Each n As Integer In {2, 1}
                                       輸入(w.DataGridView4, 2, 0, "NEW-" & w.DataGridView4(1, 0).Value.ToString.Trim, False)
                                       觸發(w.DataGridView4, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(4, 0, 0, 0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
                                       ' On the second pass only, ProcessDialogKey(Tab) moves out
                                       ' of the cell like a key press. The first pass saves while
                                       ' the row is still being edited because rLeaveRow is False.
                                       If n = 1 Then w.DataGridView4.GetType.GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w.DataGridView4, {Keys.Tab})
                                       w.btnUpdate.PerformClick()
                                   Next
                                   ' Each saved row leaves the grid, so after two saves the
                                   ' expected count is 0.
                                   left = w.DataGridView4.RowCount
                                   '按過 Tab 後存檔重讀表格，表格失去焦點(按關閉)時不可結束程式
                                   觸發(w.DataGridView4, "OnLostFocus", EventArgs.Empty)
                               End Sub))
            ' 本店未連結 supplies the IDs of this shop's unlinked test rows. edited comes back True
            ' when something was saved.
            Call New SeltaLor.frmItemAddplatform().gHelp(本店未連結(), "10001", edited)
            結果()
            Assert.Empty(d.Messages)
        End Using
        Assert.True(edited)
        Assert.Equal(0, left)
        Assert.Equal("NEW-900000000011", 取值("select C01 from TBA171 where A01='900000000011'"))
        Assert.Equal("NEW-900000000012", 取值("select C01 from TBA171 where A01='900000000012'"))
        ' The new product takes its name from the marketplace item, the category chosen with the
        ' right-click, and the price 580 that 新增蝦皮商品 writes into TBA171.C12.
        Assert.Equal("商品100005|A01|580", 取值("select rtrim(C01)+'|'+rtrim(C04)+'|'+cast(cast(C09 as int) as varchar(10)) from TBA011 where A01='NEW-900000000011'"))
    End Sub

    <Fact>
    Public Sub 平台商品建EZ商品_有一筆沒有分類時整批不寫入_補上分類後各以自己的售價建立()
        新增蝦皮商品("900000000021", "100005", "0", "")
        新增蝦皮商品("900000000022", "100004", "0", "")
        執行("update TBA171 set C12=80 where A01='900000000022'")
        Dim edited As Boolean = False
        Dim first As String = "-"
        Using d As New Dialogs(操作(Of SeltaLor.frmItemAddplatform)(
                               Sub(w)
                                   w.COLC04 = "A01" : w.COLC04N = "一般商品"
                                   輸入(w.DataGridView4, 2, 0, "NEW-X1")
                                   觸發(w.DataGridView4, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(4, 0, 0, 0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
                                   輸入(w.DataGridView4, 2, 1, "NEW-X2")
                                   ' The second row is still being edited in its price cell when
                                   ' save is clicked, so saving has to commit that row itself.
                                   w.DataGridView4.CurrentCell = w.DataGridView4(7, 1)    '點第二列的售價再按新增
                                   w.btnUpdate.PerformClick()
                                   ' Both the link and any created product are joined into one
                                   ' string. The expected empty value shows that nothing was
                                   ' written while one row had no category.
                                   first = 取值("select C01 from TBA171 where A01='900000000021'") & 取值("select A01 from TBA011 where A01 in ('NEW-X1','NEW-X2')")
                                   '補上第二列的分類再存
                                   觸發(w.DataGridView4, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(4, 1, 0, 0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
                                   w.btnUpdate.PerformClick()
                               End Sub))
            Call New SeltaLor.frmItemAddplatform().gHelp(本店未連結(), "10001", edited)
            結果()
            Assert.Contains(d.Messages, Function(m) m.Contains("商品分類必須選擇"))
        End Using
        Assert.Equal("", first)
        Assert.True(edited)
        Dim s As String = "select rtrim(a.A01)+'|'+cast(cast(a.C09 as int) as varchar(10)) from TBA011 a inner join TBA171 b on b.C01=a.A01 where b.A01="
        ' Each query returns code|price for the product linked to one marketplace row, and the
        ' expected values pair each row with its own price: 580 and 80.
        Assert.Equal("NEW-X1|580 NEW-X2|80", 取值(s & "'900000000021'") & " " & 取值(s & "'900000000022'"))
    End Sub

    <Fact>
    Public Sub 蝦皮商品連結_依上架狀態查詢時刪除蝦皮已沒有的規格()
        '商店 10002：21 個上架商品；TBA171 另有一筆 200001 的規格 5555，蝦皮上已經沒有
        Dim folder As String = Path.Combine(fx.DataFolder, "shopee", "10002")
        ' The sample files for shop 10002 are created here. Each of the 21 items has IDs 200001 to
        ' 200021 and no variants.
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "items.json"), "[" & String.Join(",", Enumerable.Range(1, 21).Select(
            Function(n) String.Format("{{""item_id"":{0},""item_name"":""商品{0}"",""item_sku"":""S{0}"",""item_status"":""NORMAL"",""update_time"":1796092200,""price"":100,""stock"":1,""models"":[]}}", 200000 + n))) & "]")
        Dim db As SeltaLor.ClassMSDB = Nothing
        Dim msg As String = ""
        Assert.True(SeltaLor.Fun_Days.OpenDB(db, msg), msg)
        ' The central token row is dated now with getdate(), so the shop has a token when the
        ' screen queries it.
        db.objCmd.CommandText = "insert into shopdata_tb01 (shop_id,partner_id,appKey,refresh_token,access_token,expire_in,access_token_time) values (10002,'','','r','a',14400,getdate())"
        db.objCmd.ExecuteNonQuery()
        執行("insert into TBA142 (A01,A02,C01,C02) values ('shopee_API','10002','01','測試蝦皮商店')")
        Try
            For n As Integer = 1 To 21
                新增蝦皮商品((900000000100 + n).ToString, (200000 + n).ToString, "0", "", "10002")
            Next
            新增蝦皮商品("900000000199", "200001", "5555", "", "10002")
            ' All 21 items are shown. The extra variant row is deleted and 21 TBA171 rows remain
            ' for the shop.
            Assert.Equal(21, 依上架狀態查詢(10002))
            Assert.Equal("", 取值("select A01 from TBA171 where A01='900000000199'"))
            Assert.Equal("21", 取值("select count(*) from TBA171 where C14='10002'"))
        Finally
            執行("delete from TBA142 where A01='shopee_API' and A02='10002'")
            db.objCmd.CommandText = "delete from shopdata_tb01 where shop_id=10002"
            db.objCmd.ExecuteNonQuery()
            db.Close()
        End Try
    End Sub

    <Fact>
    Public Sub 蝦皮商品連結_依上架狀態查詢時刪除蝦皮已刪除的商品()
        '範例商店的 100004 在蝦皮設為刪除
        Dim items As String = Path.Combine(fx.DataFolder, "shopee", "10001", "items.json")
        Dim saved As String = File.ReadAllText(items)
        ' Replacing UNLIST with DELETED marks item 100004 as deleted in the sample data.
        File.WriteAllText(items, saved.Replace("""UNLIST""", """DELETED"""))
        Try
            新增蝦皮商品("900000000041", "100004", "0", "")
            依上架狀態查詢(10001)
            Assert.Equal("", 取值("select A01 from TBA171 where A01='900000000041'"))
        Finally
            ' The original items.json is restored even when an assertion fails, because other
            ' tests read the same file.
            File.WriteAllText(items, saved)
        End Try
    End Sub

    <Fact>
    Public Sub 蝦皮商品連結_匯出Excel後以NPOI開啟()
        新增蝦皮商品("900000000031", "100002", "0", "A0001")
        ' The export writes into TEMP under Apppath, so that folder has to exist.
        Directory.CreateDirectory(Path.Combine(SeltaLor.Fun_Days.Apppath, "TEMP"))
        Using d As New Dialogs(操作(Of SeltaLor.frmItemAddshopee4)(
                               Sub(w)
                                   w.Button1.PerformClick()
                                   w.btnOut.PerformClick()
                               End Sub))
            Call New SeltaLor.frmItemAddshopee4().gHelp(10001)
            結果()
            Assert.Empty(d.Messages)
        End Using
        '程式用 Excel(替身以 NPOI 讀檔)開啟匯出的 .xls
        Dim x = SeltaLor.Fun_Excel.X1
        ' Row 2 holds the headers, so data starts at row 3.
        Assert.Equal("蝦皮商品名稱", x.Range("D2").Value)
        ' Enumerable.Range(3, 50) scans rows 3 to 52 of column A for the test row's ID.
        Dim n As Integer = Enumerable.Range(3, 50).First(Function(r) "900000000031".Equals(x.Range("A" & r).Value))
        Assert.Equal("商品100002", x.Range("D" & n).Value)
        Assert.Equal("A0001", x.Range("H" & n).Value)
        Assert.Equal("示範商品", x.Range("I" & n).Value)
    End Sub

    <Fact>
    Public Sub 蝦皮商品匯入_全商品讀取後自動編碼建立未連結的商品()
        範例商店的商品()
        '100002 的貨號改成沒有商品的，讀取後有兩筆未連結；第二次讀取前蝦皮多一個商品
        Dim items As String = Path.Combine(fx.DataFolder, "shopee", "10001", "items.json")
        Dim saved As String = File.ReadAllText(items)
        ' After this change, 100002's SKU no longer matches a product, so together with 100005 two
        ' rows stay unlinked.
        File.WriteAllText(items, saved.Replace("""MUG-350""", """ZZ-MUG-350"""))
        Dim rows As New List(Of Integer)
        Try
            Using d As New Dialogs(操作(Of SeltaLor.frmItemAddshopee2_V2)(
                                   Sub(w)
                                       w.ComboAPID.SelectedValue = "10001"
                                       w.ComboType.SelectedValue = "A"
                                       w.Button3.PerformClick()
                                       rows.Add(w.DataGridView4.RowCount)
                                       w.DataGridView4.CurrentCell = w.DataGridView4(5, 0)    '先點第一列的品名，全選仍要建立它
                                       w.CheckBox1.Checked = True
                                       w.btnUpdate.PerformClick()    '問沒輸入商品分類時答否，再按一次匯入
                                       w.btnUpdate.PerformClick()
                                       rows.Add(w.DataGridView4.RowCount)
                                       ' Substring(1) drops the saved array's opening "[", so item
                                       ' 100009 is placed in front of the original items.
                                       File.WriteAllText(items, "[{""item_id"":100009,""item_name"":""新商品"",""item_sku"":""ZZ-NEW"",""item_status"":""NORMAL"",""update_time"":1796092200,""price"":100,""stock"":1,""models"":[]}," & saved.Substring(1))
                                       w.Button3.PerformClick()
                                       rows.Add(w.DataGridView4.RowCount)
                                   End Sub))
                ' The missing-category prompt is answered No. It is set before ShowDialog because
                ' the clicks run inside the dialog.
                d.AnswerNo = "沒輸入商品分類"
                Using f As New SeltaLor.frmItemAddshopee2_V2
                    f.ShowDialog()
                End Using
                結果()
                ' The prompt appears once for each of the two update clicks.
                Assert.Equal(2, d.Messages.Where(Function(m) m.StartsWith("共有 2筆沒輸入商品分類")).Count)
                Assert.Contains("勾選資料!!已建立成功!!", d.Messages)
                Assert.Contains("成功讀取 1筆，蝦皮商品資料。", d.Messages)
            End Using
        Finally
            File.WriteAllText(items, saved)
        End Try
        ' After the first read there are 2 unlinked rows, after the update there are 0, and after
        ' the new item is read there is 1.
        Assert.Equal({2, 0, 1}, rows)
        Assert.Equal("", 取值("select A01 from TBA171 where C14='10001' and C02 in ('100002','100005') and C01=''"))
        Dim code As String = 取值("select C01 from TBA171 where C14='10001' and C02='100005'")
        ' The automatic product code is the current date as yyMMdd followed by four digits.
        Assert.Matches("^" & Now.ToString("yyMMdd") & "\d{4}$", code)
        Assert.Equal("不鏽鋼真空保溫瓶 500ml|A01", 取值("select rtrim(C01)+'|'+rtrim(C04) from TBA011 where A01=" & SeltaLor.Fun_Days.SqlInsert(code)))
    End Sub

    <Fact>
    Public Sub 列出蝦皮上架商品_沒有授權的商店傳回False()
        ' fun_spDelp returns True for the authorised sample shop and False for shop 99999, which
        ' has no authorisation.
        Assert.True(SeltaLor.Fun_AppExCol.fun_spDelp(10001))
        Assert.False(SeltaLor.Fun_AppExCol.fun_spDelp(99999))
    End Sub

    <Fact>
    Public Sub 登錄本機電腦_重覆登錄只留一筆()
        SeltaLor.fun_Module1.funInsert_TBA001_Computer(SeltaLor.Fun_Days.AdoConn1)
        SeltaLor.fun_Module1.funInsert_TBA001_Computer(SeltaLor.Fun_Days.AdoConn1)
        ' After two calls, the local machine name still has only one TBA001USER row.
        Assert.Equal("1", 取值("select count(*) from TBA001USER where A02=" & SeltaLor.Fun_Days.SqlInsert(Environment.MachineName)))
    End Sub

#Region "工具"
    ''' <summary>
    ''' 對話框開啟後，在它自己的訊息迴圈裡(BeginInvoke)操作再關閉；操作中跳出的訊息框才能由 Dialogs 的計時器關閉。
    ''' </summary>
    Private Function 操作(Of T As Form)(ByVal rAct As Action(Of T)) As Func(Of Form, Boolean)
        ' done limits the handler to the first form of type T. Later forms, and forms of other
        ' types, get False.
        Dim done As Boolean = False
        Return Function(f)
                   If done OrElse Not TypeOf f Is T Then Return False
                   done = True
                   ' BeginInvoke queues the action on the form's own message loop, so it runs once
                   ' the dialog is shown. Close in Finally lets the modal call return even when
                   ' the action throws.
                   f.BeginInvoke(New Action(Sub()
                                                Try
                                                    rAct(DirectCast(f, T))
                                                Catch ex As Exception
                                                    failure = ex
                                                Finally
                                                    f.Close()
                                                End Try
                                            End Sub))
                   Return True
               End Function
    End Function

    '操作中的例外在測試裡拋出
    Private Sub 結果()
        ' The stored exception becomes the inner exception, so the original stack trace is kept.
        If failure IsNot Nothing Then Throw New Exception("操作失敗", failure)
    End Sub

    '蝦皮商品連結：依上架狀態(上線)查詢後關閉；傳回畫面上的筆數，rMsg 收下出現的訊息
    Private Function 依上架狀態查詢(ByVal rShop As Long, Optional ByVal rMsg As List(Of String) = Nothing) As Integer
        Dim shown As Integer = 0
        Using d As New Dialogs(操作(Of SeltaLor.frmItemAddshopee4)(
                               Sub(w)
                                   w.ComboItemType.SelectedValue = "A"
                                   w.Button1.PerformClick()
                                   shown = w.DataGridView1.RowCount
                               End Sub))
            Call New SeltaLor.frmItemAddshopee4().gHelp(rShop)
            ' The messages are copied before Dialogs is disposed.
            If rMsg IsNot Nothing Then rMsg.AddRange(d.Messages)
        End Using
        結果()
        ' shown is the grid row count read inside the dialog, after the listed-status query ran.
        Return shown
    End Function

    '代碼就是範例商店 10001 的貨號的商品(ZZ-NO-MATCH-999 與主貨號 TS-BASIC 沒有商品)
    Private Sub 範例商店的商品()
        ' Each code is deleted first, so the insert cannot collide with an existing row.
        For Each a In {"CF-DRIP-01", "MUG-350", "TS-BASIC-WM", "TS-BASIC-BL", "BAG-CANVAS"}
            執行("delete from TBA011 where A01=" & SeltaLor.Fun_Days.SqlInsert(a))
            執行("insert into TBA011 (A01,C01,C04,C28,C29,C48) values (" & SeltaLor.Fun_Days.SqlInsert(a) & ",'範例 " & a & "','A01','Y','Y','Y')")
        Next
    End Sub

    Private Sub 新增蝦皮商品(ByVal rA01 As String, ByVal rItem As String, ByVal rModel As String, ByVal rEZ As String, Optional ByVal rShop As String = "10001")
        Dim s As String = "insert into TBA171 (A01,C01,C02,C03,C07,C08,C09,C10,C11,C12,C13,C14) values ("
        ' Every text value goes through SqlInsert for quoting. The price 580 and the platform
        ' literal are then appended as fixed SQL.
        s &= String.Join(",", {rA01, rEZ, rItem, rModel, "商品" & rItem, "", "", "", "商品" & rItem}.Select(Function(v) SeltaLor.Fun_Days.SqlInsert(v)))
        s &= ",580,'shopee'," & SeltaLor.Fun_Days.SqlInsert(rShop) & ")"
        執行(s)
    End Sub

    '選單的作法：本店尚未連結 EzTooL 商品的蝦皮商品
    Private Function 本店未連結() As DataTable
        ' A01 > '900000000000' limits the result to rows added by these tests, which works as a
        ' string comparison because all the test IDs are 12 digits long.
        Return 查詢("select A01 as EZ_platform_id from TBA171 where C01='' and C14='10001' and A01>'900000000000'")
    End Function

    '像使用者一樣：點到儲存格，在編輯框打字，離開儲存格；離開這一列時(rLeaveRow)資料列才存回資料表
    Private Shared Sub 輸入(ByVal g As DataGridView, ByVal col As Integer, ByVal row As Integer, ByVal v As String, Optional ByVal rLeaveRow As Boolean = True)
        g.CurrentCell = g(col, row)
        ' BeginEdit is called only when no editor is open, because the grid may already be editing
        ' after CurrentCell is set.
        If g.EditingControl Is Nothing Then g.BeginEdit(False)
        g.EditingControl.Text = v
        ' EndEdit commits the text to the cell. EndCurrentEdit on the binding manager then pushes
        ' the row into the bound DataTable.
        g.EndEdit()
        If rLeaveRow Then g.BindingContext(g.DataSource).EndCurrentEdit()
    End Sub

    Private Shared Sub 觸發(ByVal c As Object, ByVal rMethod As String, ByVal e As EventArgs)
        ' The protected On* method is found by the exact runtime type of e, so that type has to
        ' match the method's parameter. For example, DataGridViewCellMouseEventArgs matches
        ' OnCellMouseClick.
        c.GetType.GetMethod(rMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Function 查詢(ByVal s As String) As DataTable
        Dim dt As New DataTable
        SeltaLor.Fun_Days.Fun_GetData(SeltaLor.Fun_Days.AdoConn1, s, dt, False)
        Return dt
    End Function

    Private Shared Function 取值(ByVal s As String) As String
        ' The value is trimmed so that padded character columns compare equal to literals.
        Return SeltaLor.Fun_Days.Fun_GetData(SeltaLor.Fun_Days.AdoConn1, s).Trim
    End Function

    Private Shared Sub 執行(ByVal s As String)
        ' Any statement for which Exec_Sql returns False fails the test at once.
        Assert.True(SeltaLor.Fun_Days.Exec_Sql(SeltaLor.Fun_Days.AdoConn1, s, 0, False))
    End Sub
#End Region

End Class
