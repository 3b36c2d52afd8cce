' Opens a modal product lookup dialog over TBA011 joined with the category table TBA013, a stock
' summary subquery and TBA105, and lets the user filter, sort and pick one product. gHelp sets up
' the form and its empty grid, then blocks in ShowDialog. The Load handler and the filter controls
' call ShowGrid, which rebuilds the SQL from the current filters, refills the shared DataTable
' mydt, rebinds myRS and refreshes counts and pictures. A double-click on a row or the LinkLabelC
' link sets lReturn and closes the form. gHelp then copies the chosen row, the last filter values
' and a copy of the results back through its ByRef arguments.
Imports System.Data.SqlClient
Imports NPOI.SS.UserModel
Public Class frmItemQuest
    ''' <summary>
    ''' Becomes True only through a row double-click or the LinkLabelC link. gHelp returns it and
    ''' copies results back only when it is True.
    ''' </summary>
    Dim lReturn As Boolean = False
    ''' <summary>
    ''' Holds the last query's filters: the TxtC01 keyword, the category, the TxtC30 text, "1"/"0"
    ''' for the ComboC35 state, and the full SQL text. gHelp passes it back in aSelFlag.
    ''' </summary>
    Dim aReturn(4) As String
    Dim lRetFlag As String
    ''' <summary>
    ''' The one table that every query fills and that myRS binds to. It is cleared before each fill,
    ''' so the grid always shows only the latest query.
    ''' </summary>
    Dim mydt As New DataTable

    ''' <summary>
    ''' These are grid column indexes, not DataTable indexes. The header texts set in gHelp show the
    ''' bound data starting at grid column 1, so 12, 13 and 14 fall on OdQty, PurQty and C04code.
    ''' </summary>
    Private Const ColImage = 0
    Private Const Col訂單量 = 12
    Private Const Col採購量 = 13
    Private Const Col分類code = 14

    Dim show_bool As Boolean = False
    ''' <summary>
    ''' A snapshot of mydt taken after each fill. gHelp hands a copy of it to the caller as tb_r.
    ''' </summary>
    Dim tb_o As DataTable
    Dim P單據起日 As String = ""
    Dim P單據迄日 As String = ""
    Dim P單據筆數 As Int32 = 0
    ''' <summary>
    ''' Copied from gHelp's cshowC51 argument. It decides the C51 filter, the TBB5 summary source
    ''' and the TxtC02 subquery form in every later query.
    ''' </summary>
    Dim ShowC51 As Boolean

    ''' <summary>
    ''' Reset to 0 by ShowGrid and raised after the first scroll-time picture load, so scrolling
    ''' loads pictures only once per query.
    ''' </summary>
    Dim load_pic_x As Int32 = 0
    Dim ck_txt_x As String = ""
    ''' <summary>
    ''' my_ref啟動組合品 is set by the LinkLabelC click and returned through ref_le啟動組合品. my_le啟動組合品 is
    ''' the caller's switch that allows the link to show.
    ''' </summary>
    Dim my_ref啟動組合品 As Boolean = False
    Dim my_le啟動組合品 As Boolean = False

    ''' <summary>
    ''' Runs the dialog modally and reports whether the user confirmed. On a row pick it fills
    ''' aRet(1) to aRet(3), aSelFlag(0) to aSelFlag(4), tx1, tx2 and tb_r. On the combination link
    ''' it sets only ref_le啟動組合品 and leaves the other ByRef arguments as they came in.
    ''' </summary>
    Public Function gHelp(ByRef aRet() As String, ByRef aSelFlag() As String,
                          ByRef tb_r As DataTable, ByRef tx1 As String, ByRef tx2 As String,
                          Optional cshowC51 As Boolean = False, Optional ck_txt As String = "",
                          Optional le_功能組合品開啟 As Boolean = False, Optional ByRef ref_le啟動組合品 As Boolean = False) As Boolean

        'Mono 在視窗顯示時會重建已繫結表格的欄位；先建立表格，欄位標題與隱藏設定才會保留
        Dim hGrid As IntPtr = DataGridView1.Handle

        ' These fields must be set before ShowDialog, because the Load handler it raises reads
        ' my_le啟動組合品, ck_txt_x and ShowC51.
        ShowC51 = cshowC51
        ck_txt_x = ck_txt
        my_le啟動組合品 = le_功能組合品開啟

        Dim i As Integer
        Dim strSQL As String
        strSQL = "select a.A01,a.C01,a.C09,rtrim(a.C04)+' '+b.C01 as C04,c.C01 as Qty,k.C01 as C30,"
        strSQL += "0 as num1,a.C43 as s1,a.C46 as s2,'' as o1,'' as o2,"
        strSQL += "c.C03 as OdQty,c.C04 as PurQty"
        strSQL += ",a.C04 as C04code"
        strSQL += " from (((TBA011 a inner join TBA013 b on a.C04=b.A01)"
        strSQL += " left join " & Ft_TBB5Sum(cshowC51) & " c on a.A01=c.A01)) "
        strSQL += " left join TBA105 k on a.C07=k.A01"
        ' The clause starts with 1=0, so this fill returns no rows whatever is appended after it.
        ' It only gives mydt and the grid their column layout, so headers and visibility can be
        ' set before the first real search.
        strSQL += " where 1=0 "
        If cshowC51 Then
            strSQL += " and a.C51='Y'"
        Else
            strSQL += " and a.C51=''"
        End If
        If puStoreSaleType = "A" Then
            If Pub_itemcount > 500 Then
                strSQL += " and 1=0"
            End If
        Else
            strSQL += " and 1=0"
        End If
        '商品種類
        If PuC137 = "B" Then
            ' This orders by the last PuC730 characters of A01, left-padded with the SpaceFlag
            ' string and cut back to that length, so codes of different lengths line up. For
            ' example, with PuC730 = 5 and a pad of "00000", A01 "AB12" sorts as
            ' right("00000AB12",5) = "0AB12".
            strSQL += " order by right('" & SpaceFlag(CInt(PuC730), 0, "0") & "'+rtrim(right(a.A01," & CInt(PuC730) & "))," & CInt(PuC730) & ") "
        Else
            strSQL += " order by a.C01"
        End If

        ' When titletype is set, the form name is shown in brackets before the title.
        Me.Text = IIf(titletype, "[" & Me.Name & "]", "") & "產品查詢"

        lRetFlag = "0"
        lReturn = False
        Try
            mydt.Clear()

            AdoConn1.objCmd.CommandText = strSQL
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(mydt)

            With Me.Owner
                aReturn(0) = TxtC01.Text.Trim
                aReturn(1) = ComboC04.SelectedValue
                aReturn(2) = TxtC30.Text.Trim
                If ComboC35.SelectedValue = "Y" Then
                    aReturn(3) = "1"
                Else
                    aReturn(3) = "0"
                End If
                aReturn(4) = strSQL
            End With

            If PuC708 = "A" Then
                pro_data_shot(mydt, Me.DataGridView1)
            End If

            myRS.DataSource = mydt
            myRS.ResetBindings(False)
            ' The snapshot is taken here too, so a caller still gets a schema-only table if no
            ' search runs before the pick.
            tb_o = mydt.Copy

            With Me.DataGridView1
                .Width = Me.Width - 15
                .Height = Me.Height - .Top - 35
                .DataSource = myRS.DataSource
                .DefaultCellStyle.SelectionBackColor = SelectColor

                With Me.DataGridView1
                    .RowHeadersWidth = 25
                    ' These indexes count grid columns, with column 0 as the picture column, so
                    ' column 1 is A01, 3 is C09, 5 is Qty and 6 is C30.
                    .Columns(0).HeaderText = ""
                    .Columns(1).HeaderText = "代碼"
                    .Columns(2).HeaderText = "產品名稱"
                    .Columns(3).HeaderText = "售價"
                    .Columns(4).HeaderText = "歸屬類別"
                    ' The stock header names the all-sites scope only in mode "A". In any other
                    ' mode the extra-sites checkbox is also unticked and hidden.
                    If PuC109 = "A" Then
                        .Columns(5).HeaderText = "庫存(" & pub_全據點 & ")"
                        CheckBoxSHO_H.Visible = True
                    Else
                        .Columns(5).HeaderText = "目前庫存"
                        CheckBoxSHO_H.Checked = False
                        CheckBoxSHO_H.Visible = False
                    End If

                    .Columns(6).HeaderText = "單位"
                    .Columns(Col採購量).HeaderText = "採購未到"
                    .Columns(Col訂單量).HeaderText = "訂單未出"

                    fw_gridhand(Me.DataGridView1)
                    If PubItemImageShow Then
                        .Columns(0).Visible = True
                        Me.DataGridView1.Columns(0).Width = 60
                    Else
                        .Columns(0).Visible = False
                    End If
                    ' The 採購未到 and 訂單未出 columns show only when their feature flag is "A" and the
                    ' dialog is not in C51 mode.
                    If PuC704 = "A" Then
                        If cshowC51 Then
                            .Columns(Col採購量).Visible = False
                        Else
                            .Columns(Col採購量).Visible = True
                        End If
                    Else
                        .Columns(Col採購量).Visible = False
                    End If

                    If PuC26 = "A" Then
                        If cshowC51 Then
                            .Columns(Col訂單量).Visible = False
                        Else
                            .Columns(Col訂單量).Visible = True
                        End If
                    Else
                        .Columns(Col訂單量).Visible = False
                    End If

                    .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    .Columns(2).Width = 230
                    .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    .Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    .Columns(Col採購量).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    .Columns(Col訂單量).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

                    ' Turning off sorting keeps the row order from the SQL ORDER BY. The price,
                    ' stock, order and purchase columns get the shared numeric format and are
                    ' right-aligned.
                    For i = 0 To .ColumnCount - 1
                        .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                        Select Case i
                            Case 3, 5
                                .Columns(i).DefaultCellStyle.Format = PubNumericGrid
                                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Case Col訂單量, Col採購量
                                .Columns(i).DefaultCellStyle.Format = PubNumericGrid
                                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End Select
                    Next
                    .Columns("num1").Visible = False
                    .Columns("s1").Visible = False
                    .Columns("s2").Visible = False
                    .Columns("o1").Visible = False
                    .Columns("o2").Visible = False
                    .Columns(Col分類code).Visible = False

                End With
            End With
            ' With pictures on, rows use the picture height. CheckBox1 starts ticked, and the
            ' close handler compares it against PuC105.
            If PubItemImageShow Then
                Me.DataGridView1.RowTemplate.Height = PuImageHight
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If

            ' This blocks until the form closes. All searching happens in the event handlers while
            ' it is open.
            Me.ShowDialog()

            ' The combination link takes priority: when it closed the form, no row data is copied
            ' back.
            If lReturn Then
                If my_ref啟動組合品 Then
                    ref_le啟動組合品 = my_ref啟動組合品
                Else
                    ' These indexes go into the current DataRowView of myRS, so they count
                    ' DataTable columns, not the grid columns used by the Col constants.
                    aRet(1) = CStr(myRS.Current(0))
                    aRet(2) = CStr(myRS.Current(1))
                    aRet(3) = CStr(myRS.Current(Col採購量))

                    aSelFlag(0) = aReturn(0)
                    aSelFlag(1) = aReturn(1)
                    aSelFlag(2) = aReturn(2)
                    aSelFlag(3) = aReturn(3)
                    aSelFlag(4) = aReturn(4)

                    tx1 = TextBox1X.Text
                    tx2 = TextBox2X.Text
                    tb_r = tb_o.Copy

                End If

            End If
        Catch ex As Exception
            ' Any exception while preparing or running the dialog is reported here. lReturn then
            ' keeps whatever value it had reached, normally False.
            ShowMsg(Me, ex, Err, "", False)
        End Try
        Return lReturn
    End Function

    ''' <summary>
    ''' Runs inside ShowDialog, after gHelp has set the mode fields. It fills the combo boxes,
    ''' colours the inputs and shows the record counts before any search.
    ''' </summary>
    Private Sub frmItemQuest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strSQL As String
        Dim ary1(), ary2() As String


        Me.Icon = AppFromIcon()
        SetFontSize(Me)
        my_ref啟動組合品 = False
        ' The combination link shows only when the caller enables it and PuC703 is "A".
        ' my_ref啟動組合品 is cleared first so a stale click cannot carry over.
        If my_le啟動組合品 Then
            If PuC703 = "A" Then
                Me.LinkLabelC.Visible = True
            Else
                Me.LinkLabelC.Visible = False
            End If
        Else
            Me.LinkLabelC.Visible = False
        End If

        '產品類別
        strSQL = "select A01 as cNo,rtrim(A01)+' '+C01 as cText from TBA013 "
        strSQL += " order by C02,A01"
        ComboLists(ComboC04, strSQL, "AddSpace", Nothing, Nothing)
        ' Outside store sale type "A", the first category entry is preselected. In type "A" the
        ' category starts unselected.
        If puStoreSaleType <> "A" Then
            If Me.ComboC04.Items.Count > 0 Then
                ComboC04.SelectedIndex = 0
            End If
        End If

        '下拉選單以array組合
        ReDim ary1(3)
        ReDim ary2(3)

        ary1(0) = "C01" : ary2(0) = "商品名稱"
        ary1(1) = "A01" : ary2(1) = "商品代碼"
        ary1(2) = "C09" : ary2(2) = "售價"
        ary1(3) = "Qty" : ary2(3) = "庫存"
        ComboListsNotDB(ComboBox1X, ary1, ary2)

        ReDim ary1(1)
        ReDim ary2(1)
        ary1(0) = "B" : ary2(0) = "商品代碼"
        ary1(1) = "A" : ary2(1) = "商品名稱"
        ComboListsNotDB(ComboC137, ary1, ary2) 'C137
        ' The sort choice starts from the stored PuC137, which ShowGrid also reads for its ORDER
        ' BY.
        ComboC137.SelectedValue = PuC137

        ReDim ary1(2)
        ReDim ary2(2)
        ary1(0) = "A" : ary2(0) = "限含有庫存"
        ary1(1) = "B" : ary2(1) = "限訂單未出"
        ary1(2) = "C" : ary2(2) = "限採購未到"
        ComboListsNotDB(ComboBox_ckStore, ary1, ary2) '存貨
        ReDim ary1(1)
        ReDim ary2(1)
        ary1(0) = "N" : ary2(0) = "有效"
        ary1(1) = "Y" : ary2(1) = "失效"
        ComboListsNotDB(ComboC35, ary1, ary2) '狀態

        ComboC137.BackColor = UnLockColor
        ComboBox_ckStore.BackColor = UnLockColor

        ComboC04.BackColor = UnLockColor
        ComboC35.BackColor = UnLockColor

        TxtC30.BackColor = UnLockColor
        TxtC01.BackColor = UnLockColor
        TxtC02.BackColor = SelectColor

        TxtC30.Text = ""
        TxtC30.Refresh()
        TxtC30.Focus()

        ' At this point mydt holds the empty schema-only result, so the query count part shows 0.
        subShowCount()
        ComboBox1X.BackColor = UnLockColor
        TextBox1X.BackColor = UnLockColor
        TextBox2X.BackColor = UnLockColor
        Labelshow1.Visible = False
        Read_DataCount("TBA011", P單據起日, P單據迄日, P單據筆數, Me, mydt, False, True, "")

        If PuC109 = "A" Then
            If DataGridView1.RowCount = 0 Then
                CheckBoxSHO_H.Visible = False
            Else
                CheckBoxSHO_H.Visible = True
            End If

        End If
        ImeSet(Me, "TextBox", System.Windows.Forms.ImeMode.OnHalf, "txtC30", System.Windows.Forms.ImeMode.Off)

        ' Setting TxtC01 raises TxtC01_TextChanged, which runs the first 30-row search for the
        ' caller's text.
        If ck_txt_x <> "" Then
            TxtC01.Text = ck_txt_x
        End If

    End Sub


    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
    End Sub

    ''' <summary>
    ''' A double-click on a data row confirms it. A header double-click (RowIndex -1) closes the
    ''' form without confirming. An empty grid ignores the double-click.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        If Me.DataGridView1.RowCount > 0 Then
            If e.RowIndex >= 0 Then
                myRS.Position = e.RowIndex
                lReturn = True
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the product query from every filter control and reloads mydt, myRS, the counts, the
    ''' pictures, the hint label and the title. With TOP30 it fetches at most 30 rows, which the
    ''' keyword-as-you-type path uses.
    ''' </summary>
    Private Sub ShowGrid(Optional TOP30 As Boolean = False)
        Dim strSQL As String
        Dim bb As Object
        load_pic_x = 0
        lblimg.Visible = True
        lblimg.Text = fw("資料讀取中....")
        lblimg.Refresh()

        If TOP30 Then
            strSQL = "select top 30 a.A01,a.C01,a.C09,rtrim(a.C04)+' '+b.C01 as C04,c.C01"
        Else
            strSQL = "select a.A01,a.C01,a.C09,rtrim(a.C04)+' '+b.C01 as C04,c.C01"
        End If

        strSQL += " as Qty,k.C01 as C30,0 as num1,a.C43 as s1,a.C46 as s2,'' as o1,'' as o2,"
        strSQL += "c.C03 as OdQty,c.C04 as PurQty"
        strSQL += ",a.C04 as C04code"
        strSQL += " from (((TBA011 a inner join TBA013 b on a.C04=b.A01)"
        strSQL += " left join " & Ft_TBB5Sum(ShowC51) & " c on a.A01=c.A01)) "
        strSQL += " left join TBA105 k on a.C07=k.A01"
        strSQL += " where 1=1 "

        If TxtC30.Text.Trim <> "" Then
            strSQL += Ft_Like("and", "a.C30", TxtC30.Text)
        End If

        If Trim(ComboC04.SelectedValue) <> "" Then
            strSQL += " and a.C04='" & ComboC04.SelectedValue & "'"
        End If
        ' The four OR tests are wrapped in parentheses so they do not cancel the AND filters
        ' around them. The keyword matches C01, A01, C38 or C39.
        If Trim(TxtC01.Text) <> "" Then
            strSQL += " and (" & Ft_Like("", "a.C01", TxtC01.Text) _
                    & Ft_Like("or", "a.A01", TxtC01.Text) _
                    & Ft_Like("or", "a.C38", TxtC01.Text) _
                    & Ft_Like("or", "a.C39", TxtC01.Text) & ")"
        End If
        ' In C51 mode the TxtC02 value maps through TBA006Item to TBA011GRIT rows, and group by
        ' removes duplicate A01 values. Otherwise TBA006Item's A02 values are taken as A01
        ' directly.
        If Trim(TxtC02.Text) <> "" Then
            If ShowC51 Then
                strSQL += " and a.A01 in (Select y.A01 as A01 from TBA006Item x "
                strSQL += " inner join TBA011GRIT y on x.A02=y.C01 "
                strSQL += " where x.A01=" & SqlInsert(TxtC02.Text, False) & " group by y.A01)"
            Else
                strSQL += " and a.A01 in (select x.A02 from TBA006Item x "
                strSQL += " where x.A01=" & SqlInsert(TxtC02.Text, False) & ")"
            End If
        End If

        ' This keeps only rows whose stock (A), order (B) or purchase (C) quantity from the
        ' summary is nonzero. Any other value adds no filter.
        If ckStore.Checked Then
            bb = ComboBox_ckStore.SelectedValue
            If bb = "A" Then
                strSQL += " and c.C01<>0 "
            ElseIf bb = "B" Then
                strSQL += " and c.C03<>0 "
            ElseIf bb = "C" Then
                strSQL += " and c.C04<>0 "
            End If
        End If

        ' ComboC35 "Y" lists products with C27 = 'Y'. Anything else lists the rest. Blank C17 and
        ' the C51 mode are always required.
        If ComboC35.SelectedValue = "Y" Then
            strSQL += " and a.C27='Y' "
        Else
            strSQL += " and a.C27<>'Y'"
        End If
        strSQL += " and a.C17=''"
        If ShowC51 Then
            strSQL += " and a.C51='Y'"
        Else
            strSQL += " and a.C51=''"
        End If

        If ComboC35.SelectedValue = "Y" Then
            lRetFlag = "1"
        Else
            lRetFlag = "0"
        End If

        '商品種類
        If PuC137 = "B" Then
            strSQL += " order by right('" & SpaceFlag(CInt(PuC730), 0, "0") & "'+rtrim(right(a.A01," & CInt(PuC730) & "))," & CInt(PuC730) & ")"
        Else
            strSQL += " order by a.C01"
        End If

        ' Clearing first stops rows from the previous query mixing into this result.
        mydt.Clear()

        AdoConn1.objCmd.CommandText = strSQL
        AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
        AdoConn1.objAdapt.Fill(mydt)

        With Me.Owner
            aReturn(0) = TxtC01.Text.Trim
            aReturn(1) = ComboC04.SelectedValue
            aReturn(2) = TxtC30.Text.Trim
            If ComboC35.SelectedValue = "Y" Then
                aReturn(3) = "1"
            Else
                aReturn(3) = "0"
            End If
            aReturn(4) = strSQL
        End With

        If PuC708 = "A" Then
            pro_data_shot(mydt, Me.DataGridView1)
        End If

        ' The range filter applies only when both bounds are filled. It uses the field chosen in
        ' ComboBox1X.
        If Me.TextBox1X.Text <> "" And Me.TextBox2X.Text <> "" Then
            pro_find_data(mydt, Me.ComboBox1X.SelectedValue, Me.TextBox1X.Text, Me.TextBox2X.Text, Me.DataGridView1)
        End If

        myRS.DataSource = mydt
        myRS.ResetBindings(False)
        'Mono 只在版面配置時依 AllCells 調整欄寬，換了資料要再配置一次，代碼才不會被截成 "A…"
        Me.DataGridView1.PerformLayout()

        subShowCount()

        ' When pictures are on, the checkbox handler is called directly so pictures are fetched
        ' for the new rows.
        If CheckBox1.Checked Then
            CheckBox1_CheckedChanged(Me.CheckBox1, System.EventArgs.Empty)
        End If
        ' The snapshot is taken after the range filter and pictures, so the caller gets what the
        ' user last saw.
        tb_o = mydt.Copy

        ' An empty result in the "Y" state shows no message. An empty result otherwise shows the
        ' no-valid-products note. Any result shows the double-click hint.
        If mydt.Rows.Count = 0 Then
            If ComboC35.SelectedValue.ToString.Trim = "Y" Then
                Labelshow1.Visible = False
            Else
                Labelshow1.Visible = True
                Labelshow1.Text = fw("查無有效商品")
            End If
        Else
            Labelshow1.Visible = True
            Labelshow1.Text = fw("任意列快擊2下，回主畫面")
        End If

        Read_DataCount("TBA011", P單據起日, P單據迄日, P單據筆數, Me, mydt, True, True, "")

        ' The 30-row note is added once, and only when exactly 30 rows came back, since more may
        ' exist. The InStr check stops repeated appends, and any other result removes the note.
        If TOP30 Then
            If mydt.Rows.Count = 30 Then
                If Not InStr_fw(Me.Text, "關鍵字查詢") <> 0 Then
                    Me.Text += fw("(關鍵字查詢，為加快速度；僅列出前30筆)")
                End If

            Else
                Me.Text = Me.Text.Replace(fw("(關鍵字查詢，為加快速度；僅列出前30筆)"), "")
            End If
        Else
            Me.Text = Me.Text.Replace(fw("(關鍵字查詢，為加快速度；僅列出前30筆)"), "")
        End If
        lblimg.Visible = False
        lblimg.Refresh()

        If PuC109 = "A" Then
            If DataGridView1.RowCount = 0 Then
                CheckBoxSHO_H.Visible = False
            Else
                CheckBoxSHO_H.Visible = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Picking a category clears TxtC30 first, so the category search is not narrowed by the old
    ''' C30 text.
    ''' </summary>
    Private Sub ComboC04_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboC04.SelectionChangeCommitted
        TxtC30.Text = ""
        ShowGrid()
        Me.DataGridView1.Focus()

    End Sub

    ''' <summary>
    ''' Loads pictures for the current rows, passing Col分類code as the fourth argument. Errors are
    ''' ignored so a failed picture load does not break the search.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

        Try

            If CheckBox1.Checked Then
                Me.DataGridView1.Columns(0).Width = 60

                grid_load_pic(Me.DataGridView1, mydt, 0, Col分類code, "A01")

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each change to TxtC02 runs a full query.
    ''' </summary>
    Private Sub TxtC02_TextChanged(sender As Object, e As EventArgs) Handles TxtC02.TextChanged
        ShowGrid()
    End Sub

    Private Sub TxtC02_DoubleClick(sender As Object, e As EventArgs) Handles TxtC02.DoubleClick
    End Sub


    ''' <summary>
    ''' Writes the picture checkbox state to TBA001WH.C105 for PuWarehouse as "A" or "B", and
    ''' updates PuC105 to match. It does this only when the state differs from the stored one, so
    ''' unchanged closes do not hit the database.
    ''' </summary>
    Private Sub frmItemQuest_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Dim le儲存 As Boolean

        If PuC105 = "A" Then
            le儲存 = True
        Else
            le儲存 = False
        End If

        If le儲存 <> CheckBox1.Checked Then
            Dim strSQL As String
            strSQL = " Update TBA001WH Set "
            strSQL += String.Format("C105={0}", SqlInsert(IIf(CheckBox1.Checked, "A", "B"), False))
            strSQL += " where A01='" & PuWarehouse & "'"

            PuC105 = IIf(CheckBox1.Checked, "A", "B")
            AdoConn1.objCmd.CommandText = strSQL
            AdoConn1.objCmd.ExecuteNonQuery()

        End If
    End Sub


    ''' <summary>
    ''' Enter runs a full, unlimited search for the keyword, then tries to select the row whose A01
    ''' equals it exactly. Setting ComboC04 from code does not raise SelectionChangeCommitted, so no
    ''' extra query runs.
    ''' </summary>
    Private Sub TxtC01_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtC01.KeyPress
        '在這檢查 Enter 鍵碼為13
        If e.KeyChar = Chr(13) Then
            If TxtC01.Text.Trim <> "" Then
                '這裡就是按下Enter後要執行的程式
                Me.ComboC04.SelectedValue = ""
                Me.TxtC30.Text = ""
                ShowGrid()

                Try
                    ' When no A01 matches, Find returns -1 and the Item call throws. The catch
                    ' then skips clearing TxtC01, so the keyword stays for editing.
                    myRS.Position = myRS.Find("A01", TxtC01.Text)
                    Me.DataGridView1.DefaultCellStyle.SelectionBackColor = SelectColor

                    Me.DataGridView1.Item(2, myRS.Position).Selected = True
                    Me.DataGridView1.Refresh()
                    Me.TxtC01.Text = ""
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter searches by C30. With pub_size_color on, it first tries to widen the search to every
    ''' variant of the matched product's name.
    ''' </summary>
    Private Sub TxtC30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtC30.KeyPress
        '在這檢查 Enter 鍵碼為13
        If e.KeyChar = Chr(13) Then
            If TxtC30.Text.Trim <> "" Then
                Me.ComboC04.SelectedValue = ""
                Me.TxtC01.Text = ""
                If pub_size_color Then
                    Dim strSQL As String = ""
                    Dim strGet As String = ""
                    Dim myC01 As String = ""
                    Dim tb As New DataTable

                    ' Only the first matching product's C01 name is used to find its base name.
                    strSQL = "select top 1 C01 from TBA011 where C30=" & SqlInsert(TxtC30.Text.Trim, False)
                    strGet = Fun_GetData(AdoConn1, strSQL)
                    strGet = strGet.Trim
                    myC01 = strGet
                    If strGet.Trim <> "" Then
                        Dim ck As Boolean = False
                        ' The base name is the text before the first "-". Failing that, it is the
                        ' text before the first "_". Failing that, if the name ends in ")", it is
                        ' the text before the last "(". For example, "Shirt-Red" gives "Shirt" and
                        ' "Shirt(L)" gives "Shirt".
                        If InStr_fw(strGet, "-") <> 0 Then
                            myC01 = strGet.Remove(strGet.IndexOf("-"))
                            ck = True
                        End If

                        If ck = False Then
                            If InStr_fw(strGet, "_") <> 0 Then
                                myC01 = strGet.Remove(strGet.IndexOf("_"))
                                ck = True
                            End If
                            If ck = False Then
                                If InStr_fw(strGet, ")") <> 0 And strGet.IndexOf(")") = strGet.Length - 1 Then
                                    myC01 = strGet.Remove(strGet.LastIndexOf("("))
                                    ck = True
                                End If

                            End If
                        End If
                        ' Only a name that was actually shortened goes on to the variant search. A
                        ' "[" tail is then cut too, so "Shirt[A]-Red" gives "Shirt[A]" and then
                        ' "Shirt".
                        If strGet <> myC01 Then

                            If InStr_fw(myC01, "[") <> 0 Then
                                myC01 = myC01.Remove(myC01.IndexOf("["))
                            End If

                            ' Setting TxtC01 raises a 30-row search through TextChanged. The full
                            ' ShowGrid below then reloads it with TxtC30 cleared, and the exact
                            ' original name is selected.
                            Me.TxtC01.Text = myC01
                            Me.TxtC30.Text = ""
                            ShowGrid()
                            myRS.Position = myRS.Find("C01", strGet)
                            Me.DataGridView1.ClearSelection()
                            Me.DataGridView1.DefaultCellStyle.SelectionBackColor = SelectColor
                            Me.DataGridView1.Item(2, myRS.Position).Selected = True
                            Me.DataGridView1.Refresh()

                            Me.TxtC01.Text = ""
                            Exit Sub
                        End If
                    End If

                End If
                ' With no variant widening, this searches by the TxtC30 text and then clears the
                ' box for the next scan.
                ShowGrid()
                Me.TxtC30.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every non-empty edit runs a quick search capped at 30 rows, clearing the category and TxtC30
    ''' so they do not narrow it. Clearing the box triggers no search.
    ''' </summary>
    Private Sub TxtC01_TextChanged(sender As Object, e As EventArgs) Handles TxtC01.TextChanged
        If TxtC01.Text.Trim <> "" Then
            Me.ComboC04.SelectedValue = ""
            Me.TxtC30.Text = ""
            ShowGrid(True)
        End If
    End Sub


    ''' <summary>
    ''' Loads pictures on the first scroll after each query only, passing 0 where the checkbox
    ''' handler passes Col分類code.
    ''' </summary>
    Private Sub DataGridView1_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridView1.Scroll
        If CheckBox1.Checked Then
            Me.DataGridView1.Columns(0).Width = 60
            If load_pic_x = 0 Then

                lblimg.Visible = True
                lblimg.Text = fw("圖片讀取中....")
                lblimg.Refresh()
                grid_load_pic(Me.DataGridView1, mydt, 0, 0, "A01")
                lblimg.Visible = False
                lblimg.Refresh()
                load_pic_x += 1
            End If
        End If
    End Sub


    Private Sub TextBox2X_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2X.KeyPress
        '在這檢查 Enter 鍵碼為13
        If e.KeyChar = Chr(13) Then
            If TextBox2X.Text.Trim <> "" Then

                ' IsNumeric is False for an empty box, so Enter searches only when both range
                ' bounds are numbers.
                If IsNumeric(TextBox1X.Text.Trim) And IsNumeric(TextBox2X.Text.Trim) Then

                Else
                    MsgBox_fw("此處僅能輸入數字區間，如需輸入非數字" & strNewLine2 & "請使用關鍵字。", MsgBoxStyle.OkOnly, "")
                    Exit Sub
                End If
                ShowGrid()
            End If

        End If
    End Sub


    ''' <summary>
    ''' Changes the range label to match the field chosen for the range filter.
    ''' </summary>
    Private Sub ComboBox1X_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1X.SelectionChangeCommitted
        Dim aa As Object
        aa = ComboBox1X.SelectedValue
        If aa = "A01" Then
            Label6.Text = fw("號碼")
        ElseIf aa = "C01" Then
            Label6.Text = fw("規格")
        ElseIf aa = "C09" Then
            Label6.Text = fw("價格")
        ElseIf aa = "Qty" Then
            Label6.Text = fw("數量")
        End If
        Label6.Refresh()
    End Sub

    Private Sub TextBox1X_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1X.KeyPress
        '在這檢查 Enter 鍵碼為13
        If e.KeyChar = Chr(13) Then
            If Me.TextBox1X.Text.Trim <> "" Then

                If IsNumeric(TextBox1X.Text.Trim) And IsNumeric(TextBox2X.Text.Trim) Then

                Else
                    MsgBox_fw("此處僅能輸入數字區間，如需輸入非數字" & strNewLine2 & "請使用關鍵字。", MsgBoxStyle.OkOnly, "")
                    Exit Sub
                End If
                ShowGrid()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Saves a new non-empty sort choice to TBA001WH.C137 and PuC137, so it persists and drives
    ''' ShowGrid's ORDER BY. The list is reloaded even when the choice is unchanged.
    ''' </summary>
    Private Sub ComboC137_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboC137.SelectionChangeCommitted
        Dim strSQL As String, aa As String = ""
        If ComboC137.SelectedValue = Nothing Then
            aa = ""
        Else
            aa = ComboC137.SelectedValue.ToString.Trim
        End If
        If aa <> "" Then
            If PuC137 <> aa Then
                strSQL = " Update TBA001WH Set "
                strSQL += String.Format("C137={0}", SqlInsert(aa, False))
                strSQL += " where A01='" & PuWarehouse & "'"
                AdoConn1.objCmd.CommandText = strSQL
                AdoConn1.objCmd.ExecuteNonQuery()

                PuC137 = aa

            End If
        End If

        ShowGrid()
        Me.DataGridView1.Focus()

    End Sub

    ''' <summary>
    ''' Switching between the states reruns the query with the other C27 filter.
    ''' </summary>
    Private Sub ComboC35_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboC35.SelectionChangeCommitted
        ShowGrid()
    End Sub


    Private Sub linkToExcel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkToExcel.LinkClicked
    End Sub

    ''' <summary>
    ''' Ticking or unticking the stock filter reruns the query.
    ''' </summary>
    Private Sub ckStore_CheckedChanged(sender As Object, e As EventArgs) Handles ckStore.CheckedChanged
        ShowGrid()
    End Sub


    ''' <summary>
    ''' Shows two counts over the current C51 mode: products with C27 not 'Y', and products with C27
    ''' = 'Y' and a blank C17. It appends the row count of mydt. If the query fails, the label is
    ''' blanked.
    ''' </summary>
    Private Sub subShowCount()
        Dim strSQL As String
        Dim strsql1 As String
        If ShowC51 Then
            strsql1 = " and C51='Y'"
        Else
            strsql1 = " and C51=''"
        End If

        strSQL = "select count(*) from TBA011 where C27<>'Y' " & strsql1 _
           & " union all select count(*) from TBA011 where C27='Y' and rtrim(C17)='' " & strsql1

        Dim tb As New DataTable

        If Fun_GetData(AdoConn1, strSQL, tb) Then
            lblcount.Text = fw("有效商品 " & tb.Rows(0)(0).ToString & " 筆,失效 " & tb.Rows(1)(0).ToString & " 筆；查詢資料共 " & mydt.Rows.Count & " 筆")

        Else
            lblcount.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Confirms the dialog without a row. gHelp then reports only the combination flag.
    ''' </summary>
    Private Sub LinkLabelC_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelC.LinkClicked
        my_ref啟動組合品 = True
        lReturn = True
        Me.Close()
    End Sub


    Private Sub CheckBoxSHO_H_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSHO_H.CheckedChanged
    End Sub

    Private Sub DataGridView1_CurrentCellChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellChanged
    End Sub

    ''' <summary>
    ''' Changing the stock filter kind reruns the query. It has an effect only while ckStore is
    ''' ticked.
    ''' </summary>
    Private Sub ComboBox_ckStore_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox_ckStore.SelectionChangeCommitted
        ShowGrid()
    End Sub

End Class
