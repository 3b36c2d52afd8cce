''' <summary>
''' Edits several code-and-name lookup tables in one grid: a list picks the table, ShowGrid reloads
''' that table from the database into a shared DataSet and binds it, and V_F and sub_ListBox1msg set
''' the visible columns and the hint text. Edit mode, entered through cmdEdit_Click, unlocks the
''' grid and keeps a blank last row for typing a new code, and a row whose code is left blank is not
''' saved. cmdUpdate_Click saves inside one transaction. It removes the table's editable rows,
''' inserts each row that still has a code, and rolls back if a referencing table now holds a code
''' with no match. myDataFlag and the enabled state of ListBox1 keep the selected table fixed from
''' Edit until Update or Cancel.
''' </summary>
Public Class frmPhraseAll
    ''' <summary>
    ''' Width and height from the first non-minimized Resize; zero means no size has been recorded
    ''' yet, and later resizes compare the current width with the stored one.
    ''' </summary>
    Private PrevResizeX As Long = 0
    Private PrevResizeY As Long = 0
    ''' <summary>
    ''' Holds one DataTable per lookup table, all created in frmPhraseAll_Load; ShowGrid clears and
    ''' refills the one for the selected list index, and cmdUpdate_Click reads the user's edits back
    ''' from that same table.
    ''' </summary>
    Private myDataSet As New DataSet
    ''' <summary>
    ''' 0 while browsing and 2 while editing; DataGridView1_CellValueChanged adds a new blank row
    ''' only when it is 2, and cmdEdit_Click sets it before reloading the grid.
    ''' </summary>
    Private myDataFlag As Short = 0
    ''' <summary>
    ''' Hint texts that sub_ListBox1msg puts into TL, one per list index; cMsgAdd is the fallback
    ''' for an index that matches none of the index fields.
    ''' </summary>
    Private cMsgNotAdd As String = fw("請直接修改名稱；新增時，「商品分類代碼」9碼內 請自行輸入。")
    Private cMsgNotAdd1 As String = fw("請直接修改名稱；新增時，「服務分類代碼」3碼內 請自行輸入。")
    Private cMsgNotAdd4 As String = fw("新增時，收入「項目代碼」開頭為必須為 4，請自行輸入。")
    Private cMsgNotAdd6 As String = fw("新增時，支出「項目代碼」開頭為必須為 6，請自行輸入。")
    Private cMsgAdd As String = fw("只需輸入名稱")
    Private cMsgNotAdd7 As String = fw("新增時，「顧客身份類別代碼」5碼 請自行輸入。")
    Private cMsgNotAdd8 As String = fw("商品單位；新增時，「單位代碼」2碼 請自行輸入。")
    Private cMsgNotAdd5 As String = fw("請直接修改名稱；新增時，「職稱代碼」3碼 請自行輸入。")
    Private cMsgNotAdd9 As String = fw("新增時，「代碼」請自行輸入，00000~00004與開頭ZXY系統內定碼，請勿使用或變更。")
    Private cMsgNotAdd10 As String = fw("新增時，「部門代碼」5碼 請自行輸入。")
    Private cMsgNotAdd11 As String = fw("採購時使用的單位 (例:採購1箱內含5瓶)；新增時，代碼3碼請自行輸入。")
    Private cMsgNotAdd12 As String = fw("新增時，「幣別代碼」 請自行輸入。")
    Private cMsgNotAdd13 As String = fw("新增時，「發票摘要代碼」 請自行輸入。")

    Private strPS As String = fw("PS.如欲使用單位請至【設定】【基礎設定】【功能使用】設定使用。")

    ''' <summary>
    ''' Form identifier matched against column A03 of TBA003, together with the login ID, to read
    ''' this user's add, edit, delete and query rights.
    ''' </summary>
    Private myFromID As String = "1002"
    ''' <summary>
    ''' List index for each table. Select Case takes the first Case that matches, so with these
    ''' values index 0 picks the int0 (TBA013) branch, while index 1 passes every Case holding 99
    ''' and picks the int9 (TBB009AC) branch.
    ''' </summary>
    Private int0 As Short = 0
    Private int1 As Short = 99
    Private int4 As Short = 99
    Private int5 As Short = 99
    Private int6 As Short = 99
    Private int7 As Short = 99
    Private int8 As Short = 99
    Private int9 As Short = 1
    Private int10 As Short = 99
    Private int11 As Short = 99
    ''' <summary>
    ''' my_s_tb and my_index hold the table chosen by gHelp; frmPhraseAll_Load copies my_index into
    ''' ListBox1.SelectedIndex, so it has to be set before the form is shown.
    ''' </summary>
    Private my_s_tb As String = "TBB009AC"
    Private my_index As Short = 1
    ''' <summary>
    ''' Opens the form modally with the list preset for the given table name, compared
    ''' case-insensitively: TBB009AC selects int9 and TBA014 selects int0, and any other name keeps
    ''' the previous my_index, which starts at 1. Returns True after the dialog closes, or False if
    ''' showing it throws.
    ''' </summary>
    Public Function gHelp(ByVal s_tb As String) As Boolean
        Try
            my_s_tb = s_tb
            Select Case my_s_tb.ToUpper
                Case "TBB009AC".ToUpper
                    my_index = int9
                Case "TBA014".ToUpper
                    my_index = int0
            End Select
            Me.ShowDialog()

        Catch ex As Exception
            Return (False)
        End Try
        Return (True)
    End Function


    ''' <summary>
    ''' Builds the form once: it applies the user's rights, creates every DataTable, fills the list
    ''' and shows the starting table. Any exception inside the Try is reported and closes the form,
    ''' and the Finally block disposes the rights table.
    ''' </summary>
    Private Sub frmPhraseAll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s_Sql As String = ""
        Dim da As New DataTable
        ' The title starts with the form's name in brackets only when Fun_Days.titletype is true.
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & fw("摘要")
        Me.Icon = MBastIn.AppFromIcon
        SetFontSize(Me)
        If PubleTest Then
            Me.WindowState = FormWindowState.Maximized
        End If
        ' Me.Owner is read without a check, so the form needs an owner; when the owner is the form
        ' named frmWellcome, the user is asked whether to run cmdHelp_Click.
        If Me.Owner.Name = "frmWellcome" Then
            If MsgBox_fw(fw("請問是否要觀看設定教學?"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                cmdHelp_Click(cmdHelp, EventArgs.Empty)
            End If
        End If
        Try

            ' Rights come from the TBA003 row for this login and myFromID; a value other than Y in
            ' C05, C06, C07 or C08 disables Add, Edit, Delete or Cquest. Without a row these four
            ' buttons keep their designer state.
            s_Sql = "Select * from TBA003 where A01={0} and A03={1}"
            s_Sql = String.Format(s_Sql, SqlInsert(PubLoginID), SqlInsert(myFromID))
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(da)
            If da.Rows.Count > 0 Then
                If da.Rows(0).Item("C05") <> "Y" Then cmdAdd.Enabled = False
                If da.Rows(0).Item("C06") <> "Y" Then cmdEdit.Enabled = False
                If da.Rows(0).Item("C07") <> "Y" Then cmdDelete.Enabled = False
                If da.Rows(0).Item("C08") <> "Y" Then Cquest.Enabled = False
            End If

            '載入專案用的資料庫物件
            s_Sql = " select * from TBA013 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            ' TBA013 is filled with real rows here because it is the int0 table; ShowGrid, called
            ' below, rebinds it and overrides the widths of columns 1 and 2.
            AdoConn1.objAdapt.Fill(myDataSet, "TBA013")
            DataGridView1.DataSource = myDataSet.Tables("TBA013")
            DataGridView1.Columns(0).HeaderText = "商品分類代碼"
            DataGridView1.Columns(1).HeaderText = "名稱"
            DataGridView1.Columns(2).HeaderText = "排序"
            Call fw_gridhand(DataGridView1)
            DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            DataGridView1.Columns(1).Width = 360
            DataGridView1.Columns(2).Width = DataGridView1.Width - 600
            DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            ' Format 0 shows a numeric sort value without decimals, for example 3.0 as 3.
            DataGridView1.Columns(2).DefaultCellStyle.Format = "0"


            'TBA014
            s_Sql = " select A01,C01,C02,C03 from TBA014 where 1=0 order by A01"
            ' The where 1=0 queries return no rows but still create each DataTable with its
            ' columns, so ShowGrid can call Clear on any table name before that table's first real
            ' fill.
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "TBA014")

            s_Sql = " select * from TBT001 where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "TBT001")

            s_Sql = " select * from TBT002 where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "TBT002")

            s_Sql = " select A01,C01 from tba012 where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            ' tba012 is loaded under two table names, tab012_6 for codes starting with 6 and
            ' tab012_4 for codes starting with 4, so the two code ranges are edited as separate
            ' lists.
            AdoConn1.objAdapt.Fill(myDataSet, "tab012_6")

            s_Sql = " select A01,C01 from tba012 where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "tab012_4")

            '載入專案用的資料庫物件
            s_Sql = " select A01,C01 from tba009 where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "tba009")

            '載入專案用的資料庫物件
            s_Sql = " select A01,C01,C02,C04 from TBA011PrTy where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "TBA011PrTy")

            '載入專案用的資料庫物件
            s_Sql = " select A01,C01 from TBA105 where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "TBA105")

            '收銀方式摘要
            s_Sql = " select A01,C01,C02,C03 from TBB009AC where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "TBB009AC")

            '部門資料檔案(TBA007DEP)
            s_Sql = " select A01,C01 from TBA007DEP where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "TBA007DEP")

            s_Sql = " select A01,C01,C04 from TBA115 where 1=0 order by A01"
            AdoConn1.objCmd.CommandText = s_Sql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(myDataSet, "TBA115")

            ' Two list items, so SelectedIndex is 0 or 1, and each one reaches a Case through the
            ' int fields.
            ListBox1.Items.Add(fw("商品 分類檔"))
            ListBox1.Items.Add(fw("銷售收款方式"))

            ' Setting SelectedIndex in code does not raise ListBox1_Click, so ShowGrid is called
            ' directly next.
            ListBox1.SelectedIndex = my_index

            Call ShowGrid(ListBox1.SelectedIndex)


            Call V_F(ListBox1.SelectedIndex)

            ' Locks, SetButtons2(True) and flag 0 put the form in browse mode: list enabled, grid
            ' read-only, and Edit and Close visible.
            Call Locks()
            Call SetButtons2(True, False, False, False)
            myDataFlag = 0
        Catch ex As Exception
            ' A failure here can leave tables or columns uncreated, so the form is closed rather
            ' than left open.
            ShowMsg(Me, ex, Err)
            Me.Close()
        Finally
            da.Dispose()
        End Try

        Call ImeSet(Me, "DataGridViewTextBoxColumn", System.Windows.Forms.ImeMode.OnHalf, "", System.Windows.Forms.ImeMode.Off)
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Releases the DataSet and the form itself on close, so the same instance cannot be shown
    ''' again after gHelp returns.
    ''' </summary>
    Private Sub frmPhraseAll_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        myDataSet.Dispose()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Keeps the grid and the list filling the form. The first non-minimized resize only records
    ''' the size; after that, a width change of more than 10 pixels from the recorded width calls
    ''' SubAutoFromX with that width. Example: a 1000×700 form with grid top 50 and list width 200
    ''' gives grid height 590, width 780 and left 210, and list height 590 plus TL's height plus 3.
    ''' </summary>
    Private Sub frmPhraseAll_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            If PrevResizeX = 0 Then
                PrevResizeX = Me.Size.Width
                PrevResizeY = Me.Size.Height
            Else
                If Math.Abs(PrevResizeX - Me.Size.Width) > 10 Then : SubAutoFromX(Me, PrevResizeX)
                End If
            End If

            DataGridView1.Height = Me.Size.Height - DataGridView1.Top - 60
            DataGridView1.Width = Me.Size.Width - ListBox1.Width - 20
            ListBox1.Height = DataGridView1.Height + TL.Height + 3
            DataGridView1.Left = ListBox1.Width + 10
        End If
    End Sub

    ''' <summary>
    ''' Runs only while ListBox1 is enabled; UnLocks disables the list in edit mode, so the table
    ''' cannot change under unsaved edits.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        ShowGrid(ListBox1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Only errors raised while committing a cell value are reported, and always as a repeated
    ''' code; errors in other contexts are handled here without a message.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        If e.Context = DataGridViewDataErrorContexts.Commit Then
            MsgBox_fw(fw("錯誤!!代號請勿重複!!"))
        End If
    End Sub

    '修改中，最後的空白列輸入代碼後，再加一列空白列供下一個新代碼
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Example: in edit mode with codes A1 and A2 and a blank row at index 2, typing B1 into
        ' row 2, column 0 makes RowIndex equal RowCount - 1, so a new blank DataRow becomes index
        ' 3. Typing into an earlier row or another column adds nothing, and a code of only spaces
        ' does not count.
        If myDataFlag = 2 AndAlso e.ColumnIndex = 0 AndAlso e.RowIndex = DataGridView1.RowCount - 1 AndAlso Trim(DataGridView1(0, e.RowIndex).Value & "") <> "" Then
            CType(DataGridView1.DataSource, DataTable).Rows.Add()
        End If
    End Sub

    ''' <summary>
    ''' Browse state for the grid: grey read-only cells, no user-added rows, the list enabled again,
    ''' and the hint text refreshed for the current index.
    ''' </summary>
    Private Sub Locks()
        ListBox1.Enabled = True
        DataGridView1.DefaultCellStyle.ForeColor = Color.DimGray
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.DimGray
        DataGridView1.ReadOnly = True
        DataGridView1.AllowUserToAddRows = False
        Call sub_ListBox1msg()
    End Sub

    ''' <summary>
    ''' Edit mode disables the list so the table being saved stays the one that was loaded, because
    ''' cmdUpdate picks its branch from ListBox1.SelectedIndex. The code column becomes editable,
    ''' and a blank row for a new code is added, only for indices in the Case list.
    ''' </summary>
    Private Sub UnLocks()
        ListBox1.Enabled = False
        DataGridView1.DefaultCellStyle.ForeColor = Color.Black
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Black
        DataGridView1.ReadOnly = False
        DataGridView1.Columns(0).ReadOnly = True
        Select Case ListBox1.SelectedIndex
            ' The Case lists every index field, so a SelectedIndex equal to none of 0, 1 or 99,
            ' for example -1 with nothing selected, keeps the code column read-only and adds no
            ' blank row.
            Case int0, int1, int4, int5, int6, int7, int8, int9, int10, int11
                'Mono 的表格新增列(AllowUserToAddRows)會加入空列或當掉，改在資料表加一列空白列輸入新代碼；代碼空白的列存檔時略過
                CType(DataGridView1.DataSource, DataTable).Rows.Add()
                DataGridView1.Columns(0).ReadOnly = False
        End Select
    End Sub
    ''' <summary>
    ''' Reloads the database rows for the table of rIndex into its DataTable, rebinds the grid and
    ''' sets headers, widths and formats, so any unsaved edits in that table are lost. It then makes
    ''' every column unsortable and refreshes the hint and the column visibility for rIndex.
    ''' </summary>
    Private Sub ShowGrid(ByVal rIndex As Short)
        Dim s_Sql As String
        '先解除表格繫結再重讀資料表，表格才會顯示重讀的資料列(編輯中的儲存格也不會寫回已清除的列)
        DataGridView1.DataSource = Nothing
        Select Case rIndex


            ' int0: TBA013 with all of its columns; V_F hides the fourth one, and cmdUpdate_Click
            ' writes an empty string into it.
            Case int0
                myDataSet.Tables("TBA013").Clear()
                s_Sql = " select * from TBA013 order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "TBA013")
                DataGridView1.DataSource = myDataSet.Tables("TBA013")
                DataGridView1.Columns(0).HeaderText = "商品分類代碼"
                DataGridView1.Columns(1).HeaderText = "名稱"
                DataGridView1.Columns(2).HeaderText = "排序"
                DataGridView1.Columns(1).Width = 240
                DataGridView1.Columns(2).Width = 70
                DataGridView1.Columns(2).DefaultCellStyle.Format = "0"
                LINKB.Text = ""
            ' int1: TBA014 codes, names, sort number and C03, which cmdUpdate_Click accepts only
            ' as blank or Y.
            Case int1
                myDataSet.Tables("TBA014").Clear()
                s_Sql = " select A01,C01,C02,C03 from TBA014 "
                s_Sql = s_Sql & " order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "TBA014")
                DataGridView1.DataSource = myDataSet.Tables("TBA014")
                DataGridView1.Columns(0).HeaderText = "服務分類代碼"
                DataGridView1.Columns(1).HeaderText = "名稱"
                DataGridView1.Columns(2).HeaderText = "排序"
                DataGridView1.Columns(3).HeaderText = "失效(請輸入Y)"
                DataGridView1.Columns(1).Width = 240
                DataGridView1.Columns(2).Width = 70
                DataGridView1.Columns(2).DefaultCellStyle.Format = "0"
                DataGridView1.Columns(3).Width = 120
                LINKB.Text = ""
            ' int4: only tba012 codes that start with 6 and pass the Ft_Isnumeric condition; rtrim
            ' drops trailing spaces from the stored code before it reaches the grid.
            Case int4
                myDataSet.Tables("tab012_6").Clear()
                s_Sql = " select rtrim(A01) as A01,C01 from tba012 "
                s_Sql = s_Sql & " where left(A01,1)='6' "
                s_Sql = s_Sql & " and " & Ft_Isnumeric("A01")
                s_Sql = s_Sql & " order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "tab012_6")
                DataGridView1.DataSource = myDataSet.Tables("tab012_6")
                DataGridView1.Columns(0).HeaderText = "項目代碼"
                DataGridView1.Columns(1).HeaderText = "名稱"
                ' The name column takes the grid width minus 140, which leaves the rest for the
                ' auto-sized code column.
                DataGridView1.Columns(1).Width = DataGridView1.Width - 140
                LINKB.Text = ""
            ' int5: the same tba012 query for codes starting with 4, kept in its own DataTable so
            ' the list for the 6 range is not overwritten.
            Case int5
                myDataSet.Tables("tab012_4").Clear()
                s_Sql = " select rtrim(A01) as A01,C01 "
                s_Sql = s_Sql & " from tba012 where left(A01,1)='4'"
                s_Sql = s_Sql & " and " & Ft_Isnumeric("A01")
                s_Sql = s_Sql & " order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "tab012_4")
                DataGridView1.DataSource = myDataSet.Tables("tab012_4")
                DataGridView1.Columns(0).HeaderText = "項目代碼"
                DataGridView1.Columns(1).HeaderText = "名稱"
                DataGridView1.Columns(1).Width = DataGridView1.Width - 140
                LINKB.Text = ""

            ' int6: Tba009 job-title codes and names, right-trimmed like the tba012 codes.
            Case int6
                myDataSet.Tables("Tba009").Clear()
                s_Sql = " select rtrim(A01) as A01,C01 from Tba009 order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "Tba009")
                DataGridView1.DataSource = myDataSet.Tables("Tba009")
                DataGridView1.Columns(0).HeaderText = "職稱代碼"
                DataGridView1.Columns(1).HeaderText = "名稱"
                DataGridView1.Columns(1).Width = DataGridView1.Width - 140
                LINKB.Text = ""
            ' int7: TBA011PrTy; C02 uses thousands separators, for example 12345 shows as 12,345,
            ' and C04 shows without decimals.
            Case int7
                myDataSet.Tables("TBA011PrTy").Clear()
                s_Sql = " select A01,C01,C02,C04 from TBA011PrTy order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "TBA011PrTy")
                DataGridView1.DataSource = myDataSet.Tables("TBA011PrTy")
                DataGridView1.Columns(0).HeaderText = "代碼"
                DataGridView1.Columns(1).HeaderText = "身份類別名稱"
                DataGridView1.Columns(1).Width = 250
                DataGridView1.Columns(2).HeaderText = "消費滿多少,可成為該身份"
                DataGridView1.Columns(2).Width = 200
                DataGridView1.Columns(2).DefaultCellStyle.Format = "###,###0"
                DataGridView1.Columns(3).HeaderText = "有效期限幾個月(0為不限期限)"
                DataGridView1.Columns(3).Width = DataGridView1.Width - 600
                DataGridView1.Columns(3).DefaultCellStyle.Format = "0"
                ' LINKB shows a link text only for int7 and int11; every other branch clears it.
                LINKB.Text = fw("折扣設定")
                LINKB.LinkColor = Color.Navy
            ' int8: TBA105 unit codes and names.
            Case int8
                myDataSet.Tables("TBA105").Clear()
                s_Sql = " select A01,C01 from TBA105 order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "TBA105")
                DataGridView1.DataSource = myDataSet.Tables("TBA105")
                DataGridView1.Columns(0).HeaderText = "單位代碼"
                DataGridView1.Columns(1).HeaderText = "單位名稱"
                DataGridView1.Columns(1).Width = DataGridView1.Width - 140
                LINKB.Text = ""

            ' int9: TBB009AC payment codes with C02 (Y or N) and C03 (blank or Y); cmdEdit_Click,
            ' not this method, greys and locks the system codes.
            Case int9
                myDataSet.Tables("TBB009AC").Clear()
                s_Sql = " select A01,C01,C02,C03 from TBB009AC "
                s_Sql = s_Sql & " order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "TBB009AC")
                DataGridView1.DataSource = myDataSet.Tables("TBB009AC")
                DataGridView1.Columns(0).HeaderText = "代碼"
                DataGridView1.Columns(1).HeaderText = "名稱"
                DataGridView1.Columns(2).HeaderText = "交易成立時，等同收到款項(請輸入Y或N)"
                DataGridView1.Columns(3).HeaderText = "失效(請輸入Y)"
                DataGridView1.Columns(1).Width = 240
                DataGridView1.Columns(2).Width = 360
                DataGridView1.Columns(3).Width = 120
                LINKB.Text = ""
            ' int10: TBA007DEP department codes, right-trimmed like int4 to int6.
            Case int10
                myDataSet.Tables("TBA007DEP").Clear()
                s_Sql = " select rtrim(A01) as A01,C01 from TBA007DEP order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "TBA007DEP")
                DataGridView1.DataSource = myDataSet.Tables("TBA007DEP")
                DataGridView1.Columns(0).HeaderText = "部門代碼"
                DataGridView1.Columns(1).HeaderText = "部門名稱"
                DataGridView1.Columns(1).Width = DataGridView1.Width - 140
                LINKB.Text = ""
            ' int11: TBA115 purchase units; C04 is the contained quantity and is formatted with
            ' PubNumericGrid.
            Case int11
                myDataSet.Tables("TBA115").Clear()
                s_Sql = " select A01,C01,C04 from TBA115 order by A01"
                AdoConn1.objCmd.CommandText = s_Sql
                AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                AdoConn1.objAdapt.Fill(myDataSet, "TBA115")
                DataGridView1.DataSource = myDataSet.Tables("TBA115")
                DataGridView1.Columns(0).HeaderText = "代碼"
                DataGridView1.Columns(1).HeaderText = "採購單位名稱"
                DataGridView1.Columns(2).HeaderText = "內含多少數量"
                DataGridView1.Columns(1).Width = 240
                DataGridView1.Columns(2).Width = DataGridView1.Width - 380
                LINKB.Text = fw("使用說明")
                LINKB.LinkColor = Color.DarkRed
                DataGridView1.Columns(2).DefaultCellStyle.Format = PubNumericGrid
        End Select
        DataGridView1.Tag = ""
        Call fw_gridhand(DataGridView1)
        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ' All columns are unsortable so the grid keeps DataTable order, which CellValueChanged
        ' needs in order to treat the last displayed row as the blank one for a new code.
        For i As Integer = 0 To DataGridView1.Columns.Count - 1
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

        Next

        ' The hint and the visible columns depend on rIndex, so both are refreshed after every
        ' rebind.
        Call sub_ListBox1msg()
        Call V_F(rIndex)
    End Sub

    ''' <summary>
    ''' bVal True is browse mode, with Edit and Close visible; False is edit mode, with Cancel and
    ''' Update visible. Navigation buttons are always disabled and Add and Delete are always hidden.
    ''' Rows are added in the blank last row and deleted by clearing the code. CSelect and
    ''' Cquest show only when asked for, and only in browse mode.
    ''' </summary>
    Private Sub SetButtons2(ByVal bVal As Boolean, _
            Optional ByVal WithQuest As Boolean = False, _
            Optional ByVal WithSelect As Boolean = False, _
            Optional ByVal WithReport As Boolean = False)

        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False

        cmdAdd.Visible = False
        ' Visible and Enabled are separate: cmdEdit and Cquest can be shown here yet stay disabled
        ' by the rights read in frmPhraseAll_Load.
        cmdEdit.Visible = bVal
        cmdCancel.Visible = Not bVal
        cmdUpdate.Visible = Not bVal
        cmdDelete.Visible = False
        If WithSelect Then
            CSelect.Visible = bVal
        Else
            CSelect.Visible = False
        End If
        If WithQuest Then
            Cquest.Visible = bVal
        Else
            Cquest.Visible = False
        End If

        cmdClose.Visible = bVal
    End Sub
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
    End Sub

    ''' <summary>
    ''' Enters edit mode on freshly loaded rows. The flag is set first, ShowGrid reloads from the
    ''' database, UnLocks adds the blank row and opens the grid, and SetButtons2(False) swaps Edit
    ''' and Close for Cancel and Update. For TBB009AC, the Finally block greys and locks the rows
    ''' whose code is 00000, 00001, 00003 or 00004, or starts with ZXY.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim tkNo As String
        Try
            Call sub_ListBox1msg()
            myDataFlag = 2
            ShowGrid(ListBox1.SelectedIndex)
            UnLocks()

            Call SetButtons2(False, False, False, False)
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
            myDataFlag = 0

        Finally
            If ListBox1.SelectedIndex = int9 Then
                For i As Integer = 0 To DataGridView1.RowCount - 1
                    tkNo = Trim(DataGridView1.Rows(i).Cells(0).Value)
                    If tkNo = "00000" OrElse tkNo = "00001" OrElse tkNo = "00003" OrElse tkNo = "00004" Then
                        DataGridView1.Rows(i).ReadOnly = True
                        DataGridView1.Rows(i).DefaultCellStyle.ForeColor = Color.Gray
                        DataGridView1.Rows(i).DefaultCellStyle.SelectionForeColor = Color.Gray
                    End If
                    If Strings.Left(Trim(DataGridView1.Rows(i).Cells(0).Value), 3).ToUpper = "ZXY".ToUpper Then
                        DataGridView1.Rows(i).ReadOnly = True
                        DataGridView1.Rows(i).DefaultCellStyle.ForeColor = Color.Gray
                        DataGridView1.Rows(i).DefaultCellStyle.SelectionForeColor = Color.Gray
                    End If
                Next
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops unsaved edits by reloading the current table from the database, then returns to browse
    ''' mode. cmdUpdate_Click also calls it after a failed save, so the grid then shows the
    ''' rolled-back data.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            myDataFlag = 0
            Call ShowGrid(ListBox1.SelectedIndex)
            Call SetButtons2(True)
            Call Locks()
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the grid's DataTable for the current list index inside one transaction. Each branch
    ''' removes the table's editable rows, validates and reinserts each row whose code is not blank,
    ''' and then looks for a referencing table that holds a code which no longer exists. Any
    ''' Err.Raise inside the inner Try rolls the transaction back; a successful save reloads the
    ''' grid and returns to browse mode.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim s_Sql As String = ""
        Dim Wh1 As Integer = 0
        Dim da As DataTable
        Dim dtlog As String
        Dim sb As New System.Text.StringBuilder
        Dim s_Where As String = ""

        Try
            DataGridView1.Columns(0).Visible = True
            ' Moving the selection to the first cell of the last row and then calling EndEdit
            ' commits the cell still being typed. Its value then reaches the DataTable before the
            ' rows are read. In edit mode the last row is the blank row for a new code, so a row is
            ' always there.
            DataGridView1(0, DataGridView1.RowCount - 1).Selected = True
            DataGridView1.EndEdit()
            Try
                ' The transaction is set on the command object that the statements below run
                ' through, and it stays open until Commit or Rollback.
                AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction()
                ' TL1 shows progress, its text updated with the 1-based row number after each row.
                TL1.Visible = True
                TL1.Refresh()


                With DataGridView1
                    Select Case ListBox1.SelectedIndex
                        ' A row whose code is blank is simply not reinserted after every TBA013
                        ' row is deleted. Example: with codes A, B and C and B cleared, A and C
                        ' are inserted. If a TBA011 product with empty C17 still has C04 = B, the
                        ' check below raises and the delete is rolled back.
                        Case int0
                            '商品分類單位檔
                            s_Sql = " Delete From TBA013 "
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()
                            For Wh1 = 0 To myDataSet.Tables("TBA013").Rows.Count - 1
                                If myDataSet.Tables("TBA013").Rows(Wh1).Item("A01").ToString.Trim <> "" Then
                                    ' Trimmed codes may have at most 9 characters and the name is
                                    ' required; a non-numeric sort value is set to 0 in the
                                    ' DataTable before the insert.
                                    If Trim(myDataSet.Tables("TBA013").Rows(Wh1).Item("A01") & "").Length > 9 Then
                                        Err.Description = "錯誤!!商品分類代碼，長度為9碼， " & _
                                                           myDataSet.Tables("TBA013").Rows(Wh1).Item("A01").ToString.Trim & _
                                                            "，長度超過。"
                                        Err.Raise(1)
                                    End If
                                    If Trim(myDataSet.Tables("TBA013").Rows(Wh1).Item("C01") & "") = "" Then
                                        Err.Description = "錯誤!!必需輸入商品分類名稱。"
                                        Err.Raise(1)
                                    End If
                                    If Not IsNumeric(myDataSet.Tables("TBA013").Rows(Wh1).Item("C02") & "") Then
                                        myDataSet.Tables("TBA013").Rows(Wh1).Item("C02") = "0"
                                    End If
                                    s_Sql = " insert into TBA013 Values("
                                    s_Sql = s_Sql & SqlInsert(Trim(myDataSet.Tables("TBA013").Rows(Wh1).Item("A01") & ""), False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBA013").Rows(Wh1).Item("C01") & "", False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBA013").Rows(Wh1).Item("C02") & "", True) & ","
                                    ' The fourth TBA013 column, which V_F hides, is written as an
                                    ' empty string.
                                    s_Sql = s_Sql & SqlInsert("", False) & ")"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If
                                TL1.Text = fw("處理中..." & (Wh1 + 1).ToString)
                                TL1.Refresh()
                            Next
                            ' The left join finds a product whose C04 has no TBA013 row, and only
                            ' products with empty C17 count. GetDataTable reports its own failure
                            ' through s_Where, which is raised like a validation error.
                            s_Sql = " select top 1 a.C04,a.C01 from TBA011 a left join TBA013 b on a.C04=b.A01"
                            s_Sql += " where b.A01 is null and a.C17=''"
                            da = New DataTable
                            da = Fun_Days.AdoConn1.GetDataTable(Fun_Days.AdoConn1, s_Sql, s_Where)
                            If s_Where.Trim <> "" Then
                                Err.Description = s_Where
                                Err.Raise(1)
                            End If
                            ' top 1 returns at most one offending product, so the message names a
                            ' single code and product name as an example.
                            If da.Rows.Count > 0 Then
                                Err.Description = "錯誤!!代碼 " & da.Rows(0).Item("C04").ToString & Fun_Days.vbCrLf2 & _
                                            ",已被【商品】" & da.Rows(0).Item("C01").ToString & Fun_Days.vbCrLf2 & _
                                            "等..至少一項以上商品使用,不可變更或刪除" & Fun_Days.vbCrLf2 & _
                                            "如欲修改請刪除這些商品"
                                Err.Raise(1)
                            End If
                        ' TBA014 rows are replaced the same way: codes have at most 3 characters
                        ' and are stored upper-case, C02 defaults to 0, and C03 must be blank or Y
                        ' and is stored upper-case.
                        Case int1
                            s_Sql = " Delete From TBA014 "
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()
                            For Wh1 = 0 To myDataSet.Tables("TBA014").Rows.Count - 1
                                If myDataSet.Tables("TBA014").Rows(Wh1).Item("A01").ToString.Trim <> "" Then
                                    If Trim(myDataSet.Tables("TBA014").Rows(Wh1).Item("A01") & "").Length > 3 Then
                                        Err.Description = "錯誤!!服務分類代碼，長度為3碼， " & _
                                                          myDataSet.Tables("TBA014").Rows(Wh1).Item("A01").ToString.Trim & _
                                              ",長度超過。"
                                        Err.Raise(1)
                                    End If
                                    If Not IsNumeric(myDataSet.Tables("TBA014").Rows(Wh1).Item("C02") & "") Then
                                        myDataSet.Tables("TBA014").Rows(Wh1).Item("C02") = "0"
                                    End If
                                    If Not (Trim(myDataSet.Tables("TBA014").Rows(Wh1).Item("C03") & "") = "" Or Trim(myDataSet.Tables("TBA014").Rows(Wh1).Item("C03") & "").ToUpper = "Y") Then
                                        Err.Description = "錯誤!!第三欄請輸入Y或空白。"
                                        Err.Raise(1)
                                    End If

                                    s_Sql = " insert into TBA014 Values("
                                    s_Sql = s_Sql & SqlInsert(UCase(myDataSet.Tables("TBA014").Rows(Wh1).Item("A01") & ""), False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBA014").Rows(Wh1).Item("C01") & "", False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBA014").Rows(Wh1).Item("C02") & "", True) & ","
                                    s_Sql = s_Sql & SqlInsert(Trim(myDataSet.Tables("TBA014").Rows(Wh1).Item("C03") & "").ToUpper, False) & ")"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If
                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            ' Any TBA015 row whose C04 no longer matches a TBA014 code blocks the
                            ' save; the message points the user to marking the code invalid
                            ' through C03 instead.
                            s_Sql = " select top 1 a.C04,a.C01 from TBA015 a left join TBA014 b on a.C04=b.A01"
                            s_Sql += " where b.A01 is null"
                            da = New DataTable
                            da = Fun_Days.AdoConn1.GetDataTable(Fun_Days.AdoConn1, s_Sql, s_Where)
                            If s_Where.Trim <> "" Then
                                Err.Description = s_Where
                                Err.Raise(1)
                            End If
                            If da.Rows.Count > 0 Then
                                Err.Description = "錯誤!!代碼 " & da.Rows(0).Item("C04").ToString & "，" & _
                                                "已被【服務】" & da.Rows(0).Item("C01").ToString & "等.." & Fun_Days.vbCrLf2 & _
                                                "至少一項以上服務在使用，不可變更或刪除" & Fun_Days.vbCrLf2 & _
                                                "如欲修改請設定為失效即可。"
                                Err.Raise(1)
                            End If
                        ' Only codes starting with 6 are replaced. The matching rows are copied
                        ' into a backup table named by Ft_Tb, deleted, and then reinserted from
                        ' the grid in one batch through Exec_SqlMSAC.
                        Case int4
                            '先備份
                            s_Sql = " Select * into " & Ft_Tb("TBA012_6_200918") & " from TBA012 "
                            s_Sql += " where left(A01,1)='6' "
                            s_Sql = s_Sql & " and " & Ft_Isnumeric("A01")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                            '原入資料先刪除
                            s_Sql = " Delete From tba012 "
                            s_Sql = s_Sql & " where left(A01,1)='6' "
                            s_Sql = s_Sql & " and " & Ft_Isnumeric("A01")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                            sb.Clear()
                            For Wh1 = 0 To myDataSet.Tables("tab012_6").Rows.Count - 1

                                ' A row is kept only when its trimmed code is not blank, starts
                                ' with 6 and is numeric; any other row is left out of the batch
                                ' without a message, so its code ends up removed from tba012.
                                If myDataSet.Tables("tab012_6").Rows(Wh1).Item("A01").ToString.Trim <> "" And _
                                Strings.Left(myDataSet.Tables("tab012_6").Rows(Wh1).Item("A01").ToString.Trim, 1) = "6" And _
                                IsNumeric(myDataSet.Tables("tab012_6").Rows(Wh1).Item("A01").ToString.Trim) Then
                                    ' The insert supplies only the code, the name and empty
                                    ' strings, so the update-join further down copies C11 to C18
                                    ' back from the backup for each code that still exists.
                                    s_Sql = " insert into TBA012 (A01,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10,"
                                    s_Sql += "C11,C12,C13,C14,C15,C16,C17,C18,C19,C20"
                                    s_Sql += ") Values("
                                    s_Sql = s_Sql & SqlInsert(Fun_Days.Trim(myDataSet.Tables("tab012_6").Rows(Wh1).Item("A01").ToString), False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("tab012_6").Rows(Wh1).Item("C01") & "", False)
                                    s_Sql += ",'','','','','','','','','','','','')"
                                    sb.AppendLine(s_Sql)
                                End If
                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            ' When every row has been cleared the batch is empty and nothing runs,
                            ' so all codes in the 6 range stay deleted unless the TBB013 check
                            ' below finds one in use.
                            If sb.Length > 0 Then
                                Fun_Days.Exec_SqlMSAC(Fun_Days.AdoConn1, sb)
                            End If
                            ' A TBB013 row holding a 6 code with no tba012 match means a used code
                            ' was changed or removed; that code goes into the error message.
                            s_Sql = " select top 1 a.C01 from TBB013 a left join TBA012 b on a.C01=b.A01 "
                            s_Sql = s_Sql & " where b.A01 is null and left(a.C01,1)='6'"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!項目代碼 " & Fun_Days.Trim(dtlog) & "，已被使用不可變更或刪除。"
                                Err.Raise(1)
                            End If
                            ' Ft_Update_Join copies from the backup (b) onto TBA012 (a), matched
                            ' on A01. Example: editing code 601 to 602 finds no backup row for
                            ' 602, so that row keeps the empty C11 to C18 from the insert.
                            s_Sql = Ft_Update_Join("TBA012", Ft_Tb("TBA012_6_200918"), "a.C11=b.C11,a.C12=b.C12,a.C13=b.C13,a.C14=b.C14,a.C15=b.C15,a.C16=b.C16,a.C17=b.C17,a.C18=b.C18", "a.A01=b.A01")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                            '刪除備份
                            s_Sql = " drop table " & Ft_Tb("TBA012_6_200918")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

                        ' Same flow as int4 for codes starting with 4, except that the rows are
                        ' inserted one at a time rather than in a batch.
                        Case int5
                            '先備份
                            s_Sql = " Select * into " & Ft_Tb("TBA012_4_200918") & " from TBA012 "
                            s_Sql += " where left(A01,1)='4'"
                            s_Sql = s_Sql & " and " & Ft_Isnumeric("A01")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                            s_Sql = " Delete From tba012"
                            s_Sql += " where left(A01,1)='4'"
                            s_Sql = s_Sql & " and " & Ft_Isnumeric("A01")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                            For Wh1 = 0 To myDataSet.Tables("tab012_4").Rows.Count - 1
                                If myDataSet.Tables("tab012_4").Rows(Wh1).Item("A01").ToString.Trim <> "" And _
                            Strings.Left(myDataSet.Tables("tab012_4").Rows(Wh1).Item("A01").ToString.Trim, 1) = "4" And _
                            IsNumeric(myDataSet.Tables("tab012_4").Rows(Wh1).Item("A01").ToString.Trim) Then
                                    If Fun_Days.Trim(myDataSet.Tables("tab012_4").Rows(Wh1).Item("A01").ToString) = "4A91" Then
                                        myDataSet.Tables("tab012_4").Rows.RemoveAt(Wh1)
                                        Err.Description = "錯誤!!項目代碼 4A91 為系統專用不可輸入。"
                                        Err.Raise(1)
                                    End If
                                    s_Sql = " insert into TBA012 (A01,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10,"
                                    s_Sql += "C11,C12,C13,C14,C15,C16,C17,C18,C19,C20"
                                    s_Sql += ") Values("
                                    s_Sql = s_Sql & SqlInsert(Fun_Days.Trim(myDataSet.Tables("tab012_4").Rows(Wh1).Item("A01").ToString), False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("tab012_4").Rows(Wh1).Item("C01") & "", False)
                                    s_Sql += ",'','','','','','','','','','','','')"
                                    Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                                    Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                                End If
                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            ' A TBB013 row holding a 4 code with no tba012 match blocks the save.
                            s_Sql = "select top 1 a.C01 from TBB013 a left join TBA012 b on a.C01=b.A01 "
                            s_Sql = s_Sql & " where b.A01 is null and left(a.C01,1)='4'"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!項目代碼 " & Fun_Days.Trim(dtlog) & "，已被使用不可變更或刪除。"
                                Err.Raise(1)
                            End If

                            s_Sql = Ft_Update_Join("TBA012", Ft_Tb("TBA012_4_200918"), "a.C11=b.C11,a.C12=b.C12,a.C13=b.C13,a.C14=b.C14,a.C15=b.C15,a.C16=b.C16,a.C17=b.C17,a.C18=b.C18", "a.A01=b.A01")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                            '刪除備份
                            s_Sql = " drop table " & Ft_Tb("TBA012_4_200918")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                        ' Tba009 is replaced by the rows whose code has at most 3 characters and
                        ' whose name is not blank.
                        Case int6
                            'TBA009
                            s_Sql = " Delete From Tba009 "
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()
                            For Wh1 = 0 To myDataSet.Tables("Tba009").Rows.Count - 1
                                If myDataSet.Tables("Tba009").Rows(Wh1).Item("A01").ToString.Trim <> "" Then
                                    If Trim(myDataSet.Tables("Tba009").Rows(Wh1).Item("A01") & "").Length > 3 Then
                                        Err.Description = "錯誤!!職稱代碼，長度為3碼，" & _
                                                           myDataSet.Tables("Tba009").Rows(Wh1).Item("A01").ToString.Trim & _
                                                            "，長度超過。"
                                        Err.Raise(1)
                                    End If

                                    If Trim(myDataSet.Tables("Tba009").Rows(Wh1).Item("C01") & "") = "" Then
                                        Err.Description = "錯誤!!必需輸入名稱。"
                                        Err.Raise(1)
                                    End If

                                    s_Sql = " insert into Tba009 Values("
                                    s_Sql = s_Sql & SqlInsert(Trim(myDataSet.Tables("Tba009").Rows(Wh1).Item("A01") & ""), False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("Tba009").Rows(Wh1).Item("C01") & "", False) & ")"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If

                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            ' Ft_IIF_Isnull turns a null employee C01 into '', so an employee with
                            ' no job title returns a blank value, and a blank result is not
                            ' treated as an error.
                            s_Sql = " select top 1 " & Ft_IIF_Isnull("a.C01", "''") & " from TBA007 a left join Tba009 b on " & Ft_IIF_Isnull("a.C01", "''") & "=b.A01 where b.A01 is null"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)

                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!職稱代碼 " & dtlog & "，已被某【員工】使用不可變更或刪除。"
                                Err.Raise(1)
                            End If
                        ' TBA011PrTy codes have at most 5 characters and names are required; C02
                        ' and C04 default to 0, and the fourth value is always 'Y'. Two reference
                        ' checks follow, on TBA037.C42 and on TBA011Pr.A01.
                        Case int7
                            s_Sql = " Delete From TBA011PrTy "
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()

                            For Wh1 = 0 To myDataSet.Tables("TBA011PrTy").Rows.Count - 1
                                If myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("A01").ToString.Trim <> "" Then
                                    If Trim(myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("A01") & "").Length > 5 Then
                                        Err.Description = "錯誤!!顧客身份類別代碼，長度為5碼，" & _
                                                           myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("A01").ToString.Trim & _
                                                            "，長度超過。"
                                        Err.Raise(1)
                                    End If

                                    If Trim(myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("C01") & "") = "" Then
                                        Err.Description = "錯誤!!必需輸入顧客身份類別名稱。"
                                        Err.Raise(1)
                                    End If
                                    If Not IsNumeric(myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("C02") & "") Then
                                        myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("C02") = "0"
                                    End If
                                    If Not IsNumeric(myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("C04") & "") Then
                                        myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("C04") = "0"
                                    End If
                                    s_Sql = " insert into TBA011PrTy Values("
                                    s_Sql = s_Sql & SqlInsert(Trim(myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("A01") & ""), False) & ","
                                    s_Sql = s_Sql & SqlInsert(Trim(myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("C01") & ""), False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("C02") & "", True) & ","
                                    s_Sql += "'Y',"
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBA011PrTy").Rows(Wh1).Item("C04") & "", True) & ")"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If

                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            s_Sql = " select top 1 " & Ft_IIF_Isnull("a.C42", "''") & " from TBA037 a left join TBA011PrTy b on " & Ft_IIF_Isnull("a.C42", "''") & "=b.A01 where b.A01 is null"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!代碼 " & dtlog & "，已被使用不可變更。"
                                Err.Raise(1)
                            End If

                            s_Sql = " select top 1 " & Ft_IIF_Isnull("a.A01", "''") & " from TBA011Pr a left join TBA011PrTy b on " & Ft_IIF_Isnull("a.A01", "''") & "=b.A01 where b.A01 is null"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!代碼 " & dtlog & "，已被使用不可變更。"
                                Err.Raise(1)
                            End If

                            ' With more than one DataTable row, TBA001.C52 is set to B once; the
                            ' cached Fun_Days.PuC52 keeps later saves from repeating the update.
                            If myDataSet.Tables("TBA011PrTy").Rows.Count > 1 Then
                                If Fun_Days.PuC52 <> "B" Then
                                    '啟用多種身份
                                    s_Sql = " Update TBA001 set C52='B'"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                    Fun_Days.PuC52 = "B"
                                End If
                            End If
                        ' TBA105 codes have at most 2 characters and a required name; the
                        ' remaining columns get the fixed values '', '', 0, 0, 'N' and 'N'.
                        Case int8
                            '單位檔
                            s_Sql = " Delete From TBA105 "
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()

                            For Wh1 = 0 To myDataSet.Tables("TBA105").Rows.Count - 1
                                If myDataSet.Tables("TBA105").Rows(Wh1).Item("A01").ToString.Trim <> "" Then
                                    If Trim(myDataSet.Tables("TBA105").Rows(Wh1).Item("A01") & "").Length > 2 Then
                                        Err.Description = "錯誤!!單位代碼，長度為2碼，" & _
                                                           myDataSet.Tables("TBA105").Rows(Wh1).Item("A01").ToString.Trim & _
                                                            "，長度超過。"
                                        Err.Raise(1)
                                    End If

                                    If Trim(myDataSet.Tables("TBA105").Rows(Wh1).Item("C01") & "") = "" Then
                                        Err.Description = "錯誤!!必需輸入單位名稱。"
                                        Err.Raise(1)
                                    End If

                                    s_Sql = " insert into TBA105 Values("
                                    s_Sql = s_Sql & SqlInsert(Trim(myDataSet.Tables("TBA105").Rows(Wh1).Item("A01") & ""), False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBA105").Rows(Wh1).Item("C01") & "", False) & ",'','',0,0,'N','N')"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If

                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            ' Only products with empty C17 are checked for a C07 unit code that no
                            ' longer exists.
                            s_Sql = " select top 1 a.C07 from TBA011 a left join TBA105 b on a.C07=b.A01 where b.A01 is null and a.C17=''"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!單位代碼 " & dtlog & "，已被某【商品】使用不可變更或刪除。"
                                Err.Raise(1)
                            End If
                            ' More than one row switches TBA001.C101 to A once, tracked through
                            ' Fun_Days.PuC101 in the same way as C52 above.
                            If myDataSet.Tables("TBA105").Rows.Count > 1 Then
                                If Fun_Days.PuC101 <> "A" Then
                                    s_Sql = " Update TBA001 set C101='A'"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                    Fun_Days.PuC101 = "A"
                                End If
                            End If
                        ' Before anything else, writes the C02 of DataTable row index 1, the
                        ' second row in A01 order, to the row whose code is 00002; with fewer than
                        ' two rows Rows(1) throws, and the save rolls back.
                        Case int9
                            s_Sql = " update TBB009AC Set C02 =" & SqlInsert(myDataSet.Tables("TBB009AC").Rows(1).Item("C02") & "", False) & " where A01='00002'"
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()

                            '先備份
                            s_Sql = " Select * into " & Ft_Tb("TBB009AC_200918") & " from TBB009AC "
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                            ' The delete keeps 00000 to 00004 and codes starting with ZXY, and the
                            ' loop below never reinserts those codes, so they change only through
                            ' the explicit updates.
                            s_Sql = " Delete From TBB009AC where A01 not in ('00000','00001','00002','00003','00004')"
                            s_Sql += " and left(A01,3)<>'" & "ZXY".Trim & "'"
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

                            For Wh1 = 0 To myDataSet.Tables("TBB009AC").Rows.Count - 1
                                ' C02 is normalised first for every row: trimmed, upper-cased, and
                                ' set to N when blank. Example: ' y' becomes Y, and an empty value
                                ' becomes N.
                                myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") = UCase(Fun_Days.Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & ""))
                                If myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02").ToString.Trim = "" Then
                                    myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") = "N"
                                End If
                                If myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim <> "" And myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim <> "00000" And myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim <> "00001" And myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim <> "00002" And myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim <> "00003" And myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim <> "00004" And Strings.Left(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim, 3).ToUpper <> "ZXY" Then
                                    ' Only a non-blank code outside 00000 to 00004 that does not
                                    ' start with ZXY reaches this branch. It raises on a code
                                    ' longer than 5 characters, a blank name, a C02 other than Y
                                    ' or N, or a C03 other than blank or Y, and otherwise inserts
                                    ' the row with C04 to C10 empty.
                                    If Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01") & "").Length > 5 Then
                                        Err.Description = "錯誤!!代碼，長度為5碼，" & _
                                                           myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim & _
                                                            "，長度超過。"
                                        Err.Raise(1)
                                    End If

                                    If Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C01") & "") = "" Then
                                        Err.Description = "錯誤!!必需輸入名稱。"
                                        Err.Raise(1)
                                    End If
                                    myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") = UCase(Fun_Days.Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & ""))
                                    If Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & "") = "" Then
                                        Err.Description = "錯誤!!請輸入第三欄(Y或N)。"
                                        Err.Raise(1)
                                    ElseIf Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & "") <> "Y" Then
                                        If Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & "") <> "N" Then
                                            Err.Description = "錯誤!!第三欄請輸入Y或N。"
                                            Err.Raise(1)
                                        End If
                                    End If
                                    If Not (Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C03") & "") = "" Or Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C03") & "").ToUpper = "Y") Then
                                        Err.Description = "錯誤!!第四欄請輸入Y或空白。"
                                        Err.Raise(1)
                                    End If
                                    s_Sql = " insert into TBB009AC (A01,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10)Values("
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01") & "", False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C01") & "", False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & "", False) & ","
                                    s_Sql = s_Sql & SqlInsert(Fun_Days.Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C03") & "").ToUpper, False) & ","
                                    s_Sql = s_Sql & SqlInsert("", False) & ","
                                    s_Sql = s_Sql & SqlInsert("", False) & ","
                                    s_Sql = s_Sql & SqlInsert("", False) & ","
                                    s_Sql = s_Sql & SqlInsert("", False) & ","
                                    s_Sql = s_Sql & SqlInsert("", False) & ","
                                    s_Sql = s_Sql & SqlInsert("", False) & ","
                                    s_Sql = s_Sql & SqlInsert("", False) & ")"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                ElseIf myDataSet.Tables("TBB009AC").Rows(Wh1).Item("A01").ToString.Trim = Fun_Days.PubAR信用卡 Then
                                    If Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C01") & "") = "" Then
                                        Err.Description = "錯誤!!必需輸入名稱。"
                                        Err.Raise(1)
                                    End If
                                    myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") = UCase(Fun_Days.Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & ""))
                                    If Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & "") = "" Then
                                        Err.Description = "錯誤!!請輸入第三欄(Y或N)。"
                                        Err.Raise(1)
                                    ElseIf Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & "") <> "Y" Then
                                        If Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02") & "") <> "N" Then
                                            Err.Description = "錯誤!!第三欄請輸入Y或N。"
                                            Err.Raise(1)
                                        End If
                                    End If
                                    If Not (Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C03") & "") = "" Or Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C03") & "").ToUpper = "Y") Then
                                        Err.Description = "錯誤!!第四欄請輸入Y或空白。"
                                        Err.Raise(1)
                                    End If
                                    s_Sql = " Update TBB009AC Set "
                                    s_Sql += String.Format(" C02={0}", SqlInsert(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C02"), False))
                                    s_Sql += String.Format(",C03={0}", SqlInsert(Fun_Days.Trim(myDataSet.Tables("TBB009AC").Rows(Wh1).Item("C03")).ToUpper, False))
                                    s_Sql += String.Format(" where A01={0}", SqlInsert(Fun_Days.PubAR信用卡, False))
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()

                                End If
                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            ' Five reference checks follow, on TBB009.C46, TBB009R.C46,
                            ' TBB009L.C47, TBB009AR.A03 and TBB009TAR.A03; the <> '' filter
                            ' ignores rows whose code is null or empty.
                            s_Sql = " select top 1 a.C46 from TBB009 a left join TBB009AC b on a.C46=b.A01 where b.A01 is null and " & Ft_IIF_Isnull("a.C46", "''") & " <> ''"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!代碼 " & dtlog & "，已被【銷售單】使用不可變更。"
                                Err.Raise(1)
                            End If
                            s_Sql = " select top 1 a.C46 from TBB009R a left join TBB009AC b on a.C46=b.A01 where b.A01 is null and " & Ft_IIF_Isnull("a.C46", "''") & " <> ''"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!代碼 " & dtlog & "，已被【銷退單】使用不可變更。"
                                Err.Raise(1)
                            End If
                            s_Sql = " select top 1 a.C47 from TBB009L a left join TBB009AC b on a.C47=b.A01 where b.A01 is null and " & Ft_IIF_Isnull("a.C47", "''") & " <> ''"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!代碼 " & dtlog & "，已被【訂單】使用不可變更。"
                                Err.Raise(1)
                            End If
                            s_Sql = " select top 1 a.A03 from TBB009AR a left join TBB009AC b on a.A03=b.A01 where b.A01 is null and " & Ft_IIF_Isnull("a.A03", "''") & " <> ''"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!代碼 " & dtlog & "，已被【銷售單】使用不可變更。"
                                Err.Raise(1)
                            End If

                            s_Sql = " select top 1 a.A03 from TBB009TAR a left join TBB009AC b on a.A03=b.A01 where b.A01 is null and " & Ft_IIF_Isnull("a.A03", "''") & " <> ''"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!代碼 " & dtlog & "，已被【POS銷售單】使用不可變更。"
                                Err.Raise(1)
                            End If

                            ' C06 is copied back from the backup by A01 because the inserts wrote
                            ' C06 empty; a new or renamed code gets no backup value here.
                            s_Sql = Ft_Update_Join("TBB009AC", Ft_Tb("TBB009AC_200918"), "a.C06=b.C06", "a.A01=b.A01")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

                            s_Sql = " drop table " & Ft_Tb("TBB009AC_200918")
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

                            ' C06 is then overwritten: the PubAR現金 code gets puAC_Ce_現金, and every
                            ' code except PubAR現金, PubAR多種支付 and PubAR儲值抵扣 gets puAC_Ce_應收帳款. Both
                            ' updates run after the restore, so their values win over the restored
                            ' ones.
                            s_Sql = String.Format(" update TBB009AC set C06={0}", SqlInsert(Fun_Days.AdoConn1.puAC_Ce_現金, False))
                            s_Sql += String.Format(" where A01 in ({0})", SqlInsert(Fun_Days.PubAR現金, False))
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

                            s_Sql = String.Format(" update TBB009AC set C06={0}", SqlInsert(Fun_Days.AdoConn1.puAC_Ce_應收帳款, False))
                            s_Sql += String.Format(" where A01 not in ({0},{1},{2})", SqlInsert(Fun_Days.PubAR現金, False), SqlInsert(Fun_Days.PubAR多種支付, False), SqlInsert(Fun_Days.PubAR儲值抵扣, False))
                            Fun_Days.AdoConn1.objCmd.CommandText = s_Sql
                            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                        ' TBA007DEP codes have at most 5 characters and a required name.
                        Case int10
                            '部門檔
                            s_Sql = " Delete From TBA007DEP "
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()

                            For Wh1 = 0 To myDataSet.Tables("TBA007DEP").Rows.Count - 1
                                If myDataSet.Tables("TBA007DEP").Rows(Wh1).Item("A01").ToString.Trim <> "" Then
                                    If Trim(myDataSet.Tables("TBA007DEP").Rows(Wh1).Item("A01") & "").Length > 5 Then
                                        Err.Description = "錯誤!!部門代碼，長度為5碼，" & _
                                                           myDataSet.Tables("TBA007DEP").Rows(Wh1).Item("A01").ToString.Trim & _
                                                            "，長度超過。"
                                        Err.Raise(1)
                                    End If

                                    If Trim(myDataSet.Tables("TBA007DEP").Rows(Wh1).Item("C01") & "") = "" Then
                                        Err.Description = "錯誤!!必需輸入部門名稱。"
                                        Err.Raise(1)
                                    End If

                                    s_Sql = " insert into TBA007DEP Values("
                                    s_Sql = s_Sql & SqlInsert(Trim(myDataSet.Tables("TBA007DEP").Rows(Wh1).Item("A01") & ""), False) & ","
                                    s_Sql = s_Sql & SqlInsert(myDataSet.Tables("TBA007DEP").Rows(Wh1).Item("C01") & "", False) & ")"
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If

                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            ' TBA007.C31 is checked with the same null-to-'' conversion as the job
                            ' titles, so an employee with no department does not block the save.
                            s_Sql = " select top 1 " & Ft_IIF_Isnull("a.C31", "''") & " from TBA007 a left join TBA007DEP b on " & Ft_IIF_Isnull("a.C31", "''") & "=b.A01 where b.A01 is null"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!部門代碼 " & dtlog & "，已被使用不可變更。"
                                Err.Raise(1)
                            End If
                        ' TBA115 codes have at most 3 characters and a required name, and C04 must
                        ' be numeric and greater than 0.
                        Case int11
                            '採購單位檔
                            s_Sql = " Delete From TBA115 "
                            AdoConn1.objCmd.CommandText = s_Sql
                            AdoConn1.objCmd.ExecuteNonQuery()

                            For Wh1 = 0 To myDataSet.Tables("TBA115").Rows.Count - 1

                                If myDataSet.Tables("TBA115").Rows(Wh1).Item("A01").ToString.Trim <> "" Then
                                    If Trim(myDataSet.Tables("TBA115").Rows(Wh1).Item("A01") & "").Length > 3 Then
                                        Err.Description = "錯誤!!採購單位代碼，長度為3碼，" & _
                                 myDataSet.Tables("TBA115").Rows(Wh1).Item("A01").ToString.Trim & _
                                                            "，長度超過。"
                                        Err.Raise(1)
                                    End If

                                    ' Mid takes one character at a time, with i running from 1 to
                                    ' the trimmed length, and a character for which CLEN returns 2
                                    ' raises. Example: code B1 checks B, then 1.
                                    For i As Int32 = 1 To Fun_Days.Trim(myDataSet.Tables("TBA115").Rows(Wh1).Item("A01") & "").Length
                                        If CLEN(Mid(Fun_Days.Trim(myDataSet.Tables("TBA115").Rows(Wh1).Item("A01") & ""), i, 1)) = 2 Then
                                            Err.Description = "採購單位代碼，不可輸入全形數字，" & Fun_Days.Trim(myDataSet.Tables("TBA115").Rows(Wh1).Item("A01") & "")
                                            Err.Raise(1)
                                        End If
                                    Next i

                                    If Trim(myDataSet.Tables("TBA115").Rows(Wh1).Item("C01") & "") = "" Then
                                        Err.Description = "錯誤!!必需輸入採購單位名稱。"
                                        Err.Raise(1)
                                    End If

                                    If Not IsNumeric(myDataSet.Tables("TBA115").Rows(Wh1).Item("C04") & "") Then
                                        Err.Description = "錯誤!!【內含多少數量】必須輸入數值。"
                                        Err.Raise(1)
                                    Else
                                        ' The C04 string is compared with 0 as a number; for
                                        ' example 5 passes, while 0 or -1 raises.
                                        If myDataSet.Tables("TBA115").Rows(Wh1).Item("C04") & "" <= 0 Then
                                            Err.Description = "錯誤!!【內含多少數量】必須大於0。"
                                            Err.Raise(1)
                                        End If
                                    End If

                                    s_Sql = " insert into TBA115 Values("
                                    s_Sql += String.Format("{0},", SqlInsert(Fun_Days.Trim(myDataSet.Tables("TBA115").Rows(Wh1).Item("A01") & ""), False)) '--代碼
                                    s_Sql += String.Format("{0},", SqlInsert(Fun_Days.Trim(myDataSet.Tables("TBA115").Rows(Wh1).Item("C01") & ""), False)) '--採購單位名稱
                                    '-- 供選用尺寸、顏色用，空白不使用，Y使用，N沒有選項
                                    s_Sql += String.Format("{0},", SqlInsert("", False)) '--使用尺寸 
                                    s_Sql += String.Format("{0},", SqlInsert("", False)) '--使用顏色 
                                    '--採購時使用的單位 (例:採購1箱內含5瓶；實際庫存會有5瓶的庫存量；條碼2導入庫存，會顯示5瓶而不會顯示1箱)
                                    '--實際庫存會有5瓶的庫存量
                                    s_Sql += String.Format("{0},", SqlInsert(Fun_Days.Trim(myDataSet.Tables("TBA115").Rows(Wh1).Item("C04") & ""), True)) '--內含多少數量
                                    s_Sql += String.Format("{0},", SqlInsert("0", True)) '--瓶蓋數
                                    s_Sql += String.Format("{0},", SqlInsert("N", False)) '--使用庫存瓶蓋數
                                    s_Sql += String.Format("{0})", SqlInsert("N", False)) '--影響庫存
                                    AdoConn1.objCmd.CommandText = s_Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If
                                TL1.Text = fw("處理中...") & (Wh1 + 1).ToString
                                TL1.Refresh()
                            Next
                            ' Products with empty C17 whose C58 has no TBA115 code block the save.
                            s_Sql = " select top 1 a.C58 from TBA011 a left join TBA115 b on a.C58=b.A01 where b.A01 is null and a.C17=''"
                            dtlog = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, s_Sql)
                            If dtlog.Trim <> "" Then
                                Err.Description = "錯誤!!採購單位代碼 " & dtlog & "，已被使用不可變更。"
                                Err.Raise(1)
                            End If

                    End Select
                End With
                ' Commit is reached only when the branch finished without an Err.Raise or a
                ' database error.
                Fun_Days.AdoConn1.objCmd.Transaction.Commit()
            Catch ex As Exception
                ' Any failure, whether a validation Err.Raise or a database error, rolls back and
                ' re-raises with the description held in Err, so the outer handler reports it and
                ' reloads.
                Fun_Days.AdoConn1.objCmd.Transaction.Rollback()
                Err.Description = Err.Description
                Err.Raise(1)
            End Try
            ' Reloading from the database after the commit makes the grid show the trimmed,
            ' upper-cased and defaulted values as they were stored.
            Call ShowGrid(ListBox1.SelectedIndex)
            Call Locks()
            Call SetButtons2(True)
            myDataFlag = 0
        Catch ex As Exception
            ' A database message containing 索引鍵 is shown as a repeated-code message, and anything
            ' else goes to ShowMsg; either way cmdCancel_Click then reloads the table and returns
            ' to browse mode.
            If InStr_fw(Err.Description, "索引鍵") <> 0 Then
                MsgBox_fw(fw("您所輸入的資料，其中有代碼是為重覆，無法存檔") + Fun_Days.vbCrLf2 + fw("00001~00004是系統內定碼，請勿使用或變更。"))
            Else
                ShowMsg(Me, ex, Err)
            End If
            cmdCancel_Click(cmdCancel, EventArgs.Empty)
        Finally
            ' Runs on success and on failure, hiding the progress label and reapplying the column
            ' visibility for the current index.
            TL1.Visible = False
            TL1.Refresh()
            V_F(ListBox1.SelectedIndex)
        End Try
    End Sub


    Private Sub DataGridView1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress

        If myDataFlag = 0 Then Return
        Dim m As Integer
        m = myDataSet.Tables(ListBox1.SelectedIndex).Rows.Count
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click

    End Sub

    ''' <summary>
    ''' Sets which grid columns are shown for a list index. It hides only the fourth TBA013 column
    ''' and, for int7, columns 2 and 3; columns it does not name keep the visibility they already
    ''' had.
    ''' </summary>
    Private Sub V_F(ByVal rIndex As Integer)
        Select Case rIndex
            Case int0 '商品分類單位檔
                DataGridView1.Columns(0).Visible = True
                DataGridView1.Columns(1).Visible = True
                DataGridView1.Columns(2).Visible = True
                DataGridView1.Columns(3).Visible = False
            Case int1 '服務
                DataGridView1.Columns(0).Visible = True
                DataGridView1.Columns(1).Visible = True
                DataGridView1.Columns(2).Visible = True
                DataGridView1.Columns(3).Visible = True
            Case int4, int5, int6, int7, int8, int10, int11
                DataGridView1.Columns(0).Visible = True
            Case int9
                DataGridView1.Columns(0).Visible = True
                DataGridView1.Columns(1).Visible = True
                DataGridView1.Columns(2).Visible = True
                DataGridView1.Columns(3).Visible = True
        End Select
        ' This runs after the Select, so for int7 it overrides the shown state set by the grouped
        ' Case.
        If rIndex = int7 Then
            DataGridView1.Columns(2).Visible = False
            DataGridView1.Columns(3).Visible = False
        End If
    End Sub

    Private Sub LINKB_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LINKB.LinkClicked
    End Sub

    ''' <summary>
    ''' Puts the hint for the selected list index into TL: dark red for a listed index, black for
    ''' the fallback cMsgAdd. It then appends the reminder that clearing a code deletes it. int4
    ''' gets the message for codes starting with 6 and int5 the one for codes starting with 4,
    ''' matching their tba012 ranges.
    ''' </summary>
    Private Sub sub_ListBox1msg()
        Dim s_ps As String = fw("( 清空代碼即可刪除 )")
        Select Case Me.ListBox1.SelectedIndex
            Case int0    '商品分類單位檔
                Me.TL.Text = cMsgNotAdd
                TL.ForeColor = Color.DarkRed
            Case int1
                Me.TL.Text = cMsgNotAdd1
                TL.ForeColor = Color.DarkRed
            Case int4
                Me.TL.Text = cMsgNotAdd6
                TL.ForeColor = Color.DarkRed
            Case int5
                Me.TL.Text = cMsgNotAdd4
                TL.ForeColor = Color.DarkRed
            Case int6
                Me.TL.Text = cMsgNotAdd5
                TL.ForeColor = Color.DarkRed
            Case int7
                Me.TL.Text = cMsgNotAdd7
                TL.ForeColor = Color.DarkRed
            Case int8
                Me.TL.Text = cMsgNotAdd8
                TL.ForeColor = Color.DarkRed
            Case int9
                Me.TL.Text = cMsgNotAdd9
                TL.ForeColor = Color.DarkRed
            Case int10
                Me.TL.Text = cMsgNotAdd10
                TL.ForeColor = Color.DarkRed
            Case int11
                Me.TL.Text = cMsgNotAdd11
                TL.ForeColor = Color.DarkRed
            Case Else
                Me.TL.Text = cMsgAdd
                TL.ForeColor = Color.Black
        End Select
        TL.Text &= s_ps
    End Sub

    ''' <summary>
    ''' Reloads the current table, discarding unsaved edits, in the same way as ListBox1_Click.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowGrid(ListBox1.SelectedIndex)
    End Sub

End Class
