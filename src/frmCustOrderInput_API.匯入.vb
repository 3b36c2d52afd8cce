' Imports the rows staged in the preview tables as orders or quotations, one database transaction
' per order row. dtO holds the order headers, dtP the product lines and dtS the service lines;
' these are tied together by the 編號 column. For each header row, btnAdd_Click first validates the
' whole batch. It then copies that row into the form's header text boxes and rebuilds mydt3
' (products) and mydt2 (services) from the matching lines. Next it runs SamMoney, and finally
' saves through QuotationIn/OrderIn plus the matching detail-update call. CheckAuto switches every
' user dialog off: in that mode failures go to TL3err or exit quietly through myExit2.
Partial Public Class frmCustOrderInput_API
    Inherits Form

    ''' <summary>
    ''' Runs the whole import. The work goes validation, then confirmation, then per-row save. The
    ''' mode code wk訂單單號 drives every branch. Its first letter picks the rows: "A" means all rows of
    ''' dtO, and "V" means only rows whose DL column is "V". The full codes "AA"/"VV" write
    ''' quotations, and any other code writes orders.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim errMsg$ = ""
        Dim strExc As New System.Text.StringBuilder
        Dim sWhere$ = ""
        Dim wkA$ = ""
        ' Set again for every row inside the save loop. In "V" mode it is false for unchecked
        ' rows, so they are skipped but still advance the progress bar.
        Dim Call_is0803400 As Boolean = True

        ' The mode code starts as "A". Manual mode lets frmCOITooLs2.gHelp replace it, and auto
        ' mode forces "V".
        Dim wk訂單單號 = "A"

        Dim dtTemp As New DataTable

        ' Clears any filter left from a previous view so later filters start from a known state.
        If dtO.DefaultView.RowFilter <> "" Then dtO.DefaultView.RowFilter = ""

        ' With no staged rows, manual mode warns the user and auto mode leaves silently through
        ' myExit2.
        If dtO.Rows.Count = 0 Then
            If CheckAuto.Checked = False Then
                MsgBox_fw("預覽區無任何資料可匯入", MsgBoxStyle.OkOnly, "")
                Exit Sub
            Else
                GoTo myExit2
            End If
        End If

        ' Commits any pending grid edits into the bound tables before CheckDetailData and the
        ' filters below read them.
        gvP.EndEdit()
        gvOrder.EndEdit()
        CheckDetailData(0, True)
        ' CheckDetailData may leave a filter on dtO, so it is cleared before the missing-detail
        ' check.
        dtO.DefaultView.RowFilter = ""

        Dim sWhereCol$ = ""
        Dim sWhereColG1Image$ = ""
        Dim sWhereColC01$ = ""

        If CheckAuto.Checked = False Then
            Dim frmT As New frmCOITooLs2

            frmT.Owner = Me

            ' gHelp returning false, or leaving the code as "C", is treated as a cancel. The grid
            ' is redrawn by ShowgvO and nothing is imported.
            If frmT.gHelp(wk訂單單號, Me.Left, Me.Top, sWhereCol, sWhereColG1Image, sWhereColC01) = True Then
                If wk訂單單號.Trim <> "C" Then

                Else
                    Call ShowgvO()
                    Exit Sub
                End If
            Else
                Call ShowgvO()
                Exit Sub
            End If
        Else
            ' Auto mode never asks the user; it always imports only the rows marked DL='V'.
            wk訂單單號 = "V"
        End If

        '檢查明細
myExit:

        dtO.DefaultView.RowFilter = ""

        ' Looks for rows whose 明細 equals str明細缺, meaning rows with products that had no match. In
        ' "V" mode, only checked rows count, so an unchecked faulty row does not block the import.
        If wk訂單單號.Trim.Substring(0, 1) = "A" Then
            dtO.DefaultView.RowFilter = "明細='" + str明細缺 + "'"
        Else
            dtO.DefaultView.RowFilter = "明細='" + str明細缺 + "' and DL='V'"
        End If
        ' Any match aborts the whole batch before anything is written. The grid is redrawn so the
        ' flagged rows are visible.
        If dtO.DefaultView.Count > 0 Then
            dtO.DefaultView.RowFilter = ""
            Call ShowgvO()

            If CheckAuto.Checked = False Then
                MsgBox_fw("匯入的資料中，有商品對應不到EzTooL內的商品(紅色資料列)" & vbCrLf2 & "請更正您EXCEL中的商品資料，或是在明細欄的【商品名稱】點2下，將正確的商品填入。", MsgBoxStyle.OkOnly, "")
                Exit Sub
            Else
                GoTo myExit2
            End If

        End If
        dtO.DefaultView.RowFilter = ""

        Dim cnt$ = "0"
        Dim cnt2$ = "0"
        Dim cnt3$ = "0"
        Dim cnt4$ = "0"
        ' cnt is the number of rows to import: every row in "A" mode, only DL='V' rows otherwise.
        ' cnt2 to cnt4 count those rows that carry a possible-duplicate note for orders,
        ' quotations and sales.
        If wk訂單單號.Trim.Substring(0, 1) = "A" Then  '轉檔程序

            ' The filter is empty here, so DefaultView.Count equals the full row count.
            cnt = CStr(dtO.DefaultView.Count)

            dtO.DefaultView.RowFilter = "可能重複訂單說明<>''"
            cnt2 = CStr(dtO.DefaultView.Count)
            dtO.DefaultView.RowFilter = ""

            dtO.DefaultView.RowFilter = "可能重複報價單說明<>''"
            cnt3 = CStr(dtO.DefaultView.Count)
            dtO.DefaultView.RowFilter = ""

            dtO.DefaultView.RowFilter = "可能重複銷售單說明<>''"
            cnt4 = CStr(dtO.DefaultView.Count)
            dtO.DefaultView.RowFilter = ""
        Else
            dtO.DefaultView.RowFilter = "DL='V'"
            cnt = CStr(dtO.DefaultView.Count)
            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複訂單說明<>''"
            cnt2 = CStr(dtO.DefaultView.Count)
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複報價單說明<>''"
            cnt3 = CStr(dtO.DefaultView.Count)
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複銷售單說明<>''"
            cnt4 = CStr(dtO.DefaultView.Count)
            dtO.DefaultView.RowFilter = ""
        End If

        dtO.DefaultView.RowFilter = ""
        ' A zero count can only arise in "V" mode, when no row is checked. The user is asked to
        ' tick rows.
        If CDBL_X(cnt) = 0 Then
            dtO.DefaultView.RowFilter = ""
            Call ShowgvO()
            If CheckAuto.Checked = False Then
                MsgBox_fw("請勾選資料，供轉入。", MsgBoxStyle.OkOnly, "")
                Exit Sub
            Else
                GoTo myExit2
            End If
        End If

        If CheckAuto.Checked = False Then
            ' The confirmation text names quotations for "AA"/"VV" and orders otherwise. The {0}
            ' placeholder receives cnt.
            If wk訂單單號.Trim = "AA" Or wk訂單單號.Trim = "VV" Then
                errMsg = "本次即將匯入【報價單】{0} 筆" & vbCrLf2
                errMsg = errMsg & "是否確認匯入?"
                errMsg = String.Format(errMsg, cnt, cnt3)
            Else
                errMsg = "本次即將匯入【訂單】{0} 筆 " & vbCrLf2
                errMsg = errMsg & "是否確認匯入?"
                errMsg = String.Format(errMsg, cnt, cnt2)
            End If

            ' Answering No resets the filter, redraws the grid and imports nothing.
            If CDbl(CStr(MsgBox_fw(fw(errMsg), MsgBoxStyle.YesNo, PuMsgHand))) = MsgBoxResult.No Then
                dtO.DefaultView.RowFilter = ""
                Call ShowgvO()
                Exit Sub
            End If
        End If

        '檢查商品是否都存在
        Dim str商品代碼In As String = ""
        Dim sql As String
        ' Builds a comma-separated IN list of product codes. Each code is passed through
        ' SqlInsert, and a trailing comma is left for the query builder to trim. "A" mode takes
        ' every line of dtP. "V" mode takes only the lines whose 編號 matches a checked header row.
        If wk訂單單號.Trim.Substring(0, 1) = "A" Then
            Dim idataS As Integer
            For idataS = 0 To dtP.Rows.Count - 1
                str商品代碼In = str商品代碼In & SqlInsert(dtP.Rows.Item(idataS).Item("商品代碼") & "", False) & ","
            Next
        Else
            Dim idataS As Integer
            For idataS = 0 To dtO.Rows.Count - 1
                If Trim(dtO.Rows.Item(idataS).Item("DL") & "") = "V" Then
                    ' Narrows dtP to the product lines of this order. ToTable then gives a
                    ' snapshot to loop over.
                    dtP.DefaultView.RowFilter = "編號=" & "'" & dtO.Rows.Item(idataS).Item("編號") & "" & "'"
                    For idata = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                        str商品代碼In = str商品代碼In & SqlInsert(dtP.DefaultView.ToTable.Rows.Item(idata).Item("商品代碼") & "", False) & ","
                    Next
                    dtP.DefaultView.RowFilter = ""
                End If
            Next

            dtTemp.Reset()
        End If

        ' An empty list means no checked order has product lines; that case falls to the "no
        ' details" message.
        If str商品代碼In.Trim <> "" Then
            Dim dt As New DataTable
            Dim sqlErrMsg As String = ""
            ' Substring drops the final comma. Example: "'P1','P2'," becomes "'P1','P2'". Only A01
            ' and C51 are needed to check existence and combination status.
            sql = " select A01,C51 from TBA011 where A01 in(" & str商品代碼In.Substring(0, str商品代碼In.Length - 1) & ")"
            dt = AdoConn1.GetDataTable(AdoConn1, sql, sqlErrMsg)
            ' A query error stops the import. In auto mode it exits without a message.
            If sqlErrMsg.Trim <> "" Then
                If CheckAuto.Checked = False Then
                    MsgBox_fw(sqlErrMsg, MsgBoxStyle.OkOnly, "")
                    Exit Sub
                Else
                    GoTo myExit2
                End If

            End If
            ' Every product code must be found in the returned table, or the import stops at the
            ' first missing code. Single quotes are doubled so a code containing a quote still
            ' forms a valid RowFilter literal.
            If wk訂單單號.Trim.Substring(0, 1) = "A" Then
                For idata = 0 To dtP.Rows.Count - 1
                    dt.DefaultView.RowFilter = "A01='" + Replace(dtP.Rows.Item(idata).Item("商品代碼") & "", "'", "''") + "'"
                    If dt.DefaultView.Count <= 0 Then
                        dt.DefaultView.RowFilter = ""
                        If CheckAuto.Checked = False Then
                            MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & dtP.Rows.Item(idata).Item("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                            Exit Sub
                        Else
                            TL3err.Text = "商品代碼不存在系統中!! " & vbCrLf2 & dtP.Rows.Item(idata).Item("商品代碼") & ""
                            Exit Sub
                        End If
                    Else
                        ' A non-empty C51 marks a combination product. Such products are refused
                        ' only for quotations ("AA"). Plain orders accept them and tag them later
                        ' through C17.
                        If wk訂單單號.Trim = "AA" And (Trim(dt.DefaultView.ToTable.Rows(0).Item("C51") & "") <> "") Then  '組合品
                            If CheckAuto.Checked = False Then
                                MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & dtP.Rows.Item(idata).Item("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                                Exit Sub
                            Else
                                TL3err.Text = "組合商品無法轉入報價單!! " & vbCrLf2 & dtP.Rows.Item(idata).Item("商品代碼") & ""
                                Exit Sub
                            End If
                        End If
                    End If
                    dt.DefaultView.RowFilter = ""
                Next
            Else
                ' The same existence and combination checks as above, limited to lines belonging
                ' to rows marked DL='V'. "VV" plays the role that "AA" plays in the other branch.
                For idata = 0 To dtO.Rows.Count - 1

                    If Trim(dtO.Rows.Item(idata).Item("DL") & "") = "V" Then
                        dtP.DefaultView.RowFilter = "編號=" & "'" & dtO.Rows.Item(idata).Item("編號") & "" & "'"
                        For idata2 = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                            dt.DefaultView.RowFilter = "A01='" + Replace(dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品代碼") & "", "'", "''") + "'"
                            If dt.DefaultView.Count <= 0 Then
                                dt.DefaultView.RowFilter = ""
                                If CheckAuto.Checked = False Then
                                    MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                                    Exit Sub
                                Else
                                    TL3err.Text = "商品代碼不存在系統中!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品代碼") & ""
                                    Exit Sub
                                End If
                            Else
                                If wk訂單單號.Trim = "VV" And (Trim(dt.DefaultView.ToTable.Rows(0).Item("C51") & "") <> "") Then
                                    If CheckAuto.Checked = False Then
                                        MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                                        Exit Sub
                                    Else
                                        TL3err.Text = "組合商品無法轉入報價單!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品代碼") & ""
                                        Exit Sub
                                    End If
                                End If

                            End If
                            dt.DefaultView.RowFilter = ""

                        Next
                        dtP.DefaultView.RowFilter = ""
                    End If
                Next
            End If

            ' The lookup table is no longer needed once every code has passed.
            dt.Clear()
            dt.Reset()
        Else
            If CheckAuto.Checked = False Then
                MsgBox_fw("無任何明細，可供轉檔!!", MsgBoxStyle.OkOnly, "")
                Exit Sub
            Else
                GoTo myExit2
            End If
        End If

        ' Customer option "C" puts one chosen customer on every checked row. The buyer name comes
        ' from LabC, and the two phones come from cell_1 and cell_2. A customer must already be
        ' selected in TxtC, or the import stops.
        If ComboCUS.SelectedValue = "C" Then
            If TxtC.Text.Trim <> "" Then
                For idata = 0 To dtO.Rows.Count - 1
                    If Trim(dtO.Rows(idata).Item(dtOColDL) & "") = "V" Then
                        dtO.Rows(idata).Item(dtOCol訂購人) = LabC.Text
                        dtO.Rows(idata).Item(dt0Col訂購人行動電話) = cell_1
                        dtO.Rows(idata).Item(dt0Col訂購人電話) = cell_2
                    End If
                Next
            Else
                If CheckAuto.Checked = False Then
                    MsgBox_fw("選擇顧客資料代入某一顧客者，請在右方上選擇顧客", MsgBoxStyle.OkOnly, "")
                    Exit Sub
                Else
                    TL3err.Text = "選擇顧客資料代入某一顧客者，請在右方上選擇顧客"
                    Exit Sub
                End If
            End If
        End If

        ' myDataFlag = 1 and wkA = "A" put the save routines into add mode. Both are passed on
        ' unchanged to QuotationIn/OrderIn.
        myDataFlag = 1

        If myDataFlag = 1 Then wkA = "A"
        ' Locks the import controls and shows the progress panel. The Finally block restores the
        ' controls.
        cmdItemAdd.Visible = False : cmdItemAdd2.Visible = False
        btnAdd.Enabled = False
        ComboC01.Enabled = False
        TL1.Visible = True
        Application.DoEvents()

        PanLoad.Visible = True
        ' The maximum is one more than the row count. The bar advances once per row, so it ends
        ' one step short of full.
        ProgressBar1.Maximum = dtO.Rows.Count + 1
        ProgressBar1.Value = 0
        LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
        Application.DoEvents()

        Try
            sub_FormLoadMose(True)
            Dim myRe = CLSTXT(Panel1, "TextBox")
            sql = ""
            Try
                ' Loads the C59 value of every product in dtP, aliased as free, in one query. Each
                ' product line then reads it from dtx instead of querying per line.
                Dim dtx As New DataTable
                Dim sql_in$ = ""
                Dim msgerr$ = ""
                dtP.DefaultView.RowFilter = ""
                For idata = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                    sql_in = sql_in & SqlInsert(dtP.DefaultView.ToTable.Rows.Item(idata).Item("商品代碼") & "", False) & ","
                Next

                If sql_in.Trim <> "" Then sql_in = Strings.Left(sql_in, sql_in.Length - 1)

                sql = " select A01,C59 as free from TBA011 where A01 in(" & sql_in & ")"

                dtx = AdoConn1.GetDataTable(AdoConn1, sql, msgerr)

                ' A query error is raised here. The description set just before is carried into
                ' the error and read back by the outer handler.
                If msgerr.Trim <> "" Then
                    Err.Description = msgerr
                    Err.Raise(1)
                End If

                Dim dt2 As New DataTable

                ' Rebuilds dtO sorted by 日期時間, so orders are created in chronological order. dt2
                ' is a separate copy, so clearing dtO before reassigning it does not lose rows.
                dt2 = dtO.DefaultView.ToTable

                dt2.DefaultView.Sort = "日期時間"

                dtO.Clear()

                dtO = dt2.DefaultView.ToTable

                ' The fixed "yyyy/MM/dd" format with the invariant culture keeps the date text the
                ' same on any machine locale. It is used as the order date unless ComboC01 is "B".
                Dim nowDate$ = Date.Now.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)

                For idata = 0 To dtO.Rows.Count - 1
                    ' "V" mode saves only checked rows. "A" mode saves every row.
                    If wk訂單單號.Trim.Substring(0, 1) = "V" Then '檢查那一筆要匯入
                        If Trim(dtO.Rows.Item(idata).Item("DL") & "") = "V" Then
                            Call_is0803400 = True
                        Else
                            Call_is0803400 = False
                        End If
                    Else
                        Call_is0803400 = True
                    End If

                    If Call_is0803400 = True Then
                        TL1.Text = fw("處理中...") & (idata + 1).ToString
                        ' Yields to the message loop every tenth row to keep the form responsive.
                        If idata Mod 10 = 0 Then Application.DoEvents()

                        Dim achk As Boolean = False
                        ' Treats the address as a store pickup when its last character equals
                        ' fw("店") or when it contains "門市". Example: an address ending in that
                        ' character sets achk to true even without "門市".
                        Dim cusadd As String = Trim((dtO.Rows.Item(idata).Item("收件地址") & ""))
                        If cusadd.Trim <> "" Then
                            If cusadd.Substring(cusadd.Length - 1, 1) = fw("店") Then
                                achk = True
                            End If
                        End If

                        ' These fields are blanked first, so values from the previous order cannot
                        ' leak into this one when a branch does not set them.
                        TxtC04.Text = ""
                        TxtC86.Text = ""  '商店代號
                        TxtC87.Text = ""  '備註
                        TxtC89.Text = ""

                        TxtC60.Text = ""  '貨運單號
                        If cusadd.Contains("門市") Or achk Then
                            ' For a store pickup from the four listed source flags, the postcode
                            ' and address are appended to the order remark in TxtC03. The address
                            ' fields TxtC38/TxtC39 are left empty. Other sources and ordinary
                            ' addresses keep them in their own fields.
                            Select Case myInfileFlag
                                Case "ruten", "shopee", "shopee_", "myacg"
                                    TxtA01.Text = ""
                                    ' ComboC01 "B" keeps the order date from the file. Any other
                                    ' choice stamps today's date.
                                    If ComboC01.SelectedValue = "B" Then
                                        TxtC01.Text = dtO.Rows.Item(idata).Item("訂購日期").ToString.Trim
                                    Else
                                        TxtC01.Text = nowDate
                                    End If
                                    TxtC02.Text = dtO.Rows.Item(idata).Item("時間").ToString.Trim

                                    TxtC03.Text = dtO.Rows.Item(idata).Item("訂單備註").ToString.Trim & dtO.Rows.Item(idata).Item("郵遞區號").ToString.Trim & dtO.Rows.Item(idata).Item("收件地址").ToString.Trim
                                    ComboC05.SelectedValue = dtO.Rows.Item(idata).Item("服務員").ToString.Trim

                                    TxtC35.Text = dtO.Rows.Item(idata).Item("折扣").ToString.Trim
                                    TxtC36.Text = dtO.Rows.Item(idata).Item("運費").ToString.Trim

                                    TxtC37.Text = dtO.Rows.Item(idata).Item("收件人").ToString.Trim
                                    TxtC38.Text = ""
                                    TxtC39.Text = ""

                                    TxtC40.Text = dtO.Rows.Item(idata).Item("收件人行動電話").ToString.Trim
                                    TxtC41.Text = dtO.Rows.Item(idata).Item("收件人電話").ToString.Trim

                                    txtC46.Text = dtO.Rows.Item(idata).Item("訂金").ToString.Trim  '沒有顧客付款方式

                                    TxtC49.Text = dtO.Rows.Item(idata).Item("訂購人").ToString.Trim
                                    TxtC50.Text = dtO.Rows.Item(idata).Item("訂購人行動電話").ToString.Trim
                                    TxtC51.Text = dtO.Rows.Item(idata).Item("訂購人電話").ToString.Trim

                                    TxtC59.Text = dtO.Rows.Item(idata).Item("物流商").ToString.Trim
                                    TxtC62.Text = dtO.Rows.Item(idata).Item("物流方式").ToString.Trim
                                    TxtC55.Text = dtO.Rows.Item(idata).Item("統一編號").ToString.Trim
                                    TxtC56.Text = dtO.Rows.Item(idata).Item("發票抬頭").ToString.Trim

                                    LabelC46.Text = dtO.Rows.Item(idata).Item("顧客付款方式").ToString.Trim
                                    txtC42.Text = dtO.Rows.Item(idata).Item("收件人EMail").ToString.Trim
                                    TxtC60.Text = dtO.Rows.Item(idata).Item("貨運單號").ToString.Trim
                                    txtC70.Text = dtO.Rows.Item(idata).Item("預計出貨日").ToString.Trim

                                    txtPS.Text = dtO.Rows.Item(idata).Item("txtPS").ToString.Trim
                                    txtPS1.Text = dtO.Rows.Item(idata).Item("txtPS1").ToString.Trim
                                    txtC72.Text = dtO.Rows.Item(idata).Item("物流備註1").ToString.Trim
                                    txtC73.Text = dtO.Rows.Item(idata).Item("物流備註2").ToString.Trim

                                    TxtC86.Text = dtO.Rows.Item(idata).Item("chackFlag").ToString.Trim
                                    TxtC87.Text = dtO.Rows.Item(idata).Item("系統備註").ToString.Trim
                                    TxtC89.Text = dtO.Rows.Item(idata).Item("平台單號").ToString.Trim
                                Case Else
                                    TxtA01.Text = ""
                                    If ComboC01.SelectedValue = "B" Then
                                        TxtC01.Text = dtO.Rows.Item(idata).Item("訂購日期").ToString.Trim
                                    Else
                                        TxtC01.Text = nowDate
                                    End If
                                    TxtC02.Text = dtO.Rows.Item(idata).Item("時間").ToString.Trim
                                    TxtC03.Text = dtO.Rows.Item(idata).Item("訂單備註").ToString.Trim
                                    ComboC05.SelectedValue = dtO.Rows.Item(idata).Item("服務員").ToString.Trim

                                    TxtC35.Text = dtO.Rows.Item(idata).Item("折扣").ToString.Trim
                                    TxtC36.Text = dtO.Rows.Item(idata).Item("運費").ToString.Trim

                                    TxtC37.Text = dtO.Rows.Item(idata).Item("收件人").ToString.Trim
                                    TxtC38.Text = dtO.Rows.Item(idata).Item("郵遞區號").ToString.Trim
                                    TxtC39.Text = dtO.Rows.Item(idata).Item("收件地址").ToString.Trim

                                    TxtC40.Text = dtO.Rows.Item(idata).Item("收件人行動電話").ToString.Trim
                                    TxtC41.Text = dtO.Rows.Item(idata).Item("收件人電話").ToString.Trim

                                    txtC46.Text = dtO.Rows.Item(idata).Item("訂金").ToString.Trim  '沒有顧客付款方式

                                    TxtC49.Text = dtO.Rows.Item(idata).Item("訂購人").ToString.Trim
                                    TxtC50.Text = dtO.Rows.Item(idata).Item("訂購人行動電話").ToString.Trim
                                    TxtC51.Text = dtO.Rows.Item(idata).Item("訂購人電話").ToString.Trim

                                    TxtC59.Text = dtO.Rows.Item(idata).Item("物流商").ToString.Trim
                                    TxtC60.Text = dtO.Rows.Item(idata).Item("貨運單號").ToString.Trim
                                    TxtC62.Text = dtO.Rows.Item(idata).Item("物流方式").ToString.Trim
                                    TxtC55.Text = dtO.Rows.Item(idata).Item("統一編號").ToString.Trim
                                    TxtC56.Text = dtO.Rows.Item(idata).Item("發票抬頭").ToString.Trim

                                    LabelC46.Text = dtO.Rows.Item(idata).Item("顧客付款方式").ToString.Trim
                                    txtC42.Text = dtO.Rows.Item(idata).Item("收件人EMail").ToString.Trim
                                    txtC70.Text = dtO.Rows.Item(idata).Item("預計出貨日").ToString.Trim

                                    txtPS.Text = dtO.Rows.Item(idata).Item("txtPS").ToString.Trim
                                    txtPS1.Text = dtO.Rows.Item(idata).Item("txtPS1").ToString.Trim
                                    txtC72.Text = dtO.Rows.Item(idata).Item("物流備註1").ToString.Trim
                                    txtC73.Text = dtO.Rows.Item(idata).Item("物流備註2").ToString.Trim

                                    TxtC86.Text = dtO.Rows.Item(idata).Item("chackFlag").ToString.Trim
                                    TxtC87.Text = dtO.Rows.Item(idata).Item("系統備註").ToString.Trim
                                    TxtC89.Text = dtO.Rows.Item(idata).Item("平台單號").ToString.Trim

                            End Select
                        Else
                            TxtA01.Text = ""
                            If ComboC01.SelectedValue = "B" Then
                                TxtC01.Text = dtO.Rows.Item(idata).Item("訂購日期").ToString.Trim
                            Else
                                TxtC01.Text = nowDate
                            End If
                            TxtC02.Text = dtO.Rows.Item(idata).Item("時間").ToString.Trim

                            TxtC03.Text = dtO.Rows.Item(idata).Item("訂單備註").ToString.Trim
                            ComboC05.SelectedValue = dtO.Rows.Item(idata).Item("服務員").ToString.Trim

                            TxtC35.Text = dtO.Rows.Item(idata).Item("折扣").ToString.Trim
                            TxtC36.Text = dtO.Rows.Item(idata).Item("運費").ToString.Trim

                            TxtC37.Text = dtO.Rows.Item(idata).Item("收件人").ToString.Trim
                            TxtC38.Text = dtO.Rows.Item(idata).Item("郵遞區號").ToString.Trim
                            TxtC39.Text = dtO.Rows.Item(idata).Item("收件地址").ToString.Trim

                            TxtC40.Text = dtO.Rows.Item(idata).Item("收件人行動電話").ToString.Trim
                            TxtC41.Text = dtO.Rows.Item(idata).Item("收件人電話").ToString.Trim

                            txtC46.Text = dtO.Rows.Item(idata).Item("訂金").ToString.Trim  '沒有顧客付款方式

                            TxtC49.Text = dtO.Rows.Item(idata).Item("訂購人").ToString.Trim
                            TxtC50.Text = dtO.Rows.Item(idata).Item("訂購人行動電話").ToString.Trim
                            TxtC51.Text = dtO.Rows.Item(idata).Item("訂購人電話").ToString.Trim

                            TxtC59.Text = dtO.Rows.Item(idata).Item("物流商").ToString.Trim
                            TxtC62.Text = dtO.Rows.Item(idata).Item("物流方式").ToString.Trim
                            TxtC55.Text = dtO.Rows.Item(idata).Item("統一編號").ToString.Trim
                            TxtC56.Text = dtO.Rows.Item(idata).Item("發票抬頭").ToString.Trim

                            LabelC46.Text = dtO.Rows.Item(idata).Item("顧客付款方式").ToString.Trim
                            txtC42.Text = dtO.Rows.Item(idata).Item("收件人EMail").ToString.Trim
                            TxtC60.Text = dtO.Rows.Item(idata).Item("貨運單號").ToString.Trim
                            txtC70.Text = dtO.Rows.Item(idata).Item("預計出貨日").ToString.Trim

                            txtPS.Text = dtO.Rows.Item(idata).Item("txtPS").ToString.Trim
                            txtPS1.Text = dtO.Rows.Item(idata).Item("txtPS1").ToString.Trim
                            txtC72.Text = dtO.Rows.Item(idata).Item("物流備註1").ToString.Trim
                            txtC73.Text = dtO.Rows.Item(idata).Item("物流備註2").ToString.Trim

                            TxtC86.Text = dtO.Rows.Item(idata).Item("chackFlag").ToString.Trim
                            TxtC87.Text = dtO.Rows.Item(idata).Item("系統備註").ToString.Trim
                            TxtC89.Text = dtO.Rows.Item(idata).Item("平台單號").ToString.Trim
                        End If
                        Dim sql2 As String = ""
                        Dim ctemp2 As String = ""
                        '取得運費
                        sql2 = "select a.C02 from TBA104 a "
                        sql2 = sql2 & " where a.A01=" & SqlInsert(TxtC59.Text, False)
                        sql2 = sql2 & " and a.A02=" & SqlInsert(TxtC62.Text, False)
                        ctemp2 = Fun_Days.Fun_GetData(AdoConn1, sql2)
                        If ctemp2 = "" Then
                            TxtC77.Text = "0"
                        Else
                            TxtC77.Text = ctemp2
                        End If
                        ' mydt3 is the product grid of the form. It is refilled for every order
                        ' from the dtP lines sharing this row's 編號.
                        mydt3.Clear()
                        '取得商品
                        dtP.DefaultView.RowFilter = "編號='" & dtO.Rows.Item(idata).Item("編號").ToString.Trim & "'"
                        For idata2 = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                            ' Line amount = quantity × unit price, with a blank field read as 0.
                            ' Example: quantity "2" and price "150" give 300; a blank price gives
                            ' 0.
                            Dim C04 As Double = IIf(dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品數量").ToString.Trim = "", 0, dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品數量").ToString.Trim) * IIf(dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品單價").ToString.Trim = "", 0, dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品單價").ToString.Trim)
                            Dim drx As DataRow = mydt3.NewRow
                            drx.Item("G2D") = "DL"
                            drx.Item("G2Image") = Nothing
                            drx.Item("C01") = dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品代碼").ToString.Trim
                            drx.Item("C01Name") = dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品名稱").ToString.Trim
                            drx.Item("C02") = dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品數量").ToString.Trim
                            drx.Item("C03") = dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品單價").ToString.Trim
                            drx.Item("C04") = C04
                            drx.Item("C06") = 100
                            drx.Item("C07") = ""
                            drx.Item("C08") = ""
                            drx.Item("C10") = ""
                            drx.Item("C05") = dtO.Rows.Item(idata).Item("服務員").ToString.Trim
                            drx.Item("C05Name") = ""
                            drx.Item("kindid") = ""
                            drx.Item("staffp") = 0
                            drx.Item("C11") = ""
                            drx.Item("C12") = ""
                            ' The line sequence number is converted through ctime4 into C13.
                            drx.Item("C13") = ctime4(CDbl(dtP.DefaultView.ToTable.Rows.Item(idata2).Item("序號").ToString.Trim))
                            drx.Item("C14") = 0
                            drx.Item("C15") = 0
                            drx.Item("C16") = 0
                            drx.Item("A03") = 0
                            drx.Item("G2Flag") = ""
                            drx.Item("C17") = ""
                            drx.Item("C17List") = ""
                            drx.Item("inv") = 0
                            drx.Item("ord") = 0
                            drx.Item("pur") = 0
                            drx.Item("DefAmt") = 0
                            drx.Item("C19") = ""
                            drx.Item("C20") = ""
                            drx.Item("C21") = ""
                            drx.Item("C22") = dtP.DefaultView.ToTable.Rows.Item(idata2).Item("EZ平台商品對應碼").ToString.Trim
                            drx.Item("C23") = ""
                            drx.Item("C24") = 0
                            drx.Item("C25") = 0
                            ' Copies the preloaded free value for this product code, or an empty
                            ' string when the code has none.
                            dtx.DefaultView.RowFilter = "A01=" & "'" & Replace(dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品代碼").ToString.Trim, "'", "''") & "'"
                            If dtx.DefaultView.Count > 0 Then
                                drx.Item("free") = dtx.DefaultView.ToTable.Rows.Item(0).Item("free") & ""
                            Else
                                drx.Item("free") = ""
                            End If
                            dtx.DefaultView.RowFilter = ""
                            mydt3.Rows.Add(drx)
                            Try
                                ' Writes the product code back into TBA171 for this
                                ' item_id/variation_id pair under a fixed source tag. This runs
                                ' only when pub_decDBNo reaches the threshold. Any failure is
                                ' swallowed, so this step never stops the order from being saved.
                                If pub_decDBNo >= 10596 Then
                                    Dim updStrC01 As String = Trim(dtP.DefaultView.ToTable.Rows.Item(idata2).Item("商品代碼"))
                                    Dim updStrItem_Id As String = Trim(dtP.DefaultView.ToTable.Rows.Item(idata2).Item("item_id"))
                                    Dim updStrvariation_id As String = Trim(dtP.DefaultView.ToTable.Rows.Item(idata2).Item("variation_id"))

                                    If updStrC01.Trim <> "" Then
                                        sql = String.Format(" update TBA171 set C01={0}", SqlInsert(updStrC01, False))
                                        sql = sql & String.Format(" where C02={0}", SqlInsert(updStrItem_Id, False))
                                        sql = sql & String.Format(" and C03={0}", SqlInsert(updStrvariation_id, False))
                                        sql = sql & String.Format(" and C13={0}", SqlInsert("shopee", False))
                                    End If
                                    AdoConn1.objCmd.CommandText = sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If

                            Catch ex As Exception
                            End Try
                        Next

                        Dim strinList$ = ""

                        Dim dtC17 As New DataTable
                        'C17 紀錄是否為組合品
                        strinList = ""
                        ' Collects the product codes now in mydt3 to find which of them are
                        ' combination products (C51 not empty).
                        For idata2 = 0 To mydt3.Rows.Count - 1
                            If Trim(mydt3.Rows.Item(idata2).Item("C01") & "") <> "" Then
                                strinList = strinList & String.Format("{0},", SqlInsert(mydt3.Rows.Item(idata2).Item("C01").ToString.Trim, False))
                            End If
                        Next
                        If strinList.Trim <> "" Then
                            strinList = strinList.Substring(0, strinList.Length - 1)
                            sql = " select A01,C09 from TBA011 "
                            sql = sql & String.Format(" where A01 in({0})", strinList)
                            sql = sql & " and C51<>''"

                            AdoConn1.objCmd.CommandText = sql
                            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                            AdoConn1.objAdapt.Fill(dtC17)
                            ' Making A01 the primary key lets Rows.Find look up each line's code
                            ' directly.
                            dtC17.PrimaryKey = New DataColumn() {dtC17.Columns("A01")}

                            If dtC17.Rows.Count > 0 Then
                                For idata2 = 0 To mydt3.Rows.Count - 1
                                    ' Find returns no row for ordinary products, so IndexOf gives
                                    ' -1 and the line is left untouched. Matching lines get the
                                    ' combination label in C17.
                                    If dtC17.Rows.IndexOf(dtC17.Rows.Find(New Object() {mydt3.Rows(idata2).Item("C01")})) >= 0 Then
                                        mydt3.Rows(idata2).Item("C17") = fw("組合品")
                                        mydt3.Rows(idata2).Item("C17List") = "" '查詢組合品用
                                    End If
                                Next
                            End If
                        End If

                        dtC17.Clear()
                        dtC17.Dispose()

                        ' Refills the service grid mydt2 the same way from dtS. Here C03 = unit
                        ' price × quantity, with blanks read as 0; for example, price 500 and
                        ' quantity 3 give 1500.
                        mydt2.Clear()
                        dtS.DefaultView.RowFilter = "編號='" & dtO.Rows.Item(idata).Item("編號").ToString.Trim & "'"
                        For idata2 = 0 To dtS.DefaultView.ToTable.Rows.Count - 1
                            Dim C03 As Double = IIf(dtS.DefaultView.ToTable.Rows.Item(idata2).Item("服務數量").ToString.Trim = "", 0, dtS.DefaultView.ToTable.Rows.Item(idata2).Item("服務數量").ToString.Trim) * IIf(dtS.DefaultView.ToTable.Rows.Item(idata2).Item("服務單價").ToString.Trim = "", 0, dtS.DefaultView.ToTable.Rows.Item(idata2).Item("服務單價").ToString.Trim)
                            Dim drx As DataRow = mydt2.NewRow
                            drx.Item("G1D") = "DL"
                            drx.Item("C01") = dtS.DefaultView.ToTable.Rows.Item(idata2).Item("服務代碼").ToString.Trim
                            drx.Item("C01Name") = dtS.DefaultView.ToTable.Rows.Item(idata2).Item("服務名稱").ToString.Trim
                            drx.Item("C02") = dtS.DefaultView.ToTable.Rows.Item(idata2).Item("服務單價").ToString.Trim
                            drx.Item("C03") = C03
                            drx.Item("C07") = 100
                            drx.Item("C09") = ""
                            drx.Item("C10") = ""
                            drx.Item("G1Flag") = ""
                            drx.Item("C15") = ""
                            drx.Item("C15Name") = ""
                            drx.Item("C17") = ""
                            drx.Item("C04") = dtO.Rows.Item(idata).Item("服務員").ToString.Trim
                            drx.Item("C04Name") = ""
                            drx.Item("C18") = ""
                            drx.Item("C19") = ""
                            drx.Item("C20") = ctime4(CDbl(dtS.DefaultView.ToTable.Rows.Item(idata2).Item("序號").ToString.Trim))
                            drx.Item("C21") = 0
                            drx.Item("C22") = dtS.DefaultView.ToTable.Rows.Item(idata2).Item("服務數量").ToString.Trim
                            drx.Item("C23") = 0
                            drx.Item("A03") = 0
                            drx.Item("G1Flag") = ""
                            drx.Item("DefAmt") = 0
                            mydt2.Rows.Add(drx)
                        Next

                        '要先計算才能送單
                        SamMoney(True, True, True)

                        Dim strVal$ = ""
                        Try
                            ' Each order runs in its own transaction. A failure rolls back only
                            ' the current order; orders committed earlier stay in the database.
                            AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction

                            Dim strQuotationNo$ = ""

                            ' QuotationIn/OrderIn writes the header and returns the new document
                            ' number. That number goes into TxtA01 and must be non-empty before
                            ' the detail lines are written.
                            If wk訂單單號.Trim = "AA" Or wk訂單單號.Trim = "VV" Then
                                If QuotationIn(Me, errMsg, AdoConn1, myDataFlag, sWhere, wkA, strQuotationNo) = True Then
                                    TxtA01.Text = strQuotationNo
                                Else
                                    Err.Description = errMsg
                                    Err.Raise(1)
                                End If

                                If TxtA01.Text.Trim = "" Then
                                    Err.Description = "資料異常，請重新開啟頁面。"
                                    Err.Raise(1)
                                End If

                                ' Writes the service, product and mydt4 lines under the number
                                ' just created, inside the same transaction.
                                If QuotationIn_DtillUpdate(Me, errMsg, AdoConn1, mydt2, mydt3, mydt4) = False Then
                                    Err.Description = errMsg
                                    Err.Raise(1)
                                End If
                            Else
                                If OrderIn(Me, errMsg, AdoConn1, myDataFlag, sWhere, wkA, strQuotationNo) = True Then
                                    TxtA01.Text = strQuotationNo
                                Else
                                    Err.Description = errMsg
                                    Err.Raise(1)
                                End If

                                If TxtA01.Text.Trim = "" Then
                                    Err.Description = "資料異常，請重新開啟頁面。"
                                    Err.Raise(1)
                                End If

                                If OrderIn_DtillUpdate(Me, errMsg, AdoConn1, mydt2, mydt3, mydt4) = False Then
                                    Err.Description = errMsg
                                    Err.Raise(1)
                                End If
                            End If

                            ' One source flag skips customer creation. For every other flag,
                            ' AddCuID runs inside the transaction with the row's platform customer
                            ' account.
                            Select Case myInfileFlag
                                Case "pcstore"

                                Case Else
                                    Dim choose_auto As Boolean = True
                                    ' ComboCUS "A" turns choose_auto off. "B" and every other
                                    ' value keep it on.
                                    If ComboCUS.SelectedValue = "B" Then
                                        choose_auto = True
                                    ElseIf ComboCUS.SelectedValue = "A" Then
                                        choose_auto = False
                                    Else
                                        choose_auto = True
                                        If TxtC.Text.Trim <> "" Then
                                            choose_auto = True
                                        End If
                                    End If

                                    Dim _myInfileFlag As String = myInfileFlag

                                    If AddCuID(_myInfileFlag, Me, errMsg, AdoConn1, choose_auto, "【蝦皮帳號】", Fun_Days.Trim(dtO.Rows(idata).Item("平台顧客帳號")), "") = False Then
                                        Err.Description = errMsg
                                        Err.Raise(1)
                                    End If
                            End Select


                            ' Commits only after the header, the details and the customer step
                            ' have all succeeded.
                            AdoConn1.objCmd.Transaction.Commit()

                            ' Builds a summary of the committed order: the date, plus platform
                            ' number, buyer and phones when they are present. It is shown only if
                            ' a later row fails.
                            strVal = String.Format("日期:{0}", TxtC01.Text)

                            If Trim(TxtC89.Text) <> "" Then
                                strVal = strVal & String.Format(",蝦皮單號:{0}", Fun_Days.Trim(TxtC89.Text))
                            End If

                            If Trim(TxtC49.Text) <> "" Then
                                strVal = strVal & String.Format(",訂購人:{0}", Fun_Days.Trim(TxtC49.Text))
                            End If

                            If Trim(TxtC50.Text) <> "" Then
                                strVal = strVal & String.Format(",訂購手機:{0}", Fun_Days.Trim(TxtC50.Text))
                            End If

                            If Trim(TxtC51.Text) <> "" Then
                                strVal = strVal & String.Format(",訂購人電話:{0}", Fun_Days.Trim(TxtC51.Text))
                            End If

                            strExc.AppendLine("訂單單號:" & strQuotationNo & " " & strVal)

                        Catch ex As Exception
                            ' Rolls back the current order and re-raises with the same
                            ' description. The outer handler then shows the message and stops the
                            ' loop.
                            AdoConn1.objCmd.Transaction.Rollback()
                            Err.Description = Err.Description
                            Err.Raise(1)
                        End Try

                        ' Clears the panel's text boxes after each saved order.
                        Dim myRe2 = CLSTXT(Panel1, "TextBox")
                    End If

myNext:
                    ' Advances for every row, skipped rows included, and yields every second step.
                    ProgressBar1.Value += 1
                    LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
                    If ProgressBar1.Value Mod 2 = 0 Then Application.DoEvents()
                Next

                TL1.Visible = False
                TL1.Refresh()

                Dim s1$ = ""

                Try
                    If wk訂單單號.Trim = "AA" Or wk訂單單號.Trim = "VV" Then
                        s1 = "報價單"
                    Else
                        s1 = "訂單"
                    End If
                    ' In "A" mode every row was saved, so the row count is the number of documents
                    ' created, and the form is reset through btnClear_Click.
                    If wk訂單單號.Trim.Substring(0, 1) = "A" Then
                        If CheckAuto.Checked = False Then
                            MsgBox_fw("匯入成功，共產生" & dtO.Rows.Count.ToString & "張" & s1 & "，您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
                        End If
                        btnClear_Click(btnAgain, System.EventArgs.Empty)
                    Else
                        Dim strCounts As String = ""

                        ' The checked-row count is taken before sub_DLDtill runs. That count is
                        ' what the success message reports.
                        dtO.DefaultView.RowFilter = "DL='V'"
                        strCounts = dtO.DefaultView.Count.ToString
                        dtO.DefaultView.RowFilter = ""

                        sub_DLDtill()
                        dtO.DefaultView.RowFilter = "DL='V'"
                        ' If dtO has no rows left, the form is reset. Otherwise the grid is
                        ' redrawn with the remaining rows.
                        If dtO.Rows.Count <= 0 Then
                            dtO.DefaultView.RowFilter = ""
                            If CheckAuto.Checked = False Then
                                MsgBox_fw("匯入成功，共產生 " & strCounts & " 張" & s1 & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
                            End If

                            btnClear_Click(btnAgain, System.EventArgs.Empty)
                        Else
                            dtO.DefaultView.RowFilter = ""
                            Call ShowgvO()
                            If CheckAuto.Checked = False Then
                                MsgBox_fw("匯入成功，共產生 " & strCounts & " 張" & s1 & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
                            End If
                        End If

                    End If
                Catch ex As Exception

                End Try

            Catch ex As Exception
                ' Passes a failure up to the outer handler with its description kept.
                Err.Description = Err.Description
                Err.Raise(1)
            End Try

        Catch ex As Exception
            ' Reports the error in a dialog, or in TL3err for auto mode.
            If CheckAuto.Checked = False Then
                MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, PuMsgHand)
            Else
                TL3err.Text = Err.Description
            End If
            Try
                ' Lists the orders already committed before the failure, so the user knows which
                ' rows must not be imported again.
                If strExc.Length > 0 Then
                    fun_sbTxtopen(fw("以下資料 已成功產生訂單。!!"), strExc)
                End If
            Catch ex1 As Exception
            End Try
            GoTo myExit2
        Finally
            ' Runs on success and on failure. It re-enables the import controls and hides the
            ' progress UI. The item-add buttons come back only when my蝦皮商品轉入 is true.
            btnAdd.Enabled = True
            ComboC01.Enabled = True
            TL1.Visible = False
            If my蝦皮商品轉入 = True Then
                cmdItemAdd.Visible = True : cmdItemAdd2.Visible = True
            End If
            Call sub_FormLoadMose(False)
            PanLoad.Visible = False
        End Try

' Common exit for auto-mode aborts and for the error path, reached without showing any dialog.
myExit2:

    End Sub

End Class
