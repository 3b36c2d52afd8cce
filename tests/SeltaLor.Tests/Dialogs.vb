''' <summary>
''' 測試共用：程式在測試中開啟的訊息框與對話框，由計時器在訊息迴圈中找到後記下內容並關閉(或交給 rAct 操作)。
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly timer As New Timer With {.Interval = 50}
    Private ReadOnly act As Func(Of Form, Boolean)

    ''' <param name="rAct">對開啟中的對話框(非訊息框)做的事；傳回 True 表示已處理。</param>
    Public Sub New(Optional ByVal rAct As Func(Of Form, Boolean) = Nothing)
        act = rAct
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & f.Text)
                Dim msgText = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If msgText IsNot Nothing Then Messages(Messages.Count - 1) = msgText.GetValue(f) & ""
                f.DialogResult = DialogResult.OK
                f.Close()
            ElseIf act IsNot Nothing Then
                act(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class
