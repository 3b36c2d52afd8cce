' Updates columns C20 and C40 of the TBA037 row whose A01 matches a key with two note texts, and
' turns a failed update into a raised error.
Imports EZTSlogic.ClassDB

Imports System.Data.OleDb
Imports EZTSlogic
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Util
Imports NPOI.SS.UserModel

Partial Module Fun_App2
    Private Sub UPCUSPS(ByRef txtPS As String, ByRef txtPS1 As String, ByRef TxtC04 As String)
        Dim strSql As String
        strSql = " update TBA037 set C20 =" & SqlInsert(txtPS, False) & ",C40 =" & SqlInsert(txtPS1, False) & " Where A01=" & SqlInsert(TxtC04, False)
        If Exec_Sql(AdoConn1, strSql, 0, True, "") = False Then
            MsgBox_fw(ErrStr(Err), MsgBoxStyle.OkOnly, "")
            ' Raises error 1 so the caller cannot carry on as if the update had succeeded.
            Err.Raise(1)
        End If
    End Sub

End Module
