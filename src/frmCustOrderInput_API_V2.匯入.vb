' Imports the rows of the preview tables as new orders or quotations. dtO holds one row per order,
' and dtP and dtS hold its product and service lines, linked by the 編號 column. btnAdd_Click first
' validates the rows in scope and the product codes, and asks for confirmation unless CheckAuto is
' ticked. It then copies each order into the Panel1 text boxes and the detail tables mydt3 and
' mydt2, and saves them through OrderIn or QuotationIn inside one transaction per order. CheckAuto
' switches every user dialog off: problems are silently ignored or written to TL3err.
Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WFlag controls the whole run. If its first character is "A", every dtO row is in scope;
    ''' otherwise only rows whose DL column is "V" are. The values "AA" and "VV" create quotations,
    ''' other values create orders, and "C" cancels. Every early Exit Sub before the outer Try
    ''' leaves the database untouched.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim sb As New System.Text.StringBuilder '定義字串變數
        Dim sb2 As New System.Text.StringBuilder '定義字串變數
        Dim Msg As String = ""
        Dim Sql As String
        Dim MySearch As String = ""
        Dim MyOrderBy As String = ""
        ' Per-row switch inside the save loop: True means the current dtO row is still going to be
        ' saved.
        Dim Y01 As Boolean = True
        ' Defaults to "A". gHelp may replace it, and auto mode forces it to "V", so unattended
        ' runs import only the checked rows, as orders.
        Dim WFlag As String = "A"
        Dim ttMy As New Datatable

        '據點必填
        If Fun_Days.Trim(ComboC63.SelectedValue & "") = "" Then
            Fun_Days.MsgBox_fw("據點請選擇!!")
            Exit Sub
        End If

        ' Clears any filter left by the grid so that the later DefaultView counts start from all
        ' rows.
        If dtO.DefaultView.RowFilter <> "" Then dtO.DefaultView.RowFilter = ""
        If dtO.Rows.Count = 0 Then
            ' In auto mode an empty preview just ends the run without a message.
            If CheckAuto.Checked = True Then
                Exit Sub
            Else
                Fun_Days.MsgBox_fw("預覽區無任何資料可匯入")
                Exit Sub
            End If

        End If
        ' Commits any cell still being edited in the grids into the bound tables, so that the
        ' checks below read the values on screen.
        gvP.EndEdit()
        gvOrder.EndEdit()
        ''檢查可能重複
        TL1.Text = ""
        TL1.Visible = True
        Application.DoEvents()
        ' Runs the detail check while the TL1 label is shown, before any rows are counted or
        ' filtered below.
        CheckDetailData(0, True, True)

        TL1.Text = ""
        TL1.Visible = False
        Application.DoEvents()
        dtO.DefaultView.RowFilter = ""
        Dim A As String = ""
        Dim AAA As String = ""
        Dim B As String = ""

        ' Interactive mode: the dialog returns the mode in WFlag. A False return or a "C" flag
        ' redisplays the grid and stops.
        If CheckAuto.Checked = False Then
            Dim O As New frmCOITooLs2
            O.Owner = Me
            If O.gHelp(WFlag, Me.Left, Me.Top, A, AAA, B) = True Then
                If WFlag.Trim = "C" Then
                    ShowgvO()
                    Exit Sub
                End If
            Else
                ShowgvO()
                Exit Sub
            End If
        Else
            ' Auto mode uses checked rows only and the order path, because "V" is not "VV".
            WFlag = "V"
        End If


        dtO.DefaultView.RowFilter = ""
        ' Finds rows in scope whose 明細 still equals str明細缺. Any such row blocks the whole import,
        ' not just that row.
        If WFlag.Trim.Substring(0, 1) = "A" Then
            dtO.DefaultView.RowFilter = "明細='" & str明細缺 & "'"
        Else
            dtO.DefaultView.RowFilter = "明細='" & str明細缺 & "' and DL='V'"
        End If

        ' The grid is redrawn unfiltered so that the flagged rows can be corrected in place before
        ' retrying.
        If dtO.DefaultView.Count > 0 Then
            dtO.DefaultView.RowFilter = ""
            ShowgvO()
            If CheckAuto.Checked = True Then
                Exit Sub
            Else
                Fun_Days.MsgBox_fw("匯入的資料中，有商品對應不到EzTooL內的商品(紅色資料列)" & vbCrLf2 _
                                   & "請更正您EXCEL中的商品資料，或是在明細欄的【商品名稱】點2下，將正確的商品填入。")
                Exit Sub
            End If

        End If
        dtO.DefaultView.RowFilter = ""
        ''20230210 改判斷
        Dim C05_O As String = "0"
        Dim C05_P As String = "0"
        Dim C05_S As String = "0"

        ' C05_O is the number of rows in scope, for example 3 when 3 of 10 rows have DL='V' in V
        ' mode. The duplicate counts go into String variables through implicit conversion, and
        ' CDBL_X turns C05_O back into a number below.
        If WFlag.Trim.Substring(0, 1) = "A" Then
            C05_O = dtO.DefaultView.Count

            dtO.DefaultView.RowFilter = "可能重複訂單說明<>''"
            C05_P = dtO.DefaultView.Count

            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "可能重複報價單說明<>''"
            C05_S = dtO.DefaultView.Count

            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "可能重複銷售單說明<>''"
            Dim C05_X As String = dtO.DefaultView.Count

            dtO.DefaultView.RowFilter = ""
        Else
            ' Each V-mode count combines DL='V' with the duplicate-description test, so only
            ' checked rows are counted.
            dtO.DefaultView.RowFilter = "DL='V'"
            C05_O = dtO.DefaultView.Count

            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複訂單說明<>''"
            C05_P = dtO.DefaultView.Count

            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複報價單說明<>''"
            C05_S = dtO.DefaultView.Count

            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複銷售單說明<>''"
            Dim C05_X As String = dtO.DefaultView.Count

            dtO.DefaultView.RowFilter = ""
        End If


        dtO.DefaultView.RowFilter = ""

        ' No rows in scope means there is nothing to import; the view is reset and the run stops.
        If CDBL_X(C05_O) = 0 Then
            dtO.DefaultView.RowFilter = ""
            ShowgvO()
            If CheckAuto.Checked = True Then
                Exit Sub
            Else
                Fun_Days.MsgBox_fw("請勾選資料，供轉入。")
                Exit Sub
            End If

        End If
        ' The confirmation is only shown interactively. Only the {0} placeholder appears in the
        ' text, so only the row count C05_O is displayed.
        If CheckAuto.Checked = False Then
            If WFlag.Trim = "AA" Or WFlag.Trim = "VV" Then
                Msg = "本次即將匯入【報價單】{0} 筆" & vbCrLf2
                Msg = Msg & "是否確認匯入?"
                Msg = String.Format(Msg, C05_O, C05_S)
            Else
                Msg = "本次即將匯入【訂單】{0} 筆 " & vbCrLf2
                Msg = Msg & "是否確認匯入?"
                Msg = String.Format(Msg, C05_O, C05_P)
            End If


            ' Answering No restores the view and stops; nothing has been written at this point.
            If CStr(Fun_Days.MsgBox_fw(Fun_frmAuto.Fw(Msg), vbYesNo, Fun_Days.PuMsgHand)) = vbNo Then
                dtO.DefaultView.RowFilter = ""
                ShowgvO()
                Exit Sub
            End If
        End If

        TL1.Text = ""
        TL1.Visible = True
        Application.DoEvents()

        ''檢查明細
        Dim strCID As String = "" '存後製可以用的C.UID
        '區分 以序號來判斷
        If WFlag.Trim.Substring(0, 1) = "A" Then
            For X = 0 To dtP.Rows.Count - 1
                TL1.Text = "檢查明細商品(1)" & X.ToString & "/" & dtP.Rows.Count
                If X Mod 5 = 0 Then Application.DoEvents()
                strCID = strCID & Fun_Days.SqlInsert(dtP.Rows.Item(X).Item("商品代碼") & "", False) & ","
            Next
        Else
            ' V mode takes only detail rows whose 編號 matches a checked dtO row. Each lookup
            ' filters dtP, copies the filtered rows, and then clears the filter.
            For X = 0 To dtO.Rows.Count - 1
                If Fun_Days.Trim(dtO.Rows.Item(X).Item("DL") & "") = "V" Then
                    dtP.DefaultView.RowFilter = "編號='" & dtO.Rows.Item(X).Item("編號") & "" & "'"
                    For I = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                        strCID = strCID & Fun_Days.SqlInsert(dtP.DefaultView.ToTable.Rows.Item(I).Item("商品代碼") & "", False) & ","
                    Next
                    dtP.DefaultView.RowFilter = ""
                End If
                TL1.Text = "檢查明細商品(1)" & X.ToString & "/" & dtO.Rows.Count
                If X Mod 2 = 0 Then Application.DoEvents()
            Next
            ttMy.Reset()
        End If
        TL1.Text = ""
        TL1.Visible = False
        Application.DoEvents()
        ''資料表結構一樣，做傳入參數
        TL1.Text = ""
        TL1.Visible = True
        Application.DoEvents()
        ' An empty strCID means no detail lines are in scope; the Else branch stops the import.
        If strCID.Trim <> "" Then
            Dim dt As New DataTable
            Dim CErr As String = ""
            Sql = " select A01,C51 from TBA011 where A01 in({0})"
            ' Removes the last comma so that the list is valid inside IN(...).
            Sql = String.Format(Sql, strCID.Substring(0, strCID.Length - 1))
            ' Reads the code (A01) and the C51 value of every listed product in a single query. A
            ' query error stops the run, with the message shown only interactively.
            dt = AdoConn1.GetDataTable(AdoConn1, Sql, CErr)
            If CErr.Trim <> "" Then
                If CheckAuto.Checked = True Then
                    Exit Sub
                Else
                    Fun_Days.MsgBox_fw(CErr)
                    Exit Sub
                End If

            End If
            ''再判斷組合商品
            If WFlag.Trim.Substring(0, 1) = "A" Then
                For J = 0 To dtP.Rows.Count - 1
                    ' Single quotes are doubled so that a code containing one stays a valid
                    ' literal in the RowFilter expression.
                    dt.DefaultView.RowFilter = "A01='" + Replace(dtP.Rows.Item(J).Item("商品代碼") & "", "'", "''") + "'"
                    If dt.DefaultView.Count <= 0 Then
                        dt.DefaultView.RowFilter = ""
                        If CheckAuto.Checked = False Then
                            Fun_Days.MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & dtP.Rows.Item(J).Item("商品代碼") & "")
                            Exit Sub
                        Else
                            TL3err.Text = "商品代碼不存在系統中!! " & vbCrLf2 & dtP.Rows.Item(J).Item("商品代碼") & ""
                            Exit Sub
                        End If

                    End If
                    ' A non-empty C51 marks a composite product, the same test used later to label
                    ' lines 組合品. Composites are rejected only when the target is a quotation ("AA"
                    ' here, "VV" in the V branch).
                    If WFlag.Trim = "AA" And Fun_Days.Trim(dt.DefaultView.ToTable.Rows.Item(0).Item("C51") & "") <> "" Then
                        If CheckAuto.Checked = False Then
                            Fun_Days.MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & dtP.Rows.Item(J).Item("商品代碼") & "")
                            Exit Sub
                        Else
                            TL3err.Text = "組合商品無法轉入報價單!! " & vbCrLf2 & dtP.Rows.Item(J).Item("商品代碼") & ""
                            Exit Sub
                        End If

                    End If
                    dt.DefaultView.RowFilter = ""
                    TL1.Text = "檢查明細商品(2)" & J.ToString & "/" & dtP.Rows.Count
                    If J Mod 5 = 0 Then Application.DoEvents()
                Next
            Else
                ' Same checks as the A branch, but limited to the detail lines of checked orders,
                ' using the same 編號 filter as the collection loop above.
                For J = 0 To dtO.Rows.Count - 1
                    If Fun_Days.Trim(dtO.Rows.Item(J).Item("DL") & "") = "V" Then
                        dtP.DefaultView.RowFilter = "編號='" & dtO.Rows.Item(J).Item("編號") & "" & "'"
                        For K = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                            dt.DefaultView.RowFilter = "A01='" + Replace(dtP.DefaultView.ToTable.Rows.Item(K).Item("商品代碼") & "", "'", "''") + "'"
                            If dt.DefaultView.Count <= 0 Then
                                dt.DefaultView.RowFilter = ""
                                If CheckAuto.Checked = False Then
                                    Fun_Days.MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows.Item(K).Item("商品代碼") & "")
                                    Exit Sub
                                Else
                                    TL3err.Text = "商品代碼不存在系統中!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows.Item(K).Item("商品代碼") & ""
                                    Exit Sub
                                End If

                            End If
                            ' The quotation flag for V mode is "VV", so composite products are
                            ' rejected only when checked orders go to quotations.
                            If WFlag.Trim = "VV" And Fun_Days.Trim(dt.DefaultView.ToTable.Rows.Item(0).Item("C51") & "") <> "" Then
                                If CheckAuto.Checked = False Then
                                    Fun_Days.MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows.Item(K).Item("商品代碼") & "")
                                    Exit Sub
                                Else
                                    TL3err.Text = "組合商品無法轉入報價單!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows.Item(K).Item("商品代碼") & ""
                                    Exit Sub
                                End If

                            End If
                            dt.DefaultView.RowFilter = ""
                        Next
                        dtP.DefaultView.RowFilter = ""
                    End If
                    TL1.Text = "檢查明細商品(2)" & J.ToString & "/" & dtP.Rows.Count
                    If J Mod 5 = 0 Then Application.DoEvents()
                Next
            End If

            ' The validation lookup is not needed any more; the gift and composite lookups later
            ' run their own queries.
            dt.Clear()
            dt.Reset()

        Else
            If CheckAuto.Checked = True Then
                Exit Sub
            Else
                Fun_Days.MsgBox_fw("無任何明細，可供轉檔!!")
                Exit Sub
            End If

        End If
        TL1.Text = ""
        TL1.Visible = False
        Application.DoEvents()
        '選擇顧客資料代入某一顧客者
        If ComboCUS.SelectedValue = "C" Then
            If TxtC.Text.Trim <> "" Then

                Sql = " select A01 from TBA037 "
                Sql = Sql & String.Format(" where A01={0}", Fun_Days.SqlInsert(TxtC.Text, False))
                If AdoConn1.GetData(AdoConn1, Sql, False).Trim = "" Then
                    Fun_Days.MsgBox_fw("選擇顧客資料代入某一顧客者" & vbCrLf2 & "顧客資料不存在，請再點選一次")
                    Exit Sub
                End If
                TL1.Text = ""
                TL1.Visible = True
                Application.DoEvents()
                For X = 0 To dtO.Rows.Count - 1
                    With dtO.Rows.Item(X)
                        ' Only rows with DL = "V" are overwritten, even when WFlag starts with
                        ' "A". The name and both phone values come from LabC, cell_1 and cell_2.
                        If Fun_Days.Trim(.Item(dtOColDL) & "") = "V" Then
                            dtO.Rows(X).Item(dtOCol訂購人) = LabC.Text
                            dtO.Rows(X).Item(dt0Col訂購人行動電話) = cell_1
                            dtO.Rows(X).Item(dt0Col訂購人電話) = cell_2
                            dtO.Rows(X).Item("EZ顧客編號") = TxtC.Text
                        End If
                    End With
                    TL1.Text = "顧客資料代入某一顧客:" & X.ToString & "/" & dtO.Rows.Count
                    If X Mod 5 = 0 Then Application.DoEvents()
                Next

                TL1.Text = ""
                TL1.Visible = False
                Application.DoEvents()
            Else
                Fun_Days.MsgBox_fw("選擇顧客資料代入某一顧客者，請在右方上選擇顧客")
                Exit Sub
            End If
        End If
        ' myDataFlag = 1 and MyOrderBy "A" are passed unchanged to OrderIn and QuotationIn for
        ' every order.
        myDataFlag = 1
        'Add
        If myDataFlag = 1 Then MyOrderBy = "A"
        ' The controls are disabled before the Try, and nothing between here and the Try can exit.
        ' The Finally block re-enables them, so they cannot stay disabled.
        Me.cmdItemAdd.Visible = False
        Me.cmdItemAdd2.Visible = False
        Me.btnAdd.Enabled = False
        ComboC01.Enabled = False
        TL1.Visible = True
        Application.DoEvents()
        PanLoad.Visible = True
        ' Value goes up by one for each dtO row, skipped rows included, so with Maximum at
        ' Rows.Count + 1 it never goes past the maximum.
        ProgressBar1.Maximum = dtO.Rows.Count + 1
        ProgressBar1.Value = 0
        LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
        Application.DoEvents()

        Try
            ' Switched on here and off again with False in the Finally block, so the two calls
            ' always come in pairs.
            Call Fun_Days.sub_FormLoadMose(True)
            ' Empties the Panel1 text boxes so that values from earlier work do not carry into the
            ' first order.
            Me.CLSTXT(Panel1, "TextBox")
            Sql = ""
            Try
                '檢查贈品 20230831
                Dim dtFree As New Datatable
                Dim vIN As String = ""
                Dim vErr As String = ""
                ' The gift lookup covers every dtP row, not just the lines in scope, and runs once
                ' before the save loop.
                dtP.DefaultView.RowFilter = ""
                For i = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                    vIN = vIN & Fun_Days.SqlInsert(dtP.DefaultView.ToTable.Rows.Item(i).Item("商品代碼") & "" _
                                                   , False) & ","
                Next
                If vIN.Trim <> "" Then
                    vIN = Strings.Left(vIN, vIN.Length - 1)
                End If

                ' C59 is read under the alias free and copied into each product line's free column
                ' by the code lookup below.
                Sql = " select A01,C59 as free from TBA011 where A01 in(" & vIN & ")"
                dtFree = AdoConn1.GetDataTable(AdoConn1, Sql, vErr)

                ' Raising here jumps to the inner Catch, which raises again. The outer Catch then
                ' shows vErr before any order is written.
                If vErr.Trim <> "" Then
                    Err.Description = vErr
                    Err.Raise(1)
                End If

                ' Orders are created in 日期時間 order. The old table is emptied and dtO then refers
                ' to a new sorted copy, so all later row indexes follow the sort.
                Dim dtOrderTmp As New DataTable
                dtOrderTmp = dtO.DefaultView.ToTable()
                dtOrderTmp.DefaultView.Sort = "日期時間"
                dtO.Clear()
                dtO = dtOrderTmp.DefaultView.ToTable()
                Dim strNow As String
                Dim nDone As Integer = 0
                Dim dtnow As DateTime = Date.Now
                ' With the invariant culture, the "/" in the format always comes out as a slash,
                ' not as the separator of the local culture.
                strNow = dtnow.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                For X = 0 To dtO.Rows.Count - 1
                    ' V mode keeps only checked rows; A mode starts every row as selected.
                    If WFlag.Trim.Substring(0, 1) = "V" Then
                        If Fun_Days.Trim(dtO.Rows.Item(X).Item("DL") & "") = "V" Then
                            Y01 = True
                        Else
                            Y01 = False
                        End If
                    Else
                        Y01 = True
                    End If

                    If Y01 Then
                        '判斷訂單編號有存在，則不做
                        Dim dtOrder As New DataTable
                        ' Skips a row whose 平台單號 already appears in TBB009L.C89 (non-empty) on an
                        ' order whose C86 matches one of the three Ft_Like conditions. A query
                        ' error also skips the row, so nothing for that order is written.
                        Sql = " select A01 from TBB009L"
                        Sql = Sql & String.Format(" where C89 = {0}", Fun_Days.SqlInsert(dtO.Rows.Item(X).Item("平台單號"), False))
                        Sql = Sql & " and C89<>''"
                        ''訂單主檔也要判斷是蝦皮母單 20230328
                        Sql = Sql & Ft_Like("And(", "C86", "shopee")
                        Sql = Sql & Ft_Like("or", "C86", "shopee_")
                        Sql = Sql & Ft_Like("or", "C86", "shopee_API") & ") "
                        dtOrder = AdoConn1.GetDataTable(AdoConn1, Sql, Msg)
                        If Msg.Trim <> "" Then
                            Y01 = False
                        Else
                            If dtOrder.Rows.Count >= 1 Then Y01 = False
                        End If

                    End If

                    ' Skipped rows get no message and are not counted in nDone, but they still
                    ' move the progress bar below.
                    If Y01 Then
                        TL1.Text = fw("處理中...") & (X + 1).ToString
                        If X Mod 10 = 0 Then Application.DoEvents()
                        ' These fields are cleared separately because some rows would not
                        ' overwrite them otherwise, for example TxtC04 when customer mode is not
                        ' "C".
                        TxtC04.Text = ""
                        TxtC60.Text = ""
                        TxtC86.Text = ""
                        TxtC87.Text = ""
                        TxtC89.Text = ""
                        TxtA01.Text = ""
                        ' ComboC01 "B" keeps the order date from the file; any other choice dates
                        ' the order today, using strNow.
                        If ComboC01.SelectedValue = "B" Then
                            TxtC01.Text = dtO.Rows.Item(X).Item("訂購日期").ToString.Trim
                        Else
                            TxtC01.Text = strNow
                        End If
                        TxtC02.Text = dtO.Rows.Item(X).Item("時間").ToString.Trim
                        TxtC03.Text = dtO.Rows.Item(X).Item("訂單備註").ToString.Trim
                        ''顧客名稱出來
                        If ComboCUS.SelectedValue = "C" Then
                            If TxtC.Text.Trim <> "" Then
                                TxtC04.Text = TxtC.Text.Trim
                            End If
                        End If
                        ' The 服務員 value selects the staff member in ComboC05 and is also copied
                        ' into every product and service line of the order.
                        ComboC05.SelectedValue = dtO.Rows.Item(X).Item("服務員").ToString.Trim
                        TxtC04.Text = dtO.Rows.Item(X).Item("EZ顧客編號").ToString.Trim
                        TxtC35.Text = dtO.Rows.Item(X).Item("折扣").ToString.Trim
                        TxtC36.Text = dtO.Rows.Item(X).Item("運費").ToString.Trim
                        TxtC37.Text = dtO.Rows.Item(X).Item("收件人").ToString.Trim
                        TxtC38.Text = dtO.Rows.Item(X).Item("郵遞區號").ToString.Trim
                        TxtC39.Text = dtO.Rows.Item(X).Item("收件地址").ToString.Trim
                        TxtC40.Text = dtO.Rows.Item(X).Item("收件人行動電話").ToString.Trim
                        TxtC41.Text = dtO.Rows.Item(X).Item("收件人電話").ToString.Trim
                        txtC42.Text = dtO.Rows.Item(X).Item("收件人EMail").ToString.Trim

                        txtC46.Text = dtO.Rows.Item(X).Item("訂金").ToString.Trim
                        LabelC46.Text = dtO.Rows.Item(X).Item("顧客付款方式").ToString.Trim

                        TxtC49.Text = dtO.Rows.Item(X).Item("訂購人").ToString.Trim
                        TxtC50.Text = dtO.Rows.Item(X).Item("訂購人行動電話").ToString.Trim
                        TxtC51.Text = dtO.Rows.Item(X).Item("訂購人電話").ToString.Trim

                        TxtC59.Text = dtO.Rows.Item(X).Item("物流商").ToString.Trim
                        TxtC62.Text = dtO.Rows.Item(X).Item("物流方式").ToString.Trim

                        TxtC55.Text = dtO.Rows.Item(X).Item("統一編號").ToString.Trim
                        TxtC56.Text = dtO.Rows.Item(X).Item("發票抬頭").ToString.Trim
                        TxtC60.Text = dtO.Rows.Item(X).Item("貨運單號").ToString.Trim
                        txtC70.Text = dtO.Rows.Item(X).Item("預計出貨日").ToString.Trim

                        txtPS.Text = dtO.Rows.Item(X).Item("txtPS").ToString.Trim
                        txtPS1.Text = dtO.Rows.Item(X).Item("txtPS1").ToString.Trim

                        txtC72.Text = dtO.Rows.Item(X).Item("物流備註1").ToString.Trim
                        txtC73.Text = dtO.Rows.Item(X).Item("物流備註2").ToString.Trim

                        ''新增5個欄位
                        TxtC86.Text = dtO.Rows.Item(X).Item("chackFlag").ToString.Trim
                        TxtC87.Text = dtO.Rows.Item(X).Item("系統備註").ToString.Trim
                        TxtC89.Text = dtO.Rows.Item(X).Item("平台單號").ToString.Trim
                        ' 以下為寫入資料庫用
                        Dim nsql As String = "" '寫入資料庫語法
                        ' Finds TBA104.C02 for the logistics provider (A01 = TxtC59) and the
                        ' method (A02 = TxtC62). If nothing is found, TxtC77 gets "0".
                        Dim nID As String = "" '運費的C63
                        nsql = "select a.C02 from TBA104 a "
                        nsql = nsql & " where a.A01=" & Fun_Days.SqlInsert(TxtC59.Text, False)
                        nsql = nsql & " and a.A02=" & Fun_Days.SqlInsert(TxtC62.Text, False)

                        nID = Fun_Days.Fun_GetData(AdoConn1, nsql)

                        If nID = "" Then
                            TxtC77.Text = "0"
                        Else
                            TxtC77.Text = nID
                        End If

                        ' mydt3 is rebuilt for each order from the dtP lines with the same 編號, so
                        ' lines never mix between orders.
                        mydt3.Clear()
                        dtP.DefaultView.RowFilter = "編號='" & dtO.Rows.Item(X).Item("編號").ToString.Trim & "'"
                        For I = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                            Dim P_AMT As Double
                            ''暫時先用原始EXCEL檔所抓到的金額
                            P_AMT = Fun_Days.RoundS(CDBL_X(dtP.DefaultView.ToTable.Rows.Item(I).Item("商品數量")) * CDBL_X(dtP.DefaultView.ToTable.Rows.Item(I).Item("商品單價")), intRound)
                            Dim ntxRow1 As DataRow = mydt3.NewRow
                            ntxRow1.Item("G2D") = "DL"
                            ntxRow1.Item("G2Image") = Nothing
                            ntxRow1.Item("C01") = dtP.DefaultView.ToTable.Rows.Item(I).Item("商品代碼").ToString.Trim
                            ntxRow1.Item("C01Name") = dtP.DefaultView.ToTable.Rows.Item(I).Item("商品名稱").ToString.Trim
                            ntxRow1.Item("C02") = dtP.DefaultView.ToTable.Rows.Item(I).Item("商品數量").ToString.Trim
                            ntxRow1.Item("C03") = dtP.DefaultView.ToTable.Rows.Item(I).Item("商品單價").ToString.Trim
                            ntxRow1.Item("C04") = dtP.DefaultView.ToTable.Rows.Item(I).Item("商品金額").ToString.Trim
                            ' C06 is set to 100 and the remaining numeric columns to 0 or blank,
                            ' so that every column of the new row has a value before it is saved.
                            ntxRow1.Item("C06") = 100
                            ntxRow1.Item("C07") = ""

                            ntxRow1.Item("C08") = ""
                            ntxRow1.Item("C10") = ""
                            ntxRow1.Item("C05") = dtO.Rows.Item(X).Item("服務員").ToString.Trim
                            ntxRow1.Item("C05Name") = ""
                            ntxRow1.Item("kindid") = ""
                            ntxRow1.Item("staffp") = 0
                            ntxRow1.Item("C11") = ""
                            ntxRow1.Item("C12") = ""
                            ntxRow1.Item("C13") = Fun_Days.ctime4(dtP.DefaultView.ToTable.Rows.Item(I).Item("序號").ToString.Trim) '銷售商品分隔 20230220
                            ntxRow1.Item("C14") = 0
                            ntxRow1.Item("C15") = 0
                            ntxRow1.Item("C16") = 0
                            ntxRow1.Item("A03") = 0
                            ntxRow1.Item("G2Flag") = ""
                            ntxRow1.Item("C17") = ""
                            ntxRow1.Item("C17List") = ""
                            ntxRow1.Item("inv") = 0
                            ntxRow1.Item("ord") = 0
                            ntxRow1.Item("pur") = 0
                            ntxRow1.Item("DefAmt") = 0
                            ntxRow1.Item("C19") = ""
                            ntxRow1.Item("C20") = ""
                            ntxRow1.Item("C21") = ""
                            ntxRow1.Item("C22") = dtP.DefaultView.ToTable.Rows.Item(I).Item("EZ平台商品對應碼").ToString.Trim
                            ntxRow1.Item("C23") = ""
                            ntxRow1.Item("C24") = 0
                            ntxRow1.Item("C25") = 0
                            ''來判斷贈品
                            ''商品品號
                            dtFree.DefaultView.RowFilter = "A01=" & "'" & Replace(dtP.DefaultView.ToTable.Rows.Item(I).Item("商品代碼").ToString.Trim, "'", "''") & "'"
                            If dtFree.DefaultView.Count > 0 Then
                                ntxRow1.Item("free") = dtFree.DefaultView.ToTable.Rows.Item(0).Item("free") & ""

                            Else
                                ntxRow1.Item("free") = ""
                            End If
                            dtFree.DefaultView.RowFilter = ""

                            mydt3.Rows.Add(ntxRow1)
                            Try
                                ' Runs only when pub_decDBNo is at least 10596. It sets TBA171.C01
                                ' to the line's code for its item_id/variation_id pair with C13 =
                                ' 'shopee', before the order's transaction starts. Any exception
                                ' is caught and ignored, so it never stops the import.
                                If pub_decDBNo >= 10596 Then
                                    Dim tmpC01 As String = Fun_Days.Trim(dtP.DefaultView.ToTable.Rows.Item(I).Item("商品代碼"))
                                    Dim tmpC02 As String = Fun_Days.Trim(dtP.DefaultView.ToTable.Rows.Item(I).Item("item_id"))
                                    Dim tmpC03 As String = Fun_Days.Trim(dtP.DefaultView.ToTable.Rows.Item(I).Item("variation_id"))

                                    If tmpC01.Trim <> "" Then
                                        Sql = String.Format(" update TBA171 set C01={0}", Fun_Days.SqlInsert(tmpC01, False))
                                        Sql = Sql & String.Format(" where C02={0}", Fun_Days.SqlInsert(tmpC02, False))
                                        Sql = Sql & String.Format(" and C03={0}", Fun_Days.SqlInsert(tmpC03, False))
                                        Sql = Sql & String.Format(" and C13={0}", Fun_Days.SqlInsert("shopee", False))
                                    End If

                                    AdoConn1.objCmd.CommandText = Sql
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If
                            Catch ex As Exception

                            End Try

                        Next
                        ''組合商品檢查
                        Dim strAdd As String = ""
                        Dim dt As New DataTable
                        ''----------20211007
                        strAdd = ""
                        ' Example: if the lines hold codes X and Y and only Y has a non-empty C51
                        ' in TBA011, the query returns only Y, and only Y's line is labelled 組合品
                        ' with an empty C17List.
                        For I = 0 To mydt3.Rows.Count - 1
                            If Fun_Days.Trim(mydt3.Rows.Item(I).Item("C01") & "") <> "" Then
                                strAdd = strAdd & String.Format("{0},", Fun_Days.SqlInsert(mydt3.Rows.Item(I).Item("C01").ToString.Trim, False))
                            End If
                        Next
                        If strAdd.Trim <> "" Then
                            strAdd = strAdd.Substring(0, strAdd.Length - 1)
                            Sql = " select A01,C09 from TBA011 "
                            Sql = Sql & String.Format(" where A01 in({0})", strAdd)
                            Sql = Sql & " and C51<>''"

                            AdoConn1.objCmd.CommandText = Sql
                            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                            AdoConn1.objAdapt.Fill(dt)
                            ' A01 is made the primary key so that Rows.Find can look up a code
                            ' directly.
                            dt.PrimaryKey = New System.Data.DataColumn() {dt.Columns("A01")}

                            If dt.Rows.Count > 0 Then
                                For I = 0 To mydt3.Rows.Count - 1
                                    ' Find returns Nothing for a code that is not composite, and
                                    ' IndexOf then gives -1, so only composite lines are labelled.
                                    If dt.Rows.IndexOf(dt.Rows.Find(New Object() {mydt3.Rows.Item(I).Item("C01")})) >= 0 Then
                                        mydt3.Rows.Item(I).Item("C17") = fw("組合品")
                                        mydt3.Rows.Item(I).Item("C17List") = ""
                                    End If
                                Next
                            End If

                        End If
                        ''------------------組合商品檢查
                        dt.Clear()
                        dt.Dispose()
                        ' mydt2 is rebuilt for each order from the dtS service lines with the same
                        ' 編號.
                        mydt2.Clear()
                        dtS.DefaultView.RowFilter = "編號='" & dtO.Rows.Item(X).Item("編號").ToString.Trim & "'"
                        For J = 0 To dtS.DefaultView.ToTable.Rows.Count - 1
                            Dim P_AMT As Double
                            ' Blank quantity or price counts as 0. For example, "2" and "150" give
                            ' 300, while a blank quantity gives 0. The product is stored in C03.
                            P_AMT = CDbl(IIf(dtS.DefaultView.ToTable.Rows.Item(J).Item("服務數量").ToString.Trim = "", 0, dtS.DefaultView.ToTable.Rows.Item(J).Item("服務數量").ToString.Trim) * IIf(dtS.DefaultView.ToTable.Rows.Item(J).Item("服務單價").ToString.Trim = "", 0, dtS.DefaultView.ToTable.Rows.Item(J).Item("服務單價").ToString.Trim))
                            Dim ntxRow As DataRow = mydt2.NewRow
                            ntxRow.Item("G1D") = "DL"
                            ntxRow.Item("C01") = dtS.DefaultView.ToTable.Rows.Item(J).Item("服務代碼").ToString.Trim
                            ntxRow.Item("C01Name") = dtS.DefaultView.ToTable.Rows.Item(J).Item("服務名稱").ToString.Trim
                            ntxRow.Item("C02") = dtS.DefaultView.ToTable.Rows.Item(J).Item("服務單價").ToString.Trim
                            ntxRow.Item("C03") = P_AMT
                            ntxRow.Item("C07") = 100
                            ntxRow.Item("C09") = ""
                            ntxRow.Item("C10") = ""
                            ntxRow.Item("G1Flag") = ""

                            ntxRow.Item("C15") = ""
                            ntxRow.Item("C15Name") = ""
                            ntxRow.Item("C17") = ""
                            ntxRow.Item("C04") = dtO.Rows.Item(X).Item("服務員").ToString.Trim
                            ntxRow.Item("C04Name") = ""
                            ntxRow.Item("C18") = ""
                            ntxRow.Item("C19") = ""
                            ntxRow.Item("C20") = Fun_Days.ctime4(dtS.DefaultView.ToTable.Rows.Item(J).Item("序號").ToString.Trim) '銷售商品分隔 20230220
                            ntxRow.Item("C21") = 0
                            ntxRow.Item("C22") = dtS.DefaultView.ToTable.Rows.Item(J).Item("服務數量").ToString.Trim
                            ntxRow.Item("C23") = 0 '保固到期日
                            ntxRow.Item("A03") = 0
                            ntxRow.Item("G1Flag") = ""
                            ntxRow.Item("DefAmt") = 0
                            mydt2.Rows.Add(ntxRow)

                        Next
                        ' Called once both detail tables for the order are filled, and before the
                        ' transaction begins.
                        Call SamMoney(True, True, True)
                        Dim vMsgX As String = ""
                        Try
                            ' One transaction per order: the header, the details, the price check
                            ' and the customer record are committed or rolled back together.
                            AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction
                            Dim ttA01 As String = ""
                            If WFlag.Trim = "AA" Or WFlag.Trim = "VV" Then
                                If QuotationIn(Me, Msg, AdoConn1, myDataFlag, MySearch, MyOrderBy, ttA01) Then
                                    TxtA01.Text = ttA01
                                Else
                                    Err.Description = Msg
                                    Err.Raise(1)
                                End If
                                ' A successful header save with no document number is also treated
                                ' as a failure, and the transaction is rolled back.
                                If TxtA01.Text.Trim = "" Then
                                    Err.Description = "資料異常，請重新開啟頁面。"
                                    Err.Raise(1)
                                End If


                                ' QuotationIn_DtillUpdate saves mydt2 and mydt3 together with
                                ' mydt4, which this method never fills.
                                If Not QuotationIn_DtillUpdate(Me, Msg, AdoConn1, mydt2, mydt3, mydt4) Then
                                    Err.Description = Msg
                                    Err.Raise(1)
                                End If

                            Else

                                If OrderIn(Me, Msg, AdoConn1, myDataFlag, MySearch, MyOrderBy, ttA01) Then
                                    TxtA01.Text = ttA01
                                Else
                                    Err.Description = Msg
                                    Err.Raise(1)
                                End If
                                If TxtA01.Text.Trim = "" Then
                                    Err.Description = "資料異常，請重新開啟頁面。"
                                    Err.Raise(1)
                                End If


                                If Not OrderIn_DtillUpdate(Me, Msg, AdoConn1, mydt2, mydt3, mydt4) Then
                                    Err.Description = Msg
                                    Err.Raise(1)
                                Else
                                    ''新增判斷員工價是否低於設定的售價
                                    Dim ckMsg As String = ""
                                    ' A failed price check does not stop the save; the note goes
                                    ' to sb2 and is shown in the Finally block.
                                    If Not fun_售價_員工價_chack(AdoConn1, TxtA01.Text, "TBB009L", ckMsg) Then
                                        ckMsg = "訂單單號:" & TxtA01.Text & vbCrLf & ckMsg
                                        sb2.AppendLine(ckMsg)
                                    End If

                                End If

                            End If
                            ''最後更新加入
                            ''判斷客戶檔是新增C.UID
                            Dim yADD As Boolean = True
                            ' yADD is False only for customer mode "A"; modes "B", "C" and any
                            ' other value pass True.
                            If ComboCUS.SelectedValue = "B" Then
                                '20220311 蝦皮帳號寫入客戶檔的C28
                                yADD = True
                            ElseIf ComboCUS.SelectedValue = "A" Then
                                yADD = False
                            Else
                                yADD = True
                            End If

                            ' The platform customer account from the row goes to AddCuID. A
                            ' failure rolls back the whole order, including its already written
                            ' header and details.
                            If Not Fun_App2.AddCuID(myInfileFlag, Me, Msg, AdoConn1, yADD, "【蝦皮帳號】", Fun_Days.Trim(dtO.Rows.Item(X).Item("平台顧客帳號")), "") Then
                                Err.Description = Msg
                                Err.Raise(1)
                            End If

                            ' After the commit, a summary line is added to sb so that the saved
                            ' orders can be listed even if a later order fails.
                            AdoConn1.objCmd.Transaction.Commit()
                            vMsgX = String.Format("日期:{0}", TxtC01.Text)
                            If Fun_Days.Trim(TxtC89.Text) <> "" Then vMsgX = vMsgX & String.Format(",蝦皮單號:{0}", Fun_Days.Trim(TxtC89.Text))
                            If Fun_Days.Trim(TxtC49.Text) <> "" Then vMsgX = vMsgX & String.Format(",訂購人:{0}", Fun_Days.Trim(TxtC49.Text))
                            If Fun_Days.Trim(TxtC50.Text) <> "" Then vMsgX = vMsgX & String.Format(",訂購手機:{0}", Fun_Days.Trim(TxtC50.Text))
                            If Fun_Days.Trim(TxtC51.Text) <> "" Then vMsgX = vMsgX & String.Format(",訂購人電話:{0}", Fun_Days.Trim(TxtC51.Text))

                            sb.AppendLine("訂單單號:" & ttA01 & " " & vMsgX)
                            nDone += 1
                        Catch ex As Exception
                            ' Rolls back only the current order and raises again. This ends the
                            ' loop, keeps the orders committed earlier, and reaches the outer
                            ' Catch through the inner one.
                            AdoConn1.objCmd.Transaction.Rollback()
                            Err.Description = Err.Description
                            Err.Raise(1)
                        End Try
                        ' Clears the panel between orders so that the next row starts from empty
                        ' text boxes.
                        Me.CLSTXT(Panel1, "TextBox")
                    End If
                    ProgressBar1.Value += 1
                    LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
                    If ProgressBar1.Value Mod 2 = 0 Then Application.DoEvents()
                Next

                TL1.Visible = False
                TL1.Refresh()
                Dim vA As String = ""
                ' Errors from the completion messages or the reset are caught and ignored, so they
                ' cannot reach the error dialog after a successful import.
                Try
                    If WFlag.Trim = "AA" Or WFlag.Trim = "VV" Then
                        vA = "報價單"
                    Else
                        vA = "訂單"
                    End If

                    ' A mode resets the form through btnClear_Click. V mode calls sub_DLDtill
                    ' first and then decides from the remaining rows.
                    If WFlag.Trim.Substring(0, 1) = "A" Then
                        If CheckAuto.Checked = False Then
                            Fun_Days.MsgBox_fw("匯入成功，共產生" & nDone.ToString & "張" & vA & "，您可使用【查詢】找到您所匯入的資料。")
                        End If

                        btnClear_Click(btnAgain, System.EventArgs.Empty)
                    Else
                        Dim C04 As String = nDone.ToString
                        sub_DLDtill()

                        dtO.DefaultView.RowFilter = "DL='V'"
                        ' This test reads dtO.Rows.Count, which a RowFilter does not change, so
                        ' the table as a whole decides whether the form is reset or the grid is
                        ' redrawn.
                        If dtO.Rows.Count <= 0 Then
                            dtO.DefaultView.RowFilter = ""
                            If CheckAuto.Checked = False Then
                                Fun_Days.MsgBox_fw("匯入成功，共產生 " & C04 & " 張" & vA & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。")
                            End If

                            btnClear_Click(btnAgain, System.EventArgs.Empty)
                        Else
                            dtO.DefaultView.RowFilter = ""
                            ShowgvO()
                            If CheckAuto.Checked = False Then
                                Fun_Days.MsgBox_fw("匯入成功，共產生 " & C04 & " 張" & vA & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。")
                            End If

                        End If


                    End If

                Catch ex As Exception

                End Try

            Catch ex As Exception
                ' Keeps the message of the first failure and passes it on to the outer handler.
                Err.Description = Err.Description
                Err.Raise(1)
            End Try

        Catch ex As Exception
            ' Shows the failure as a dialog, or in TL3err in auto mode. It then lists the orders
            ' already committed from sb, which stay saved. Exit Sub still runs the Finally block.
            If CheckAuto.Checked = False Then
                Fun_Days.MsgBox_fw(Err.Description, vbOKOnly, Fun_Days.PuMsgHand)
            Else
                TL3err.Text = Err.Description
            End If
            Try
                If sb.Length > 0 Then Fun_Days.fun_sbTxtopen(fw("以下資料 已成功產生訂單。!!"), sb)
            Catch ex2 As Exception

            End Try
            Exit Sub
        Finally
            ' Runs after every path that entered the outer Try, success or failure. It shows the
            ' low-price notes, re-enables the controls and hides the loading panel.
            Try
                If sb2.Length > 0 Then Fun_Days.fun_sbTxtopen(fw("提醒!!以下商品已低於最低價限制!!"), sb2)
            Catch ex2 As Exception

            End Try
            Me.btnAdd.Enabled = True
            ComboC01.Enabled = True
            TL1.Visible = False
            ' The two item buttons are shown again only when my蝦皮商品轉入 is True, although both were
            ' hidden unconditionally above.
            If my蝦皮商品轉入 = True Then
                Me.cmdItemAdd.Visible = True
                Me.cmdItemAdd2.Visible = True
            End If
            Call Fun_Days.sub_FormLoadMose(False)
            PanLoad.Visible = False
        End Try
    End Sub
End Class
