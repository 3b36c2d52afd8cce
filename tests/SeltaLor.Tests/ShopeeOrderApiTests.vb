Imports System.Reflection
Imports SeltaLor

''' <summary>
''' 蝦皮訂單 API 匯入(frmCustOrderInput_API 為 API v1、frmCustOrderInput_API_V2 為 API v2)：
''' 範例商店 10001 在 2026/12/13~14 有三筆待出貨訂單(單1、單3、單4)，商品都對應不到 EzTooL 商品。
''' </summary>
<Collection("StandIn")>
Public Class ShopeeOrderApiTests

    Private Const 單1 As String = "261213K7QW2M5N"   '黑貓宅急便，兩個商品(1+2 件)
    ''' <summary>
    ''' Order 單1 comes first in the grid, followed by these two orders.
    ''' </summary>
    Private Const 單3 As String = "261214B9JD4F6H"
    Private Const 單4 As String = "261214F2LM7S8V"

    '呼叫畫面自己的事件程序(程式以 Handles 接上的那些)
    Private Shared Sub Run(ByVal f As Object, ByVal name As String, ParamArray args() As Object)
        ' The handler is found by name only, which works as long as the form has a single method
        ' with that name.
        f.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
    End Sub

    Private Shared Sub Sql(ByVal s As String)
        ' Statements run on AdoConn1's own command, so ExecuteNonQuery throws on errors instead of
        ' returning a flag.
        Fun_Days.AdoConn1.objCmd.CommandText = s
        Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
    End Sub

    '每個測試前後清掉匯入的訂單與 shopee_API 的對應，測試之間互不影響
    Private Shared Sub 清除()
        ' Detail lines are removed before their headers because this filter finds them through
        ' TBB009L. All sample platform order numbers begin with 2612.
        Sql("delete from TBB011L where A01 in (select A01 from TBB009L where C89 like '2612%')")
        Sql("delete from TBB009L where C89 like '2612%'")
        Sql("delete from TBA137 where A01='shopee_API'")
        Sql("delete from TBA138 where A01='shopee_API'")
        ' Clearing every link makes each test start with unmatched products, which the "X" and
        ' "失敗" checks rely on.
        Sql("delete from TBA171")
        Sql("delete from TBA172")
        '範例商店的貨號不對應商品，明細要自己修正
        Sql("delete from TBA011 where A01 in ('CF-DRIP-01','MUG-350','TS-BASIC-WM','TS-BASIC-BL','BAG-CANVAS')")
    End Sub

    Private Shared Function 取得(ByVal f As Form, ByVal day1 As MaskedTextBox, ByVal day2 As MaskedTextBox, ByVal btnIn As Button, ByVal d1 As String, ByVal d2 As String) As Form
        ' Show and DoEvents let the form finish loading before the dates are set, so the load
        ' cannot overwrite them.
        f.Show()
        Application.DoEvents()
        day1.Text = d1 : day2.Text = d2
        btnIn.PerformClick()
        Return f
    End Function

    Private Shared Function V1(ByVal d1 As String, ByVal d2 As String) As frmCustOrderInput_API
        Dim f As New frmCustOrderInput_API
        Return 取得(f, f.Day1, f.Day2, f.btnIn, d1, d2)
    End Function

    Private Shared Function V2(ByVal d1 As String, ByVal d2 As String) As frmCustOrderInput_API_V2
        Dim f As New frmCustOrderInput_API_V2
        Return 取得(f, f.Day1, f.Day2, f.btnIn, d1, d2)
    End Function

    Private Shared Function 值(ByVal gv As DataGridView, ByVal row As Integer, ByVal col As String) As String
        ' Appending "" turns a Nothing or DBNull cell into an empty string.
        Return gv.Rows(row).Cells(col).Value & ""
    End Function

    Private Shared Function 單號(ByVal gv As DataGridView) As String()
        Dim a As New List(Of String)
        For i As Integer = 0 To gv.Rows.Count - 1
            a.Add(值(gv, i, "編號"))
        Next
        Return a.ToArray
    End Function

    '第一筆訂單的商品都改成 A0001，並只勾選這一筆
    Private Shared Sub 修正第一筆(ByVal f As Form, ByVal gvOrder As DataGridView, ByVal gvP As DataGridView)
        gvOrder.CurrentCell = gvOrder.Rows(0).Cells("訂購日期")
        ' Clicking row 0 loads that order's lines into gvP.
        Run(f, "gvOrder_CellClick", gvOrder, New DataGridViewCellEventArgs(3, 0))
        gvP.CurrentCell = gvP.Rows(0).Cells("商品代碼")
        For i As Integer = 0 To gvP.Rows.Count - 1
            gvP.Rows(i).Cells("商品代碼").Value = "A0001"
            ' EndEdit commits each changed row so that the comparison column updates right away.
            CType(gvP.Rows(i).DataBoundItem, DataRowView).EndEdit()   '離開這一列時確認修改
            Assert.Equal("比對成功", 值(gvP, i, "比對結果"))
        Next
        For i As Integer = 1 To gvOrder.Rows.Count - 1
            ' Column 0 is clicked on every later row so that, as the comment above says, only the
            ' first order stays checked.
            Run(f, "gvOrder_CellClick", gvOrder, New DataGridViewCellEventArgs(0, i))
        Next
    End Sub

    '選「只有勾選的資料轉訂單」
    Private Shared Function 勾選轉訂單(ByVal frm As Form) As Boolean
        ' This handler drives only the save-choice dialog. Every other form gets False.
        Dim t As frmCOITooLs2 = TryCast(frm, frmCOITooLs2)
        If t Is Nothing Then Return False
        t.RadioV.Checked = True
        t.btnOK.PerformClick()
        Return True
    End Function

    Private Shared Function 已存訂單(ByVal sn As String) As DataTable
        Dim dt As New DataTable
        ' Headers and lines are joined on both A01 and A02, so each returned row is one saved line
        ' of the order.
        Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select a.C86,b.C01,b.C02 from TBB009L a inner join TBB011L b on a.A01=b.A01 and a.A02=b.A02 where a.C89=" & Fun_Days.SqlInsert(sn, False), dt, False)
        Return dt
    End Function

    ' ---------------------------------------------------------------- API v1

    <Fact>
    Public Sub V1_取得訂單_顯示預覽()
        清除()
        Using d As New Dialogs()
            Dim f = V1("2026/12/13", "2026/12/14")
            Try
                Assert.Equal({單1, 單3, 單4}, 單號(f.gvOrder))
                ' "X" marks an order that has lines with no matching product.
                Assert.Equal("X", 值(f.gvOrder, 0, "明細"))            '商品對應不到
                Assert.Equal("點我設定", 值(f.gvOrder, 0, "來源付款方式已關聯"))
                ' 單1 has two product lines.
                Assert.Equal(2, f.gvP.Rows.Count)
                Assert.Equal("失敗", 值(f.gvP, 0, "比對結果"))
                Assert.True(f.btnAdd.Visible)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V1_區間無訂單_顯示訊息()
        Using d As New Dialogs()
            ' A range with no orders shows a message and leaves the grid empty, with the fetch
            ' button still visible.
            Dim f = V1("2026/12/01", "2026/12/01")
            Try
                Assert.Contains(d.Messages, Function(m) m.Contains("目前無(準備發貨)訂單資料"))
                Assert.Equal(0, f.gvOrder.Rows.Count)
                Assert.True(f.btnIn.Visible)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V1_沒有授權的商店_顯示設定說明()
        ' Shop 10003 exists in TBA142 but has no token, so fetching orders shows the setup
        ' instructions.
        Sql("insert into TBA142 (A01,A02,C01,C02) values ('shopee_API','10003','01','未授權商店')")
        Using d As New Dialogs()
            Dim f As New frmCustOrderInput_API
            Try
                f.Show()
                Application.DoEvents()
                f.ComboAPID.SelectedValue = "10003"
                f.Day1.Text = "2026/12/13" : f.Day2.Text = "2026/12/13"
                f.btnIn.PerformClick()
                Assert.Contains(d.Messages, Function(m) m.StartsWith("請先至畫面上方【進階設定】【平台設定】"))
            Finally
                f.Close()
                Sql("delete from TBA142 where A01='shopee_API' and A02='10003'")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V1_來源付款方式對應_套用到全部訂單()
        清除()
        Using d As New Dialogs(Function(frm)
                                   Dim s As frmCustOrderSet1 = TryCast(frm, frmCustOrderSet1)
                                   If s Is Nothing Then Return False
                                   ' The mapping dialog opens from the column 28 click and selects
                                   ' payment 00002.
                                   s.ComboC01.SelectedValue = "00002"
                                   s.btnsave.PerformClick()
                                   Return True
                               End Function)
            Dim f = V1("2026/12/13", "2026/12/14")
            Try
                f.gvOrder.CurrentCell = f.gvOrder.Rows(0).Cells("訂購日期")
                Run(f, "gvOrder_CellContentClick", f.gvOrder, New DataGridViewCellEventArgs(28, 0))
                ' All three rows are expected to show the mapping chosen for row 0.
                For i As Integer = 0 To 2
                    Assert.Equal("00002", 值(f.gvOrder, i, "顧客付款方式"))
                    Assert.Equal("信用卡", 值(f.gvOrder, i, "來源付款方式已關聯"))
                Next
            Finally
                f.Close()
                清除()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V1_修正明細後匯入勾選的訂單()
        清除()
        Using d As New Dialogs(AddressOf 勾選轉訂單)
            Dim f = V1("2026/12/13", "2026/12/14")
            Try
                修正第一筆(f, f.gvOrder, f.gvP)
                Assert.Equal("", 值(f.gvOrder, 0, "明細"))
                f.btnAdd.PerformClick()

                Assert.Contains(d.Messages, Function(m) m.Contains("匯入成功，共產生 1 張訂單"))
                Dim dt = 已存訂單(單1)
                Assert.Equal(2, dt.Rows.Count)
                Assert.All(dt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("A0001", r("C01") & ""))
                ' 單1's quantities are 1 and 2, so the saved lines total 3.
                Assert.Equal(3D, dt.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("C02"))))
                Assert.Contains("(shopee_API)", dt.Rows(0)("C86") & "")
                ' The imported order leaves the preview, so only 單3 and 單4 remain.
                Assert.Equal({單3, 單4}, 單號(f.gvOrder))     '已匯入的離開預覽
            Finally
                f.Close()
                清除()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V1_平台單號已有訂單_標示可能重複()
        清除()
        ' An existing TBB009L row whose C89 is 單3 makes the second grid row a possible duplicate.
        Sql("insert into TBB009L (A01,A02,C45,C86,C89) values ('DUP0001','001','1',''," & Fun_Days.SqlInsert(單3, False) & ")")
        Using d As New Dialogs()
            Dim f = V1("2026/12/13", "2026/12/14")
            Try
                Assert.Equal("", 值(f.gvOrder, 0, "可能重複說明"))
                Assert.Equal("可能(訂單)重複.", 值(f.gvOrder, 1, "可能重複說明"))
                f.gvOrder.CurrentCell = f.gvOrder.Rows(1).Cells("訂購日期")
                ' A click on column 31 of that row shows which platform order number already has
                ' an order.
                Run(f, "gvOrder_CellContentClick", f.gvOrder, New DataGridViewCellEventArgs(31, 1))
                Assert.Contains(d.Messages, Function(m) m.Contains("平台單號:" & 單3 & " 已有訂單,重覆匯入."))
            Finally
                f.Close()
                清除()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V1_蝦皮與本系統商品比對_開啟所選商店()
        Dim opened As Form = Nothing
        Using d As New Dialogs(Function(frm)
                                   If TypeOf frm Is frmCustOrderSet1 OrElse TypeOf frm Is frmCOITooLs2 Then Return False
                                   opened = frm
                                   frm.Close()
                                   Return True
                               End Function)
            Dim f As New frmCustOrderInput_API
            f.Show()
            Application.DoEvents()
            Try
                Assert.Equal("10001", f.ComboAPID.SelectedValue & "")
                Run(f, "lKList_LinkClicked", f.lKList, New LinkLabelLinkClickedEventArgs(f.lKList.Links(0)))
                Assert.IsType(Of frmItemAddshopee4)(opened)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' ---------------------------------------------------------------- API v2

    <Fact>
    Public Sub V2_取得訂單_新的付款貨運文字寫入對應()
        清除()
        Using d As New Dialogs()
            Dim f = V2("2026/12/13", "2026/12/14")
            Try
                Assert.Equal({單1, 單3, 單4}, 單號(f.gvOrder))
                Assert.Contains(d.Messages, Function(m) m.Contains("匯入完畢"))
                '新付款方式對應到 00003 應收帳款；新貨運方式要自己設定
                Assert.Equal("00003", 值(f.gvOrder, 0, "顧客付款方式"))
                Assert.Equal("點我設定", 值(f.gvOrder, 0, "來源貨運方式已關聯"))
                ' The new payment text is saved in TBA138 with code 00003. The new shipping text
                ' is saved in TBA137 with an empty C01 until someone sets it.
                Assert.Equal("00003", Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select C01 from TBA138 where A01='shopee_API' and A02='信用卡/金融卡'"))
                Assert.Equal("1", Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select count(*) from TBA137 where A01='shopee_API' and A02='黑貓宅急便' and C01=''"))
                Assert.Equal("X", 值(f.gvOrder, 0, "明細"))
                Assert.True(f.btnAdd.Visible)
                '明細不顯示 EZ平台商品對應碼
                f.gvOrder.CurrentCell = f.gvOrder.Rows(0).Cells("明細")
                ' The detail grid for the current order keeps the platform mapping column hidden.
                Assert.False(f.gvP.Columns("EZ平台商品對應碼").Visible)
            Finally
                f.Close()
                清除()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V2_區間無訂單_顯示訊息()
        Using d As New Dialogs()
            Dim f = V2("2026/12/01", "2026/12/01")
            Try
                Assert.Contains(d.Messages, Function(m) m.Contains("目前無(準備發貨)訂單資料"))
                Assert.True(f.btnIn.Visible)
                Assert.False(f.btnAdd.Visible)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V2_來源貨運方式對應_帶出物流商與貨運方式()
        清除()
        Using d As New Dialogs(Function(frm)
                                   Dim s As frmCustOrderSet1 = TryCast(frm, frmCustOrderSet1)
                                   If s Is Nothing Then Return False
                                   s.ComboC01.SelectedValue = "01"
                                   ' This handler is called directly so that ComboC01B is filled
                                   ' for carrier 01 before 0101 is selected.
                                   Run(s, "ComboC01_SelectionChangeCommitted", s.ComboC01, EventArgs.Empty)
                                   s.ComboC01B.SelectedValue = "0101"
                                   s.btnsave.PerformClick()
                                   Return True
                               End Function)
            Dim f = V2("2026/12/13", "2026/12/14")
            Try
                f.gvOrder.CurrentCell = f.gvOrder.Rows(0).Cells("訂購日期")
                Run(f, "gvOrder_CellContentClick", f.gvOrder, New DataGridViewCellEventArgs(30, 0))
                Assert.Equal("01", 值(f.gvOrder, 0, "物流商"))
                Assert.Equal("0101", 值(f.gvOrder, 0, "物流方式"))
                Assert.Equal("黑貓宅急便:宅配", 值(f.gvOrder, 0, "物流名稱"))
                ' Row 1 uses a different shipping method, so it is still unset.
                Assert.Equal("點我設定", 值(f.gvOrder, 1, "來源貨運方式已關聯"))    '7-11 還沒設定
            Finally
                f.Close()
                清除()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V2_修正明細後匯入勾選的訂單()
        清除()
        Using d As New Dialogs(AddressOf 勾選轉訂單)
            Dim f = V2("2026/12/13", "2026/12/14")
            Try
                修正第一筆(f, f.gvOrder, f.gvP)
                Assert.Equal("", 值(f.gvOrder, 0, "明細"))
                Run(f.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))   '取消，再只勾第一筆
                Run(f, "gvOrder_CellClick", f.gvOrder, New DataGridViewCellEventArgs(0, 0))
                f.gvP.CurrentCell = f.gvP.Rows(0).Cells("商品代碼")
                ' Row index -1 is the header, so clicking it must leave both lines in place.
                Run(f, "gvP_CellContentClick", f.gvP, New DataGridViewCellEventArgs(0, -1))   '點「刪」的欄名不刪明細
                Assert.Equal(2, f.gvP.Rows.Count)
                f.btnAdd.PerformClick()

                Assert.Contains(d.Messages, Function(m) m.Contains("匯入成功，共產生 1 張訂單"))
                Dim dt = 已存訂單(單1)
                Assert.Equal(2, dt.Rows.Count)
                Assert.All(dt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("A0001", r("C01") & ""))
                '蝦皮商品與本系統商品的對應(TBA171)，修正的商品代碼寫回對應
                Assert.Equal("2", Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select count(*) from TBA171 where C13='shopee' and C14='10001' and C02 in ('100001','100002') and C01='A0001'"))
                Assert.Equal({單3, 單4}, 單號(f.gvOrder))
            Finally
                f.Close()
                清除()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V2_蝦皮折扣_C不除外蝦皮折扣_D除外()
        '單4：2×350 + 運費 38，蝦幣 5；加上蝦皮折扣 20，顧客付 713
        Dim p As String = IO.Path.Combine(Fun_Days.ini_get("StandIn", "DataFolder", ""), "shopee", "10001", "orders.json")
        Dim json As String = IO.File.ReadAllText(p)
        Dim down As String = ""     '取得訂單時畫面會記下所選的折扣方式，測試後還原
        ' The saved discount setting is read here and written back in Finally, because fetching
        ' orders records the chosen option.
        Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboDown", down, False)
        ' The sample 單4 gets a 20 discount next to its 5 coins.
        IO.File.WriteAllText(p, json.Replace("""coins"": 5, ""shopee_discount"": 0", """coins"": 5, ""shopee_discount"": 20"))
        Try
            For Each c In {"C", "D"}
                Using d As New Dialogs()
                    Dim f As New frmCustOrderInput_API_V2
                    f.Show()
                    Application.DoEvents()
                    f.ComboDown.SelectedValue = c
                    取得(f, f.Day1, f.Day2, f.btnIn, "2026/12/13", "2026/12/14")
                    Try
                        ' Row 2 is 單4. Option C shows -20 and option D shows 0.
                        Assert.Equal(If(c = "C", "-20", "0"), 值(f.gvOrder, 2, "折扣"))
                    Finally
                        f.Close()
                    End Try
                End Using
            Next
        Finally
            IO.File.WriteAllText(p, json)
            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboDown", down, True)
        End Try
    End Sub

    <Fact>
    Public Sub V2_平台單號已有訂單_匯入前標示可能重複()
        清除()
        Sql("insert into TBB009L (A01,A02,C45,C86,C89) values ('DUP0001','001','1',''," & Fun_Days.SqlInsert(單3, False) & ")")
        '存檔方式選「取消」
        Using d As New Dialogs(Function(frm)
                                   Dim t As frmCOITooLs2 = TryCast(frm, frmCOITooLs2)
                                   If t Is Nothing Then Return False
                                   ' The save choice is cancelled, so nothing is imported.
                                   t.btnCancel.PerformClick()
                                   Return True
                               End Function)
            Dim f = V2("2026/12/13", "2026/12/14")
            Try
                ' In V2 the duplicate note is still empty after loading and only appears once the
                ' add button is clicked.
                Assert.Equal("", 值(f.gvOrder, 1, "可能重複說明"))
                f.btnAdd.PerformClick()
                Assert.Equal("可能(訂單)重複.", 值(f.gvOrder, 1, "可能重複說明"))
                Assert.Equal("", 值(f.gvOrder, 0, "可能重複說明"))
                ' After the check, the note column is shown.
                Assert.True(f.gvOrder.Columns("可能重複說明").Visible)
            Finally
                f.Close()
                清除()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub V2_比對不到的商品_開啟新增商品畫面()
        清除()
        Dim n As Integer = -1
        Using d As New Dialogs(Function(frm)
                                   Dim p As frmItemAddplatform = TryCast(frm, frmItemAddplatform)
                                   If p Is Nothing Then Return False
                                   ' The add-product form lists one row per unmatched variant, and
                                   ' the count is read before the form is closed.
                                   n = p.DataGridView4.RowCount
                                   p.btnClose.PerformClick()
                                   Return True
                               End Function)
            Dim f As New frmCustOrderInput_API_V2
            f.Show()
            Application.DoEvents()
            f.CheckBox4.Checked = True      '如果發生比對不到商品，請打勾，再按取得訂單
            f.Day1.Text = "2026/12/13" : f.Day2.Text = "2026/12/14"
            f.btnIn.PerformClick()
            Try
                Assert.True(f.cmdItemAdd.Visible)
                ' This link is visible only because CheckBox4 was checked before the fetch.
                Run(f, "cmdItemAdd_LinkClicked", f.cmdItemAdd, New LinkLabelLinkClickedEventArgs(f.cmdItemAdd.Links(0)))
                Assert.Equal(4, n)      '四個蝦皮商品(規格)都還沒有對應的系統商品
            Finally
                f.Close()
                清除()
            End Try
        End Using
    End Sub

End Class
