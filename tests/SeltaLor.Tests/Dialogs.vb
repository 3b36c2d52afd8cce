''' <summary>
''' 測試共用：程式在測試中開啟的訊息框與對話框，由計時器在訊息迴圈中找到後記下內容並關閉(或交給 rAct 操作)。
''' </summary>
Public Class Dialogs
    Implements IDisposable

    ''' <summary>
    ''' Texts of closed message boxes, in the order they appeared. Unhandled dialogs that were
    ''' auto-closed and errors thrown by rAct are also added here.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>訊息含這段文字時答「否」(一次)。</summary>
    Public AnswerNo As String = ""
    ''' <summary>
    ''' A WinForms Timer ticks on the UI thread, including inside modal loops, so it still fires
    ''' while a message box blocks the test.
    ''' </summary>
    Private ReadOnly timer As New Timer With {.Interval = 50}
    Private ReadOnly act As Func(Of Form, Boolean)
    ''' <summary>
    ''' Tick count for each dialog that no rAct has handled, used for the auto-close limit.
    ''' </summary>
    Private ReadOnly waits As New Dictionary(Of Form, Integer)

    ''' <param name="rAct">對開啟中的對話框(非訊息框)做的事；傳回 True 表示已處理。</param>
    Public Sub New(Optional ByVal rAct As Func(Of Form, Boolean) = Nothing)
        act = rAct
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        ' ToList takes a snapshot, because closing forms changes OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            ' Only visible modal forms are handled. The form under test is opened with Show, so it
            ' is never touched here.
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                ' First records every control's text plus the caption. That entry is replaced by
                ' the private msgbox_text field when the type has one, and & "" turns Nothing into
                ' an empty string.
                Messages.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & f.Text)
                Dim msgText = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If msgText IsNot Nothing Then Messages(Messages.Count - 1) = msgText.GetValue(f) & ""
                f.DialogResult = DialogResult.OK
                ' AnswerNo applies to one matching message and is then cleared, so later boxes get
                ' OK again.
                If AnswerNo <> "" AndAlso Messages.Last.Contains(AnswerNo) Then f.DialogResult = DialogResult.No : AnswerNo = ""
                f.Close()
            ElseIf Not Handled(f) Then
                '沒有人處理的對話框(例如錯誤視窗)約 5 秒後關閉，測試不會停住
                waits(f) = If(waits.ContainsKey(f), waits(f), 0) + 1
                ' 100 ticks of 50 ms. The type name and caption are recorded so a test can see
                ' that the dialog was closed for it.
                If waits(f) > 100 Then
                    Messages.Add(f.GetType.Name & " " & f.Text)
                    f.Close()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' An exception thrown by rAct is recorded and the dialog is closed, so the test does not hang
    ''' on a broken handler.
    ''' </summary>
    Private Function Handled(ByVal f As Form) As Boolean
        If act Is Nothing Then Return False
        Try
            Return act(f)
        Catch ex As Exception
            Messages.Add(ex.Message)
            f.Close()
            Return True
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the timer ends the capture. Messages can still be read after Dispose.
        timer.Stop()
        timer.Dispose()
    End Sub
End Class
