Imports System.IO
Imports NPOI.SS.UserModel

''' <summary>
''' Excel/CSV 訂單匯入(frmCustOrderInput)：以 gHelp 開啟畫面，選檔、匯入檢查、修正明細商品、存成訂單或報價單。
''' </summary>
<Collection("StandIn")>
Public Class frmCustOrderInputTests

    ''' <summary>
    ''' 以 gHelp 開啟畫面(強制回應)，載入後執行 rDo 再關閉；rAct 處理畫面開出的對話框(訊息框由 Dialogs 關閉並記下)。
    ''' 對話框處理有錯或超過 60 秒時關閉該視窗，測試不會卡住。
    ''' </summary>
    Private Shared Function 開啟(ByVal rFlag As String, ByVal rName As String, ByVal rDo As Action(Of SeltaLor.frmCustOrderInput),
                               Optional ByVal rAct As Func(Of Form, Boolean) = Nothing) As List(Of String)
        ' Not in a Using block, because the act lambda below compares against f; it is disposed
        ' explicitly after gHelp returns.
        Dim f As New SeltaLor.frmCustOrderInput
        Dim err As Exception = Nothing
        ' Start of a single 60-second budget shared by all dialogs of this session, not per
        ' dialog.
        Dim t0 As Date = Now
        Dim act As Func(Of Form, Boolean) =
            Function(frm As Form) As Boolean
                ' The form under test is never handed to rAct or closed by the timeout.
                If frm Is f Then Return False
                Try
                    ' Any dialog appearing more than 60 s after 開啟 began throws here; the error is
                    ' recorded and that window closed.
                    If (Now - t0).TotalSeconds > 60 Then Throw New TimeoutException("未處理的視窗：" & frm.Name)
                    Return rAct IsNot Nothing AndAlso rAct(frm)
                Catch ex As Exception
                    ' Only the first error is kept; later ones are usually its consequences.
                    If err Is Nothing Then err = ex
                    frm.Close()
                    Return True
                End Try
            End Function
        ' Dialogs stays alive across the whole modal session, so message boxes raised while rDo
        ' runs are recorded in d.Messages.
        Using d As New Dialogs(act)
            ' BeginInvoke queues rDo until after Load returns, so it runs on the modal loop once
            ' the form is up rather than inside Load.
            AddHandler f.Load, Sub()
                                   f.BeginInvoke(New MethodInvoker(Sub()
                                                                       Try
                                                                           rDo(f)
                                                                       Catch ex As Exception
                                                                           If err Is Nothing Then err = ex
                                                                       End Try
                                                                       ' Closes even when rDo failed, so gHelp can return
                                                                       ' and the error surfaces below.
                                                                       f.Close()
                                                                   End Sub))
                               End Sub
            ' Per the summary the form is modal here, so this returns only after f.Close in the
            ' queued callback.
            f.gHelp(rFlag, "訂單匯入", rName)
            f.Dispose()
            ' The rethrown message appends every recorded message text, and the original exception
            ' is kept as inner.
            If err IsNot Nothing Then Throw New Exception(err.Message & vbLf & String.Join(vbLf, d.Messages), err)
            Return d.Messages
        End Using
    End Function

    ''' <summary>
    ''' 存檔方式視窗選 rFlag(A、V、AA、VV)後確定；商品查詢視窗以 rItem 查詢後雙擊第一筆。
    ''' </summary>
    Private Shared Function 對話框(ByVal rFlag As String, Optional ByVal rItem As String = "") As Func(Of Form, Boolean)
        ' Handles only the save-mode dialog and the item query; any other form returns False.
        Return Function(frm As Form) As Boolean
                   If TypeOf frm Is SeltaLor.frmCOITooLs2 Then
                       Dim t = DirectCast(frm, SeltaLor.frmCOITooLs2)
                       ' Every radio is assigned from a comparison, so at most one ends checked; a
                       ' flag outside A, V, AA, VV checks none.
                       t.RadioV.Checked = (rFlag = "V") : t.RadioAA.Checked = (rFlag = "AA") : t.RadioVV.Checked = (rFlag = "VV")
                       t.RadioA.Checked = (rFlag = "A")
                       t.btnOK.PerformClick()
                       Return True
                   ElseIf TypeOf frm Is SeltaLor.frmItemQuest Then
                       Dim q = DirectCast(frm, SeltaLor.frmItemQuest)
                       ' When the grid is empty the handler only types rItem into TxtC01 and
                       ' returns True without closing. A later call with rows double-clicks column
                       ' 1 of row 0.
                       If q.DataGridView1.RowCount = 0 Then
                           q.TxtC01.Text = rItem
                       Else
                           格子事件(q.DataGridView1, "OnCellDoubleClick", 1, 0)
                       End If
                       Return True
                   End If
                   Return False
               End Function
    End Function

    ''' <summary>引發表格的儲存格事件(例 OnCellClick、OnCellDoubleClick)，如同使用者點選。</summary>
    Private Shared Sub 格子事件(ByVal g As DataGridView, ByVal rEvent As String, ByVal col As Integer, ByVal row As Integer)
        ' Reflection reaches the protected On… method, which raises the public event as a user
        ' click would. It fits only methods taking a single DataGridViewCellEventArgs, and an
        ' unknown name yields Nothing from GetMethod.
        GetType(DataGridView).GetMethod(rEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(g, New Object() {New DataGridViewCellEventArgs(col, row)})
    End Sub

    ''' <summary>一列資料：欄位字母與值成對，例 列("A", "x", "C", "y")。</summary>
    Private Shared Function 列(ByVal ParamArray s() As String) As String()
        ' Keys are zero-based column indexes. Arguments come in letter/value pairs, so an odd
        ' count runs past the array.
        Dim cells As New Dictionary(Of Integer, String)
        For i As Integer = 0 To s.Length - 1 Step 2
            Dim n As Integer = 0
            For Each c As Char In s(i)
                ' Base-26 with A=1: "AB" gives 1*26+2=28, stored at index 27. Only uppercase A–Z
                ' map correctly.
                n = n * 26 + AscW(c) - 64
            Next
            cells(n - 1) = s(i + 1)
        Next
        ' Sized to the highest index; gaps stay Nothing. For example, 列("A","x","C","y") gives
        ' {"x", Nothing, "y"}.
        Dim r(cells.Keys.Max) As String
        For Each k In cells.Keys
            r(k) = cells(k)
        Next
        Return r
    End Function

    ''' <summary>建立 .xlsx/.xls(NPOI) 或 .csv(UTF-8)，rows(0) 為標題列。</summary>
    Private Shared Function 建立檔案(ByVal rExt As String, ByVal ParamArray rows As String()()) As String
        ' Unique temp name. The files are not deleted afterwards.
        Dim fn As String = Path.Combine(Path.GetTempPath(), "order-" & Guid.NewGuid.ToString("N") & rExt)
        If rExt = ".csv" Then
            ' Cells are joined with commas and no quoting (Nothing becomes ""), so a value
            ' containing a comma would split. UTF8Encoding(True) writes a BOM.
            File.WriteAllLines(fn, rows.Select(Function(r) String.Join(",", r.Select(Function(x) If(x, "")))), New Text.UTF8Encoding(True))
            Return fn
        End If
        ' ".xls" gives an HSSF workbook; any other extension gives XSSF.
        Dim wb As IWorkbook = If(rExt = ".xls", CType(New NPOI.HSSF.UserModel.HSSFWorkbook, IWorkbook), New NPOI.XSSF.UserModel.XSSFWorkbook)
        Dim sh As ISheet = wb.CreateSheet("訂單")
        For i As Integer = 0 To rows.Length - 1
            Dim r As IRow = sh.CreateRow(i)
            For j As Integer = 0 To rows(i).Length - 1
                ' Empty and Nothing cells are not created at all, since VB "<>" treats Nothing as
                ' "". Every value, numbers and dates included, is written as a string cell.
                If rows(i)(j) <> "" Then r.CreateCell(j).SetCellValue(rows(i)(j))
            Next
        Next
        Using fs As New FileStream(fn, FileMode.Create)
            wb.Write(fs)
        End Using
        Return fn
    End Function

    Private Shared Function 查詢(ByVal rSql As String) As DataTable
        Dim dt As New DataTable
        ' Reads through the application's own Fun_GetData on the shared AdoConn1.
        SeltaLor.Fun_Days.Fun_GetData(SeltaLor.Fun_Days.AdoConn1, rSql, dt, False)
        Return dt
    End Function

    ''' <summary>
    ''' Fixed once per run. "/" in a custom format is the current culture's date separator, not a
    ''' literal slash.
    ''' </summary>
    Private Shared ReadOnly 今天 As String = Today.ToString("yyyy/MM/dd")

    '蝦皮(2021/04/14 起)匯出的標題列與一列商品
    Private Shared Function 蝦皮標題(Optional ByVal r日期標題 As String = "訂單成立日期") As String()
        ' Passing another date title makes the header mismatch that 標題不符_顯示錯誤不產生預覽 relies on.
        Return 列("A", "訂單編號", "E", "買家帳號", "F", r日期標題, "H", "買家支付運費", "P", "商品名稱", "R", "商品原價", "T", "數量",
                 "W", "寄送方式", "AB", "收件者姓名", "AC", "電話號碼", "AF", "收件地址")
    End Function

    Private Shared Function 蝦皮列(ByVal r單號 As String, ByVal r商品 As String, ByVal r數量 As String, ByVal r價格 As String) As String()
        ' Buyer, address, shipping 60 and 10:30 today are fixed; only order number, item, quantity
        ' and price vary.
        Return 列("A", r單號, "E", "wang01", "F", 今天 & " 10:30", "H", "60", "P", r商品, "R", r價格, "T", r數量,
                 "W", "黑貓宅急便", "AB", "王小明", "AC", "0912345678", "AF", "台北市中正區重慶南路1號")
    End Function

    <Fact>
    Public Sub 蝦皮xlsx匯入_商品對應不到不能存_查詢修正後存成訂單()
        ' Two rows share order SP001. The second item name has no match in the system.
        Dim fn As String = 建立檔案(".xlsx", 蝦皮標題(), 蝦皮列("SP001", "示範商品", "2", "100"), 蝦皮列("SP001", "不存在的商品", "1", "50"))
        Dim n訂單 As Integer = 0
        Dim dt As DataTable = Nothing
        Dim msgs = 開啟("shopee_", "蝦皮購物", Sub(f)
                                                f.lblFile.Text = fn
                                                f.btnIn.PerformClick()
                                                '檢查無誤：活頁簿關閉且放開，不落入結束 EXCEL 程序的 Catch
                                                Assert.Null(SeltaLor.Fun_Excel.X1)
                                                ' Captured before saving, because saving changes the
                                                ' preview.
                                                n訂單 = f.gvOrder.Rows.Count
                                                Assert.Equal(2, f.gvP.Rows.Count)
                                                ' Column 3 holds the matched item code; the
                                                ' unmatched row stays "".
                                                Assert.Equal("A0001", f.gvP.Item(3, 0).Value)
                                                Assert.Equal("", f.gvP.Item(3, 1).Value)
                                                '明細有對應不到的商品：不存檔
                                                f.btnAdd.PerformClick()
                                                ' Queried right after the refused save, so it must
                                                ' find nothing yet.
                                                dt = 查詢("select A01 from TBB009L where C89='SP001'")
                                                '雙擊商品名稱，由商品查詢選 A0001
                                                格子事件(f.gvP, "OnCellDoubleClick", 4, 1)
                                                Assert.Equal("A0001", f.gvP.Item(3, 1).Value)
                                                ' Second save; 對話框("A") picks mode A in the save
                                                ' dialog.
                                                f.btnAdd.PerformClick()
                                            End Sub, 對話框("A", "A0001"))
        Assert.Equal(1, n訂單)
        Assert.Equal(0, dt.Rows.Count)
        Assert.Contains(msgs, Function(m) m.Contains("有商品對應不到"))
        dt = 查詢("select A01,C45,C49 from TBB009L where C89='SP001'")
        Assert.Equal(1, dt.Rows.Count)
        ' C45 is "1" after saving with A, and "0" after AA in 自訂格式xls匯入_存成報價單.
        Assert.Equal("1", dt.Rows(0)("C45") & "")
        Assert.Equal("王小明", dt.Rows(0)("C49") & "")
        ' Ordered by A03 so row 0 is the first file row (qty 2) and row 1 the second. The second
        ' row keeps its file price 50 after remapping.
        dt = 查詢("select C01,C02,C03 from TBB011L where A01='" & dt.Rows(0)("A01") & "' order by A03")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal(2D, CDec(dt.Rows(0)("C02")))
        Assert.Equal(50D, CDec(dt.Rows(1)("C03")))
    End Sub

    <Fact>
    Public Sub 組合商品不能轉報價單_存訂單時寫入組合明細()
        Dim fn As String = 建立檔案(".xlsx", 蝦皮標題(), 蝦皮列("SP200", "示範組合商品", "1", "180"))
        ' First save asks for AA (refused for a combo item), the second for A.
        Dim 方式 As New Queue(Of String)({"AA", "A"})
        Dim msgs = 開啟("shopee_", "蝦皮購物", Sub(f)
                                                f.lblFile.Text = fn
                                                f.btnIn.PerformClick()
                                                Assert.Equal("G0001", f.gvP.Item(3, 0).Value)
                                                f.btnAdd.PerformClick()
                                                f.btnAdd.PerformClick()
                                            End Sub, Function(frm) TypeOf frm Is SeltaLor.frmCOITooLs2 AndAlso 對話框(方式.Dequeue())(frm))
        Assert.Contains(msgs, Function(m) m.Contains("組合商品無法轉入報價單"))
        Dim dt As DataTable = 查詢("select A01,C45 from TBB009L where C89='SP200'")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("1", dt.Rows(0)("C45") & "")
        ' The combo code is stored in TBB011LGR, while TBB011L holds its component A0001 with
        ' quantity 2 for one combo.
        Assert.Equal("G0001", 查詢("select C01 from TBB011LGR where A01='" & dt.Rows(0)("A01") & "'").Rows(0)(0) & "")
        dt = 查詢("select C01,C02 from TBB011L where A01='" & dt.Rows(0)("A01") & "'")
        Assert.Equal("A0001", dt.Rows(0)("C01") & "")
        Assert.Equal(2D, CDec(dt.Rows(0)("C02")))
    End Sub

    <Fact>
    Public Sub 自訂格式xls匯入_存成報價單()
        '雅虎購物中心的自訂格式(TBA129 預設字母)：A 訂單編號、B 訂購日期、C 訂購人、F 收件人、L 商品自訂編號、M 商品名稱、O 數量、P 單價
        Dim fn As String = 建立檔案(".xls",
            列("A", "單號", "B", "日期", "C", "姓名", "F", "收件", "L", "料號", "M", "品名", "O", "數量", "P", "單價"),
            列("A", "Y001", "B", 今天, "C", "陳大華", "D", "0922333444", "F", "陳大華", "G", "0922333444", "J", "高雄市前金區1號",
               "L", "A0001", "M", "平台上的品名", "O", "3", "P", "90"))
        Dim dt As DataTable
        開啟("mallyahoo", "雅虎購物中心", Sub(f)
                                            ' Checked before the file is loaded and imported.
                                            f.CheckBox4.Checked = True
                                            f.lblFile.Text = fn
                                            f.btnIn.PerformClick()
                                            Assert.Equal("A0001", f.gvP.Item(3, 0).Value)
                                            f.btnAdd.PerformClick()
                                        End Sub, 對話框("AA"))
        dt = 查詢("select A01,C45 from TBB009L where C89='Y001'")
        Assert.Equal(1, dt.Rows.Count)
        ' "0" after saving with AA, against "1" for mode A.
        Assert.Equal("0", dt.Rows(0)("C45") & "")
        dt = 查詢("select C01,C02,C03 from TBB011L where A01='" & dt.Rows(0)("A01") & "'")
        Assert.Equal("A0001", dt.Rows(0)("C01") & "")
        Assert.Equal(90D, CDec(dt.Rows(0)("C03")))
    End Sub

    <Fact>
    Public Sub 露天csv匯入_符號讀取商品代碼_只存勾選的訂單()
        '露天：小計為該列金額(單價 = 小計 / 數量)；商品名稱中 [ ] 之間是商品代碼(據點設定的符號)
        Dim fn As String = 建立檔案(".csv",
            列("A", "訂單編號", "B", "結帳時間", "C", "買家帳號", "D", "買家姓名", "E", "買家手機", "F", "收件人", "M", "商品名稱", "P", "數量", "Q", "小計", "U", "買家備註"),
            列("A", "R001", "B", 今天 & " 09:00", "C", "lin", "D", "林一", "E", "0933111222", "F", "林一", "G", "0933111222", "I", "台中市西區1號",
               "M", "馬克杯[A0001]", "P", "2", "Q", "240"),
            列("A", "R002", "B", 今天 & " 09:10", "C", "chen", "D", "陳二", "E", "0933444555", "F", "陳二", "G", "0933444555", "I", "台中市北區2號",
               "M", "馬克杯[A0001]", "P", "1", "Q", "120"))
        Dim n剩下 As Integer = 0
        Dim dt As DataTable
        ' Sets the code brackets for A01='01' on the shared database; Finally puts '' back even if
        ' 開啟 throws, so later tests see them empty.
        SeltaLor.Fun_Days.Exec_Sql(SeltaLor.Fun_Days.AdoConn1, "update TBA001WH set C248='[',C249=']' where A01='01'")
        Try
            開啟("ruten", "露天拍賣", Sub(f)
                                        f.lblFile.Text = fn
                                        f.btnIn.PerformClick()
                                        Assert.Equal(2, f.gvOrder.Rows.Count)
                                        '取消 R002 的勾選
                                        For Each r As DataGridViewRow In f.gvOrder.Rows
                                            ' A click on column 0 of the R002 row clears its
                                            ' check, so only R001 is saved.
                                            If r.Cells("訂單單號").Value = "R002" Then 格子事件(f.gvOrder, "OnCellClick", 0, r.Index)
                                        Next
                                        f.btnAdd.PerformClick()
                                        ' After saving, saved orders leave the grid and the
                                        ' unchecked R002 remains.
                                        n剩下 = f.gvOrder.Rows.Count
                                    End Sub, 對話框("V"))
        Finally
            SeltaLor.Fun_Days.Exec_Sql(SeltaLor.Fun_Days.AdoConn1, "update TBA001WH set C248='',C249='' where A01='01'")
        End Try
        Assert.Equal(1, n剩下)
        Assert.Equal(0, 查詢("select A01 from TBB009L where C89='R002'").Rows.Count)
        dt = 查詢("select A01 from TBB009L where C89='R001'")
        Assert.Equal(1, dt.Rows.Count)
        dt = 查詢("select C01,C02,C03,C04 from TBB011L where A01='" & dt.Rows(0)("A01") & "'")
        Assert.Equal("A0001", dt.Rows(0)("C01") & "")
        ' Unit price 240/2 = 120; C04 keeps the row subtotal 240.
        Assert.Equal(120D, CDec(dt.Rows(0)("C03")))
        Assert.Equal(240D, CDec(dt.Rows(0)("C04")))
    End Sub

    ''' <summary>rFlag 的檔案中兩列同一平台單號：預覽一張訂單，存成一張訂單兩個商品。</summary>
    Private Shared Sub 同單號兩列存成一張訂單(ByVal rFlag As String, ByVal r單號 As String, ByVal ParamArray rows As String()())
        ' Always .xlsx. The flag is passed to 開啟 both as flag and as name.
        Dim fn As String = 建立檔案(".xlsx", rows)
        Dim n訂單 As Integer = 0
        開啟(rFlag, rFlag, Sub(f)
                             f.lblFile.Text = fn
                             f.btnIn.PerformClick()
                             n訂單 = f.gvOrder.Rows.Count
                             f.btnAdd.PerformClick()
                         End Sub, 對話框("A"))
        ' Both rows share one order number, so the preview shows a single order.
        Assert.Equal(1, n訂單)
        Dim dt As DataTable = 查詢("select A01 from TBB009L where C89='" & r單號 & "'")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(2, 查詢("select C01 from TBB011L where A01='" & dt.Rows(0)("A01") & "'").Rows.Count)
    End Sub

    <Fact>
    Public Sub 松果超商_同訂單編號兩列存成一張訂單()
        同單號兩列存成一張訂單("Pcone711", "PC001",
            列("A", "訂單日期", "B", "訂單編號", "C", "訂購人", "D", "訂購人手機", "H", "商品名稱", "J", "商品貨號", "K", "數量", "L", "售價"),
            列("A", 今天, "B", "PC001", "C", "周七", "D", "0966000007", "E", "周七", "G", "松果門市", "H", "杯", "J", "A0001", "K", "1", "L", "100"),
            列("A", 今天, "B", "PC001", "C", "周七", "D", "0966000007", "E", "周七", "G", "松果門市", "H", "杯", "J", "A0001", "K", "2", "L", "90"))
    End Sub

    <Fact>
    Public Sub 買動漫_同訂單編號兩列存成一張訂單()
        '第一列為報表名稱，第二列為標題
        同單號兩列存成一張訂單("myacg", "MA001", 列("A", "買動漫訂單"),
            列("A", "訂購日期", "B", "訂單編號", "D", "訂購人", "E", "訂購人手機", "M", "賣家商品編號", "N", "商品名稱", "P", "數量", "Q", "單價"),
            列("A", 今天, "B", "MA001", "D", "吳八", "E", "0977000008", "F", "吳八", "I", "新北市板橋區1號", "M", "A0001", "N", "杯", "P", "1", "Q", "100"),
            列("A", 今天, "B", "MA001", "D", "吳八", "E", "0977000008", "F", "吳八", "I", "新北市板橋區1號", "M", "A0001", "N", "杯", "P", "2", "Q", "90"))
    End Sub

    <Fact>
    Public Sub friDay_規格數量空白的列算一個_存成訂單()
        同單號兩列存成一張訂單("Friday", "FD001",
            列("A", "訂單編號", "B", "訂購日期", "C", "收件人", "D", "收件人手機", "H", "商品編號", "I", "商品名稱", "J", "規格(數量)", "K", "金額(含稅)"),
            列("A", "FD001", "B", 今天, "C", "鄭九", "D", "0988000009", "G", "台南市中西區1號", "H", "A0001", "I", "杯", "J", "藍(2)", "K", "180(含稅)"),
            列("A", "FD001", "B", 今天, "C", "鄭九", "D", "0988000009", "G", "台南市中西區1號", "H", "A0001", "I", "杯", "K", "100(含稅)"))
        ' Ordered by A03, so row 1 is the second file row.
        Dim dt As DataTable = 查詢("select C02,C03 from TBB011L where A01=(select A01 from TBB009L where C89='FD001') order by A03")
        Assert.Equal(1D, CDec(dt.Rows(1)("C02")))
        Assert.Equal(100D, CDec(dt.Rows(1)("C03")))
    End Sub

    <Fact>
    Public Sub 匯入後背景檢查_已不在系統的商品改為對應不到()
        ' Inserted straight into the shared database. The handler below deletes it, so BK001 stays
        ' behind only if that handler never fires.
        SeltaLor.Fun_Days.Exec_Sql(SeltaLor.Fun_Days.AdoConn1, "insert into TBA011 (A01,C01,C04,C09,C51) values ('BK001','背景檢查商品','A01',10,'')")
        Dim fn As String = 建立檔案(".xlsx", 蝦皮標題(), 蝦皮列("SP300", "背景檢查商品", "1", "10"))
        開啟("shopee_", "蝦皮購物", Sub(f)
                                    '檢查時商品還在，預覽顯示時已從系統刪除
                                    AddHandler f.gvOrder.DataSourceChanged, Sub() SeltaLor.Fun_Days.Exec_Sql(SeltaLor.Fun_Days.AdoConn1, "delete from TBA011 where A01='BK001'")
                                    f.lblFile.Text = fn
                                    f.btnIn.PerformClick()
                                    Assert.Equal("BK001", f.gvP.Item(3, 0).Value)
                                    Dim t0 As Date = Now
                                    ' Waits at most 10 s; DoEvents lets the worker's completion
                                    ' update the grids.
                                    Do While f.BackgroundWorkerBKCk.IsBusy AndAlso (Now - t0).TotalSeconds < 10
                                        Application.DoEvents()
                                    Loop
                                    Assert.Equal("", f.gvP.Item(3, 0).Value)
                                    ' After the background check clears the item, 明細 shows X for
                                    ' the order.
                                    Assert.Equal("X", f.gvOrder.Item("明細", 0).Value)
                                End Sub)
    End Sub

    <Fact>
    Public Sub 標題不符_顯示錯誤不產生預覽()
        ' "下單時間" replaces the expected date header, so column order checking fails.
        Dim fn As String = 建立檔案(".xlsx", 蝦皮標題("下單時間"), 蝦皮列("SP900", "示範商品", "1", "100"))
        Dim msgs = 開啟("shopee_", "蝦皮購物", Sub(f)
                                                f.lblFile.Text = fn
                                                f.btnIn.PerformClick()
                                                ' One entry in List2 for the header error; no
                                                ' preview is built and saving is hidden.
                                                Assert.Equal(1, f.List2.Items.Count)
                                                Assert.Equal(0, f.gvOrder.Rows.Count)
                                                Assert.False(f.btnAdd.Visible)
                                            End Sub)
        Assert.Contains(msgs, Function(m) m.Contains("EXCEL欄位順序錯誤"))
        Assert.Equal(0, 查詢("select A01 from TBB009L where C89='SP900'").Rows.Count)
    End Sub

    <Fact>
    Public Sub 必填空白_該列標示錯誤不產生預覽()
        '第 3 列的訂購人、收件人都空白
        Dim fn As String = 建立檔案(".csv",
            列("A", "訂單編號", "B", "結帳時間", "D", "買家姓名", "E", "買家手機", "F", "收件人", "M", "商品名稱", "P", "數量", "Q", "小計", "U", "買家備註"),
            列("A", "R901", "B", 今天, "D", "林一", "F", "林一", "M", "示範商品", "P", "1", "Q", "100"),
            列("A", "R902", "B", 今天, "M", "示範商品", "P", "1", "Q", "100"))
        Dim str結果 As String = ""
        開啟("ruten", "露天拍賣", Sub(f)
                                    f.lblFile.Text = fn
                                    f.btnIn.PerformClick()
                                    ' lblErr shows the count of rows with errors: 1.
                                    Assert.Equal("1", f.lblErr.Text)
                                    Assert.Equal(0, f.gvOrder.Rows.Count)
                                    Assert.False(f.btnAdd.Visible)
                                    '檢查結果寫在資料最後一欄之後(MaxCol)
                                    str結果 = SeltaLor.Fun_Excel.X1.Worksheets(1).Range("X3").Value & ""
                                End Sub)
        Assert.Contains("請至少輸入收件人", str結果)
        ' No row is saved when any row fails.
        Assert.Equal(0, 查詢("select A01 from TBB009L where C89 in ('R901','R902')").Rows.Count)
    End Sub

    <Fact>
    Public Sub 畫面開啟及放大後_按鈕區都在視窗內()
        開啟("shopee_", "蝦皮購物", Sub(f)
                                     '選擇編輯/全選/取消 在 gvOrder 的表頭內，不蓋住第一列
                                     Assert.InRange(f.lKC705C1.Bottom, 0, f.gvOrder.Top + f.gvOrder.ColumnHeadersHeight)
                                     ' Checked at the opening width and again 200 pixels wider;
                                     ' both group boxes must stay inside the client area.
                                     For Each w As Integer In {f.Width, f.Width + 200}
                                         f.Width = w
                                         Assert.InRange(f.GroupBox1.Right, 0, f.ClientSize.Width)
                                         Assert.InRange(f.GroupBox2.Bottom, 0, f.ClientSize.Height)
                                     Next
                                 End Sub)
    End Sub

End Class
