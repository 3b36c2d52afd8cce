' Prepares the order import form when it loads and keeps the store and warehouse choices in step
' afterwards. The load handler sets the title, icon and font, and maximizes the window. It then
' fills the option combos from fixed code/text pairs and restores earlier choices from values read
' through ini_rw. It shows or hides controls according to myInfileFlag, and loads the store,
' warehouse and employee lists through SQL. For the "shopee_" flag, ComboAPID and ComboAPIDWHID
' are filled in matching row order. The ComboAPID handler relies on that order to pick the
' matching entry in ComboAPIDWHID and copy its value into ComboC63.
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    Private Sub prnSaleItemList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tStr As String
        Dim dt1 As New System.Data.DataTable

        ' The title starts as myFromName. The next line prefixes it with the form name in brackets
        ' only when titletype is true.
        Me.Text = myFromName

        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Me.Text

        Me.Icon = MBastIn.AppFromIcon

        Fun_frmAuto.SetFontSize(Me)

        Me.WindowState = Windows.Forms.FormWindowState.Maximized

        ' Any exception shows Err.Description through MsgBox_fw and ends the load early, so the
        ' controls set after the failing step keep their designer state.
        Try
            Call pri_sub_DisplayFormat()

            Call Create_Table()

            Me.btnAdd.Visible = False

            Call Fun_App9.fun_出貨順序公版(Me.ComboC52, False)

            ' cNo and cText are parallel arrays: the entry at each index pairs a stored code with
            ' its display text. Every ReDim below resizes both arrays and clears them before they
            ' are reused for the next combo.
            Dim cNo(), cText() As String
            tStr = ""

            ReDim cNo(1), cText(1)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("不列入訂單折扣")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("列入訂單折扣")

            Call Fun_Days.ComboListsNotDB(ComboDown, cNo, cText)

            ReDim cNo(2), cText(2)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("不列入訂單折扣")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("列入訂單折扣")
            cNo(2) = "C" : cText(2) = Fun_frmAuto.fw("列入訂單折扣(蝦幣、蝦皮折價券除外)")

            Call Fun_Days.ComboListsNotDB(ComboDownSpp, cNo, cText)

            ReDim cNo(2), cText(2)
            cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("正常匯入")
            cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("匯入顧客作廢資料")
            cNo(2) = "C" : cText(2) = Fun_frmAuto.fw("一律代入某一顧客")

            Call Fun_Days.ComboListsNotDB(ComboCUS, cNo, cText)

            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_ComboDown", tStr, False)

            ' Any saved value other than A or B, including a blank one, falls back to B.
            Select Case tStr.Trim
                Case "A", "B"
                    Me.ComboDown.SelectedValue = tStr.Trim
                Case Else
                    Me.ComboDown.SelectedValue = "B"
            End Select

            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboDown", tStr, False)

            '匯入代入 API 不包含折價券(平台規則)
            Select Case tStr.Trim
                ' ComboDownSpp offers only B, A and C, so a saved "D" is mapped to "C". For
                ' example, saved "D" selects C, saved "A" selects A, and saved "X" selects B.
                Case "A", "C", "D"
                    If tStr.Trim = "D" Then
                        Me.ComboDownSpp.SelectedValue = "C"
                    Else
                        Me.ComboDownSpp.SelectedValue = tStr.Trim
                    End If
                Case Else
                    Me.ComboDownSpp.SelectedValue = "B"
            End Select

            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_ComboCUS", tStr, False)

            ' ComboCUS accepts A, B or C. Anything else selects B.
            Select Case tStr.Trim
                Case "A", "B", "C"
                    Me.ComboCUS.SelectedValue = tStr.Trim
                Case Else
                    Me.ComboCUS.SelectedValue = "B"
            End Select

            ' Calls the commit handler directly, so whatever it derives from ComboCUS follows the
            ' restored value, just as if the user had picked it.
            Call ComboCUS_SelectionChangeCommitted(Me.ComboCUS, System.EventArgs.Empty)

            ' Both discount label and combo pairs are hidden first. Only "ruten" shows ComboDown
            ' and only "shopee_" shows ComboDownSpp; every other flag shows neither.
            Me.LabDown.Visible = False
            Me.ComboDown.Visible = False
            Me.LabDownspp.Visible = False
            Me.ComboDownSpp.Visible = False

            Select Case Me.myInfileFlag

                Case "ruten"
                    Me.LabDown.Visible = True
                    Me.ComboDown.Visible = True

                Case "shopee_"
                    Me.LabDownspp.Visible = True
                    Me.ComboDownSpp.Visible = True

            End Select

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

            ' The listed flags get the single fixed option C, so ComboC122 cannot change for them.
            ' Every other flag gets B and A, with the default taken from PuC122.
            Select Case myInfileFlag
                Case "ruten", "momoshop", "momoC1105", "PCStation", "小樹購", "WACA",
                    "market", "7ELEVENeasy", "pinkoi", "pinkoiFR", "myacg", "meetshop", "WIXNew", "SHOP2000",
                    "Showmore", "Friday宅配", "iplusonego", "Mo店宅配", "91App",
                    "superlihi", "Line購物", "shopee_24h(非寄倉)", "LiteShop", "jambo",
                    "shopee_", "JooShop", "iOpenMall", "momoshopSB", "i開店", "1Shop",
                    "momo購物超取", "天天樂活", "Mo店超商", "Mo店宅配(非整合)"

                    ReDim cNo(0), cText(0)
                    cNo(0) = "C" : cText(0) = Fun_frmAuto.fw("匯入單號相同【視為同訂單】")

                    Call Fun_Days.ComboListsNotDB(ComboC122, cNo, cText)

                    Me.ComboC122.SelectedValue = "C"
                    Me.ComboC122.BackColor = Fun_Days.UnLockColor

                Case Else
                    ReDim cNo(1), cText(1)
                    cNo(0) = "B" : cText(0) = Fun_frmAuto.fw("訂購日期不同時【合併成一訂單】")
                    cNo(1) = "A" : cText(1) = Fun_frmAuto.fw("訂購日期不同時【視為不同訂單】")

                    Call Fun_Days.ComboListsNotDB(ComboC122, cNo, cText)

                    Me.ComboC122.SelectedValue = Fun_Days.PuC122
                    Me.ComboC122.BackColor = Fun_Days.UnLockColor
            End Select

            Call Fun_Days.ComboLists(Me.ComboA02, "Select A01 as cNo,A01+C01 as cText from TBA004", "", Nothing, Nothing)
            Call Fun_Days.ComboLists(Me.ComboC63, fun_ComboTSQL.fun_ComboWarehouseTSQL, "", Nothing, Nothing)

            Dim shopid As Integer

            ' These defaults come from the shared globals. The warehouse may be overridden just
            ' below.
            Me.ComboA02.SelectedValue = Fun_Days.PubstrSalon
            Me.ComboC63.SelectedValue = Fun_Days.PuWarehouse

            Me.ComboC63.BackColor = Fun_Days.UnLockColor

            ' FindString returns the index of the first item whose text starts with strSelectWH,
            ' or -1 when none does. Only a match replaces the default warehouse.
            shopid = Me.ComboC63.FindString(Me.strSelectWH)
            If shopid >= 0 Then
                Me.ComboC63.SelectedIndex = shopid
            End If

            ' When PuC109 is "B" the warehouse selector is hidden. Otherwise it stays visible, and
            ' PuWarehouseNoLock decides whether it can be changed.
            If Fun_Days.PuC109 = "B" Then
                Me.ComboC63.Visible = False
                Me.LabC63.Visible = False
            End If

            If Fun_Days.PuC109 <> "B" Then
                Me.ComboC63.Enabled = Fun_Days.PuWarehouseNoLock '店東可選倉庫
            End If


            Dim tSql As String
            If myInfileFlag = "shopee_" Then
                tSql = ""

                ' Both Shopee queries read the same TBA142 rows with the same filter and the same
                ' ORDER BY A02, and pass the same third argument. Row n of ComboAPID therefore
                ' describes the same record as row n of ComboAPIDWHID.
                tSql = "Select A02 as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02"
                Call Fun_Days.ComboLists(Me.ComboAPID, tSql, "請選擇", Nothing, Nothing)
                tSql = "Select C01 as cNo,rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02"
                Call Fun_Days.ComboLists(Me.ComboAPIDWHID, tSql, "請選擇", Nothing, Nothing)
                Me.ComboC63.SelectedValue = Fun_Days.PuWarehouse
                Me.ComboAPIDWHID.SelectedValue = Fun_Days.PuWarehouse
                ' The store is chosen by position: the default warehouse selects a row in
                ' ComboAPIDWHID, and ComboAPID takes that same index.
                Me.ComboAPID.SelectedIndex = Me.ComboAPIDWHID.SelectedIndex
            Else
                Me.LabAPID.Visible = False
                Me.ComboAPID.Visible = False

            End If


            ' Both employee lists are built from the same query, which takes ComboC63. They must
            ' therefore be filled after the warehouse selection above is final.
            Call Fun_Days.ComboLists(Me.ComboC05, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing)
            Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "", Nothing, Nothing) '訂單員

            ' Only a list with more than one entry is reloaded with the "TextClear" argument. A
            ' single-entry or empty list is left as first loaded.
            If Me.ComboEmp.Items.Count > 0 AndAlso Me.ComboEmp.Items.Count <> 1 Then
                Call Fun_Days.ComboLists(Me.ComboEmp, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, Me.ComboC63, True, "", 0), "TextClear", Nothing, Nothing)
            End If

            Call Fun_App.setComboC05Value(Me.ComboEmp, True)
            ' Appends the chosen warehouse text in parentheses on a new line of lKList.
            Me.lKList.Text += Fun_Days.strNewLine & "(" & Me.ComboC63.Text & ")"

            Me.ComboEmp.BackColor = Fun_Days.UnLockColor

            ReDim cNo(9), cText(9)
            For i As Integer = 0 To UBound(cNo)
                cNo(i) = CStr(i + 1) : cText(i) = CStr(i + 1)
            Next

            Me.lKC705C1.Text = Fun_frmAuto.fw("整批") & Fun_Days.strNewLine & Fun_frmAuto.fw("編輯")

            ' Selected and unselected rows in both grids share a white background and
            ' GridUnSelectColor text, so selecting a row does not change its look.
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

            Me.lKC705C1.Visible = False
            Me.LinkLabel4.Visible = False
            Me.LinkLabel1.Visible = False

        Catch ex As Exception
            Call Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    ''' <summary>
    ''' SHOPEE 選取商店時連帶連動出貨倉庫
    ''' </summary>
    Private Sub ComboAPID_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboAPID.SelectionChangeCommitted
        Try
            ' Depends on the matching row order set up at load: the same index in ComboAPIDWHID
            ' gives the warehouse for the chosen store.
            Me.ComboAPIDWHID.SelectedIndex = Me.ComboAPID.SelectedIndex
            ' A blank warehouse value leaves ComboC63 as it was. Any exception here is swallowed
            ' without a message.
            If Fun_Days.Trim(Me.ComboAPIDWHID.SelectedValue) <> "" Then
                Me.ComboC63.SelectedValue = Me.ComboAPIDWHID.SelectedValue
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
