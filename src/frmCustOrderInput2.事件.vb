Partial Public Class frmCustOrderInput2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form opens and prepares the controls. Every step is inside one Try, so if
    ''' any step fails, the steps after it are skipped and the error text is shown in a message box.
    ''' </summary>
    Private Sub frmCustOrderInput2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 標題：titletype 開啟時前面加上 [表單名稱]
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Me.Text

        Me.Icon = MBastIn.AppFromIcon

        Fun_frmAuto.SetFontSize(Me)

        Try
            Call Create_Table()

            ' The add and again buttons stay hidden here; endshow1 shows them only after a file
            ' has been read with no errors.
            Me.btnAdd.Visible = False
            Me.btnAgain.Visible = False

            Call Fun_App9.fun_出貨順序公版(Me.ComboC52, False)

            Dim cNo(), cText() As String

            ReDim cNo(1), cText(1)
            ' The codes and captions are parallel arrays: index 0 of cNo goes with index 0 of
            ' cText, so both arrays must keep the same length and order. Only the codes "1" and
            ' "3" are offered.
            cNo(0) = "1" : cText(0) = Fun_frmAuto.fw("待出貨")
            cNo(1) = "3" : cText(1) = Fun_frmAuto.fw("已出貨")

            Call Fun_Days.ComboListsNotDB(ComboC45, cNo, cText)

            '訂購日期不同時：B 合併成一訂單、A 視為不同訂單，預設系統參數 C122
            ReDim cNo(1), cText(1)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("訂購日期不同時【合併成一訂單】")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("訂購日期不同時【視為不同訂單】")

            Call Fun_Days.ComboListsNotDB(ComboC122, cNo, cText)

            ' The default comes from PuC122, which ComboC122_SelectionChangeCommitted writes back,
            ' so the last choice is preselected the next time the form opens.
            Me.ComboC122.SelectedValue = Fun_Days.PuC122
            Me.ComboC122.BackColor = Fun_Days.UnLockColor

            ' Every row of TBA004 becomes an item. The value is A01 and the caption is A01 joined
            ' to C01.
            Call Fun_Days.ComboLists(Me.ComboA02, "Select A01 as cNo,A01+C01 as cText from TBA004", "", Nothing, Nothing)
            Call Fun_Days.ComboLists(Me.ComboC63, fun_ComboTSQL.fun_ComboWarehouseTSQL, "", Nothing, Nothing)

            ' The salon and warehouse lists are preselected from the current session values before
            ' the employee lists are built from them.
            Me.ComboA02.SelectedValue = Fun_Days.PubstrSalon
            Me.ComboC63.SelectedValue = Fun_Days.PuWarehouse

            Me.ComboC63.BackColor = Fun_Days.UnLockColor

            ' When PuC109 is "B", the warehouse picker and its label are hidden. For any other
            ' value it stays visible and is enabled only when PuWarehouseNoLock is true. The two
            ' If blocks never both run.
            If Fun_Days.PuC109 = "B" Then
                Me.ComboC63.Visible = False
                Me.LabC63.Visible = False
            End If

            If Fun_Days.PuC109 <> "B" Then
                Me.ComboC63.Enabled = Fun_Days.PuWarehouseNoLock '店東可選倉庫
            End If

            '服務員、打單人員依據點載入
            Call ComboC63_SelectionChangeCommitted(Me.ComboC63, System.EventArgs.Empty)

            Me.ComboEmp.BackColor = Fun_Days.UnLockColor

            ' Both grids use white for normal and selected rows, and the same text colour in both
            ' states, so selecting a row does not change how it looks.
            Me.gvOrder.RowsDefaultCellStyle.BackColor = Color.White
            Me.gvOrder.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Me.gvOrder.RowsDefaultCellStyle.ForeColor = Fun_Days.GridUnSelectColor
            Me.gvOrder.RowsDefaultCellStyle.SelectionForeColor = Fun_Days.GridUnSelectColor
            Me.gvP.RowsDefaultCellStyle.BackColor = Color.White
            Me.gvP.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Me.gvP.RowsDefaultCellStyle.ForeColor = Fun_Days.GridUnSelectColor
            Me.gvP.RowsDefaultCellStyle.SelectionForeColor = Fun_Days.GridUnSelectColor

            Me.btnIn.BringToFront()

            Me.btnIn.Visible = True

            Call Fun_Days.ms_ttf(Me, "微軟正黑體")

            ' The bulk-edit link and the check-all and uncheck-all links start hidden.
            Me.lKC705C1.Visible = False
            Me.LinkLabel4.Visible = False
            Me.LinkLabel1.Visible = False

        Catch ex As Exception
            ' The message text comes from Err.Description, not from ex.Message.
            Call Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    ''' <summary>
    ''' 訂購日期不同時的合併方式，選定後存成系統參數 C122(下次開啟的預設)。
    ''' </summary>
    Private Sub ComboC122_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboC122.SelectionChangeCommitted
        ' Any failure is reported through ShowMsg, and the stored parameter is left as it was.
        Try
            ' A blank selection returns early, so C122 is never saved as an empty value.
            If Fun_Days.Trim(Me.ComboC122.SelectedValue) = "" Then Exit Sub
            ' The choice is saved as parameter C122 first and then cached in PuC122, so both the
            ' database and the in-memory default match.
            Fun_App2.UpTBA001("C122", Me.ComboC122.SelectedValue & "", False)
            Fun_Days.PuC122 = Me.ComboC122.SelectedValue & ""
        Catch ex As Exception
            ShowMsg(Me, ex, Err, "")
        End Try
    End Sub

    ''' <summary>
    ''' 換據點：服務員、打單人員的清單依新據點重新載入。
    ''' </summary>
    Private Sub ComboC63_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboC63.SelectionChangeCommitted
        Try
            ' ComboC05 and ComboEmp are filled from the same employee query, built from the
            ' current salon and the selected warehouse. Load also calls this handler, so the lists
            ' are ready before the user picks anything.
            Call Fun_Days.ComboLists(Me.ComboC05, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing)
            Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing) '訂單員

            ' The list is reloaded with the "TextClear" option only when it holds two or more
            ' employees. With zero or one employee the first load is kept; for example, a single
            ' employee stays as the only item.
            If Me.ComboEmp.Items.Count > 0 AndAlso Me.ComboEmp.Items.Count <> 1 Then
                Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "TextClear", Nothing, Nothing)
            End If

            Call Fun_App.setComboC05Value(Me.ComboEmp, True)
        Catch ex As Exception
            ShowMsg(Me, ex, Err, "")
        End Try
    End Sub

    ''' <summary>
    ''' mydt2 and mydt3 are the detail tables that btnAdd_Click refills for each order. They are
    ''' disposed here, before the form closes.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        mydt2.Dispose()
        mydt3.Dispose()
        Me.Close()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' strFile1 is filled from the ini entry by the read call (last argument False). A blank
        ' result falls back to the Excel folder under the application's startup path.
        Dim strFile1 As String = ""
        ini_rw("EZTooL_RpWorkOpenFile", "frmCustOrderInput2", strFile1, False)
        If strFile1.Trim = "" Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Excel\"
        Else
            OpenFileDialog1.InitialDirectory = strFile1.Trim & "\"
        End If
        OpenFileDialog1.FileName = "*.*"
        ' One filter entry covers .xlsx, .xls and .csv files together.
        OpenFileDialog1.Filter = "excel files (*.xlsx,*.xls,*.csv)|*.xlsx;*.xls;*.csv"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '只記住資料夾
            strFile1 = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
            ini_rw("EZTooL_RpWorkOpenFile", "frmCustOrderInput2", strFile1, True)
            ' lblFile holds the full path; btnIn_Click refuses to start while it is empty.
            lblFile.Text = OpenFileDialog1.FileName
            lblFile.Refresh()
        End If
    End Sub

    Private Sub btnIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIn.Click
        Dim myIni As String = ""

        If lblFile.Text = "" Then
            MsgBox_fw("請先選檔", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        ' The selected warehouse is checked first. On failure, myIni holds the message that is
        ' shown, and no data is cleared.
        If fun_chack_str_LockWh(ComboC63.SelectedValue & "", myIni) = False Then
            MsgBox_fw(myIni, MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        '計數、表格先清空
        intErr = 0 : intRight = 0
        lblRt.Text = "0" : lblErr.Text = "0"
        dtO.Clear() : dtP.Clear() : dtS.Clear()
        List2.Items.Clear()

        ' Every action button is hidden while checkExl runs, so the user cannot start a second
        ' read or close the form midway. DoEvents lets the hidden buttons and the progress label
        ' repaint before the long work starts.
        btnOpen.Visible = False
        btnIn.Visible = False
        btnAgain.Visible = False
        btnClose.Visible = False
        CheckOPEN.Visible = False
        ComboC122.Enabled = False
        TL2.Visible = True
        TL2.Text = fw("檢查EXCEL資料中，請稍後‧‧‧")
        Application.DoEvents()

        '檢查EXCEL資料
        checkExl(Me.lblFile.Text)

        ' endshow1 reads intErr, intRight and END1 to decide which buttons come back. Only the
        ' open-after-import checkbox and the close button are restored here, whatever the outcome.
        endshow1()

        CheckOPEN.Visible = True
        btnClose.Visible = True

        TL2.Visible = False
        TL2.Refresh()
    End Sub

    ''' <summary>
    ''' 全選 / 取消：預覽區所有訂單勾選 / 取消勾選。
    ''' </summary>
    Private Sub LinkDL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked, LinkLabel1.LinkClicked
        ' One handler serves both links: LinkLabel4 sets DL to "V" on every order, and LinkLabel1
        ' sets it to an empty string.
        For i As Integer = 0 To dtO.Rows.Count - 1
            dtO.Rows(i).Item("DL") = If(sender Is LinkLabel4, "V", "")
        Next
        gvOrder.Refresh()
    End Sub

    ''' <summary>
    ''' 如何使用訂單資料匯入：開啟本畫面的教學網頁。
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Fun_App.get_teach(Me.Name)
    End Sub

    ''' <summary>
    ''' 訂購日期不同時：說明旁邊合併方式選單的各選項。
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Dim strMsg As String = "EXCEL 同一訂購人(收件人、電話相同)的資料列合併成一張訂單：" & vbCrLf2
        ' The explanation lists the captions of ComboC122's bound table. If the combo is not bound
        ' to a DataTable, only the heading line is shown.
        Dim dt As DataTable = TryCast(ComboC122.DataSource, DataTable)
        If dt IsNot Nothing Then
            For Each dr As DataRow In dt.Rows
                strMsg &= dr("cText") & vbCrLf
            Next
        End If
        MsgBox_fw(strMsg, MsgBoxStyle.OkOnly, "")
    End Sub

    ''' <summary>
    ''' 選擇編輯：勾選的訂單一次改成同一個值，改哪一欄依預覽區目前的欄位(顧客付款方式名稱、服務員，其餘為物流)。
    ''' </summary>
    Private Sub lKC705C1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lKC705C1.LinkClicked
        ' With no current cell, intCol stays -1 and falls to Case Else, so logistics is the column
        ' edited by default.
        Dim intCol As Integer = -1
        Dim Sqlstr As String() = Nothing
        ' At least one order must be checked (DL = "V"), otherwise nothing is picked.
        If dtO.Select("DL='V'").Length = 0 Then
            MsgBox_fw("請勾選資料", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        If gvOrder.CurrentCell IsNot Nothing Then intCol = gvOrder.CurrentCell.ColumnIndex
        Try
            Select Case intCol
                Case dt0Col顧客付款方式名稱
                    Dim sSel As New sHelpSEL
                    sSel.Owner = Me
                    ' From the TBB009AC picker, field 0 is the payment-method code and field 1 is
                    ' its name. Both are written to every checked order.
                    If sSel.gHelp("TBB009AC", Me.Name, Sqlstr, "", "", "", "") = True Then
                        For Each dr As DataRow In dtO.Select("DL='V'")
                            dr(dt0Col顧客付款方式) = Sqlstr(0) '顧客付款方式代碼
                            dr(dt0Col顧客付款方式名稱) = Sqlstr(1) '顧客付款方式名稱
                        Next
                    End If
                    sSel.Dispose()
                Case dt0Col服務員
                    Dim strBack As String = ""
                    Dim objEmp As New frmPosEmp
                    objEmp.Owner = Me
                    ' The employee picker returns its choice as one string with parts separated by
                    ' "|_|". Only the part before the first separator is stored.
                    If objEmp.gHelp(strBack, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), fw("服務員")) = True Then
                        For Each dr As DataRow In dtO.Select("DL='V'")
                            dr(dt0Col服務員) = Split(strBack, "|_|")(0)
                        Next
                    End If
                Case Else
                    Dim sSel As New sHelpSEL
                    sSel.Owner = Me
                    ' From the TBA103 picker, fields 0, 1 and 3 are used (vendor, method and
                    ' name); field 2 is not read.
                    If sSel.gHelp("TBA103", Me.Name, Sqlstr, "", "", "", "") = True Then
                        For Each dr As DataRow In dtO.Select("DL='V'")
                            dr(dt0Col物流商) = Trim(Sqlstr(0))  '物流商
                            dr(dt0Col物流方式) = Trim(Sqlstr(1))    '物流方式
                            dr(dt0Col物流名稱) = Trim(Sqlstr(3)) '物流名稱
                        Next
                    End If
                    sSel.Dispose()
            End Select
            gvOrder.Refresh()
        Catch ex As Exception
            ShowMsg(Me, ex, Err, "")
        End Try
    End Sub

    ''' <summary>
    ''' 用符號讀取商品代碼：設定商品欄中商品代碼的起、迄符號(系統參數 C248、C249，空白=不使用)。
    ''' </summary>
    Private Sub lKList_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lKList.LinkClicked
        Try
            ' InputBox returns an empty string on Cancel, so cancelling this first box saves both
            ' symbols as blank and turns the feature off.
            Dim str起 As String = InputBox(fw("商品代碼前的符號(空白表示不使用)"), fw("用符號讀取商品代碼"), Fun_Days.PuC248)
            Dim str迄 As String = ""
            ' The end symbol is asked for only when a start symbol was given. Otherwise C249 is
            ' saved as blank together with C248.
            If str起.Trim <> "" Then
                str迄 = InputBox(fw("商品代碼後的符號"), fw("用符號讀取商品代碼"), Fun_Days.PuC249)
            End If
            ' Both parameters are saved and then cached in PuC248 and PuC249, trimmed the same way
            ' in both places.
            Fun_App2.UpTBA001("C248", str起.Trim, False)
            Fun_App2.UpTBA001("C249", str迄.Trim, False)
            Fun_Days.PuC248 = str起.Trim
            Fun_Days.PuC249 = str迄.Trim
        Catch ex As Exception
            ShowMsg(Me, ex, Err, "")
        End Try
    End Sub

    ''' <summary>
    ''' Step 1 shows Y - 1 as the count (for example, Y = 11 shows 10), step 2 shows the error count
    ''' and step 3 shows the success count. Any other value changes nothing.
    ''' </summary>
    Private Sub showmsg1(ByVal step1 As Integer)
        If step1 = 1 Then
            lblCount.Text = (Y - 1).ToString : lblCount.Refresh()
        End If
        If step1 = 2 Then
            lblErr.Text = CStr(intErr) : lblErr.Refresh()
        End If
        If step1 = 3 Then
            lblRt.Text = CStr(intRight) : lblRt.Refresh()
        End If
    End Sub

    Private Sub endshow1()
        ' 有錯誤或勾選【匯入後開啟】時 Excel 留著，其餘關閉
        Try
            ' Excel is left open and visible when errors were found or the open-after-import box
            ' is checked. Otherwise all workbooks are closed, Excel quits and X1 is released. Any
            ' failure here, such as X1 already being Nothing, is ignored.
            If intErr <> 0 OrElse CheckOPEN.Checked = True Then
                X1.Visible = True
            Else
                X1.Workbooks.Close()
                X1.Quit()
                X1 = Nothing
            End If
        Catch ex As Exception
        End Try
        lblErr.Text = CStr(intErr)
        lblRt.Text = CStr(intRight)

        ' With END1 set and no errors, the preview is shown and the user can import or start
        ' again. With errors, all three tables are cleared and only the again button is offered.
        If END1 = True Then
            If intErr = 0 Then
                MsgBox_fw("匯入完畢，預覽如沒問題請接著按【匯入訂單】", MsgBoxStyle.OkOnly, "")
                ShowgvO()
                btnAgain.Visible = True
                btnAdd.Visible = True
            Else
                MsgBox_fw("資料來源有誤，請先更正後，再重新匯入!!", MsgBoxStyle.OkOnly, "")
                btnOpen.Visible = False
                btnIn.Visible = False
                btnAgain.Visible = True
                btnAdd.Visible = False
                dtO.Clear() : dtP.Clear() : dtS.Clear()
            End If
        Else
            '沒讀完(空檔或開檔失敗)：回到選檔前
            btnOpen.Visible = True
            btnIn.Visible = True
            btnAgain.Visible = False
            btnAdd.Visible = False
            ' Only this branch enables ComboC122 again; after a completed read it stays locked as
            ' btnIn_Click left it.
            ComboC122.Enabled = True
            dtO.Clear() : dtP.Clear() : dtS.Clear()
        End If
    End Sub

End Class
