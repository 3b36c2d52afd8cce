' Creates EzTooL product records in one batch for the Shopee listings ticked in the form's grid.
' sub2 copies the ticked rows of mydt into detached tables and asks whether rows without a product
' category may take the first category from TBA013. A pre-check then lists EzTooL codes picked for
' more than one row, or already mapped in TBA171 to another Shopee item or model of the same shop.
' Once the user confirms and a Shopee client is obtained, each row runs in its own transaction on
' AdoConn1: it reuses or inserts a TBA011 product, links it through TBA171.C01, and is committed
' or rolled back on its own. Failed rows are collected into a text list that is shown at the end,
' and then the grid is reloaded.
Imports ShopeeSdkV2
Imports ShopeeSdkV2.Models.Product.UpdateModel
Imports ShopeeSdkV2.Models.Product.UpdateItem

Partial Public Class frmItemAddshopee2_V2
    Inherits Form

    ''' <summary>
    ''' Runs the whole batch for the ticked rows. Failures before the per-row loop abort everything
    ''' and are shown through ShowMsg. Failures inside the loop only skip that row and are listed
    ''' afterwards.
    ''' </summary>
    Private Sub sub2()
        Dim xStr As String = ""
        Dim xSql As String = ""
        Dim xSql2 As String = ""
        Dim Xmp_A01 As String  '蝦皮編號
        Dim Xmp_EZA01 As String  'EZ編號
        Dim Xmp_EZC04 As String  'EX分類
        Dim Xmp_EZC01 As String  'EX品名
        Dim XnewItem As String  '新增EZ貨號
        Dim i As Integer
        Dim dt As New DataTable
        Dim y As String
        Dim dty23 As DataTable
        Dim Tmp_C14 As Long
        Dim Tmp_C15 As Long
        Dim Tmp_C08 As String
        Dim Tmp_C09 As String
        Dim Tmp_C17 As String

        Dim dty2 As New DataTable
        Dim dty3 As New DataTable
        Dim Tmp_DefaultClass As String = ""

        ' ToTable makes detached copies, so later edits to dt, such as clearing EZA01, never reach
        ' the grid. The ticked rows come from a view of their own: setting or clearing
        ' mydt.DefaultView.RowFilter (the view the grid shows) made Mono rebuild the grid's rows,
        ' write the tick box it then edited into the current row as 0 (a No dropped that row) and
        ' keep a cell of a removed row as current (the next read showed an empty grid).
        Dim dvCK As New DataView(mydt, "CK=1", "", DataViewRowState.CurrentRows)
        ' dt drives the pre-check and the insert loop. dty23 is a second copy, used only to split
        ' the rows by whether a category was chosen.
        dt = dvCK.ToTable
        dty23 = dvCK.ToTable

        ' With RowFilter set, DefaultView.ToTable copies only the matching rows. Setting the
        ' filter again below re-filters the same view for the second split.
        dty23.DefaultView.RowFilter = "CK=1 AND EZC04=''" '空白先建立
        dty2 = dty23.DefaultView.ToTable '空白

        dty23.DefaultView.RowFilter = "CK=1 AND EZC04<>''" '已建立
        dty3 = dty23.DefaultView.ToTable '已建立

        If dt.Rows.Count = 0 Then
            Fun_Days.MsgBox_fw(fw("沒有選取任何資料。"), MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' The first ticked row's C14 is taken as the shop for the whole batch. It is used in the
        ' TBA171 duplicate query and in the headings of both result lists.
        my商店號碼 = Trim(dt.Rows(0).Item("C14"))

        ' Concatenating "" turns a Nothing or DBNull result into an empty string. The lowest A01
        ' in TBA013 then becomes the fallback category for rows whose EZC04 is blank.
        Tmp_DefaultClass = Trim(AdoConn1.GetData(AdoConn1, "select top 1 A01 from TBA013 order by A01", False) & "")
        ' Both branches ask the same question whenever some rows lack a category. Answering No
        ' jumps to TAG_END2, which ends the sub before the progress panel is shown and before
        ' anything is written.
        If dty3.Rows.Count > 0 Then
            '分為2部份，有值與為空白的
            '第1部份有選商品分類
            '第2部份沒選商品分類
            If dty2.Rows.Count > 0 Then
                xStr = String.Format("共有 {0}筆沒輸入商品分類", dty2.Rows.Count) + vbCrLf2 + "是否由系統幫你預帶，第一筆商品分類?"
                If CStr(Fun_Days.MsgBox_fw(xStr, MsgBoxStyle.YesNo, "")) = vbNo Then
                    GoTo TAG_END2
                End If
                If Tmp_DefaultClass.Trim = "" Then
                    Call Fun_Days.MsgBox_fw(fw("請先建立一筆，EZ系統商品分類"), MsgBoxStyle.OkOnly, "")
                    Exit Sub
                End If
            End If
        ElseIf dty2.Rows.Count > 0 Then
            '第2部份沒選商品分類
            xStr = String.Format("共有 {0}筆沒輸入商品分類", dty2.Rows.Count) + vbCrLf2 + "是否由系統幫你預帶，第一筆商品分類?"
            If CStr(Fun_Days.MsgBox_fw(xStr, MsgBoxStyle.YesNo, "")) = vbNo Then
                GoTo TAG_END2
            End If
            If Tmp_DefaultClass.Trim = "" Then
                Call Fun_Days.MsgBox_fw(fw("請先建立一筆，EZ系統商品分類"), MsgBoxStyle.OkOnly, "")
                Exit Sub
            End If
        End If

        ' The panel's labels show the total as the count of selected rows and the progress as "0".
        ' They are refreshed at once so the form repaints before the long loop starts.
        ProgressBar1.Maximum = dt.Rows.Count + 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        Label14.Text = dt.Rows.Count
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()
        Panel2.Visible = True
        Panel2.Refresh()

        Dim Tmp_Sb As New Text.StringBuilder
        Dim Tmp_list As New Text.StringBuilder
        Try
            ' In mode "A" the codes are generated by the system, so any typed EZA01 is cleared in
            ' the copy. As a result, the duplicate grouping and the TBA171 pre-check find nothing
            ' to compare in this mode.
            If ComboType.SelectedValue = "A" Then
                For j As Integer = 0 To dt.Rows.Count - 1
                    If Trim(dt.Rows(j).Item("EZA01")) <> "" Then
                        dt.Rows(j).Item("EZA01") = ""
                    End If
                Next
            End If

            ' Groups the non-blank EZA01 values and keeps only the codes used more than once. For
            ' example, three rows all set to "ABC" give one group whose key is "ABC".
            Dim dum1 = dt.AsEnumerable().Where(Function(x) Trim(x.Item("EZA01") & "") <> "").GroupBy(Function(x) x.Item("EZA01")).Where(Function(x) x.Count > 1)

            If dum1.Count > 0 Then
                '顯示列表
                For Each g In dum1
                    ' For each repeated code, every row carrying it is listed. With the "ABC"
                    ' example, all three rows become lines in Tmp_Sb, so the user can see which
                    ' Shopee products would share one EzTooL code.
                    Dim dty = From x In dt.AsEnumerable() Where g.Key = If(IsDBNull(x.Item("EZA01")) = True, "", x.Item("EZA01")) And x.Item("C14") = x.Item("C14")
                    For Each row As DataRow In dty
                        xStr = "EzTooL商品代號:" & Trim(row("EZA01") & "")
                        xStr = xStr & " 蝦皮商品:" & Trim(row("C07").ToString & "")
                        xStr = xStr & " 規格:" & Trim(row("C10").ToString & "")
                        xStr = xStr & " 主商品貨號:" & Trim(row("C08").ToString & "")
                        xStr = xStr & " 商品選項貨號:" & Trim(row("C09").ToString & "")
                        Tmp_Sb.AppendLine(xStr)
                    Next
                Next
            End If

            ' TMPmp_C14 is overwritten on each pass, so after the loop it holds the last row's
            ' C14. That value is the one passed when the Shopee client is requested.
            Dim TMPmp_C14 As Long = 0
            Dim XnewItemShopee As String = ""
            '預檢
            For i = 0 To dt.Rows.Count - 1
                ' Trim on DBNull would fail here, so these columns are expected to hold values in
                ' every ticked row. A failure jumps to the outer Catch and aborts the batch.
                Xmp_A01 = Trim(dt.Rows(i).Item("A01"))
                Xmp_EZA01 = Trim(dt.Rows(i).Item("EZA01"))
                TMPmp_C14 = Trim(dt.Rows(i).Item("C14"))
                Xmp_EZC04 = Trim(dt.Rows(i).Item("EZC04"))
                Xmp_EZC01 = Trim(dt.Rows(i).Item("EZC01"))

                If Xmp_EZA01.Trim <> "" Then
                    '檢查商品號 
                    xSql = " select A01 from TBA171 "
                    xSql = xSql + " where C01='" + Xmp_EZA01.Replace("'", "''") + "'"
                    xSql = xSql & " and C13='shopee'"
                    xSql = xSql & " and C14='" + my商店號碼.Replace("'", "''") + "'"
                    xSql = xSql & " and (C02<>'" & CStr(dt.Rows(i).Item("C02") & "").Replace("'", "''") & "' or C03<>'" & CStr(dt.Rows(i).Item("C03") & "").Replace("'", "''") & "')"
                    ' Each hit adds the row being checked to Tmp_Sb, the same list the duplicate
                    ' grouping fills. The two kinds of conflict are therefore shown and confirmed
                    ' together.
                    If AdoConn1.GetDataTable(AdoConn1, xSql, XnewItemShopee).Rows.Count >= 1 Then
                        xStr = "EzTooL商品代號:" & Xmp_EZA01.Trim()
                        xStr = xStr & " 蝦皮商品:" & Trim(dt.Rows(i).Item("C07"))
                        xStr = xStr & " 規格:" & Trim(dt.Rows(i).Item("C10"))
                        xStr = xStr & " 主商品貨號:" & Trim(dt.Rows(i).Item("C08"))
                        xStr = xStr & " 商品選項貨號:" & Trim(dt.Rows(i).Item("C09"))
                        Tmp_Sb.AppendLine(xStr)
                    End If
                End If

                '商品分類
                If Xmp_EZC04.Trim = "" And Tmp_DefaultClass = "" Then
                    Err.Description = "商品分類必須選擇。" & vbCrLf2 & Xmp_EZC01
                    Err.Raise(1)
                End If
            Next

            ' A failure while displaying the conflict list is ignored. The confirmation question
            ' that follows still runs.
            Try
                '蝦皮有重複比對到EzTooL商品代號
                If Tmp_Sb.Length > 0 Then
                    fun_sbTxtopen(fw("以下為 【蝦皮商店碼】:" + my商店號碼.Trim + " 蝦皮商品重覆比對到EzTooL商品代碼，如果確認新增將導至2個以上的蝦皮商品，比對到同一個EzTooL商品"), Tmp_Sb)
                End If
            Catch ex As Exception
            End Try

            ' Exit Sub here is inside the outer Try, so the Finally block still restores PuC15.
            ' The panel is hidden first because the usual hiding at the end of the sub is skipped.
            If Tmp_Sb.Length > 0 Then
                If CStr(Fun_Days.MsgBox_fw("按【確定】，可能會造成2個以上的蝦皮商品，比對到同一個EzTooL商品" + vbCrLf2 + "是否確認新增商品至EzTooL內?", MsgBoxStyle.YesNo, PuMsgHand)) = vbNo Then
                    Panel2.Visible = False
                    Panel2.Refresh()
                    Exit Sub
                End If
            End If

            ' fun_蝦皮AsscessToken fills clien. When it returns False, the text it left in
            ' XnewItemShopee becomes the error that aborts the batch.
            Dim clien As Client = Nothing
            If Not fun_蝦皮AsscessToken(clien, pub_E蝦皮_EZID_V2, TMPmp_C14, pub_E蝦皮_EZkey_V2, XnewItemShopee) Then
                Err.Description = XnewItemShopee
                Err.Raise(1)
            End If

            Tmp_list.Clear()

            Try
                '新增商品
                For i = 0 To dt.Rows.Count - 1
                    BP2P(1)
                    Try
                        'TRANSCATION 開始 1 ，建立EZ商品
                        AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction()
                        Xmp_A01 = Trim(dt.Rows(i).Item("A01"))
                        XnewItem = Trim(dt.Rows(i).Item("EZA01"))
                        Xmp_EZC04 = Trim(dt.Rows(i).Item("EZC04"))
                        Xmp_EZC01 = Trim(dt.Rows(i).Item("EZC01"))
                        Tmp_C08 = Trim(dt.Rows(i).Item("C08")).ToUpper
                        Tmp_C09 = Trim(dt.Rows(i).Item("C09")).ToUpper
                        ' The Shopee price in EZC09 is rounded to intRound places. It is later
                        ' validated as a number of up to 12 digits and stored in TBA011.C09.
                        Tmp_C17 = RoundS(Trim(dt.Rows(i).Item("EZC09")), intRound)
                        If Xmp_EZC04.Trim = "" Then
                            Xmp_EZC04 = Tmp_DefaultClass
                        End If
                        ' C02 and C03 are converted implicitly to Long. An empty or non-numeric
                        ' value throws, which rolls back only this row. A C03 above zero selects
                        ' the model path further down.
                        Tmp_C14 = Trim(dt.Rows(i).Item("C02"))
                        Tmp_C15 = Trim(dt.Rows(i).Item("C03"))

                        y = ""
                        ' In mode "A" only the name is checked, with a maximum length of 200.
                        ' XnewItem is then cleared, so the TBA011 lookup is skipped, y stays
                        ' empty, and fun_newItem_strCodeGet_auto is called with XnewItem and the
                        ' row's EZA01.
                        If ComboType.SelectedValue & "" = "A" Then
                            '自動新增
                            xStr = ChackFun.ChackData(Xmp_EZC01, "商品名稱", 200, True)
                            If xStr.Trim <> "" Then
                                Err.Description = xStr
                                Err.Raise(1)
                            End If
                            XnewItem = ""
                            XnewItem = XnewItem.ToUpper
                            If XnewItem.Trim <> "" Then
                                xSql = " select A01 from TBA011 "
                                xSql = xSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(XnewItem, False))
                                y = Fun_Days.AdoConn1.GetData(Fun_Days.AdoConn1, xSql, False)
                            End If
                            If y.Trim = "" Then
                                If Fun_Days.fun_newItem_strCodeGet_auto("系統商品代碼", XnewItem, xStr, Trim(dt.Rows(i).Item("EZA01"))) = False Then
                                    Err.Description = xStr
                                    Err.Raise(1)
                                End If
                            End If
                        Else
                            '自行輸入
                            xStr = ChackFun.ChackData(XnewItem, "EZTool商品代碼", PuC730, True)
                            If xStr.Trim <> "" Then
                                Err.Description = xStr
                                Err.Raise(1)
                            End If

                            xStr = Fun_Days.ChackDatafineName(XnewItem, "EZTool商品代碼", 1)
                            If xStr.Trim <> "" Then
                                Err.Description = xStr
                                Err.Raise(1)
                            End If

                            xStr = ChackFun.ChackData(Xmp_EZC01, "EZTool商品名稱", 200, True)
                            If xStr.Trim <> "" Then
                                Err.Description = xStr
                                Err.Raise(1)
                            End If

                            '字串長度不可小於3
                            If XnewItem.Trim.Length < 3 Then
                                Err.Description = "自行輸入「" + XnewItem + "」不可編碼小於三碼。"
                                Err.Raise(1)
                            End If

                            ' Codes are stored in upper case. The TBA011 lookup and the later
                            ' insert therefore both use the upper-cased code.
                            XnewItem = XnewItem.ToUpper
                            If XnewItem.Trim <> "" Then
                                xSql = " select A01 from TBA011 "
                                xSql = xSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(XnewItem, False))
                                y = Fun_Days.AdoConn1.GetData(Fun_Days.AdoConn1, xSql, False)
                            End If
                        End If

                        ' A blank code after the checks writes nothing for this row. The row still
                        ' reaches TAG_SKIP, where its empty transaction is committed.
                        If XnewItem.Trim <> "" Then
                            ' When the code already exists in TBA011, only the TBA171 mapping row
                            ' is pointed at it. No product is inserted.
                            If y.Trim <> "" Then
                                '商品已經存在 v01版修改
                                '照舊
                                xSql = String.Format(" update TBA171 set C01={0}", Fun_Days.SqlInsert(XnewItem, False))
                                xSql = xSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(Fun_Days.Trim(dt.Rows(i).Item("A01")), False))
                                AdoConn1.objCmd.CommandText = xSql
                                AdoConn1.objCmd.ExecuteNonQuery()
                            Else
                                '商品不存在
                                '建立EZ商品資料
                                xStr = ChackFun.ChackNumeric(Tmp_C17, "售價", 12, False)
                                If xStr.Trim <> "" Then
                                    Err.Description = xStr
                                    Err.Raise(1)
                                End If

                                XnewItem = XnewItem.ToUpper
                                ' The column list and the value list below are positional. Both
                                ' hold 56 entries in the same order, so any column added or
                                ' removed must be matched by a value at the same position.
                                xSql2 = "A01,C01,C03,C04,C05"
                                xSql2 = xSql2 & ",C06,C07,C09,C10"
                                xSql2 = xSql2 & ",C17"
                                xSql2 = xSql2 & ",C22,C23"
                                xSql2 = xSql2 & ",C24,C25,C27,C28,C29,C30,C31,C32,C33"
                                xSql2 = xSql2 & ",C34,C35,C36,C37,C38,C39,C40,C41,C42"
                                xSql2 = xSql2 & ",C43,C44,C45,C46,C47,C48,C49,C50,C51,C52,C53,C54,C55,C56,C57"
                                xSql2 = xSql2 & ",C58,C59,C60,C61,C62,C63,C64,C65,C66,C67,C68"
                                xSql = " insert into TBA011 (" + xSql2 + ") values ("
                                xSql = xSql & Fun_Days.SqlInsert(XnewItem, False) & ","  'A01
                                xSql = xSql & Fun_Days.SqlInsert(Xmp_EZC01, False) & ","  'C01
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C03
                                xSql = xSql & Fun_Days.SqlInsert(Xmp_EZC04, False) & ","  'C04
                                xSql = xSql & Fun_Days.SqlInsert("0", True) & ","  'C05 成本均價
                                xSql = xSql & Fun_Days.SqlInsert("0", True) & ","  'C06
                                If PuC101 = "A" Then
                                    xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C07
                                Else
                                    xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C07
                                End If
                                xSql = xSql & Fun_Days.SqlInsert(Fun_Days.FormatRound(Tmp_C17, False), True) & ","  'C09
                                xSql = xSql & Fun_Days.SqlInsert("", True) & ","  'C10
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C17
                                xSql = xSql & Fun_Days.SqlInsert(Fun_Days.Cdays, False) & ","  'C22
                                xSql = xSql & Fun_Days.SqlInsert(Fun_Days.Cdays, False) & ","  'C23
                                xSql = xSql & Fun_Days.SqlInsert(Fun_Days.strUserName, False) & ","  'C24
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C25
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C27
                                xSql = xSql & Fun_Days.SqlInsert("Y", False) & ","  'C28
                                xSql = xSql & Fun_Days.SqlInsert("Y", False) & ","  'C29
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C30
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C31
                                xSql = xSql & Fun_Days.SqlInsert("0", True) & ","  'C32
                                xSql = xSql & Fun_Days.SqlInsert("0", True) & ","  'C33
                                xSql = xSql & Fun_Days.SqlInsert("0", True) & ","  'C34
                                ' C35 receives a fixed date string as its starting value.
                                xSql = xSql & Fun_Days.SqlInsert("2000/01/01", False) & ","  'C35
                                xSql = xSql & Fun_Days.SqlInsert("0", True) & ","  'C36
                                xSql = xSql & Fun_Days.SqlInsert("0", True) & ","  'C37
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C38
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C39
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C40
                                xSql = xSql & Fun_Days.SqlInsert(Fun_Days.ctime3, False) & ","  'C41
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C42
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C43
                                xSql = xSql & Fun_Days.SqlInsert("", False) & ","  'C44
                                ' The untagged values from here on fill C45 through C68 in order.
                                ' The last one closes the values list.
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("0", True))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("0", True))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("0", True))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("Y", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("0", True))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("0", True))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("N", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("N", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("N", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("N", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("N", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("N", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert(dayHms, False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert(dayHms, False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert(PubLoginID, False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert(PubLoginID, False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("", False))
                                xSql = xSql & String.Format("{0},", Fun_Days.SqlInsert("", False))
                                xSql = xSql & String.Format("{0})", Fun_Days.SqlInsert("", False))
                                AdoConn1.objCmd.CommandText = xSql
                                AdoConn1.objCmd.ExecuteNonQuery()

                                ' Links the Shopee mapping row to the product just inserted. This
                                ' runs inside the same transaction, so a rollback removes both.
                                xSql = String.Format(" update TBA171 set C01={0}", Fun_Days.SqlInsert(XnewItem, False))
                                xSql = xSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(Fun_Days.Trim(dt.Rows(i).Item("A01")), False))
                                AdoConn1.objCmd.CommandText = xSql
                                AdoConn1.objCmd.ExecuteNonQuery()
                                ' The cost-average routine is given the same connection, so its
                                ' work belongs to this row's transaction.
                                subTBBCostAvg(AdoConn1, XnewItem, "0")

                                '-------------------------------------------------------------------------------------------------------------
                                'TRANSCATION 開始 2，進行EDIT
                                'C08主商品貨號 ，必須是蝦皮是"空白"，或貨號EZ編號相同
                                'C09商品選項貨號 ，必須是蝦皮是"空白"，或貨號EZ編號相同
                                'TRANSCATION 結束 1 結束EDIT
                                Dim tmpList As List(Of UpdateModelRequest._Model) = New List(Of UpdateModelRequest._Model)()
                                ' A C03 model id above zero puts the code on the Shopee model.
                                ' Otherwise it goes on the item itself. Either way the code is
                                ' sent together with the C02 item id.
                                If Tmp_C15 > 0 Then
                                    Try
                                        Dim MO1 As UpdateModelRequest._Model = New UpdateModelRequest._Model(Tmp_C15, XnewItem, Nothing)
                                        tmpList.Add(MO1)
                                        If False Then
                                            Dim res2 As New UpdateModelResponse
                                            res2 = clien.UpdateModel(Tmp_C14, tmpList)
                                            If Trim(res2.error) <> "" Then
                                                Err.Description = res2.message
                                                Err.Raise(1)
                                            End If
                                        End If
                                    Catch ex As Exception
                                        '蝦皮錯誤，同步失敗，直接變更失敗!!
                                        xStr = "蝦皮商品:" & Trim(dt.Rows(i).Item("C07"))
                                        xStr = xStr & " 規格:" & Trim(dt.Rows(i).Item("C10"))
                                        xStr = xStr & " 商品選項貨號:" & Trim(dt.Rows(i).Item("C09"))
                                        Dim Ttmp As String = Err.Description
                                        ' pri_chack_error chooses how the message reads. When it
                                        ' returns False, only its text is appended. Otherwise a
                                        ' failure prefix for the model code is added in front.
                                        If pri_chack_error(Ttmp, Tmp_C15, Ttmp) = False Then
                                            xStr = xStr & Ttmp
                                        Else
                                            xStr = xStr & "，蝦皮官網(商品選項貨號)變更失敗!!" & Ttmp
                                        End If
                                        Tmp_list.AppendLine(xStr)

                                        xSql = " Delete from TBA171"
                                        xSql = xSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(Fun_Days.Trim(dt.Rows(i).Item("A01")), False))
                                        AdoConn1.objCmd.CommandText = xSql
                                        AdoConn1.objCmd.ExecuteNonQuery()

                                        xSql = " Delete from TBA011"
                                        xSql = xSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(XnewItem, False))
                                        AdoConn1.objCmd.CommandText = xSql
                                        AdoConn1.objCmd.ExecuteNonQuery()
                                        ' Jumping to TAG_SKIP commits the deletes. The row
                                        ' therefore ends without a mapping or a new product, and
                                        ' the loop continues.
                                        GoTo TAG_SKIP
                                    End Try
                                Else
                                    Try
                                        If False Then
                                            Dim res1 As New UpdateItemResponse()
                                            clien.UpdateItem(Tmp_C14, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, XnewItem, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                                            If Trim(res1.error) <> "" Then
                                                Err.Description = res1.message
                                                Err.Raise(1)
                                            End If
                                        End If
                                    Catch ex As Exception
                                        xStr = "蝦皮商品:" & Trim(dt.Rows(i).Item("C07"))
                                        xStr = xStr & " 規格:" & Trim(dt.Rows(i).Item("C10"))
                                        xStr = xStr & " 主商品貨號:" & Trim(dt.Rows(i).Item("C08"))
                                        Dim Ttmp As String = Err.Description
                                        If pri_chack_error(Ttmp, Tmp_C15, Ttmp) = False Then
                                            xStr = xStr & Ttmp
                                        Else
                                            '蝦皮錯誤，同步失敗，直接變更失敗!!
                                            xStr = xStr & "，蝦皮官網(主商品貨號)變更失敗!!" & Err.Description
                                        End If
                                        Tmp_list.AppendLine(xStr)

                                        'TRANSCATION 開始 3，失敗就全部刪除
                                        xSql = " Delete from TBA171"
                                        xSql = xSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(Fun_Days.Trim(dt.Rows(i).Item("A01")), False))
                                        AdoConn1.objCmd.CommandText = xSql
                                        AdoConn1.objCmd.ExecuteNonQuery()

                                        xSql = " Delete from TBA011"
                                        xSql = xSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(XnewItem, False))
                                        AdoConn1.objCmd.CommandText = xSql
                                        AdoConn1.objCmd.ExecuteNonQuery()
                                        GoTo TAG_SKIP
                                    End Try
                                End If
                                'TRANSCATION 結束 2，結束EDIT
                                'TRANSCATION 結束 1，建立EZ商品
                            End If
                        End If
' Reached both after normal processing and after the cleanup of a failed Shopee step. In both
' cases the row's work is committed.
TAG_SKIP:
                        AdoConn1.objCmd.Transaction.Commit()
                    Catch ex As Exception
                        AdoConn1.objCmd.Transaction.Rollback()
                        Dim Tmp_xStrErr As String = Trim(Err.Description)
                        If Tmp_xStrErr <> "" Then
                            Tmp_xStrErr = Tmp_xStrErr.Replace(vbCrLf, "")
                        End If
                        xStr = "建立EZ商品失敗!!原因:" + Tmp_xStrErr + "【蝦皮商品】" & Trim(Trim(dt.Rows(i).Item("C07")))
                        Tmp_list.AppendLine(xStr)
                    End Try
                Next

                ' Runs once after all rows. It passes the mode chosen in ComboType to ini_rw under
                ' this form's name.
                ini_rw("EZTooL_RpWork", "frmItemAddshopee2_V2", ComboType.SelectedValue, True)

            Catch ex As Exception
                ' Raising again with the current Err.Description hands the failure to the outer
                ' Catch, where ShowMsg reports it.
                Err.Description = Err.Description
                Err.Raise(1)
            End Try

            Try
                ' Lists every row that was rolled back or cleaned up. A failure to display the
                ' list is ignored.
                If Tmp_list.Length > 0 Then
                    fun_sbTxtopen(fw("以下為 【蝦皮商店碼】:" + my商店號碼.Trim + " 建立失敗的商品!!  "), Tmp_list)
                End If
            Catch ex As Exception
            End Try

            myleedit = True

            ' The grid is reloaded from mode 0. A reload error is ignored so the closing message
            ' still appears.
            Try
                ShowGrid(0)
            Catch ex As Exception

            End Try
            ' This message appears whenever the loop finishes, including when some rows were
            ' listed as failures above.
            Call Fun_Days.MsgBox_fw("勾選資料!!已建立成功!!", MsgBoxStyle.OkOnly, "")
            CheckBox2.Checked = False
        Catch ex As Exception
            Err.Description = Err.Description
            ShowMsg(Me, ex, Err, "", False)
        Finally
            ' Runs on every exit from the Try, including the early Exit Sub after the user
            ' declines. It does not run for exits taken before the Try.
            PuC15 = ord_PuC15
        End Try

        ' Hides the progress panel after success, or after ShowMsg has reported an aborted batch.
        Panel2.Visible = False
        Panel2.Refresh()
' Reached when the user declines the default category. By then nothing has been written and the
' panel was never shown.
TAG_END2:
    End Sub
End Class
