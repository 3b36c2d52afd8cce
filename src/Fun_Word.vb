' Starts Word through COM and opens a document in it. PubOpenWordApplication must run first,
' because it fills the caller's Word.Application variable that PubOpenWord then uses. Both
' functions report failure by raising error 1 with a message in Err.Description rather than by
' returning False.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal


Module Fun_Word

    Public W1 As Word.Application

    '開啟 Word 檔案，Call PubOpenWordApplication()
    Public Function PubOpenWord(ByRef oRObj As Word.Application, ByVal cVFileName As String) As Boolean

        Try
            If Not My.Computer.FileSystem.FileExists(cVFileName) Then
                '------------------------------------------
                Err.Description = cVFileName & "，檔案不存在。"
                Err.Raise(1)
                '------------------------------------------
            Else
                Try
                    ' Any failure here, whatever its cause, is reported as Word not being
                    ' installed.
                    oRObj.Documents.Open(cVFileName)
                Catch ex As Exception
                    '------------------------------------------
                    Err.Description = "請安裝「" & "Microsoft Office Word" & "」。" & Fun_Days.strNewLine _
                                    & "請勿安裝隨機免費版如 Office Starter。"
                    Err.Raise(1)
                    '------------------------------------------
                End Try
            End If

        Catch ex As Exception
            '------------------------------------------
            Err.Description = Err.Description
            ' Raise without a description argument reuses the one set before the inner raise, so
            ' callers get the missing-file or install message.
            Err.Raise(1)
            '------------------------------------------
        End Try

        ' This line runs only when nothing was raised, so callers receive either True or an error.
        PubOpenWord = True

    End Function


    Public Function PubOpenWordApplication(ByRef oRObj As Word.Application) As Boolean
        Try
            ' Binds late by ProgID, and the new instance goes back to the caller through the ByRef
            ' argument.
            oRObj = CreateObject("Word.Application")
        Catch ex As Exception
            '------------------------------------------
            Err.Description = "請安裝「" & "Microsoft Office Word" & "」。" & Fun_Days.strNewLine _
                & "請勿安裝隨機免費版如 Office Starter。"
            Err.Raise(1)
            '------------------------------------------
        End Try

        PubOpenWordApplication = True
    End Function


End Module
