Imports SeltaLor

''' <summary>
''' 組合商品(frmItemGroup)：開啟瀏覽、新增(商品查詢選兩項商品)、修改數量、刪除、取消編輯、必填檢查。
''' 測試用商品 TGA1/TGA2、組合 TGB1/TGB2 每個測試前建立、測試後刪除。
''' </summary>
<Collection("StandIn")>
Public Class ItemGroupTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so this runs before every test. It deletes first
    ''' so leftovers from an earlier run cannot cause duplicate keys. C51 'Y' marks a combo. TGB1 is
    ''' TGA1 × 1 + TGA2 × 1, and TGB2 is TGA1 × 3. Each GRIT amount C04 equals quantity × price: 1 ×
    ''' 10, 1 × 20, 3 × 10 = 30.
    ''' </summary>
    Public Sub New()
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("delete from TBA011GRIT where A01 like 'TG%'")
        sb.AppendLine("delete from TBA011 where A01 like 'TG%'")
        sb.AppendLine("insert into TBA011 (A01,C01,C04,C09,C51) values ('TGA1','測試商品一','A01',10,'')")
        sb.AppendLine("insert into TBA011 (A01,C01,C04,C09,C51) values ('TGA2','測試商品二','A01',20,'')")
        sb.AppendLine("insert into TBA011 (A01,C01,C04,C09,C51) values ('TGB1','測試組合一','A01',25,'Y')")
        sb.AppendLine("insert into TBA011 (A01,C01,C04,C09,C51) values ('TGB2','測試組合二','A01',30,'Y')")
        sb.AppendLine("insert into TBA011GRIT (A01,C01,C02,C03,C04) values ('TGB1','TGA1',1,10,10)")
        sb.AppendLine("insert into TBA011GRIT (A01,C01,C02,C03,C04) values ('TGB1','TGA2',1,20,20)")
        sb.AppendLine("insert into TBA011GRIT (A01,C01,C02,C03,C04) values ('TGB2','TGA1',3,10,30)")
        ' The statements are one batch separated by line breaks. Exec_Sql returning True means the
        ' batch ran.
        Assert.True(Fun_Days.Exec_Sql(Fun_Days.AdoConn1, sb.ToString, 0, False))
    End Sub

    '測試資料不留給其他測試
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs after each test. Besides the fixture rows, it removes rows that individual tests
        ' add: services in TBA015 and TBA011GRSV, stock in TBB005, links in TBA171 and the
        ' permission row in TBA003. The 'TG%' pattern also covers combos the tests create, such as
        ' TGN1.
        Fun_Days.Exec_Sql(Fun_Days.AdoConn1, "delete from TBA011GRIT where A01 like 'TG%'" & vbLf & "delete from TBA011 where A01 like 'TG%'" & vbLf &
                          "delete from TBA011GRSV where A01 like 'TG%'" & vbLf & "delete from TBA015 where A01 like 'TG%'" & vbLf & "delete from TBB005 where A01 like 'TG%'" & vbLf &
                          "delete from TBA171 where C01 like 'TG%'" & vbLf & "delete from TBA003 where A03='1004'", 0, False)
    End Sub

    Private Shared Function Q(ByVal sql As String) As String
        ' Returns the first value of the query, which the tests compare with "" when no row
        ' exists.
        Return Fun_Days.Fun_GetData(Fun_Days.AdoConn1, sql)
    End Function

    '查詢結果第一欄，以逗號連接
    Private Shared Function QL(ByVal sql As String) As String
        ' Fills a table and joins the trimmed first column of each row with commas, so the order
        ' follows the query's order by.
        Dim dt As New DataTable
        Fun_Days.Fun_GetData(Fun_Days.AdoConn1, sql, dt, False)
        Return String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) Trim(r(0) & "")))
    End Function

    '表單的事件處理常式是 Private，以名稱呼叫
    Private Shared Sub Raise(ByVal f As Object, ByVal name As String, ByVal sender As Object, ByVal e As EventArgs)
        ' Event handlers are Private, so they are found by name with the NonPublic and Instance
        ' flags and invoked with their normal sender and arguments.
        f.GetType.GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {sender, e})
    End Sub

    '開啟組合畫面(G_ID 指定起始的組合代碼)
    Private Shared Function Open(Optional ByVal id As String = "") As frmItemGroup
        ' G_ID is set before Show, so Load starts on that combo.
        Dim f As New frmItemGroup With {.G_ID = id}
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    '在商品查詢(frmItemQuest)以關鍵字查出 code 後點2下選取
    Private Shared Function Pick(ByVal codes As Queue(Of String)) As Func(Of Form, Boolean)
        ' Builds a Dialogs handler that acts only on frmItemQuest. Each call uses the next queued
        ' code, so successive lookups get successive codes. For other forms, or once the queue is
        ' empty, it returns False and Dialogs keeps waiting.
        Return Function(f)
                   Dim q = TryCast(f, frmItemQuest)
                   If q Is Nothing OrElse codes.Count = 0 Then Return False
                   Dim code As String = codes.Dequeue
                   q.TxtC01.Text = code
                   ' First throws when the code is not listed. Dialogs records that error and
                   ' closes the lookup.
                   Dim row = q.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells("A01").Value & "") = code)
                   ' Double-clicking column 1 of the matching row hands the product back to the
                   ' combo form.
                   Raise(q, "DataGridView1_CellDoubleClick", q.DataGridView1, New DataGridViewCellEventArgs(1, row.Index))
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub 開啟後逐筆瀏覽組合商品與明細()
        Using f = Open()
            ' The first combo is expected to be G0001, with A0001 × 2 as its first detail.
            f.cmdFirst.PerformClick()
            Assert.Equal("G0001", f.TxtA01.Text)
            Assert.Equal("A0001", Trim(f.DataGridView1.Rows(0).Cells("C01").Value))
            Assert.Equal(2D, CDec(f.DataGridView1.Rows(0).Cells("C02").Value))
            f.cmdNext.PerformClick()
            ' The expected codes come from the same combo filter (C51 'Y', C17 empty), so the test
            ' does not depend on how many combos exist.
            Assert.Equal(Q("select min(A01) from TBA011 where C51='Y' and C17='' and A01>'G0001'"), f.TxtA01.Text)
            f.cmdLast.PerformClick()
            Assert.Equal(Q("select max(A01) from TBA011 where C51='Y' and C17=''"), f.TxtA01.Text)
            f.cmdPrevious.PerformClick()
            Assert.NotEqual(Q("select max(A01) from TBA011 where C51='Y' and C17=''"), f.TxtA01.Text)
        End Using
    End Sub

    <Fact>
    Public Sub 新增組合商品選兩項商品後存檔()
        ' The lookup is answered with TGA1 first and TGA2 second.
        Using f = Open(), d As New Dialogs(Pick(New Queue(Of String)({"TGA1", "TGA2"})))
            f.cmdAdd.PerformClick()
            f.TxtA01.Text = "tgn1"
            f.TxtC01.Text = "新組合"
            f.ComboC04.SelectedValue = "A01"
            f.TxtC09.Text = "28"
            ' Double-clicking column 2 on row 0, then on row 1, opens the product lookup each
            ' time. After two picks the grid is expected to report 3 rows.
            Raise(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(2, 0))
            Raise(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(2, 1))
            Assert.Equal(3, f.DataGridView1.RowCount)
            f.cmdUpdate.PerformClick()
            ' An empty Messages list means the save raised no message box.
            Assert.Empty(d.Messages)
            ' The code was typed in lowercase and is stored in uppercase.
            Assert.Equal("TGN1", f.TxtA01.Text)
            Assert.True(f.cmdEdit.Visible)
        End Using
        Assert.Equal("Y", Q("select C51 from TBA011 where A01='TGN1'"))
        Assert.Equal(28D, CDec(Q("select C09 from TBA011 where A01='TGN1'")))
        Assert.Equal("TGA1,TGA2", QL("select C01 from TBA011GRIT where A01='TGN1' order by C01"))
        ' Amount of the TGA2 line: quantity 1 × its price 20.
        Assert.Equal(20D, CDec(Q("select C04 from TBA011GRIT where A01='TGN1' and C01='TGA2'")))
    End Sub

    <Fact>
    Public Sub 編輯數量並移除一項明細後存檔()
        Using f = Open("TGB1"), d As New Dialogs()
            Assert.Equal("TGB1", f.TxtA01.Text)
            f.cmdEdit.PerformClick()
            ' Moving onto the quantity cell puts it straight into edit mode, which the next
            ' assertion checks.
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("C02")
            Assert.True(f.DataGridView1.IsCurrentCellInEditMode)
            f.DataGridView1.EditingControl.Text = "3"
            ' Clicking column 0 on row 1 removes the TGA2 line. After the save, only TGA1 remains,
            ' with quantity 3 and amount 3 × 10 = 30.
            Raise(f, "DataGridView1_CellContentClick", f.DataGridView1, New DataGridViewCellEventArgs(0, 1))
            f.cmdUpdate.PerformClick()
            Assert.Empty(d.Messages)
        End Using
        Assert.Equal("TGA1", QL("select C01 from TBA011GRIT where A01='TGB1'"))
        Assert.Equal(3D, CDec(Q("select C02 from TBA011GRIT where A01='TGB1'")))
        Assert.Equal(30D, CDec(Q("select C04 from TBA011GRIT where A01='TGB1'")))
    End Sub

    <Fact>
    Public Sub 數量不是數字時留在該格並標示()
        Using f = Open("TGB1")
            f.cmdEdit.PerformClick()
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("C02")
            f.DataGridView1.EditingControl.Text = "abc"
            ' The move to C03 is refused because C02 holds text. The current cell stays on C02 and
            ' the row gets an error text.
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("C03")
            Assert.Equal("C02", f.DataGridView1.CurrentCell.OwningColumn.Name)
            Assert.NotEqual("", f.DataGridView1.Rows(0).ErrorText)
        End Using
    End Sub

    <Fact>
    Public Sub 刪除組合商品與其明細()
        Using f = Open("TGB2"), d As New Dialogs()
            ' The message naming TGB2 is answered with OK, and the combo and its details are then
            ' gone from both tables.
            f.cmdDelete.PerformClick()
            Assert.Contains(d.Messages, Function(m) m.Contains("TGB2"))
            Assert.NotEqual("TGB2", f.TxtA01.Text)
        End Using
        Assert.Equal("", Q("select A01 from TBA011 where A01='TGB2'"))
        Assert.Equal("", Q("select A01 from TBA011GRIT where A01='TGB2'"))
    End Sub

    <Fact>
    Public Sub 取消編輯回復原資料()
        Using f = Open("TGB1")
            f.cmdEdit.PerformClick()
            Assert.False(f.TxtC01.ReadOnly)
            f.TxtC01.Text = "改過的名稱"
            ' Cancel reloads the saved name and returns the fields to read-only.
            f.cmdCancel.PerformClick()
            Assert.Equal("測試組合一", f.TxtC01.Text)
            Assert.True(f.TxtC01.ReadOnly)
            Assert.True(f.cmdEdit.Visible)
        End Using
        Assert.Equal("測試組合一", Q("select C01 from TBA011 where A01='TGB1'"))
    End Sub

    <Fact>
    Public Sub 必填欄位空白與沒有明細時不存檔並顯示訊息()
        Using f = Open(), d As New Dialogs()
            f.cmdAdd.PerformClick()
            f.TxtA01.Text = "TGX1"
            f.cmdUpdate.PerformClick()
            ' All three problems appear in one message, so exactly one message is recorded.
            Assert.Single(d.Messages)
            Assert.Contains("組合名稱", d.Messages(0))
            Assert.Contains("商品分類必須選擇", d.Messages(0))
            Assert.Contains("組合明細至少要有一項", d.Messages(0))
            Assert.True(f.cmdUpdate.Visible)
        End Using
        Assert.Equal("", Q("select A01 from TBA011 where A01='TGX1'"))
    End Sub

    <Fact>
    Public Sub 新增的組合代碼已存在時不存檔()
        ' TGB1 already exists from the fixture, so this save must be refused.
        Using f = Open(), d As New Dialogs(Pick(New Queue(Of String)({"TGA1"})))
            f.cmdAdd.PerformClick()
            f.TxtA01.Text = "TGB1"
            f.TxtC01.Text = "重複代碼"
            f.ComboC04.SelectedValue = "A01"
            Raise(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(2, 0))
            f.cmdUpdate.PerformClick()
            Assert.Contains(d.Messages, Function(m) m.Contains("已存在"))
        End Using
        ' The existing combo keeps its name and both of its details.
        Assert.Equal("測試組合一", Q("select C01 from TBA011 where A01='TGB1'"))
        Assert.Equal("TGA1,TGA2", QL("select C01 from TBA011GRIT where A01='TGB1' order by C01"))
    End Sub

    <Fact>
    Public Sub 開啟時依權限停用新增並連結對應的蝦皮商品()
        ' With these permission values, Add is expected to be disabled. The TBA171 row links
        ' TGB1to item 123456, which the form keeps in the link label's Tag.
        Assert.True(Fun_Days.Exec_Sql(Fun_Days.AdoConn1, "insert into TBA003 (A01,A03,C05) values ('admin','1004','N')" & vbLf &
                                      "insert into TBA171 (A01,C01,C02,C13) values ('TG0001','TGB1','123456','shopee')", 0, False))
        Using f = Open("TGB1")
            Assert.False(f.cmdAdd.Enabled)
            Assert.True(f.LinkLabelitemid.Visible)
            Assert.Equal("123456", f.LinkLabelitemid.Tag)
        End Using
    End Sub

    <Fact>
    Public Sub 據點顯示各倉庫可組成的數量()
        ' Warehouse 01 holds 5 of TGA1 and 3 of TGA2. TGB1 needs one of each, so the smaller stock
        ' caps it at 3.
        Assert.True(Fun_Days.Exec_Sql(Fun_Days.AdoConn1, "insert into TBB005 (A01,A03,C01) values ('TGA1','01',5)" & vbLf &
                                      "insert into TBB005 (A01,A03,C01) values ('TGA2','01',3)", 0, False))
        Using f = Open("TGB1"), d As New Dialogs()
            Raise(f, "LinkLabel1_LinkClicked", f.LinkLabel1, New LinkLabelLinkClickedEventArgs(Nothing))
            ' Single requires exactly one message to have been shown.
            Assert.Contains("01 主倉庫：3", d.Messages.Single)
        End Using
    End Sub

    <Fact>
    Public Sub 編輯時加入服務明細後存檔()
        ' Service TGS1 has price 50, which becomes the line amount below.
        Assert.True(Fun_Days.Exec_Sql(Fun_Days.AdoConn1, "insert into TBA015 (A01,C01,C02) values ('TGS1','測試服務',50)", 0, False))
        Dim pick As Func(Of Form, Boolean) = Function(h)
                                                 ' Answers only the sHelp lookup, by double-clicking
                                                 ' the row whose first cell is TGS1.
                                                 Dim q = TryCast(h, sHelp)
                                                 If q Is Nothing Then Return False
                                                 Dim row = q.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(0).Value & "") = "TGS1")
                                                 Raise(q, "DataGridView1_CellDoubleClick", q.DataGridView1, New DataGridViewCellEventArgs(0, row.Index))
                                                 Return True
                                             End Function
        Using f = Open("TGB1"), d As New Dialogs(pick)
            f.cmdEdit.PerformClick()
            ' Double-clicking the service grid in edit mode opens the sHelp lookup, and the picked
            ' price fills BC02.
            Raise(f, "DataGridView2_CellDoubleClick", f.DataGridView2, New DataGridViewCellEventArgs(1, 0))
            Assert.Equal(50D, CDec(f.DataGridView2.Rows(0).Cells("BC02").Value))
            f.cmdUpdate.PerformClick()
            Assert.Empty(d.Messages)
        End Using
        ' The service line is saved in TBA011GRSV with amount 50.
        Assert.Equal(50D, CDec(Q("select C04 from TBA011GRSV where A01='TGB1' and C01='TGS1'")))
    End Sub

End Class
