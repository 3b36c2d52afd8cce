''' <summary>
''' Validation helpers that each check one input value and return either an empty string or a
''' one-line error message ending in strNewLine, so a caller can append the results and show them
''' together. Each helper takes the field's display name for the message and a flag saying whether a
''' blank value is an error. Message wording comes from MBastIn.LanguageText keys.
''' </summary>
Module ChackFun
    Public Function ChackDay(ByVal rData As String, ByVal rColName As String, ByVal rleSel As Boolean) As String
        ChackDay = ""
        ' A blank date is accepted unless rleSel is True, and then only the key 1151 message is
        ' returned.
        If Trim(rData) = "" Then
            If rleSel = True Then
                ChackDay = MBastIn.LanguageText("1151") & "「" & rColName & "」 ..." & "" & strNewLine
            End If
        Else
            If InStr(rData, "/") <> 0 Then
                ' Only a ten-character value with a slash reaches IsDate. A short form such as
                ' yyyy/M/d (eight characters) fails at the Else branch without being parsed.
                If Len(rData) = 10 Then
                    If IsDate(rData) = False Then
                        ChackDay = "「" & rColName & "」 " & MBastIn.LanguageText("1152") & "，格式為 yyyy/MM/dd..." & "" & strNewLine
                    End If
                Else
                    ChackDay = "「" & rColName & "」 " & MBastIn.LanguageText("1152") & "，格式為 yyyy/MM/dd..." & "" & strNewLine
                End If
            Else
                ChackDay = "「" & rColName & "」" & MBastIn.LanguageText("1152") & "，格式為 yyyy/MM/dd..." & "" & strNewLine
            End If
        End If
    End Function

    Public Function ChackData(ByVal rData As String, ByVal rColName As String, ByVal intmax As Integer, ByVal rleSel As Boolean) As String
        ChackData = ""
        ' A blank value that is not required falls through to the CLEN length check.
        If Trim(rData) = "" AndAlso rleSel = True Then
            ChackData = MBastIn.LanguageText("1151") & " 「" & rColName & "」 ..." & "" & strNewLine
        ElseIf CLEN(rData) > intmax Then
            ChackData = "「" & rColName & "」 " & MBastIn.LanguageText("1153") & " " & intmax & "" & strNewLine
        End If
    End Function
    Public Function ChackNumeric(ByVal rData As String, ByVal rColName As String, ByVal intMax As Integer, ByVal rleSel As Boolean) As String
        ChackNumeric = ""
        ' IsNumeric runs first, so a blank string fails here even when rleSel is False.
        If IsNumeric(rData) = False Then
            ChackNumeric = "「" & rColName & "」 " & MBastIn.LanguageText("1254") & " ..." & "" & strNewLine
        ElseIf Val(rData) = 0 AndAlso rleSel = True Then
            ChackNumeric = MBastIn.LanguageText("1151") & " 「" & rColName & "」 ..." & "" & strNewLine
        ElseIf CLEN(rData) > intMax Then
            ChackNumeric = "「" & rColName & "」 " & MBastIn.LanguageText("1153") & " " & intMax & "" & strNewLine
        End If

    End Function

End Module
