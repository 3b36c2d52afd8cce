''' <summary>
''' 日期選擇視窗(ShowHelp.SelectDate 呼叫)。
''' </summary>
Public Class UseDate
    ''' <summary>
    ''' The button and calendar handlers set these fields while ShowDialog is open, and
    ''' SelectFormDate reads them after it returns.
    ''' </summary>
    Dim lReturn As Boolean = False
    Dim myYmd As String = ""
    Dim my勾選整批 As Boolean = False
    Dim myUser As String = ""

    ''' <summary>
    ''' 以 cHelp(yyyy/MM/dd)為預設日期開啟月曆。
    ''' 確定(或在月曆上點選日期)：傳回 True，cYmd = 所選日期 yyyy/MM/dd。
    ''' 取消日期(OpCancelVs = True 時才顯示)：傳回 True，cYmd = ""。
    ''' 取消或關閉視窗：傳回 False，cYmd 不變。
    ''' le勾選整批：傳入 True 時才顯示「套用到整批資料」勾選框；傳回時為是否勾選(取消時為 False)。
    ''' </summary>
    Public Function SelectFormDate(ByVal cHelp As String, ByRef cYmd As String, ByVal strUser As String,
                                   ByVal OpCancelVs As Boolean, ByRef le勾選整批 As Boolean) As Boolean
        ' These are reset on each call so that a result from an earlier showing of this instance
        ' cannot carry into this one.
        lReturn = False
        myYmd = ""
        my勾選整批 = False
        myUser = Fun_Days.Trim(strUser)
        Try
            Dim d As Date = Now.Date
            Dim dIn As Date
            ' Exact yyyy/MM/dd text is tried first. Other date text falls back to IsDate and CDate
            ' in the current culture, and unreadable text keeps today.
            If Date.TryParseExact(Fun_Days.Trim(cHelp), "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.None, dIn) Then
                d = dIn
            ElseIf IsDate(cHelp) Then
                d = CDate(cHelp).Date
            End If
            ' 月曆有上下限，超出範圍時改用今天
            If d < MonthCalendar1.MinDate OrElse d > MonthCalendar1.MaxDate Then d = Now.Date
            MonthCalendar1.SetDate(d)

            btnClear.Visible = OpCancelVs
            CheckAll.Visible = le勾選整批
            CheckAll.Checked = False

            ShowDialog()

            If lReturn Then
                cYmd = myYmd
                le勾選整批 = my勾選整批
            Else
                ' Cancelling leaves cYmd as it was passed in but still reports the batch box as
                ' unchecked.
                le勾選整批 = False
            End If
        Catch ex As Exception
            Fun_Days.ShowMsg(Me, ex, Err)
            lReturn = False
        End Try
        Return lReturn
    End Function

    Private Sub UseDate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MBastIn.AppFromIcon()
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Fun_frmAuto.fw("選擇日期") & IIf(myUser <> "", " " & myUser, "")
        Fun_frmAuto.SetFontSize(Me)
        ' 月曆大小隨字型而變，依實際大小排列下方的勾選框與按鈕
        Dim y As Integer = MonthCalendar1.Bottom + 6
        If CheckAll.Visible Then
            CheckAll.Top = y
            y = CheckAll.Bottom + 6
        End If
        btnOK.Top = y : btnClear.Top = y : btnCancel.Top = y
        ' Cancel lines up its right edge with the calendar. If that would overlap Clear, it sits 6
        ' pixels to the right of Clear instead.
        btnCancel.Left = Math.Max(MonthCalendar1.Right - btnCancel.Width, btnClear.Right + 6)
        Me.ClientSize = New Size(btnCancel.Right + MonthCalendar1.Left, btnOK.Bottom + 9)
        ' 視窗開在滑鼠位置，並保持在螢幕內
        Dim wa As Rectangle = Screen.FromPoint(Cursor.Position).WorkingArea
        ' Each coordinate is clamped into the working area. For example, an area from 0 to 1920, a
        ' width of 300 and a cursor X of 1800 give a Left of 1620.
        Me.Location = New Point(Math.Max(wa.Left, Math.Min(Cursor.Position.X, wa.Right - Me.Width)),
                                Math.Max(wa.Top, Math.Min(Cursor.Position.Y, wa.Bottom - Me.Height)))
    End Sub

    Private Sub pri_確定()
        myYmd = Fun_Days.FormatDay(MonthCalendar1.SelectionStart, "yyyy/MM/dd")
        ' A hidden batch box never reports True, even if it was left checked.
        my勾選整批 = CheckAll.Visible AndAlso CheckAll.Checked
        lReturn = True
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        pri_確定()
    End Sub

    ' 在月曆上用滑鼠點選日期即等於按確定
    Private Sub MonthCalendar1_DateSelected(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        pri_確定()
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        myYmd = ""
        my勾選整批 = CheckAll.Visible AndAlso CheckAll.Checked
        ' Clear still returns True, with an empty date, so the caller can blank its field.
        lReturn = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        lReturn = False
        Me.Close()
    End Sub
End Class
