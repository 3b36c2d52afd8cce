''' <summary>
''' Lists rows of TBA171 that have no system code yet (blank C01) and turns the ticked ones into
''' system items in TBA011, linking each back by writing the code into TBA171.C01. A caller runs
''' gHelp, which builds the A01 list and shows the form modally; Load then runs ShowGrid, which
''' fills mydt and binds it to DataGridView4. Grid handlers and the two check boxes edit mydt in
''' place, reaching rows by index, so grid row n and mydt row n must stay the same row. btnUpdate
''' runs sub2, which checks, warns about duplicate links, and writes every ticked row inside one
''' transaction, then reloads the grid. After a commit, gHelp hands myleedit back to the caller as
''' True.
''' </summary>
Public Class frmItemAddplatform
    ''' <summary>
    ''' Width and height recorded on the first resize that is not a minimize; after that,
    ''' frmItem_Resize passes PrevResizeX to SubAutoFromX whenever the width has moved away from it.
    ''' </summary>
    Dim PrevResizeX As Long = 0, PrevResizeY As Long = 0
    ''' <summary>
    ''' DataGridView4_CellClick calls subShowData only while this is 0; it starts at 1.
    ''' </summary>
    Dim myDataFlag As Int16 = 1
    Dim mycnStr As String
    Dim ofd As OpenFileDialog
    Dim tb1 As New DataTable
    Dim xi As Integer = 0
    Dim aReturn(3) As String
    Dim lRetFlag As String
    ''' <summary>
    ''' Holds the rows ShowGrid reads and binds to DataGridView4. The handlers and sub2 reach rows
    ''' by the grid's row index, and ShowGrid disables sorting on every column, which keeps the two
    ''' orders the same.
    ''' </summary>
    Dim mydt As New DataTable
    Const ColImage As Integer = 0
    Dim main_index As Integer = 0
    Dim reload1 As Boolean = False
    Dim P1 As Integer
    ''' <summary>
    ''' While True, the next CellValueChanged only resets it to False and returns without ticking
    ''' the row.
    ''' </summary>
    Dim BTxtC04L As Object = False
    ''' <summary>
    ''' Comma-separated list of A01 values, each already passed through SqlInsert, built by gHelp.
    ''' ShowGrid pastes it inside "A01 in(...)", so it must be set before the form loads.
    ''' </summary>
    Dim mystrA01_In As String = ""
    ''' <summary>
    ''' Last category code and name picked in CellMouseClick; a later right-click on a row with no
    ''' category copies this pair into it.
    ''' </summary>
    Public COLC04 As String = ""
    Public COLC04N As String = ""
    ''' <summary>
    ''' Becomes True only after sub2 commits; gHelp returns it to the caller through leedit.
    ''' </summary>
    Dim myleedit As Boolean

    ''' <summary>
    ''' These positions must match the order of ShowGrid's select list (CK is 0, A01 is 1, and so on
    ''' up to C03 at 15), because both the grid columns and the mydt cells are addressed by them.
    ''' </summary>
    Dim Colck As Int16 = 0
    Dim ColA01 As Int16 = 1
    Dim ColEZA01 As Int16 = 2
    Dim ColEZC04 As Int16 = 3
    Dim ColEZC04N As Int16 = 4
    Dim ColEZC01 As Int16 = 5
    Dim ColEZGP As Int16 = 6
    Dim ColEZC09 As Int16 = 7
    Dim ColEZQty As Int16 = 8
    Dim ColC07 As Int16 = 9
    Dim ColC10 As Int16 = 10
    Dim ColC08 As Int16 = 11
    Dim ColC09 As Int16 = 12
    Dim ColC14 As Int16 = 13
    Dim ColC02 As Int16 = 14
    Dim ColC03 As Int16 = 15

    ''' <summary>
    ''' Value passed into gHelp. sub2 compares TBA171.C14 with it when looking for other rows that
    ''' are already linked to the same code.
    ''' </summary>
    Dim my商店號碼 As String = ""

    ''' <summary>
    ''' Sets up the form and loads the grid, then shows the first row's A01 or clears the detail
    ''' boxes.
    ''' </summary>
    Private Sub frmItem_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim dt As New DataTable
        Label3.Visible = False
        Panel2.Visible = False
        Me.Icon = MBastIn.AppFromIcon()
        SetFontSize(Me)
        Me.WindowState = FormWindowState.Maximized
        ' Both branches set the same group box text. They differ only in CheckBox2, which fills
        ' EZA01 from C09 and is offered only when PuC15 is not "A".
        If PuC15 <> "A" Then
            Me.GroupBox2.Text = "本功能會直接建立新商品在EzTooL，請確認目前EzTooL內尚無下列商品，避免重覆建立"
            Me.CheckBox2.Visible = True
        Else
            Me.GroupBox2.Text = "本功能會直接建立新商品在EzTooL，請確認目前EzTooL內尚無下列商品，避免重覆建立"
            Me.CheckBox2.Visible = False
        End If
        Call UnLocks()
        DataGridView4.Visible = False
        ' The grid stays hidden while ShowGrid runs. Finally shows it again even when the query
        ' fails, and in that case the error is displayed and the grid stays empty.
        Try
            Call ShowGrid()
        Catch ex As Exception
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        Finally
            DataGridView4.Visible = True
        End Try

        ' With rows, the first row's A01 goes to subShowData and the count label reads, for
        ' example, 共 3 筆 for three rows.
        If DataGridView4.RowCount <> 0 Then
            subShowData(DataGridView4.Rows(0).Cells("A01").Value.ToString.Trim)
            Labelcount.Text = fw("共 ") & DataGridView4.RowCount & fw(" 筆")
        Else
            txtA01.Text = ""
            TxtC31.Text = ""
            txtPhoto.Text = ""
        End If

        ImeSet(Me, "TextBox", ImeMode.OnHalf, "", ImeMode.Off)
        ImeSet(Me, "DataGridViewTextBoxColumn", ImeMode.OnHalf, "", ImeMode.Off)
        btnUpdate.Enabled = True
    End Sub
    ''' <summary>
    ''' Entry point for callers. It turns the EZ_platform_id column of bydtid into an SQL IN list,
    ''' shows the form modally, and copies myleedit into leedit when the form closes. Finally
    ''' disposes both mydt and the form, so each instance serves a single call. The function returns
    ''' True on every path, so callers can tell that items were created only from leedit.
    ''' </summary>
    Public Function gHelp(ByVal bydtid As DataTable, ByVal by商店號碼 As String, ByRef leedit As Boolean) As Boolean
        ' titletype decides whether the caption shows the form name in brackets.
        Me.Text = IIf(titletype, "[" & Me.Name & "]", "")
        lRetFlag = "0"
        my商店號碼 = by商店號碼
        Try
            mydt.Clear()
            Dim myIn As String = ""
            ' Each id is trimmed and quoted by SqlInsert, and a comma follows each one. For ids X1
            ' and X2 the loop yields the quoted X1, a comma, the quoted X2, and a trailing comma.
            For i = 0 To bydtid.Rows.Count - 1
                myIn = myIn & String.Format("{0}", SqlInsert(Trim(bydtid.Rows(i)("EZ_platform_id")), False)) & ","
            Next
            ' Drops the trailing comma. With no rows in bydtid, myIn is empty and Substring(0, -1)
            ' throws, so the Catch shows the message and the form is never opened.
            myIn = myIn.Substring(0, myIn.Length - 1)
            mystrA01_In = myIn
            ' Blocks until the form closes. Load runs ShowGrid from here, and ShowGrid needs
            ' mystrA01_In, which is why it is set just above.
            Me.ShowDialog()
            leedit = myleedit
        Catch ex As Exception
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, fw("新增系統商品"))
        Finally
            mydt.Dispose()
            Me.Dispose()
        End Try
        Return True
    End Function


    Private Sub frmItem_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    ''' <summary>
    ''' Keeps the group box and grid filling the form and does nothing while the form is minimized.
    ''' </summary>
    Private Sub frmItem_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            If PrevResizeX = 0 Then
                PrevResizeX = Me.Size.Width
                PrevResizeY = Me.Size.Height
            Else
                ' A width change of 10 pixels or less is not passed to SubAutoFromX.
                If Math.Abs(PrevResizeX - Me.Size.Width) > 10 Then
                    SubAutoFromX(Me, PrevResizeX)
                End If
            End If
            If Me.CurrentAutoScaleDimensions <> Me.AutoScaleDimensions Then Exit Sub '依字型縮放中，控制項稍後才縮放
            ' Example: at a form width of 1200 the group box becomes 1170 wide and the grid 1145,
            ' and the heights follow the same 30 and 25 pixel margins.
            GroupBox2.Width = Me.Width - 30
            GroupBox2.Height = Me.Size.Height - GroupBox2.Top - 30
            DataGridView4.Height = GroupBox2.Height - DataGridView4.Top - 25
            DataGridView4.Width = GroupBox2.Width - 25
            Label3.Top = GroupBox2.Top + GroupBox2.Height + 10
        End If
    End Sub

    ''' <summary>
    ''' Reloads mydt and formats DataGridView4. Besides the stored columns, the query selects
    ''' editing placeholders: CK is 0, EZA01, EZC04, EZC04N and EZGP are empty strings, and EZQty is
    ''' 0. EZC01 starts from C11 as the proposed item name and EZC09 from C12 as the proposed price.
    ''' The user fills these placeholders before sub2 saves.
    ''' </summary>
    Private Sub ShowGrid(Optional ByVal index1 As Integer = 0)
        Dim strSql As String = ""
        Dim gdt As New DataTable
        Dim strwhere As String = ""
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

        ' Only rows whose C01 is blank are listed. Once sub2 writes C01 for the saved rows, the
        ' reload leaves them out of the grid.
        strSql += " from TBA171 where C01=''"
        strSql += " and A01 in(" & mystrA01_In & ")"

        DataGridView4.CurrentCell = Nothing 'Mono 重讀後仍留著已移除資料列的儲存格，表格失去焦點時會出錯
        ' mydt is cleared and refilled in place, so the grid stays bound to the same DataTable
        ' object that the handlers write to.
        mydt.Clear()
        AdoConn1.objCmd.CommandText = strSql
        AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
        AdoConn1.objAdapt.Fill(mydt)

        DataGridView4.DataSource = mydt
        DataGridView4.Refresh()
        With DataGridView4
            .RowHeadersWidth = 25
            ' The tick, code and name columns stay visible while the wide columns to their right
            ' scroll.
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

            If PuC703 = "A" Then
                .Columns(ColEZGP).Visible = False
            Else

                .Columns(ColEZGP).Visible = False

            End If
            ' EZA01 is shown only when PuC15 is not "A", which matches sub2 requiring a typed code
            ' in that case.
            If PuC15 <> "A" Then
                .Columns(ColEZA01).Visible = True
            Else
                .Columns(ColEZA01).Visible = False
            End If
            ' Every column is made unsortable so that grid row n stays mydt row n. Of all the
            ' columns, only CK, EZA01, EZC01, EZC04N and EZC09 remain writable; the rest become
            ' read-only and get the locked color.
            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Select Case i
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
                    ' The price column gets the locked color but stays editable, and it is shown
                    ' with the PubNumericGrid number format.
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
    End Sub
    ''' <summary>
    ''' Returns an empty string for any input.
    ''' </summary>
    Private Function subDel(ByVal strA01 As String, ByVal strC01 As String) As String

        subDel = ""

    End Function
    Private Sub subShowData(ByVal strA01 As String)


    End Sub
    ''' <summary>
    ''' Makes TxtC31 and TxtC01ref editable and gives them the unlocked color. TxtC01ref holds the
    ''' text that linkToExcel strips from the names.
    ''' </summary>
    Private Sub UnLocks()
        TxtC31.BackColor = UnLockColor
        TxtC31.ReadOnly = False
        TxtC01ref.BackColor = UnLockColor
        TxtC01ref.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Saves the ticked rows through sub2 and then repaints each row's text color from its CK
    ''' value.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' This pushes any pending cell edit, and the current row's edit, into mydt before sub2
        ' filters on CK. A row still in edit keeps its new values (CK too) out of the filter.
        DataGridView4.EndEdit()
        BindingContext(mydt).EndCurrentEdit()
        ' An empty grid stops here, before CurrentRow, which would be Nothing, is read.
        If DataGridView4.RowCount = 0 Then
            MsgBox_fw(fw("沒有任何資料可新增商品"), MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        P1 = DataGridView4.CurrentRow.Index
        sub2()
        Try
            ' After a successful save, ShowGrid has reset every CK to 0, so every row turns black.
            ' Any conversion error ends the loop silently.
            For n As Integer = 0 To mydt.Rows.Count - 1
                If CDbl(mydt.Rows(n)("CK").ToString.Trim) = 1 Then
                    DataGridView4.Rows(n).DefaultCellStyle.ForeColor = Fun_Days.GridSelectColor
                    DataGridView4.Rows(n).DefaultCellStyle.SelectionForeColor = Fun_Days.GridSelectColor
                Else
                    DataGridView4.Rows(n).DefaultCellStyle.ForeColor = System.Drawing.Color.Black
                    DataGridView4.Rows(n).DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads A01 from cell 1 of the clicked row and passes it to subShowData.
    ''' </summary>
    Private Sub DataGridView4_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        If myDataFlag = 0 Then
            If DataGridView4.RowCount > 0 Then
                If e.RowIndex >= 0 Then
                    Dim strC31 As String = ""

                    strC31 = DataGridView4.Rows(e.RowIndex).Cells(1).Value
                    subShowData(strC31)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Handles clicks on the category name and item name columns. A right-click toggles the row's
    ''' category and tick, and a left-click on the category name opens the category picker.
    ''' </summary>
    Private Sub DataGridView4_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView4.CellMouseClick
        If e.RowIndex >= 0 AndAlso DataGridView4.Rows.Count > 0 AndAlso mydt.Rows.Count > 0 Then
            Select Case e.ColumnIndex
                Case ColEZC04N, ColEZC01
                    If e.Button = MouseButtons.Right Then
                        ' A row that already has a category code is cleared and unticked. Any
                        ' other row takes the last picked COLC04/COLC04N pair, if there is one,
                        ' and is ticked even when no category has been picked yet.
                        If mydt.Rows(e.RowIndex)(ColEZC04) & "" <> "" Then
                            mydt.Rows(e.RowIndex)(ColEZC04N) = ""
                            mydt.Rows(e.RowIndex)(ColEZC04) = ""
                            mydt.Rows(e.RowIndex)("CK") = 0
                            DataGridView4.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Fun_Days.GridUnSelectColor
                            DataGridView4.Rows(e.RowIndex).DefaultCellStyle.SelectionForeColor = Fun_Days.GridUnSelectColor
                        Else
                            If COLC04 <> "" Then
                                mydt.Rows(e.RowIndex)(ColEZC04N) = COLC04N
                                mydt.Rows(e.RowIndex)(ColEZC04) = COLC04
                            End If

                            mydt.Rows(e.RowIndex)("CK") = 1
                            DataGridView4.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Fun_Days.GridSelectColor
                            DataGridView4.Rows(e.RowIndex).DefaultCellStyle.SelectionForeColor = Fun_Days.GridSelectColor
                        End If
                    Else
                        ' A left-click on the name column does nothing, so the name cell stays
                        ' free for typing.
                        If e.ColumnIndex = ColEZC01 Then
                            Exit Sub
                        End If

                        Dim p As New frmPosEmp
                        Dim sAry() As String = {}
                        Dim strSql As String = ""
                        Dim strwhere As String = ""
                        Dim BackID As String = ""
                        strSql = ""
                        ' The picker lists TBA013 with the trimmed A01 as the returned code and
                        ' "A01 C01" as the shown text, ordered by C02 and then A01.
                        strSql += "Select rtrim(A01) as cNo,rtrim(A01)+' '+C01 as cText From TBA013  order by C02,A01"

                        p.Owner = Me
                        If p.gHelp(BackID, strSql, "請選擇系統商品分類", True, "") Then
                            If BackID.Trim <> "" Then
                                ' BackID comes back as code|_|text. For example, "K01|_|K01 Food"
                                ' puts "K01" into the hidden EZC04 and "K01 Food" into EZC04N, and
                                ' the pair is also remembered for later right-clicks.
                                sAry = Split(BackID, "|_|")
                                mydt.Rows(e.RowIndex)(ColEZC04N) = sAry(1)
                                mydt.Rows(e.RowIndex)(ColEZC04) = sAry(0)

                                COLC04 = sAry(0)
                                COLC04N = sAry(1)
                                mydt.Rows(e.RowIndex)("CK") = "1"
                                DataGridView4.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Fun_Days.GridSelectColor
                                DataGridView4.Rows(e.RowIndex).DefaultCellStyle.SelectionForeColor = Fun_Days.GridSelectColor
                            End If
                        End If
                    End If
            End Select
        End If
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    End Sub

    ''' <summary>
    ''' Sets every row's CK to match CheckBox1 and recolors each row, showing progress in Panel2.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Maximum is one more than the row count, so the per-row step from BP1 stays in range.
        ' With 5 rows, Maximum is 6 and Value ends at 5.
        ProgressBar1.Maximum = mydt.Rows.Count + 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        Label14.Text = mydt.Rows.Count
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()
        Panel2.Visible = True
        Panel2.Refresh()
        For n As Integer = 0 To mydt.Rows.Count - 1
            mydt.Rows(n)("CK") = CheckBox1.Checked
            If CDbl(mydt.Rows(n)("CK").ToString.Trim) = 1 Then
                DataGridView4.Rows(n).DefaultCellStyle.ForeColor = Fun_Days.GridSelectColor
                DataGridView4.Rows(n).DefaultCellStyle.SelectionForeColor = Fun_Days.GridSelectColor
            Else
                DataGridView4.Rows(n).DefaultCellStyle.ForeColor = System.Drawing.Color.Black
                DataGridView4.Rows(n).DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
            End If
            BP1(1)
        Next
        ProgressBar1.Value = 0
        Label14.Text = "0"
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()
        Panel2.Visible = False
        Panel2.Refresh()
    End Sub

    Private Sub btnQry_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Advances the bar and the counter label by one. Label11 is parsed back into a number, so it
    ''' must hold "0" before a run starts. The Try swallows the exception ProgressBar throws if
    ''' Value would pass Maximum.
    ''' </summary>
    Private Sub BP1(ByVal step1 As Integer)
        Try
            If step1 = 1 Then
                '進度
                ProgressBar1.Value += 1
                ProgressBar1.Refresh()
                Label11.Text = Convert.ToInt32(Label11.Text) + 1
                Label11.Refresh()
                Label12.Text = " / "
                Label12.Refresh()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Reloads the grid and hides the progress panel.
    ''' </summary>
    Private Sub BN1()
        Call ShowGrid()
        ProgressBar1.Value = 0
        Panel2.Visible = False
    End Sub
    Private Sub sub1()


    End Sub
    ''' <summary>
    ''' Same step as BP1 but without a Try, so an out-of-range Value would raise into the caller.
    ''' sub2 sets Maximum to the row count plus one, which keeps it in range.
    ''' </summary>
    Private Sub BP2P(ByVal step1 As Integer)
        If step1 = 1 Then
            '進度
            ProgressBar1.Value += 1
            ProgressBar1.Refresh()
            Label11.Text = Convert.ToInt32(Label11.Text) + 1
            Label11.Refresh()
            Label12.Text = " / "
            Label12.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Hides the panel, refreshes the row count label and shows the success message.
    ''' </summary>
    Private Sub BP2E()
        Panel2.Visible = False
        Labelcount.Text = fw("共 ") & mydt.Rows.Count & fw(" 筆")
        MsgBox_fw(fw("整批修改成功"), MsgBoxStyle.OkOnly, "")
        ProgressBar1.Value = 0
    End Sub
    ''' <summary>
    ''' Saves every ticked row in one transaction. It checks codes, lists possible duplicate links
    ''' and asks for confirmation, then handles each row in turn: it links the row to an existing
    ''' TBA011 item or inserts a new one, and writes the code into TBA171.C01. Any Err.Raise or
    ''' database error jumps to the outer Catch, which rolls back the work done for earlier rows
    ''' too.
    ''' </summary>
    Private Sub sub2()
        Dim mySQL As String = ""
        Dim mySQL1 As String = ""
        Dim mySQL2 As String = ""
        Dim mySQLFlag As Boolean = False
        Dim dt As New DataTable
        ' The selected rows are copied into dt through a view of their own. Setting or clearing
        ' mydt.DefaultView.RowFilter (the view the grid shows) made Mono rebuild the grid's rows and
        ' write the cell it then edited into whichever row stood there: a price or a tick landed on
        ' another row.
        dt = New DataView(mydt, "CK=1", "", DataViewRowState.CurrentRows).ToTable
        ' With nothing ticked the method returns before any transaction is opened.
        If dt.Rows.Count = 0 Then
            MsgBox_fw(fw("沒有選取任何資料。"), MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ProgressBar1.Maximum = dt.Rows.Count + 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        Label14.Text = dt.Rows.Count
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()
        Panel2.Visible = True
        Panel2.Refresh()

        Dim mystring1 As New System.Text.StringBuilder
        ' From here on, every path must end the transaction: the No answer rolls back, the success
        ' path commits, and the outer Catch rolls back.
        AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction

        Try


            Dim err1 As String = ""
            Dim errMsg As String = ""
            Dim tmpI As Integer

            Dim strA101 As String = ""
            Dim strEZA01 As String = ""
            Dim strEZC04 As String = ""
            Dim strEZC01 As String = ""
            Dim strC01 As String = ""

            Dim strC11 As String = ""

            Dim dt2 As DataTable
            Dim strWhere As String = ""

            ' When PuC15 is not "A", every ticked row needs a typed EZA01. A single blank row
            ' aborts before anything is written.
            If PuC15 <> "A" Then
                '檢查系統商品代碼是否相同，相同不允許儲存
                Dim dt4 As New DataTable
                ' The filter is applied to the copy dt, not to mydt, and is cleared again before
                ' the error is raised.
                dt.DefaultView.RowFilter = "EZA01=''"
                dt4 = dt.DefaultView.ToTable
                If dt4.Rows.Count > 0 Then
                    dt.DefaultView.RowFilter = ""
                    Err.Description = "商品代碼 系統設定【自行編碼】" & vbCrLf2 &
                        "有勾選資料,請輸入【系統商品代碼】。"
                    Err.Raise(1)
                End If

                dt.DefaultView.RowFilter = ""
            End If

            '重覆資料顯示
            Dim query = dt.AsEnumerable.GroupBy(Function(delv) delv("EZA01")).Where(Function(grp) grp.Count > 1)

            If query.Count > 0 Then
                For Each x In query
                    ' Blank codes also group together, but this filter skips them, so rows that
                    ' are simply uncoded are not reported.
                    For Each y In From delv In dt
                                  Where delv("EZA01").ToString.Trim = x.Key.ToString.Trim And delv("EZA01").ToString.Trim <> ""

                        strC01 = "EzTooL商品代號:" & Trim(y("EZA01") & "")
                        strC01 += " 蝦皮商品:" & Trim(y("C07").ToString & "")
                        strC01 += " 規格:" & Trim(y("C10").ToString & "")
                        strC01 += " 主商品貨號:" & Trim(y("C08").ToString & "")
                        strC01 += " 商品選項貨號:" & Trim(y("C09").ToString & "")
                        mystring1.AppendLine(strC01)
                    Next
                Next
            End If

            Dim strWhere2 As String = ""
            Dim dt22 As New DataTable
            ' Second check: for each non-blank code, it looks in TBA171 for rows of the same store
            ' (C14) and the same C13 value that already carry this code as C01. A row counts as
            ' another row when its C02 or C03 differs from this row's values.
            For m As Integer = 0 To dt.Rows.Count - 1
                strA101 = Trim(dt.Rows(m)("A01"))
                strEZA01 = Trim(dt.Rows(m)("EZA01"))
                Dim errString As String = ""
                If strEZA01.Trim <> "" Then
                    strWhere = " select A01 from TBA171 "
                    strWhere += " where C01='" & Replace(strEZA01, "'", "''") & "'"
                    strWhere += " and C13='shopee'"
                    strWhere += " and C14='" & Replace(my商店號碼, "'", "''") & "'"

                    strWhere += " and (C02<>'" & Replace(dt.Rows(m)("C02") & "", "'", "''") & "' or C03<>'" & Replace(dt.Rows(m)("C03") & "", "'", "''") & "')"
                    dt2 = AdoConn1.GetDataTable(AdoConn1, strWhere, strWhere2)
                    If dt2.Rows.Count >= 1 Then
                        strC01 = "EzTooL商品代號:" & strEZA01.Trim
                        strC01 += " 蝦皮商品:" & Trim(dt.Rows(m)("C07"))
                        strC01 += " 規格:" & Trim(dt.Rows(m)("C10"))
                        strC01 += " 主商品貨號:" & Trim(dt.Rows(m)("C08"))
                        strC01 += " 商品選項貨號:" & Trim(dt.Rows(m)("C09"))
                        mystring1.AppendLine(strC01)
                    End If
                End If
            Next


            ' The list window is opened inside its own Try, so a failure to open it does not stop
            ' the save.
            Try
                If mystring1.Length > 0 Then
                    fun_sbTxtopen(fw("以下為 【蝦皮商店碼】:" & my商店號碼.Trim & " 蝦皮商品重覆比對到EzTooL商品代碼，如果確認新增將導至2個以上的蝦皮商品，比對到同一個EzTooL商品"), mystring1)
                End If
            Catch ex As Exception

            End Try


            ' Any listed row requires an explicit Yes. On No, nothing has been written yet, so the
            ' rollback only ends the transaction.
            If mystring1.Length > 0 Then
                If MsgBox_fw("按【確定】，可能會造成2個以上的蝦皮商品，比對到同一個EzTooL商品" & _
                             vbCrLf2 & "是否確認新增商品至EzTooL內?", vbYesNo, PuMsgHand) = vbNo Then
                    Panel2.Visible = False
                    Panel2.Refresh()
                    AdoConn1.objCmd.Transaction.Rollback()
                    Exit Sub
                End If

            End If

            For m As Integer = 0 To dt.Rows.Count - 1

                Call BP2P(1)

                strA101 = Trim(dt.Rows(m)("A01"))
                strEZA01 = Trim(dt.Rows(m)("EZA01"))
                strEZC04 = Trim(dt.Rows(m)("EZC04"))
                strEZC01 = Trim(dt.Rows(m)("EZC01"))
                ' The price is rounded to intRound places before it is checked and inserted.
                Dim strEZC09 As String = RoundS(Trim(dt.Rows(m)("EZC09")), intRound)
                If PuC15 <> "A" Then
                    If strEZA01.Trim = "" Then
                        Err.Description = "商品代碼系統設定【自行編碼】" & vbCrLf2 &
                        "系統商品代碼必須輸入!!"
                        Err.Raise(1)
                    End If
                End If
                ' Codes are compared and stored in upper case.
                strEZA01 = strEZA01.ToUpper
                Dim strCheckA01 As String = ""
                ' If the code already exists in TBA011, the row is only linked: TBA171.C01 gets
                ' the code and no item is inserted. A blank code skips the lookup, so the row goes
                ' on to be created.
                If strEZA01.Trim <> "" Then
                    strWhere = " select A01 from TBA011 "
                    strWhere += String.Format(" where A01={0}", SqlInsert(strEZA01, False))
                    strCheckA01 = AdoConn1.GetData(AdoConn1, strWhere, False)
                End If

                If strCheckA01.Trim <> "" Then
                    strWhere = String.Format(" update TBA171 set C01={0}", SqlInsert(strEZA01, False))
                    strWhere += String.Format(" where A01={0}", SqlInsert(Trim(dt.Rows(m)("A01")), False))
                    AdoConn1.objCmd.CommandText = strWhere
                    AdoConn1.objCmd.ExecuteNonQuery()
                    Continue For
                End If

                strEZA01 = upDatafineName(strEZA01, 1)

                ' A False result from fun_newItem_strCodeGet aborts the whole save with the text
                ' it placed in errMsg.
                If fun_newItem_strCodeGet("系統商品代碼", strEZA01, errMsg, Trim(dt.Rows(m)("EZA01"))) = False Then
                    Err.Description = errMsg
                    Err.Raise(1)
                End If

                ' A new item needs a category. The message names the item so that the user can
                ' find the row.
                If strEZC04.Trim = "" Then
                    Err.Description = "商品分類必須選擇。" & vbCrLf2 &
                       strEZC01
                    Err.Raise(1)
                End If

                ' The messages from all four checks are joined, and any non-blank result aborts.
                ' The limits passed are PuC730 for the code, 200 for the name and 12 for the
                ' price.
                errMsg = ChackFun.ChackData(strEZA01, "系統商品代碼", PuC730, True)
                errMsg += ChackDatafineName(strEZA01, "系統商品代碼", 1)
                errMsg += ChackFun.ChackData(strEZC01, "商品名稱", 200, True)
                errMsg += ChackFun.ChackNumeric(strEZC09, "售價", 12, False)
                If errMsg.Trim <> "" Then
                    Err.Description = errMsg
                    Err.Raise(1)
                End If
                strEZA01 = UCase(strEZA01)


                ' The insert is positional. The list has 56 columns, and exactly 56 values follow
                ' in the same order, so adding or removing a column here means changing the value
                ' lines to match.
                Dim strFil31 As String = "A01,C01,C03,C04,C05"
                strFil31 += ",C06,C07,C09,C10"
                strFil31 += ",C17"
                strFil31 += ",C22,C23"
                strFil31 += ",C24,C25,C27,C28,C29,C30,C31,C32,C33"
                strFil31 += ",C34,C35,C36,C37,C38,C39,C40,C41,C42"
                strFil31 += ",C43,C44,C45,C46,C47,C48,C49,C50,C51,C52,C53,C54,C55,C56,C57"
                strFil31 += ",C58,C59,C60,C61,C62,C63,C64,C65,C66,C67,C68"

                strWhere = " insert into TBA011 (" & strFil31 & ") values ("

                strWhere += SqlInsert(strEZA01, False) & ","            'A01
                strWhere += SqlInsert(strEZC01, False) & ","            'C01
                strWhere += SqlInsert("", False) & ","          'C03
                strWhere += SqlInsert(strEZC04, False) & ","         'C04
                strWhere += SqlInsert("0", True) & ","            'C05
                strWhere += SqlInsert("0", True) & ","            'C06
                ' C07 is written empty whatever PuC101 holds.
                If PuC101 = "A" Then
                    strWhere += SqlInsert("", False) & ","          'C07
                Else
                    strWhere += SqlInsert("", False) & ","          'C07
                End If

                ' C09 receives the rounded price formatted by FormatRound.
                strWhere += SqlInsert(FormatRound(strEZC09, False), True) & ","          'C09
                strWhere += SqlInsert("", True) & ","            'C10

                strWhere += SqlInsert("", False) & ","           'C17
                strWhere += SqlInsert(Cdays, False) & ","         'C22
                strWhere += SqlInsert(Cdays, False) & ","         'C23

                strWhere += SqlInsert(strUserName, False) & ","          'C24
                strWhere += SqlInsert("", False) & ","          'C25

                strWhere += SqlInsert("", False) & ","          'C27
                strWhere += SqlInsert("Y", False) & ","            'C28
                strWhere += SqlInsert("Y", False) & ","            'C29

                strWhere += SqlInsert("", False) & ","          'C30
                strWhere += SqlInsert("", False) & ","          'C31
                strWhere += SqlInsert("0", True) & ","      'C32
                strWhere += SqlInsert("0", True) & ","      'C33
                strWhere += SqlInsert("0", True) & ","      'C34
                strWhere += SqlInsert("2000/01/01", False) & ","       'C35
                strWhere += SqlInsert(FormatRound("0", False), True) & ","    'C36
                strWhere += SqlInsert(FormatRound("0", False), True) & ","    'C37
                strWhere += SqlInsert("", False) & ","       'C38
                strWhere += SqlInsert("", False) & ","          'C39
                strWhere += SqlInsert("", False) & ","          'C40
                strWhere += SqlInsert(ctime3(), False) & ","    'C41
                ' The unlabeled values continue the list in order: this line is C42, the next two
                ' are C43 and C44, and the String.Format lines run from C45 to C68.
                strWhere += SqlInsert("", False) & ","
                strWhere += SqlInsert("", False) & ","
                strWhere += SqlInsert("", False) & ","

                strWhere += String.Format("{0},", SqlInsert("0", True))
                strWhere += String.Format("{0},", SqlInsert("0", True))
                strWhere += String.Format("{0},", SqlInsert("0", True))
                strWhere += String.Format("{0},", SqlInsert("Y", False))
                strWhere += String.Format("{0},", SqlInsert("0", True))
                strWhere += String.Format("{0},", SqlInsert("0", True))
                strWhere += String.Format("{0},", SqlInsert("", False))
                strWhere += String.Format("{0},", SqlInsert("", False))
                strWhere += String.Format("{0},", SqlInsert("", False))
                strWhere += String.Format("{0},", SqlInsert("N", False))
                strWhere += String.Format("{0},", SqlInsert("N", False))
                strWhere += String.Format("{0},", SqlInsert("N", False))
                strWhere += String.Format("{0},", SqlInsert("N", False))
                strWhere += String.Format("{0},", SqlInsert("", False))
                strWhere += String.Format("{0},", SqlInsert("N", False))
                strWhere += String.Format("{0},", SqlInsert("N", False))
                ' These two lines fill C61 and C62 with dayHms, and the next two fill C63 and C64
                ' with PubLoginID.
                strWhere += String.Format("{0},", SqlInsert(dayHms, False))
                strWhere += String.Format("{0},", SqlInsert(dayHms, False))
                strWhere += String.Format("{0},", SqlInsert(PubLoginID, False))
                strWhere += String.Format("{0},", SqlInsert(PubLoginID, False))
                strWhere += String.Format("{0},", SqlInsert("", False))
                strWhere += String.Format("{0},", SqlInsert("", False))
                strWhere += String.Format("{0},", SqlInsert("", False))
                strWhere += String.Format("{0})", SqlInsert("", False))

                AdoConn1.objCmd.CommandText = strWhere
                AdoConn1.objCmd.ExecuteNonQuery()

                ' Links the TBA171 row to the item just inserted.
                strWhere = String.Format(" update TBA171 set C01={0}", SqlInsert(strEZA01, False))
                strWhere += String.Format(" where A01={0}", SqlInsert(Trim(dt.Rows(m)("A01")), False))
                AdoConn1.objCmd.CommandText = strWhere
                AdoConn1.objCmd.ExecuteNonQuery()

                ' Called for each new item with AdoConn1 while the transaction is still open.
                subTBBCostAvg(AdoConn1, strEZA01, "0")
            Next


            If PuC41 = "Y" Then
            End If

            ' Reached only when every ticked row has been linked or inserted, so either all rows
            ' are saved or none are.
            AdoConn1.objCmd.Transaction.Commit()

            myleedit = True
            ' The reload runs in its own Try, so a failure here cannot reach the outer Catch and
            ' its Rollback after the commit.
            Try
                Call ShowGrid()
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Undoes the inserts and links of every earlier row in this run, then shows the error
            ' through ShowMsg.
            AdoConn1.objCmd.Transaction.Rollback()
            Err.Description = Err.Description
            ShowMsg(Me, ex, Err, "", False)
        End Try
        ' Runs after both success and failure. The early returns above hide the panel themselves
        ' or never showed it.
        Panel2.Visible = False
        Panel2.Refresh()
    End Sub
    ''' <summary>
    ''' Handling the event with an empty body keeps the grid from showing its default data error
    ''' dialog.
    ''' </summary>
    Private Sub DataGridView4_DataError(sender As Object, e As Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView4.DataError

    End Sub

    ''' <summary>
    ''' A click on the tick box commits the edit and recolors the current row from mydt's CK, read
    ''' by the grid's row index.
    ''' </summary>
    Private Sub DataGridView4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick
        If DataGridView4.RowCount > 0 AndAlso DataGridView4.CurrentCell.RowIndex >= 0 Then
            DataGridView4.EndEdit()
            If e.ColumnIndex = 0 Then
                If CDbl(mydt.Rows(DataGridView4.CurrentRow.Index)(0).ToString.Trim) = 1 Then
                    DataGridView4.Rows(DataGridView4.CurrentRow.Index).DefaultCellStyle.ForeColor = Fun_Days.GridSelectColor
                    DataGridView4.Rows(DataGridView4.CurrentRow.Index).DefaultCellStyle.SelectionForeColor = Fun_Days.GridSelectColor
                Else
                    DataGridView4.Rows(DataGridView4.CurrentRow.Index).DefaultCellStyle.ForeColor = System.Drawing.Color.Black
                    DataGridView4.Rows(DataGridView4.CurrentRow.Index).DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Any edit outside column 0 ticks the row. Changes to column 0 are ignored here, so the tick
    ''' written by this handler does not re-enter this branch.
    ''' </summary>
    Private Sub DataGridView4_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellValueChanged
        If e.RowIndex >= 0 AndAlso DataGridView4.RowCount > 0 AndAlso DataGridView4.CurrentCell.RowIndex >= 0 Then
            If CBool(BTxtC04L) = True Then
                BTxtC04L = False
                Exit Sub
            End If

            If e.ColumnIndex <> 0 Then
                mydt.Rows(DataGridView4.CurrentRow.Index)(0) = 1
                DataGridView4.Rows(DataGridView4.CurrentRow.Index).DefaultCellStyle.ForeColor = Fun_Days.GridSelectColor
                DataGridView4.Rows(DataGridView4.CurrentRow.Index).DefaultCellStyle.SelectionForeColor = Fun_Days.GridSelectColor

                Select Case e.ColumnIndex
                    Case ColEZC04
                        Dim i1 As Integer
                        ' With more than one ticked row, a new category value can be copied to
                        ' every ticked row after the user confirms with OK.
                        If mydt.AsEnumerable.Where(Function(x) x("CK") = "1").Count > 1 Then
                            If mydt.Rows(DataGridView4.CurrentRow.Index)(0) = 1 Then
                                If MsgBox_fw("是否將其他選項變更為同一值", MsgBoxStyle.OkCancel, "") = MsgBoxResult.Ok Then
                                    For i1 = 0 To mydt.Rows.Count - 1
                                        If mydt.Rows(i1)(0) = 1 Then
                                            mydt.Rows(i1)(e.ColumnIndex) = mydt.Rows(DataGridView4.CurrentRow.Index)(e.ColumnIndex)
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Case ColEZC01
                        ' Clearing the name also clears the code, the category and the combination
                        ' mark, so the row no longer points at an item.
                        If Trim(DataGridView4(ColEZC01, e.RowIndex).Value) = "" Then
                            mydt.Rows(e.RowIndex)(ColEZA01) = ""
                            mydt.Rows(e.RowIndex)(ColEZC04) = ""
                            mydt.Rows(e.RowIndex)(ColEZGP) = ""

                        End If

                    Case ColEZA01

                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click on EZA01 opens frmItemQuest to pick an existing item and copies its code,
    ''' name and category (sAry 1 to 3) into the row. On EZGP the same picker opens with its sixth
    ''' argument True, and the row is also marked 組合品. Any errors are swallowed.
    ''' </summary>
    Private Sub DataGridView4_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellDoubleClick
        If e.RowIndex >= 0 AndAlso DataGridView4.RowCount > 0 AndAlso DataGridView4.CurrentCell.RowIndex >= 0 Then
            Dim sAry() As String = Nothing
            Dim sAry2() As String = Nothing
            Dim dt As New DataTable
            Dim strDtWhere As String = ""
            Dim strDtOrder As String = ""
            Select Case e.ColumnIndex
                Case ColEZA01

                    Try
                        ReDim sAry(6)
                        ReDim sAry2(4)
                        Dim strColck As String = ""
                        Dim p As New frmItemQuest
                        Dim bl3 As Boolean = False
                        If p.gHelp(sAry, sAry2, dt, strDtWhere, strDtOrder, False, strColck, False, bl3) Then
                            mydt.Rows(e.RowIndex)(ColEZA01) = Trim(sAry(1))
                            mydt.Rows(e.RowIndex)(ColEZC01) = Trim(sAry(2))
                            mydt.Rows(e.RowIndex)(ColEZC04) = Trim(sAry(3))
                            mydt.Rows(e.RowIndex)(ColEZGP) = ""
                        End If
                    Catch ex As Exception
                    End Try
                Case ColEZGP
                    Try
                        ReDim sAry(6)
                        ReDim sAry2(4)
                        Dim strColck As String = ""
                        Dim p As New frmItemQuest
                        Dim bl3 As Boolean = False
                        If p.gHelp(sAry, sAry2, dt, strDtWhere, strDtOrder, True, strColck, False, bl3) Then
                            mydt.Rows(e.RowIndex)(ColEZA01) = Trim(sAry(1))
                            mydt.Rows(e.RowIndex)(ColEZC01) = Trim(sAry(2))
                            mydt.Rows(e.RowIndex)(ColEZC04) = Trim(sAry(3))
                            mydt.Rows(e.RowIndex)(ColEZGP) = fw("組合品")
                        End If
                    Catch ex As Exception
                    End Try

            End Select
        End If

    End Sub
    ''' <summary>
    ''' Commits any pending edit, then counts the grid rows whose tick cell equals 1.
    ''' </summary>
    Private Function count_fun() As Integer
        Dim mycount As Integer = 0
        DataGridView4.EndEdit()
        For i = 0 To DataGridView4.RowCount - 1
            If DataGridView4.Rows(i).Cells(0).Value = 1 Then
                mycount = mycount + 1
            End If
        Next
        count_fun = mycount
    End Function
    Private Sub ComboC35_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)

        Call ShowGrid()
    End Sub
    Private Sub DataGridView4_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridView4.CurrentCellDirtyStateChanged
        ' Commits each tick as soon as the cell becomes dirty, so mydt and CellValueChanged see it
        ' without the user leaving the cell.
        DataGridView4.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub
    ''' <summary>
    ''' Handles the image for txtA01 when nothing is ticked, and otherwise for each ticked row's A01
    ''' from cell 1. For A01 P100 the target is Apppath\Image\ItemP100, with ItemP100Temp used as
    ''' the scratch file. An existing txtPhoto file is checked by fun_ImgCh, where True skips it,
    ''' then compressed into the Temp file, uploaded when PubDBType is MSSQL, copied over the
    ''' target, and the Temp file deleted. A blank txtPhoto deletes the existing target instead.
    ''' </summary>
    Private Sub picup_sql()
        If count_fun() = 0 Then
            Dim lngC121 As Long = 0
            Dim myin As Integer = 1

            Dim FilePath1 As String = Apppath & "\" & "Image\" & "Item" & txtA01.Text.Trim
            Dim FilePath As String
            FilePath = txtPhoto.Text.Trim
            '----啟用圖--
            If txtPhoto.Text.Trim <> "" Then
                If My.Computer.FileSystem.FileExists(txtPhoto.Text.Trim) Then
                    '讀取照片
                    If fun_ImgCh(FilePath, FilePath1) = True Then
                        Exit Sub
                    End If
                    If fun_ImageZip(FilePath, FilePath1 & "Temp", True) = False Then
                        Exit Sub
                    End If
                    Select Case PubDBType
                        Case "MSSQL"
                            Call fun_fileUp("A", "Item" & txtA01.Text.Trim, FilePath1 & "Temp", FilePath1)
                        Case "File"
                    End Select

                    My.Computer.FileSystem.CopyFile(FilePath1 & "Temp", FilePath1, True)

                    '刪除圖檔
                    My.Computer.FileSystem.DeleteFile(FilePath1 & "Temp")
                End If
            Else
                If My.Computer.FileSystem.FileExists(FilePath1) Then
                    '刪除圖檔
                    My.Computer.FileSystem.DeleteFile(FilePath1)
                End If
            End If
        Else
            For ii = 0 To DataGridView4.RowCount - 1
                Dim lngC121 As Long = 0
                Dim myin As Integer = 1
                If DataGridView4.Rows(ii).Cells(0).Value = 1 Then
                    Dim FilePath1 As String = Apppath & "\" & "Image\" & "Item" & DataGridView4.Rows(ii).Cells(1).Value.Trim
                    Dim FilePath As String
                    FilePath = txtPhoto.Text.Trim
                    '----啟用圖--
                    If txtPhoto.Text.Trim <> "" Then
                        If My.Computer.FileSystem.FileExists(txtPhoto.Text.Trim) Then
                            '讀取照片
                            If fun_ImgCh(FilePath, FilePath1) = True Then
                                Continue For
                            End If
                            If fun_ImageZip(FilePath, FilePath1 & "Temp", True) = False Then
                                Continue For
                            End If
                            Select Case PubDBType
                                Case "MSSQL"
                                    Call fun_fileUp("A", "Item" & DataGridView4.Rows(ii).Cells(1).Value.Trim, FilePath1 & "Temp", FilePath1)
                                Case "File"
                            End Select

                            My.Computer.FileSystem.CopyFile(FilePath1 & "Temp", FilePath1, True)

                            '刪除圖檔
                            My.Computer.FileSystem.DeleteFile(FilePath1 & "Temp")
                        End If
                    Else
                        If My.Computer.FileSystem.FileExists(FilePath1) Then
                            '刪除圖檔
                            My.Computer.FileSystem.DeleteFile(FilePath1)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes the text in TxtC01ref from every non-blank proposed name. With "[new]" in the box,
    ''' "[new] Cup" becomes " Cup", and the result is not trimmed again. Any error ends the loop
    ''' silently.
    ''' </summary>
    Private Sub linkToExcel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkToExcel.LinkClicked
        If mydt.Rows.Count > 0 AndAlso TxtC01ref.Text <> "" Then
            Dim ReC31 As String = TxtC01ref.Text.Trim
            Dim StrC31 As String = ""
            Try
                For indx As Integer = 0 To mydt.Rows.Count - 1
                    If Trim(mydt.Rows(indx)("EZC01")) <> "" Then
                        StrC31 = Trim(mydt.Rows(indx)("EZC01"))
                        mydt.Rows(indx)("EZC01") = StrC31.Replace(ReC31, "")
                    End If
                Next

            Catch ex As Exception

            End Try

        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills EZA01 on every row, ticked or not, from that row's C09 after passing it through
    ''' fun_代碼加工_符号_蝦皮API. This happens whether the box was just checked or unchecked, and progress
    ''' shows in Panel2 as in CheckBox1.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ProgressBar1.Maximum = mydt.Rows.Count + 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        Label14.Text = mydt.Rows.Count
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()
        Panel2.Visible = True
        Panel2.Refresh()
        For n As Integer = 0 To mydt.Rows.Count - 1
            Dim strMyCode As String = Trim(mydt.Rows(n)("C09") & "")
            '蝦皮自行換碼
            fun_代碼加工_符號_蝦皮API("shopee_API", strMyCode)
            mydt.Rows(n)("EZA01") = strMyCode
            BP1(1)
        Next
        ProgressBar1.Value = 0
        Label14.Text = "0"
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()
        Panel2.Visible = False
        Panel2.Refresh()
    End Sub
End Class
