' Stand-in for Excel automation on machines without Office: turns an .xls/.xlsx (NPOI) or a .csv
' (parsed here) into the in-memory sheets of Excel.vb, giving each cell the value type Excel's
' Range.Value would give.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports SS = NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Friend Module WorkbookReader

        Friend Function Load(fileName As String) As Workbook
            If Not File.Exists(fileName) Then Throw ExcelError.Make("Cannot find '" & fileName & "'.")
            Dim bytes As Byte()
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                bytes = New Byte(CInt(fs.Length) - 1) {}
                Dim done = 0
                While done < bytes.Length
                    Dim n = fs.Read(bytes, done, bytes.Length - done)
                    If n <= 0 Then Exit While
                    done += n
                End While
            End Using
            Dim wb As New Workbook()
            If Path.GetExtension(fileName).Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                LoadCsv(wb, bytes, Path.GetFileNameWithoutExtension(fileName))
            Else
                LoadNpoi(wb, bytes, fileName)
            End If
            Return wb
        End Function

        ' ---------- .xls / .xlsx ----------

        Private Sub LoadNpoi(wb As Workbook, bytes As Byte(), fileName As String)
            Dim book As SS.IWorkbook
            Try
                Using ms As New MemoryStream(bytes)
                    book = SS.WorkbookFactory.Create(ms)
                End Using
            Catch ex As Exception
                Throw ExcelError.Make("'" & fileName & "' is not a workbook the stand-in can read: " & ex.Message)
            End Try
            Dim xls = TypeOf book Is NPOI.HSSF.UserModel.HSSFWorkbook
            Dim d1904 = If(xls, DirectCast(book, NPOI.HSSF.UserModel.HSSFWorkbook).Workbook.IsUsing1904DateWindowing,
                           TypeOf book Is NPOI.XSSF.UserModel.XSSFWorkbook AndAlso DirectCast(book, NPOI.XSSF.UserModel.XSSFWorkbook).IsDate1904())
            For i = 0 To book.NumberOfSheets - 1
                Dim src = book.GetSheetAt(i)
                Dim ws As New Worksheet(wb, src.SheetName, If(xls, 65536, 1048576), If(xls, 256, 16384))
                wb.Sheets.Add(ws)
                ' Only cell values are copied from the file, not merged areas, fonts, fills,
                ' borders or row heights, so every formatting property of a loaded cell reads as
                ' its default.
                Dim rows = src.GetRowEnumerator()
                While rows.MoveNext()
                    For Each cell In DirectCast(rows.Current, SS.IRow).Cells
                        ' A blank cell with a style still counts in UsedRange, as in Excel.
                        ws.MarkUsed(cell.RowIndex + 1, cell.ColumnIndex + 1)
                        ws.SetValue(cell.RowIndex + 1, cell.ColumnIndex + 1, CellValue(cell, d1904))
                    Next
                End While
            Next
            If wb.Sheets.Count = 0 Then Throw ExcelError.Make("'" & fileName & "' has no sheets.")
            wb.ActiveIndex = Math.Max(0, Math.Min(book.ActiveSheetIndex, wb.Sheets.Count - 1))
        End Sub

        ' Formula cells give their cached result; errors give Excel's CVErr code as Integer.
        Private Function CellValue(cell As SS.ICell, d1904 As Boolean) As Object
            Dim t = cell.CellType
            ' The result cached in the file is used without recalculation, whereas Excel may
            ' recalculate formulas on open.
            If t = SS.CellType.Formula Then t = cell.CachedFormulaResultType
            Select Case t
                Case SS.CellType.Numeric : Return NumberValue(cell.NumericCellValue, cell.CellStyle, d1904)
                Case SS.CellType.String : Return cell.StringCellValue
                Case SS.CellType.Boolean : Return cell.BooleanCellValue
                Case SS.CellType.Error : Return -2146826288 + CInt(cell.ErrorCellValue)   ' &H800A07D0 + code
                Case Else : Return Nothing
            End Select
        End Function

        ' Date/time formats give Date, currency formats Decimal (Excel's Currency), others Double.
        Private Function NumberValue(v As Double, style As SS.ICellStyle, d1904 As Boolean) As Object
            If style Is Nothing Then Return v
            Dim fmt = If(style.GetDataFormatString(), "General")
            Dim isDate = False
            Try
                isDate = SS.DateUtil.IsADateFormat(style.DataFormat, fmt)
            Catch
            End Try
            If isDate Then
                Dim oa = v + If(d1904, 1462, 0)
                If oa >= 0 AndAlso oa < 2958466 Then Return DateTime.FromOADate(oa)
            End If
            fmt = Regex.Replace(fmt, "\[\$-[0-9A-Fa-f]+\]", "")     ' locale tags like [$-404]
            If fmt.IndexOfAny("$€£¥￥".ToCharArray()) >= 0 AndAlso Math.Abs(v) < 922337203685477.0 Then
                Return Math.Round(CDec(v), 4)
            End If
            Return v
        End Function

        ' ---------- .csv ----------

        Private Sub LoadCsv(wb As Workbook, bytes As Byte(), name As String)
            Dim ws As New Worksheet(wb, name, 1048576, 16384)
            wb.Sheets.Add(ws)
            Dim text = DecodeText(bytes)
            Dim sb As New StringBuilder()
            Dim row = 1, col = 1, inQuotes = False, atStart = True, i = 0
            While i < text.Length
                Dim ch = text(i)
                If inQuotes Then
                    If ch <> """"c Then
                        sb.Append(ch)
                    ElseIf i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                        sb.Append(""""c) : i += 1
                    Else
                        inQuotes = False
                    End If
                ElseIf ch = """"c AndAlso atStart Then
                    inQuotes = True : atStart = False
                ElseIf ch = ","c Then
                    PutCsv(ws, row, col, sb) : col += 1 : atStart = True
                ElseIf ch = ControlChars.Cr OrElse ch = ControlChars.Lf Then
                    If ch = ControlChars.Cr AndAlso i + 1 < text.Length AndAlso text(i + 1) = ControlChars.Lf Then i += 1
                    PutCsv(ws, row, col, sb) : row += 1 : col = 1 : atStart = True
                Else
                    sb.Append(ch) : atStart = False
                End If
                i += 1
            End While
            PutCsv(ws, row, col, sb)
        End Sub

        Private Sub PutCsv(ws As Worksheet, row As Integer, col As Integer, sb As StringBuilder)
            ' Fields beyond the sheet's last row or column are dropped silently, whereas Excel
            ' warns that the file was not loaded completely.
            If row > ws.MaxRow OrElse col > ws.MaxCol Then sb.Clear() : Return
            ws.SetValue(row, col, CsvValue(sb.ToString()))
            sb.Clear()
        End Sub

        ' UTF-8 (with or without BOM) or UTF-16 with BOM; anything that is not valid UTF-8 is Big5.
        Private Function DecodeText(b As Byte()) As String
            If b.Length >= 3 AndAlso b(0) = &HEF AndAlso b(1) = &HBB AndAlso b(2) = &HBF Then Return Encoding.UTF8.GetString(b, 3, b.Length - 3)
            If b.Length >= 2 AndAlso b(0) = &HFF AndAlso b(1) = &HFE Then Return Encoding.Unicode.GetString(b, 2, b.Length - 2)
            If b.Length >= 2 AndAlso b(0) = &HFE AndAlso b(1) = &HFF Then Return Encoding.BigEndianUnicode.GetString(b, 2, b.Length - 2)
            Try
                Return New UTF8Encoding(False, True).GetString(b)
            Catch ex As DecoderFallbackException
                Return Encoding.GetEncoding(950).GetString(b)
            End Try
        End Function

        ''' <summary>
        ''' Excel also reads a field in parentheses such as "(123)" as a negative number; this
        ''' pattern does not match it, so such a field stays text here.
        ''' </summary>
        Private ReadOnly NumberRx As New Regex("^(?<sign>[+-]?)(?<cur>\$|NT\$)?(?<int>\d{1,3}(?:,\d{3})+|\d*)(?<frac>\.\d*)?(?<exp>[eE][+-]?\d+)?(?<pct>%?)$")
        ''' <summary>
        ''' Only year-first dates with a four-digit year are taken; Excel also reads month-first,
        ''' two-digit-year and month-name dates by the system locale, and such fields stay text
        ''' here.
        ''' </summary>
        Private ReadOnly DateRx As New Regex("^(?:(?<y>\d{4})[/-](?<mo>\d{1,2})[/-](?<d>\d{1,2}))?(?:(?:^|[ T]+)(?<ap>上午|下午|AM|PM)?\s*(?<h>\d{1,2}):(?<mi>\d{2})(?::(?<s>\d{2}(?:\.\d+)?))?\s*(?<ap2>上午|下午|AM|PM)?)?$", RegexOptions.IgnoreCase)

        ' What Excel makes of a CSV field on open: numbers (Double, currency Decimal), dates and
        ' times (Date), TRUE/FALSE (Boolean), ="text" formulas (String), otherwise the text as is.
        ' Digit strings with a leading zero or more than 15 digits stay String (phone and order
        ' numbers), where Excel itself would turn them into numbers.
        Friend Function CsvValue(s As String) As Object
            If s = "" Then Return Nothing
            Dim t = s.Trim()
            If t.StartsWith("=") Then
                Dim f = t.Substring(1).Trim()
                If f.Length >= 2 AndAlso f.StartsWith("""") AndAlso f.EndsWith("""") Then Return f.Substring(1, f.Length - 2).Replace("""""", """")
                Dim n = CsvNumber(f)
                Return If(n, CObj(s))
            End If
            If t.Equals("TRUE", StringComparison.OrdinalIgnoreCase) Then Return True
            If t.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then Return False
            Dim num = CsvNumber(t)
            If num IsNot Nothing Then Return num
            Dim dt = CsvDate(t)
            If dt IsNot Nothing Then Return dt
            Return s
        End Function

        Private Function CsvNumber(t As String) As Object
            Dim m = NumberRx.Match(t)
            If Not m.Success Then Return Nothing
            Dim intPart = m.Groups("int").Value.Replace(",", ""), frac = m.Groups("frac").Value
            If intPart = "" AndAlso frac.Length < 2 Then Return Nothing
            If intPart.Length > 15 OrElse (intPart.Length > 1 AndAlso intPart(0) = "0"c) Then Return Nothing
            Dim v As Double
            If Not Double.TryParse(If(intPart = "", "0", intPart) & If(frac = ".", "", frac) & m.Groups("exp").Value,
                                   Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v) Then Return Nothing
            If m.Groups("sign").Value = "-" Then v = -v
            If m.Groups("pct").Value <> "" Then v /= 100
            If m.Groups("cur").Value <> "" AndAlso Math.Abs(v) < 922337203685477.0 Then Return Math.Round(CDec(v), 4)
            Return v
        End Function

        Private Function CsvDate(t As String) As Object
            Dim m = DateRx.Match(t)
            If Not m.Success OrElse (m.Groups("y").Value = "" AndAlso m.Groups("h").Value = "") Then Return Nothing
            Try
                Dim d = New DateTime(1899, 12, 30)
                If m.Groups("y").Value <> "" Then d = New DateTime(CInt(m.Groups("y").Value), CInt(m.Groups("mo").Value), CInt(m.Groups("d").Value))
                If m.Groups("h").Value <> "" Then
                    Dim h = CInt(m.Groups("h").Value), ap = (m.Groups("ap").Value & m.Groups("ap2").Value).ToUpperInvariant()
                    If ap <> "" Then
                        If h < 1 OrElse h > 12 Then Return Nothing
                        If h = 12 Then h = 0
                        If ap = "下午" OrElse ap = "PM" Then h += 12
                    End If
                    Dim sec = If(m.Groups("s").Value = "", 0.0, Double.Parse(m.Groups("s").Value, Globalization.CultureInfo.InvariantCulture))
                    Dim mi = CInt(m.Groups("mi").Value)
                    If h > 23 OrElse mi > 59 OrElse sec >= 60 Then Return Nothing
                    d = d.AddHours(h).AddMinutes(mi).AddSeconds(sec)
                End If
                Return d
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

    End Module

End Namespace
