' Wraps one SqlConnection with a shared SqlCommand and SqlDataAdapter. Construct it with a
' connection string, call Open before any query, and call Close at the end. Close sets the fields
' to Nothing, so an instance cannot be reopened. Query helpers run on the ClassDB passed in, not
' on Me, and reuse its single command.
Imports System.Data.SqlClient

Public Class ClassDB

    Public Cn As New SqlConnection
    Public objCmd As New SqlCommand
    Public objAdapt As New SqlDataAdapter
    Private strConnTemp As String

    '會計科目：現金、應收帳款
    Public puAC_Ce_現金 As String = "1111"
    Public puAC_Ce_應收帳款 As String = "1191"

    Public Sub New(ByVal rDataBase As String)
        strConnTemp = rDataBase
    End Sub

    ''' <summary>
    ''' Returns "" as an Object. After this, Open fails because Cn is Nothing.
    ''' </summary>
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
            ' 600 seconds applies to every query that runs through this command.
            objCmd.CommandTimeout = 600
            Open = True
        Catch ex As Exception
            ' Callers check the Boolean result and read rMsg for the reason.
            rMsg = Err.Description
            Open = False
        End Try

    End Function

    ''' <summary>
    ''' 執行查詢並傳回資料表；失敗時 rErr 為錯誤訊息，傳回空的資料表。rPar 依序為 SQL 的 @A01、@A02…
    ''' </summary>
    Public Function GetDataTable(ByRef DB As ClassDB, ByVal rSql As String, ByRef rErr As String, Optional ByVal rPar() As Object = Nothing) As DataTable
        Dim dt As New DataTable
        Try
            Fun_Days.Sql參數(DB, rPar)
            DB.objCmd.CommandText = rSql
            DB.objAdapt.SelectCommand = DB.objCmd
            DB.objAdapt.Fill(dt)
            rErr = ""
        Catch ex As Exception
            rErr = ex.Message
        Finally
            ' Clears parameters so they do not carry over to the next query on the shared command.
            If rPar IsNot Nothing Then DB.objCmd.Parameters.Clear()
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' 傳回查詢第一列第一欄的文字，沒有資料時傳回 ""；leMsg 為 True 時，錯誤會顯示訊息。
    ''' </summary>
    Public Function GetData(ByRef DB As ClassDB, ByVal rSql As String, Optional ByVal leMsg As Boolean = True) As String
        Dim rErr As String = ""
        Dim dt As DataTable = GetDataTable(DB, rSql, rErr)
        If rErr <> "" Then
            If leMsg Then MsgBox(rErr, MsgBoxStyle.OkOnly)
            Return ""
        End If
        If dt.Rows.Count = 0 Then Return ""
        ' A NULL cell converts to "" through DBNull.ToString.
        Return dt.Rows(0)(0).ToString
    End Function

End Class
