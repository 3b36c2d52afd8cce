Imports ShopeeSDK
Imports ShopeeSDK.ShopeeAPI
Imports ShopeeSDK.ShopeeAPI.Account
Imports ShopeeSDK.System
Imports ShopeeSDK.ShopeeAPI.Push
Imports ShopeeSDK.ShopeeAPI.Order

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmItemGroup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only builds the designer controls. Permission checks, list loading and grid setup all wait
    ''' for the Load handler, so the controls hold no data until the form is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Dispose still runs if disposing the components throws,
        ' so the form's own handle and controls are always released.
        Try
            ' Components are disposed only on an explicit Dispose call. They are left alone when
            ' disposing is False, as on the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtC09 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Combo code box. It is the key that every save, delete and detail lookup uses. It can be
    ''' typed into only while adding, and save upper-cases it.
    ''' </summary>
    Friend WithEvents TxtA01 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Category combo. Save rejects the record when its trimmed SelectedValue is empty.
    ''' </summary>
    Friend WithEvents ComboC04 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtC52 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC53 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shown in place of LinkLabelitemid. subShowData and cmdAdd keep exactly one of the two
    ''' visible.
    ''' </summary>
    Friend WithEvents Labelitemid As System.Windows.Forms.Label
    ''' <summary>
    ''' Cursor over mydt1. subLoadList binds it, and the move buttons, query, save and delete
    ''' reposition it before subShowData reads its current row.
    ''' </summary>
    Friend WithEvents myRS As BindingSource

    ''' <summary>
    ''' Declared without an instance, so it stays Nothing until it is assigned.
    ''' </summary>
    Dim ofd As OpenFileDialog
    ''' <summary>
    ''' Zero means no size has been recorded yet. The first non-minimized Resize stores the size,
    ''' and only the width is compared afterwards.
    ''' </summary>
    Dim PrevResizeX As Long = 0
    Dim PrevResizeY As Long = 0
    '主從檔
    Dim mydt1 As New System.Data.DataTable
    ''' <summary>
    ''' Created empty with the form, so these tables exist before any data is loaded.
    ''' </summary>
    Dim mydt2 As New System.Data.DataTable
    ''' <summary>
    ''' Service detail rows for DataGridView2. Like mydt2, ShowGrid replaces it with a new table on
    ''' every call and rebinds the grid to it.
    ''' </summary>
    Dim mydt3 As New System.Data.DataTable
    ''' <summary>
    ''' 0 is browse, 1 is adding and 2 is editing. It decides insert or update in cmdUpdate and
    ''' whether a spare blank row is added. It also sets which grid cells are writable and whether
    ''' the grid and picture handlers react at all.
    ''' </summary>
    Dim myDataFlag As Short = 0
    Dim mycnStr As String


    ''' <summary>
    ''' Public so a caller can set it before the form is shown. It keeps this default if the caller
    ''' never assigns it.
    ''' </summary>
    Public myFromID As String = "1004"

    ''' <summary>
    ''' Fixed positions for the first grid's columns. If the grid's columns are reordered, these
    ''' must be updated with them, or every lookup by index hits the wrong column.
    ''' </summary>
    Const G1ColDel As Short = 0
    ''' <summary>
    ''' Image column. It is filled by grid_load_pic from each row's C01 only when PubItemImageShow
    ''' is set, and hidden otherwise.
    ''' </summary>
    Const G1ColImage As Short = 1
    Const G1ColC01 As Short = 2
    Const G1ColC01Name As Short = 3
    ''' <summary>
    ''' Quantity. Together with C03 it is the only writable item column, and save requires it to be
    ''' greater than 0 on every non-blank row.
    ''' </summary>
    Const G1ColC02 As Short = 4
    Const G1ColC03 As Short = 5
    ''' <summary>
    ''' Amount. The grid handlers, the import and the item picker each recompute it as C02 × C03.
    ''' </summary>
    Const G1ColC04 As Short = 6
    ''' <summary>
    ''' Master price from TBA011.C09 via the left join. It is copied into C03 when an item is picked
    ''' or imported.
    ''' </summary>
    Const G1ColBC09 As Short = 7


    ''' <summary>
    ''' Same rule as above, for the second grid's columns.
    ''' </summary>
    Const G2ColDel As Short = 0
    Const G2ColC01 As Short = 1
    Const G2ColC01Name As Short = 2
    Const G2ColC02 As Short = 3
    Const G2ColC03 As Short = 4
    Const G2ColC04 As Short = 5
    ''' <summary>
    ''' Master price of the service, which comes from TBA015.C02 rather than C09 as for items.
    ''' </summary>
    Const G2ColBC02 As Short = 6


    ''' <summary>
    ''' Evaluated once per form instance, during construction and before InitializeComponent runs,
    ''' then reused.
    ''' </summary>
    Dim AA03Name As String = fw("存檔中..........") '要快取的變數()
    ''' <summary>
    ''' Starts empty, so code reading it must handle an empty string when no caller has set it.
    ''' </summary>
    Public G_ID As String = ""


    '主檔(組合商品)欄位
    Dim strFilTBA011 As String = "A01,C01,C04,C07,C09,C27,C30,C38,C39,C52,C53,C69"

    ''' <summary>
    ''' Sets the title and icon, then disables buttons the login lacks rights for. Next it fills the
    ''' two combos and loads the combo list. It then positions on G_ID when given, shows that record
    ''' and leaves the form in browse mode.
    ''' </summary>
    Private Sub frmItemGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strSQL As String
        Dim da As New DataTable
        ' The bracketed form name is prefixed only when titletype is set.
        Me.Text = IIf(titletype, "[" & Me.Name & "]", "") & fw("組合商品")
        Me.Icon = MBastIn.AppFromIcon
        SetFontSize(Me)
        AA03.Text = AA03Name
        Labeladdnew.Text = fw("雙擊【商品代碼】選擇組合內的商品")
        '限定(CSelect)在本畫面沒有作用
        CSelect.Visible = False
        Try
            '權限：新增、修改、刪除、查詢
            strSQL = "Select * from TBA003 where A01=@A01 and A03=@A02"
            ' The rights row is keyed by the login ID and myFromID. When the lookup does not
            ' succeed, all four buttons keep their designer state.
            If Fun_GetData(AdoConn1, strSQL, da, False, {Trim(PubLoginID), Trim(myFromID)}) Then
                ' Any value other than "Y" in C05 to C08 disables add, edit, delete or query
                ' respectively.
                If da.Rows(0).Item("C05") <> "Y" Then cmdAdd.Enabled = False
                If da.Rows(0).Item("C06") <> "Y" Then cmdEdit.Enabled = False
                If da.Rows(0).Item("C07") <> "Y" Then cmdDelete.Enabled = False
                If da.Rows(0).Item("C08") <> "Y" Then Cquest.Enabled = False
            End If

            '商品分類
            strSQL = "select A01 as cNo,rtrim(A01)+' '+C01 as cText from TBA013 "
            ' Categories are ordered by C02 and then code, and each text joins the trimmed code
            ' and the name.
            strSQL += " order by C02,A01"
            ComboLists(ComboC04, strSQL, "AddSpace", Nothing, Nothing)
            '單位(多單位才顯示)
            strSQL = "select A01 as cNo,rtrim(A01)+' '+C01 as cText from TBA105 order by A01"
            ComboLists(ComboC07, strSQL, "AddSpace", Nothing, Nothing)
            ' The same PuC101 test in cmdUpdate picks whether C07 is saved from this combo or from
            ' TxtC07.
            If PuC101 = "A" Then
                ComboC07.Visible = True
                lblC07.Visible = True
            Else
                ComboC07.Visible = False
                lblC07.Visible = False
            End If

            '組合商品清單
            Call subLoadList()
            ' When G_ID is not in the list, Find gives -1 and the binding stays on its first row.
            If G_ID.Trim <> "" Then
                Dim i As Integer = myRS.Find("A01", G_ID.Trim)
                If i >= 0 Then myRS.Position = i
            End If
            Call subShowData()
            Call Locks()
            Call SetButtons(True)
            ' Any exception above skips this line, but the flag still holds its initial 0.
            myDataFlag = 0
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        Finally
            ' Runs whether the lookups succeed or throw.
            da.Dispose()
        End Try
        ' Placed after the Try so it runs even when loading fails.
        ImeSet(Me, "TextBox", ImeMode.OnHalf, "TxtA01", ImeMode.Off)
    End Sub

    Private Sub frmItemGroup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Stopping the timer keeps a pending Tick from touching AA03 after the form has closed.
        Timer1.Stop()
        PictureBox1.Image = Nothing
        ' Disposes whichever detail tables ShowGrid created last, since mydt2 and mydt3 are
        ' replaced on each call.
        mydt1.Dispose()
        mydt2.Dispose()
        mydt3.Dispose()
    End Sub

    ''' <summary>
    ''' Ignores minimizing. The first real resize records the size, and later ones call SubAutoFromX
    ''' only when the width has moved more than 10 from that recorded width.
    ''' </summary>
    Private Sub frmItemGroup_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            If PrevResizeX = 0 Then
                PrevResizeX = Me.Size.Width
                PrevResizeY = Me.Size.Height
            Else
                ' PrevResizeX is not updated here, so the comparison is always against the first
                ' recorded width. For example, with 800 recorded, a width of 815 gives a
                ' difference of 15 and calls SubAutoFromX(Me, 800), while 805 does nothing.
                If Math.Abs(PrevResizeX - Me.Size.Width) > 10 Then
                    SubAutoFromX(Me, PrevResizeX)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 讀取組合商品(TBA011 C51='Y')清單到 mydt1，myRS 瀏覽用。
    ''' </summary>
    Private Sub subLoadList()
        Dim strSQL As String
        ' Selects only the strFilTBA011 columns, which subShowData reads by name. It keeps only
        ' combo rows (C51='Y') whose C17 is empty.
        strSQL = "select " & strFilTBA011 & " from TBA011"
        strSQL += " where C51='Y' and C17=''"
        strSQL += " order by A01"
        ' Clearing first keeps a reload from appending the same rows again into the existing
        ' table.
        mydt1.Clear()
        AdoConn1.objCmd.CommandText = strSQL
        AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
        AdoConn1.objAdapt.Fill(mydt1)
        myRS.DataSource = mydt1
        ' Tells bound controls the list changed, so the count and position reflect the reloaded
        ' rows.
        myRS.ResetBindings(False)
    End Sub

    ''' <summary>
    ''' 顯示 myRS 目前的組合商品：欄位、圖片、蝦皮商品連結、明細。
    ''' </summary>
    Private Sub subShowData()
        ' Stays empty when there is no current row. That skips the photo and Shopee lookup, but
        ' ShowGrid still runs with an empty code.
        Dim strA01 As String = ""
        ' Guards both an empty list and a binding with no position.
        If myRS.Count > 0 AndAlso myRS.Position >= 0 Then
            Dim dr As DataRowView = myRS.Current
            strA01 = Trim(dr("A01"))
            TxtA01.Text = strA01
            TxtC01.Text = Trim(dr("C01"))
            ' The stored code is trimmed so it can match the combo's item values.
            ComboC04.SelectedValue = Trim(dr("C04"))
            TxtC07.Text = Trim(dr("C07"))
            ' C07 goes to both the text box and the combo because PuC101 decides which one is
            ' visible and saved.
            ComboC07.SelectedValue = Trim(dr("C07"))
            TxtC09.Text = FormatRound(dr("C09"))
            ' Stored as "Y" or "", matching what save writes for the check box.
            CheckC27.Checked = (Trim(dr("C27")) = "Y")
            TxtC30.Text = Trim(dr("C30"))
            txtC38.Text = Trim(dr("C38"))
            txtC39.Text = Trim(dr("C39"))
            TxtC52.Text = Trim(dr("C52"))
            TxtC53.Text = Trim(dr("C53"))
            TxtHttp.Text = Trim(dr("C69"))
        Else
            TxtA01.Text = ""
            TxtC01.Text = ""
            ComboC04.SelectedValue = ""
            TxtC07.Text = ""
            ComboC07.SelectedValue = ""
            TxtC09.Text = ""
            CheckC27.Checked = False
            TxtC30.Text = ""
            txtC38.Text = ""
            txtC39.Text = ""
            TxtC52.Text = ""
            TxtC53.Text = ""
            TxtHttp.Text = ""
        End If

        '圖片：程式目錄 Image\Item+組合代碼
        Dim FilePath1 As String = Apppath & "\" & "Image\" & "Item" & strA01
        If strA01 <> "" AndAlso My.Computer.FileSystem.FileExists(FilePath1) Then
            txtPhoto.Text = FilePath1
        Else
            txtPhoto.Text = ""
        End If
        Call subShowPhoto()

        '有對應的蝦皮商品時，組合代碼可連到蝦皮賣家中心
        Dim strItemid As String = ""
        If strA01 <> "" Then
            ' Looks in TBA171 for rows marked 'shopee' whose C01 is this combo code, and takes the
            ' returned C02 as the item id.
            strItemid = Fun_GetData(AdoConn1, "select C02 from TBA171 where C13='shopee' and C01=@A01 order by A01", {strA01})
        End If
        ' The trimmed id is kept in Tag for LinkLabelitemid_LinkClicked, and an empty id hides the
        ' link.
        LinkLabelitemid.Tag = strItemid.Trim
        LinkLabelitemid.Visible = (strItemid.Trim <> "")
        Labelitemid.Visible = Not LinkLabelitemid.Visible

        ' The detail grids are always reread from the database, so unsaved grid edits are dropped.
        ' cmdCancel relies on this.
        Call ShowGrid(strA01)
    End Sub

    ''' <summary>
    ''' txtPhoto 的圖檔顯示在 PictureBox1(讀成記憶體，不鎖住檔案)，沒有圖檔時清空。
    ''' </summary>
    Private Sub subShowPhoto()
        Try
            If txtPhoto.Text.Trim <> "" AndAlso My.Computer.FileSystem.FileExists(txtPhoto.Text.Trim) Then
                ' Image.FromStream needs its stream kept open for the life of the image, so st is
                ' not disposed here.
                Dim st As New System.IO.MemoryStream(My.Computer.FileSystem.ReadAllBytes(txtPhoto.Text.Trim))
                PictureBox1.Image = Image.FromStream(st)
            Else
                PictureBox1.Image = Nothing
            End If
        Catch ex As Exception
            ' Any read or decode failure leaves the box empty instead of raising.
            PictureBox1.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 組合明細：商品(TBA011GRIT)到 DataGridView1，服務(TBA011GRSV)到 DataGridView2。
    ''' 欄位順序要與 G1Col*、G2Col* 常數相同(設計工具的按鈕、圖片欄在前)。
    ''' </summary>
    Private Sub ShowGrid(ByVal strA01 As String)
        ' Reads item and service details for one combo code into fresh tables and binds them. It
        ' then styles columns by the G1Col and G2Col indexes and finally applies the edit locks.
        Dim strSQL As String

        ' 'DL' fills the delete-button column. The left join still lists a detail whose item is
        ' gone from TBA011, just with an empty name and price.
        strSQL = "select 'DL' as G1D,a.C01,b.C01 as C01Name,a.C02,a.C03,a.C04,b.C09 as BC09"
        strSQL += " from TBA011GRIT a left join TBA011 b on a.C01=b.A01"
        strSQL += " where a.A01=@A01"
        strSQL += " order by a.C01"
        ' A new table each call means no rows or columns linger from the previously shown combo.
        mydt2 = New System.Data.DataTable
        AdoConn1.objCmd.Parameters.Clear()
        AdoConn1.objCmd.Parameters.AddWithValue("@A01", strA01)
        AdoConn1.objCmd.CommandText = strSQL
        AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
        AdoConn1.objAdapt.Fill(mydt2)

        strSQL = "select 'DL' as G2D,a.C01,b.C01 as C01Name,a.C02,a.C03,a.C04,b.C02 as BC02"
        ' Services join TBA015, and their master price comes from its C02 column.
        strSQL += " from TBA011GRSV a left join TBA015 b on a.C01=b.A01"
        strSQL += " where a.A01=@A01"
        strSQL += " order by a.C01"
        mydt3 = New System.Data.DataTable
        AdoConn1.objCmd.CommandText = strSQL
        AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
        AdoConn1.objAdapt.Fill(mydt3)
        ' Clearing keeps a stale @A01 off later commands that share AdoConn1.objCmd.
        AdoConn1.objCmd.Parameters.Clear()

        '編輯中，最後留一列空白列供選擇新的明細
        If myDataFlag <> 0 Then
            pri_AddBlankRow(mydt2, "G1D")
            pri_AddBlankRow(mydt3, "G2D")
        End If

        DataGridView1.DataSource = mydt2
        With DataGridView1
            .RowHeadersWidth = 25
            .Columns(G1ColDel).Width = 40
            .Columns(G1ColC01).HeaderText = "商品代碼"
            .Columns(G1ColC01Name).HeaderText = "商品名稱"
            .Columns(G1ColC02).HeaderText = "數量"
            .Columns(G1ColC03).HeaderText = "單價"
            .Columns(G1ColC04).HeaderText = "金額"
            .Columns(G1ColBC09).HeaderText = "原價"
            ' The handlers index mydt2.Rows and mydt3.Rows with the grid row index, which only
            ' matches while rows stay in table order. Unsortable columns keep it that way.
            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Select Case i
                    Case G1ColC02, G1ColC03, G1ColC04, G1ColBC09
                        .Columns(i).DefaultCellStyle.Format = PubNumericGrid
                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    Case G1ColC01
                        .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    Case G1ColC01Name
                        .Columns(i).Width = 200
                End Select
            Next
            fw_gridhand(DataGridView1)
            ' The image column and taller rows appear only when PubItemImageShow is set. Row
            ' height comes from PuImageHight.
            If PubItemImageShow Then
                .Columns(G1ColImage).Visible = True
                .Columns(G1ColImage).Width = 60
                .RowTemplate.Height = PuImageHight
                grid_load_pic(DataGridView1, mydt2, G1ColImage, G1ColC01, "C01")
            Else
                .Columns(G1ColImage).Visible = False
            End If
        End With

        DataGridView2.DataSource = mydt3
        With DataGridView2
            .RowHeadersWidth = 25
            .Columns(G2ColDel).Width = 40
            .Columns(G2ColC01).HeaderText = "服務代碼"
            .Columns(G2ColC01Name).HeaderText = "服務名稱"
            .Columns(G2ColC02).HeaderText = "數量"
            .Columns(G2ColC03).HeaderText = "單價"
            .Columns(G2ColC04).HeaderText = "金額"
            .Columns(G2ColBC02).HeaderText = "原價"
            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Select Case i
                    Case G2ColC02, G2ColC03, G2ColC04, G2ColBC02
                        .Columns(i).DefaultCellStyle.Format = PubNumericGrid
                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    Case G2ColC01
                        .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    Case G2ColC01Name
                        .Columns(i).Width = 200
                End Select
            Next
            fw_gridhand(DataGridView2)
        End With
        ' Called last, after the columns exist, because it sets ReadOnly and colour per column.
        Call pri_GridLock()
    End Sub

    ''' <summary>
    ''' 明細最後加一列空白列(代碼空白，存檔時略過)。
    ''' </summary>
    Private Sub pri_AddBlankRow(ByRef dt As System.Data.DataTable, ByVal strDel As String)
        ' Only the delete column, C01 and C01Name are set, and the numeric columns stay DBNull.
        ' The blank C01 makes CellValueChanged, CellContentClick and save skip this row.
        Dim dr As DataRow = dt.NewRow
        ' strDel is "G1D" for items or "G2D" for services. Leaving it blank keeps the 'DL' text
        ' off the spare row.
        dr(strDel) = ""
        dr("C01") = ""
        dr("C01Name") = ""
        dt.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' 明細只有數量、單價可修改，且只在編輯中。
    ''' </summary>
    Private Sub pri_GridLock()
        ' In browse mode the whole grid is read-only. In both modes only quantity and unit price
        ' are writable by column, for example indexes 4 and 5 in DataGridView1 and 3 and 4 in
        ' DataGridView2.
        For Each grid As DataGridView In New DataGridView() {DataGridView1, DataGridView2}
            grid.ReadOnly = (myDataFlag = 0)
            For i As Integer = 0 To grid.ColumnCount - 1
                If grid Is DataGridView1 Then
                    grid.Columns(i).ReadOnly = Not (i = G1ColC02 OrElse i = G1ColC03)
                Else
                    grid.Columns(i).ReadOnly = Not (i = G2ColC02 OrElse i = G2ColC03)
                End If
                ' UnLockColor marks only the writable columns while editing. Color.Empty falls
                ' back to the grid's default colour.
                If myDataFlag <> 0 AndAlso Not grid.Columns(i).ReadOnly Then
                    grid.Columns(i).DefaultCellStyle.BackColor = UnLockColor
                Else
                    grid.Columns(i).DefaultCellStyle.BackColor = Color.Empty
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' 瀏覽：欄位唯讀。
    ''' </summary>
    Private Sub Locks()
        ' TxtC52 and TxtC53 are not in this list, so browsing does not lock them.
        For Each txt As TextBox In New TextBox() {TxtA01, TxtC01, TxtC09, TxtC30, txtC38, txtC39, TxtHttp}
            txt.ReadOnly = True
            txt.BackColor = LockColor
        Next
        ComboC04.Enabled = False
        ComboC07.Enabled = False
        CheckC27.Enabled = False
        ' Hides the double-click hint, which only applies while editing.
        Labeladdnew.Visible = False
        Call pri_GridLock()
    End Sub

    ''' <summary>
    ''' 新增、編輯：欄位可輸入，組合代碼只在新增時可輸入。
    ''' </summary>
    Private Sub UnLocks()
        ' TxtA01 is handled apart below because its lock depends on add versus edit.
        For Each txt As TextBox In New TextBox() {TxtC01, TxtC09, TxtC30, txtC38, txtC39, TxtHttp}
            txt.ReadOnly = False
            txt.BackColor = UnLockColor
        Next
        ' Only a new record may set its code. When editing, the code stays fixed because update
        ' and delete use it in their WHERE clause.
        If myDataFlag = 1 Then
            TxtA01.ReadOnly = False
            TxtA01.BackColor = UnLockColor
        Else
            TxtA01.ReadOnly = True
            TxtA01.BackColor = LockColor
        End If
        ComboC04.Enabled = True
        ComboC07.Enabled = True
        CheckC27.Enabled = True
        Labeladdnew.Visible = True
        Call pri_GridLock()
    End Sub

    ''' <summary>
    ''' bVal True 瀏覽(移動、新增、編輯、刪除、查詢)；False 編輯中(取消、更新、匯入)。
    ''' </summary>
    Private Sub SetButtons(ByVal bVal As Boolean)
        cmdFirst.Enabled = bVal
        cmdPrevious.Enabled = bVal
        cmdNext.Enabled = bVal
        cmdLast.Enabled = bVal

        cmdAdd.Visible = bVal
        cmdEdit.Visible = bVal
        cmdDelete.Visible = bVal
        Cquest.Visible = bVal
        ' The download resets txtPhoto, so hiding it while editing keeps it from replacing a photo
        ' picked for the pending save.
        ToolImage.Visible = bVal
        cmdCancel.Visible = Not bVal
        cmdUpdate.Visible = Not bVal
        cmdInput.Visible = Not bVal
        ' Close is hidden while editing, so the buttons only offer Cancel or Update to leave edit
        ' mode.
        cmdClose.Visible = bVal
    End Sub

    Private Sub cmdFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFirst.Click
        ' BindingSource stops at either end, and subShowData rereads the detail grids from the
        ' database on every move.
        myRS.MoveFirst()
        Call subShowData()
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        myRS.MovePrevious()
        Call subShowData()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        myRS.MoveNext()
        Call subShowData()
    End Sub

    Private Sub cmdLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        myRS.MoveLast()
        Call subShowData()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            ' The flag is set before ShowGrid and UnLocks so that the spare blank rows are added
            ' and TxtA01 is unlocked.
            myDataFlag = 1
            TxtA01.Text = ""
            TxtC01.Text = ""
            ComboC04.SelectedValue = ""
            TxtC07.Text = ""
            ComboC07.SelectedValue = ""
            ' A new record starts its price at 0 rather than blank.
            TxtC09.Text = "0"
            CheckC27.Checked = False
            TxtC30.Text = ""
            txtC38.Text = ""
            txtC39.Text = ""
            TxtC52.Text = ""
            TxtC53.Text = ""
            TxtHttp.Text = ""
            txtPhoto.Text = ""
            PictureBox1.Image = Nothing
            LinkLabelitemid.Visible = False
            Labelitemid.Visible = True
            ' Loads details for an empty code and then adds the spare blank row for picking items.
            Call ShowGrid("")
            Call UnLocks()
            Call SetButtons(False)
            TxtA01.Focus()
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
            ' On failure the flag returns to browse so later handlers treat the form as not
            ' editing.
            myDataFlag = 0
        End Try
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        ' Nothing is editable when the list is empty or no code is shown.
        If myRS.Count = 0 OrElse TxtA01.Text.Trim = "" Then
            MsgBox_fw("沒有組合商品可編輯。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Try
            myDataFlag = 2
            ' Rereads the details with flag 2 so the spare blank rows appear at the end of each
            ' grid.
            Call ShowGrid(TxtA01.Text.Trim)
            Call UnLocks()
            Call SetButtons(False)
            TxtC01.Focus()
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
            myDataFlag = 0
        End Try
    End Sub

    ''' <summary>
    ''' 放棄編輯，重新顯示資料庫內目前的組合商品。
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' The flag is reset before subShowData so ShowGrid adds no spare rows and the locks
            ' show browse mode.
            myDataFlag = 0
            ' Drops any half-typed cell before the grids are rebuilt from the database. The header
            ' fields come back from the current myRS row.
            DataGridView1.CancelEdit()
            DataGridView2.CancelEdit()
            Call subShowData()
            Call Locks()
            Call SetButtons(True)
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the header and details and collects every message into one box. In one transaction
    ''' it then inserts or updates the TBA011 row and replaces both detail tables. After that it
    ''' stores the photo, reloads the list and returns to browse on the saved code.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim strSQL As String
        Dim errMsg As String = ""
        ' Upper-cased, so " g01 " is saved as "G01". The import upper-cases codes the same way.
        Dim strA01 As String = TxtA01.Text.Trim.ToUpper
        Dim strC07 As String

        ' EndEdit pushes a pending cell value into mydt2 or mydt3 before validation reads those
        ' tables.
        DataGridView1.EndEdit()
        DataGridView2.EndEdit()

        '檢查
        errMsg = ChackFun.ChackData(strA01, "組合代碼", PuC730, True)
        errMsg += ChackFun.ChackData(TxtC01.Text.Trim, "組合名稱", 200, True)
        If Trim(ComboC04.SelectedValue) = "" Then
            errMsg += "商品分類必須選擇。" & strNewLine
        End If
        errMsg += ChackFun.ChackNumeric(TxtC09.Text.Trim, "售價", 12, False)
        errMsg += ChackFun.ChackData(TxtC30.Text.Trim, "條碼", 50, False)
        errMsg += ChackFun.ChackData(txtC38.Text.Trim, "備註一", 100, False)
        errMsg += ChackFun.ChackData(txtC39.Text.Trim, "備註二", 100, False)
        errMsg += ChackFun.ChackData(TxtHttp.Text.Trim, "庫存圖網址", 500, False)
        Dim intCount As Integer = 0
        ' Counts the non-blank lines across both tables. For example, item A with quantity 2, the
        ' spare row and service S with quantity 0 give a count of 2 and an error for S.
        For Each dt As System.Data.DataTable In New System.Data.DataTable() {mydt2, mydt3}
            For Each dr As DataRow In dt.Rows
                If Trim(dr("C01")) = "" Then Continue For
                intCount += 1
                If DEC_X(dr("C02")) <= 0 Then
                    errMsg += "「" & Trim(dr("C01")) & "」 數量必須大於 0。" & strNewLine
                End If
            Next
        Next
        ' A combo must contain at least one item or service.
        If intCount = 0 Then
            errMsg += "組合明細至少要有一項商品或服務。" & strNewLine
        End If
        If errMsg.Trim <> "" Then
            MsgBox_fw(errMsg, MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        ' Takes the unit from whichever control PuC101 made visible in Load.
        If PuC101 = "A" Then
            strC07 = Trim(ComboC07.SelectedValue)
        Else
            strC07 = TxtC07.Text.Trim
        End If
        '存檔的參數：@A01 組合代碼，@A02~@A17 依序為 C01,C04,C07,C09,C22/C23,C24,C27,C30,C38,C39,C41,C52,C53,C61/C62,C63/C64,C69
        Dim objPar() As Object = {strA01, TxtC01.Text.Trim, Trim(ComboC04.SelectedValue), strC07, DEC_X(FormatRound(TxtC09.Text.Trim, False)),
                                  Cdays, strUserName, IIf(CheckC27.Checked, "Y", ""), TxtC30.Text.Trim, txtC38.Text.Trim, txtC39.Text.Trim,
                                  ctime3(), TxtC52.Text.Trim, TxtC53.Text.Trim, dayHms(), Trim(PubLoginID), TxtHttp.Text.Trim}

        ' Refresh paints the status text before the database work blocks the UI thread.
        AA03.Text = AA03Name
        AA03.Visible = True
        AA03.Refresh()
        ' The transaction is set on the shared command, so each statement run through AdoConn1
        ' below commits or rolls back together.
        AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction
        Try
            If myDataFlag = 1 Then
                '代碼不可重複(一般商品、組合商品共用 TBA011)
                strSQL = " select A01 from TBA011 "
                strSQL += " where A01=@A01"
                ' Only @A01 in objPar is used by this query. Raising an error jumps to the Catch,
                ' which rolls back and shows the duplicate message.
                If Fun_GetData(AdoConn1, strSQL, objPar).Trim <> "" Then
                    Err.Description = "組合代碼 " & strA01 & " 已存在，請重新輸入。"
                    Err.Raise(1)
                End If

                Dim strFil31 As String = "A01,C01,C03,C04,C05"
                strFil31 += ",C06,C07,C09,C10"
                strFil31 += ",C17"
                strFil31 += ",C22,C23"
                strFil31 += ",C24,C25,C27,C28,C29,C30,C31,C32,C33"
                strFil31 += ",C34,C35,C36,C37,C38,C39,C40,C41,C42"
                strFil31 += ",C43,C44,C45,C46,C47,C48,C49,C50,C51,C52,C53,C54,C55,C56,C57"
                strFil31 += ",C58,C59,C60,C61,C62,C63,C64,C65,C66,C67,C68,C69"

                ' Every listed column gets a value. The columns this form does not edit get fixed
                ' values, and C51 becomes 'Y'. @A06, @A15 and @A16 each fill two columns, so both
                ' columns of each pair start equal, and the update below changes only C62 and C64.
                strSQL = " insert into TBA011 (" & strFil31 & ") values ("
                strSQL += "@A01,"            'A01
                strSQL += "@A02,"          'C01
                strSQL += "'',"          'C03
                strSQL += "@A03,"         'C04
                strSQL += "0,"            'C05
                strSQL += "0,"            'C06
                strSQL += "@A04,"          'C07
                strSQL += "@A05,"          'C09
                strSQL += "0,"            'C10
                strSQL += "'',"           'C17
                strSQL += "@A06,"         'C22
                strSQL += "@A06,"         'C23
                strSQL += "@A07,"          'C24
                strSQL += "'',"          'C25
                strSQL += "@A08,"          'C27
                strSQL += "'Y',"            'C28
                strSQL += "'Y',"            'C29
                strSQL += "@A09,"          'C30
                strSQL += "'',"          'C31
                strSQL += "0,"      'C32
                strSQL += "0,"      'C33
                strSQL += "0,"      'C34
                strSQL += "'2000/01/01',"       'C35
                strSQL += "0,"    'C36
                strSQL += "0,"    'C37
                strSQL += "@A10,"       'C38
                strSQL += "@A11,"          'C39
                strSQL += "'',"          'C40
                strSQL += "@A12,"    'C41
                strSQL += "'',"          'C42
                strSQL += "'',"          'C43
                strSQL += "'',"          'C44
                strSQL += "0,"          'C45
                strSQL += "0,"          'C46
                strSQL += "0,"          'C47
                strSQL += "'Y',"         'C48
                strSQL += "0,"          'C49
                strSQL += "0,"          'C50
                strSQL += "'Y',"         'C51 組合品
                strSQL += "@A13,"         'C52
                strSQL += "@A14,"         'C53
                strSQL += "'N',"         'C54
                strSQL += "'N',"         'C55
                strSQL += "'N',"         'C56
                strSQL += "'N',"         'C57
                strSQL += "'',"          'C58
                strSQL += "'N',"         'C59
                strSQL += "'N',"         'C60
                strSQL += "@A15,"      'C61
                strSQL += "@A15,"      'C62
                strSQL += "@A16,"  'C63
                strSQL += "@A16,"  'C64
                strSQL += "'',"          'C65
                strSQL += "'',"          'C66
                strSQL += "'',"          'C67
                strSQL += "'',"          'C68
                strSQL += "@A17)"        'C69
                Exec_SqlMSAC(AdoConn1, strSQL, objPar)
            Else
                ' The code is never changed, and C51='Y' in the WHERE keeps an ordinary item with
                ' the same code untouched.
                strSQL = " update TBA011 set "
                strSQL += "C01=@A02"
                strSQL += ",C04=@A03"
                strSQL += ",C07=@A04"
                strSQL += ",C09=@A05"
                strSQL += ",C27=@A08"
                strSQL += ",C30=@A09"
                strSQL += ",C38=@A10"
                strSQL += ",C39=@A11"
                strSQL += ",C52=@A13"
                strSQL += ",C53=@A14"
                strSQL += ",C69=@A17"
                strSQL += ",C62=@A15"
                strSQL += ",C64=@A16"
                strSQL += " where A01=@A01 and C51='Y'"
                Exec_SqlMSAC(AdoConn1, strSQL, objPar)
            End If

            '組合明細：先刪除再依畫面新增
            Dim sb As New System.Text.StringBuilder
            ' Details are replaced wholesale. Inside the transaction, a failure during the inserts
            ' restores the old lines.
            sb.AppendLine(" Delete From TBA011GRIT where A01=@A01")
            sb.AppendLine(" Delete From TBA011GRSV where A01=@A01")
            Exec_SqlMSAC(AdoConn1, sb, objPar)
            For Each dr As DataRow In mydt2.Rows
                If Trim(dr("C01")) = "" Then Continue For
                ' Each line gets its own parameter array in the order code, item, quantity, unit
                ' price and amount. Blank spare rows were skipped just above.
                Exec_SqlMSAC(AdoConn1, " insert into TBA011GRIT (A01,C01,C02,C03,C04) values (@A01,@A02,@A03,@A04,@A05)",
                             New Object() {strA01, Trim(dr("C01")), DEC_X(dr("C02")), DEC_X(dr("C03")), DEC_X(dr("C04"))})
            Next
            For Each dr As DataRow In mydt3.Rows
                If Trim(dr("C01")) = "" Then Continue For
                Exec_SqlMSAC(AdoConn1, " insert into TBA011GRSV (A01,C01,C02,C03,C04) values (@A01,@A02,@A03,@A04,@A05)",
                             New Object() {strA01, Trim(dr("C01")), DEC_X(dr("C02")), DEC_X(dr("C03")), DEC_X(dr("C04"))})
            Next

            ' Commits only after the header and all detail lines succeed.
            AdoConn1.objCmd.Transaction.Commit()
        Catch ex As Exception
            ' After rollback the form stays in edit mode with the user's input, so it can be
            ' corrected and saved again.
            AdoConn1.objCmd.Transaction.Rollback()
            AA03.Visible = False
            Err.Description = Err.Description
            ShowMsg(Me, ex, Err, "", True)
            Exit Sub
        End Try

        '圖片
        Try
            ' picup_sql builds its file name from TxtA01, so the upper-cased code goes there
            ' first. The photo step runs after commit, and its failure does not undo the saved
            ' data.
            TxtA01.Text = strA01
            Call picup_sql()
        Catch ex As Exception
            ShowMsg(Me, ex, Err, fw("圖片存檔失敗"), True)
        End Try

        ' The flag returns to browse before the reload, so ShowGrid adds no spare rows. The list
        ' is reread and repositioned on the saved code.
        myDataFlag = 0
        Call subLoadList()
        Dim i As Integer = myRS.Find("A01", strA01)
        If i >= 0 Then myRS.Position = i
        Call subShowData()
        Call Locks()
        Call SetButtons(True)
        AA03.Text = fw("存檔完成")
        ' Tick hides the "saved" text after the timer's interval.
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' 組合商品圖片：txtPhoto 的檔案壓縮後存成 Apppath\Image\Item+組合代碼，並上傳 ImageTable；
    ''' txtPhoto 空白時刪除圖檔；與原圖相同時不處理。
    ''' </summary>
    Private Sub picup_sql()
        ' Target file, for example Apppath\Image\ItemG01, shared with subShowData and ToolImage.
        Dim FilePath1 As String = Apppath & "\" & "Image\" & "Item" & TxtA01.Text.Trim
        Dim FilePath As String
        FilePath = txtPhoto.Text.Trim
        '----啟用圖--
        If txtPhoto.Text.Trim <> "" Then
            If My.Computer.FileSystem.FileExists(txtPhoto.Text.Trim) Then
                '讀取照片
                If fun_ImgCh(FilePath, FilePath1) = True Then
                    Exit Sub
                End If
                ' The compressed copy goes to a Temp file beside the target. If compressing fails,
                ' the old image stays in place.
                If fun_ImageZip(FilePath, FilePath1 & "Temp", True) = False Then
                    Exit Sub
                End If
                ' Only the "MSSQL" type uploads the file. The "File" type keeps the image on disk
                ' only.
                Select Case PubDBType
                    Case "MSSQL"
                        Call fun_fileUp("A", "Item" & TxtA01.Text.Trim, FilePath1 & "Temp", FilePath1)
                    Case "File"
                End Select

                ' Overwrites the target with the compressed copy, then removes the temporary file.
                My.Computer.FileSystem.CopyFile(FilePath1 & "Temp", FilePath1, True)

                '刪除圖檔
                My.Computer.FileSystem.DeleteFile(FilePath1 & "Temp")
            End If
        Else
            ' An empty photo path removes only the local image file.
            If My.Computer.FileSystem.FileExists(FilePath1) Then
                '刪除圖檔
                My.Computer.FileSystem.DeleteFile(FilePath1)
            End If
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim strA01 As String = TxtA01.Text.Trim
        If myRS.Count = 0 OrElse strA01 = "" Then
            MsgBox_fw("沒有組合商品可刪除。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        If MsgBox_fw("是否確定刪除組合商品 " & strA01 & " " & TxtC01.Text.Trim & " ?", MsgBoxStyle.YesNo, "") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Remembered so that, after the reload, the view lands near the deleted row.
        Dim intPos As Integer = myRS.Position
        AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction
        Try
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine(" Delete From TBA011GRIT where A01=@A01")
            sb.AppendLine(" Delete From TBA011GRSV where A01=@A01")
            sb.AppendLine(" Delete From TBA011 where A01=@A01 and C51='Y'")
            ' Removes the details and the combo header in one batch. The header delete is limited
            ' to C51='Y'.
            Exec_SqlMSAC(AdoConn1, sb, {strA01})
            AdoConn1.objCmd.Transaction.Commit()
        Catch ex As Exception
            AdoConn1.objCmd.Transaction.Rollback()
            ShowMsg(Me, ex, Err)
            Exit Sub
        End Try

        Call subLoadList()
        If myRS.Count > 0 Then
            ' If the deleted record was at position 5 of 6, five rows remain and the position
            ' becomes Min(5, 4) = 4, the new last row.
            myRS.Position = Math.Min(intPos, myRS.Count - 1)
        End If
        Call subShowData()
    End Sub

    ''' <summary>
    ''' 查詢：以商品查詢(組合品模式)選擇組合商品後顯示。
    ''' </summary>
    Private Sub Cquest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cquest.Click
        Try
            ' Buffers for the query form's outputs. sAry(1) is read as the chosen code.
            Dim sAry(6) As String
            Dim sAry2(4) As String
            Dim dt As New System.Data.DataTable
            Dim strDtWhere As String = ""
            Dim strDtOrder As String = ""
            Dim bl3 As Boolean = False
            Dim p As New frmItemQuest
            If p.gHelp(sAry, sAry2, dt, strDtWhere, strDtOrder, True, "", False, bl3) Then
                ' A code that is not in the combo list leaves the current record shown.
                Dim i As Integer = myRS.Find("A01", Trim(sAry(1)))
                If i >= 0 Then
                    myRS.Position = i
                    Call subShowData()
                End If
            End If
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' 匯入：Excel 第一個工作表(第一列為標題，A 欄商品代碼，B 欄數量)的商品加入組合明細，已在明細的商品加數量。
    ''' </summary>
    Private Sub cmdInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInput.Click
        ' Rows can only go into the editable tables that add or edit mode prepares, including the
        ' spare row this loop fills.
        If myDataFlag = 0 Then
            MsgBox_fw("請先按【新增】或【編輯】，再匯入組合明細。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ofd = New OpenFileDialog
        ofd.Filter = "excel files (*.xlsx,*.xls)|*.xlsx;*.xls"
        ofd.FilterIndex = 1
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Dim sbErr As New System.Text.StringBuilder
        Try
            Dim wb As NPOI.SS.UserModel.IWorkbook
            ' The file is closed as soon as the workbook has been built.
            Using fs As New System.IO.FileStream(ofd.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                wb = NPOI.SS.UserModel.WorkbookFactory.Create(fs)
            End Using
            Dim sh As NPOI.SS.UserModel.ISheet = wb.GetSheetAt(0)
            ' Row 0 is the header. LastRowNum is zero-based, so rows 1 through LastRowNum
            ' inclusive are read, and missing rows are skipped.
            For r As Integer = 1 To sh.LastRowNum
                Dim row As NPOI.SS.UserModel.IRow = sh.GetRow(r)
                If row Is Nothing Then Continue For
                ' Upper-cased to match codes saved by cmdUpdate and the duplicate check below.
                Dim strC01 As String = Trim(row.GetCell(0)).ToUpper
                If strC01 = "" Then Continue For
                Dim decC02 As Decimal = DEC_X(Trim(row.GetCell(1)))
                ' A quantity that comes out as 0 is taken as 1.
                If decC02 = 0 Then decC02 = 1

                Dim dtItem As New System.Data.DataTable
                ' Only ordinary items (C51 empty and C17 empty) can be imported. Any other code is
                ' collected for the message and skipped.
                If Not Fun_GetData(AdoConn1, "select A01,C01,C09 from TBA011 where C51='' and C17='' and A01=@A01", dtItem, False, {strC01}) Then
                    sbErr.AppendLine(strC01)
                    Continue For
                End If

                Dim drX As DataRow = Nothing
                ' Looks for the code already in the grid. Its quantity is then added, so an
                ' existing 2 plus a sheet value of 3 gives 5.
                For Each dr As DataRow In mydt2.Rows
                    If Trim(dr("C01")) = strC01 Then drX = dr
                Next
                If drX IsNot Nothing Then
                    drX("C02") = DEC_X(drX("C02")) + decC02
                Else
                    '最後的空白列填入，再加一列空白列
                    drX = mydt2.Rows(mydt2.Rows.Count - 1)
                    drX("G1D") = "DL"
                    drX("C01") = strC01
                    drX("C01Name") = Trim(dtItem.Rows(0)("C01"))
                    drX("BC09") = DEC_X(dtItem.Rows(0)("C09"))
                    drX("C02") = decC02
                    drX("C03") = drX("BC09")
                    pri_AddBlankRow(mydt2, "G1D")
                End If
                ' Recomputed in both cases, for example 5 × 120 = 600.
                drX("C04") = DEC_X(drX("C02")) * DEC_X(drX("C03"))
            Next
        Catch ex As Exception
            ' An exception stops the import, but lines already merged stay in mydt2.
            ShowMsg(Me, ex, Err)
        End Try
        If sbErr.Length > 0 Then
            MsgBox_fw("以下商品代碼不存在或為組合商品，未匯入：" & strNewLine & sbErr.ToString, MsgBoxStyle.OkOnly, "")
        End If
    End Sub

    ''' <summary>
    ''' 同步：從資料庫(ImageTable)下載組合商品圖片到本機後顯示。
    ''' </summary>
    Private Sub ToolImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolImage.Click
        ' Needs a code, because the download names the file after it.
        If TxtA01.Text.Trim = "" Then Exit Sub
        Try
            ' Downloads into the same Image\Item path that subShowData checks, then shows it.
            ' Nothing is written to the database here.
            If fun_fileDown("A", "Item" & TxtA01.Text.Trim) Then
                txtPhoto.Text = Apppath & "\" & "Image\" & "Item" & TxtA01.Text.Trim
                Call subShowPhoto()
            End If
        Catch ex As Exception
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Fun_App.get_teach("frmItemGroup")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 存檔完成的訊息顯示一段時間後隱藏。
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' One-shot: the timer stops itself and restores the saving text for the next save.
        Timer1.Stop()
        AA03.Visible = False
        AA03.Text = AA03Name
    End Sub

    ''' <summary>
    ''' 編輯中點圖片：選擇圖檔(存檔時才寫入)。
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Only while adding or editing. The chosen path is just remembered, and picup_sql copies
        ' the file on save.
        If myDataFlag = 0 Then Exit Sub
        ofd = New OpenFileDialog
        ofd.Filter = "*.jpg;*.png;*.bmp;*.gif|*.jpg;*.png;*.bmp;*.gif"
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtPhoto.Text = ofd.FileName
            Call subShowPhoto()
        End If
    End Sub

    ''' <summary>
    ''' 瀏覽時點2下圖片：原尺寸看圖。
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        ' Only while browsing, since a single click in edit mode opens the file picker instead.
        If myDataFlag <> 0 Then Exit Sub
        If txtPhoto.Text.Trim <> "" Then
            Call New frmLoadImage().gHelp(txtPhoto.Text.Trim)
        End If
    End Sub

    Private Sub LinkHttpCopy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkHttpCopy.LinkClicked
        ' Clipboard.SetText throws on an empty string, so a blank address is skipped.
        If TxtHttp.Text.Trim = "" Then Exit Sub
        Try
            Clipboard.SetText(TxtHttp.Text.Trim)
            MsgBox_fw("已複製庫存圖網址。", MsgBoxStyle.OkOnly, "")
        Catch ex As Exception
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    Private Sub LinkHttpSelect_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkHttpSelect.LinkClicked
        ' Passes the stored address as it is.
        GetWeb(TxtHttp.Text.Trim, True)
    End Sub

    Private Sub LinkhttpHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkhttpHelp.LinkClicked
        ' Help text for the stock image address box.
        MsgBox_fw("庫存圖網址：組合商品圖片放在網路上的網址" & strNewLine2 &
                  "按【編輯】後輸入網址，按【更新】存檔" & strNewLine2 &
                  "【複製】複製網址，【查看】用瀏覽器開啟網址", MsgBoxStyle.OkOnly, "")
    End Sub

    ''' <summary>
    ''' 據點：各據點(倉庫)依組合明細商品的庫存，可組成的組合數量。
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Loads warehouses whose C08 is not 'Y', this combo's item lines with their per-combo
        ' quantity, and the TBB005 stock rows for those items. Service lines do not count.
        Dim strA01 As String = TxtA01.Text.Trim
        If strA01 = "" Then Exit Sub
        Try
            Dim strSQL As String
            Dim dtWH As New System.Data.DataTable
            Dim dtGR As New System.Data.DataTable
            Dim dtStock As New System.Data.DataTable
            Fun_GetData(AdoConn1, "select A01,C01 from TBA106 where C08<>'Y' order by C12,A01", dtWH, False)
            Fun_GetData(AdoConn1, "select C01,C02 from TBA011GRIT where A01=@A01", dtGR, False, {strA01})
            strSQL = "select a.A01,a.A03,a.C01 from TBB005 a inner join TBA011GRIT b on a.A01=b.C01"
            strSQL += " where b.A01=@A01"
            Fun_GetData(AdoConn1, strSQL, dtStock, False, {strA01})

            Dim sb As New System.Text.StringBuilder
            For Each drWH As DataRow In dtWH.Rows
                Dim decQty As Decimal = 0
                For k As Integer = 0 To dtGR.Rows.Count - 1
                    Dim decStock As Decimal = 0
                    ' The filter matches one item in one warehouse and sums every matching stock
                    ' row's C01.
                    For Each drS As DataRow In dtStock.Select("A01=" & SqlInsert(dtGR.Rows(k)("C01"), False) & " and A03=" & SqlInsert(drWH("A01"), False))
                        decStock += DEC_X(drS("C01"))
                    Next
                    '可組成數量取各商品(庫存/每組數量)的最小值
                    Dim decOne As Decimal = 0
                    ' Floor of stock divided by the per-combo quantity. For example, 7 in stock at
                    ' 2 each gives 3, and a line with quantity 0 or less gives 0.
                    If DEC_X(dtGR.Rows(k)("C02")) > 0 Then decOne = Math.Floor(decStock / DEC_X(dtGR.Rows(k)("C02")))
                    ' k = 0 seeds the minimum. With lines X → 3 and Y → 2 the warehouse shows 2,
                    ' and with no item lines it shows 0.
                    If k = 0 OrElse decOne < decQty Then decQty = decOne
                Next
                ' Negative stock would floor to a negative count, so the result is clamped to 0.
                If decQty < 0 Then decQty = 0
                sb.AppendLine(Trim(drWH("A01")) & " " & Trim(drWH("C01")) & "：" & FormatRound(decQty, True))
            Next
            MsgBox_fw(strA01 & " " & TxtC01.Text.Trim & " 各據點可組成數量" & strNewLine2 & sb.ToString, MsgBoxStyle.OkOnly, "")
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' 組合代碼連結：開啟對應的蝦皮商品(賣家中心)。
    ''' </summary>
    Private Sub LinkLabelitemid_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelitemid.LinkClicked
        ' Builds the seller product page address from the id kept in Tag, and does nothing when no
        ' id was found.
        If Trim(LinkLabelitemid.Tag) = "" Then Exit Sub
        GetWeb("https://seller.shopee.tw/portal/product/" & Trim(LinkLabelitemid.Tag) & "/", True)
    End Sub

#Region "組合明細表格"

    ''' <summary>
    ''' 刪除鈕：編輯中移除該列明細(空白列不處理)。
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' The bounds check keeps the grid index inside mydt2, and nothing happens while browsing.
        If myDataFlag = 0 OrElse e.RowIndex < 0 OrElse e.RowIndex >= mydt2.Rows.Count Then Exit Sub
        If e.ColumnIndex = G1ColDel Then
            ' The blank spare row cannot be removed, so there is always a row for double-click and
            ' import. RemoveAt takes the line out of the table, and save's delete-and-insert then
            ' leaves it out.
            If Trim(mydt2.Rows(e.RowIndex)("C01")) = "" Then Exit Sub
            mydt2.Rows.RemoveAt(e.RowIndex)
        End If
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
        If myDataFlag = 0 OrElse e.RowIndex < 0 OrElse e.RowIndex >= mydt3.Rows.Count Then Exit Sub
        If e.ColumnIndex = G2ColDel Then
            If Trim(mydt3.Rows(e.RowIndex)("C01")) = "" Then Exit Sub
            mydt3.Rows.RemoveAt(e.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' 編輯中點2下商品代碼/名稱：以商品查詢選擇一般商品(組合品不可再組合)。
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only the code and name columns open the picker, and only while editing.
        If myDataFlag = 0 OrElse e.RowIndex < 0 OrElse e.RowIndex >= mydt2.Rows.Count Then Exit Sub
        Select Case e.ColumnIndex
            Case G1ColC01, G1ColC01Name
                Try
                    Dim sAry(6) As String
                    Dim sAry2(4) As String
                    Dim dt As New System.Data.DataTable
                    Dim strDtWhere As String = ""
                    Dim strDtOrder As String = ""
                    Dim bl3 As Boolean = False
                    Dim p As New frmItemQuest
                    If p.gHelp(sAry, sAry2, dt, strDtWhere, strDtOrder, False, "", False, bl3) Then
                        Dim strC01 As String = Trim(sAry(1))
                        If strC01 = "" Then Exit Sub
                        For i As Integer = 0 To mydt2.Rows.Count - 1
                            ' Rejects a code already on another line. Picking the same item again
                            ' for this row is allowed.
                            If i <> e.RowIndex AndAlso Trim(mydt2.Rows(i)("C01")) = strC01 Then
                                MsgBox_fw("商品 " & strC01 & " 已在組合明細中。", MsgBoxStyle.OkOnly, "")
                                Exit Sub
                            End If
                        Next
                        Dim dr As DataRow = mydt2.Rows(e.RowIndex)
                        ' Records whether the row was the spare one before it is filled, so a new
                        ' spare row can be appended.
                        Dim le空白列 As Boolean = (Trim(dr("C01")) = "")
                        dr("G1D") = "DL"
                        dr("C01") = strC01
                        dr("C01Name") = Trim(sAry(2))
                        dr("BC09") = DEC_X(Fun_GetData(AdoConn1, "select C09 from TBA011 where A01=@A01", {strC01}))
                        ' A row that already had a quantity keeps it. Replacing an item on a row
                        ' with quantity 3 gives an amount of 3 × the new item's master price.
                        If DEC_X(dr("C02")) = 0 Then dr("C02") = 1
                        dr("C03") = dr("BC09")
                        dr("C04") = DEC_X(dr("C02")) * DEC_X(dr("C03"))
                        If le空白列 Then pri_AddBlankRow(mydt2, "G1D")
                        If PubItemImageShow Then
                            ' The image column is reloaded because a code changed.
                            grid_load_pic(DataGridView1, mydt2, G1ColImage, G1ColC01, "C01")
                        End If
                    End If
                Catch ex As Exception
                    ShowMsg(Me, ex, Err)
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' 編輯中點2下服務代碼/名稱：選擇服務項目(TBA015)。
    ''' </summary>
    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        If myDataFlag = 0 OrElse e.RowIndex < 0 OrElse e.RowIndex >= mydt3.Rows.Count Then Exit Sub
        Select Case e.ColumnIndex
            Case G2ColC01, G2ColC01Name
                Try
                    ' An empty result means nothing was chosen. Otherwise the text is split on
                    ' "|_|" into the code at index 0 and the name at index 1.
                    Dim strGet As String = ShowHelp.GetHelp("6", "COL2")
                    If strGet.Trim = "" Then Exit Sub
                    Dim sAry() As String = Split(strGet, "|_|")
                    Dim strC01 As String = Trim(sAry(0))
                    For i As Integer = 0 To mydt3.Rows.Count - 1
                        If i <> e.RowIndex AndAlso Trim(mydt3.Rows(i)("C01")) = strC01 Then
                            MsgBox_fw("服務 " & strC01 & " 已在組合明細中。", MsgBoxStyle.OkOnly, "")
                            Exit Sub
                        End If
                    Next
                    Dim dr As DataRow = mydt3.Rows(e.RowIndex)
                    Dim le空白列 As Boolean = (Trim(dr("C01")) = "")
                    dr("G2D") = "DL"
                    dr("C01") = strC01
                    dr("C01Name") = Trim(sAry(1))
                    ' A service's master price is TBA015.C02, and it becomes the unit price below.
                    dr("BC02") = DEC_X(Fun_GetData(AdoConn1, "select C02 from TBA015 where A01=@A01", {strC01}))
                    If DEC_X(dr("C02")) = 0 Then dr("C02") = 1
                    dr("C03") = dr("BC02")
                    dr("C04") = DEC_X(dr("C02")) * DEC_X(dr("C03"))
                    If le空白列 Then pri_AddBlankRow(mydt3, "G2D")
                Catch ex As Exception
                    ShowMsg(Me, ex, Err)
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' 表格的選取色與底色相同，目前列改用選取色標示；可修改的欄直接進入編輯。
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If e.RowIndex < 0 Then Exit Sub
        DataGridView1.Rows(e.RowIndex).DefaultCellStyle.SelectionBackColor = SelectColor
        If myDataFlag <> 0 AndAlso Not DataGridView1.Columns(e.ColumnIndex).ReadOnly Then
            ' BeginEdit(True) selects the cell text, so typing replaces the old value.
            DataGridView1.BeginEdit(True)
        End If
    End Sub

    Private Sub DataGridView2_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellEnter
        If e.RowIndex < 0 Then Exit Sub
        DataGridView2.Rows(e.RowIndex).DefaultCellStyle.SelectionBackColor = SelectColor
        If myDataFlag <> 0 AndAlso Not DataGridView2.Columns(e.ColumnIndex).ReadOnly Then
            DataGridView2.BeginEdit(True)
        End If
    End Sub

    Private Sub DataGridView1_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellLeave
        ' Guards against an index past the last grid row.
        If e.RowIndex < 0 OrElse e.RowIndex >= DataGridView1.RowCount Then Exit Sub
        DataGridView1.Rows(e.RowIndex).DefaultCellStyle.SelectionBackColor = Color.Empty
    End Sub

    Private Sub DataGridView2_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellLeave
        If e.RowIndex < 0 OrElse e.RowIndex >= DataGridView2.RowCount Then Exit Sub
        DataGridView2.Rows(e.RowIndex).DefaultCellStyle.SelectionBackColor = Color.Empty
    End Sub

    ''' <summary>
    ''' 數量、單價必須是數字；不是數字時標示在列上，並留在該格。
    ''' </summary>
    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        If myDataFlag = 0 OrElse e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case G1ColC02, G1ColC03
                ' The column header text names the field in the message. e.Cancel keeps focus in
                ' the cell until the value passes.
                Dim strMsg As String = ChackFun.ChackNumeric(Trim(e.FormattedValue), DataGridView1.Columns(e.ColumnIndex).HeaderText, 12, False)
                If strMsg <> "" Then
                    DataGridView1.Rows(e.RowIndex).ErrorText = strMsg
                    e.Cancel = True
                End If
        End Select
    End Sub

    Private Sub DataGridView2_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView2.CellValidating
        ' Same check for the service quantity and unit price.
        If myDataFlag = 0 OrElse e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case G2ColC02, G2ColC03
                Dim strMsg As String = ChackFun.ChackNumeric(Trim(e.FormattedValue), DataGridView2.Columns(e.ColumnIndex).HeaderText, 12, False)
                If strMsg <> "" Then
                    DataGridView2.Rows(e.RowIndex).ErrorText = strMsg
                    e.Cancel = True
                End If
        End Select
    End Sub

    Private Sub DataGridView1_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValidated
        If e.RowIndex < 0 OrElse e.RowIndex >= DataGridView1.RowCount Then Exit Sub
        ' Clears the row error once a value has been accepted.
        DataGridView1.Rows(e.RowIndex).ErrorText = ""
    End Sub

    Private Sub DataGridView2_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellValidated
        If e.RowIndex < 0 OrElse e.RowIndex >= DataGridView2.RowCount Then Exit Sub
        DataGridView2.Rows(e.RowIndex).ErrorText = ""
    End Sub

    ''' <summary>
    ''' 數量或單價改變時，重算金額 = 數量 × 單價。
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Reads both cells from the grid and writes the product into the row, for example 2 × 150
        ' = 300.
        If myDataFlag = 0 OrElse e.RowIndex < 0 OrElse e.RowIndex >= mydt2.Rows.Count Then Exit Sub
        Select Case e.ColumnIndex
            Case G1ColC02, G1ColC03
                Dim dr As DataRow = mydt2.Rows(e.RowIndex)
                ' The spare row never gets an amount.
                If Trim(dr("C01")) = "" Then Exit Sub
                dr("C04") = DEC_X(DataGridView1(G1ColC02, e.RowIndex).Value) * DEC_X(DataGridView1(G1ColC03, e.RowIndex).Value)
        End Select
    End Sub

    Private Sub DataGridView2_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellValueChanged
        If myDataFlag = 0 OrElse e.RowIndex < 0 OrElse e.RowIndex >= mydt3.Rows.Count Then Exit Sub
        Select Case e.ColumnIndex
            Case G2ColC02, G2ColC03
                Dim dr As DataRow = mydt3.Rows(e.RowIndex)
                If Trim(dr("C01")) = "" Then Exit Sub
                dr("C04") = DEC_X(DataGridView2(G2ColC02, e.RowIndex).Value) * DEC_X(DataGridView2(G2ColC03, e.RowIndex).Value)
        End Select
    End Sub

    ''' <summary>
    ''' 輸入格式錯誤時不跳出表格的預設錯誤視窗，錯誤標示在列上。
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        ' Stops the grid's default error dialog, so a bad value only marks the row.
        e.ThrowException = False
        If e.RowIndex >= 0 AndAlso e.RowIndex < DataGridView1.RowCount Then
            DataGridView1.Rows(e.RowIndex).ErrorText = fw("資料格式錯誤")
        End If
    End Sub

    Private Sub DataGridView2_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView2.DataError
        e.ThrowException = False
        If e.RowIndex >= 0 AndAlso e.RowIndex < DataGridView2.RowCount Then
            DataGridView2.Rows(e.RowIndex).ErrorText = fw("資料格式錯誤")
        End If
    End Sub

#End Region

End Class
