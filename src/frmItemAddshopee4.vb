' Lets the user pick a Shopee shop and list its local product-mapping rows from TBA171, joined to
' TBA011 for the EZ product name, in a grid. ShowGrid builds the query into a work table. When a
' status filter is chosen, it calls fun_spinv to fetch live item statuses from the Shopee API,
' matches them back row by row, and keeps only the matching status in the shared table mydt. The
' export routine, the invalid-code cleanup and the cell-click remapping all work from mydt, so a
' query must run first. The Col* index fields must stay in step with the column order of
' ShowGrid's SELECT, because they index both the grid and mydt.
Option Explicit On
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.HSSF.Extractor
Imports System.Threading.Thread
Imports System.ComponentModel
Imports ShopeeSdkV2
Imports ShopeeSdkV2.Models
Imports ShopeeSdkV2.Models.Core
Imports ShopeeSdkV2.Models.Product
Public Class frmItemAddshopee4
    ''' <summary>
    ''' Holds the form width from the first Resize event, which serves as the baseline for later
    ''' automatic rescaling; zero means no baseline has been taken yet.
    ''' </summary>
    Private PrevResizeX As Int64 = 0
    Private PrevResizeY As Int64 = 0
    ''' <summary>
    ''' Used as the value for the C13 filter in ShowGrid, so only rows for this platform key are
    ''' listed.
    ''' </summary>
    Private myEz平台key As String = "shopee"
    Private lReturn As Boolean = False
    Private aReturn As String()
    Private lRetFlag As String
    ''' <summary>
    ''' Shared result set: ShowGrid replaces it and binds it to the grid, sub1 exports it,
    ''' LinkLabel6 collects its A01 values, and the cell-click handler writes edited codes back into
    ''' it by grid row index.
    ''' </summary>
    Dim mydt As New DataTable
    Const ColImage = 0
    ''' <summary>
    ''' Filled by gHelp before the form loads; Load preselects this value in ComboAPID unless it is
    ''' "0".
    ''' </summary>
    Private my商店號碼 As String = ""
    ''' <summary>
    ''' Column positions follow the SELECT order in ShowGrid: 0 蝦皮碼A, 1 蝦皮碼B, 2 蝦皮碼C, 3 product
    ''' name, 4 spec name, 5 and 6 the two item numbers, 7 EZ code, 8 EZ name, 9 shop, 10 spState.
    ''' Reordering the SELECT without changing these breaks hiding, freezing and the cell-click
    ''' write-back.
    ''' </summary>
    Private ColA01 = 0
    Private ColC02 As Object = 1
    Private ColC03 As Object = 2
    Private ColC07 As Object = 3
    Private ColC10 As Object = 4
    Private ColC08 As Object = 5
    Private ColC09 As Object = 6
    Private ColC01 As Object = 7
    Private ColC01Name As Object = 8
    Private ColC14 As Object = 9
    Private ColspState As Short = 10

    ''' <summary>
    ''' Entry point for callers: stores the shop number as text so Load can preselect it, then shows
    ''' the form modally. An exception from the dialog is shown in a message box instead of being
    ''' passed on, and the result is True in every case.
    ''' </summary>
    Public Function gHelp(ByVal bylong平台帳號 As Long) As Boolean
        Me.Text = IIf(titletype = True, "[" & Me.Name & "]", "") & _
             "" & "匯出"
        my商店號碼 = bylong平台帳號.ToString
        Try
            Me.ShowDialog()
        Catch ex As Exception
            Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, fw("匯出資料"))
        End Try
        Return True
    End Function


    Private Sub frmItemWHSaleOutput_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' A form shown with ShowDialog is not disposed when it closes, so the form disposes itself
        ' here.
        Me.Dispose()
    End Sub

    Private Sub frmItemQuest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSql As String
        Dim lcnt As String
        Dim xValue(0) As String
        Dim xName(0) As String

        Me.Icon = AppFromIcon()
        Call Fun_frmAuto.SetFontSize(Me)
        Me.WindowState = FormWindowState.Maximized
        xValue(0) = "" : xName(0) = "請選擇商店"
        ' Counts TBA142 rows only to choose how the shop list is built: with one or more rows the
        ' list gets a leading blank "請選擇商店" entry; otherwise the same query fills it with no extra
        ' entry.
        strSql = " select count(*) from TBA142"
        lcnt = Fun_App.CDBL_X(AdoConn1.GetData(AdoConn1, strSql, False))
        If Fun_App.CDBL_X(lcnt) >= 1 Then
            ComboLists(ComboAPID, "Select A02 as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02", "", xValue, xName)
            ' "0" means the caller gave no particular shop, so the combo keeps its default
            ' selection.
            If my商店號碼 <> "0" Then
                ComboAPID.SelectedValue = my商店號碼
            End If
        Else
            ComboLists(ComboAPID, "Select A02 as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02", "", Nothing, Nothing)
            If my商店號碼 <> "0" Then
                ComboAPID.SelectedValue = my商店號碼
            End If
        End If

        ' Filter for the EZ mapping: blank applies no filter, "A" keeps rows whose C01 is
        ' non-empty, and "B" keeps rows whose C01 is empty (see ShowGrid).
        ReDim xValue(2) : ReDim xName(2)
        xValue(0) = "" : xName(0) = "不區分"
        xValue(1) = "A" : xName(1) = "已比對"
        xValue(2) = "B" : xName(2) = "尚未比對"
        ComboListsNotDB(ComboItem, xValue, xName)

        ' These values are character widths for the product-name column of the exported sheet;
        ' sub1 multiplies the chosen value by 256, so "80" gives 20480 units.
        ReDim xValue(5) : ReDim xName(5)
        xValue(0) = "50" : xName(0) = "50"
        xValue(1) = "60" : xName(1) = "60"
        xValue(2) = "80" : xName(2) = "80"
        xValue(3) = "100" : xName(3) = "100"
        xValue(4) = "120" : xName(4) = "120"
        xValue(5) = "140" : xName(5) = "140"
        ComboListsNotDB(ComboWh, xValue, xName)

        ' Status filter for ShowGrid: blank skips the Shopee API call entirely, "A" keeps items
        ' with status NORMAL and "D" keeps UNLIST. ShowGrid also handles "B" and "C", but this
        ' list does not offer them.
        ReDim xValue(2) : ReDim xName(2)
        xValue(0) = "" : xName(0) = "不區分"
        xValue(1) = "A" : xName(1) = fw("上架商品")
        xValue(2) = "D" : xName(2) = fw("下架商品")
        ComboListsNotDB(ComboItemType, xValue, xName)
        ComboItemType.SelectedValue = ""

        ComboItemType.BackColor = UnLockColor
        ComboAPID.BackColor = UnLockColor
        ComboItem.BackColor = UnLockColor
        TxtItem.BackColor = UnLockColor
        ComboWh.BackColor = UnLockColor
        Me.Text = IIf(titletype = True, "[" & Me.Name & "]", "") & _
            "" & "匯出"
        ImeSet(Me, "TextBox", Windows.Forms.ImeMode.OnHalf, "TxtC01", Windows.Forms.ImeMode.Off)
    End Sub

    Private Sub frmItem_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A minimized window reports a size that must not be used as a baseline or trigger
        ' rescaling.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        ' The first Resize records the size; after that, rescaling runs only when the width
        ' differs from the recorded width by more than 10 pixels, so small changes are ignored.
        If PrevResizeX = 0 Then
            PrevResizeX = Me.Size.Width
            PrevResizeY = Me.Size.Height
        Else
            If Math.Abs(PrevResizeX - Me.Size.Width) > 10 Then
                Call Fun_frmAuto.SubAutoFromX(Me, PrevResizeX)
            End If
        End If
        If Me.CurrentAutoScaleDimensions <> Me.AutoScaleDimensions Then Exit Sub '依字型縮放中，控制項稍後才縮放
        ' Grid fills the form width minus a 30-pixel margin and stretches down to 5 pixels above
        ' the client bottom.
        DataGridView1.Width = Me.Width - 30
        DataGridView1.Height = Me.ClientSize.Height - DataGridView1.Top - 5
    End Sub

    Private Sub ShowGrid()
        Dim mydt2 As New DataTable
        Dim sbSql As New System.Text.StringBuilder
        Dim mydt1 As New DataTable
        ' Shows the status label and pumps messages so the label paints before the blocking query
        ' and API calls start.
        AA03.Visible = True : System.Windows.Forms.Application.DoEvents()
        Try
            sbSql.Clear()
            ' The column aliases fix the column order that the Col* fields depend on. spState
            ' starts as an empty string so the status-matching loop below has a column to write
            ' into.
            sbSql.AppendLine("select a.A01 as 蝦皮碼A,a.C02 as 蝦皮碼B,a.C03 as 蝦皮碼C")
            sbSql.AppendLine(",a.C07 as 蝦皮商品名稱,a.C10 as 規格名稱,a.C08 as 主商品貨號,a.C09 as 商品選項貨號")
            sbSql.AppendLine(",a.C01 as EZ商品代號,b.C01 as EZ商品名稱,a.C14 as 蝦皮商店 ")
            sbSql.AppendLine(",'' as spState")
            sbSql.AppendLine("from TBA171 a left join TBA011 b on a.C01=b.A01")
            ' Shop and platform filters are quoted through SqlInsert. The free-text filters below
            ' double any single quote before embedding it in a LIKE pattern; for example, Bob's
            ' becomes like '%Bob''s%'.
            sbSql.AppendLine(String.Format("where a.C14={0}", SqlInsert(ComboAPID.SelectedValue, False)))
            sbSql.AppendLine(String.Format("and a.C13={0}", SqlInsert(myEz平台key, False)))
            If TxtItem.Text.Trim <> "" Then
                sbSql.AppendLine(String.Format("and a.C07 like '%{0}%'", TxtItem.Text.Trim.Replace("'", "''")))
            End If
            If TxtItem1.Text.Trim <> "" Then
                sbSql.AppendLine(String.Format("and a.C10 like '%{0}%'", TxtItem1.Text.Trim.Replace("'", "''")))
            End If
            If Txt_SpItemM.Text.Trim <> "" Then
                sbSql.AppendLine(String.Format("and a.C08 like '%{0}%'", Txt_SpItemM.Text.Trim.Replace("'", "''")))
            End If
            If Txt_SpItemS.Text.Trim <> "" Then
                sbSql.AppendLine(String.Format("and a.C09 like '%{0}%'", Txt_SpItemS.Text.Trim.Replace("'", "''")))
            End If
            ' "A" means the row already has an EZ code and "B" means it has none; a blank
            ' selection adds no condition.
            If ComboItem.SelectedValue <> "" Then
                Select Case ComboItem.SelectedValue
                    Case "A"
                        sbSql.AppendLine("and a.C01<>''")
                    Case "B"
                        sbSql.AppendLine("and a.C01=''")
                End Select
            End If
            ' Sorted by 蝦皮碼B descending, then 蝦皮碼C, so the variations of one item sit together.
            sbSql.AppendLine("order by a.C02 DESC,a.C03")
            mydt.Clear()
            AdoConn1.objCmd.CommandText = sbSql.ToString
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            ' The raw query result goes into mydt1; mydt is replaced only after the status filter
            ' below has been applied.
            AdoConn1.objAdapt.Fill(mydt1)

            mydt2 = New DataTable()
            Dim err_msg As String = ""

            ' A blank selection (Case Else) shows every queried row without contacting Shopee. Any
            ' status letter first fetches live statuses for every item in mydt1, then filters on
            ' them.
            Select Case Trim(ComboItemType.SelectedValue)
                Case "A", "B", "C", "D"
                    Dim IsAyncHuoge As Boolean = True
                    ' fun_spinv returns False only when it caught an exception. Err.Raise sends
                    ' control to the Catch below, which shows the message and leaves the grid as
                    ' it was. IsAyncHuoge comes back True if any API response carried an error or
                    ' no response was checked.
                    If fun_spinv(mydt1, mydt2, err_msg, IsAyncHuoge) = False Then
                        Err.Description = "蝦皮網站錯誤!!" & vbCrLf & err_msg
                        Err.Raise(1)
                    End If

                    AA03.Visible = True : AA03.Text = fw($"整理【蝦皮線上狀態】資料中，請稍後...") : System.Windows.Forms.Application.DoEvents()
                    For Each dr1 As DataRow In mydt1.Rows
                        '比對蝦皮平台的狀態
                        mydt2.DefaultView.RowFilter = " item_id='" & Trim(dr1.Item("蝦皮碼B")) & "' AND variation_id='" & Trim(dr1.Item("蝦皮碼C")) & "'"
                        If mydt2.DefaultView.Count > 0 Then
                            ' Only the first match is used; for a given item/variation pair
                            ' fun_spinv adds at most one row per API model.
                            dr1.Item("spState") = Trim(mydt2.DefaultView.ToTable.Rows(0).Item("item_status"))
                        End If
                    Next

                    ' Receives mydt1 after spState has been filled and the error flag from the
                    ' fetch, before the status filter narrows the rows.
                    Call fun_Del_ShopeeAndEZ_Item(Me.Name, mydt1, IsAyncHuoge)

                    mydt.Clear()
                    ' Each status code keeps only rows whose fetched state equals it; for example
                    ' "A" keeps spState NORMAL. Rows that found no match on Shopee (empty spState)
                    ' are dropped under any status filter.
                    Select Case ComboItemType.SelectedValue
                        Case "A" '上線
                            mydt1.DefaultView.RowFilter = " spState='NORMAL'"
                            mydt = mydt1.DefaultView.ToTable
                        Case "B" '違規
                            mydt1.DefaultView.RowFilter = " spState='BANNED'"
                            mydt = mydt1.DefaultView.ToTable
                        Case "C" '已刪除
                            mydt1.DefaultView.RowFilter = " spState='DELETED'"
                            mydt = mydt1.DefaultView.ToTable
                        Case "D" '未上線
                            mydt1.DefaultView.RowFilter = " spState='UNLIST'"
                            mydt = mydt1.DefaultView.ToTable

                    End Select
                Case Else
                    mydt.Clear()
                    mydt = mydt1.DefaultView.ToTable
            End Select
            ' Count shown to the user is the number of rows left after filtering, not the raw
            ' query count.
            lblcount.Text = fw("查詢資料共 ") & mydt.Rows.Count & fw(" 筆")
            myRS.DataSource = mydt
            myRS.ResetBindings(False)
            ' Progress bar range is taken from the grid's row count at this point.
            ProgressBar1.Maximum = DataGridView1.RowCount
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            DataGridView1.Width = Me.Width - 25
            DataGridView1.Height = Me.Height - DataGridView1.Top - 40
            DataGridView1.DataSource = myRS.DataSource
            With DataGridView1
                .RowHeadersWidth = 25
                .Columns(0).HeaderText = "蝦皮碼A"
                .Columns(1).HeaderText = "蝦皮碼B"
                .Columns(2).HeaderText = "蝦皮碼C"
                .Columns(3).HeaderText = "蝦皮商品名稱"
                .Columns(4).HeaderText = "規格名稱"

                .Columns(5).HeaderText = "主商品貨號"
                .Columns(6).HeaderText = "商品選項貨號"
                .Columns(7).HeaderText = "EzTooL商品代號"
                .Columns(8).HeaderText = "EzTooL商品名稱"
                .Columns(9).HeaderText = "蝦皮商店"

                ' The three Shopee id columns and spState stay in the data but are hidden. The
                ' first five columns are frozen, so the product and spec names stay visible during
                ' horizontal scrolling.
                .Columns.Item(ColA01).Visible = False
                .Columns.Item(ColC02).Visible = False
                .Columns.Item(ColC03).Visible = False
                .Columns(ColspState).Visible = False
                .Columns.Item(ColA01).Frozen = True
                .Columns.Item(ColC02).Frozen = True
                .Columns.Item(ColC03).Frozen = True
                .Columns.Item(ColC07).Frozen = True
                .Columns.Item(ColC10).Frozen = True
                Call fw_gridhand(DataGridView1)
                ' Sorting is disabled on every column. The cell-click handler writes back to
                ' mydt.Rows by grid row index, so grid order must match mydt order.
                For intI As Integer = 0 To .ColumnCount - 1
                    .Columns(intI).SortMode = DataGridViewColumnSortMode.NotSortable
                    .Columns(intI).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    .Columns(intI).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Next
                ' Takes the name column's auto-sized width and then fixes it, so the later manual
                ' sizing is not overridden by AllCells auto-sizing.
                Dim intW2 As Integer
                intW2 = DataGridView1.Columns.Item(ColC07).Width

                .Columns.Item(ColC07).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DataGridView1.Columns.Item(ColC07).Width = intW2

                ' One quarter of the grid width after a 60-pixel allowance; for example, a
                ' 1060-pixel grid gives 250.
                Dim ColWidLar As Short = Int((DataGridView1.Width - 60) / 4)

                Dim DblTemp As Decimal
                DblTemp = .Columns.Item(ColC07).Width
                DblTemp += .Columns.Item(ColC10).Width

                ' If the form is at least 100 pixels wider than the name and spec columns
                ' combined, the auto widths are kept. Otherwise the name gets two quarters and the
                ' spec one quarter, which is 500 and 250 in the 1060-pixel example.
                If Me.Width >= DblTemp + 100 Then
                Else
                    .Columns.Item(ColC07).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    .Columns.Item(ColC10).AutoSizeMode = DataGridViewAutoSizeColumnMode.None

                    .Columns.Item(ColC07).Width = ColWidLar * 2
                    .Columns.Item(ColC10).Width = ColWidLar * 1

                End If
            End With
        Catch ex As Exception
            ' Err.Description carries either the text set before Err.Raise or the message of the
            ' exception that was caught.
            Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        Finally
            ' Runs on success and failure alike, so the status label is always reset and hidden.
            AA03.Text = "讀取中.........." : AA03.Visible = False : System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub
    Private Sub btnOut_Click(sender As Object, e As EventArgs) Handles btnOut.Click
        Call sub1()
    End Sub
    Private Sub LinkLabel6_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        '清空EZ已失效商品代號
        If mydt.Rows.Count <= 0 Then
            MsgBox("無資料可變更,請先查詢!!")
            Exit Sub
        End If
        AA03.Visible = True : AA03.Text = "資料處理中.........." : System.Windows.Forms.Application.DoEvents()
        Try
            Dim intcnt As Integer = 0
            Dim strSql As String = ""
            Dim TmpC02 As String = ""

            ' Builds a comma-separated list of every 蝦皮碼A value in mydt, each quoted through
            ' SqlInsert, for the IN clause below. The empty-table check above guarantees the list
            ' is not empty.
            For iii As Integer = 0 To mydt.Rows.Count - 1
                Dim Tmp蝦皮碼A As String = mydt.Rows(iii).Item("蝦皮碼A")
                If TmpC02.Trim = "" Then
                    TmpC02 = TmpC02 & String.Format("{0}", SqlInsert(Tmp蝦皮碼A, False))
                Else
                    TmpC02 = TmpC02 & String.Format(",{0}", SqlInsert(Tmp蝦皮碼A, False))
                End If
            Next

            '先清空
            Call Exec_Sql(AdoConn1, "Drop table " & Ft_Tb("TBA171_Invalid_240119"), 0, False, "")

            ' Collects the A01 of displayed rows whose mapped TBA011 product has C27 = 'Y'.
            ' Grouping by A01 keeps each id once, even if the join returns it several times.
            strSql = "select a.A01 into " & Ft_Tb("TBA171_Invalid_240119")
            strSql = strSql & " from (TBA171 a inner join TBA011 b on a.C01=b.A01) "
            strSql = strSql & " where b.C27='Y'"
            strSql = strSql & " and a.A01 in(" & TmpC02 & ")"
            strSql = strSql & " group by a.A01"
            AdoConn1.objCmd.CommandText = strSql
            AdoConn1.objCmd.ExecuteNonQuery()


            '只有EZ已失效商品代號才更新狀態
            strSql = Ft_Update_Join("TBA171", Ft_Tb("TBA171_Invalid_240119"), "a.C01=''", "a.A01=b.A01")
            ' The row count from the update is the number of mapping rows whose EZ code was
            ' emptied, and it decides which completion message appears.
            AdoConn1.objCmd.CommandText = strSql
            intcnt = AdoConn1.objCmd.ExecuteNonQuery()
            System.Windows.Forms.Application.DoEvents()
            ' Re-runs the query so the grid shows the emptied codes.
            Call ShowGrid()
            If intcnt > 0 Then
                MsgBox("清空EZ已失效商品代號，已完成!!" & vbCrLf2 & "清除筆數:" & intcnt.ToString)
            Else
                MsgBox("清空EZ已失效商品代號，已完成!!" & vbCrLf2 & "無資料需要清除。")
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            AA03.Visible = False : AA03.Text = "讀取中.........." : System.Windows.Forms.Application.DoEvents()
            ' Drops the work table again whether the update succeeded or not.
            Call Exec_Sql(AdoConn1, "Drop table " & Ft_Tb("TBA171_Invalid_240119"), 0, False, "")
        End Try

    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Exports mydt to a temporary .xls file with two leading rows: a hint row and a header row.
    ''' Shopee-side columns are locked under sheet protection, and the EZ code and name columns stay
    ''' editable. The file is then marked read-only and opened.
    ''' </summary>
    Private Sub sub1()
        Dim mydt2 As New DataTable
        Dim sbSql As New System.Text.StringBuilder
        Dim mydt1 As New DataTable
        ' Paired with the False call in Finally, so the form's busy state is always restored.
        Call sub_FormLoadMose(True)
        Try
            Dim intLine As Integer = 0
            Dim workbook = New HSSFWorkbook
            Dim stream = New MemoryStream
            Dim myHSSFSheet1 As HSSFSheet = workbook.CreateSheet()

            Dim dataformat = workbook.CreateDataFormat()
            Dim Tmp_rtn As String
            ' Protection is applied to the sheet as a whole. Only cells whose style has IsLocked =
            ' False (the hint row, the header row and the ExcelCellStyleC data cells) remain
            ' editable.
            workbook.GetSheetAt(0).ProtectSheet("123456") '不能寫入就樣的密碼才可以作隱藏 
            Dim ExcelF10 As IFont = workbook.CreateFont
            Call fun_excel_font(ExcelF10, 12, True, 0)
            Dim ExcelNameF As IFont = workbook.CreateFont
            Call fun_excel_font(ExcelNameF, 12, False, 0)
            Dim ExcelNameFR As IFont = workbook.CreateFont
            ExcelNameFR.Color = HSSFColor.RED.index
            Call fun_excel_font(ExcelNameFR, 12, False, 0)
            ' Style for the hint row: red text, text format, wrapped lines so the two-line hints
            ' show fully, and unlocked.
            Dim ExcelCellStyle1 As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyle1.BorderTop = BorderStyle.Thin
            ExcelCellStyle1.BorderBottom = BorderStyle.Thin
            ExcelCellStyle1.BorderLeft = BorderStyle.Thin
            ExcelCellStyle1.BorderRight = BorderStyle.Thin
            ExcelCellStyle1.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyle1.Alignment = HorizontalAlignment.Center
            ExcelCellStyle1.DataFormat = dataformat.GetFormat("@")
            ExcelCellStyle1.SetFont(ExcelNameFR)
            ExcelCellStyle1.IsLocked = False
            ExcelCellStyle1.WrapText = True

            ' Style for the column-header row: bordered, centred, using the font set up as
            ' ExcelF10, and unlocked.
            Dim ExcelCellStyle2 As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyle2.BorderTop = BorderStyle.Thin
            ExcelCellStyle2.BorderBottom = BorderStyle.Thin
            ExcelCellStyle2.BorderLeft = BorderStyle.Thin
            ExcelCellStyle2.BorderRight = BorderStyle.Thin
            ExcelCellStyle2.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyle2.Alignment = HorizontalAlignment.Center
            ExcelCellStyle2.SetFont(ExcelF10)
            ExcelCellStyle2.IsLocked = False

            Dim ExcelCellStyleB As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyleB.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyleB.Alignment = HorizontalAlignment.Center
            ExcelCellStyleB.SetFont(ExcelF10)

            Dim ExcelCellStyleR As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyleR.BorderTop = BorderStyle.Thin
            ExcelCellStyleR.BorderBottom = BorderStyle.Thin
            ExcelCellStyleR.BorderLeft = BorderStyle.Thin
            ExcelCellStyleR.BorderRight = BorderStyle.Thin
            ExcelCellStyleR.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyleR.Alignment = HorizontalAlignment.Right
            ExcelCellStyleR.SetFont(ExcelF10)

            Dim ExcelCellStyleL As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyleL.BorderTop = BorderStyle.Thin
            ExcelCellStyleL.BorderBottom = BorderStyle.Thin
            ExcelCellStyleL.BorderLeft = BorderStyle.Thin
            ExcelCellStyleL.BorderRight = BorderStyle.Thin
            ExcelCellStyleL.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyleL.Alignment = HorizontalAlignment.Left
            ExcelCellStyleL.SetFont(ExcelF10)

            Dim ExcelCellStyleB1 As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyleB1.BorderTop = BorderStyle.Thin
            ExcelCellStyleB1.BorderBottom = BorderStyle.Thin
            ExcelCellStyleB1.BorderLeft = BorderStyle.Thin
            ExcelCellStyleB1.BorderRight = BorderStyle.Thin
            ExcelCellStyleB1.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyleB1.Alignment = HorizontalAlignment.Center
            ExcelCellStyleB1.DataFormat = dataformat.GetFormat("@")
            ExcelCellStyleB1.SetFont(ExcelNameF)


            ' Editable data style for the EZ code, EZ name and trailing blank column: text format
            ' keeps codes such as leading-zero numbers as typed, and IsLocked False lets the user
            ' fill them in on the protected sheet.
            Dim ExcelCellStyleC As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyleC.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyleC.Alignment = HorizontalAlignment.Left
            ExcelCellStyleC.DataFormat = dataformat.GetFormat("@")
            ExcelCellStyleC.SetFont(ExcelNameF)
            ExcelCellStyleC.IsLocked = False

            ' Locked data style with a turquoise fill for the Shopee-side fields, so the editable
            ' columns stand out.
            Dim ExcelCellStyleD As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyleD.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyleD.Alignment = HorizontalAlignment.Left
            ExcelCellStyleD.DataFormat = dataformat.GetFormat("@")
            ExcelCellStyleD.SetFont(ExcelNameF)
            ExcelCellStyleD.IsLocked = True
            ExcelCellStyleD.FillForegroundColor = HSSFColor.LightTurquoise.Index
            ExcelCellStyleD.FillPattern = FillPattern.SolidForeground

            Dim ExcelCellStyleD1 As HSSFCellStyle = workbook.CreateCellStyle
            ExcelCellStyleD1.VerticalAlignment = VerticalAlignment.Center
            ExcelCellStyleD1.Alignment = HorizontalAlignment.Right
            ExcelCellStyleD1.SetFont(ExcelNameF)

            ' One progress step per exported data row.
            ProgressBar1.Maximum = mydt.Rows.Count
            ProgressBar1.Value = 0
            ' Hint row: columns 0 to 6 and 9 say they must not be added or edited; columns 7 and 8
            ' say that either the EZ code or the EZ name may be entered.
            Dim row As HSSFRow = myHSSFSheet1.CreateRow(intLine)

            row.HeightInPoints = 31.5 'create a row
            Dim hssfcell As HSSFCell = row.CreateCell(0)
            hssfcell.CellStyle = ExcelCellStyle1
            hssfcell.SetCellValue("不可新增、編輯")
            Dim hssfcellA02 As HSSFCell = row.CreateCell(1)
            hssfcellA02.CellStyle = ExcelCellStyle1
            hssfcellA02.SetCellValue("不可新增、編輯")

            Dim hssfcellA03 As HSSFCell = row.CreateCell(2)
            hssfcellA03.CellStyle = ExcelCellStyle1
            hssfcellA03.SetCellValue("不可新增、編輯")

            Dim hssfcellC02 As HSSFCell = row.CreateCell(3)
            hssfcellC02.CellStyle = ExcelCellStyle1
            hssfcellC02.SetCellValue("不可新增、編輯")

            Dim hssfcellC03 As HSSFCell = row.CreateCell(4)
            hssfcellC03.CellStyle = ExcelCellStyle1
            hssfcellC03.SetCellValue("不可新增、編輯")

            Dim hssfcellC07 As HSSFCell = row.CreateCell(5)
            hssfcellC07.CellStyle = ExcelCellStyle1
            hssfcellC07.SetCellValue("不可新增、編輯")

            Dim hssfcellC10 As HSSFCell = row.CreateCell(6)
            hssfcellC10.CellStyle = ExcelCellStyle1
            hssfcellC10.SetCellValue("不可新增、編輯")

            Dim hssfcellC08 As HSSFCell = row.CreateCell(7)
            hssfcellC08.CellStyle = ExcelCellStyle1
            hssfcellC08.SetCellValue("EzTooL代號與名稱任一個" & vbCrLf & "輸入都可以")

            Dim hssfcellC09 As HSSFCell = row.CreateCell(8)
            hssfcellC09.CellStyle = ExcelCellStyle1
            hssfcellC09.SetCellValue("EzTooL代號與名稱任一個" & vbCrLf & "輸入都可以")

            Dim hssfcellC01 As HSSFCell = row.CreateCell(9)
            hssfcellC01.CellStyle = ExcelCellStyle1
            hssfcellC01.SetCellValue("不可新增、編輯")



            ' Header row. It has one more cell than the hint row: column 10 gets an empty header.
            intLine = intLine + 1
            row = myHSSFSheet1.CreateRow(intLine)
            Dim hssfcellA01C As HSSFCell = row.CreateCell(0)
            hssfcellA01C.CellStyle = ExcelCellStyle2
            hssfcellA01C.SetCellValue("蝦皮碼A")

            Dim hssfcellA02C As HSSFCell = row.CreateCell(1)
            hssfcellA02C.CellStyle = ExcelCellStyle2
            hssfcellA02C.SetCellValue("蝦皮碼B")
            Dim hssfcellA03C As HSSFCell = row.CreateCell(2)
            hssfcellA03C.CellStyle = ExcelCellStyle2
            hssfcellA03C.SetCellValue("蝦皮碼C")

            Dim hssfcellC02C As HSSFCell = row.CreateCell(3)
            hssfcellC02C.CellStyle = ExcelCellStyle2
            hssfcellC02C.SetCellValue("蝦皮商品名稱")

            Dim hssfcellC03C As HSSFCell = row.CreateCell(4)
            hssfcellC03C.CellStyle = ExcelCellStyle2
            hssfcellC03C.SetCellValue("規格名稱")

            Dim hssfcellC07C As HSSFCell = row.CreateCell(5)
            hssfcellC07C.CellStyle = ExcelCellStyle2
            hssfcellC07C.SetCellValue("主商品貨號")

            Dim hssfcellC10C As HSSFCell = row.CreateCell(6)
            hssfcellC10C.CellStyle = ExcelCellStyle2
            hssfcellC10C.SetCellValue("商品選項貨號")

            Dim hssfcellC08C As HSSFCell = row.CreateCell(7)
            hssfcellC08C.CellStyle = ExcelCellStyle2
            hssfcellC08C.SetCellValue("EzTooL商品代號")

            Dim hssfcellC09C As HSSFCell = row.CreateCell(8)
            hssfcellC09C.CellStyle = ExcelCellStyle2
            hssfcellC09C.SetCellValue("EzTooL商品名稱")

            Dim hssfcellC01C As HSSFCell = row.CreateCell(9)
            hssfcellC01C.CellStyle = ExcelCellStyle2
            hssfcellC01C.SetCellValue("蝦皮商店")

            Dim hssfcellC14C As HSSFCell = row.CreateCell(10)
            hssfcellC14C.CellStyle = ExcelCellStyle2
            hssfcellC14C.SetCellValue("")

            ' Data rows start on the third sheet row, under the hint and header rows.
            intLine = intLine + 1
            row = myHSSFSheet1.CreateRow(intLine)

            For Each MyRow As DataRow In mydt.Rows

                hssfcellA01C = row.CreateCell(0)
                hssfcellA01C.CellStyle = ExcelCellStyleD
                ' Concatenating with "" turns a DBNull cell into an empty string before Trim, so
                ' null database values export as blanks.
                hssfcellA01C.SetCellValue(Trim(MyRow("蝦皮碼A") & ""))
                hssfcellA02C = row.CreateCell(1)
                hssfcellA02C.CellStyle = ExcelCellStyleD
                hssfcellA02C.SetCellValue(Trim(MyRow("蝦皮碼B") & ""))
                hssfcellA03C = row.CreateCell(2)
                hssfcellA03C.CellStyle = ExcelCellStyleD
                hssfcellA03C.SetCellValue(Trim(MyRow("蝦皮碼C") & ""))
                hssfcellC02C = row.CreateCell(3)
                hssfcellC02C.CellStyle = ExcelCellStyleD
                hssfcellC02C.SetCellValue(Trim(MyRow("蝦皮商品名稱") & ""))
                hssfcellC03C = row.CreateCell(4)
                hssfcellC03C.CellStyle = ExcelCellStyleD
                hssfcellC03C.SetCellValue(Trim(MyRow("規格名稱") & ""))
                hssfcellC07C = row.CreateCell(5)
                hssfcellC07C.CellStyle = ExcelCellStyleD
                hssfcellC07C.SetCellValue(Trim(MyRow("主商品貨號") & ""))

                hssfcellC10C = row.CreateCell(6)
                hssfcellC10C.CellStyle = ExcelCellStyleD
                hssfcellC10C.SetCellValue(Trim(MyRow("商品選項貨號") & ""))
                hssfcellC08C = row.CreateCell(7)
                hssfcellC08C.CellStyle = ExcelCellStyleC
                hssfcellC08C.SetCellValue(Trim(MyRow("EZ商品代號") & ""))

                hssfcellC09C = row.CreateCell(8)
                hssfcellC09C.CellStyle = ExcelCellStyleC
                hssfcellC09C.SetCellValue(Trim(MyRow("EZ商品名稱") & ""))
                hssfcellC01C = row.CreateCell(9)
                hssfcellC01C.CellStyle = ExcelCellStyleD
                hssfcellC01C.SetCellValue(Trim(MyRow("蝦皮商店") & ""))
                hssfcellC14C = row.CreateCell(10)
                hssfcellC14C.CellStyle = ExcelCellStyleC
                ' Column 10 is written blank but with the editable style, so the user can type
                ' into it.
                hssfcellC14C.SetCellValue("")

                ProgressBar1.Value += 1
                ' Pumping messages only every tenth row keeps the window responsive without the
                ' cost of yielding on every row.
                If ProgressBar1.Value Mod 10 = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
                intLine = intLine + 1
                ' A new row is created after each data row, so the sheet ends with one empty
                ' trailing row.
                row = myHSSFSheet1.CreateRow(intLine)
            Next
            ' Freezes the top two rows so the hint and header stay visible while scrolling.
            myHSSFSheet1.CreateFreezePane(0, 2, 0, 2)
            ' Zero width hides the three Shopee id columns in Excel while keeping their values in
            ' the file.
            myHSSFSheet1.SetColumnWidth(0, 0)
            myHSSFSheet1.SetColumnWidth(1, 0)
            myHSSFSheet1.SetColumnWidth(2, 0)
            ' NPOI widths are in 1/256 of a character, so the chosen ComboWh value of, for
            ' example, 80 gives 80 * 256 = 20480.
            myHSSFSheet1.SetColumnWidth(3, Fun_App.CINT_X(ComboWh.SelectedValue) * 256) '蝦皮名稱        
            myHSSFSheet1.SetColumnWidth(4, 40 * 256) '規格名稱
            myHSSFSheet1.SetColumnWidth(5, 20 * 256)
            myHSSFSheet1.SetColumnWidth(6, 20 * 256)
            myHSSFSheet1.SetColumnWidth(7, 30 * 256)
            myHSSFSheet1.SetColumnWidth(8, 50 * 256) 'name
            myHSSFSheet1.SetColumnWidth(9, 20 * 256)

            myHSSFSheet1.PrintSetup.PaperSize = 9
            myHSSFSheet1.PrintSetup.Landscape = False
            myHSSFSheet1.VerticallyCenter = False
            myHSSFSheet1.HorizontallyCenter = True
            myHSSFSheet1.PrintSetup.FitWidth = 1
            myHSSFSheet1.PrintSetup.FitHeight = 1
            myHSSFSheet1.FitToPage = False
            myHSSFSheet1.PrintSetup.Scale = 95
            myHSSFSheet1.DisplayGridlines = True
            myHSSFSheet1.IsPrintGridlines = True
            ' The workbook is written to memory first; the bytes are then copied into the file
            ' below.
            workbook.Write(stream)
            stream.Flush()
            stream.Position = 0

            Dim data = stream.ToArray()
            Dim myNewFExc As String
            ' The file name is "ShopeeItem" plus the last nine characters of the string from
            ' Fun_Days.getDayyyyyMMddHHmmssfff, placed under the application's TEMP folder.
            myNewFExc = Microsoft.VisualBasic.Right(Fun_Days.getDayyyyyMMddHHmmssfff, 9)
            Dim newFile As String = Fun_Days.Apppath & String.Format("\TEMP\{0}.xls", "ShopeeItem" & myNewFExc)

            ' FileMode.Create replaces any file that already has the same name.
            Dim fileStream As New FileStream(newFile, FileMode.Create)
            fileStream.Write(data, 0, data.Length)
            fileStream.Flush()
            fileStream.Close()

            ' The saved file is marked read-only before it is opened.
            My.Computer.FileSystem.GetFileInfo(newFile).IsReadOnly = True
            Tmp_rtn = ""
            ' If opening fails, the returned message is raised so the Catch shows it.
            If pub_open_prnExcel(X1, newFile, Tmp_rtn) = False Then
                Err.Description = Tmp_rtn
                Err.Raise(1)
            End If

        Catch ex As Exception
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        Finally
            ProgressBar1.Value = 0
            Call sub_FormLoadMose(False)
            System.Windows.Forms.Application.DoEvents()

        End Try
    End Sub

    Private Sub TxtItem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtItem.KeyPress
        ' Pressing Enter in the product-name box runs the same query as the query button.
        If e.KeyChar = ChrW(13) Then Call ShowGrid()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call ShowGrid()
    End Sub

    ''' <summary>
    ''' Only a click in the EZ code column starts remapping. The checks skip empty grids and
    ''' header-row clicks, where RowIndex is -1.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If DataGridView1.RowCount > 0 Then
            If DataGridView1.CurrentCell.RowIndex >= 0 Then
                If e.RowIndex >= 0 Then
                    Dim rtmsg As String = ""
                    Dim sbSql As New System.Text.StringBuilder
                    Dim mydt1 As New DataTable
                    If e.ColumnIndex = ColC01 Then
                        Try
                            ' Reads the row's keys from hidden and visible grid cells; these same
                            ' values form the WHERE clause of the update below.
                            Dim TmpA01 As String = DataGridView1.Rows(e.RowIndex).Cells.Item(ColA01).Value.ToString.Trim
                            Dim TmpC02 As String = DataGridView1.Rows(e.RowIndex).Cells.Item(ColC02).Value.ToString.Trim
                            Dim TmpC03 As String = DataGridView1.Rows(e.RowIndex).Cells.Item(ColC03).Value.ToString.Trim
                            Dim TmpC14 As String = DataGridView1.Rows(e.RowIndex).Cells.Item(ColC14).Value.ToString.Trim
                            Dim Tmp商品名稱 As String = DataGridView1.Rows(e.RowIndex).Cells.Item(ColC07).Value.ToString.Trim
                            Dim Tmp規格名稱 As String = DataGridView1.Rows(e.RowIndex).Cells.Item(ColC10).Value.ToString.Trim

                            Dim clsE蝦 As ShopeeSdkV2.Client = Nothing
                            ' Gets a Shopee client for the row's own shop (蝦皮商店), which must
                            ' convert to Long. A failure is raised so the outer Catch shows the
                            ' message.
                            If fun_蝦皮AsscessToken(clsE蝦, pub_E蝦皮_EZID_V2, CLng(TmpC14), pub_E蝦皮_EZkey_V2, rtmsg) = False Then
                                Err.Description = rtmsg
                                Err.Raise(1)
                            End If

                            Dim myfrmItemnewkey As frmItemQuest = New frmItemQuest()
                            Dim gHelpStr(6) As String
                            Dim gHelpStr1(4) As String
                            Dim gHelpCriteria As Boolean
                            Dim gHelpdt As New DataTable
                            Dim sWhere As String = ""
                            Dim sWhere1 As String = ""
                            Dim bAddItem As Boolean = False

                            ' Opens the product picker. On success it fills gHelpStr, and bAddItem
                            ' reports that the user asked to create a new product.
                            gHelpCriteria = myfrmItemnewkey.gHelp(gHelpStr, gHelpStr1, gHelpdt, sWhere, sWhere1, False, "", True, bAddItem)
                            If gHelpCriteria = True Then
                                '新增
                                If bAddItem = True Then
                                    ' For the add case, a second picker instance opens in add
                                    ' mode. Its result replaces gHelpCriteria, so the update runs
                                    ' only if the add also succeeds.
                                    Dim myfrmItemnew As frmItemQuest = New frmItemQuest()
                                    Dim blAdd As Boolean = True
                                    Dim sWhere2 As String = ""
                                    Dim bAddItem2 As Boolean = False
                                    gHelpCriteria = myfrmItemnew.gHelp(gHelpStr, gHelpStr1, gHelpdt, sWhere, sWhere1, blAdd, sWhere2, False, bAddItem2)
                                End If

                                If gHelpCriteria = True Then
                                    Try
                                        ' The database update is wrapped in a transaction so a
                                        ' failure in the steps after it can be rolled back.
                                        AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction

                                        ' The picker returns the chosen EZ code in element 1 and
                                        ' its name in element 2.
                                        Dim TmpSetC01 As String = Trim(gHelpStr(1))
                                        Dim TmpC01Name As String = Trim(gHelpStr(2))

                                        '變更EZ商品代號
                                        sbSql.AppendLine("Update TBA171 set")
                                        ' The update is keyed on A01, C02 and C03 together with
                                        ' platform "shopee" and the row's shop, so only this one
                                        ' mapping row changes.
                                        sbSql.AppendLine(String.Format("C01={0}", SqlInsert(TmpSetC01, False)))
                                        sbSql.AppendLine(String.Format("where A01={0}", SqlInsert(TmpA01, False)))
                                        sbSql.AppendLine(String.Format("and C02={0}", SqlInsert(TmpC02, False)))
                                        sbSql.AppendLine(String.Format("and C03={0}", SqlInsert(TmpC03, False)))
                                        sbSql.AppendLine(String.Format("and C13={0}", SqlInsert("shopee", False)))
                                        sbSql.AppendLine(String.Format("and C14={0}", SqlInsert(TmpC14, False))) '蝦皮商店
                                        AdoConn1.objCmd.CommandText = sbSql.ToString
                                        AdoConn1.objCmd.ExecuteNonQuery()
                                        ' mydt and the grid are written at the same row index,
                                        ' which holds because ShowGrid made every column
                                        ' unsortable. The Col* positions double as mydt column
                                        ' positions because the grid is bound to mydt.
                                        mydt.Rows(e.RowIndex).Item(ColC01) = TmpSetC01
                                        mydt.Rows(e.RowIndex).Item(ColC01Name) = TmpC01Name

                                        DataGridView1.Rows(e.RowIndex).Cells.Item(ColC01).Value = TmpSetC01
                                        DataGridView1.Rows(e.RowIndex).Cells.Item(ColC01Name).Value = TmpC01Name

                                        Dim lstModel As New List(Of ShopeeSdkV2.Models.Product.UpdateModel.UpdateModelRequest._Model)
                                        ' Only rows whose 蝦皮碼C is a positive number build a model
                                        ' entry carrying the new code. A failure there is rethrown
                                        ' with the product and spec names attached, so the handler
                                        ' below rolls back.
                                        If CDBL_X(TmpC03) > 0 Then
                                            Try
                                                Dim rModels As New ShopeeSdkV2.Models.Product.UpdateModel.UpdateModelRequest._Model(CLng(TmpC03), TmpSetC01, Nothing) 'sku is assigned.
                                                lstModel.Add(rModels)
                                            Catch ex As Exception
                                                rtmsg = "蝦皮商品:" & Tmp商品名稱
                                                rtmsg = rtmsg & " 規格:" & Tmp規格名稱
                                                rtmsg = rtmsg & "，蝦皮官網(商品選項貨號)變更失敗!!" & Err.Description
                                                Err.Description = rtmsg
                                                Err.Raise(1)
                                            End Try
                                        End If

                                        AdoConn1.objCmd.Transaction.Commit()
                                    Catch ex As Exception
                                        ' On any failure the transaction is rolled back and the
                                        ' error is raised again, so the outermost Catch shows it.
                                        AdoConn1.objCmd.Transaction.Rollback()
                                        Err.Description = Err.Description
                                        Err.Raise(1)
                                    End Try

                                End If
                            End If

                        Catch ex As Exception
                            MsgBox(Err.Description)
                        End Try
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills refdt_sp_inv with Shopee stock and status rows for every distinct 蝦皮碼B in refdt. Items
    ''' without models produce one row with variation_id "0"; items with models produce one row per
    ''' model. refle_異常 comes back True when any response reported an error, when no item was
    ''' queried, or when an exception occurred. The return value is False only on an exception, with
    ''' the message in referrmsg.
    ''' </summary>
    Private Function fun_spinv(ByRef refdt As DataTable, ByRef refdt_sp_inv As DataTable, ByRef referrmsg As String, ByRef refle_異常 As Boolean) As Boolean
        Dim err_msg As String = ""
        referrmsg = ""
        refle_異常 = True
        AA03.Visible = True : AA03.Text = fw($"讀取【蝦皮線上狀態】資料中，請稍後...") : System.Windows.Forms.Application.DoEvents()
        Try
            ' Columns are added to the passed table, so the caller must pass a fresh table each
            ' time; ShowGrid creates a new one before every call.
            refdt_sp_inv.Columns.Add("item_id", GetType(String))
            refdt_sp_inv.Columns.Add("variation_id", GetType(String))
            refdt_sp_inv.Columns.Add("item_sku", GetType(String))
            refdt_sp_inv.Columns.Add("variation_sku", GetType(String))
            refdt_sp_inv.Columns.Add("total_available_stock", GetType(String))
            refdt_sp_inv.Columns.Add("total_reserved_stock", GetType(String))
            refdt_sp_inv.Columns.Add("item_status", GetType(String))

            ' A shop must be selected; its value is converted to the Long shop id used for the
            ' access token.
            If Trim(ComboAPID.SelectedValue) = "" Then
                Err.Description = "請選擇!!蝦皮商店!!" : Err.Raise(1)
            End If
            Dim in_shop_id As Long = ComboAPID.SelectedValue
            Dim clsE蝦 As ShopeeSdkV2.Client = Nothing
            If Not fun_蝦皮AsscessToken(clsE蝦, pub_E蝦皮_EZID_V2, in_shop_id, pub_E蝦皮_EZkey_V2, err_msg) Then
                Err.Description = err_msg
                Err.Raise(1)
            End If

            ' Grouping by 蝦皮碼B means each Shopee item is requested once, however many variation
            ' rows map to it.
            Dim myqry = refdt.AsEnumerable.GroupBy(Function(x) x.Item("蝦皮碼B")).Where(Function(x) x.Count >= 1)

            '所有商品資料
            If myqry.Count > 0 Then
                ' Number of distinct items, used only for the "n/total" progress text.
                Dim irec_count As Integer = Fun_App.CINT_X(myqry.Count)
                Dim ifetch_count As Integer = 0

                AA03.Text = fw($"讀取【蝦皮線上狀態】資料中 {ifetch_count.ToString + "/" + irec_count.ToString} ...") : System.Windows.Forms.Application.DoEvents()
                ' The error flag starts True and is cleared only when there is at least one item
                ' to query. Any response whose error is Nothing or non-empty sets it back to True,
                ' and nothing clears it again.
                refle_異常 = False
                For Each dr1 As IGrouping(Of Object, DataRow) In myqry
                    ' The group key is converted to Long; a non-numeric 蝦皮碼B throws into the
                    ' Catch, which returns False.
                    Dim item_id As Long = dr1.Key.ToString.Trim
                    Dim item_idlist As New List(Of Long)
                    item_idlist.Add(item_id)

                    Dim lvm_result_sp_inv As New ShopeeSdkV2.Models.Product.GetItemBaseInfo.GetItemBaseInfoResponse
                    ' One base-info request per item; the list holds a single id.
                    lvm_result_sp_inv = clsE蝦.GetItemBaseInfo(item_idlist, Nothing, Nothing)

                    If lvm_result_sp_inv.error IsNot Nothing Then
                        If lvm_result_sp_inv.error <> "" Then
                            refle_異常 = True
                        End If
                    Else
                        refle_異常 = True
                    End If

                    If lvm_result_sp_inv.response.item_list IsNot Nothing Then
                        For iii As Integer = 0 To lvm_result_sp_inv.response.item_list.Count - 1
                            If lvm_result_sp_inv.response.item_list.Count > 0 Then
                                ' Without models, the item-level stock is recorded under
                                ' variation_id "0", which matches mapping rows whose 蝦皮碼C is "0".
                                ' Items lacking stock_info_v2 add no row.
                                If lvm_result_sp_inv.response.item_list(iii).has_model = False Then
                                    If lvm_result_sp_inv.response.item_list(iii).stock_info_v2 IsNot Nothing Then
                                        Dim dr_sp_inv As DataRow = refdt_sp_inv.NewRow
                                        dr_sp_inv("item_id") = lvm_result_sp_inv.response.item_list(iii).item_id
                                        dr_sp_inv("item_sku") = lvm_result_sp_inv.response.item_list(iii).item_sku
                                        dr_sp_inv("variation_id") = "0"
                                        dr_sp_inv("variation_sku") = ""
                                        dr_sp_inv("total_available_stock") = lvm_result_sp_inv.response.item_list(iii).stock_info_v2.summary_info.total_available_stock
                                        dr_sp_inv("total_reserved_stock") = lvm_result_sp_inv.response.item_list(iii).stock_info_v2.summary_info.total_reserved_stock
                                        dr_sp_inv("item_status") = lvm_result_sp_inv.response.item_list(iii).item_status
                                        refdt_sp_inv.Rows.Add(dr_sp_inv)
                                    End If
                                Else
                                    Dim lvm_result_sp_inv_model As New ShopeeSdkV2.Models.Product.GetModelList.GetModelListResponse
                                    ' With models, one extra request per item lists its models.
                                    ' Each model with stock info adds a row keyed by its model_id,
                                    ' and each row takes the parent item's status.
                                    lvm_result_sp_inv_model = clsE蝦.GetModelList(lvm_result_sp_inv.response.item_list(iii).item_id)
                                    For ii_model As Integer = 0 To lvm_result_sp_inv_model.response.model.Count - 1
                                        If lvm_result_sp_inv_model.response.model(ii_model).stock_info_v2 IsNot Nothing Then
                                            Dim dr_sp_inv As DataRow = refdt_sp_inv.NewRow
                                            dr_sp_inv("item_id") = lvm_result_sp_inv.response.item_list(iii).item_id
                                            dr_sp_inv("item_sku") = lvm_result_sp_inv.response.item_list(iii).item_sku
                                            dr_sp_inv("variation_id") = lvm_result_sp_inv_model.response.model(ii_model).model_id
                                            dr_sp_inv("variation_sku") = lvm_result_sp_inv_model.response.model(ii_model).model_sku
                                            dr_sp_inv("total_available_stock") = lvm_result_sp_inv_model.response.model(ii_model).stock_info_v2.summary_info.total_available_stock
                                            dr_sp_inv("total_reserved_stock") = lvm_result_sp_inv_model.response.model(ii_model).stock_info_v2.summary_info.total_reserved_stock
                                            dr_sp_inv("item_status") = lvm_result_sp_inv.response.item_list(iii).item_status
                                            refdt_sp_inv.Rows.Add(dr_sp_inv)
                                        End If

                                    Next
                                End If

                            End If
                        Next
                    End If

                    ' Progress counts items, not models, so it reaches the total computed above.
                    ifetch_count += 1
                    AA03.Text = fw($"讀取【蝦皮線上狀態】資料中 {ifetch_count.ToString + "/" + irec_count.ToString} ...") : System.Windows.Forms.Application.DoEvents()
                Next

            End If
        Catch ex As Exception
            ' An exception marks the data as faulty and returns its message through referrmsg.
            refle_異常 = True
            referrmsg = Err.Description
            Return False
        Finally
            ' The status label is hidden on every exit; ShowGrid shows it again for its own
            ' matching step.
            AA03.Visible = False : System.Windows.Forms.Application.DoEvents()
        End Try
        Return True
    End Function

End Class
