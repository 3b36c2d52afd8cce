' Stand-in for Excel automation on machines without Office: CreateObject("Excel.Application")
' finds the class below by its ProgId, and the workbook is read with NPOI (.xls/.xlsx) or as
' text (.csv). Only the members the program calls exist; everything is kept in memory and
' nothing is ever written back to the file (the program never saves).
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
    End Enum

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly _workbooks As New Workbooks()

        Public Property Visible As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ' The active workbook's sheets (the last one opened).
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _workbooks.Active.Worksheets
            End Get
        End Property

        ' Every cell of the active sheet.
        Public ReadOnly Property Cells As Range
            Get
                Return _workbooks.Active.ActiveSheet.Cells
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Return _workbooks.Active.ActiveSheet.Range(Cell1, Cell2)
            End Get
        End Property

        Public Sub Quit()
            _workbooks.Close()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly _list As New List(Of Workbook)

        Private _lastError As String = ""

        Public Function Open(Filename As String) As Workbook
            Try
                Dim wb = WorkbookReader.Load(Filename)
                _list.Add(wb)
                Return wb
            Catch ex As Exception
                _lastError = " " & ex.Message
                Throw
            End Try
        End Function

        Public Sub Close()
            _list.Clear()
        End Sub

        Friend ReadOnly Property Active As Workbook
            Get
                If _list.Count = 0 Then Throw ExcelError.Make("No workbook is open." & _lastError)
                Return _list(_list.Count - 1)
            End Get
        End Property
    End Class

    Public Class Workbook
        Friend ReadOnly Sheets As New List(Of Worksheet)
        Friend ActiveIndex As Integer

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Friend ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Sheets(ActiveIndex)
            End Get
        End Property
    End Class

    Public Class Sheets
        Private ReadOnly _wb As Workbook

        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub

        ' Worksheets(1) (1-based) or Worksheets("name").
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    For Each s In _wb.Sheets
                        If String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return s
                    Next
                Else
                    Dim i = Convert.ToInt32(Index)
                    If i >= 1 AndAlso i <= _wb.Sheets.Count Then Return _wb.Sheets(i - 1)
                End If
                Throw ExcelError.Make("Invalid index.", &H8002000B)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Name As String
        Friend ReadOnly MaxRow As Integer, MaxCol As Integer
        Private ReadOnly _values As New Dictionary(Of Long, Object)
        Private ReadOnly _formats As New Dictionary(Of Long, Dictionary(Of String, Object))
        Private _r1 As Integer = Integer.MaxValue, _c1 As Integer = Integer.MaxValue, _r2 As Integer, _c2 As Integer

        Friend Sub New(book As Workbook, name As String, maxRow As Integer, maxCol As Integer)
            Me.Book = book : Me.Name = name : Me.MaxRow = maxRow : Me.MaxCol = maxCol
        End Sub

        Public Sub Activate()
            Book.ActiveIndex = Book.Sheets.IndexOf(Me)
        End Sub

        ' From the first used row/column to the last, as Excel computes it (A1 on an empty sheet).
        Public ReadOnly Property UsedRange As Range
            Get
                If _r2 = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, _r1, _c1, _r2, _c2)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxCol)
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim a = ToRange(Cell1)
                If Cell2 Is Nothing OrElse TypeOf Cell2 Is System.Reflection.Missing Then Return a
                Dim b = ToRange(Cell2)
                Return New Range(Me, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
            End Get
        End Property

        Private Function ToRange(cell As Object) As Range
            If TypeOf cell Is Range Then Return DirectCast(cell, Range)
            ' Only plain A1-style addresses are accepted here, while Excel also takes whole
            ' columns or rows such as "A:A" or "1:1", sheet-qualified addresses and named ranges,
            ' all of which throw in this stub.
            Dim parts = CStr(cell).Replace("$", "").Trim().Split(":"c)
            If parts.Length > 2 Then Throw ExcelError.Make("Bad range address.")
            Dim p1 = ParseCell(parts(0)), p2 = ParseCell(parts(parts.Length - 1))
            Return New Range(Me, Math.Min(p1(0), p2(0)), Math.Min(p1(1), p2(1)), Math.Max(p1(0), p2(0)), Math.Max(p1(1), p2(1)))
        End Function

        ' "B12" -> {12, 2}
        Private Function ParseCell(a As String) As Integer()
            Dim i = 0, col = 0, row = 0
            a = a.ToUpperInvariant()
            While i < a.Length AndAlso a(i) >= "A"c AndAlso a(i) <= "Z"c
                col = col * 26 + (AscW(a(i)) - 64) : i += 1
            End While
            Dim digits = a.Substring(i)
            If i = 0 OrElse i > 3 OrElse digits.Length = 0 OrElse digits.Length > 7 OrElse digits.Trim("0123456789".ToCharArray()) <> "" Then
                Throw ExcelError.Make("Bad range address: " & a)
            End If
            row = Integer.Parse(digits)
            If row < 1 OrElse row > MaxRow OrElse col > MaxCol Then Throw ExcelError.Make("Bad range address: " & a)
            Return {row, col}
        End Function

        Private Shared Function Key(r As Integer, c As Integer) As Long
            Return (CLng(r) << 16) Or c
        End Function

        Friend Sub MarkUsed(r As Integer, c As Integer)
            If r < _r1 Then _r1 = r
            If c < _c1 Then _c1 = c
            If r > _r2 Then _r2 = r
            If c > _c2 Then _c2 = c
        End Sub

        Friend Function GetValue(r As Integer, c As Integer) As Object
            Dim v As Object = Nothing
            _values.TryGetValue(Key(r, c), v)
            Return v
        End Function

        Friend Sub SetValue(r As Integer, c As Integer, v As Object)
            If v Is Nothing Then
                _values.Remove(Key(r, c))
            Else
                _values(Key(r, c)) = v
                MarkUsed(r, c)
            End If
        End Sub

        Friend Function GetFormat(r As Integer, c As Integer, name As String) As Object
            Dim f As Dictionary(Of String, Object) = Nothing, v As Object = Nothing
            If _formats.TryGetValue(Key(r, c), f) AndAlso f.TryGetValue(name, v) Then Return v
            Return FormatDefault(name)
        End Function

        Friend Sub SetFormat(r As Integer, c As Integer, name As String, v As Object)
            Dim f As Dictionary(Of String, Object) = Nothing
            If Not _formats.TryGetValue(Key(r, c), f) Then
                f = New Dictionary(Of String, Object)
                _formats(Key(r, c)) = f
            End If
            f(name) = v
            ' xlNone clears the fill colour as well.
            If name = "Interior.ColorIndex" AndAlso Convert.ToInt32(v) = -4142 Then f.Remove("Interior.Color")
            MarkUsed(r, c)
        End Sub

        ' What Excel reports for a cell nobody formatted.
        Private Shared Function FormatDefault(name As String) As Object
            ' These defaults are fixed in this stub, while Excel takes them from the workbook's
            ' Normal style and from each cell's own formatting in the file; no formatting is read
            ' from the file, so every cell not set since opening reports these values.
            Select Case name
                Case "Interior.Color" : Return 16777215.0         ' white
                Case "Interior.ColorIndex" : Return -4142         ' xlNone
                Case "Font.Name" : Return "新細明體"
                Case "Font.Size" : Return 12.0
                Case "Font.Bold", "MergeCells", "WrapText" : Return False
                Case "Font.Underline" : Return -4142             ' xlUnderlineStyleNone
                Case "HorizontalAlignment" : Return 1            ' xlGeneral
                Case "VerticalAlignment" : Return -4107          ' xlBottom
                Case "RowHeight" : Return 16.5
                Case Else : Return 2                             ' Borders(i).Weight: xlThin
            End Select
        End Function
    End Class

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1 As Integer, C1 As Integer, R2 As Integer, C2 As Integer
        Private ReadOnly _kind As Integer   ' 0 cells, 1 Rows, 2 Columns (only Count differs)

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional kind As Integer = 0)
            Me.Sheet = sheet : Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2 : _kind = kind
        End Sub

        ' One cell: Double, String, Boolean, Date, Decimal (currency format), Integer (error) or
        ' Nothing. Several cells: a 1-based Object(,) array, as Excel gives.
        Public Property Value As Object
            Get
                If R1 = R2 AndAlso C1 = C2 Then Return Sheet.GetValue(R1, C1)
                Dim a = Array.CreateInstance(GetType(Object), {R2 - R1 + 1, C2 - C1 + 1}, {1, 1})
                For r = R1 To R2
                    For c = C1 To C2
                        a.SetValue(Sheet.GetValue(r, c), r - R1 + 1, c - C1 + 1)
                    Next
                Next
                Return a
            End Get
            Set(v As Object)
                ' Excel parses assigned text such as "123" into a number and spreads an assigned
                ' 2-D array over the range's cells; this stub stores the value exactly as given in
                ' every cell, an array included.
                If TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then v = Nothing
                ' A merged area keeps the value in its top-left cell only.
                Dim merged = Convert.ToBoolean(Sheet.GetFormat(R1, C1, "MergeCells"))
                ForEachCell(Sub(r, c) Sheet.SetValue(r, c, If(merged AndAlso (r <> R1 OrElse c <> C1), Nothing, v)))
            End Set
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, 2)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Select Case _kind
                    Case 1 : Return R2 - R1 + 1
                    Case 2 : Return C2 - C1 + 1
                    Case Else : Return CInt(Math.Min(CLng(R2 - R1 + 1) * (C2 - C1 + 1), Integer.MaxValue))
                End Select
            End Get
        End Property

        Public Function [Select]() As Object
            Return True
        End Function

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        Public Property MergeCells As Object
            Get
                Return GetFormat("MergeCells")
            End Get
            Set(v As Object)
                ' Merging in Excel clears the values of all but the top-left cell; here only the
                ' flag is stored on each cell, and the other values stay until Value is next set.
                SetFormat("MergeCells", v)
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return GetFormat("HorizontalAlignment")
            End Get
            Set(v As Object)
                SetFormat("HorizontalAlignment", v)
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return GetFormat("VerticalAlignment")
            End Get
            Set(v As Object)
                SetFormat("VerticalAlignment", v)
            End Set
        End Property

        Public Property WrapText As Object
            Get
                Return GetFormat("WrapText")
            End Get
            Set(v As Object)
                SetFormat("WrapText", v)
            End Set
        End Property

        Public Property RowHeight As Object
            Get
                Return GetFormat("RowHeight")
            End Get
            Set(v As Object)
                ' In Excel a row height belongs to the whole row; this stub stores it only on the
                ' range's cells, so other cells in that row still read the default.
                SetFormat("RowHeight", v)
            End Set
        End Property

        ' Formats are read from the top-left cell and written to every cell of the range.
        Friend Function GetFormat(name As String) As Object
            ' Where the cells of a range differ, Excel reports Null for a format property; this
            ' stub always answers with the top-left cell's value.
            Return Sheet.GetFormat(R1, C1, name)
        End Function

        Friend Sub SetFormat(name As String, v As Object)
            ForEachCell(Sub(r, c) Sheet.SetFormat(r, c, name, v))
        End Sub

        Private Sub ForEachCell(action As Action(Of Integer, Integer))
            ' Excel formats whole columns or whole sheets without such a limit; this stub throws
            ' above ten million cells, so setting a format on Cells of a whole sheet fails.
            If CLng(R2 - R1 + 1) * (C2 - C1 + 1) > 10000000 Then Throw ExcelError.Make("Range too large for the stand-in.")
            For r = R1 To R2
                For c = C1 To C2
                    action(r, c)
                Next
            Next
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Public Property Color As Object
            Get
                Return _r.GetFormat("Interior.Color")
            End Get
            Set(v As Object)
                ' Excel also moves ColorIndex to the nearest palette entry when Color is set; this
                ' stub leaves ColorIndex as it was.
                _r.SetFormat("Interior.Color", Convert.ToDouble(v))    ' Excel keeps colours as Double
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Return _r.GetFormat("Interior.ColorIndex")
            End Get
            Set(v As Object)
                _r.SetFormat("Interior.ColorIndex", v)
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Public Property Name As Object
            Get
                Return _r.GetFormat("Font.Name")
            End Get
            Set(v As Object)
                _r.SetFormat("Font.Name", v)
            End Set
        End Property

        Public Property Size As Object
            Get
                Return _r.GetFormat("Font.Size")
            End Get
            Set(v As Object)
                _r.SetFormat("Font.Size", v)
            End Set
        End Property

        Public Property Bold As Object
            Get
                Return _r.GetFormat("Font.Bold")
            End Get
            Set(v As Object)
                _r.SetFormat("Font.Bold", v)
            End Set
        End Property

        Public Property Underline As Object
            Get
                Return _r.GetFormat("Font.Underline")
            End Get
            Set(v As Object)
                _r.SetFormat("Font.Underline", v)
            End Set
        End Property
    End Class

    Public Class Borders
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        ' An edge border belongs to the cells along that edge of the range.
        Default Public ReadOnly Property Item(Index As XlBordersIndex) As Border
            Get
                ' Edges are stored on each cell under their own index, so a bottom border set on
                ' A1 is not seen as the top border of A2, which in Excel is the same line.
                Dim r = _r
                Select Case Index
                    Case XlBordersIndex.xlEdgeTop : r = New Range(r.Sheet, r.R1, r.C1, r.R1, r.C2)
                    Case XlBordersIndex.xlEdgeBottom : r = New Range(r.Sheet, r.R2, r.C1, r.R2, r.C2)
                    Case XlBordersIndex.xlEdgeLeft : r = New Range(r.Sheet, r.R1, r.C1, r.R2, r.C1)
                    Case XlBordersIndex.xlEdgeRight : r = New Range(r.Sheet, r.R1, r.C2, r.R2, r.C2)
                End Select
                Return New Border(r, "Borders(" & CInt(Index) & ").Weight")
            End Get
        End Property
    End Class

    Public Class Border
        Private ReadOnly _r As Range, _key As String

        Friend Sub New(r As Range, key As String)
            _r = r : _key = key
        End Sub

        Public Property Weight As Object
            Get
                Return _r.GetFormat(_key)
            End Get
            Set(v As Object)
                _r.SetFormat(_key, v)
            End Set
        End Property
    End Class

    Friend Module ExcelError
        ' Excel's generic automation error is 0x800A03EC.
        Friend Function Make(message As String, Optional hresult As Integer = &H800A03EC) As COMException
            Return New COMException(message, hresult)
        End Function
    End Module

End Namespace
