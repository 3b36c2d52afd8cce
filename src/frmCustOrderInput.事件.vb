Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

#Region "畫面"
    Private Sub frmCustOrderInput_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A minimized window reports a tiny size, which would otherwise be recorded as the base
        ' width or trigger rescaling.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        '第一次只記下寬度，之後寬度差超過 10 才依比例調整
        If PrevResizeX = 0 Then
            PrevResizeX = Me.Size.Width
            PrevResizeY = Me.Size.Height
        ElseIf Math.Abs(PrevResizeX - Me.Size.Width) > 10 Then
            Fun_frmAuto.SubAutoFromX(Me, PrevResizeX)
        End If
        If Me.CurrentAutoScaleDimensions <> Me.AutoScaleDimensions Then Exit Sub '依字型縮放中，控制項稍後才縮放
        '預覽區填滿視窗
        If Me.ClientSize.Width - GroupBox2.Left - 7 > 100 Then
            ' The group box fills to 7 pixels from the right edge. For example, a client width of
            ' 1000 with GroupBox2.Left 300 gives 693. Results of 100 or less leave it unchanged.
            GroupBox2.Width = Me.ClientSize.Width - GroupBox2.Left - 7
            ' Both grids stretch horizontally to 4 pixels inside the group box, but only gvP is
            ' stretched vertically below.
            gvOrder.Width = GroupBox2.Width - gvOrder.Left - 4
            gvP.Width = GroupBox2.Width - gvP.Left - 4
        End If
        ' The height is set only while the group box would exceed gvP.Top plus 50, so this code
        ' never makes gvP shorter than 47 pixels.
        If Me.ClientSize.Height - GroupBox2.Top - 7 > gvP.Top + 50 Then
            GroupBox2.Height = Me.ClientSize.Height - GroupBox2.Top - 7
            gvP.Height = GroupBox2.Height - gvP.Top - 4
        End If
    End Sub

    ''' <summary>
    ''' 說明(線上教學)。
    ''' </summary>
    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Dim objHelp As New frmHelp
        objHelp.gHelp(Me.Name)
    End Sub

    ''' <summary>
    ''' 範例EXCEL：開啟該平台匯入格式的教學頁(平台代碼為頁面代碼)。
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Dim objHelp As New frmHelp
        ' Here the page key is the platform code myInfileFlag rather than the form name, so each
        ' platform opens its own format page.
        objHelp.gHelp(myInfileFlag)
    End Sub

    ''' <summary>
    ''' 匯入方式：說明訂單合併方式的選項。
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Dim strMsg As String = "EXCEL 同一訂購人(收件人、電話相同)的資料列合併成一張訂單：" & vbCrLf2
        ' The option texts come from the cText column of the table bound to ComboC122, one per
        ' line. If the data source is not a DataTable, only the heading is shown.
        Dim dt As DataTable = TryCast(ComboC122.DataSource, DataTable)
        If dt IsNot Nothing Then
            For Each dr As DataRow In dt.Rows
                strMsg &= dr("cText") & vbCrLf
            Next
        End If
        MsgBox_fw(strMsg, MsgBoxStyle.OkOnly, "")
    End Sub

    ''' <summary>
    ''' 自訂欄位順序：設定本匯入類型的自訂格式(TBA129)，勾選【自訂格式】時使用。
    ''' </summary>
    Private Sub LinkLabOption_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabOption.LinkClicked
        Dim objSet As New frmCustOrderSet
        objSet.Owner = Me
        ' The form title and LinkLabel2's text are passed along with the platform code, and the
        ' dialog is disposed as soon as gHelp returns.
        objSet.gHelp(myInfileFlag, Me.Text, Me.LinkLabel2.Text)
        objSet.Dispose()
    End Sub

    ''' <summary>
    ''' 比對設定：平台付款方式文字對應付款方式(TBA138)，或貨運方式文字對應貨運方式(TBA137)。
    ''' </summary>
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Dim intKind As Integer
        ' Yes selects kind 0 (payment mapping) and No selects kind 1 (shipping mapping). Cancel or
        ' closing the box returns without opening anything.
        Select Case MsgBox_fw("【是】付款方式對應" & vbCrLf & "【否】貨運方式對應", MsgBoxStyle.YesNoCancel, "")
            Case MsgBoxResult.Yes : intKind = 0
            Case MsgBoxResult.No : intKind = 1
            Case Else : Exit Sub
        End Select
        Dim objSet As New frmCustOrderSet1
        objSet.Owner = Me
        objSet.gHelp(myInfileFlag, "A", intKind, "")
        objSet.Dispose()
    End Sub
#End Region

#Region "匯入條件"
    ''' <summary>
    ''' 顧客資料處理：C 一律代入某一顧客時，顯示顧客欄(雙擊選顧客)。
    ''' </summary>
    Private Sub ComboCUS_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboCUS.SelectionChangeCommitted
        ' Any value other than "C" hides the customer fields and clears TxtC, LabC, cell_1 and
        ' cell_2, so an earlier customer is not carried into the import.
        If Fun_Days.Trim(ComboCUS.SelectedValue) = "C" Then
            LabelCUS.Visible = True
            TxtC.Visible = True
            LabC.Visible = True
        Else
            LabelCUS.Visible = False
            TxtC.Visible = False
            LabC.Visible = False
            TxtC.Text = ""
            LabC.Text = ""
            cell_1 = ""
            cell_2 = ""
        End If
    End Sub

    ''' <summary>
    ''' 選擇代入的顧客(TBA037)：TxtC 顧客編號、LabC 名稱，cell_1、cell_2 手機、電話。
    ''' </summary>
    Private Sub TxtC_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtC.DoubleClick
        Dim str扣庫() As String = Nothing
        Dim dbl扣庫() As Double = Nothing
        Dim tmpstrM() As String = Nothing
        Dim strCoCond() As String = Nothing
        Dim bfoundRow As Boolean = False
        Fun_Days.cusqryhead(str扣庫, dbl扣庫, tmpstrM, strCoCond, bfoundRow, "", "", Nothing, Nothing, Nothing)
        ' When bfoundRow comes back False, the current customer and phone fields are left
        ' untouched.
        If bfoundRow = False Then Exit Sub
        TxtC.Text = tmpstrM(1)
        LabC.Text = tmpstrM(2)
        cell_1 = tmpstrM(3)
        cell_2 = tmpstrM(4)
    End Sub

    ''' <summary>
    ''' 記住訂單合併方式(訂購日期不同時合併 B / 不合併 A)為系統預設(TBA001.C122)。
    ''' </summary>
    Private Sub ComboC122_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboC122.SelectionChangeCommitted
        Try
            Select Case Fun_Days.Trim(ComboC122.SelectedValue)
                ' Only A and B are stored. Any other value leaves both the table and PuC122 as
                ' they were.
                Case "A", "B"
                    ' The table is updated before PuC122, so if UpTBA001 throws, the in-memory
                    ' default keeps its old value and the error is shown.
                    Fun_App2.UpTBA001("C122", Fun_Days.Trim(ComboC122.SelectedValue), False)
                    Fun_Days.PuC122 = Fun_Days.Trim(ComboC122.SelectedValue)
            End Select
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' 據點改變：打單人員清單、商品代碼符號隨據點重新讀取。
    ''' </summary>
    Private Sub ComboC63_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboC63.SelectionChangeCommitted
        ' ComboC05 and ComboEmp are both reloaded from the same employee query for the newly
        ' selected site.
        Call Fun_Days.ComboLists(Me.ComboC05, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing)
        Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing)
        ' When the list holds more than one entry, it is loaded again with the "TextClear" option.
        ' A single entry is kept as loaded.
        If Me.ComboEmp.Items.Count > 0 AndAlso Me.ComboEmp.Items.Count <> 1 Then
            Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "TextClear", Nothing, Nothing)
        End If
        Call Fun_App.setComboC05Value(Me.ComboEmp, False)
        Me.lKList.Text = Fun_frmAuto.fw("用符號讀取商品代碼") & Fun_Days.strNewLine & "(" & Me.ComboC63.Text & ")"
        ' set_欄位符號 is called with the new site code so that the symbol settings follow the site
        ' change.
        set_欄位符號(Me.ComboC63.SelectedValue)
    End Sub

    ''' <summary>
    ''' 用符號讀取商品代碼：設定本據點在平台商品文字中標示商品代碼的起訖符號(TBA001WH.C248、C249)。
    ''' 例：起「[」迄「]」時「杯子[A0001]紅」讀到 A0001；起始符號空白為不使用。
    ''' </summary>
    Private Sub lKList_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lKList.LinkClicked
        Dim strWH As String = Fun_Days.Trim(ComboC63.SelectedValue)
        Dim str起 As String
        Dim str迄 As String = ""
        Try
            ' Loading first puts this site's current symbols in PuC248 and PuC249, which become
            ' the InputBox defaults.
            set_欄位符號(strWH)
            str起 = InputBox(fw("商品代碼前面的符號(空白為不使用)："), fw(lKList.Text.Replace(vbCr, "").Replace(vbLf, " ")), PuC248).Trim
            ' InputBox returns an empty string on Cancel. Cancelling the first prompt therefore
            ' saves an empty start symbol and an empty end symbol, which turns the feature off.
            If str起 <> "" Then
                str迄 = InputBox(fw("商品代碼後面的符號："), fw(lKList.Text.Replace(vbCr, "").Replace(vbLf, " ")), PuC249).Trim
            End If
            ' A TBA001WH row for the site is inserted first when it is missing, so the two updates
            ' that follow have a row to change.
            If Fun_GetData(AdoConn1, "select A01 from TBA001WH where A01=@A01", {Trim(strWH)}) = "" Then
                Exec_Sql(AdoConn1, "insert into TBA001WH (A01) values (@A01)", rPar:={Trim(strWH)})
            End If
            Fun_App2.UpTBA001WH("C248", str起, False, strWH)
            Fun_App2.UpTBA001WH("C249", str迄, False, strWH)
            set_欄位符號(strWH)
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        End Try
    End Sub
#End Region

#Region "預覽區"
    Private Sub ComboSort_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboSort.SelectionChangeCommitted
        If dtO.Rows.Count > 0 Then ShowgvO()
    End Sub

    ''' <summary>
    ''' 排序A~Z / Z~A 切換(Tag "Z" 為由大到小，ShowgvO 讀取)。
    ''' </summary>
    Private Sub Linkckad_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Linkckad.LinkClicked
        ' A Tag of anything other than "Z", including Nothing on first use, switches to Z~A.
        If Linkckad.Tag = "Z" Then
            Linkckad.Tag = "A"
            Linkckad.Text = fw("排序A~Z")
        Else
            Linkckad.Tag = "Z"
            Linkckad.Text = fw("排序Z~A")
        End If
        If dtO.Rows.Count > 0 Then ShowgvO()
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        '全選
        sub_DL("V")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        '取消
        sub_DL("")
    End Sub

    ''' <summary>
    ''' 全部訂單的勾選(DL)設為 strV，並重新標示顏色。
    ''' </summary>
    Private Sub sub_DL(ByVal strV As String)
        For Each dr As DataRow In dtO.Rows
            dr("DL") = strV
        Next
        ' CheckDetailData is called with row 0 and True, the same call the background check makes
        ' after it updates the details.
        CheckDetailData(0, True)
    End Sub

    ''' <summary>
    ''' 整批編輯：勾選的訂單一次改成同一個值。目前儲存格在【顧客付款方式名稱】改付款方式、在【服務員】改服務員，
    ''' 其餘改物流(物流商、物流方式、物流名稱)。
    ''' </summary>
    Private Sub lKC705C1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lKC705C1.LinkClicked
        Dim intCol As Integer = -1
        Dim strCoCond() As String = Nothing
        ' Nothing happens unless at least one row has DL set to V, and this check runs before any
        ' dialog opens.
        If dtO.Select("DL='V'").Length = 0 Then
            MsgBox_fw("請勾選資料", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' With no current cell, intCol stays -1 and falls through to the logistics case.
        If gvOrder.CurrentCell IsNot Nothing Then intCol = gvOrder.CurrentCell.ColumnIndex
        Try
            Select Case intCol
                Case dt0Col顧客付款方式名稱
                    Dim objHelpSel As New sHelpSEL
                    objHelpSel.Owner = Me
                    If objHelpSel.gHelp("TBB009AC", Me.Name, strCoCond, "", "", "", "") = True Then
                        For Each dr As DataRow In dtO.Select("DL='V'")
                            ' strCoCond(0) is the payment code and strCoCond(1) is its name. A
                            ' cancelled dialog leaves all rows unchanged.
                            dr("顧客付款方式") = Fun_Days.Trim(strCoCond(0))
                            dr("顧客付款方式名稱") = Fun_Days.Trim(strCoCond(1))
                        Next
                    End If
                    objHelpSel.Dispose()
                Case dt0Col服務員
                    Dim strBack As String = ""
                    Dim objEmp As New frmPosEmp
                    objEmp.Owner = Me
                    If objEmp.gHelp(strBack, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), fw("服務員")) = True Then
                        For Each dr As DataRow In dtO.Select("DL='V'")
                            ' strBack is split on "|_|" and only the first field is kept. For
                            ' example, "E01|_|X" stores E01.
                            dr("服務員") = Split(strBack, "|_|")(0)
                        Next
                    End If
                Case Else
                    Dim objHelpSel As New sHelpSEL
                    objHelpSel.Owner = Me
                    If objHelpSel.gHelp("TBA103", Me.Name, strCoCond, "", "", "", "") = True Then
                        For Each dr As DataRow In dtO.Select("DL='V'")
                            dr("物流商") = Fun_Days.Trim(strCoCond(0))
                            dr("物流方式") = Fun_Days.Trim(strCoCond(1))
                            ' The logistics name joins the third and fourth returned values with a
                            ' colon. For example, "A" and "B" give "A:B".
                            dr("物流名稱") = Fun_Days.Trim(strCoCond(2)) & ":" & Fun_Days.Trim(strCoCond(3))
                        Next
                    End If
                    objHelpSel.Dispose()
            End Select
            gvOrder.Refresh()
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' 背景檢查(不動畫面控制項)：e.Argument 為預覽明細(dtP 的複本)，e.Result 傳回系統(TBA011)中不存在的商品代碼。
    ''' </summary>
    Private Sub BackgroundWorkerBKCk_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerBKCk.DoWork
        ' If the argument is not a DataTable, or the connection cannot open, the handler exits
        ' with Result left as Nothing, and the completed handler changes nothing.
        Dim dtIn As DataTable = TryCast(e.Argument, DataTable)
        Dim lst As New List(Of String)
        If dtIn Is Nothing Then Exit Sub
        '背景執行緒用自己的連線(AdoConn1 同時由畫面使用)
        Dim db As New ClassDB(pub_連線字串(PuSQL_DBSER))
        If db.Open("") = False Then Exit Sub
        For Each dr As DataRow In dtIn.Rows
            Dim str代碼 As String = Fun_Days.Trim(dr("商品代碼"))
            ' lst holds only codes already found missing. A missing code is looked up once, while
            ' a code that exists is looked up for every line it appears on.
            If str代碼 <> "" AndAlso lst.Contains(str代碼) = False Then
                If Fun_GetData(db, "select A01 from TBA011 where A01=@A01", {str代碼}) = "" Then lst.Add(str代碼)
            End If
        Next
        db.Close()
        e.Result = lst
    End Sub

    ''' <summary>
    ''' 背景檢查完成：系統中已不存在的商品代碼，該明細改為對應不到(商品代碼空白)，訂單以紅字標出，存檔時擋下。
    ''' </summary>
    Private Sub BackgroundWorkerBKCk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerBKCk.RunWorkerCompleted
        ' A worker error or a missing result leaves the preview untouched.
        If e.Error IsNot Nothing OrElse e.Result Is Nothing Then Exit Sub
        For Each str代碼 As String In CType(e.Result, List(Of String))
            ' SqlInsert turns each missing code into a literal for the DataTable filter, and every
            ' detail line with that code is reset.
            For Each dr As DataRow In dtP.Select("商品代碼=" & SqlInsert(str代碼, False))
                dr("商品代碼") = ""
                dr("比對") = fw("失敗")
            Next
        Next
        CheckDetailData(0, True)
    End Sub
#End Region

End Class
