Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form opens and prepares the preview screen. It fills the option lists
    ''' with fixed code and text pairs, restores the choices saved by earlier runs, and loads the
    ''' store lists. It then selects the store whose warehouse matches the current one. If any step
    ''' throws, the remaining steps are skipped and only the error message is shown.
    ''' </summary>
    Private Sub frmCustOrderInput_API_V2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tStr As String = ""

        ' The same flag is passed to fun_代碼加工_符號_蝦皮API when product codes are processed. It also
        ' matches the A01 filter used for TBA142 below.
        myInfileFlag = "shopee_API"  '轉入類型(TBA137、TBA138、TBA142 的 A01)
        myFromName = "蝦皮API V2"

        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Fun_frmAuto.fw(myFromName)
        Me.Icon = MBastIn.AppFromIcon
        Fun_frmAuto.SetFontSize(Me)
        Me.WindowState = Windows.Forms.FormWindowState.Maximized

        Try
            ' The preview tables must exist before anything below touches dtO, dtP or dtS. That
            ' includes the store selection handler called further down.
            Call Create_Table()

            Me.btnAdd.Visible = False
            Me.btnAgain.Visible = False
            Me.cmdItemAdd.Visible = False : Me.cmdItemAdd2.Visible = False

            Call Fun_App9.fun_出貨順序公版(Me.ComboC52, False)

            Dim cNo(), cText() As String

            ' ReDim replaces both arrays on each use. cNo(i) is the stored code and cText(i) is
            ' the text shown for the same entry, so the two arrays must stay the same length and
            ' order.
            ReDim cNo(1), cText(1)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("使用蝦皮的訂單日期")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("訂單日期一律代今日")
            Call Fun_Days.ComboListsNotDB(ComboC01, cNo, cText)

            ReDim cNo(3), cText(3)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("不列入訂單折扣")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("列入訂單折扣")
            cNo(2) = "C" : cText(2) = Fun_frmAuto.fw("列入訂單折扣(蝦幣、蝦皮折價券除外)")
            cNo(3) = "D" : cText(3) = Fun_frmAuto.fw("列入訂單折扣(蝦幣、蝦皮折扣、蝦皮折價券除外)")
            Call Fun_Days.ComboListsNotDB(ComboDown, cNo, cText)

            ReDim cNo(2), cText(2)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("正常匯入")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("匯入顧客作廢資料")
            cNo(2) = "C" : cText(2) = Fun_frmAuto.fw("一律代入某一顧客")
            Call Fun_Days.ComboListsNotDB(ComboCUS, cNo, cText)

            '上次的選擇(frmCustOrderSet4 也讀這些設定)
            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboC01", tStr, False)
            ' With the last argument False, ini_rw reads the saved value into tStr; btnIn_Click
            ' and ComboC01 call it with True to write. Only "A" is kept. An empty, missing or
            ' unknown value falls back to "B".
            Me.ComboC01.SelectedValue = IIf(tStr.Trim = "A", "A", "B")

            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboDown", tStr, False)
            ' Only the four codes offered in the list are accepted. A saved value such as "E", or
            ' nothing at all, falls back to "B".
            Select Case tStr.Trim
                Case "A", "B", "C", "D"
                    Me.ComboDown.SelectedValue = tStr.Trim
                Case Else
                    Me.ComboDown.SelectedValue = "B"
            End Select

            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboCUS", tStr, False)
            Select Case tStr.Trim
                Case "A", "B", "C"
                    Me.ComboCUS.SelectedValue = tStr.Trim
                Case Else
                    Me.ComboCUS.SelectedValue = "B"
            End Select

            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_Cknote", tStr, False)
            ' btnIn_Click saves this option as "1" or "0", so only "1" turns the box on.
            Me.Cknote.Checked = (tStr.Trim = "1")

            Me.ComboC01.BackColor = Fun_Days.UnLockColor
            Me.ComboDown.BackColor = Fun_Days.UnLockColor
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

            ' Each item's value is TBA004.A01. Its text is A01 followed directly by C01.
            Call Fun_Days.ComboLists(Me.ComboA02, "Select A01 as cNo,A01+C01 as cText from TBA004", "", Nothing, Nothing)
            Call Fun_Days.ComboLists(Me.ComboC63, fun_ComboTSQL.fun_ComboWarehouseTSQL, "", Nothing, Nothing)
            Me.ComboA02.SelectedValue = Fun_Days.PubstrSalon
            Me.ComboC63.SelectedValue = Fun_Days.PuWarehouse
            Me.ComboC63.BackColor = Fun_Days.UnLockColor
            ' When PuC109 is "B", the warehouse picker and its label are hidden. Otherwise the
            ' picker stays visible, and whether it can be changed follows PuWarehouseNoLock.
            If Fun_Days.PuC109 = "B" Then
                Me.ComboC63.Visible = False
                Me.LabC63.Visible = False
            Else
                Me.ComboC63.Enabled = Fun_Days.PuWarehouseNoLock '店東可選倉庫
            End If

            '訂單日期區間預設今日，選到商店時帶出上次的區間
            Me.Day1.Text = Fun_Days.Cdays
            Me.Day2.Text = Fun_Days.Cdays
            Me.MaskedTextBox1.Text = "00:00"
            Me.MaskedTextBox2.Text = "23:59"
            Me.Day1.BackColor = Fun_Days.SelectColor
            Me.Day2.BackColor = Fun_Days.SelectColor

            '蝦皮商店(TBA142)，兩個清單同順序，同一索引為同一商店
            Call Fun_Days.ComboLists(Me.ComboAPID, "Select A02 as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02", "請選擇", Nothing, Nothing)
            ' Both lists use the same table, filter and ORDER BY A02, and both get the same "請選擇"
            ' first entry. An index in one list therefore points to the same TBA142 row in the
            ' other. ComboAPIDWHID holds that store's C01.
            Call Fun_Days.ComboLists(Me.ComboAPIDWHID, "Select C01 as cNo,rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02", "請選擇", Nothing, Nothing)
            Me.ComboAPIDWHID.SelectedValue = Fun_Days.PuWarehouse
            ' Picking by C01 finds the store bound to the current warehouse, and its index is
            ' copied to the store list. When no store matches, SelectedIndex is -1 and Math.Max
            ' turns it into 0, the first entry.
            Me.ComboAPID.SelectedIndex = Math.Max(Me.ComboAPIDWHID.SelectedIndex, 0)
            Me.ComboAPID.BackColor = Fun_Days.UnLockColor
            ' SelectionChangeCommitted only fires on user input, not when SelectedIndex is set in
            ' code, so the handler is called directly to apply the store chosen above.
            Call ComboAPID_SelectionChangeCommitted(Me.ComboAPID, System.EventArgs.Empty)

            ' The employee query takes ComboC63, so these lists must be built after the warehouse
            ' selection above. Both lists get the same query.
            Call Fun_Days.ComboLists(Me.ComboC05, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing)
            Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing) '訂單員
            Call Fun_App.setComboC05Value(Me.ComboEmp, True)
            Me.ComboEmp.BackColor = Fun_Days.UnLockColor

            Me.lKC705C1.Text = Fun_frmAuto.fw("整批") & Fun_Days.strNewLine & Fun_frmAuto.fw("編輯")

            ' Selected rows use the same colors as unselected rows, so selection gives no visual
            ' cue. CheckDetailData sets the per-row text colors later.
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

            ' The batch check links stay hidden until ShowgvO has loaded orders and shows them
            ' again.
            Me.lKC705C1.Visible = False
            Me.LinkLabel4.Visible = False
            Me.LinkLabel1.Visible = False
        Catch ex As Exception
            ' Inside the Catch, Err.Description carries the exception's message.
            Call Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    ''' <summary>
    ''' 建立預覽用的資料表：dtO 訂單(欄位順序即 dtOCol/dt0Col 的欄號)、dtP 商品(dtPCol 的欄號)、dtS 服務，
    ''' 以及存檔用的 mydt2(服務 TBB010L)、mydt3(商品 TBB011L)、mydt4(組合品 TBB011LGR)。
    ''' </summary>
    Private Sub Create_Table()
        Dim sCol() As String

        dtO = New DataTable
        ' The column order is relied on elsewhere: ShowgvO and CheckDetailData address grid
        ' columns by index constants (dtOColDL, dt0Col明細 and so on), so inserting or moving a name
        ' here shifts those indexes.
        sCol = {"DL", "編號", "明細", "訂購日期", "訂購人", "訂購人行動電話", "訂購人電話", "收件人", "收件人行動電話", "收件人電話",
                "郵遞區號", "收件地址", "服務員", "訂金", "運費", "折扣", "訂單備註", "物流商", "物流方式", "顧客付款方式名稱",
                "統一編號", "發票抬頭", "顧客付款方式", "物流名稱", "收件人EMail", "預計出貨日", "訂單單號", "來源付款方式", "來源付款方式已關聯", "來源貨運方式",
                "來源貨運方式已關聯", "可能重複說明", "txtPS", "txtPS1", "物流備註1", "物流備註2", "ChackFlag", "日期時間", "時間", "貨運單號",
                "平台單號", "平台代碼", "平台顧客帳號", "系統備註", "蝦幣", "蝦皮折扣", "平台運費補貼給賣家", "賣家優惠劵", "蝦皮優惠劵", "可能重複訂單說明",
                "可能重複報價單說明", "可能重複銷售單說明", "行數", "顧客付款總額", "訂單明細總額", "EZ顧客編號"}
        For Each s As String In sCol
            ' The "" default means new rows never hold DBNull in these columns. Filters such as
            ' 商品代碼='' in cmdItemAdd therefore match fields that were never set.
            dtO.Columns.Add(s, GetType(String)).DefaultValue = ""
        Next

        dtP = New DataTable
        sCol = {"DLp", "編號", "序號", "商品代碼", "商品名稱", "商品數量", "商品單價", "組合商品", "平台名稱", "比對結果",
                "蝦皮商品代碼", "蝦皮商品名稱", "item_id", "variation_id", "EZ平台商品對應碼", "商品金額"}
        For Each s As String In sCol
            ' Only quantity, unit price and amount are Decimal with a default of 0, so they can be
            ' summed. Every other product column is a string defaulting to "".
            If s = "商品數量" OrElse s = "商品單價" OrElse s = "商品金額" Then
                dtP.Columns.Add(s, GetType(Decimal)).DefaultValue = 0
            Else
                dtP.Columns.Add(s, GetType(String)).DefaultValue = ""
            End If
        Next

        dtS = New DataTable
        sCol = {"編號", "序號", "服務代碼", "服務名稱", "服務數量", "服務單價"}
        For Each s As String In sCol
            dtS.Columns.Add(s, GetType(String)).DefaultValue = ""
        Next

        ' The save tables have no defaults, so unset fields stay DBNull. SamMoney reads C03 and
        ' C04 through Fun_App.DEC_X.
        mydt2 = New DataTable
        sCol = {"G1D", "C01", "C01Name", "C02", "C03", "C04", "C04Name", "C07", "C09", "C10", "G1Flag", "C15", "C15Name", "C17", "C18",
                "C19", "C20", "C21", "C22", "C23", "A03", "DefAmt"}
        For Each s As String In sCol
            mydt2.Columns.Add(s, GetType(String))
        Next

        mydt3 = New DataTable
        sCol = {"G2D", "C01", "C01Name", "C02", "C03", "C04", "C05", "C05Name", "C06", "C07", "C08", "C10", "C11", "C12", "C13",
                "C14", "C15", "C16", "C17", "C17List", "C19", "C20", "C21", "C22", "C23", "C24", "C25", "A03", "G2Flag", "kindid",
                "staffp", "inv", "ord", "pur", "DefAmt", "free"}
        ' G2Image is added before the loop, so it is column 0 of mydt3 and holds objects rather
        ' than strings.
        mydt3.Columns.Add("G2Image", GetType(Object))
        For Each s As String In sCol
            mydt3.Columns.Add(s, GetType(String))
        Next

        mydt4 = New DataTable
        sCol = {"C01", "C02", "C03", "C04", "C05", "C06", "C13", "C18", "C22"}
        For Each s As String In sCol
            mydt4.Columns.Add(s, GetType(String))
        Next
    End Sub

    Private Sub frmCustOrderInput_API_V2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The first non-minimized resize only records the size. After that, the layout is rescaled
        ' only when width or height moves more than 10 pixels. For example, 1280 to 1285 is
        ' ignored, but 1280 to 1300 triggers SubAutoFromX.
        If Me.WindowState <> FormWindowState.Minimized Then
            If PrevResizeX = 0 Then
                PrevResizeX = Me.Size.Width
                PrevResizeY = Me.Size.Height
            Else
                If (Math.Abs(Me.PrevResizeX - Me.Size.Width) > 10) Or (Math.Abs(Me.PrevResizeY - Me.Size.Height) > 10) Then
                    Call SubAutoFromX(Me, PrevResizeX, PrevResizeY)
                End If
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 取得訂單：讀取所選蝦皮商店在日期區間內的(待出貨、待處理)訂單到預覽區。
    ''' </summary>
    Private Sub btnIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIn.Click
        Dim myIni As String = ""

        ' Both checks run before any state is reset, so a refused request leaves the current
        ' preview untouched.
        If Fun_Days.Trim(ComboAPID.SelectedValue & "") = "" Then
            MsgBox_fw("請選擇蝦皮商店", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' fun_chack_str_LockWh returns the refusal text through myIni, which is then shown to the
        ' user.
        If fun_chack_str_LockWh(ComboC63.SelectedValue & "", myIni) = False Then
            MsgBox_fw(myIni, MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        '重新計數
        intErr = 0 : intRight = 0 : intRowY = 1
        ' Counters and all three preview tables are cleared, so each fetch replaces the preview
        ' instead of adding to it.
        dtO.Clear() : dtP.Clear() : dtS.Clear()

        ' The store list and buttons are disabled or hidden first. Application.DoEvents below
        ' processes pending input, so without this a second click could start another fetch
        ' mid-run.
        ComboAPID.Enabled = False
        btnIn.Visible = False
        btnAgain.Visible = False
        btnClose.Visible = False
        TL2.Visible = True
        TL2.Text = fw("讀取蝦皮訂單資料中，請稍後‧‧‧")
        Application.DoEvents()

        ' pri_fun_讀取蝦皮單子_V2 shows this store text in its progress message.
        strSelectWH = ComboAPID.Text
        my蝦皮商品轉入 = CheckBox4.Checked  '勾選時可將比對不到的商品新增為商品
        get_API_蝦皮_V2(False, CLng(ComboAPID.SelectedValue), "")

        ' The options are saved after the fetch, whether or not it found any orders.
        ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboDown", ComboDown.SelectedValue & "", True)
        ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboCUS", ComboCUS.SelectedValue & "", True)
        ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_Cknote", IIf(Cknote.Checked, "1", "0"), True)

        endshow1()

        ComboAPID.Enabled = True
        btnClose.Visible = True
        TL2.Visible = False
        TL2.Refresh()
    End Sub

    ''' <summary>
    ''' 將無法比對的商品(有蝦皮商品對應碼 TBA171)新增至EzTooL當成新商品(frmItemAddplatform)，有新增時重新取得訂單。
    ''' </summary>
    Private Sub cmdItemAdd_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdItemAdd.LinkClicked
        ' Gathers the distinct mapping codes of products that have a platform mapping code but no
        ' EzTooL product code. The Select on dtid skips a code already collected, so two orders
        ' with the same unmatched item add it once.
        Dim dtid As New DataTable
        Dim leedit As Boolean = False
        dtid.Columns.Add("EZ_platform_id", GetType(String))
        For Each dr As DataRow In dtP.Select("商品代碼='' and EZ平台商品對應碼<>''")
            If dtid.Select("EZ_platform_id='" & dr("EZ平台商品對應碼") & "'").Length = 0 Then dtid.Rows.Add(dr("EZ平台商品對應碼"))
        Next
        ' With nothing unmatched, the add form is not opened.
        If dtid.Rows.Count = 0 Then Exit Sub
        Dim myfrm As New frmItemAddplatform
        myfrm.Owner = Me
        myfrm.gHelp(dtid, ComboAPID.SelectedValue & "", leedit)
        ' leedit is read after gHelp returns. When it is True, the preview is cleared and the
        ' orders are fetched again, so newly added products get matched.
        If leedit Then
            btnClear_Click(btnAgain, System.EventArgs.Empty)
            btnIn_Click(btnIn, System.EventArgs.Empty)
        End If
    End Sub

    '記住產生訂單的日期方式
    Private Sub ComboC01_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboC01.SelectionChangeCommitted
        ' Saved at once on each user change. The Load handler reads it back, and only "A" survives
        ' there.
        ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboC01", ComboC01.SelectedValue & "", True)
    End Sub

    '說明
    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Fun_App.get_teach("frmCustOrderInput_API_V2")
    End Sub

    '全選、取消、整批編輯(每一筆的勾選反過來)
    Private Sub LinkDL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked, LinkLabel1.LinkClicked, lKC705C1.LinkClicked
        ' LinkLabel4 checks every order and LinkLabel1 unchecks every order. lKC705C1 flips each
        ' one, so a row marked "V" becomes "" and an empty row becomes "V".
        For i As Integer = 0 To dtO.Rows.Count - 1
            dtO.Rows(i)("DL") = If(sender Is LinkLabel4, "V", If(sender Is LinkLabel1 OrElse Fun_Days.Trim(dtO.Rows(i)("DL")) = "V", "", "V"))
        Next
        ' All rows are recolored after the batch change, without running the duplicate checks.
        CheckDetailData(0, True, False)
    End Sub

    ''' <summary>
    ''' 顯示 gvOrder 的主檔 dtO(依 ComboSort 排序)，並顯示第一筆的明細。
    ''' </summary>
    Private Sub ShowgvO()
        clsrow()
        Dim dtoc As New DataTable
        ' The sort is applied to a copy of dtO's view, and that copy becomes the new dtO. The grid
        ' then binds to a table whose row order matches the grid. Later code that indexes
        ' dtO.Rows(i) relies on this.
        dtoc = dtO.DefaultView.ToTable
        Select Case ComboSort.SelectedValue
            Case Is = "物流方式"
                ' Linkckad.Tag "Z" switches to descending order. Sorting by logistics method still
                ' breaks ties by ascending order date.
                If Linkckad.Tag = "Z" Then dtoc.DefaultView.Sort = "物流方式 DESC,訂購日期" Else dtoc.DefaultView.Sort = "物流方式,訂購日期"
            Case Else
                If Linkckad.Tag = "Z" Then dtoc.DefaultView.Sort = "訂購日期 DESC" Else dtoc.DefaultView.Sort = "訂購日期"
        End Select
        dtO.Clear()
        dtO = dtoc.DefaultView.ToTable
        gvOrder.DataSource = dtO
        gvOrder.Refresh()
        If dtO.Rows.Count > 0 Then
            ' The first order's details are shown right away; that row is the first in the new
            ' sort order.
            ShowgvP(dtO.Rows(0)("編號").ToString, 0, True)
        End If
        lKC705C1.Visible = True
        LinkLabel4.Visible = True
        LinkLabel1.Visible = True
        gvOrder.RowHeadersWidth = 45

        '蝦皮API 只顯示下列欄位
        For ic As Integer = 0 To gvOrder.Columns.Count - 1
            Select Case ic
                Case dtOColDL, dtOCol編號, dt0Col明細, dt0Col訂購日期, dt0Col時間, dtOCol訂購人, dt0Col訂購人行動電話,
                     dtOCol收件人, dt0Col收件地址, dt0Col運費, dt0Col折扣, dtOCol訂單備註, dt0Col物流名稱, dt0Col顧客付款方式名稱,
                     dt0Col來源付款方式, dt0Col來源付款方式已關聯, dt0Col來源貨運方式, dt0Col來源貨運方式已關聯, dt0Col平台單號
                    Continue For
            End Select
            gvOrder.Columns(ic).Visible = False
        Next
        '有可能重複的資料才顯示可能重複說明(點選看內容)
        For i As Integer = 0 To dtO.Rows.Count - 1
            If dtO.Rows(i)("可能重複說明").ToString.Trim <> "" Then gvOrder.Columns(dt0Col可能重複說明).Visible = True : Exit For
        Next

        Dim Fprice As Double = 0
        Dim fqty As Double = 0
        Dim pamount As Double = 0
        ' suball fills the order, quantity and amount totals through its arguments, and they are
        ' written to the summary labels as plain numbers.
        suball(Fprice, fqty, pamount)
        Labelorder.Text = Fprice.ToString
        Labelpro.Text = fqty.ToString
        Labelmoney.Text = pamount.ToString
        chggrid(Me.gvOrder)
        chggrid(Me.gvP)
    End Sub

    ''' <summary>
    ''' 檢查明細：訂單內有商品對應不到EzTooL商品(商品代碼空白)時，明細標示 str明細缺，資料列為紅色。
    ''' ck_all 為 True 時檢查全部訂單，否則只檢查 row_index 那一筆；ck_double 為 True 時一併檢查可能重複(CheckBox1~3)。
    ''' </summary>
    Private Sub CheckDetailData(ByVal row_index As Integer, ByVal ck_all As Boolean, ByVal ck_double As Boolean)
        Dim strDoubleS As String = ""
        For i As Integer = 0 To dtO.Rows.Count - 1
            ' When ck_all is False, only the row at row_index is checked. The recolor loop below
            ' still walks every grid row.
            If ck_all = False AndAlso i <> row_index Then Continue For
            ' Fields of a deleted row cannot be read, so those rows are skipped.
            If dtO.Rows(i).RowState = DataRowState.Deleted Then Continue For
            Dim le缺 As Boolean = False
            ' Single quotes are doubled for the Select filter. For example, an order number A'1
            ' becomes A''1, which keeps the expression valid.
            For Each dr As DataRow In dtP.Select("編號='" & Replace(dtO.Rows(i)("編號") & "", "'", "''") & "'")
                If Fun_Days.Trim(dr("商品代碼")) = "" Then le缺 = True : Exit For
            Next
            ' One product with an empty code marks the whole order as missing details. An order
            ' with no product rows stays unmarked.
            dtO.Rows(i)("明細") = IIf(le缺, str明細缺, "")

            If ck_double Then
                With dtO.Rows(i)
                    strDoubleS = ""
                    ' strDoubleS is reset before each check. An unchecked box therefore stores an
                    ' empty note rather than the previous check's text.
                    If CheckBox1.Checked Then frmGet_doubleTBB009L_訂單S(.Item("平台單號") & "", strDoubleS)
                    .Item("可能重複訂單說明") = strDoubleS
                    strDoubleS = ""
                    If CheckBox3.Checked Then frmGet_doubleTBB009L_銷售S(.Item("平台單號") & "", strDoubleS)
                    .Item("可能重複銷售單說明") = strDoubleS
                    strDoubleS = ""
                    If CheckBox2.Checked Then frmGet_doubleTBB009L_報價S(.Item("平台單號") & "", strDoubleS)
                    .Item("可能重複報價單說明") = strDoubleS
                    .Item("可能重複說明") = ""
                    ' The notes are joined in a fixed order. An order found among both orders and
                    ' sales reads "可能(訂單)重複.可能(銷售單)重複.".
                    If Fun_Days.Trim(.Item("可能重複訂單說明")) <> "" Then .Item("可能重複說明") = .Item("可能重複說明") & "可能(訂單)重複."
                    If Fun_Days.Trim(.Item("可能重複銷售單說明")) <> "" Then .Item("可能重複說明") = .Item("可能重複說明") & "可能(銷售單)重複."
                    If Fun_Days.Trim(.Item("可能重複報價單說明")) <> "" Then .Item("可能重複說明") = .Item("可能重複說明") & "可能(報價單)重複."
                    ' The column count is checked before indexing, because this can run before the
                    ' grid has its columns.
                    If Fun_Days.Trim(.Item("可能重複說明")) <> "" AndAlso gvOrder.Columns.Count > dt0Col可能重複說明 Then gvOrder.Columns(dt0Col可能重複說明).Visible = True
                End With
            End If
        Next
        '顏色：紅色=明細缺，深藍=勾選
        For Each gr As DataGridViewRow In gvOrder.Rows
            Dim drv As DataRowView = TryCast(gr.DataBoundItem, DataRowView)
            If drv Is Nothing Then Continue For
            ' Red for missing details wins over the checked color. A checked order with an
            ' unmatched product therefore stays red.
            If Fun_Days.Trim(drv("明細")) = str明細缺 Then
                gr.DefaultCellStyle.ForeColor = Color.Red
            ElseIf Fun_Days.Trim(drv("DL")) = "V" Then
                gr.DefaultCellStyle.ForeColor = Color.Navy
            Else
                gr.DefaultCellStyle.ForeColor = Color.Black
            End If
        Next
    End Sub

    ''' <summary>
    ''' 清除容器(含其內的容器)中指定型別控制項的內容，例：CLSTXT(Panel1, "TextBox")。
    ''' </summary>
    Private Function CLSTXT(ByVal byCtl As Control, ByVal byType As String) As Boolean
        ' The match compares the exact runtime type name, so CLSTXT(x, "TextBox") does not clear a
        ' MaskedTextBox. Child containers are searched recursively. The result is always True.
        For Each c As Control In byCtl.Controls
            If c.GetType.Name = byType Then c.Text = ""
            If c.HasChildren Then CLSTXT(c, byType)
        Next
        Return True
    End Function

    ''' <summary>
    ''' 送單前計算金額：商品小計(mydt3.C04)、服務小計(mydt2.C03)、總計(加運費、其他費用)、尚需支付(扣訂金)。
    ''' </summary>
    Private Sub SamMoney(ByVal le商品 As Boolean, ByVal le服務 As Boolean, ByVal le總計 As Boolean)
        Dim dec商品 As Decimal = 0
        Dim dec服務 As Decimal = 0
        ' Each part can be skipped. A skipped subtotal box keeps its earlier text, and the total
        ' below still uses it.
        If le商品 Then
            For Each dr As DataRow In mydt3.Rows
                dec商品 += Fun_App.DEC_X(dr("C04"))
            Next
            TxtC10.Text = dec商品.ToString
        End If
        If le服務 Then
            For Each dr As DataRow In mydt2.Rows
                dec服務 += Fun_App.DEC_X(dr("C03"))
            Next
            TxtC11.Text = dec服務.ToString
        End If
        If le總計 Then
            ' The total adds products, services, TxtC35 and TxtC36. For example, 300 + 50 + 60 + 0
            ' gives 410. Subtracting a 100 deposit in txtC46 leaves 310 in txtC46P, and Txttax3
            ' gets 410.
            TxtC15.Text = (Fun_App.DEC_X(TxtC10.Text) + Fun_App.DEC_X(TxtC11.Text) + Fun_App.DEC_X(TxtC35.Text) + Fun_App.DEC_X(TxtC36.Text)).ToString
            txtC46P.Text = (Fun_App.DEC_X(TxtC15.Text) - Fun_App.DEC_X(txtC46.Text)).ToString
            Txttax3.Text = TxtC15.Text
        End If
    End Sub

    ''' <summary>
    ''' 已匯入(勾選 DL='V')的訂單與明細從預覽移除，只留下未勾選的資料。
    ''' </summary>
    Private Sub sub_DLDtill()
        clsrow()
        ' The loop runs from the last row backwards, so removing a row never shifts the index of a
        ' row not yet visited.
        For i As Integer = dtO.Rows.Count - 1 To 0 Step -1
            If Fun_Days.Trim(dtO.Rows(i)("DL")) = "V" Then
                Dim str編號 As String = Replace(dtO.Rows(i)("編號") & "", "'", "''")
                ' Products and services of the same order number are removed together, so no
                ' detail rows are left without their order.
                For Each dr As DataRow In dtP.Select("編號='" & str編號 & "'")
                    dr.Delete()
                Next
                For Each dr As DataRow In dtS.Select("編號='" & str編號 & "'")
                    dr.Delete()
                Next
                dtO.Rows(i).Delete()
            End If
        Next
        ' AcceptChanges makes the deletions final and marks the rows that remain as unchanged.
        dtO.AcceptChanges() : dtP.AcceptChanges() : dtS.AcceptChanges()
    End Sub

    ''' <summary>
    ''' 讀取「用符號讀取商品代碼」的起訖符號到 PuC248、PuC249：據點(TBA001WH.C248、C249)有設定起始符號時用據點的，
    ''' 否則用系統參數(TBA001)。(與 frmCustOrderInput 相同)
    ''' </summary>
    Private Sub set_欄位符號(ByVal by倉庫代號 As Object)
        Dim dt As New DataTable
        Dim strSQL As String
        Try
            ' The system-wide symbols are loaded first as the default.
            If Fun_GetData(AdoConn1, "select C248,C249 from TBA001", dt, False) = True Then
                PuC248 = Fun_Days.Trim(dt.Rows(0)("C248"))
                PuC249 = Fun_Days.Trim(dt.Rows(0)("C249"))
            End If
            ' Reset drops both rows and columns, so the warehouse query fills a fresh table.
            dt.Reset()
            strSQL = "select C248,C249 from TBA001WH where A01=@A01"
            If Fun_GetData(AdoConn1, strSQL, dt, False, New Object() {Fun_Days.Trim(by倉庫代號)}) = True Then
                ' The warehouse overrides only when its start symbol C248 is set. Both symbols are
                ' then taken from the warehouse, so an empty warehouse C249 replaces the system
                ' C249.
                If Fun_Days.Trim(dt.Rows(0)("C248")) <> "" Then
                    PuC248 = Fun_Days.Trim(dt.Rows(0)("C248"))
                    PuC249 = Fun_Days.Trim(dt.Rows(0)("C249"))
                End If
            End If
        Catch ex As Exception
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

#Region "蝦皮V2 讀取訂單"
    '待出貨(READY_TO_SHIP)
    Private Function pri_fun_讀取蝦皮全部單子_V2_P2(ByRef refdt As DataTable, ByRef reftb09 As DataTable, ByRef client As ShopeeSdkV2.Client,
                                            ByVal str日期起始 As String, ByVal str日期終止 As String, ByRef referrmsg As String) As Boolean
        ' Same as the PROCESSED variant below except for the status string passed on.
        Return pri_fun_讀取蝦皮單子_V2("READY_TO_SHIP", refdt, reftb09, client, str日期起始, str日期終止, referrmsg)
    End Function

    '待處理(PROCESSED)
    Private Function pri_fun_讀取蝦皮全部單子_V2_PROCESSED_P2(ByRef refdt As DataTable, ByRef reftb09 As DataTable, ByRef client As ShopeeSdkV2.Client,
                                                     ByVal str日期起始 As String, ByVal str日期終止 As String, ByRef referrmsg As String) As Boolean
        Return pri_fun_讀取蝦皮單子_V2("PROCESSED", refdt, reftb09, client, str日期起始, str日期終止, referrmsg)
    End Function

    ''' <summary>
    ''' 讀取區間內(訂單成立時間，每次最多15天、每頁100筆)某一狀態的蝦皮單號，加入 refdt；
    ''' 已轉入EZ的訂單(TBB009L.C89，C86 蝦皮)加入 reftb09。失敗時傳回 False，訊息在 referrmsg。
    ''' </summary>
    Private Function pri_fun_讀取蝦皮單子_V2(ByVal by狀態 As String, ByRef refdt As DataTable, ByRef reftb09 As DataTable, ByRef client As ShopeeSdkV2.Client,
                                        ByVal str日期起始 As String, ByVal str日期終止 As String, ByRef referrmsg As String) As Boolean
        Dim strSql As String = ""
        Dim lst單號 As New List(Of Object)
        Dim int筆數 As Integer = 0
        Try
            ' Both ends are converted to Unix seconds, because GetOrderList takes its time range
            ' in that form.
            Dim lng起 As Long = ToUnixTime(CDate(str日期起始))
            Dim lng迄 As Long = ToUnixTime(CDate(str日期終止))
            Do While lng起 <= lng迄
                ' Each request covers at most 15 days: 15 × 86400 seconds, minus one so windows do
                ' not overlap. A 40-day range is read as days 0–14, 15–29 and 30–39, with the last
                ' window cut at lng迄.
                Dim lng段迄 As Long = Math.Min(lng起 + 15 * 86400 - 1, lng迄)
                ' The cursor restarts empty for every window, because paging continues only within
                ' one time range.
                Dim strCursor As String = ""
                Do
                    TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧‧", strSelectWH)) & SurroundingSub(lng起, "A") & " ~ " & SurroundingSub(lng段迄, "A")
                    Application.DoEvents()
                    Dim rv As ShopeeSdkV2.Models.Order.GetOrderList.GetOrderListResponse = client.GetOrderList("create_time", lng起, lng段迄, 100, strCursor, by狀態)
                    ' Err.Raise moves control to the Catch, which copies Err.Description into
                    ' referrmsg. The API's message is preferred, with the error code used when no
                    ' message comes back.
                    If Trim(rv.error) <> "" Then
                        Err.Description = IIf(Trim(rv.message) <> "", Trim(rv.message), Trim(rv.error))
                        Err.Raise(1)
                    End If
                    For Each o As ShopeeSdkV2.Models.Order.GetOrderList.GetOrderListResponse._Response._Order In rv.response.order_list
                        ' Only orders whose status equals the requested one are kept. int筆數 keeps
                        ' counting across windows and pages, so sno runs 1, 2, 3… over the whole
                        ' range.
                        If o.order_status = by狀態 Then
                            int筆數 += 1
                            Dim dr As DataRow = refdt.NewRow
                            dr("ordersn") = o.order_sn
                            ' Each row records the whole requested range, not the 15-day window it
                            ' came from.
                            dr("datebegin") = str日期起始
                            dr("dateend") = str日期終止
                            dr("sno") = int筆數.ToString
                            refdt.Rows.Add(dr)
                            lst單號.Add(Trim(o.order_sn))
                        End If
                    Next
                    ' Paging ends when the response reports no more pages. Otherwise the next
                    ' request uses the returned cursor.
                    If Not rv.response.more Then Exit Do
                    strCursor = rv.response.next_cursor
                Loop
                ' The next window starts one second after the previous one ended, so no second is
                ' read twice.
                lng起 = lng段迄 + 1
            Loop

            '已轉入EZ的訂單
            If lst單號.Count > 0 Then
                Dim strError As String = ""
                ' SqlPar produces one placeholder per collected order number, and lst單號 supplies
                ' the values in the same order.
                strSql = " select A01,C89 from TBB009L where C89 in(" & SqlPar(lst單號.Count) & ")"
                ' The C86 conditions are wrapped in one parenthesised OR group, joined to the C89
                ' filter by And.
                strSql &= Ft_Like("And(", "C86", "shopee")
                strSql &= Ft_Like("or", "C86", "shopee_")
                strSql &= Ft_Like("or", "C86", "shopee_API") & ") "
                Dim dt As DataTable = AdoConn1.GetDataTable(AdoConn1, strSql, strError, lst單號.ToArray)
                If strError.Trim <> "" Then
                    Err.Description = strError
                    Err.Raise(1)
                End If
                ' Merge appends the matching already-imported orders to what the caller passed in,
                ' instead of replacing it.
                reftb09.Merge(dt)
            End If
            Return True
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 蝦皮訂單(收入明細)的一個商品加入明細 dtP：依 TBA171 的對應、主商品貨號、商品選項貨號找 EzTooL 商品，
    ''' 找不到時商品代碼空白(明細缺)；對應寫入 TBA171(up_平台資訊_V2ESC)。ref明細小計 加上這個商品的金額。
    ''' bylebug 為 True 時，寫入對應失敗會顯示訊息。
    ''' </summary>
    Private Sub mydt2蝦皮API_V2_ESC(ByVal by訂單編號 As String, ByVal client As ShopeeSdkV2.Client,
                                  ByVal byItem As ShopeeSdkV2.Models.Payment.GetEscrowDetail.GetEscrowDetailResponse._Response.OrderIncome.Item,
                                  ByRef ref明細小計 As Double, ByVal long平台帳號 As Long, ByVal bylebug As Boolean)
        Dim strSQL As String = ""
        Dim ErrMsg As String = ""
        Dim strCode As String = ""
        Dim strEZA01 As String = ""
        Dim strEZA02 As String = ""
        Dim strEZC04N As String = ""
        Dim str對應碼 As String = ""
        ' The ids are turned into strings for the TBA171 parameters, and they are stored as text
        ' in dtP.
        Dim tmpitem_id As String = byItem.item_id.ToString
        Dim tmpmodel_id As String = byItem.model_id.ToString

        '已對應過的商品(TBA171)
        strSQL = " select a.A01,a.C01,b.C01 as ItemName,b.C51 from TBA171 a left join TBA011 b on a.C01=b.A01"
        strSQL = strSQL & " where a.C02=@A01 and a.C03=@A02 and a.C13='shopee' and a.C14=@A03"
        Dim dt171 As DataTable = AdoConn1.GetDataTable(AdoConn1, strSQL, ErrMsg, New Object() {tmpitem_id, tmpmodel_id, long平台帳號.ToString})
        If dt171.Rows.Count > 0 Then
            ' A saved mapping counts only if its TBA011 join still finds a product name. A mapping
            ' to a product no longer in TBA011 falls through to the lookups below.
            If Fun_Days.Trim(dt171.Rows(0)("ItemName")) <> "" Then
                strEZA01 = Fun_Days.Trim(dt171.Rows(0)("C01"))
                strEZA02 = Fun_Days.Trim(dt171.Rows(0)("ItemName"))
                strEZC04N = Fun_Days.Trim(dt171.Rows(0)("C51"))
            End If
        End If
        dt171.Dispose()

        '主商品貨號、商品選項貨號、商品名稱
        If strEZA01 = "" AndAlso Fun_Days.Trim(byItem.item_sku) <> "" Then
            strCode = Fun_Days.Trim(byItem.item_sku)
            fun_代碼加工_符號_蝦皮API(myInfileFlag, strCode)
            fun_myGet_Item_蝦皮API("", "", strCode, tmpitem_id, "", "", strEZA01, strEZA02, strEZC04N, "")
        End If
        If strEZA01 = "" AndAlso Fun_Days.Trim(byItem.model_sku) <> "" Then
            strCode = Fun_Days.Trim(byItem.model_sku)
            fun_代碼加工_符號_蝦皮API(myInfileFlag, strCode)
            fun_myGet_Item_蝦皮API("", "", strCode, tmpitem_id, "", "", strEZA01, strEZA02, strEZC04N, "")
        End If
        If strEZA01 = "" Then
            fun_myGet_Item_蝦皮API("", "", "", tmpitem_id, Fun_Days.Trim(byItem.model_name), Fun_Days.Trim(byItem.item_name), strEZA01, strEZA02, strEZC04N, "")
        End If

        '寫入平台商品對應(TBA171、TBA172)
        If up_平台資訊_V2ESC(byItem, "shopee", long平台帳號.ToString, strEZA01, strEZA02, strEZC04N, str對應碼, ErrMsg, long平台帳號) = False Then
            If bylebug Then MsgBox_fw(ErrMsg, MsgBoxStyle.OkOnly, "")
        End If

        '收入明細的金額為小計
        Dim dec數量 As Decimal = byItem.quantity_purchased
        Dim dec金額 As Decimal = Fun_App.DEC_X(byItem.discounted_price)
        If dec金額 = 0 Then dec金額 = Fun_App.DEC_X(byItem.original_price)
        Dim dec單價 As Decimal = dec金額
        If dec數量 <> 0 Then dec單價 = Fun_Days.RoundS(dec金額 / dec數量, Fun_Days.intRound)
        ref明細小計 += dec金額

        Dim dr As DataRow = dtP.NewRow
        dr("DLp") = fw("刪")
        dr("編號") = by訂單編號
        ' The sequence number is the count of rows already in dtP for this order plus one. Items
        ' of one order are numbered 1, 2, 3 in the order they are added.
        dr("序號") = (dtP.Select("編號='" & Replace(by訂單編號, "'", "''") & "'").Length + 1).ToString
        dr("商品代碼") = strEZA01
        dr("商品名稱") = strEZA02
        dr("商品數量") = dec數量
        dr("商品單價") = dec單價
        ' Marked as a combo item only when a product was found and its TBA011.C51 is not empty.
        dr("組合商品") = IIf(strEZA01 <> "" AndAlso strEZC04N <> "", fw("組合品"), "")
        dr("平台名稱") = fw("（規格名稱: ") & IIf(Fun_Days.Trim(byItem.model_name) = "", fw("未設"), Fun_Days.Trim(byItem.model_name)) & fw("）") &
                         "【" & Fun_Days.Trim(byItem.item_sku) & "】【" & Fun_Days.Trim(byItem.model_sku) & "】"
        dr("比對結果") = IIf(strEZA01 <> "", fw("比對成功"), fw("失敗"))
        dr("蝦皮商品代碼") = tmpitem_id
        dr("蝦皮商品名稱") = Fun_Days.Trim(byItem.item_name)
        dr("item_id") = tmpitem_id
        dr("variation_id") = tmpmodel_id
        dr("EZ平台商品對應碼") = str對應碼
        dr("商品金額") = dec金額
        dtP.Rows.Add(dr)
    End Sub
#End Region

End Class
