''' <summary>
''' 訂單匯入存檔方式選擇(各平台訂單匯入畫面的存檔鈕呼叫)。
''' </summary>
Public Class frmCOITooLs2
    ''' <summary>
    ''' myLeft and myTop are kept in fields because the Load handler, which runs inside ShowDialog,
    ''' positions the window from them.
    ''' </summary>
    Dim lReturn As Boolean = False
    Dim myFlag As String = "A"
    Dim myLeft As Integer = 0
    Dim myTop As Integer = 0

    ''' <summary>
    ''' rFlag 傳入預設的方式(呼叫端傳 "A")，傳回選擇的方式：
    ''' "A" 全部資料轉訂單、"V" 只有勾選(DL='V')的資料轉訂單、"AA" 全部轉報價單、"VV" 勾選的轉報價單；
    ''' 取消或關閉視窗時傳回 False，rFlag = "C"。
    ''' rLeft、rTop 為呼叫畫面的位置，視窗開在它的左上方附近。
    ''' r1、r2、r3 呼叫端沒有使用，一律傳回 ""。
    ''' </summary>
    Public Function gHelp(ByRef rFlag As String, ByVal rLeft As Integer, ByVal rTop As Integer,
                          ByRef r1 As String, ByRef r2 As String, ByRef r3 As String) As Boolean
        lReturn = False
        myLeft = rLeft : myTop = rTop
        Try
            ' Matching ignores case and surrounding spaces, so " vv " selects RadioVV. Any other
            ' value, including empty, selects RadioA.
            Select Case Fun_Days.Trim(rFlag).ToUpper
                Case "V" : RadioV.Checked = True
                Case "AA" : RadioAA.Checked = True
                Case "VV" : RadioVV.Checked = True
                Case Else : RadioA.Checked = True
            End Select

            ShowDialog()

            r1 = "" : r2 = "" : r3 = ""
            ' Closing through the title bar leaves lReturn False, so it reports "C" just like
            ' Cancel.
            rFlag = If(lReturn, myFlag, "C")
        Catch ex As Exception
            Fun_Days.ShowMsg(Me, ex, Err)
            ' After an error the caller also sees "C". The Finally block disposes the form on
            ' every path, so each call needs a new instance.
            rFlag = "C"
            lReturn = False
        Finally
            ' 呼叫端不會再使用這個視窗
            Dispose()
        End Try
        Return lReturn
    End Function

    Private Sub frmCOITooLs2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MBastIn.AppFromIcon()
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Fun_frmAuto.fw("匯入存檔")
        Fun_frmAuto.SetFontSize(Me)
        ' 開在呼叫畫面左上方附近，並保持在螢幕內
        Dim wa As Rectangle = Screen.FromPoint(New Point(myLeft, myTop)).WorkingArea
        ' For example, myLeft 100 gives x 180, unless that would push the window past the right
        ' edge of the working area.
        Dim x As Integer = Math.Max(wa.Left, Math.Min(myLeft + 80, wa.Right - Me.Width))
        Dim y As Integer = Math.Max(wa.Top, Math.Min(myTop + 80, wa.Bottom - Me.Height))
        Me.Location = New Point(x, y)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' RadioA is the fallback branch, so "A" results whenever none of the other three is
        ' checked.
        If RadioV.Checked Then
            myFlag = "V"
        ElseIf RadioAA.Checked Then
            myFlag = "AA"
        ElseIf RadioVV.Checked Then
            myFlag = "VV"
        Else
            myFlag = "A"
        End If
        lReturn = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        lReturn = False
        Me.Close()
    End Sub
End Class
