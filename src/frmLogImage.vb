''' <summary>
''' Form class with no members or behaviour of its own defined here.
''' </summary>
Public Class frmLogImage

End Class
