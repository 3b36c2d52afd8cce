' Stores the caller's import type, source name and platform name in form fields, then shows the
' form modally.
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

#Region "共用變數宣告區"
#End Region

    Public Function gHelp(ByVal by轉入類型 As String _
                        , ByVal byFromName As String _
                        , ByVal by平台名稱 As String) As Boolean
        Try
            myInfileFlag = by轉入類型
            myFromName = byFromName
            Me.LinkLabel2.Text = by平台名稱
            strSelectWH = by平台名稱
            ' Blocks until the form closes; any exception before or during this returns False
            ' instead.
            Me.ShowDialog()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
