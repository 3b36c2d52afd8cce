Imports System.IO
Imports System.Text
Imports SeltaLor

''' <summary>
''' 第二 Excel 訂單匯入畫面 frmCustOrderInput2：按【開啟】選檔、按【匯入】讀進預覽、修正明細、按【匯入訂單】存成訂單，
''' 及空檔、錯誤檔、合併方式的分支。畫面照程式的方式開啟(Show 觸發 Load)，按鈕以其 Click 事件觸發。
''' </summary>
<Collection("StandIn")>
Public Class CustOrderInput2Tests

    ''' <summary>
    ''' Folder under the shared StandIn data folder that holds the CSV files built here; the
    ''' constructor creates it, so MakeCsv can write straight away.
    ''' </summary>
    Private ReadOnly dir As String

    ''' <summary>
    ''' xUnit passes the shared StandIn collection fixture to every test class marked with the
    ''' StandIn collection.
    ''' </summary>
    Public Sub New(ByVal standIn As StandIn)
        dir = Path.Combine(standIn.DataFolder, "excel2")
        Directory.CreateDirectory(dir)
    End Sub

    ''' <summary>A~Z 欄的 CSV：每列 (訂購日期, 訂購人, 手機, 商品代碼, 數量, 單價[, 運費, 折扣, 服務代碼, 服務單價, 服務數量])，其餘欄空白，物流方式 U 欄填「宅配」。</summary>
    Private Function MakeCsv(ParamArray rows As String()()) As String
        ' Six hex characters from a new GUID give each generated file its own name, so tests
        ' sharing the folder never overwrite each other's input.
        Dim f As String = Path.Combine(dir, "orders" & Guid.NewGuid.ToString("N").Substring(0, 6) & ".csv")
        Dim sb As New StringBuilder
        ' Header row of 26 captions, one per column from A to Z (i = 0 gives A, i = 25 gives Z),
        ' so data starts on the second row.
        sb.AppendLine(String.Join(",", Enumerable.Range(0, 26).Select(Function(i) "欄" & ChrW(AscW("A"c) + i))))
        For Each r In rows
            ' c(25) has 26 slots, indexes 0 to 25, for columns A to Z. Slots left as Nothing are
            ' written by String.Join as empty fields.
            Dim c(25) As String
            ' r(0) to r(2) go to columns A, B and C. Column I (index 8) always gets the same
            ' address.
            c(0) = r(0) : c(1) = r(1) : c(2) = r(2) : c(8) = "台北市中正區一號"
            ' r(3), r(4) and r(5) go to columns O, P and Q (indexes 14 to 16). Column U (index 20)
            ' always gets the delivery method.
            c(14) = r(3) : c(15) = r(4) : c(16) = r(5) : c(20) = "宅配"
            ' Every statement after Then is part of the single-line If. A row longer than six
            ' fields must therefore have all eleven: shipping goes to L, discount to M, and
            ' service code, price and quantity go to R, S and T.
            If r.Length > 6 Then c(11) = r(6) : c(12) = r(7) : c(17) = r(8) : c(18) = r(9) : c(19) = r(10)
            sb.AppendLine(String.Join(",", c))
        Next
        ' UTF8Encoding(True) writes a byte-order mark, which marks the file as UTF-8 for readers
        ' that detect the encoding.
        File.WriteAllText(f, sb.ToString, New UTF8Encoding(True))
        Return f
    End Function

    ''' <summary>
    ''' Show raises the form's Load event. DoEvents then processes pending messages, so the controls
    ''' are filled before the test reads them.
    ''' </summary>
    Private Shared Function Open() As frmCustOrderInput2
        Dim f As New frmCustOrderInput2
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' A message box opened by the click runs its own modal loop. The Dialogs timer closes it
    ''' there, so PerformClick returns. DoEvents then drains whatever the click posted.
    ''' </summary>
    Private Shared Sub Click(ByVal b As Button)
        b.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' LinkLabel has no public way to raise LinkClicked, so the protected OnLinkClicked is invoked
    ''' through reflection with a null link.
    ''' </summary>
    Private Shared Sub ClickLink(ByVal l As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l, {New LinkLabelLinkClickedEventArgs(Nothing)})
    End Sub

    ''' <summary>
    ''' The query must return one numeric value, because the result goes through CInt.
    ''' </summary>
    Private Shared Function Count(ByVal sql As String) As Integer
        Return CInt(Fun_Days.Fun_GetData(Fun_Days.AdoConn1, sql))
    End Function

    <Fact>
    Public Sub 匯入檔讀進預覽_同訂購人合併成一張訂單()
        ' The first two rows share the orderer, phone and order date, and the third row differs in
        ' all three.
        Dim file As String = MakeCsv({"2026/05/01", "林一", "0911000001", "A0001", "2", "80"},
                                     {"2026/05/01", "林一", "0911000001", "G0001", "1", "150"},
                                     {"2026/05/02", "陳二", "0922000002", "A0001", "1", "80"})
        ' Using disposes the form first and the Dialogs object last. The timer therefore keeps
        ' closing message boxes until the form is gone.
        Using d As New Dialogs, f As frmCustOrderInput2 = Open()
            ' The path label is set directly instead of going through the Open button's file
            ' dialog.
            f.lblFile.Text = file
            Click(f.btnIn)
            Assert.Contains("匯入完畢，預覽如沒問題請接著按【匯入訂單】", d.Messages)
            ' The two matching rows merge into one order, and the third row becomes its own order,
            ' giving 2.
            Assert.Equal(2, f.gvOrder.Rows.Count)
            Assert.Equal("林一", f.gvOrder.Item("訂購人", 0).Value)
            Assert.Equal("01", f.gvOrder.Item("物流商", 0).Value)
            ' 第一張訂單的兩個商品，組合商品標出
            Assert.Equal(2, f.gvP.Rows.Count)
            ' Column 4 of the detail grid holds the product name found for codes A0001 and G0001
            ' in the test database.
            Assert.Equal({"示範商品", "示範組合商品"}, f.gvP.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(4).Value)))
            Assert.Equal("組合品", f.gvP.Item(7, 1).Value)
            ' Three rows were read from the file and none were rejected.
            Assert.Equal("3", f.lblRt.Text)
            Assert.Equal("0", f.lblErr.Text)
            Assert.True(f.btnAdd.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub 商品對應不到時不能匯入_修正明細後存成訂單()
        Dim file As String = MakeCsv({"2026/06/03", "王三", "0933000003", "NOSUCH", "3", "80"})
        Using d As New Dialogs, f As frmCustOrderInput2 = Open()
            f.lblFile.Text = file
            Click(f.btnIn)
            ' Column 9 of the detail grid shows the match status for the product code.
            Assert.Equal("失敗", f.gvP.Item(9, 0).Value)

            ' The save is refused while a detail is unmatched. The count below confirms that no
            ' order header (TBB009L, orderer in C49) was written.
            Click(f.btnAdd)
            Assert.Contains(d.Messages, Function(m) m.StartsWith("匯入的資料中，有商品對應不到EzTooL內的商品"))
            Assert.Equal(0, Count("select count(*) from TBB009L where C49='王三'"))

            ' 在明細的商品代碼欄輸入正確代碼
            f.gvP.CurrentCell = f.gvP.Item(3, 0)
            f.gvP.BeginEdit(True)
            f.gvP.EditingControl.Text = "A0001"
            f.gvP.EndEdit()
            Assert.Equal("比對成功", f.gvP.Item(9, 0).Value)
            ' The order's detail-problem column is cleared once its detail matches.
            Assert.Equal("", f.gvOrder.Item("明細", 0).Value)

            Click(f.btnAdd)
            Assert.Contains(d.Messages, Function(m) m.StartsWith("匯入成功，共產生 1 張訂單"))
            ' A01 is the order key that links the header in TBB009L to its detail rows in TBB011L.
            Dim a01 As String = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select A01 from TBB009L where C49='王三'")
            Assert.StartsWith("20260603", a01)
            ' The expected string is code, quantity, price and amount: 3 × 80 = 240. Casting to
            ' int drops the decimal part, so the string comparison is stable.
            Assert.Equal("A0001|3|80|240", Fun_Days.Fun_GetData(Fun_Days.AdoConn1,
                         "select C01+'|'+cast(cast(C02 as int) as varchar)+'|'+cast(cast(C03 as int) as varchar)+'|'+cast(cast(C04 as int) as varchar) from TBB011L where A01=" & Fun_Days.SqlInsert(a01)))
            ' Orders that were saved are removed from the preview grid.
            Assert.Equal(0, f.gvOrder.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub 折扣減去_只有服務的列存成服務明細_全選後存檔()
        ' 商品 2×300 + 1×220、運費 80、折扣 10，另一列只有服務 150×2：總計 820 + 80 - 10 + 300
        Dim file As String = MakeCsv({"2026/08/01", "孫六", "0955000005", "A0001", "2", "300", "80", "10", "", "", ""},
                                     {"2026/08/01", "孫六", "0955000005", "A0001", "1", "220"},
                                     {"2026/08/01", "孫六", "0955000005", "", "", "", "", "", "S01", "150", "2"})
        Using d As New Dialogs, f As frmCustOrderInput2 = Open()
            f.lblFile.Text = file
            Click(f.btnIn)
            ' Three rows are read, including the row that has only a service.
            Assert.Equal("3", f.lblRt.Text)
            ' 取消後按全選，訂單再勾選
            ClickLink(f.LinkLabel1)
            ClickLink(f.LinkLabel4)
            ' The DL column holds "V" for an order that is checked for saving.
            Assert.Equal("V", f.gvOrder.Item("DL", 0).Value)
            Click(f.btnAdd)
            Assert.Contains(d.Messages, Function(m) m.StartsWith("匯入成功，共產生 1 張訂單"))
        End Using
        Dim a01 As String = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select A01 from TBB009L where C49='孫六'")
        ' Products 2 × 300 + 1 × 220 = 820, plus shipping 80 = 900, minus discount 10 = 890, plus
        ' service 150 × 2 = 300, gives 1190 in C15.
        Assert.Equal(1190, CInt(Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select C15 from TBB009L where A01=@A01", {a01})))
        ' The service-only row lands in TBB010L as code, unit price 150, amount 300 and quantity 2
        ' (C22).
        Assert.Equal("S01|150|300|2", Fun_Days.Fun_GetData(Fun_Days.AdoConn1,
                     "select C01+'|'+cast(cast(C02 as int) as varchar)+'|'+cast(cast(C03 as int) as varchar)+'|'+cast(cast(C22 as int) as varchar) from TBB010L where A01=@A01", {a01}))
    End Sub

    <Fact>
    Public Sub 空檔錯誤檔與不存在的檔案顯示訊息()
        Using d As New Dialogs, f As frmCustOrderInput2 = Open()
            ' With no rows, only the header line is written.
            f.lblFile.Text = MakeCsv()
            Click(f.btnIn)
            Assert.Contains("EXCEL錯誤,EXCEL內並無資料", d.Messages)
            ' The Import button stays visible, so the user can pick another file.
            Assert.True(f.btnIn.Visible)

            ' The date column holds text instead of a date and the quantity is not numeric. Both
            ' problems are reported together in the first List2 entry.
            f.lblFile.Text = MakeCsv({"訂單", "林一", "0911000001", "A0001", "兩個", "80"})
            Click(f.btnIn)
            Assert.Contains("資料來源有誤，請先更正後，再重新匯入!!", d.Messages)
            Assert.Contains("訂購日期請輸入正確日期格式", CStr(f.List2.Items(0)))
            Assert.Contains("商品數量 請輸入數值", CStr(f.List2.Items(0)))
            Assert.Equal(0, f.gvOrder.Rows.Count)
            ' After a rejected file, btnAgain is shown and is clicked below to reset the screen.
            Assert.True(f.btnAgain.Visible)

            Click(f.btnAgain)
            ' The message is expected to contain the full missing path.
            Dim missing As String = Path.Combine(dir, "無此檔.xlsx")
            f.lblFile.Text = missing
            Click(f.btnIn)
            Assert.Contains(d.Messages, Function(m) m.Contains(missing & "，檔案不存在。"))
        End Using
    End Sub

    <Fact>
    Public Sub 訂購日期不同時選視為不同訂單_分開且存為預設()
        Dim file As String = MakeCsv({"2026/07/01", "趙四", "0944000004", "A0001", "1", "80"},
                                     {"2026/07/02", "趙四", "0944000004", "A0001", "1", "80"})
        ' PuC122 is the in-memory copy of the merge option. It is saved here so the finally block
        ' can restore it.
        Dim old As String = Fun_Days.PuC122
        Try
            Using d As New Dialogs, f As frmCustOrderInput2 = Open()
                f.lblFile.Text = file
                Click(f.btnIn)
                ' Under the option in effect at the start, rows with the same orderer but
                ' different dates still merge into one order.
                Assert.Equal(1, f.gvOrder.Rows.Count)

                Click(f.btnAgain)
                f.ComboC122.SelectedValue = "A"
                ' Setting SelectedValue in code does not raise SelectionChangeCommitted, so the
                ' private handler is invoked by reflection. The handler stores the choice in
                ' TBA001.C122.
                f.GetType.GetMethod("ComboC122_SelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.ComboC122, EventArgs.Empty})
                Assert.Equal("A", Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select C122 from TBA001"))
                Click(f.btnIn)
                ' With option "A", the two dates stay as two separate orders.
                Assert.Equal(2, f.gvOrder.Rows.Count)
            End Using
            Using f As frmCustOrderInput2 = Open()
                ' A freshly opened form reads "A" back, which shows the choice was saved as the
                ' default.
                Assert.Equal("A", f.ComboC122.SelectedValue)
            End Using
        Finally
            ' Both the table column and the global value are restored, so later tests see the
            ' original merge option.
            Fun_App2.UpTBA001("C122", old, False)
            Fun_Days.PuC122 = old
        End Try
    End Sub

End Class
