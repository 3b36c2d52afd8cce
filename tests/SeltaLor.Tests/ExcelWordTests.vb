Imports System.IO
Imports NPOI.SS.UserModel
Imports SeltaLor.Fun_Excel

''' <summary>
''' Excel/Word 模組：以程式自己的 Fun_Excel/Fun_Word 開啟測試做出的檔案並逐格讀取、寫入報表格式。
''' </summary>
<Collection("StandIn")>
Public Class ExcelWordTests

    ''' <summary>
    ''' Folder under the StandIn data folder that holds the files built for these tests.
    ''' </summary>
    Private ReadOnly dir As String

    Public Sub New(ByVal standIn As StandIn)
        dir = Path.Combine(standIn.DataFolder, "excel")
        Directory.CreateDirectory(dir)
    End Sub

    ' 第一列表頭，第二列：文字、數字、空白、文字
    Private Function MakeFile(ByVal ext As String) As String
        ' A random six-character suffix keeps files from different runs and cases apart.
        Dim f As String = Path.Combine(dir, "訂單" & Guid.NewGuid.ToString("N").Substring(0, 6) & "." & ext)
        If ext = "csv" Then
            ' Same content as the workbook case. The two adjacent commas leave C2 empty.
            File.WriteAllText(f, "訂單編號,數量,規格,備註" & vbCrLf & "A001,3,,急件" & vbCrLf)
            Return f
        End If
        ' HSSF writes .xls and XSSF writes .xlsx. The CType gives both branches of If the common
        ' IWorkbook type.
        Dim wb As IWorkbook = If(ext = "xls", CType(New NPOI.HSSF.UserModel.HSSFWorkbook, IWorkbook), New NPOI.XSSF.UserModel.XSSFWorkbook)
        Dim sh As ISheet = wb.CreateSheet("工作表1")
        Dim r1 As IRow = sh.CreateRow(0)
        r1.CreateCell(0).SetCellValue("訂單編號") : r1.CreateCell(1).SetCellValue("數量")
        r1.CreateCell(2).SetCellValue("規格") : r1.CreateCell(3).SetCellValue("備註")
        Dim r2 As IRow = sh.CreateRow(1)
        ' No cell is created at index 2, so C2 does not exist in the sheet.
        r2.CreateCell(0).SetCellValue("A001") : r2.CreateCell(1).SetCellValue(3) : r2.CreateCell(3).SetCellValue("急件")
        Using fs As New FileStream(f, FileMode.Create)
            wb.Write(fs)
        End Using
        Return f
    End Function

    <Theory>
    <InlineData("xlsx")>
    <InlineData("xls")>
    <InlineData("csv")>
    Public Sub 匯入檔依訂單匯入的呼叫逐格讀出(ByVal ext As String)
        Dim filename As String = MakeFile(ext)
        ' 與 frmCustOrderInput 開檔相同的呼叫
        PubOpenExcelApplication(X1)
        PubOpenExcel(X1, filename)
        X1.Visible = False
        X1.Worksheets(1).Activate()
        ' UsedRange spans columns A to D, so 4 + 3 = 7, and GetExcelCol(7) gives "G".
        Assert.Equal("G", GetExcelCol(X1.Worksheets(1).UsedRange.Columns.Count + 3))
        X1.Cells.Select()
        With X1.Worksheets(1)
            Assert.Equal("A001", .Range("A2").Value)
            ' B2 is a number in all three formats, including CSV where it is stored as text, and
            ' it comes back as Double.
            Assert.IsType(Of Double)(.Range("B2").Value)
            Assert.Equal(3.0, .Range("B2").Value)
            ' A cell that was never written reads as Nothing.
            Assert.Null(.Range("C2").Value)
            Assert.Equal("急件", Trim(.Range("D" & 2).Value & ""))
            ' Two used rows: the header and one data row.
            Assert.Equal(2, .UsedRange.Rows.count)
        End With
        X1.Workbooks.Close()
        X1.Quit()
    End Sub

    <Fact>
    Public Sub 開啟不存在的Excel檔報出檔名()
        PubOpenExcelApplication(X1)
        Dim missing As String = Path.Combine(dir, "無此檔.xlsx")
        ' ThrowsAny accepts any exception type. Only the message is checked: the path followed by
        ' the not-found text.
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() PubOpenExcel(X1, missing))
        Assert.Equal(missing & "，檔案不存在。", ex.Message)
    End Sub

    <Fact>
    Public Sub 報表表頭合併置放並加格式()
        PubOpenExcelApplication(X1)
        PubOpenExcel(X1, MakeFile("xlsx"))
        ' Range A3:E3 (columns 1 to 5 of row 3). The assertions expect trimmed text, merging, left
        ' alignment, bold font, a right border of weight 2 and fill color index 6.
        Assert.True(Dsp_cell(X1, 1, 3, 5, 3, " 出貨報表 ", "L", 6, "標楷體", 14, True, True, 20, False, "0101", True))
        Assert.Equal("出貨報表", X1.Range("A3").Value)
        ' In a merged range the value sits only in the top-left cell, so E3 is empty.
        Assert.Null(X1.Range("E3").Value)
        Assert.Equal(True, X1.Range("C3").MergeCells)
        Assert.Equal(xlLeft, X1.Range("A3").HorizontalAlignment)
        Assert.Equal(True, X1.Range("E3").Font.Bold)
        Assert.Equal(2, X1.Range("E3").Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).Weight)
        Assert.Equal(6, X1.Range("B3").Interior.ColorIndex)
        ' 兩碼欄名：27..52 = AA..AZ；未指定 show 置中
        Dsp_cell(X1, 27, 1, 52, 1, "合計")
        Assert.Equal("合計", X1.Range("AA1").Value)
        Assert.Equal(True, X1.Range("AZ1").MergeCells)
        ' BA is column 53, just past 52, so it is outside the merge.
        Assert.Equal(False, X1.Range("BA1").MergeCells)
        Assert.Equal(xlCenter, X1.Range("AA1").HorizontalAlignment)
        X1.Quit()
    End Sub

    <Fact>
    Public Sub 匯出檔以Excel開啟顯示()
        Dim msg As String = "舊訊息"
        ' msg starts non-empty to show that the call clears it on success. The workbook is opened
        ' with Excel made visible.
        Assert.True(pub_open_prnExcel(X1, MakeFile("xls"), msg))
        Assert.Equal("", msg)
        Assert.True(X1.Visible)
        Assert.Equal("訂單編號", X1.Worksheets(1).Range("A1").Value)
        X1.Quit()
    End Sub

    <Fact>
    Public Sub Word開啟文件與不存在的檔()
        Dim doc As String = Path.Combine(dir, "說明.docx")
        ' An empty file with a .docx name, used only to check that the open call returns True for
        ' an existing path.
        File.WriteAllText(doc, "")
        Assert.True(Fun_Word.PubOpenWordApplication(Fun_Word.W1))
        Assert.True(Fun_Word.PubOpenWord(Fun_Word.W1, doc))
        Dim missing As String = Path.Combine(dir, "無此檔.docx")
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() Fun_Word.PubOpenWord(Fun_Word.W1, missing))
        Assert.Equal(missing & "，檔案不存在。", ex.Message)
    End Sub

    <Fact>
    Public Sub NPOI字型設定大小粗體顏色與中文字型()
        Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook
        Dim font As NPOI.HSSF.UserModel.HSSFFont = wb.CreateFont()
        ' Size 12, bold and red are applied, and the font name is expected to be set to 新細明體.
        Assert.True(fun_excel_font(font, 12, True, NPOI.HSSF.Util.HSSFColor.Red.Index))
        Assert.Equal(12.0, font.FontHeightInPoints)
        Assert.True(font.IsBold)
        Assert.Equal(NPOI.HSSF.Util.HSSFColor.Red.Index, font.Color)
        Assert.Equal("新細明體", font.FontName)
        ' 不粗體、顏色 0：保留原值
        Dim font2 As NPOI.HSSF.UserModel.HSSFFont = wb.CreateFont()
        ' The color is read before the call, so it can be compared afterwards.
        Dim color As Short = font2.Color
        Assert.True(fun_excel_font(font2, 10, False))
        Assert.False(font2.IsBold)
        Assert.Equal(color, font2.Color)
    End Sub

End Class
