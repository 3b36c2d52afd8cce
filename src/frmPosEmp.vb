''' <summary>
''' 通用單選清單(frmItemAddplatform 選系統商品分類呼叫)：清單來自呼叫端的 SQL(第 1 欄代碼 cNo、第 2 欄顯示文字 cText)。
''' </summary>
Public Class frmPosEmp
    ''' <summary>
    ''' Only pri_確定 sets this to True. gHelp resets it on entry, and Cancel, closing the window or
    ''' an error all leave it False.
    ''' </summary>
    Dim lReturn As Boolean = False
    Dim mydt As New DataTable
    Dim myTitle As String = ""
    ''' <summary>
    ''' Holds "code|_|text" from the last confirmation. It reaches the caller's rBackID only when
    ''' lReturn is True.
    ''' </summary>
    Dim myRet As String = ""

    ''' <summary>
    ''' 確定或在清單上點兩下：傳回 True，rBackID = 「代碼|_|顯示文字」。
    ''' 取消、關閉視窗或查無資料：傳回 False，rBackID 不變。
    ''' leFilter 為 True 時顯示關鍵字欄(過濾顯示文字)；rDefault 為預設選取的代碼。
    ''' </summary>
    Public Function gHelp(ByRef rBackID As String, ByVal rSql As String, ByVal rTitle As String,
                          Optional ByVal leFilter As Boolean = True, Optional ByVal rDefault As String = "") As Boolean
        lReturn = False
        myTitle = Fun_Days.Trim(rTitle)
        Try
            mydt.Clear()
            ' A False result raises error 1 with the "查無資料!!" description. The Catch then shows
            ' Err.Description under the title, and gHelp returns False without opening the list.
            If Fun_Days.Fun_GetData(Fun_Days.AdoConn1, rSql, mydt) = False Then
                Err.Description = "查無資料!!" : Err.Raise(1)
            End If
            ListBox1.DataSource = mydt.DefaultView
            ' The caller's SQL must return at least two columns: column 1 is shown and filtered,
            ' and column 0 is the returned code. With fewer columns, this line throws into the
            ' Catch.
            ListBox1.DisplayMember = mydt.Columns(1).ColumnName
            ListBox1.ValueMember = mydt.Columns(0).ColumnName
            If Fun_Days.Trim(rDefault) <> "" Then
                ListBox1.SelectedValue = Fun_Days.Trim(rDefault)
            End If

            If leFilter = False Then
                ' 不用關鍵字時清單往上移
                LabKey.Visible = False : TxtKey.Visible = False
                ' Grows the list by the gap and then moves it up, so its bottom edge stays put.
                ' For example, TxtKey.Top 10 with the list at Top 40 and Height 200 becomes Top 10
                ' and Height 230, with the bottom still at 240.
                ListBox1.Height += ListBox1.Top - TxtKey.Top
                ListBox1.Top = TxtKey.Top
            End If

            ' Blocks until a button handler or the window's close box ends the dialog. By then
            ' lReturn and myRet hold the outcome.
            ShowDialog()

            If lReturn Then rBackID = myRet
        Catch ex As Exception
            Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, myTitle)
            lReturn = False
        Finally
            ' 呼叫端不會再使用這個視窗
            mydt.Dispose()
            ' Runs on every path, including errors, so each instance serves a single gHelp call.
            Dispose()
        End Try
        Return lReturn
    End Function

    Private Sub frmPosEmp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MBastIn.AppFromIcon()
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Fun_frmAuto.fw(IIf(myTitle <> "", myTitle, "請選擇"))
        Fun_frmAuto.SetFontSize(Me)
        LabMsg1.Text = Fun_frmAuto.fw(myTitle)
        TxtKey.BackColor = Fun_Days.UnLockColor
    End Sub

    Private Sub frmPosEmp_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If TxtKey.Visible Then TxtKey.Focus() Else ListBox1.Focus()
    End Sub

    Private Sub TxtKey_TextChanged(sender As Object, e As EventArgs) Handles TxtKey.TextChanged
        Try
            Dim s As String = TxtKey.Text.Trim
            If s = "" Then
                mydt.DefaultView.RowFilter = ""
            Else
                ' RowFilter 的 LIKE 中 * % [ ] 是特殊字元，要用 [] 包起來；單引號要重複
                Dim sb As New System.Text.StringBuilder
                ' Escapes the keyword for the LIKE pattern. For example, 50%'s becomes 50[%]''s,
                ' and the filter reads [name] LIKE '%50[%]''s%'.
                For Each c As Char In s
                    Select Case c
                        Case "*"c, "%"c, "["c, "]"c : sb.Append("[" & c & "]")
                        Case "'"c : sb.Append("''")
                        Case Else : sb.Append(c)
                    End Select
                Next
                ' The filter is a contains match on the display column only, so codes are not
                ' searched.
                mydt.DefaultView.RowFilter = String.Format("[{0}] LIKE '%{1}%'", mydt.Columns(1).ColumnName, sb.ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' 關鍵字欄按向下鍵時移到清單
    Private Sub TxtKey_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtKey.KeyDown
        If e.KeyCode = Keys.Down AndAlso ListBox1.Items.Count > 0 Then
            ListBox1.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub pri_確定()
        ' With no selected row, confirming does nothing and the window stays open.
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        Dim drv As DataRowView = CType(ListBox1.SelectedItem, DataRowView)
        myRet = Fun_Days.Trim(drv(0)) & "|_|" & Fun_Days.Trim(drv(1))
        lReturn = True
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        pri_確定()
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        pri_確定()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        lReturn = False
        Me.Close()
    End Sub
End Class
