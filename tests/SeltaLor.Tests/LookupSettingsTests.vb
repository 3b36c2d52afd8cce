Imports System.IO
Imports System.Reflection
Imports SeltaLor

''' <summary>
''' 查詢與設定畫面：人員/物流/收款方式/日期/商品查詢的點選回傳、摘要檔(商品分類、收款方式)、
''' 自訂欄位順序、訂單/庫存輔助設定的存檔與檢查、圖片檢視、輔助異常紀錄。
''' </summary>
<Collection("StandIn")>
Public Class LookupSettingsTests

    '呼叫畫面自己的(Private)事件處理
    Private Shared Sub 事件(ByVal o As Object, ByVal rName As String, ParamArray args() As Object)
        ' Both NonPublic and Public instance methods are searched, so a handler declared Private
        ' or Public is found by name. The args are passed as the handler's own parameters,
        ' normally sender and event args. A misspelled name makes GetMethod return Nothing and
        ' Invoke throw.
        o.GetType.GetMethod(rName, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(o, args)
    End Sub

    '對話框開啟後操作一次：排入訊息迴圈執行，操作中跳出的訊息框由 Dialogs 關閉
    Private Shared Function 操作(Of T As Form)(ByVal rAct As Action(Of T)) As Func(Of Form, Boolean)
        ' Each call to 操作 gets its own done flag, captured by the lambda, so the returned callback
        ' acts on the first matching form only. Later forms of the same type are left alone.
        Dim done As Boolean = False
        Return Function(f As Form)
                   ' Returning False tells the caller that this callback did not take the form,
                   ' whether it is another form type or the action has already been queued once.
                   If done OrElse Not TypeOf f Is T Then Return False
                   done = True
                   ' BeginInvoke queues the action on the form's message loop instead of running
                   ' it inside this callback. The action then runs after the callback has
                   ' returned, once the form is pumping messages.
                   f.BeginInvoke(New MethodInvoker(Sub() rAct(DirectCast(f, T))))
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' The result is returned untrimmed, so callers compare against the exact text the query gives
    ''' back.
    ''' </summary>
    Private Shared Function 查(ByVal rSql As String) As String
        Return Fun_Days.Fun_GetData(Fun_Days.AdoConn1, rSql)
    End Function

    Private Shared Sub 執行(ByVal rSql As String)
        ' Setup and cleanup statements must report success, so a failed insert or delete fails the
        ' test at once. The Momo test class ignores the result of its own 執行 helper.
        Assert.True(Fun_Days.Exec_Sql(Fun_Days.AdoConn1, rSql, 0, False))
    End Sub

    <Fact>
    Public Sub 人員查詢_雙擊列傳回員工碼()
        Dim s As String
        ' Initialised to an empty string so the header assertion still has a value to compare if
        ' the dialog callback never runs.
        Dim head As String = ""
        Using d As New Dialogs(操作(Of sHelp)(Sub(f)
                                                ' The header is captured inside the callback because
                                                ' the grid exists only while the dialog is open.
                                                head = f.DataGridView1.Columns(0).HeaderText
                                                事件(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(0, 0))
                                            End Sub))
            ' GetHelp is called inside the Using, so the Dialogs handler is active while the
            ' lookup form is shown. The returned code comes from the row double-clicked at (0, 0).
            s = ShowHelp.GetHelp("1", "COL1")
        End Using
        ' Trim allows for padding in the returned code.
        Assert.Equal("admin", s.Trim)
        Assert.Equal("員工碼", head)
    End Sub

    <Fact>
    Public Sub 物流選擇_傳回物流商貨運與費用()
        Dim aRet() As String = Nothing
        Dim ok As Boolean
        ' Double-clicks column 0 of the second row (row index 1).
        Using d As New Dialogs(操作(Of sHelpSEL)(Sub(f) 事件(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(0, 1))))
            ' aRet starts as Nothing and is filled by gHelp. The expected six values come from
            ' that second row.
            ok = New sHelpSEL().gHelp("TBA103", "frmCustOrderInput", aRet)
        End Using
        Assert.True(ok)
        ' Each value is trimmed, and ".0000" is stripped so that decimal amounts such as 60.0000
        ' compare as "60".
        Assert.Equal({"02", "0201", "7-ELEVEN", "超商取貨", "60", "60"}, aRet.Select(Function(x) x.Trim.Replace(".0000", "")).ToArray)
    End Sub

    <Fact>
    Public Sub 收款方式_關鍵字篩選後雙擊傳回該筆()
        Dim aRet() As String = Nothing
        Dim rows As Integer = 0
        Dim ok As Boolean
        Using d As New Dialogs(操作(Of sHelpSEL)(Sub(f)
                                                   ' The row count is taken before filtering, so 3 is
                                                   ' the size of the unfiltered list.
                                                   rows = f.DataGridView1.RowCount
                                                   ' Setting Text alone raises no KeyUp, so the form's
                                                   ' KeyUp handler is called directly to apply the "信"
                                                   ' filter.
                                                   f.TxtA01.Text = "信"
                                                   事件(f, "TxtA01_KeyUp", f.TxtA01, New KeyEventArgs(Keys.D))
                                                   事件(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(0, 0))
                                               End Sub))
            ok = New sHelpSEL().gHelp("TBB009AC", "frmCustOrderInput", aRet)
        End Using
        Assert.True(ok)
        Assert.Equal(3, rows)           '多種支付、儲值抵扣不列出
        ' After filtering, row 0 of the grid must be the credit card entry.
        Assert.Equal("00002", aRet(0).Trim)
        Assert.Equal("信用卡", aRet(1).Trim)
    End Sub

    <Fact>
    Public Sub 日期選擇_確定傳回所選日期_取消不變()
        Dim s As String
        Using d As New Dialogs(操作(Of UseDate)(Sub(f)
                                                   ' The calendar date is set first, so OK returns
                                                   ' 2024/03/05 rather than the starting date.
                                                   f.MonthCalendar1.SetDate(New Date(2024, 3, 5))
                                                   f.btnOK.PerformClick()
                                               End Sub))
            ' The starting date passed in is 2024/01/02. The result is expected back in the same
            ' yyyy/MM/dd form.
            s = ShowHelp.SelectDate("2024/01/02")
        End Using
        Assert.Equal("2024/03/05", s)
        ' A second dialog session takes the cancel path. The date passed in must come back
        ' unchanged.
        Using d As New Dialogs(操作(Of UseDate)(Sub(f) f.btnCancel.PerformClick()))
            s = ShowHelp.SelectDate("2024/01/02")
        End Using
        Assert.Equal("2024/01/02", s)
    End Sub

    <Fact>
    Public Sub 商品查詢_關鍵字查詢後雙擊傳回商品()
        ' VB array bounds are upper indexes, so aRet holds 7 slots (0..6) and aSel holds 5 slots
        ' (0..4).
        Dim aRet(6) As String, aSel(4) As String
        Dim tb As New DataTable
        Dim tx1 As String = "", tx2 As String = ""
        Dim ok As Boolean, 代碼全寬 As Boolean
        Using d As New Dialogs(操作(Of frmItemQuest)(Sub(f)
                                                        ' The keyword is typed before the width check and
                                                        ' the double-click on column 1 of row 0.
                                                        f.TxtC01.Text = "示範"
                                                        代碼全寬 = f.DataGridView1.Columns(1).Width >= f.DataGridView1(1, 0).PreferredSize.Width
                                                        事件(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(1, 0))
                                                    End Sub))
            ' gHelp fills aRet with the chosen product and tb with the listed rows. tx1 and tx2
            ' are passed empty.
            ok = New frmItemQuest().gHelp(aRet, aSel, tb, tx1, tx2)
            ' Messages are checked inside the Using, while the Dialogs instance still holds them.
            ' No message box may appear during the lookup.
            Assert.Empty(d.Messages)
        End Using
        Assert.True(ok)
        Assert.True(代碼全寬)           '代碼欄依內容放寬，代碼不被截斷
        Assert.Equal("A0001", aRet(1).Trim)
        Assert.Equal("示範商品", aRet(2).Trim)
        Assert.Equal(1, tb.Rows.Count)  '組合商品不列出
    End Sub

    <Fact>
    Public Sub 主選單_商品查詢_訂單助手設定_庫存助手異常紀錄()
        Dim shop As String = "", title As String = ""
        ' The menu is shown non-modally, and DoEvents lets its load and first layout run before
        ' the shop combo is changed.
        Using f As New frmMenu
            f.Show()
            Application.DoEvents()
            f.ComboShop.SelectedIndex = 1   'shopee_API 10001
            Using d As New Dialogs(操作(Of frmItemQuest)(Sub(q)
                                                            q.TxtC01.Text = "示範"
                                                            事件(q, "DataGridView1_CellDoubleClick", q.DataGridView1, New DataGridViewCellEventArgs(1, 0))
                                                        End Sub))
                ' The button opens frmItemQuest, and the callback above picks the first row. The
                ' menu label then shows the code and name joined by one space.
                f.btnItemQuest.PerformClick()
            End Using
            Assert.Equal("A0001 示範商品", f.LabMsg.Text)
            Using d As New Dialogs(操作(Of frmCustOrderSet4)(Sub(q)
                                                                ' The store name is read before closing, because it
                                                                ' comes from the settings form that the menu opened
                                                                ' for the selected shop.
                                                                shop = q.TxtC02.Text
                                                                q.btnClose.PerformClick()
                                                            End Sub))
                f.btnCustOrderSet4.PerformClick()
            End Using
            Using d As New Dialogs(操作(Of sHelpDB)(Sub(q)
                                                       ' The caption is captured, since it tells which
                                                       ' error log the menu opened.
                                                       title = q.Text
                                                       q.Close()
                                                   End Sub))
                f.btnHelpDBB.PerformClick()
            End Using
        End Using
        ' The assertions run after the menu is disposed, using only values captured by the
        ' callbacks.
        Assert.Equal("示範蝦皮商店", shop)
        Assert.Equal("庫存輔助上傳異常紀錄", title)
    End Sub

    '在表格第 rRow 列從第一欄起依序輸入(像使用者打字，最後一格不離開，由存檔確認)
    Private Shared Sub 輸入(ByVal g As DataGridView, ByVal rRow As Integer, ByVal ParamArray rTexts() As String)
        ' Fills columns 0, 1, 2… of row rRow in order, one text per column.
        For i As Integer = 0 To rTexts.Length - 1
            ' Moving CurrentCell ends the edit on the previous cell, which commits its text before
            ' the next cell is typed.
            g.CurrentCell = g(i, rRow)
            ' BeginEdit(True) selects the existing cell text, so assigning the editing control's
            ' Text replaces it. EditingControl exists only while a cell is in edit mode.
            g.BeginEdit(True)
            g.EditingControl.Text = rTexts(i)
        Next
    End Sub

    '表格中代碼所在的列
    Private Shared Function 列(ByVal g As DataGridView, ByVal rCode As String) As Integer
        ' Appending "" turns Nothing or DBNull into an empty string before Trim. First throws if
        ' no row has rCode in column 0.
        Return g.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells(0).Value & "") = rCode).Index
    End Function

    '摘要檔：進入修改、在表格輸入、存檔；傳回存檔時的訊息
    Private Shared Function 摘要存檔(ByVal rTable As String, ByVal rEdit As Action(Of DataGridView)) As List(Of String)
        ' A separate owner form is given to frmPhraseAll and disposed once gHelp has returned.
        Dim owner As New Form
        Using d As New Dialogs(操作(Of frmPhraseAll)(Sub(f)
                                                        ' The order matters. The form is switched into edit
                                                        ' mode, the grid is typed into, then the update
                                                        ' validates and saves, and the close ends gHelp.
                                                        f.cmdEdit.PerformClick()
                                                        rEdit(f.DataGridView1)
                                                        f.cmdUpdate.PerformClick()
                                                        f.cmdClose.PerformClick()
                                                    End Sub))
            Dim f As New frmPhraseAll
            f.Owner = owner
            ' gHelp must return True even when the save is refused. Refusals show up only as
            ' messages.
            Assert.True(f.gHelp(rTable))
            owner.Dispose()
            ' The list is returned from inside the Using. Dispose still runs, and the caller keeps
            ' the same list of messages.
            Return d.Messages
        End Using
    End Function

    '重新開啟摘要檔，讀出表格第一欄的代碼
    Private Shared Function 摘要代碼(ByVal rTable As String) As List(Of String)
        ' The codes list is filled by the callback while the form is open, and read after gHelp
        ' returns.
        Dim codes As New List(Of String)
        Dim owner As New Form
        Using d As New Dialogs(操作(Of frmPhraseAll)(Sub(f)
                                                        For Each r As DataGridViewRow In f.DataGridView1.Rows
                                                            codes.Add(Trim(r.Cells(0).Value & ""))
                                                        Next
                                                        f.cmdClose.PerformClick()
                                                    End Sub))
            Dim f As New frmPhraseAll
            f.Owner = owner
            ' The return value is not checked here, because only the grid contents matter.
            f.gHelp(rTable)
        End Using
        owner.Dispose()
        Return codes
    End Function

    <Fact>
    Public Sub 商品分類_新增存檔後重開看得到()
        ' RowCount - 1 is the grid's trailing new row, so typing there appends a record with code
        ' B02, name 配件 and a third value of 2.
        Dim m = 摘要存檔("TBA014", Sub(g) 輸入(g, g.RowCount - 1, "B02", "配件", "2"))
        Assert.Empty(m)
        ' Categories edited under TBA014 are stored in table TBA013, so that is where the saved
        ' name is checked.
        Assert.Equal("配件", 查("select C01 from TBA013 where A01='B02'"))
        ' Reopening the form proves the new code is loaded back into the grid, not only written to
        ' the table.
        Assert.Contains("B02", 摘要代碼("TBA014"))
        執行("delete from TBA013 where A01='B02'")
    End Sub

    <Fact>
    Public Sub 商品分類_名稱空白或代碼已被商品使用或代碼重覆_不存檔()
        ' A blank name must be refused, and no B03 row may reach TBA013.
        Dim m = 摘要存檔("TBA014", Sub(g) 輸入(g, g.RowCount - 1, "B03", "", "3"))
        Assert.Contains(m, Function(x) x.Contains("必需輸入商品分類名稱"))
        Assert.Equal("", 查("select A01 from TBA013 where A01='B03'"))
        ' Clearing the code on row 0 (existing code A01, in use by products) must be refused with
        ' an in-use message.
        m = 摘要存檔("TBA014", Sub(g) 輸入(g, 0, ""))
        Assert.Contains(m, Function(x) x.Contains("已被【商品】"))
        Assert.Equal("一般商品", 查("select C01 from TBA013 where A01='A01'"))
        ' Adding a new row with the existing code A01 must be refused as a duplicate.
        m = 摘要存檔("TBA014", Sub(g) 輸入(g, g.RowCount - 1, "A01", "重覆", "4"))
        ' Each message containing the duplicate text is mapped to that text and any other message
        ' is kept as is. The equality check therefore proves there was exactly one message, and
        ' that it was the duplicate warning.
        Assert.Equal({"代碼是為重覆"}, m.Select(Function(x) If(x.Contains("代碼是為重覆"), "代碼是為重覆", x)))
        ' The original A01 name must survive both refused saves.
        Assert.Equal("一般商品", 查("select C01 from TBA013 where A01='A01'"))
    End Sub

    <Fact>
    Public Sub 收款方式_新增兩筆_改名存檔_已被銷售單使用的代碼不可刪()
        ' RowCount is read again for the second row, because typing into the new row appends
        ' another empty row below it.
        Dim m = 摘要存檔("TBB009AC", Sub(g)
                                       輸入(g, g.RowCount - 1, "00005", "轉帳", "n")
                                       輸入(g, g.RowCount - 1, "00006", "匯款", "N")
                                   End Sub)
        Assert.Empty(m)
        ' Both rows were typed with "n" and "N", and the concatenation must be "NN", so C02 is
        ' stored upper-case for either input.
        Assert.Equal("NN", 查("select C02 from TBB009AC where A01='00005'") & 查("select C02 from TBB009AC where A01='00006'"))
        ' The row is found by its code after reloading. Typing the code again and then the new
        ' name renames 00006 to ATM.
        m = 摘要存檔("TBB009AC", Sub(g) 輸入(g, 列(g, "00006"), "00006", "ATM"))
        Assert.Equal("ATM", 查("select C01 from TBB009AC where A01='00006'"))
        Assert.Contains("00005", 摘要代碼("TBB009AC"))
        執行("insert into TBB009 (A01,A02,C46) values ('S0001','001','00005')")
        ' Blanking the code on the 00005 row is the delete attempt, and it must be refused because
        ' of that sales order.
        m = 摘要存檔("TBB009AC", Sub(g) 輸入(g, 列(g, "00005"), ""))
        Assert.Contains(m, Function(x) x.Contains("已被【銷售單】"))
        Assert.Equal("轉帳", 查("select C01 from TBB009AC where A01='00005'"))
        執行("delete from TBB009 where A01='S0001'")
        執行("delete from TBB009AC where A01 in ('00005','00006')")
    End Sub

    <Fact>
    Public Sub 圖片檢視_依圖片大小顯示_雙擊關閉_沒有檔案不開視窗()
        ' A GUID in "N" format (32 hex digits, no hyphens) gives a unique temp file name, so
        ' parallel or leftover runs don't collide.
        Dim file As String = Path.Combine(Path.GetTempPath(), "seltalor-" & Guid.NewGuid.ToString("N") & ".png")
        ' A blank 40x30 bitmap written as PNG is enough to check that the viewer sizes itself to
        ' the image.
        Using b As New Drawing.Bitmap(40, 30)
            b.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim sz As Drawing.Size
        ' Counts how many frmLoadImage forms appeared across both gHelp calls.
        Dim shown As Integer = 0
        Using d As New Dialogs(操作(Of frmLoadImage)(Sub(f)
                                                        shown += 1
                                                        sz = f.PictureBox1.Image.Size
                                                        事件(f, "PictureBox1_DoubleClick", f.PictureBox1, EventArgs.Empty)
                                                    End Sub))
            ' The form is closed by the double-click in the callback, so gHelp returns here.
            Assert.True(New frmLoadImage().gHelp(file))
            Assert.Equal(New Drawing.Size(40, 30), sz)
            ' For a missing file gHelp still returns True, but no form opens, so shown stays at 1.
            Assert.True(New frmLoadImage().gHelp(file & ".none"))
            Assert.Equal(1, shown)
        End Using
        IO.File.Delete(file)
    End Sub

    '自訂欄位順序：測試用的匯入類型 TESTTYPE 三個欄位
    Private Shared Sub 自訂欄位資料()
        執行("delete from TBA129 where A01='TESTTYPE'")
        執行("insert into TBA129 (A01,A02,C01,C02,C03,C04) values ('TESTTYPE','C05','Y','訂單編號','',1)")
        執行("insert into TBA129 (A01,A02,C01,C02,C03,C04) values ('TESTTYPE','C10','Y','商品名稱','',2)")
        執行("insert into TBA129 (A01,A02,C01,C02,C03,C04) values ('TESTTYPE','C20','','備註','',3)")
    End Sub

    '開啟自訂欄位順序，依序輸入每組 Excel 欄位並存檔；傳回每次存檔的訊息與重開時的欄位
    Private Shared Function 自訂欄位存檔(ByVal ParamArray rSets()() As String) As List(Of String)
        ' Collects, in order: any editing-control misplacement notes, then the messages from each
        ' save, then one comma-joined line from reopening the form.
        Dim m As New List(Of String)
        Using d As New Dialogs(操作(Of frmCustOrderSet)(Sub(f)
                                                           ' Each set in rSets is one round of typing plus a
                                                           ' save within the same form session. Later rounds
                                                           ' type over earlier ones.
                                                           For Each cols In rSets
                                                               For i As Integer = 0 To cols.Length - 1
                                                                   '像使用者：點 Excel欄位 的格子，打字母(取代選取的字)
                                                                   f.DataGridView1.CurrentCell = f.DataGridView1.Rows(i).Cells(2)
                                                                   '編輯框要在點的格子上(否則字打進別格，畫面與存檔不同)
                                                                   If DirectCast(f.DataGridView1.EditingControl, IDataGridViewEditingControl).EditingControlRowIndex <> i Then m.Add("編輯框不在第" & i & "列")
                                                                   ' The cast requires column 2 to edit through a
                                                                   ' TextBox. SelectedText replaces the current
                                                                   ' selection with the letters, the way typing would.
                                                                   DirectCast(f.DataGridView1.EditingControl, TextBox).SelectedText = cols(i)
                                                               Next
                                                               '點儲存：表格失去焦點，結束編輯
                                                               f.Button1.Focus()
                                                               ' The save runs once per set, so each set produces
                                                               ' its own save message.
                                                               f.Button1.PerformClick()
                                                           Next
                                                           ' The form is closed only after all sets are saved,
                                                           ' which ends gHelp.
                                                           f.Close()
                                                       End Sub))
            Assert.True(New frmCustOrderSet().gHelp("TESTTYPE", "frmMenu", "測試平台"))
            ' Messages are appended after the in-callback notes, while the Dialogs instance still
            ' holds them.
            m.AddRange(d.Messages)
        End Using
        Using d As New Dialogs(操作(Of frmCustOrderSet)(Sub(f)
                                                           ' Column 2 of every row is joined with commas. Blank
                                                           ' cells leave empty items, so A, B and a blank give
                                                           ' "A,B,".
                                                           m.Add(String.Join(",", f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value & "")))
                                                           f.Close()
                                                       End Sub))
            ' The return value is ignored. This session only reads back what was stored.
            Call New frmCustOrderSet().gHelp("TESTTYPE", "frmMenu", "測試平台")
        End Using
        Return m
    End Function

    <Fact>
    Public Sub 自訂欄位順序_存檔後重開看得到()
        自訂欄位資料()
        ' Lower-case "a" is typed for the first field, and the reopened grid must show it as "A".
        Dim m = 自訂欄位存檔({"a", "B", ""})
        ' Exactly one save message and one reopen line are expected, so no misplacement note may
        ' appear.
        Assert.Equal({"設定完成", "A,B,"}, m)
        Assert.Equal("A", 查("select C03 from TBA129 where A01='TESTTYPE' and A02='C05'"))
        執行("delete from TBA129 where A01='TESTTYPE'")
    End Sub

    <Fact>
    Public Sub 自訂欄位順序_必填空白_欄位重覆_欄位格式錯誤不存檔()
        自訂欄位資料()
        ' The four attempts are a blank required field, a plain duplicate, a letter-plus-digit
        ' value, and "a" against "A". Each gives one message, and the reopen line makes the count
        ' 5.
        Dim m = 自訂欄位存檔({"A", "", "C"}, {"A", "A", ""}, {"A", "B1", ""}, {"a", "A", ""})
        Assert.Equal(5, m.Count)
        Assert.Contains("商品名稱 所對應的Excel欄位需填入資料", m(0))
        Assert.Contains("Excel欄位重覆", m(1))
        Assert.Contains("A~ZZ", m(2))
        ' "a" and "A" count as the same column, so the duplicate check ignores case.
        Assert.Contains("Excel欄位重覆", m(3))
        ' ",," means all three columns are still blank on reopen, so none of the four refused
        ' saves stored anything.
        Assert.Equal(",,", m(4))
        執行("delete from TBA129 where A01='TESTTYPE'")
    End Sub

    <Fact>
    Public Sub 訂單輔助_開啟後存檔寫回商店設定()
        ' Both strings are filled through gHelp after the form closes.
        Dim sYN As String = "", s據點 As String = ""
        Dim ok As Boolean
        Using d As New Dialogs(操作(Of frmCustOrderSet4)(Sub(f)
                                                            f.ComboC11.SelectedValue = "Y"
                                                            f.ComboC13.SelectedValue = "A"
                                                            f.btnsave.PerformClick()
                                                            f.btnClose.PerformClick()
                                                        End Sub))
            ' gHelp takes the platform key, store id and store name, and returns the chosen Y/N
            ' flag and location.
            ok = New frmCustOrderSet4().gHelp("shopee_API", "10001", "示範蝦皮商店", sYN, s據點)
            ' Exactly one message, the update-complete notice, is expected.
            Assert.Equal({"訂單輔助更新完成"}, d.Messages)
        End Using
        Assert.True(ok)
        Assert.Equal("Y", sYN)
        Assert.Equal("主倉庫", s據點)
        ' C11 and C13 are concatenated so one query checks both saved choices, Y and A.
        Assert.Equal("YA", 查("select C11+C13 from TBA142 where A01='shopee_API' and A02='10001'"))
        執行("update TBA142 set C11='',C13='B' where A01='shopee_API' and A02='10001'")
    End Sub

    <Fact>
    Public Sub 訂單輔助_代入的顧客不存在不存檔()
        Dim sYN As String = "", s據點 As String = ""
        Dim ok As Boolean
        Using d As New Dialogs(操作(Of frmCustOrderSet4)(Sub(f)
                                                            f.ComboC14.SelectedValue = "C"
                                                            ' NOBODY is not a customer in the data, so saving
                                                            ' with customer option C must be refused.
                                                            f.TxtC16.Text = "NOBODY"
                                                            f.btnsave.PerformClick()
                                                            f.btnClose.PerformClick()
                                                        End Sub))
            ok = New frmCustOrderSet4().gHelp("shopee_API", "10001", "示範蝦皮商店", sYN, s據點)
            Assert.Contains(d.Messages, Function(x) x.Contains("顧客必須存在資料中"))
        End Using
        ' gHelp returns False when nothing was saved.
        Assert.False(ok)
        ' C14 keeps its earlier value B, so the refused save wrote nothing.
        Assert.Equal("B", 查("select C14 from TBA142 where A01='shopee_API' and A02='10001'"))
    End Sub

    <Fact>
    Public Sub 庫存輔助_選倉庫後存檔寫回商店設定()
        Dim sYN As String = "", s據點 As String = ""
        Dim ok As Boolean
        Using d As New Dialogs(操作(Of frmCustOrderSet5)(Sub(f)
                                                            f.ComboC19.SelectedValue = "Y"
                                                            ' Setting SelectedValue does not raise
                                                            ' SelectionChangeCommitted, so the next line raises
                                                            ' it by hand to let the form react to the warehouse
                                                            ' choice.
                                                            f.ComboC20.SelectedValue = "01"
                                                            事件(f.ComboC20, "OnSelectionChangeCommitted", EventArgs.Empty)
                                                            f.ComboC21.SelectedValue = "A"
                                                            f.TxtC22.Text = "50"
                                                            f.TxtNotLike.Text = "iPhone 11"
                                                            f.btnsave.PerformClick()
                                                            f.btnClose.PerformClick()
                                                        End Sub))
            ok = New frmCustOrderSet5().gHelp("shopee_API", "10001", "示範蝦皮商店", sYN, s據點)
            Assert.Equal({"庫存輔助更新完成"}, d.Messages)
        End Using
        Assert.True(ok)
        Assert.Equal("Y", sYN)
        Assert.Equal("主倉庫", s據點)
        ' C22 is cast to int and then to nvarchar so that 50 concatenates as "50" with no decimal
        ' part. Y + 01 + A + 50 gives "Y01A50".
        Assert.Equal("Y01A50", 查("select C19+C20+C21+cast(cast(C22 as int) as nvarchar(10)) from TBA142 where A01='shopee_API' and A02='10001'"))
        Assert.Equal("iPhone 11", 查("select C24 from TBA142 where A01='shopee_API' and A02='10001'"))
        執行("update TBA142 set C19='',C21='B',C22=100,C24='' where A01='shopee_API' and A02='10001'")
    End Sub

    <Fact>
    Public Sub 庫存輔助_百分比超出範圍不存檔()
        Dim sYN As String = "", s據點 As String = ""
        Using d As New Dialogs(操作(Of frmCustOrderSet5)(Sub(f)
                                                            ' 0 is outside the allowed 1-100 range.
                                                            f.TxtC22.Text = "0"
                                                            f.btnsave.PerformClick()
                                                            f.btnClose.PerformClick()
                                                        End Sub))
            Assert.False(New frmCustOrderSet5().gHelp("shopee_API", "10001", "示範蝦皮商店", sYN, s據點))
            Assert.Contains(d.Messages, Function(x) x.Contains("1-100"))
        End Using
        ' C22 must still be 100 after the refused save.
        Assert.Equal("100", 查("select cast(C22 as int) from TBA142 where A01='shopee_API' and A02='10001'"))
    End Sub

    <Fact>
    Public Sub 輔助異常紀錄_列出訂單與庫存紀錄_7天內沒有紀錄時告知()
        Dim notes As New List(Of String)
        ' Type A is the order log and is given store 10001. Type B is the stock log and is given
        ' an empty store.
        For Each t In {"A", "B"}
            ' A fresh connection is opened for each type. msg carries the error text into the
            ' assertion if opening fails.
            Dim db As ClassMSDB = Nothing
            Dim msg As String = ""
            Assert.True(Fun_Days.OpenDB(db, msg), msg)
            Using d As New Dialogs(操作(Of sHelpDB)(Sub(f)
                                                       ' Records the form caption and the column 2 text of
                                                       ' every row, joined by commas.
                                                       notes.Add(f.Text & ":" & String.Join(",", f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value & "")))
                                                       '7天內的處理紀錄轉出：示範紀錄較舊，只有訊息
                                                       事件(f, "LinksppoeList_LinkClicked", f.LinksppoeList, Nothing)
                                                       f.Close()
                                                   End Sub))
                ' gHelp is given the connection from OpenDB, so that connection is closed only
                ' after the Using.
                Call New sHelpDB().gHelp(db, t, If(t = "A", "10001", ""))
                ' Clicking the link must give exactly one message, saying there are no records
                ' within 7 days.
                Assert.Equal({"7天之內無任何紀錄!!可供查看。"}, d.Messages)
            End Using
            db.Close()
        Next
        ' A runs first, so the order log entry comes before the stock log entry.
        Assert.Equal({"訂單輔助讀取異常紀錄:訂單讀取失敗(示範)", "庫存輔助上傳異常紀錄:庫存上傳失敗(示範)"}, notes)
    End Sub

End Class
