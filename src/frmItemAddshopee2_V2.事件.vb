Partial Public Class frmItemAddshopee2_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks or clears every row of mydt according to CheckBox1, recolours each grid row and shows
    ''' progress in Panel2 while it runs.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Try
            ' Maximum is one more than the row count, so one step per row never passes it; 10 rows
            ' give Maximum 11 and the last step reaches 10.
            ProgressBar1.Maximum = mydt.Rows.Count + 1
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            ' Label14 shows the total and Label11 the running count that BP1 raises per row; both
            ' go back to "0" after the loop.
            Label14.Text = mydt.Rows.Count
            Label14.Refresh()
            Label11.Text = "0"
            Label11.Refresh()
            Panel2.Visible = True
            Panel2.Refresh()
            ' The grid stays hidden while rows are restyled, and the Finally block shows it again
            ' even if the loop throws.
            DataGridView4.Visible = False
            ' Lets the panel paint and the grid hide before the long loop starts.
            Application.DoEvents()
            '先結束目前儲存格的編輯並確認目前列，下面打的勾才會寫入 mydt 的目前值(CK=1 篩選看得到)
            DataGridView4.EndEdit()
            BindingContext(mydt).EndCurrentEdit()

            For i = 0 To mydt.Rows.Count - 1
                ' Row i of mydt is styled through row i of DataGridView4, so both must list rows
                ' in the same order.
                mydt.Rows(i)("CK") = CheckBox1.Checked
                ' A row whose CK reads 1 after the assignment is drawn in GridSelectColor, and any
                ' other row in black. The selection colour is set the same way, so a selected row
                ' keeps that look.
                If CDbl(mydt.Rows(i)("CK").ToString.Trim) = 1 Then
                    DataGridView4.Rows(i).DefaultCellStyle.ForeColor = GridSelectColor
                    DataGridView4.Rows(i).DefaultCellStyle.SelectionForeColor = GridSelectColor
                Else
                    DataGridView4.Rows(i).DefaultCellStyle.ForeColor = Color.Black
                    DataGridView4.Rows(i).DefaultCellStyle.SelectionForeColor = Color.Black
                End If

                ' Advances the progress bar and Label11 by one for this row.
                BP1(1)
                ' Messages are pumped on rows 0, 4, 8 and so on, not on every row.
                If (i Mod 4 = 0) Then Application.DoEvents()
            Next
            ' Clears the progress display so the next run starts from zero.
            ProgressBar1.Value = 0
            Label14.Text = "0"
            Label14.Refresh()
            Label11.Text = "0"
            Label11.Refresh()
            Panel2.Visible = False
            Panel2.Refresh()
        Catch ex As Exception
            ' Err.Description carries the message of the exception caught here.
            MsgBox(Err.Description)
        Finally
            DataGridView4.Visible = True
            Application.DoEvents()
        End Try
    End Sub

    Private Sub btnQry_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Errors are swallowed here, so a failed step never stops the row loop. BP2P does the same
    ''' steps but lets errors through.
    ''' </summary>
    Private Sub BP1(ByVal step1 As Integer)
        ' Any step1 other than 1 does nothing.
        Try

            If step1 = 1 Then
                ProgressBar1.Value = ProgressBar1.Value + 1
                ProgressBar1.Refresh()
                ' Label11 holds the counter as text and must start at "0".
                Label11.Text = Convert.ToInt32(Label11.Text) + 1
                Label11.Refresh()
                Label12.Text = " / "
                Label12.Refresh()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid from TBA171, then resets and hides the progress display.
    ''' </summary>
    Private Sub BN1()
        ShowGrid(0)
        ProgressBar1.Value = 0
        Panel2.Visible = False
    End Sub

    Private Sub sub1()

    End Sub
    Private Sub BP2P(ByVal step1 As Integer)
        If step1 = 1 Then
            ProgressBar1.Value = ProgressBar1.Value + 1
            ProgressBar1.Refresh()
            Label11.Text = Convert.ToInt32(Label11.Text) + 1
            Label11.Refresh()
            Label12.Text = " / "
            Label12.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Closes a batch run: hides the panel, recounts mydt into Labelcount, confirms success and
    ''' resets the bar.
    ''' </summary>
    Private Sub BP2E()
        Panel2.Visible = False
        Labelcount.Text = fw("共 ") & mydt.Rows.Count & fw(" 筆")
        MsgBox_fw(fw("整批修改成功"), MsgBoxStyle.OkOnly, "")
        ProgressBar1.Value = 0
    End Sub

    Private Sub frmItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strSQL As String = ""
        Dim strType As String = ""

        Me.Text = IIf(titletype = True, "[" & Me.Name & "]", "") & fw("蝦皮商品匯入EzTooL")
        Panel2.Visible = False
        Panel22.Visible = False
        Me.Icon = AppFromIcon()
        SetFontSize(Me)
        Me.WindowState = FormWindowState.Maximized

        ' Lists the shops stored in TBA142 under the transfer type shopee_API, which are the same
        ' A01/A02/C02 columns frmCustOrderSet1 writes for its shop kind. The value is the shop ID,
        ' and the text shows the name then the ID.
        strSQL = "Select rtrim(A02) as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02"
        ComboLists(ComboAPID, strSQL, "請選擇")

        '讀取的蝦皮商品(fun_讀取蝦皮API_V2 依欄位名稱寫入)
        my_tbitem.Columns.Add("sn", GetType(String))
        my_tbitem.Columns.Add("item_id", GetType(String))
        my_tbitem.Columns.Add("item_sku", GetType(String))
        my_tbitem.Columns.Add("item_name", GetType(String))
        my_tbitem.Columns.Add("variation_id", GetType(String))
        my_tbitem.Columns.Add("variation_sku", GetType(String))
        my_tbitem.Columns.Add("variation_name", GetType(String))
        my_tbitem.Columns.Add("price", GetType(String))

        '上架、下架商品
        Dim mytmpTBCtype(0 To 1) As String
        Dim mytmpTBCtypeName(0 To 1) As String
        ' "A" and "D" are the values ComboItemType returns, with listed items ("A") as the
        ' default.
        mytmpTBCtype(0) = "A" : mytmpTBCtypeName(0) = fw("上架商品")
        mytmpTBCtype(1) = "D" : mytmpTBCtypeName(1) = fw("下架商品")
        ComboListsNotDB(ComboItemType, mytmpTBCtype, mytmpTBCtypeName)
        ComboItemType.SelectedValue = "A"

        '商品代碼的處理方式，上次的選擇存在設定檔(sub2)
        Dim mytmpType(0 To 1) As String
        Dim mytmpTypeName(0 To 1) As String
        mytmpType(0) = "A" : mytmpTypeName(0) = fw("系統自動編碼")
        mytmpType(1) = "B" : mytmpTypeName(1) = fw("自行輸入商品代碼")
        ComboListsNotDB(ComboType, mytmpType, mytmpTypeName)
        ' ini_rw puts the last choice into strType. Anything other than "B", an empty value
        ' included, falls back to "A".
        ini_rw("EZTooL_RpWork", "frmItemAddshopee2_V2", strType, False)
        If Trim(strType) <> "B" Then strType = "A"
        ComboType.SelectedValue = strType
        ' Called directly because setting SelectedValue in code does not raise
        ' SelectionChangeCommitted.
        ComboType_SelectionChangeCommitted(ComboType, EventArgs.Empty)

        ' CheckBox2 is shown only when PuC15 is not "A".
        If PuC15 <> "A" Then
            Me.CheckBox2.Visible = True
        Else
            Me.CheckBox2.Visible = False
        End If

        ComboItemType.BackColor = UnLockColor
        ComboType.BackColor = UnLockColor
        TxtC01ref.BackColor = UnLockColor
        Day1.BackColor = SelectColor
        Day2.BackColor = SelectColor
        ' Invariant culture keeps "/" as the separator whatever the regional settings are. The
        ' range covers the 14 days before today through today.
        Day1.Text = Date.Now.AddDays(-14).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
        Day2.Text = Date.Now.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
        Labelcount.Text = fw("共 ") & "0" & fw(" 筆")

        ImeSet(Me, "TextBox", ImeMode.OnHalf, "", ImeMode.Off)
        ImeSet(Me, "DataGridViewTextBoxColumn", ImeMode.OnHalf, "", ImeMode.Off)
    End Sub

    Private Sub frmItem_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    Private Sub frmItem_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            ' The first non-minimized resize only records the size. Later width changes of more
            ' than 10 pixels pass the recorded width to SubAutoFromX.
            If PrevResizeX = 0 Then
                PrevResizeX = Me.Size.Width
                PrevResizeY = Me.Size.Height
            Else
                If Math.Abs(PrevResizeX - Me.Size.Width) > 10 Then
                    SubAutoFromX(Me, PrevResizeX)
                End If
            End If
            If Me.CurrentAutoScaleDimensions <> Me.AutoScaleDimensions Then Exit Sub '依字型縮放中，控制項稍後才縮放
            ' The group box fills the form minus a 30-pixel margin, and the grid fills the group
            ' box minus 25.
            GroupBox2.Width = Me.Width - 30
            GroupBox2.Height = Me.Size.Height - GroupBox2.Top - 30
            DataGridView4.Height = GroupBox2.Height - DataGridView4.Top - 25
            DataGridView4.Width = GroupBox2.Width - 25
        End If
    End Sub

    ''' <summary>
    ''' 列出這次讀取的蝦皮商品(mystrA01_In)中尚未對應 EzTooL 商品(C01='')的資料，
    ''' 欄位順序與 Col* 索引、設計工具的欄位順序相同。
    ''' </summary>
    Private Sub ShowGrid(Optional ByVal index1 As Integer = 0)
        ' Returns the unmapped Shopee rows together with empty or zero placeholder columns (EZA01,
        ' EZC04, EZC04N, EZGP, EZQty) that the user fills in the grid. CK starts at 0 on every
        ' row.
        Dim strSql As String = ""
        strSql = " select"
        strSql += " 0 as CK  "
        strSql += ",A01"
        strSql += ",'' as EZA01"
        strSql += ",'' as EZC04"
        strSql += ",'' as EZC04N"
        strSql += ",rtrim(C11) as EZC01"
        strSql += ",'' as EZGP"
        strSql += ",C12 as EZC09"
        strSql += ",0 as EZQty"
        strSql += ",rtrim(C07) as C07"
        strSql += ",rtrim(C10) as C10"
        strSql += ",rtrim(C08) as C08"
        strSql += ",rtrim(C09) as C09"
        strSql += ",rtrim(C14) as C14"
        strSql += ",rtrim(C02) as C02"
        strSql += ",rtrim(C03) as C03"
        strSql += " from TBA171 where C01=''"
        ' mystrA01_In is placed into the SQL as it stands, so it must already be a list that the
        ' in(...) clause accepts.
        strSql += " and A01 in(" & mystrA01_In & ")"

        ' Clear removes the rows but keeps the columns, so the refill lines up with the existing
        ' grid columns. The fill runs on AdoConn1's shared command, whose CommandText is replaced
        ' here.
        mydt.Clear()
        AdoConn1.objCmd.CommandText = strSql
        AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
        AdoConn1.objAdapt.Fill(mydt)

        DataGridView4.DataSource = mydt
        DataGridView4.Refresh()
        With DataGridView4
            .RowHeadersWidth = 25
            ' Freezing keeps the checkbox, key, code and name in view while scrolling right.
            ' WinForms also freezes every column to the left of a frozen one.
            .Columns(Colck).Frozen = True
            .Columns(ColA01).Frozen = True
            .Columns(ColEZA01).Frozen = True
            .Columns(ColEZC01).Frozen = True

            .Columns(Colck).HeaderText = ""

            .Columns(ColC14).HeaderText = "蝦皮商店"
            .Columns(ColC07).HeaderText = "蝦皮商品名稱"
            .Columns(ColC10).HeaderText = "規格名稱"
            .Columns(ColC08).HeaderText = "主商品貨號"
            .Columns(ColC09).HeaderText = "商品選項貨號"

            .Columns(ColA01).Visible = False
            .Columns(ColEZQty).Visible = False
            .Columns(ColC02).Visible = False
            .Columns(ColC03).Visible = False
            .Columns(ColEZC04).Visible = False
            .Columns(ColEZGP).Visible = False
            '自動編碼時不顯示商品代碼
            If ComboType.SelectedValue & "" = "A" Then
                .Columns(ColEZA01).Visible = False
            Else
                .Columns(ColEZA01).Visible = True
            End If
            ' Every column is made unsortable, so grid row i stays mydt row i, which the row loop
            ' in CheckBox1_CheckedChanged depends on.
            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Select Case i
                    ' CK keeps its default style and stays editable.
                    Case Colck
                    Case ColEZA01, ColEZC01 '代碼,品名
                        .Columns(i).DefaultCellStyle.BackColor = Fun_Days.UnLockColor
                        .Columns(i).DefaultCellStyle.SelectionBackColor = Fun_Days.UnLockColor
                    Case ColEZC04N '分類名稱
                        .Columns(i).DefaultCellStyle.BackColor = System.Drawing.Color.White
                        .Columns(i).DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
                    Case ColEZGP  '組合品
                        .Columns(i).DefaultCellStyle.BackColor = Fun_Days.SelectColor
                        .Columns(i).DefaultCellStyle.SelectionBackColor = Fun_Days.SelectColor
                        .Columns(i).ReadOnly = True
                    ' EZC09 (from C12) is formatted and coloured as locked but is not set
                    ' read-only, so it can still be edited.
                    Case ColEZC09
                        .Columns(i).DefaultCellStyle.Format = PubNumericGrid
                        .Columns(i).DefaultCellStyle.BackColor = Fun_Days.LockColor
                        .Columns(i).DefaultCellStyle.SelectionBackColor = Fun_Days.LockColor
                    Case Else
                        .Columns(i).DefaultCellStyle.BackColor = Fun_Days.LockColor
                        .Columns(i).DefaultCellStyle.SelectionBackColor = Fun_Days.LockColor
                        .Columns(i).ReadOnly = True
                End Select
            Next
            fw_gridhand(DataGridView4)
        End With
        Labelcount.Text = fw("共 ") & mydt.Rows.Count & fw(" 筆")
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' EndEdit commits the cell being edited so sub2 reads the typed value. An empty grid stops
        ' the update here.
        DataGridView4.EndEdit()
        If DataGridView4.RowCount = 0 Then
            MsgBox_fw(fw("沒有任何資料可新增商品"), MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        sub2()
    End Sub

End Class
