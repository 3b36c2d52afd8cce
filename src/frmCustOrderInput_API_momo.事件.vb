Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

#Region "畫面"

    ''' <summary>
    ''' Load has to run Create_Table before anything else, because the handlers it calls later and
    ''' the timer-driven import all read dtO, dtP and dtS. The saved choices for ComboC01 and
    ''' ComboCUS are restored from the ini file after each list is filled, not before.
    ''' </summary>
    Private Sub frmCustOrderInput_API_momo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tStr As String = ""

        '轉入類型(TBA137、TBA138、TBA142 的 A01)
        myInfileFlag = "momoshop_API"
        ' The caption is captured here, before the next step may prefix it with the form name, so
        ' myFromName keeps the plain title.
        myFromName = Me.Text

        ' When titletype is on, the caption becomes the form name in brackets followed by the old
        ' text, so the same window can be identified by its code name.
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Me.Text
        Me.Icon = MBastIn.AppFromIcon
        Fun_frmAuto.SetFontSize(Me)
        Me.WindowState = Windows.Forms.FormWindowState.Maximized

        Try
            ' Create_Table also creates mydt2 and mydt3, which btnClose_Click disposes, so it must
            ' succeed before the form can be closed cleanly.
            Call Create_Table()

            ' The add, re-fetch and item-add controls stay hidden until endshow1 shows them after
            ' orders have been read.
            Me.btnAdd.Visible = False
            Me.btnAgain.Visible = False
            Me.cmdItemAdd.Visible = False
            Me.cmdItemAdd2.Visible = False

            Call Fun_App9.fun_出貨順序公版(Me.ComboC52, False)

            ' cNo holds the stored codes and cText the display texts. Each ReDim below sizes both
            ' arrays to the same length, so ComboListsNotDB always gets matched pairs; ReDim
            ' cNo(1) gives indexes 0 and 1.
            Dim cNo(), cText() As String

            ReDim cNo(1), cText(1)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("不列入訂單折扣")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("列入訂單折扣")
            Call Fun_Days.ComboListsNotDB(ComboDown, cNo, cText)
            Me.ComboDown.SelectedValue = "B"

            ReDim cNo(1), cText(1)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("使用momo的訂單日期")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("訂單日期一律代今日")
            Call Fun_Days.ComboListsNotDB(ComboC01, cNo, cText)

            ' The False flag reads the saved value into tStr, and
            ' ComboC01_SelectionChangeCommitted writes it back with True. Anything other than "A",
            ' including an empty value on first use, falls back to "B".
            Fun_Days.ini_rw("EZTooL_RpWork", Me.Name & "_ComboC01", tStr, False)
            If tStr.Trim = "A" Then
                Me.ComboC01.SelectedValue = "A"
            Else
                Me.ComboC01.SelectedValue = "B"
            End If

            ReDim cNo(2), cText(2)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("正常匯入")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("匯入顧客作廢資料")
            cNo(2) = "C" : cText(2) = Fun_frmAuto.fw("一律代入某一顧客")
            Call Fun_Days.ComboListsNotDB(ComboCUS, cNo, cText)

            Fun_Days.ini_rw("EZTooL_RpWork", Me.Name & "_ComboCUS", tStr, False)
            ' Only the three known codes are restored. A missing or unknown saved value, such as
            ' "X", becomes "B".
            Select Case tStr.Trim
                Case "A", "B", "C"
                    Me.ComboCUS.SelectedValue = tStr.Trim
                Case Else
                    Me.ComboCUS.SelectedValue = "B"
            End Select
            '程式設定值不會觸發 SelectionChangeCommitted
            Call ComboCUS_SelectionChangeCommitted(Me.ComboCUS, System.EventArgs.Empty)

            Me.ComboDown.BackColor = Fun_Days.UnLockColor
            Me.ComboC01.BackColor = Fun_Days.UnLockColor
            Me.ComboCUS.BackColor = Fun_Days.UnLockColor
            Me.TxtC.BackColor = Fun_Days.SelectColor

            ReDim cNo(1), cText(1)
            cNo(0) = "1" : cText(0) = Fun_frmAuto.fw("待出貨")
            cNo(1) = "3" : cText(1) = Fun_frmAuto.fw("已出貨")
            Call Fun_Days.ComboListsNotDB(ComboC45, cNo, cText)

            ReDim cNo(1), cText(1)
            cNo(0) = "訂購日期" : cText(0) = Fun_frmAuto.fw("訂購日期")
            cNo(1) = "物流方式" : cText(1) = Fun_frmAuto.fw("物流方式")
            Call Fun_Days.ComboListsNotDB(ComboSort, cNo, cText)
            Me.ComboSort.SelectedValue = "訂購日期"
            Me.Linkckad.Tag = "A"

            ' In the store-location list, the text shows the code followed immediately by its
            ' name, since A01 and C01 are concatenated with no separator.
            Call Fun_Days.ComboLists(Me.ComboA02, "Select A01 as cNo,A01+C01 as cText from TBA004", "", Nothing, Nothing)
            Call Fun_Days.ComboLists(Me.ComboC63, fun_ComboTSQL.fun_ComboWarehouseTSQL, "", Nothing, Nothing)
            ' Both selectors default to the current login's location and warehouse.
            Me.ComboA02.SelectedValue = Fun_Days.PubstrSalon
            Me.ComboC63.SelectedValue = Fun_Days.PuWarehouse
            Me.ComboC63.BackColor = Fun_Days.UnLockColor

            ' When PuC109 is "B", the warehouse selector and its label are hidden, but the default
            ' warehouse chosen above is still used for staff lists and lock checks.
            If Fun_Days.PuC109 = "B" Then
                Me.ComboC63.Visible = False
                Me.LabC63.Visible = False
            Else
                Me.ComboC63.Enabled = Fun_Days.PuWarehouseNoLock '店東可選倉庫
            End If

            'momo 商店(統一編號)與出貨倉庫，兩個清單同順序
            Call pri_momo商店清單()

            ' Both staff lists are built from the warehouse in ComboC63, so the warehouse must
            ' already be filled and selected here. ComboC63_SelectionChangeCommitted rebuilds them
            ' the same way whenever the warehouse changes.
            Call Fun_Days.ComboLists(Me.ComboC05, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing)
            Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing) '訂單員
            Call Fun_App.setComboC05Value(Me.ComboEmp, True)
            Me.ComboEmp.BackColor = Fun_Days.UnLockColor
            ' strSelectWH caches the warehouse display text and is kept in step by
            ' ComboC63_SelectionChangeCommitted.
            strSelectWH = Me.ComboC63.Text

            ' Both date bounds start at Cdays, and the two time masks cover the whole day from
            ' 00:00 to 23:59.
            Day1.Text = Cdays
            Day2.Text = Cdays
            Me.MaskedTextBox1.Text = "00:00"
            Me.MaskedTextBox2.Text = "23:59"
            '只有一家商店時直接帶入
            If Me.ComboAPID.Items.Count = 2 Then
                ' A count of 2 is taken as the placeholder entry plus exactly one store, so index
                ' 1 is that store.
                Me.ComboAPID.SelectedIndex = 1
                ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the
                ' handler is invoked directly to apply the chosen store.
                Call ComboAPID_SelectionChangeCommitted(Me.ComboAPID, System.EventArgs.Empty)
            End If

            Me.lKC705C1.Text = Fun_frmAuto.fw("整批") & Fun_Days.strNewLine & Fun_frmAuto.fw("編輯")

            ' Selected and unselected rows use the same colours, so the grid's own highlight never
            ' hides the per-row colours set by the select-all and clear links or by
            ' CheckDetailData.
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

            ' The batch-edit, select-all and clear links stay hidden until ShowgvO has bound some
            ' orders.
            Me.lKC705C1.Visible = False
            Me.LinkLabel4.Visible = False
            Me.LinkLabel1.Visible = False

        Catch ex As Exception
            ' Any failure skips the remaining setup steps and shows Err.Description in a message
            ' box, while the form still opens.
            Call Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    'momo 商店清單(TBA142 A01=momoshop_API，A02 統一編號、C01 出貨倉庫)
    Private Sub pri_momo商店清單()
        Dim tSql As String
        ' Each entry's value is the store code A02, and its text is the trimmed name, a space,
        ' then the code.
        tSql = "Select A02 as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01=@A01 order by A02"
        ' The shared command's parameters are cleared first so nothing left over from earlier
        ' queries is sent. The single @A01 then serves both ComboLists calls and is cleared again
        ' at the end.
        AdoConn1.objCmd.Parameters.Clear()
        AdoConn1.objCmd.Parameters.AddWithValue("@A01", myInfileFlag)
        Call Fun_Days.ComboLists(Me.ComboAPID, tSql, "請選擇", Nothing, Nothing)
        ' Here the value is the warehouse C01 while the text is the store code, so this list lines
        ' up with ComboAPID by position, not by value. Both queries use the same filter and the
        ' same order by A02.
        tSql = "Select C01 as cNo,rtrim(A02) as cText from TBA142 where A01=@A01 order by A02"
        Call Fun_Days.ComboLists(Me.ComboAPIDWHID, tSql, "請選擇", Nothing, Nothing)
        AdoConn1.objCmd.Parameters.Clear()
    End Sub

    Private Sub frmCustOrderInput_API_momo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A minimized window reports a near-zero size, so it is ignored to avoid collapsing the
        ' layout.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        ' A PrevResizeX of 0 marks the first resize, which only records the size. After that, only
        ' width changes of more than 10 pixels rescale the controls: going from 1024 to 1030 is
        ' ignored, while 1024 to 1280 triggers SubAutoFromX.
        If PrevResizeX = 0 Then
            PrevResizeX = Me.Size.Width
            PrevResizeY = Me.Size.Height
        Else
            If Math.Abs(PrevResizeX - Me.Size.Width) > 10 Then
                Call Fun_frmAuto.SubAutoFromX(Me, PrevResizeX)
            End If
        End If
        If Me.CurrentAutoScaleDimensions <> Me.AutoScaleDimensions Then Exit Sub '依字型縮放中，控制項稍後才縮放
        '預覽區跟著視窗放大(表格不在 SubAutoFromX 內調整)
        GroupBox2.Height = Me.ClientSize.Height - GroupBox2.Top - 5
        ' The grids end 5 pixels before the next element. For example, with a client height of 700
        ' and GroupBox2.Top at 300, GroupBox2 becomes 395 high, and gvP fills it down to a 5-pixel
        ' margin.
        gvOrder.Width = Labelpro.Left - gvOrder.Left - 5
        gvP.Width = GroupBox2.Width - gvP.Left - 5
        gvP.Height = GroupBox2.Height - gvP.Top - 5
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The timer is stopped first so a pending tick cannot start an automatic fetch and import
        ' while the tables are being disposed and the form closes.
        Timer1.Enabled = False
        mydt2.Dispose()
        mydt3.Dispose()
        Me.Close()
    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Fun_App.get_teach(Me.Name)
    End Sub

    'API相關設定：商店的訂單輔助設定(出貨倉庫…)
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Dim sYN As String = "", s據點 As String = ""
        Dim str商店 As String = Fun_Days.Trim(ComboAPID.SelectedValue & "")
        If str商店 = "" Then
            MsgBox_fw("請先選擇商店", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' The store name is looked up by both the import flag and the store code, so it matches
        ' the same TBA142 row the store list came from.
        Dim str商店名稱 As String = Fun_GetData(AdoConn1, "select rtrim(C02) from TBA142 where A01=@A01 and A02=@A02", {myInfileFlag, str商店})
        ' Lists are reloaded only when the settings dialog returns True. Reloading resets
        ' ComboAPID, so the store is reselected and its handler is run by hand, because setting
        ' SelectedValue in code raises no commit event.
        If New frmCustOrderSet4().gHelp(myInfileFlag, str商店, str商店名稱, sYN, s據點) Then
            '重新讀取商店與倉庫
            Call pri_momo商店清單()
            ComboAPID.SelectedValue = str商店
            Call ComboAPID_SelectionChangeCommitted(ComboAPID, System.EventArgs.Empty)
        End If
    End Sub

    '詳細比對商品貨號 說明
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        MsgBox_fw("momo訂單的商品，以【商品原廠編號】比對EzTooL的商品代碼；" & vbCrLf2 &
                  "請在momo商品設定原廠編號，與EzTooL商品代碼相同。", MsgBoxStyle.OkOnly, "")
    End Sub

    '新增商品 說明
    Private Sub cmdItemAdd2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdItemAdd2.LinkClicked
        MsgBox_fw("比對不到EzTooL商品的momo商品，可直接新增成EzTooL的新商品，" & vbCrLf2 &
                  "新增後請按【重新匯入】再取得訂單，即可比對到。", MsgBoxStyle.OkOnly, "")
    End Sub

    '將無法比對的商品新增至EzTooL當成新商品
    Private Sub cmdItemAdd_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdItemAdd.LinkClicked
        Dim leedit As Boolean = False
        Dim dt As New DataTable
        Dim str商店 As String = Fun_Days.Trim(ComboAPID.SelectedValue & "")
        ' TBA171 rows with a blank C01 are momo items of this store that are not yet linked to a
        ' system item. mydt2_momo_API inserts such rows when matching fails.
        Dim strSql As String = "select A01 as EZ_platform_id from TBA171 where C01=''"
        strSql &= " and C13='momoshop'"
        strSql &= " and C14=@A01"
        ' A False result from Fun_GetData is treated as having no unmatched items, and no dialog
        ' is opened.
        If Fun_GetData(AdoConn1, strSql, dt, , {str商店}) = False Then
            MsgBox_fw("目前沒有無法比對的商品。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Call New frmItemAddplatform().gHelp(dt, str商店, leedit)
    End Sub

    'momo與本系統商品比對
    Private Sub lKList_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lKList.LinkClicked
        Dim str商店 As String = Fun_Days.Trim(ComboAPID.SelectedValue & "")
        If str商店 = "" Then
            MsgBox_fw("請先選擇商店", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' The store code is converted with CLng, so it must be numeric. A non-numeric value throws
        ' here, since this handler has no Try block.
        Call New frmItemAddshopee4().gHelp(CLng(str商店))
    End Sub

#End Region

#Region "處理方式"

    Private Sub ComboC01_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboC01.SelectionChangeCommitted
        Dim tStr As String = ComboC01.SelectedValue & ""
        ' The choice is saved under the form name plus "_ComboC01", the same key Load reads back.
        Fun_Days.ini_rw("EZTooL_RpWork", Me.Name & "_ComboC01", tStr, True)
    End Sub

    '倉庫變更：重新讀取人員
    Private Sub ComboC63_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboC63.SelectionChangeCommitted
        ' A warehouse change refreshes strSelectWH and both staff lists, then setComboC05Value
        ' sets the default entry in ComboEmp again.
        strSelectWH = ComboC63.Text
        Call Fun_Days.ComboLists(Me.ComboC05, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing)
        Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing)
        Call Fun_App.setComboC05Value(Me.ComboEmp, True)
    End Sub

    '顧客資料處理：C 一律代入某一顧客，才選擇顧客
    Private Sub ComboCUS_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCUS.SelectionChangeCommitted
        ' Only mode "C" shows the customer picker. The other modes also clear the picked customer
        ' so a stale one cannot be used in a later import. The mode is saved on every change.
        Dim tStr As String = ComboCUS.SelectedValue & ""
        If tStr = "C" Then
            TxtC.Visible = True
            LabelCUS.Visible = True
            LabC.Visible = True
        Else
            TxtC.Visible = False
            LabelCUS.Visible = False
            LabC.Visible = False
            TxtC.Text = ""
            LabC.Text = ""
            cell_1 = ""
            cell_2 = ""
        End If
        Fun_Days.ini_rw("EZTooL_RpWork", Me.Name & "_ComboCUS", tStr, True)
    End Sub

    '選擇代入的顧客
    Private Sub TxtC_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtC.DoubleClick
        Dim myCaption As String() = Nothing
        Dim myReturn() As Double = Nothing
        Dim myButtonE() As String = Nothing
        Dim myButtonV() As String = Nothing
        Dim myIsExpand As Boolean = False
        Dim myExpandffForm As Form = Nothing

        ' cusqryhead fills the arrays. myIsExpand stays False when nothing was picked, and then
        ' the current customer is left unchanged.
        Fun_Days.cusqryhead(myCaption, myReturn, myButtonE, myButtonV, myIsExpand, "", "", myExpandffForm, Nothing, Nothing)
        If myIsExpand = False Then Exit Sub
        ' Elements 1 to 4 of myButtonE fill the code box, the name label, cell_1 and cell_2
        ' respectively.
        TxtC.Text = myButtonE(1)
        LabC.Text = myButtonE(2)
        cell_1 = myButtonE(3)
        cell_2 = myButtonE(4)
    End Sub

    Private Sub CheckAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAuto.CheckedChanged
        '自動執行：由計時器取得訂單並匯入
        TL3err.Text = ""
        TL3err.Visible = CheckAuto.Checked
        Timer1.Enabled = CheckAuto.Checked
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' A tick that arrives after automatic mode was switched off just stops the timer and does
        ' nothing else.
        If CheckAuto.Checked = False Then
            Timer1.Enabled = False
            Exit Sub
        End If
        '執行中不重複進入
        Timer1.Enabled = False
        ' The steps run clear, then fetch, then add. With CheckAuto on, btnIn_Click and
        ' get_API_momo write problems to TL3err instead of opening dialogs, so the sequence runs
        ' unattended.
        Try
            Call btnClear_Click(btnAgain, System.EventArgs.Empty)
            Call btnIn_Click(btnIn, System.EventArgs.Empty)
            ' The add step runs only when the fetch left orders in dtO. A fetch that finds none
            ' skips it.
            If dtO.Rows.Count > 0 Then
                Call btnAdd_Click(btnAdd, System.EventArgs.Empty)
            End If
        Catch ex As Exception
            TL3err.Text = ex.Message
        Finally
            ' The time of the run is recorded and shown even when a step failed. The timer
            ' restarts only if automatic mode is still checked.
            timeAutoEnd = DateTime.Now '記錄自動執行
            TL1.Text = fw("自動執行：") & FormatDay(timeAutoEnd, "yyyy/MM/dd HH:mm:ss")
            Timer1.Enabled = CheckAuto.Checked
        End Try
    End Sub

#End Region

#Region "預覽"

    Private Sub ComboSort_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSort.SelectionChangeCommitted
        ' Re-sorting is skipped when there are no orders, because ShowgvO would otherwise show the
        ' empty links and totals.
        If dtO.Rows.Count > 0 Then ShowgvO()
    End Sub

    Private Sub Linkckad_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Linkckad.LinkClicked
        ' The Tag alternates between "A" and "Z", starting at "A" in Load. The link text names the
        ' order now in force, and ShowgvO reads the Tag.
        If Linkckad.Tag = "Z" Then
            Linkckad.Tag = "A"
            Linkckad.Text = fw("排序A~Z")
        Else
            Linkckad.Tag = "Z"
            Linkckad.Text = fw("排序Z~A")
        End If
        If dtO.Rows.Count > 0 Then ShowgvO()
    End Sub

    '全選
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' "V" in the DL column marks an order as checked, and the batch edit and sub_DLDtill act
        ' only on "V" rows. The loop assumes grid row i shows dtO row i, which holds right after
        ' ShowgvO binds dtO.
        For i As Integer = 0 To dtO.Rows.Count - 1
            dtO.Rows(i).Item("DL") = "V"
            gvOrder.Rows(i).DefaultCellStyle.ForeColor = Color.Navy
        Next
    End Sub

    '取消
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        For i As Integer = 0 To dtO.Rows.Count - 1
            dtO.Rows(i).Item("DL") = ""
            gvOrder.Rows(i).DefaultCellStyle.ForeColor = Color.Black
        Next
    End Sub

    '整批編輯：勾選的訂單一次代入物流
    Private Sub lKC705C1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lKC705C1.LinkClicked
        ' Only checked rows get the picked logistics. Values 0 and 1 fill the carrier and method,
        ' and values 2 and 3 are joined with ":" into the name, so "X" and "Y" become "X:Y".
        Dim S_Help() As String = Nothing
        Dim [MyClass] As New sHelpSEL
        [MyClass].Owner = Me
        If [MyClass].gHelp("TBA103", Me.Name, S_Help, "", "", "", "") = True Then
            For i As Integer = 0 To dtO.Rows.Count - 1
                If Fun_Days.Trim(dtO.Rows(i).Item("DL")) = "V" Then
                    dtO.Rows(i).Item(dt0Col物流商) = Fun_Days.Trim(S_Help(0))
                    dtO.Rows(i).Item(dt0Col物流方式) = Fun_Days.Trim(S_Help(1))
                    dtO.Rows(i).Item(dt0Col物流名稱) = Fun_Days.Trim(S_Help(2)) & ":" & Fun_Days.Trim(S_Help(3))
                End If
            Next
        End If
        ' The dialog is closed and disposed whether or not a choice was made.
        [MyClass].Close()
        [MyClass].Dispose()
    End Sub

    ''' <summary>
    ''' 顯示 GvOrder 的 主檔 DataTable
    ''' </summary>
    Private Sub ShowgvO()
        clsrow() '清除row的顯示 Flag 
        Dim dtoc As New DataTable
        ' The copy keeps only rows passing any current RowFilter. Sorting is applied to the copy,
        ' and dtO is then replaced by the sorted table, so dtO row order equals grid row order for
        ' the index-based loops elsewhere.
        dtoc = dtO.DefaultView.ToTable

        ' Every dtO column is a String, so sorting is textual. With "物流方式" and Tag "Z", orders
        ' sort by method descending, then by order date ascending.
        Select Case ComboSort.SelectedValue
            Case Is = "訂購日期"
                If Linkckad.Tag = "Z" Then dtoc.DefaultView.Sort = "訂購日期 DESC" Else dtoc.DefaultView.Sort = "訂購日期"
            Case Is = "物流方式"
                If Linkckad.Tag = "Z" Then dtoc.DefaultView.Sort = "物流方式 DESC,訂購日期" Else dtoc.DefaultView.Sort = "物流方式,訂購日期"
            Case Else
                dtoc.DefaultView.Sort = "訂購日期"
        End Select

        ' The old dtO is emptied before being replaced by the sorted copy bound to the grid.
        dtO.Clear()
        dtO = dtoc.DefaultView.ToTable
        gvOrder.DataSource = dtO
        gvOrder.Refresh()
        If dtO.Rows.Count > 0 Then
            ' The first order's details are shown by default after each re-sort.
            ShowgvP(dtO.Rows(0)("編號").ToString, 0, True)
        End If
        lKC705C1.Visible = True
        LinkLabel4.Visible = True
        LinkLabel1.Visible = True
        gvOrder.RowHeadersWidth = 45

        'momo 顯示的欄位
        For ic As Integer = 0 To gvOrder.Columns.Count - 1
            If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                Continue For
            End If
            If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 OrElse ic = dt0Col訂購人行動電話 Then
                Continue For
            End If
            If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                Continue For
            End If
            If ic = dtOCol訂單備註 Then
                Continue For
            End If
            If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 OrElse ic = dt0Col貨運單號 Then
                Continue For
            End If
            If ic = dt0Col來源付款方式已關聯 OrElse ic = dt0Col來源貨運方式已關聯 OrElse ic = dt0Col可能重複說明 Then
                Continue For
            End If
            If ic = dt0Col平台單號 Then
                Continue For
            End If
            gvOrder.Columns(ic).Visible = False
        Next
        '可能重複訂單說明
        If CheckBox1.Checked Then gvOrder.Columns(dtOCol可能重複訂單說明).Visible = True
        ' Each duplicate-note column is first shown if its checkbox is ticked, then hidden again
        ' below if no row has text in it. A column therefore appears only when it is both ticked
        ' and non-empty.
        If CheckBox2.Checked Then gvOrder.Columns(dt0Col可能重複報價單說明).Visible = True
        If CheckBox3.Checked Then gvOrder.Columns(dt0Col可能重複銷售單說明).Visible = True
        Dim boolC1, boolC2, boolC3 As Boolean
        For i As Integer = 0 To dtO.Rows.Count - 1
            ' Each flag turns True at the first row with non-blank text and stays True for the
            ' rest of the loop.
            If (dtO.Rows(i)("可能重複訂單說明").ToString.Trim <> "") And Not boolC1 Then boolC1 = True
            If (dtO.Rows(i)("可能重複銷售單說明").ToString.Trim <> "") And Not boolC2 Then boolC2 = True
            If (dtO.Rows(i)("可能重複報價單說明").ToString.Trim <> "") And Not boolC3 Then boolC3 = True
        Next
        If Not boolC1 Then gvOrder.Columns(dtOCol可能重複訂單說明).Visible = False
        If Not boolC2 Then gvOrder.Columns(dt0Col可能重複銷售單說明).Visible = False
        If Not boolC3 Then gvOrder.Columns(dt0Col可能重複報價單說明).Visible = False

        Dim Fprice As Double = 0
        Dim fqty As Double = 0
        Dim pamount As Double = 0
        suball(Fprice, fqty, pamount)
        Labelorder.Text = Fprice.ToString
        Labelpro.Text = fqty.ToString
        Labelmoney.Text = pamount.ToString
        chggrid(Me.gvOrder)
        chggrid(Me.gvP)

    End Sub

    ''' <summary>
    ''' 檢查訂單的明細：有商品代碼空白(比對不到 EzTooL 商品)的訂單，明細欄標 X 並以紅字顯示。
    ''' ck_all 為 True 時檢查全部訂單，否則只檢查 row_index 這一筆。
    ''' </summary>
    Private Sub CheckDetailData(Optional ByVal row_index As Integer = 0, Optional ByVal ck_all As Boolean = False)
        ' With ck_all False, the loop still walks all rows but processes only row_index.
        For i As Integer = 0 To dtO.Rows.Count - 1
            If ck_all = False AndAlso i <> row_index Then Continue For

            Dim str編號 As String = dtO.Rows(i)("編號") & ""
            Dim le缺 As Boolean = False
            For Each rP As DataRow In dtP.Rows
                ' Deleted rows are skipped because reading fields of a deleted DataRow throws.
                If rP.RowState = DataRowState.Deleted Then Continue For
                ' A single detail with a blank item code is enough to mark its order as
                ' incomplete.
                If (rP("編號") & "") = str編號 AndAlso Fun_Days.Trim(rP("商品代碼")) = "" Then
                    le缺 = True
                    Exit For
                End If
            Next
            If le缺 Then
                dtO.Rows(i)("明細") = str明細缺
            Else
                dtO.Rows(i)("明細") = ""
            End If
            ' The grid may hold fewer rows than dtO, for example before dtO is bound, so the
            ' colour is set only for rows that exist.
            If i < gvOrder.Rows.Count Then
                If le缺 Then
                    gvOrder.Rows(i).DefaultCellStyle.BackColor = Color.Red
                Else
                    gvOrder.Rows(i).DefaultCellStyle.BackColor = Color.White
                End If
            End If
        Next
    End Sub

    Private Sub showmsg1(ByVal step1 As Integer)
        If step1 = 1 Then
            ' intRowY starts at 1 in btnIn_Click, so the count shown is one less: an intRowY of 5
            ' displays 4. Step values other than 1 to 3 change nothing.
            lblCount.Text = (intRowY - 1).ToString : lblCount.Refresh()
        End If
        If step1 = 2 Then
            lblErr.Text = CStr(intErr) : lblErr.Refresh()
        End If
        If step1 = 3 Then
            lblRt.Text = CStr(intRight) : lblRt.Refresh()
        End If
    End Sub

    '取得訂單後的畫面
    Private Sub endshow1()
        ' END1 is reset to False at the start of each fetch. When it is True, the preview and
        ' import controls are shown. When it is False, the screen returns to its fetch state and
        ' all three preview tables are emptied.
        If END1 Then
            ShowgvO()
            Me.btnIn.Visible = False
            Me.btnAgain.Visible = True
            Me.btnAdd.Visible = True
            ' The item-add links appear only when at least one detail failed to match, a flag set
            ' in mydt2_momo_API.
            If my蝦皮商品轉入 Then
                Me.cmdItemAdd.Visible = True
                Me.cmdItemAdd2.Visible = True
            End If
        Else
            Me.btnIn.Visible = True
            Me.btnAgain.Visible = False
            Me.btnAdd.Visible = False
            Me.cmdItemAdd.Visible = False
            Me.cmdItemAdd2.Visible = False
            dtO.Clear()
            dtP.Clear()
            dtS.Clear()
        End If
    End Sub

    '清除容器內指定型別控制項的內容
    Private Sub CLSTXT(ByRef rContainer As Control, ByVal rTypeName As String)
        ' Type names are compared exactly, so a subclass with a different name is not cleared.
        ' Nested containers are searched recursively.
        For Each c As Control In rContainer.Controls
            If c.GetType.Name = rTypeName Then c.Text = ""
            If c.HasChildren Then CLSTXT(c, rTypeName)
        Next
    End Sub

    ''' <summary>
    ''' 單頭金額：商品小計(商品明細 C04)、服務小計(服務明細 C03)、總計(加運費、其他費用)、尚需支付(扣訂金)。
    ''' </summary>
    Private Sub SamMoney(ByVal le商品 As Boolean, ByVal le服務 As Boolean, ByVal le總計 As Boolean)
        ' For example, product rows with C04 of 100 and 250 give 350. With service 0, shipping 60
        ' and other fees 0, the total is 410, and a deposit of 100 leaves 310. Only rows with a
        ' non-blank C01 are summed.
        Dim dec商品 As Decimal = 0
        Dim dec服務 As Decimal = 0
        If le商品 Then
            For Each r As DataRow In mydt3.Rows
                If Fun_Days.Trim(r("C01")) <> "" Then dec商品 += DEC_X(r("C04"))
            Next
            TxtC10.Text = dec商品.ToString
        End If
        If le服務 Then
            For Each r As DataRow In mydt2.Rows
                If Fun_Days.Trim(r("C01")) <> "" Then dec服務 += DEC_X(r("C03"))
            Next
            TxtC11.Text = dec服務.ToString
        End If
        ' The total reads the text boxes, not the tables, so the subtotals must already be current
        ' when only le總計 is passed.
        If le總計 Then
            TxtC15.Text = (DEC_X(TxtC10.Text) + DEC_X(TxtC11.Text) + DEC_X(TxtC35.Text) + DEC_X(TxtC36.Text)).ToString
            txtC46P.Text = (DEC_X(TxtC15.Text) - DEC_X(txtC46.Text)).ToString
        End If
    End Sub

    '刪除已匯入(勾選)的訂單與其明細
    Private Sub sub_DLDtill()
        ' Rows are removed from the end backwards so RemoveAt never shifts a row that has not been
        ' visited yet. Each removed order takes its product and service details that share the
        ' same 編號.
        For i As Integer = dtO.Rows.Count - 1 To 0 Step -1
            If Fun_Days.Trim(dtO.Rows(i)("DL")) = "V" Then
                Dim str編號 As String = dtO.Rows(i)("編號") & ""
                For j As Integer = dtP.Rows.Count - 1 To 0 Step -1
                    If (dtP.Rows(j)("編號") & "") = str編號 Then dtP.Rows.RemoveAt(j)
                Next
                For j As Integer = dtS.Rows.Count - 1 To 0 Step -1
                    If (dtS.Rows(j)("編號") & "") = str編號 Then dtS.Rows.RemoveAt(j)
                Next
                dtO.Rows.RemoveAt(i)
            End If
        Next
    End Sub

    '訂單、明細、服務與存檔用的暫存表
    Private Sub Create_Table()
        Dim i As Integer
        ' Column order matters as well as names: ShowgvO compares grid column indexes with
        ' constants such as dtOColDL, so inserting a column here shifts those indexes. All columns
        ' are String.
        Dim colO() As String = {"DL", "編號", "明細", "訂購日期", "訂購人", "訂購人行動電話", "訂購人電話", "收件人", "收件人行動電話", "收件人電話",
                                "郵遞區號", "收件地址", "服務員", "訂金", "運費", "折扣", "訂單備註", "物流商", "物流方式", "顧客付款方式名稱",
                                "統一編號", "發票抬頭", "顧客付款方式", "物流名稱", "收件人EMail", "預計出貨日", "訂單單號", "來源付款方式", "來源付款方式已關聯", "來源貨運方式",
                                "來源貨運方式已關聯", "可能重複說明", "txtPS", "txtPS1", "物流備註1", "物流備註2", "ChackFlag", "日期時間", "時間", "貨運單號",
                                "平台單號", "平台代碼", "平台顧客帳號", "系統備註", "可能重複訂單說明", "可能重複報價單說明", "可能重複銷售單說明", "行數", "顧客付款總額"}
        dtO = New DataTable
        For i = 0 To colO.Length - 1
            dtO.Columns.Add(colO(i), GetType(String))
        Next

        ' dtP rows link to their order through 編號 and are numbered per order in 序號.
        Dim colP() As String = {"DLp", "編號", "序號", "商品代碼", "商品名稱", "商品數量", "商品單價", "組合商品", "平台名稱", "比對結果",
                                "蝦皮商品代碼", "蝦皮商品名稱", "item_id", "variation_id"}
        dtP = New DataTable
        For i = 0 To colP.Length - 1
            dtP.Columns.Add(colP(i), GetType(String))
        Next

        Dim colS() As String = {"DLs", "編號", "序號", "服務代碼", "服務名稱", "服務數量", "服務單價"}
        dtS = New DataTable
        For i = 0 To colS.Length - 1
            dtS.Columns.Add(colS(i), GetType(String))
        Next

        '服務明細(TBB010L)
        Dim col2() As String = {"G1D", "C01", "C01Name", "C02", "C03", "C04", "C04Name", "C07", "C09", "C10", "G1Flag", "C15", "C15Name", "C17",
                                "C18", "C19", "C20", "C21", "C22", "C23", "A03", "DefAmt"}
        mydt2 = New DataTable
        For i = 0 To col2.Length - 1
            mydt2.Columns.Add(col2(i), GetType(String))
        Next

        '商品明細(TBB011L)
        Dim col3() As String = {"G2D", "C01", "C01Name", "C02", "C03", "C04", "C05", "C05Name", "C06", "C07", "C08", "C10", "kindid", "staffp",
                                "C11", "C12", "C13", "C14", "C15", "C16", "A03", "G2Flag", "C17", "C17List", "inv", "ord", "pur", "DefAmt",
                                "C19", "C20", "C21", "C22", "C23", "C24", "C25", "free"}
        mydt3 = New DataTable
        ' G2Image is added first, as column 0, and typed Object so it can hold an image, while
        ' every other column is a String.
        mydt3.Columns.Add("G2Image", GetType(Object))
        For i = 0 To col3.Length - 1
            mydt3.Columns.Add(col3(i), GetType(String))
        Next

        '組合品明細
        Dim col4() As String = {"C01", "C02", "C03", "C04", "C05", "C06", "C13", "C18", "C22"}
        mydt4 = New DataTable
        For i = 0 To col4.Length - 1
            mydt4.Columns.Add(col4(i), GetType(String))
        Next

        'momo 商品(一筆明細)
        Dim colM() As String = {"商品原廠編號", "商品編號", "商品名稱", "單品編號", "單品詳細", "數量", "售價"}
        ' The columns match the fields that mydt2_momo_API reads from each item row.
        mydtmomo商品 = New DataTable
        For i = 0 To colM.Length - 1
            mydtmomo商品.Columns.Add(colM(i), GetType(String))
        Next
    End Sub

#End Region

#Region "取得訂單"

    Private Sub btnIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIn.Click
        Dim myIni As String = ""
        Dim str商店 As String = Fun_Days.Trim(ComboAPID.SelectedValue & "")

        ' The store and warehouse-lock checks run before anything is cleared, so a refused fetch
        ' leaves the previous preview in place. In automatic mode, no dialog is shown.
        If str商店 = "" Then
            If CheckAuto.Checked = False Then MsgBox_fw("請先選擇商店", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        If fun_chack_str_LockWh(ComboC63.SelectedValue & "", myIni) = False Then
            If CheckAuto.Checked = False Then MsgBox_fw(myIni, MsgBoxStyle.OkOnly, "") Else TL3err.Text = myIni
            Exit Sub
        End If

        ' Counters, the import flag for unmatched items and all three preview tables are reset for
        ' a fresh fetch.
        intErr = 0 : intRight = 0 : intRowY = 1
        my蝦皮商品轉入 = False
        lblRt.Text = "0" : lblErr.Text = "0" : lblCount.Text = "0"
        dtO.Clear() : dtP.Clear() : dtS.Clear()
        List2.Items.Clear()

        ComboAPID.Enabled = False
        btnIn.Visible = False
        btnAgain.Visible = False
        btnClose.Visible = False
        TL2.Visible = True
        TL2.Text = fw("讀取momo訂單中，請稍後‧‧‧")
        ' DoEvents lets the wait message and hidden buttons repaint before the blocking momo calls
        ' begin.
        Application.DoEvents()
        Try
            Call get_API_momo(False, str商店)
            Call endshow1()
        Finally
            ComboAPID.Enabled = True
            btnClose.Visible = True
            TL2.Visible = False
            TL2.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' 以商店(統一編號)登入 momo，讀取日期區間內未出貨的宅配與超商訂單到預覽區。
    ''' 有讀到訂單時傳回 True；沒有訂單或發生錯誤時顯示訊息(自動執行時寫在 TL3err)並傳回 False。
    ''' </summary>
    Private Function get_API_momo(ByVal bylebug As Boolean, ByVal str統一編號 As String) As Boolean
        Dim errM As String = ""
        Dim Ttitle As String = "【momoAPI】"
        Dim Tstring As String = "(momoshop_API)"
        Dim dt付款 As New DataTable
        Dim dt貨運 As New DataTable
        Dim dt商店 As New DataTable
        Dim leOK As Boolean = False

        ' A non-empty result from ChackDay is treated as invalid, and the date falls back to
        ' Cdays. A value IsDate rejects gets the same fallback before CDate is used.
        If ChackDay(Day1.Text, "訂單日期", True) <> "" Then
            Day1.Text = Cdays
        End If
        If ChackDay(Day2.Text, "訂單日期", True) <> "" Then
            Day2.Text = Cdays
        End If
        If IsDate(Day1.Text) = False Then
            Day1.Text = Cdays
        End If
        If IsDate(Day2.Text) = False Then
            Day2.Text = Cdays
        End If

        Try
            ' END1 starts False, so a failed fetch makes endshow1 reset the screen.
            END1 = False
            ' The transport and payment mappings are loaded before any momo call, and a failure in
            ' either aborts the fetch. Err.Raise throws with the text already placed in
            ' Err.Description, which the Catch shows.
            If pri_get貨運方式(dt貨運, errM) = False Then
                Err.Description = errM
                Err.Raise(1)
            End If
            If pri_get付款方式(dt付款, errM) = False Then
                Err.Description = errM
                Err.Raise(1)
            End If

            '商店的 momo 登入資料
            Dim strSql As String = "select rtrim(C03) as C03,rtrim(C04) as C04,rtrim(C05) as C05 from TBA142"
            strSql &= " where A01=@A01"
            strSql &= " and A02=@A02"
            ' No matching TBA142 row for this flag and store code stops the fetch with a message
            ' naming the code. Only the first row's login values are used.
            If Fun_GetData(AdoConn1, strSql, dt商店, False, {myInfileFlag, str統一編號}) = False Then
                Err.Description = fw("查無此商店的momo設定：") & str統一編號
                Err.Raise(1)
            End If
            Dim str廠商編號 As String = dt商店.Rows(0)("C03") & ""
            Dim str密碼 As String = dt商店.Rows(0)("C04") & ""
            Dim strOTP As String = dt商店.Rows(0)("C05") & ""

            ' A client is built on each fetch from the store's code and its three stored login
            ' values. The time boxes are not passed to momo, only saved below.
            Dim momo_client As New MomoSDK.Client(str統一編號, str廠商編號, str密碼, strOTP)
            Dim d1 As Date = CDate(Day1.Text)
            Dim d2 As Date = CDate(Day2.Text)

            '廠商宅配
            Dim momoOrder_廠商 As MomoSDK.Models.Order.UnsendCompanyQuery.Response
            ' Home-delivery orders are read first, then convenience-store orders, both for the d1
            ' to d2 date range. A non-success result stops the whole fetch, so a home-delivery
            ' failure means convenience-store orders are not read either.
            momoOrder_廠商 = momo_client.QueryUnsendOrders(MomoSDK.Client.DeliveryType.HomeDelivery, d1, d2)
            If momoOrder_廠商.resultCode <> MomoSDK.Client.CodeSuccess Then
                Err.Description = momoOrder_廠商.resultMessage
                Err.Raise(1)
            End If
            If pri_read_momo_廠商(str統一編號, str廠商編號, str密碼, strOTP, dt貨運, dt付款, Ttitle, Tstring, momoOrder_廠商, leOK, errM) = False Then
                Err.Description = errM
                Err.Raise(1)
            End If

            '超商
            Dim momoOrder_超商 As MomoSDK.Models.Order.UnsendCompanyQuery.Response
            momoOrder_超商 = momo_client.QueryUnsendOrders(MomoSDK.Client.DeliveryType.ConvenienceStore, d1, d2)
            If momoOrder_超商.resultCode <> MomoSDK.Client.CodeSuccess Then
                Err.Description = momoOrder_超商.resultMessage
                Err.Raise(1)
            End If
            If pri_read_momo_超商(str統一編號, str廠商編號, str密碼, strOTP, dt貨運, dt付款, Ttitle, Tstring, momoOrder_超商, leOK, errM) = False Then
                Err.Description = errM
                Err.Raise(1)
            End If

            dtO.DefaultView.RowFilter = ""
            ' leOK is passed to both readers and checked only after both have run. When it is
            ' still False, the fetch ends as a failure: manual mode shows the date range with a
            ' no-orders message, while automatic mode sets no message text.
            If leOK = False Then
                If CheckAuto.Checked Then
                    Err.Description = ""
                Else
                    Err.Description = fw(String.Format("日期區間：{0}~{1}", Day1.Text, Day2.Text) & vbCrLf2 & "目前無(尚未轉入EZ)訂單資料!!")
                End If
                Err.Raise(1)
            End If

            '儲存結果
            Dim strD1 As String = Day1.Text & "|" & MaskedTextBox1.Text & "|" & Day2.Text & "|" & MaskedTextBox2.Text
            ini_rw("EZTooL_RpWork", "frmCustOrderInput_API" & str統一編號, strD1, True)

            Return True
        Catch ex As Exception
            ' The row filter is cleared on failure too, so later views of dtO are not left
            ' filtered.
            dtO.DefaultView.RowFilter = ""
            errM = Err.Description
            If CheckAuto.Checked Then
                TL3err.Text = errM
            Else
                MsgBox_fw(errM, MsgBoxStyle.OkOnly, "")
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 一筆 momo 商品明細寫入預覽明細(dtP)：先找 TBA171 的對應，再以商品原廠編號比對 EzTooL 商品；
    ''' TBA171 沒有這個 momo 商品時新增一筆(未對應時 C01 空白，供新增商品使用)。
    ''' </summary>
    Private Sub mydt2_momo_API(ByVal str單號 As String, ByVal bydt商品 As DataTable, ByVal str統一編號 As String)
        Dim strSQL As String = ""
        Dim ErrMsg As String = ""

        For Each dr As DataRow In bydt商品.Rows
            Dim str商品編號 As String = Fun_Days.Trim(dr("商品編號"))
            Dim str單品編號 As String = Fun_Days.Trim(dr("單品編號"))
            Dim str原廠編號 As String = Fun_Days.Trim(dr("商品原廠編號"))
            Dim str商品名稱 As String = Fun_Days.Trim(dr("商品名稱"))
            Dim str單品詳細 As String = Fun_Days.Trim(dr("單品詳細"))
            Dim strEZA01 As String = ""
            Dim strEZA02 As String = ""
            Dim strEZC51 As String = ""

            'TBA171 已對應的商品優先
            strSQL = " select a.A01,a.C01,b.C01 as ItemName,b.C51 from TBA171 a left join TBA011 b on a.C01=b.A01"
            strSQL &= " where a.C02=@A01"
            strSQL &= " and a.C03=@A02"
            strSQL &= " and a.C13='momoshop'"
            strSQL &= " and a.C14=@A03"
            ' A momo item is identified by its product number in C02, its variant number in C03
            ' and the store in C14, with C13 fixed to 'momoshop'.
            Dim dt171 As DataTable = AdoConn1.GetDataTable(AdoConn1, strSQL, ErrMsg, New Object() {str商品編號, str單品編號, str統一編號})
            If ErrMsg.Trim <> "" Then
                Err.Description = ErrMsg
                Err.Raise(1)
            End If
            ' A TBA171 row with a blank C01 exists but is unlinked. It falls through to matching
            ' by factory code and is not inserted again.
            If dt171.Rows.Count > 0 AndAlso Fun_Days.Trim(dt171.Rows(0)("C01")) <> "" Then
                strEZA01 = Fun_Days.Trim(dt171.Rows(0)("C01"))
                strEZA02 = Fun_Days.Trim(dt171.Rows(0)("ItemName"))
                strEZC51 = Fun_Days.Trim(dt171.Rows(0)("C51"))
            End If

            '商品原廠編號 比對 EzTooL 商品代碼
            If strEZA01 = "" AndAlso str原廠編號 <> "" Then
                Dim filenameorg As String = str原廠編號
                fun_代碼加工_符號_蝦皮API(myInfileFlag, filenameorg)
                fun_myGet_Item_蝦皮API("", str原廠編號, filenameorg, str原廠編號, "", "", strEZA01, strEZA02, strEZC51, "")
            End If

            '新的 momo 商品寫入 TBA171
            If dt171.Rows.Count = 0 Then
                Dim str產生編號 As String = ""
                If Fun_Appdef.pub_get蝦皮EZItemCode(str產生編號, ErrMsg) = False Then
                    Err.Description = ErrMsg
                    Err.Raise(1)
                End If
                strSQL = "insert into TBA171 (A01,C01,C02,C03,C07,C08,C09,C10,C11,C12,C13,C14,C17) values(@A01,@A02,@A03,@A04,@A05,@A06,@A07,@A08,@A09,@A10,'momoshop',@A11,@A12)"
                ' Text fields are cut to 255 characters. C11 is the name plus "_" plus the variant
                ' detail when there is a detail, otherwise just the name, and C17 stamps the
                ' insert time.
                Exec_SqlMSAC(AdoConn1, strSQL, New Object() {str產生編號, Fun_Days.Trim(strEZA01), str商品編號, str單品編號,
                    Strings.Left(str商品名稱, 255), Strings.Left(str原廠編號, 255), Strings.Left(str單品編號, 255), Strings.Left(str單品詳細, 255),
                    Strings.Left(str商品名稱 & IIf(str單品詳細 = "", "", "_" & str單品詳細), 255), DEC_X(dr("售價")), str統一編號, FormatDay(Now, "yyyy/MM/dd HH:mm:ss")})
            End If
            dt171.Clear()

            ' 序號 is the number of existing details for the same order plus one, so an order's
            ' third item gets 3. Single quotes are doubled to keep the filter expression valid,
            ' and the filter is cleared afterwards.
            dtP.DefaultView.RowFilter = "編號='" & Replace(str單號, "'", "''") & "'"
            Dim int序號 As Integer = dtP.DefaultView.Count + 1
            dtP.DefaultView.RowFilter = ""

            Dim drP As DataRow = dtP.NewRow
            drP("DLp") = fw("刪")
            drP("編號") = str單號
            drP("序號") = int序號.ToString
            drP("商品代碼") = strEZA01
            drP("商品數量") = dr("數量") & ""
            drP("商品單價") = dr("售價") & ""
            drP("平台名稱") = fw("（規格名稱: ") & IIf(str單品詳細 = "", fw("未設"), str單品詳細) & "）" & fw("【商品原廠編號】") & str原廠編號
            drP("蝦皮商品代碼") = str商品編號
            drP("蝦皮商品名稱") = str商品名稱
            drP("item_id") = str商品編號
            drP("variation_id") = str單品編號
            ' A match fills the system item name and marks combined items from C51. A failed match
            ' leaves the item code blank, which CheckDetailData later flags in red.
            If strEZA01 <> "" Then
                drP("商品名稱") = strEZA02
                drP("比對結果") = fw("比對成功")
                drP("組合商品") = IIf(strEZC51 <> "", fw("組合品"), "")
            Else
                drP("商品名稱") = ""
                drP("比對結果") = "失敗"
                drP("組合商品") = ""
                '有比對不到的商品，可新增成 EzTooL 商品
                my蝦皮商品轉入 = True
            End If
            dtP.Rows.Add(drP)
        Next
    End Sub

#End Region

#Region "momo付款方式/取得貨運方式"

    Private Function pri_get付款方式(ByRef ref_dt付款方式 As DataTable,
                             ByRef referrmsg As String) As Boolean
        Dim strSql As String = ""
        Dim objError As String = ""

        Try
            ref_dt付款方式.Clear()
            ' The left join keeps TBA138 rows with no linked payment method, and the columns from
            ' b are then null. KA01 and KA02 are aliases that keep the mapping's own keys separate
            ' from b.A01.
            strSql = " select a.A01 as KA01,a.A02 as KA02,b.A01,b.C01 from TBA138 as a left join TBB009AC as b on a.C01=b.A01 "
            strSql &= " where a.A01=@A01"
            ' The passed table is replaced by a new one, so the Clear above affects only the
            ' caller's previous table. Errors come back as text in referrmsg together with a False
            ' result.
            ref_dt付款方式 = AdoConn1.GetDataTable(AdoConn1, strSql, objError, New Object() {myInfileFlag})

            If objError.Trim <> "" Then
                Err.Description = objError
                Err.Raise(1)
            End If

            Return True
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try
    End Function

    Private Function pri_get貨運方式(ByRef ref_dt貨運方式 As DataTable,
                              ByRef referrmsg As String) As Boolean
        Dim strSql As String = ""
        Dim objError As String = ""

        Try
            ref_dt貨運方式.Clear()
            ' TBA137 rows for this flag join TBA104 on A02, matched against b.C01, and then TBA103
            ' for the carrier name in C01M. The left joins keep mappings that have no match, with
            ' null columns.
            strSql = " select b.A01 as KA01,b.A02 as KA02,a.A01,a.A02,rtrim(a.C01) as C01,rtrim(c.C01) as C01M from ((TBA137 b "
            strSql = strSql & " left join TBA104 a on a.A02=b.C01)"
            strSql = strSql & " left join TBA103 c on a.A01=c.A01)"
            strSql &= " where b.A01=@A01"
            ' As with payments, the caller receives a new table. A non-empty objError is turned
            ' into a False result with the message in referrmsg.
            ref_dt貨運方式 = AdoConn1.GetDataTable(AdoConn1, strSql, objError, New Object() {myInfileFlag})

            If objError.Trim <> "" Then
                Err.Description = objError
                Err.Raise(1)
            End If

            Return True
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try
    End Function

#End Region

End Class
