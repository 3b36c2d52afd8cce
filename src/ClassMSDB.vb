' Wraps one SqlConnection and SqlCommand with the same Open and Close sequence as ClassDB, but
' without query helpers. Open sets a 600-second command timeout. Close leaves the fields as
' Nothing, so any later Open returns False with a message.
Imports System.Data.SqlClient

Public Class ClassMSDB
    Public Cn As New SqlConnection
    Public objCmd As New SqlCommand
    Public objAdapt As New SqlDataAdapter
    Private strConnTemp As String

    Public Sub New(ByVal rDataBase As String)
        strConnTemp = rDataBase
    End Sub

    Public Function Close()
        objAdapt.Dispose()
        objCmd.Dispose()

        Cn.Close()
        Cn.Dispose()

        objAdapt = Nothing
        objCmd = Nothing
        Cn = Nothing

        GC.Collect()

        Return ""
    End Function


    Public Function Open(ByRef rMsg As String) As Boolean


        Try

            Cn.ConnectionString = strConnTemp
            Cn.Open()
            objCmd.Connection = Cn
            objCmd.CommandTimeout = 600
            Open = True

        Catch ex As Exception
            ' Failure text is returned through rMsg instead of an exception.
            rMsg = Err.Description
            Open = False
        End Try

    End Function

End Class
