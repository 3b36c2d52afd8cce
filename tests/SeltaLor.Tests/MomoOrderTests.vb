Imports System.Reflection

''' <summary>
''' momo 訂單匯入(API)：frmCustOrderInput_API_momo 讀取未出貨的宅配與超商訂單、frmCustOrderInput_API_momo1 讀取對帳訂單，
''' 預覽、修正比對不到的明細後存成訂單(TBB009L/TBB011L)；勾選自動執行時由計時器匯入；沒有訂單時的訊息；API相關設定與新增商品畫面。
''' 範例廠商 V0001(統一編號 12345678，2026/12/01~02 共 7 張訂單，20261201142207 的 ZX-0099 比對不到商品)
''' 在 StandIn.DataFolder/momo/V0001；每個測試結束時刪除它新增的資料。
''' </summary>
<Collection("StandIn")>
Public Class MomoOrderTests
    Implements IDisposable

    ''' <summary>
    ''' The highest existing TBA171 key is taken before the test runs, so Dispose removes only rows
    ''' added above it.
    ''' </summary>
    Private ReadOnly max171 As String
    Private ReadOnly max037 As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so both maxima are read fresh before every test.
    ''' </summary>
    Public Sub New(ByVal rFx As StandIn)
        max171 = 取值("select max(A01) from TBA171")
        max037 = 取值("select max(A01) from TBA037")
    End Sub

    ''' <summary>
    ''' Runs after each test, and removes only rows tagged as momoshop_API imports or keyed above
    ''' the captured maxima.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Detail tables are cleared before TBB009L, because their rows are found through the
        ' TBB009L orders whose C86 carries the momoshop_API tag.
        For Each t In {"TBB010L", "TBB011L", "TBB011LGR"}
            執行("delete from " & t & " where A01 in (select A01 from TBB009L where C86 like '%(momoshop_API)%')")
        Next
        執行("delete from TBB009L where C86 like '%(momoshop_API)%'")
        執行("delete from TBA171 where C13='momoshop'" & If(max171 = "", "", " and A01>" & SeltaLor.Fun_Days.SqlInsert(max171)))
        執行("delete from TBA037" & If(max037 = "", "", " where A01>" & SeltaLor.Fun_Days.SqlInsert(max037)))
        執行("delete from TBA137 where A01='momoshop_API'")
        執行("delete from TBA138 where A01='momoshop_API'")
        執行("update TBA142 set C06='' where A01='momoshop_API'")
    End Sub

    '匯入存檔方式選「全部轉訂單」
    Private Shared Function 全部轉訂單(ByVal w As Form) As Boolean
        ' Any other form is left alone by returning False.
        If Not TypeOf w Is SeltaLor.frmCOITooLs2 Then Return False
        ' OK on frmCOITooLs2 picks the "all to orders" save option.
        DirectCast(w, SeltaLor.frmCOITooLs2).btnOK.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub 讀取宅配與超商未出貨訂單_修正比對不到的明細後存成訂單()
        ' Unlike 操作, this handler has no done flag, so it answers every frmCOITooLs2 that appears
        ' during the test.
        Using d As New Dialogs(AddressOf 全部轉訂單)
            Using f As New SeltaLor.frmCustOrderInput_API_momo
                f.Show()
                ' DoEvents lets Load run, which fills the API id combo checked next.
                Application.DoEvents()
                Assert.Equal("12345678", f.ComboAPID.SelectedValue)
                f.Day1.Text = "2026/12/01"
                f.Day2.Text = "2026/12/02"
                f.btnIn.PerformClick()

                '4 張宅配、3 張超商；ZX-0099 比對不到，明細標 X
                Assert.Equal(7, f.gvOrder.Rows.Count)
                Assert.Contains(f.gvOrder.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells("收件地址").Value.ToString.StartsWith("7-ELEVEN 復北門市"))
                ' Finds the grid row of the order whose code has the unmatched ZX-0099 line.
                Dim i As Integer = f.gvOrder.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("編號").Value = "20261201142207").Index
                Assert.Equal("X", f.gvOrder.Rows(i).Cells("明細").Value)
                '買家留言：宅配與超商訂單都帶到備註
                Assert.Equal("送禮用，請勿附上發票", f.gvOrder.Rows(i).Cells("txtPS").Value)
                Assert.Contains(f.gvOrder.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells("txtPS").Value = "到店請簡訊通知")
                Assert.True(f.btnAdd.Visible)

                '點該訂單，在明細輸入 EzTooL 商品代碼
                f.gvOrder.CurrentCell = f.gvOrder.Rows(i).Cells(3)
                ' OnCellClick is protected, so it is invoked through Raise. CurrentCell is set
                ' first so the form sees the same row that was clicked.
                Raise(f.gvOrder, "OnCellClick", New DataGridViewCellEventArgs(3, i))
                Assert.Equal("", f.gvP.Rows(0).Cells("商品代碼").Value)
                f.gvP.CurrentCell = f.gvP.Rows(0).Cells("商品代碼")
                f.gvP.BeginEdit(True)
                f.gvP.EditingControl.Text = "A0001"
                ' EndEdit commits the code, which fills the product name and clears the order's X
                ' flag.
                f.gvP.EndEdit()
                Assert.Equal("示範商品", f.gvP.Rows(0).Cells("商品名稱").Value)
                Assert.Equal("", f.gvOrder.Rows(i).Cells("明細").Value)

                ' frmCOITooLs2 is answered by 全部轉訂單, so all seven orders are saved.
                f.btnAdd.PerformClick()
                Assert.Contains("匯入成功，共產生7張訂單，您可使用【查詢】找到您所匯入的資料。", d.Messages)
                Assert.True(f.btnIn.Visible)

                '已匯入的訂單不再讀取
                f.btnIn.PerformClick()
                ' Orders already saved are skipped on the next read.
                Assert.Equal(0, f.gvOrder.Rows.Count)
            End Using
        End Using
        Assert.Equal("7", 取值("select count(*) from TBB009L where C86 like '%(momoshop_API)%'"))
        ' The cast to int drops the decimal part of the order amount C10.
        Assert.Equal("1330", 取值("select cast(C10 as int) from TBB009L where C89='20261201083015'"))
        Assert.Equal("A0001", 取值("select b.C01 from TBB009L a inner join TBB011L b on a.A01=b.A01 where a.C89='20261201142207'"))
        '修正的商品代碼寫回 momo 商品對應(TBA171)，下次就比對得到
        Assert.Equal("A0001", 取值("select C01 from TBA171 where C13='momoshop' and C08='ZX-0099'"))
        ' Eight detail rows across the seven imported orders.
        Assert.Equal("8", 取值("select count(*) from TBB011L where A01 in (select A01 from TBB009L where C86 like '%(momoshop_API)%')"))
    End Sub

    <Fact>
    Public Sub 對帳訂單依單價價格依據存成訂單_新的貨運方式待設定關聯()
        Using d As New Dialogs(AddressOf 全部轉訂單)
            Using f As New SeltaLor.frmCustOrderInput_API_momo1
                f.Show()
                Application.DoEvents()
                ' The price basis "A" is the purchase price, and it decides the unit price used in
                ' the saved orders.
                f.ComboPRICE.SelectedValue = "A"   '進價
                f.Day1.Text = "2026/12/02"
                f.Day2.Text = "2026/12/02"
                f.btnIn.PerformClick()

                Assert.Equal(4, f.gvOrder.Rows.Count)
                ' Every row needs a shipping-method link, because these are new shipping methods.
                Assert.All(f.gvOrder.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Equal("點我設定", r.Cells("來源貨運方式已關聯").Value))
                f.btnAdd.PerformClick()
                Assert.Contains("匯入成功，共產生4張訂單，您可使用【查詢】找到您所匯入的資料。", d.Messages)
            End Using
        End Using
        Assert.Equal("558", 取值("select cast(C10 as int) from TBB009L where C89='20261202203048'"))
        Assert.Equal("00003", 取值("select C01 from TBA138 where A01='momoshop_API' and A02='momo_SCM_對帳'"))
        ' Three TBA137 rows were added with a blank C01, waiting to be linked.
        Assert.Equal("3", 取值("select count(*) from TBA137 where A01='momoshop_API' and C01=''"))
    End Sub

    <Fact>
    Public Sub 勾選自動執行_計時器取得訂單並匯入_不顯示訊息()
        ' No handler is given, so messages are only collected. The automatic import must produce
        ' none.
        Using d As New Dialogs()
            Using f As New SeltaLor.frmCustOrderInput_API_momo
                f.Show()
                Application.DoEvents()
                f.Day1.Text = "2026/12/02"
                f.Day2.Text = "2026/12/02"
                f.CheckAuto.Checked = True
                Assert.True(f.Timer1.Enabled)
                ' Timer.OnTick is protected. Invoking it fires one tick at once instead of waiting
                ' for the interval.
                GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Timer1, {EventArgs.Empty})
                Assert.Empty(d.Messages)
                ' The timer stays enabled after the tick, and only unchecking the box stops it.
                Assert.True(f.Timer1.Enabled)
                f.CheckAuto.Checked = False
                Assert.False(f.Timer1.Enabled)
            End Using
        End Using
        ' 12/02 holds 4 of the sample orders, and all were imported by the single tick.
        Assert.Equal("4", 取值("select count(*) from TBB009L where C86 like '%(momoshop_API)%'"))
    End Sub

    <Fact>
    Public Sub 日期區間沒有訂單時顯示訊息()
        Using d As New Dialogs()
            Using f As New SeltaLor.frmCustOrderInput_API_momo
                f.Show()
                Application.DoEvents()
                f.Day1.Text = "2026/11/01"
                f.Day2.Text = "2026/11/30"
                f.btnIn.PerformClick()
                Assert.Contains(d.Messages, Function(m) m.Contains("目前無(尚未轉入EZ)訂單資料!!"))
                Assert.True(f.btnIn.Visible)
                ' With nothing read, the add button stays hidden and reading can be retried.
                Assert.False(f.btnAdd.Visible)
            End Using
        End Using
    End Sub

    'API相關設定帶入商店名稱；讀取訂單後，比對不到的 momo 商品(ZX-0099)開啟新增商品畫面
    <Fact>
    Public Sub API相關設定帶入商店名稱_比對不到的商品開啟新增商品畫面()
        ' n starts at -1, so the later check for 1 also proves that the add-product form opened.
        Dim s名稱 As String = "", n As Integer = -1
        ' Records a value from each of the two expected forms and closes it. Any other form gets
        ' False.
        Using d As New Dialogs(Function(w)
                                   If TypeOf w Is SeltaLor.frmCustOrderSet4 Then
                                       s名稱 = DirectCast(w, SeltaLor.frmCustOrderSet4).TxtC02.Text
                                   ElseIf TypeOf w Is SeltaLor.frmItemAddplatform Then
                                       n = DirectCast(w, SeltaLor.frmItemAddplatform).DataGridView4.RowCount
                                   Else
                                       Return False
                                   End If
                                   w.Close()
                                   Return True
                               End Function)
            Using f As New SeltaLor.frmCustOrderInput_API_momo
                f.Show()
                Application.DoEvents()
                ' LinkClicked is raised through the protected OnLinkClicked with the label's first
                ' link.
                Raise(f.LinkLabel6, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.LinkLabel6.Links(0)))
                Assert.Equal("示範momo商店", s名稱)
                f.Day1.Text = "2026/12/01"
                f.Day2.Text = "2026/12/01"
                f.btnIn.PerformClick()
                ' This runs after reading 12/01, so the unmatched ZX-0099 line is listed in the
                ' add-product grid.
                Raise(f.cmdItemAdd, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.cmdItemAdd.Links(0)))
                Assert.Equal(1, n)
            End Using
        End Using
    End Sub

    Private Shared Sub Raise(ByVal rControl As Control, ByVal rName As String, ByVal e As EventArgs)
        ' Only NonPublic instance methods are searched, which covers protected On... methods
        ' inherited from the control classes.
        rControl.GetType.GetMethod(rName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rControl, {e})
    End Sub

    Private Shared Function 取值(ByVal rSql As String) As String
        ' Trims the result, so counts and codes compare without padding.
        Return SeltaLor.Fun_Days.Fun_GetData(SeltaLor.Fun_Days.AdoConn1, rSql).Trim
    End Function

    Private Shared Sub 執行(ByVal rSql As String)
        ' The result is ignored, so the cleanup in Dispose keeps going even when one statement
        ' fails.
        SeltaLor.Fun_Days.Exec_Sql(SeltaLor.Fun_Days.AdoConn1, rSql, 0, False)
    End Sub

End Class
