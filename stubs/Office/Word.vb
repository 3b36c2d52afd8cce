' Stand-in for Word automation on machines without Office: CreateObject("Word.Application")
' finds the class below by its ProgId. Documents.Open only checks that the file exists; nothing
' is shown, read or printed.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    <ComVisible(True), ProgId("Word.Application")>
    Public Class Application
        Private ReadOnly _documents As New Documents()

        Public Property Visible As Boolean

        Public ReadOnly Property Documents As Documents
            Get
                Return _documents
            End Get
        End Property

        Public Sub Quit()
            _documents.Items.Clear()
        End Sub
    End Class

    Public Class Documents
        Friend ReadOnly Items As New System.Collections.Generic.List(Of Document)

        Public Function Open(FileName As Object) As Document
            Dim f = CStr(FileName)
            If Not System.IO.File.Exists(f) Then Throw New COMException("Cannot find '" & f & "'.", &H800A1436)
            Dim d As New Document(System.IO.Path.GetFullPath(f))
            Items.Add(d)
            Return d
        End Function
    End Class

    Public Class Document
        Public ReadOnly Property FullName As String

        Friend Sub New(fullName As String)
            Me.FullName = fullName
        End Sub
    End Class

End Namespace
