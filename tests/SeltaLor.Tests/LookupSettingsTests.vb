Imports System.IO
Imports System.Reflection
Imports SeltaLor

''' <summary>
''' 查詢與設定畫面：人員/物流/收款方式/日期/商品查詢的點選回傳、摘要檔(商品分類、收款方式)、
''' 自訂欄位順序、訂單/庫存輔助設定的存檔與檢查、教學網頁、圖片檢視、輔助異常紀錄。
''' </summary>
<Collection("StandIn")>
Public Class LookupSettingsTests

    '呼叫畫面自己的(Private)事件處理
    Private Shared Sub 事件(ByVal o As Object, ByVal rName As String, ParamArray args() As Object)
        o.GetType.GetMethod(rName, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(o, args)
    End Sub

    '對話框開啟後操作一次：排入訊息迴圈執行，操作中跳出的訊息框由 Dialogs 關閉
    Private Shared Function 操作(Of T As Form)(ByVal rAct As Action(Of T)) As Func(Of Form, Boolean)
        Dim done As Boolean = False
        Return Function(f As Form)
                   If done OrElse Not TypeOf f Is T Then Return False
                   done = True
                   f.BeginInvoke(New MethodInvoker(Sub() rAct(DirectCast(f, T))))
                   Return True
               End Function
    End Function

    Private Shared Function 查(ByVal rSql As String) As String
        Return Fun_Days.Fun_GetData(Fun_Days.AdoConn1, rSql)
    End Function

    Private Shared Sub 執行(ByVal rSql As String)
        Assert.True(Fun_Days.Exec_Sql(Fun_Days.AdoConn1, rSql, 0, False))
    End Sub

    <Fact>
    Public Sub 人員查詢_雙擊列傳回員工碼()
        Dim s As String
        Using d As New Dialogs(操作(Of sHelp)(Sub(f) 事件(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(0, 0))))
            s = ShowHelp.GetHelp("1", "COL1")
        End Using
        Assert.Equal("admin", s.Trim)
    End Sub

    <Fact>
    Public Sub 物流選擇_傳回物流商貨運與費用()
        Dim aRet() As String = Nothing
        Dim ok As Boolean
        Using d As New Dialogs(操作(Of sHelpSEL)(Sub(f) 事件(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(0, 1))))
            ok = New sHelpSEL().gHelp("TBA103", "frmCustOrderInput", aRet)
        End Using
        Assert.True(ok)
        Assert.Equal({"02", "0201", "7-ELEVEN", "超商取貨", "60", "60"}, aRet.Select(Function(x) x.Trim.Replace(".0000", "")).ToArray)
    End Sub

    <Fact>
    Public Sub 收款方式_關鍵字篩選後雙擊傳回該筆()
        Dim aRet() As String = Nothing
        Dim rows As Integer = 0
        Dim ok As Boolean
        Using d As New Dialogs(操作(Of sHelpSEL)(Sub(f)
                                                   rows = f.DataGridView1.RowCount
                                                   f.TxtA01.Text = "信"
                                                   事件(f, "TxtA01_KeyUp", f.TxtA01, New KeyEventArgs(Keys.D))
                                                   事件(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(0, 0))
                                               End Sub))
            ok = New sHelpSEL().gHelp("TBB009AC", "frmCustOrderInput", aRet)
        End Using
        Assert.True(ok)
        Assert.Equal(3, rows)           '多種支付、儲值抵扣不列出
        Assert.Equal("00002", aRet(0).Trim)
        Assert.Equal("信用卡", aRet(1).Trim)
    End Sub

    <Fact>
    Public Sub 日期選擇_確定傳回所選日期_取消不變()
        Dim s As String
        Using d As New Dialogs(操作(Of UseDate)(Sub(f)
                                                   f.MonthCalendar1.SetDate(New Date(2024, 3, 5))
                                                   f.btnOK.PerformClick()
                                               End Sub))
            s = ShowHelp.SelectDate("2024/01/02")
        End Using
        Assert.Equal("2024/03/05", s)
        Using d As New Dialogs(操作(Of UseDate)(Sub(f) f.btnCancel.PerformClick()))
            s = ShowHelp.SelectDate("2024/01/02")
        End Using
        Assert.Equal("2024/01/02", s)
    End Sub

    <Fact>
    Public Sub 商品查詢_關鍵字查詢後雙擊傳回商品()
        Dim aRet(6) As String, aSel(4) As String
        Dim tb As New DataTable
        Dim tx1 As String = "", tx2 As String = ""
        Dim ok As Boolean
        Using d As New Dialogs(操作(Of frmItemQuest)(Sub(f)
                                                        f.TxtC01.Text = "示範"
                                                        事件(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(1, 0))
                                                    End Sub))
            ok = New frmItemQuest().gHelp(aRet, aSel, tb, tx1, tx2)
            Assert.Empty(d.Messages)
        End Using
        Assert.True(ok)
        Assert.Equal("A0001", aRet(1).Trim)
        Assert.Equal("示範商品", aRet(2).Trim)
        Assert.Equal(1, tb.Rows.Count)  '組合商品不列出
    End Sub

    '商品分類檔：進入修改、在表格加入/改動資料列、存檔；傳回存檔時的訊息
    Private Shared Function 摘要存檔(ByVal rTable As String, ByVal rEdit As Action(Of DataTable)) As List(Of String)
        Dim owner As New Form
        Using d As New Dialogs(操作(Of frmPhraseAll)(Sub(f)
                                                        f.cmdEdit.PerformClick()
                                                        rEdit(CType(f.DataGridView1.DataSource, DataTable))
                                                        f.cmdUpdate.PerformClick()
                                                        f.cmdClose.PerformClick()
                                                    End Sub))
            Dim f As New frmPhraseAll
            f.Owner = owner
            Assert.True(f.gHelp(rTable))
            owner.Dispose()
            Return d.Messages
        End Using
    End Function

    '重新開啟摘要檔，讀出表格第一欄的代碼
    Private Shared Function 摘要代碼(ByVal rTable As String) As List(Of String)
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
            f.gHelp(rTable)
        End Using
        owner.Dispose()
        Return codes
    End Function

    <Fact>
    Public Sub 商品分類_新增存檔後重開看得到()
        Dim m = 摘要存檔("TBA014", Sub(t) t.Rows.Add("B02", "配件", 2, ""))
        Assert.Empty(m)
        Assert.Equal("配件", 查("select C01 from TBA013 where A01='B02'"))
        Assert.Contains("B02", 摘要代碼("TBA014"))
        執行("delete from TBA013 where A01='B02'")
    End Sub

    <Fact>
    Public Sub 商品分類_名稱空白或代碼已被商品使用_不存檔()
        Dim m = 摘要存檔("TBA014", Sub(t) t.Rows.Add("B03", "", 3, ""))
        Assert.Contains(m, Function(x) x.Contains("必需輸入商品分類名稱"))
        Assert.Equal("", 查("select A01 from TBA013 where A01='B03'"))
        m = 摘要存檔("TBA014", Sub(t) t.Rows(0)("A01") = "")
        Assert.Contains(m, Function(x) x.Contains("已被【商品】"))
        Assert.Equal("一般商品", 查("select C01 from TBA013 where A01='A01'"))
    End Sub

    <Fact>
    Public Sub 收款方式_新增存檔_已被銷售單使用的代碼不可刪()
        Dim m = 摘要存檔("TBB009AC", Sub(t) t.Rows.Add("00005", "轉帳", "n", ""))
        Assert.Empty(m)
        Assert.Equal("N", 查("select C02 from TBB009AC where A01='00005'"))
        Assert.Contains("00005", 摘要代碼("TBB009AC"))
        執行("insert into TBB009 (A01,A02,C46) values ('S0001','001','00005')")
        m = 摘要存檔("TBB009AC", Sub(t) t.Select("A01='00005'")(0)("A01") = "")
        Assert.Contains(m, Function(x) x.Contains("已被【銷售單】"))
        Assert.Equal("轉帳", 查("select C01 from TBB009AC where A01='00005'"))
        執行("delete from TBB009 where A01='S0001'")
        執行("delete from TBB009AC where A01='00005'")
    End Sub

End Class
