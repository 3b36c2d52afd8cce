' Looks up a customer record and maps sales-platform codes to label text for the order-input form.
' The lookup queries TBA037 by customer code through the shared AdoConn1 command and adapter and
' hands results back only through ByRef arguments.
Imports EZTSlogic

Partial Public Class frmCustOrderInput
    Inherits Form

    ''' <summary>
    ''' The three shopee codes share one label, and any unlisted code, including an empty one,
    ''' yields an empty string.
    ''' </summary>
    Private Function get顧客平台關鍵字(ByVal by平台代碼 As String) As String
        Dim rc As String = ""
        Select Case by平台代碼
            Case "shopee", "shopee_", "shopee_API"
                rc = "【蝦皮帳號】"
            Case "ruten"
                rc = "【露天帳號】"
            Case Else
                rc = ""
        End Select

        Return rc
    End Function

    ''' <summary>
    ''' Returns True even when no row matches; that case is signalled by clearing ref顧客代號, and the
    ''' other outputs keep their incoming values.
    ''' </summary>
    Private Function pri_get顧客資料(ByRef DB As ClassDB, ByRef ref顧客代號 As String, ByRef ref訂購人 As String, ByRef ref訂購人手機 As String, ByRef ref訂購人電話 As String, ByRef ref收件人 As String, ByRef ref收件人手機 As String, ByRef ref收件人電話 As String, ByRef ref郵遞區號 As String, ByRef ref收件地址 As String, ByRef errMessage As String)
        Dim dt顧客資料 As New DataTable
        Dim m_strSql As String

        Try
            ' The phone column is an Ft_IIF expression over C08 and C09, aliased back to C08 so
            ' the reads below use one name.
            m_strSql = "select A01,C01,C02,C07," & Ft_IIF("rtrim(C08)=''", "C09", "C08") & " as C08,C14,C15,C24,"
            m_strSql = m_strSql & "C31,C36,C37,C38,C39," & _
               Ft_IIF_Isnull("C20", "''") & " as C20," & _
               Ft_IIF_Isnull("C40", "''") & " as C40," & _
               Ft_IIF_Isnull("C41", "''") & " as C41," & _
               Ft_IIF_Isnull("C42", "''") & " as C42," & _
               "C61" & _
               " from TBA037 "
            m_strSql = m_strSql & " Where A01={0}"
            ' SqlInsert supplies the customer code for the {0} placeholder.
            m_strSql = String.Format(m_strSql, SqlInsert(ref顧客代號, False))
            AdoConn1.objCmd.CommandText = m_strSql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(dt顧客資料)

            If dt顧客資料.Rows.Count <= 0 Then
                ref顧客代號 = ""
            Else
                ref顧客代號 = Trim(dt顧客資料.Rows(0).Item("A01"))
                ref訂購人 = Trim(dt顧客資料.Rows(0).Item("C02") & "")
                ref訂購人手機 = Trim(dt顧客資料.Rows(0).Item("C08") & "")
                ref訂購人電話 = Trim(dt顧客資料.Rows(0).Item("C07") & "")

                ' Recipient fields are filled from the same columns as the orderer, so both start
                ' identical.
                ref收件人 = Trim(dt顧客資料.Rows(0).Item("C02") & "")
                ref收件人手機 = Trim(dt顧客資料.Rows(0).Item("C08") & "")
                ref收件人電話 = Trim(dt顧客資料.Rows(0).Item("C07") & "")

                ref郵遞區號 = Trim(dt顧客資料.Rows(0).Item("C31") & "")
                ref收件地址 = Trim(dt顧客資料.Rows(0).Item("C15") & "")
            End If

            dt顧客資料.Clear()
            dt顧客資料.Dispose()
        Catch ex As Exception
            ' Clearing the code here makes a failure look like not-found to callers that only
            ' check it.
            ref顧客代號 = ""
            errMessage = Err.Description
            Return False
        End Try

        Return True
    End Function
End Class
