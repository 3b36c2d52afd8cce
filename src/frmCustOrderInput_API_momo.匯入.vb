' Imports the previewed platform orders into the database as orders or quotations when the add
' button is clicked. The previewed data lives in three shared tables: dtO holds one header row per
' order, and dtP (product) and dtS (service) hold detail rows linked to it by 編號. The handler
' first validates the preview, then gets a mode G1010 from frmCOITooLs2, or forces "V" in auto
' mode. It then checks every product code against TBA011 before writing anything. Each selected
' header is loaded into the form's header boxes and the detail tables mydt3/mydt2, and saved
' through OrderIn or QuotationIn and their detail updaters, all inside one transaction. Because
' the DefaultView filters are shared, the code keeps resetting RowFilter to "" before each count
' or lookup.
Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        ' fm starts as the confirmation prompt text. Later it is passed to OrderIn, QuotationIn,
        ' their detail updaters and AddCuID, and after a False return its content becomes
        ' Err.Description.
        Dim fm As String = ""
        Dim mySQL As String
        Dim mylog As String = ""
        Dim myBill As String = ""
        Dim chk001 As Boolean = True
        ' Mode code used throughout. A first letter "A" processes every header row, and "V"
        ' processes only rows whose DL column is "V". The exact values "AA" and "VV" produce
        ' quotations and any other value produces orders, while "C" returned by the dialog
        ' cancels. It starts as "A", and the dialog may change it by reference.
        Dim G1010 As String = "A"
        Dim did As New DataTable
        Dim gg As String = ""
        Dim bk As String = ""
        Dim mb As String = ""

        ' Clears any filter the grid left on the shared view, so the following counts and filters
        ' start from the whole table.
        If dtO.DefaultView.RowFilter <> "" Then
            dtO.DefaultView.RowFilter = ""
        End If

        ' An empty preview ends the import. In auto mode it ends silently, with no message box.
        If dtO.Rows.Count = 0 Then
            If CheckAuto.Checked = False Then
                MsgBox_fw("預覽區無任何資料可匯入", MsgBoxStyle.OkOnly, "")
            End If
            Exit Sub
        End If

        ' EndEdit pushes any cell still being edited in the two grids into the bound tables, so
        ' the checks and the import read the values the user typed.
        gvP.EndEdit()
        gvOrder.EndEdit()
        CheckDetailData(0, True)

        dtO.DefaultView.RowFilter = ""


        gg = ""
        bk = ""
        mb = ""
        ' In manual mode the dialog decides the mode. A False return, or the mode "C", redisplays
        ' the grid through ShowgvO and stops. Auto mode skips the dialog and forces "V", so only
        ' ticked rows are imported.
        If CheckAuto.Checked = False Then
            Dim frm As New frmCOITooLs2
            frm.Owner = Me
            If frm.gHelp(G1010, Me.Left, Me.Top, gg, bk, mb) = True Then
                If G1010.Trim = "C" Then
                    ShowgvO()
                    Exit Sub
                End If
            Else
                ShowgvO()
                Exit Sub
            End If
        Else
            G1010 = "V"
        End If

        dtO.DefaultView.RowFilter = ""
        ' Rows whose 明細 equals str明細缺 are the ones the message below calls unmatched products,
        ' shown as red rows. In "A" mode any such row blocks the import; in "V" mode only ticked
        ' ones do. Nothing has been written yet at this point.
        If G1010.Trim.Substring(0, 1) = "A" Then
            dtO.DefaultView.RowFilter = "明細='" + str明細缺 + "'"
        Else
            dtO.DefaultView.RowFilter = "明細='" + str明細缺 + "' and DL='V'"
        End If
        If dtO.DefaultView.Count > 0 Then
            dtO.DefaultView.RowFilter = ""
            ShowgvO()
            If CheckAuto.Checked = False Then
                MsgBox_fw("匯入的資料中，有商品對應不到EzTooL內的商品(紅色資料列)" & vbCrLf2 &
                                  "請更正您EXCEL中的商品資料，或是在明細欄的【商品名稱】點2下，將正確的商品填入。", MsgBoxStyle.OkOnly, "")
            End If

            Exit Sub
        End If

        ' fg is the number of header rows to import. fd, ff and fs count rows that carry a
        ' possible-duplicate order, quotation or sales-order note. Example: 5 rows with 2 ticked
        ' gives fg = 5 in "A" mode and fg = 2 in "V" mode.
        dtO.DefaultView.RowFilter = ""
        Dim fg As String = "0"
        Dim fd As String = "0"
        Dim ff As String = "0"
        Dim fs As String
        If G1010.Trim.Substring(0, 1) = "A" Then
            fg = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = "可能重複訂單說明<>''"
            fd = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "可能重複報價單說明<>''"
            ff = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "可能重複銷售單說明<>''"
            fs = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""

        Else
            dtO.DefaultView.RowFilter = "DL='V'"
            fg = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複訂單說明<>''"
            fd = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複報價單說明<>''"
            ff = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "DL='V' AND 可能重複銷售單說明<>''"
            fs = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
        End If
        dtO.DefaultView.RowFilter = ""
        ' fg is held as text, so CDBL_X converts it before the zero test. A zero count, such as
        ' "V" mode with nothing ticked, stops here.
        If CDBL_X(fg) = 0 Then
            dtO.DefaultView.RowFilter = ""
            ShowgvO()
            If CheckAuto.Checked = False Then
                MsgBox_fw("請勾選資料，供轉入。", MsgBoxStyle.OkOnly, "")
            End If
            Exit Sub
        End If

        ' Only manual mode asks for confirmation. "AA"/"VV" words the prompt as quotations and
        ' other modes as orders. Each format string uses only placeholder {0}, so the prompt shows
        ' fg.
        If CheckAuto.Checked = False Then
            If G1010.Trim = "AA" Or G1010.Trim = "VV" Then
                fm = "本次即將匯入【報價單】{0} 筆" & vbCrLf2
                fm = fm & "是否確認匯入?"
                fm = String.Format(fm, fg, ff)
            Else
                fm = "本次即將匯入【訂單】{0} 筆 " & vbCrLf2
                fm = fm & "是否確認匯入?"
                fm = String.Format(fm, fg, fd)
            End If


            ' Answering No clears the filter, redisplays the grid and leaves without touching the
            ' database.
            If CDbl(MsgBox_fw(fw(fm), MsgBoxStyle.YesNo, PuMsgHand)) = vbNo Then
                dtO.DefaultView.RowFilter = ""
                ShowgvO()
                Exit Sub
            End If
        End If

        ' Builds a comma-separated IN list of product codes, each passed through SqlInsert and
        ' followed by a comma. In "A" mode every dtP row contributes. In "V" mode only detail rows
        ' whose 編號 matches a ticked header contribute. A code appearing twice is simply listed
        ' twice.
        Dim zc201 As String = ""
        If G1010.Trim.Substring(0, 1) = "A" Then
            For i As Integer = 0 To dtP.Rows.Count - 1
                zc201 = zc201 & SqlInsert(dtP.Rows(i)("商品代碼") & "", False) & ","
            Next
        Else
            For i As Integer = 0 To dtO.Rows.Count - 1
                If Trim(dtO.Rows(i)("DL") & "") = "V" Then
                    dtP.DefaultView.RowFilter = "編號='" & dtO.Rows(i)("編號") & "" & "'"
                    For a As Integer = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                        zc201 = zc201 & SqlInsert(dtP.DefaultView.ToTable.Rows(a)("商品代碼") & "", False) & ","
                    Next
                    dtP.DefaultView.RowFilter = ""
                End If
            Next
            did.Reset()

        End If
        ' An empty list means no detail rows exist for the selected orders, so the import stops
        ' with the "no details" message.
        If zc201.Trim <> "" Then
            Dim dt201 As New DataTable
            Dim er201 As String = ""
            ' The trailing comma is cut off with Substring. A01 and C51 for each listed code are
            ' fetched in one query, and a query error stops the import before any write.
            mySQL = String.Format(" select A01,C51 from TBA011 where A01 in({0})", zc201.Substring(0, zc201.Length - 1))
            dt201 = AdoConn1.GetDataTable(AdoConn1, mySQL, er201)
            If er201.Trim <> "" Then
                If CheckAuto.Checked = False Then
                    MsgBox_fw(er201, MsgBoxStyle.OkOnly, "")
                End If
                Exit Sub

            End If
            ' Each detail code is looked up in dt201 by a RowFilter, with apostrophes doubled so
            ' the code forms a valid filter literal. The first missing code, or the first code
            ' with a non-blank C51 while the mode is "AA", stops the whole import. In auto mode
            ' the reason goes to TL3err instead of a message box.
            If G1010.Trim.Substring(0, 1) = "A" Then
                For i As Integer = 0 To dtP.Rows.Count - 1

                    dt201.DefaultView.RowFilter = "A01='" + Replace(dtP.Rows(i)("商品代碼") & "", "'", "''") + "'"
                    If dt201.DefaultView.Count <= 0 Then
                        dt201.DefaultView.RowFilter = ""
                        If CheckAuto.Checked = False Then
                            MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & dtP.Rows(i)("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                        Else
                            TL3err.Text = "商品代碼不存在系統中!! " & vbCrLf2 & dtP.Rows(i)("商品代碼") & ""

                        End If
                        Exit Sub
                    End If
                    If G1010.Trim = "AA" And Trim(dt201.DefaultView.ToTable.Rows(0)("C51") & "") <> "" Then
                        If CheckAuto.Checked = False Then
                            MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & dtP.Rows(i)("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                        Else
                            TL3err.Text = "組合商品無法轉入報價單!! " & vbCrLf2 & dtP.Rows(i)("商品代碼") & ""

                        End If
                        Exit Sub
                    End If
                    dt201.DefaultView.RowFilter = ""
                Next
            Else
                ' The "V" branch applies the same two checks only to detail rows of ticked
                ' headers. The non-blank C51 rejection applies when the mode is "VV".
                For i As Integer = 0 To dtO.Rows.Count - 1
                    If Trim(dtO.Rows(i)("DL") & "") = "V" Then
                        dtP.DefaultView.RowFilter = "編號='" & dtO.Rows(i)("編號") & "" & "'"
                        For a As Integer = 0 To dtP.DefaultView.ToTable.Rows.Count - 1

                            dt201.DefaultView.RowFilter = "A01='" + Replace(dtP.DefaultView.ToTable.Rows(a)("商品代碼") & "", "'", "''") + "'"
                            If dt201.DefaultView.Count <= 0 Then
                                dt201.DefaultView.RowFilter = ""
                                If CheckAuto.Checked = False Then
                                    MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows(a)("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                                Else
                                    TL3err.Text = "商品代碼不存在系統中!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows(a)("商品代碼") & ""

                                End If
                                Exit Sub
                            End If
                            If G1010.Trim = "VV" And Trim(dt201.DefaultView.ToTable.Rows(0)("C51") & "") <> "" Then
                                If CheckAuto.Checked = False Then
                                    MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows(a)("商品代碼") & "", MsgBoxStyle.OkOnly, "")
                                Else
                                    TL3err.Text = "組合商品無法轉入報價單!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows(a)("商品代碼") & ""

                                End If
                                Exit Sub
                            End If
                            dt201.DefaultView.RowFilter = ""
                        Next
                        dtP.DefaultView.RowFilter = ""
                    End If

                Next

            End If

            ' dt201 is no longer needed once every code has passed. Clear and Reset empty its rows
            ' and schema.
            dt201.Clear()
            dt201.Reset()
        Else
            If CheckAuto.Checked = False Then
                MsgBox_fw("無任何明細，可供轉檔!!", MsgBoxStyle.OkOnly, "")
            End If
            Exit Sub
        End If

        ' ComboCUS "C" means one chosen customer replaces the buyer fields. Only rows ticked in DL
        ' get LabC.Text and cell_1/cell_2, even in "A" mode. If no customer is chosen in TxtC, the
        ' import stops before any database work.
        If ComboCUS.SelectedValue = "C" Then
            If TxtC.Text.Trim <> "" Then
                For i As Integer = 0 To dtO.Rows.Count - 1
                    If Trim(dtO.Rows(i)(dtOColDL) & "") = "V" Then
                        dtO.Rows(i)(dtOCol訂購人) = LabC.Text
                        dtO.Rows(i)(dt0Col訂購人行動電話) = cell_1
                        dtO.Rows(i)(dt0Col訂購人電話) = cell_2
                    End If

                Next

            Else
                MsgBox_fw("選擇顧客資料代入某一顧客者，請在右方上選擇顧客", MsgBoxStyle.OkOnly, "")
                Exit Sub
            End If
        End If
        ' myDataFlag 1 makes myBill "A". Both values are passed to OrderIn or QuotationIn for
        ' every row.
        myDataFlag = 1

        If myDataFlag = 1 Then
            myBill = "A"
        End If
        ' The buttons and the date combo are locked so the import cannot be started twice or
        ' change mode midway. Finally re-enables them.
        cmdItemAdd.Visible = False
        cmdItemAdd2.Visible = False
        btnAdd.Enabled = False
        ComboC01.Enabled = False
        TL1.Visible = True
        Application.DoEvents()
        PanLoad.Visible = True
        ' The maximum is row count + 1. Since the loop adds 1 per row, the bar ends at the row
        ' count and never hits the maximum. Example: 4 rows gives a maximum of 5 and a final value
        ' of 4, shown as "4/4".
        ProgressBar1.Maximum = dtO.Rows.Count + 1
        ProgressBar1.Value = 0
        LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
        Application.DoEvents()

        Try


            Call sub_FormLoadMose(True)
            ' CLSTXT runs on Panel1 here, before the loop, and again after each saved row.
            CLSTXT(Panel1, "TextBox")

            mySQL = ""
            Try
                ' A single transaction covers every order. Any Err.Raise or exception inside jumps
                ' to the Catch that rolls back, so either all selected orders are saved or none
                ' are.
                AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction

                Dim dt20 As New DataTable
                Dim zc2 As String = ""
                Dim er2 As String = ""
                ' dt20 maps each product code to TBA011.C59, aliased as free. It is queried once
                ' for all dtP rows and then filtered per detail row instead of being queried per
                ' row.
                dtP.DefaultView.RowFilter = ""
                For i As Integer = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                    zc2 = zc2 & SqlInsert(dtP.DefaultView.ToTable.Rows(i)("商品代碼") & "", False) & ","
                Next
                If zc2.Trim <> "" Then
                    zc2 = Strings.Left(zc2, zc2.Length - 1)
                End If
                mySQL = " select A01,C59 as free from TBA011 where A01 in(" & zc2 & ")"
                dt20 = AdoConn1.GetDataTable(AdoConn1, mySQL, er2)
                ' Turning a query error into a raised error routes it to the rollback handler.
                If er2.Trim <> "" Then
                    Err.Description = er2
                    Err.Raise(1)
                End If

                ' dtO is rebuilt from a copy sorted by 日期時間, so orders are created in date-time
                ' order. The copy is taken before dtO.Clear, and dtO then refers to the new sorted
                ' table.
                Dim dtO2 As New DataTable
                dtO2 = dtO.DefaultView.ToTable
                dtO2.DefaultView.Sort = "日期時間"
                dtO.Clear()

                dtO = dtO2.DefaultView.ToTable

                ' Invariant culture keeps the slash separators literal whatever the regional
                ' settings are. This value is used as the order date whenever ComboC01 is not "B".
                Dim datenowY As String = DateTime.Now.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)

                For i As Integer = 0 To dtO.Rows.Count - 1

                    ' In "V" mode, unticked rows are skipped, but they still advance the progress
                    ' bar below.
                    If G1010.Trim.Substring(0, 1) = "V" Then
                        If Trim(dtO.Rows(i)("DL") & "") = "V" Then
                            chk001 = True
                        Else
                            chk001 = False
                        End If
                    Else
                        chk001 = True
                    End If

                    If chk001 Then


                        ' DoEvents runs only every 10th row, to keep the window responsive without
                        ' the cost of repainting per row.
                        TL1.Text = fw("處理中...") & (i + 1).ToString
                        If i Mod 10 = 0 Then
                            Application.DoEvents()
                        End If

                        ' A recipient address ending in 店, or containing 門市, is treated as a store
                        ' pickup address. Example: an address ending "…門市" takes the store branch
                        ' below.
                        Dim chk09 As Boolean = False
                        Dim ch09 As String = Trim(dtO.Rows(i)("收件地址") & "")
                        If ch09.Trim <> "" AndAlso ch09.Substring(ch09.Length - 1, 1) = fw("店") Then
                            chk09 = True
                        End If
                        ' These header boxes are blanked before each order so values from the
                        ' previous order cannot leak into this one.
                        TxtC04.Text = ""

                        TxtC86.Text = "" '表頭 檢查碼
                        TxtC87.Text = "" '表頭 備註
                        TxtC89.Text = ""

                        TxtC60.Text = "" '物流單號

                        If ch09.Contains("門市") Or chk09 Then
                            ' For the listed source flags, a store pickup address is moved into
                            ' the remark TxtC03, together with the order remark and postcode, and
                            ' the recipient postcode and address boxes are left blank. Every other
                            ' flag, and every non-store address, fills TxtC38/TxtC39 normally.
                            ' Apart from that, all three branches fill the same boxes.
                            Select Case myInfileFlag
                                Case "ruten", "shopee", "shopee_", "myacg"
                                    TxtA01.Text = ""
                                    '訂單日期
                                    If ComboC01.SelectedValue = "B" Then   '依照excel
                                        ' ComboC01 "B" takes the order date from the imported
                                        ' file. Otherwise today's date, formatted above, is used.
                                        TxtC01.Text = dtO.Rows(i)("訂購日期").ToString.Trim
                                    Else '依照系統日
                                        TxtC01.Text = datenowY

                                    End If

                                    '訂單時間
                                    TxtC02.Text = dtO.Rows(i)("時間").ToString.Trim
                                    '附註
                                    TxtC03.Text = dtO.Rows(i)("訂單備註").ToString.Trim & dtO.Rows(i)("郵遞區號").ToString.Trim & dtO.Rows(i)("收件地址").ToString.Trim

                                    '服務人員
                                    ComboC05.SelectedValue = dtO.Rows(i)("服務員").ToString.Trim

                                    '折扣(另計)
                                    TxtC35.Text = dtO.Rows(i)("折扣").ToString.Trim
                                    '運費
                                    TxtC36.Text = dtO.Rows(i)("運費").ToString.Trim
                                    '收件人
                                    TxtC37.Text = dtO.Rows(i)("收件人").ToString.Trim
                                    '收件人郵遞區號
                                    TxtC38.Text = ""
                                    '收件人地址
                                    TxtC39.Text = ""
                                    '收件人行動電話
                                    TxtC40.Text = dtO.Rows(i)("收件人行動電話").ToString.Trim
                                    '收件人電話
                                    TxtC41.Text = dtO.Rows(i)("收件人電話").ToString.Trim
                                    '訂金
                                    txtC46.Text = dtO.Rows(i)("訂金").ToString.Trim
                                    '訂購人
                                    TxtC49.Text = dtO.Rows(i)("訂購人").ToString.Trim
                                    '訂購人行動電話
                                    TxtC50.Text = dtO.Rows(i)("訂購人行動電話").ToString.Trim
                                    '訂購人電話
                                    TxtC51.Text = dtO.Rows(i)("訂購人電話").ToString.Trim
                                    '物流商
                                    TxtC59.Text = dtO.Rows(i)("物流商").ToString.Trim
                                    '物流方式
                                    TxtC62.Text = dtO.Rows(i)("物流方式").ToString.Trim
                                    '統一編號
                                    TxtC55.Text = dtO.Rows(i)("統一編號").ToString.Trim
                                    '發票抬頭
                                    TxtC56.Text = dtO.Rows(i)("發票抬頭").ToString.Trim
                                    LabelC46.Text = dtO.Rows(i)("顧客付款方式").ToString.Trim ' 顧客付款方式
                                    '收件人EMail
                                    txtC42.Text = dtO.Rows(i)("收件人EMail").ToString.Trim


                                    '貨運單號
                                    TxtC60.Text = dtO.Rows(i)("貨運單號").ToString.Trim
                                    '(V1.4 20210304增預計出貨日)
                                    txtC70.Text = dtO.Rows(i)("預計出貨日").ToString.Trim

                                    txtPS.Text = dtO.Rows(i)("txtPS").ToString.Trim
                                    txtPS1.Text = dtO.Rows(i)("txtPS1").ToString.Trim


                                    txtC72.Text = dtO.Rows(i)("物流備註1").ToString.Trim
                                    txtC73.Text = dtO.Rows(i)("物流備註2").ToString.Trim

                                    TxtC86.Text = dtO.Rows(i)("chackFlag").ToString.Trim '表頭 檢查碼
                                    TxtC87.Text = dtO.Rows(i)("系統備註").ToString.Trim '表頭 備註
                                    TxtC89.Text = dtO.Rows(i)("平台單號").ToString.Trim
                                Case Else
                                    TxtA01.Text = ""
                                    '訂單日期
                                    If ComboC01.SelectedValue = "B" Then   '依照excel
                                        TxtC01.Text = dtO.Rows(i)("訂購日期").ToString.Trim
                                    Else '依照系統日
                                        TxtC01.Text = datenowY

                                    End If

                                    '訂單時間
                                    TxtC02.Text = dtO.Rows(i)("時間").ToString.Trim
                                    '附註
                                    TxtC03.Text = dtO.Rows(i)("訂單備註").ToString.Trim

                                    '服務人員
                                    ComboC05.SelectedValue = dtO.Rows(i)("服務員").ToString.Trim

                                    '折扣(另計)
                                    TxtC35.Text = dtO.Rows(i)("折扣").ToString.Trim
                                    '運費
                                    TxtC36.Text = dtO.Rows(i)("運費").ToString.Trim
                                    '收件人
                                    TxtC37.Text = dtO.Rows(i)("收件人").ToString.Trim
                                    '收件人郵遞區號
                                    TxtC38.Text = dtO.Rows(i)("郵遞區號").ToString.Trim
                                    '收件人地址
                                    TxtC39.Text = dtO.Rows(i)("收件地址").ToString.Trim
                                    '收件人行動電話
                                    TxtC40.Text = dtO.Rows(i)("收件人行動電話").ToString.Trim
                                    '收件人電話
                                    TxtC41.Text = dtO.Rows(i)("收件人電話").ToString.Trim
                                    '訂金
                                    txtC46.Text = dtO.Rows(i)("訂金").ToString.Trim
                                    '訂購人
                                    TxtC49.Text = dtO.Rows(i)("訂購人").ToString.Trim
                                    '訂購人行動電話
                                    TxtC50.Text = dtO.Rows(i)("訂購人行動電話").ToString.Trim
                                    '訂購人電話
                                    TxtC51.Text = dtO.Rows(i)("訂購人電話").ToString.Trim
                                    '物流商
                                    TxtC59.Text = dtO.Rows(i)("物流商").ToString.Trim
                                    '貨運單號
                                    TxtC60.Text = dtO.Rows(i)("貨運單號").ToString.Trim
                                    '物流方式
                                    TxtC62.Text = dtO.Rows(i)("物流方式").ToString.Trim
                                    '統一編號
                                    TxtC55.Text = dtO.Rows(i)("統一編號").ToString.Trim
                                    '發票抬頭
                                    TxtC56.Text = dtO.Rows(i)("發票抬頭").ToString.Trim
                                    LabelC46.Text = dtO.Rows(i)("顧客付款方式").ToString.Trim ' 顧客付款方式
                                    '收件人EMail
                                    txtC42.Text = dtO.Rows(i)("收件人EMail").ToString.Trim

                                    '(V1.4 20210304增預計出貨日)
                                    txtC70.Text = dtO.Rows(i)("預計出貨日").ToString.Trim

                                    txtPS.Text = dtO.Rows(i)("txtPS").ToString.Trim
                                    txtPS1.Text = dtO.Rows(i)("txtPS1").ToString.Trim


                                    txtC72.Text = dtO.Rows(i)("物流備註1").ToString.Trim
                                    txtC73.Text = dtO.Rows(i)("物流備註2").ToString.Trim

                                    TxtC86.Text = dtO.Rows(i)("chackFlag").ToString.Trim '表頭 檢查碼
                                    TxtC87.Text = dtO.Rows(i)("系統備註").ToString.Trim '表頭 備註
                                    TxtC89.Text = dtO.Rows(i)("平台單號").ToString.Trim

                            End Select
                        Else
                            TxtA01.Text = ""
                            '訂單日期
                            If ComboC01.SelectedValue = "B" Then   '依照excel
                                TxtC01.Text = dtO.Rows(i)("訂購日期").ToString.Trim
                            Else '依照系統日
                                TxtC01.Text = datenowY

                            End If

                            '訂單時間
                            TxtC02.Text = dtO.Rows(i)("時間").ToString.Trim
                            '附註
                            TxtC03.Text = dtO.Rows(i)("訂單備註").ToString.Trim

                            '服務人員
                            ComboC05.SelectedValue = dtO.Rows(i)("服務員").ToString.Trim

                            '折扣(另計)
                            TxtC35.Text = dtO.Rows(i)("折扣").ToString.Trim
                            '運費
                            TxtC36.Text = dtO.Rows(i)("運費").ToString.Trim
                            '收件人
                            TxtC37.Text = dtO.Rows(i)("收件人").ToString.Trim
                            '收件人郵遞區號
                            TxtC38.Text = dtO.Rows(i)("郵遞區號").ToString.Trim
                            '收件人地址
                            TxtC39.Text = dtO.Rows(i)("收件地址").ToString.Trim
                            '收件人行動電話
                            TxtC40.Text = dtO.Rows(i)("收件人行動電話").ToString.Trim
                            '收件人電話
                            TxtC41.Text = dtO.Rows(i)("收件人電話").ToString.Trim
                            '訂金
                            txtC46.Text = dtO.Rows(i)("訂金").ToString.Trim
                            '訂購人
                            TxtC49.Text = dtO.Rows(i)("訂購人").ToString.Trim
                            '訂購人行動電話
                            TxtC50.Text = dtO.Rows(i)("訂購人行動電話").ToString.Trim
                            '訂購人電話
                            TxtC51.Text = dtO.Rows(i)("訂購人電話").ToString.Trim
                            '物流商
                            TxtC59.Text = dtO.Rows(i)("物流商").ToString.Trim
                            '物流方式
                            TxtC62.Text = dtO.Rows(i)("物流方式").ToString.Trim
                            '統一編號
                            TxtC55.Text = dtO.Rows(i)("統一編號").ToString.Trim
                            '發票抬頭
                            TxtC56.Text = dtO.Rows(i)("發票抬頭").ToString.Trim
                            LabelC46.Text = dtO.Rows(i)("顧客付款方式").ToString.Trim ' 顧客付款方式
                            '收件人EMail
                            txtC42.Text = dtO.Rows(i)("收件人EMail").ToString.Trim
                            '貨運單號
                            TxtC60.Text = dtO.Rows(i)("貨運單號").ToString.Trim

                            '(V1.4 20210304增預計出貨日)
                            txtC70.Text = dtO.Rows(i)("預計出貨日").ToString.Trim

                            txtPS.Text = dtO.Rows(i)("txtPS").ToString.Trim
                            txtPS1.Text = dtO.Rows(i)("txtPS1").ToString.Trim


                            txtC72.Text = dtO.Rows(i)("物流備註1").ToString.Trim
                            txtC73.Text = dtO.Rows(i)("物流備註2").ToString.Trim

                            TxtC86.Text = dtO.Rows(i)("chackFlag").ToString.Trim '表頭 檢查碼
                            TxtC87.Text = dtO.Rows(i)("系統備註").ToString.Trim '表頭 備註
                            TxtC89.Text = dtO.Rows(i)("平台單號").ToString.Trim

                        End If

                        ' TBA104 is looked up by carrier (TxtC59) and shipping method (TxtC62).
                        ' When Fun_GetData returns an empty string, TxtC77 falls back to "0".
                        Dim [Mybase] As String = ""
                        Dim sW As String = ""
                        [Mybase] = "select a.C02 from TBA104 a "
                        [Mybase] = [Mybase] & " where a.A01=" & SqlInsert(TxtC59.Text, False) & ""
                        [Mybase] = [Mybase] & " and a.A02=" & SqlInsert(TxtC62.Text, False) & ""
                        sW = Fun_GetData(AdoConn1, [Mybase])

                        If sW = "" Then
                            TxtC77.Text = "0"
                        Else
                            TxtC77.Text = sW
                        End If


                        ' mydt3 is refilled for each order from the dtP rows sharing its 編號. The
                        ' subtotal is quantity × unit price, with a blank taken as 0. Example:
                        ' quantity 3 and price 120 give 360. Non-numeric text makes the
                        ' multiplication throw, which rolls back the whole import.
                        mydt3.Clear()
                        dtP.DefaultView.RowFilter = "編號=" & "'" & dtO.Rows(i)("編號").ToString.Trim & "'"
                        For a As Integer = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                            Dim DblC04 As Double = IIf(dtP.DefaultView.ToTable.Rows(a)("商品數量").ToString.Trim = "", 0, dtP.DefaultView.ToTable.Rows(a)("商品數量").ToString.Trim) * IIf(dtP.DefaultView.ToTable.Rows(a)("商品單價").ToString.Trim = "", 0, dtP.DefaultView.ToTable.Rows(a)("商品單價").ToString.Trim)
                            Dim drs As DataRow = mydt3.NewRow
                            drs("G2D") = "DL"
                            drs("G2Image") = Nothing
                            drs("C01") = dtP.DefaultView.ToTable.Rows(a)("商品代碼").ToString.Trim
                            drs("C01Name") = dtP.DefaultView.ToTable.Rows(a)("商品名稱").ToString.Trim

                            drs("C02") = dtP.DefaultView.ToTable.Rows(a)("商品數量").ToString.Trim
                            drs("C03") = dtP.DefaultView.ToTable.Rows(a)("商品單價").ToString.Trim
                            drs("C04") = DblC04 '小計
                            ' Every imported product line gets discount rate 100. Stock, order and
                            ' purchase counters start at 0, and the text fields start blank.
                            drs("C06") = 100 '折數
                            drs("C07") = "" '備註
                            drs("C08") = "" '備註
                            drs("C10") = ""  '批號
                            drs("C05") = dtO.Rows(i)("服務員").ToString.Trim '服務人員
                            drs("C05Name") = ""
                            drs("kindid") = ""
                            drs("staffp") = 0  '傭金
                            drs("C11") = ""
                            drs("C12") = ""
                            drs("C13") = ctime4(dtP.DefaultView.ToTable.Rows(a)("序號").ToString.Trim) '時間
                            drs("C14") = 0 '小貨運
                            drs("C15") = 0 '材積
                            drs("C16") = 0
                            drs("A03") = 0
                            drs("G2Flag") = ""
                            drs("C17") = ""
                            drs("C17List") = ""
                            drs("inv") = 0
                            drs("ord") = 0
                            drs("pur") = 0
                            drs("DefAmt") = 0
                            drs("C19") = "" '母批號
                            drs("C20") = ""
                            drs("C21") = ""
                            drs("C22") = ""
                            drs("C23") = ""
                            drs("C24") = 0
                            drs("C25") = 0

                            ' free is copied from the dt20 lookup, or left blank when the code has
                            ' no TBA011 row.
                            dt20.DefaultView.RowFilter = "A01=" & "'" & Replace(dtP.DefaultView.ToTable.Rows(a)("商品代碼").ToString.Trim, "'", "''") & "'"
                            If dt20.DefaultView.Count > 0 Then
                                drs("free") = dt20.DefaultView.ToTable.Rows(0)("free") & ""
                            Else
                                drs("free") = ""
                            End If
                            dt20.DefaultView.RowFilter = ""
                            mydt3.Rows.Add(drs)
                            ' The TBA171 update runs only when pub_decDBNo is at least 10596. It
                            ' writes the product code into C01 of the row whose C02/C03 match the
                            ' line's item_id/variation_id and whose C13 is the fixed tag. Its
                            ' exceptions are swallowed, so a failure here never aborts the order.
                            Try
                                If pub_decDBNo >= 10596 Then

                                    Dim d1 As String = Trim(dtP.DefaultView.ToTable.Rows(a)("商品代碼"))
                                    Dim d2 As String = Trim(dtP.DefaultView.ToTable.Rows(a)("item_id"))
                                    Dim d3 As String = Trim(dtP.DefaultView.ToTable.Rows(a)("variation_id"))

                                    If d1.Trim <> "" Then
                                        mySQL = String.Format(" update TBA171 set C01={0}", SqlInsert(d1, False))
                                        mySQL = mySQL & String.Format(" where C02={0}", SqlInsert(d2, False))
                                        mySQL = mySQL & String.Format(" and C03={0}", SqlInsert(d3, False))
                                        mySQL = mySQL & String.Format(" and C13={0}", SqlInsert("momoshop", False))
                                    End If

                                    ' The command runs on objCmd, which carries the open
                                    ' transaction, so this update is committed or rolled back
                                    ' together with the orders.
                                    AdoConn1.objCmd.CommandText = mySQL
                                    AdoConn1.objCmd.ExecuteNonQuery()


                                End If
                            Catch ex As Exception

                            End Try

                        Next

                        ' Lines whose code has a non-blank TBA011.C51 are marked with fw("組合品") in
                        ' C17, and C17List is cleared. Only codes present in mydt3 are queried,
                        ' and a blank order yields no query.
                        Dim strQA01 As String = ""
                        Dim dt1 As New DataTable
                        strQA01 = ""

                        '組合品 20230421
                        For s As Integer = 0 To mydt3.Rows.Count - 1
                            If Trim(mydt3.Rows(s)("C01") & "") <> "" Then
                                strQA01 = strQA01 & String.Format("{0},", SqlInsert(mydt3.Rows(s)("C01").ToString.Trim, False))
                            End If
                        Next
                        If strQA01.Trim <> "" Then
                            strQA01 = strQA01.Substring(0, strQA01.Length - 1) '清掉最後一個逗號
                            mySQL = " select A01,C09 from TBA011 "
                            mySQL = mySQL & String.Format(" where A01 in({0})", strQA01)
                            mySQL = mySQL & " and C51<>''"
                            AdoConn1.objCmd.CommandText = mySQL
                            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                            AdoConn1.objAdapt.Fill(dt1)
                            ' Making A01 the primary key allows Rows.Find. Find returns Nothing
                            ' for a code not in dt1, and IndexOf(Nothing) is -1, so such lines are
                            ' left unmarked.
                            dt1.PrimaryKey = New DataColumn() {dt1.Columns("A01")}
                            If dt1.Rows.Count > 0 Then

                                For b As Integer = 0 To mydt3.Rows.Count - 1
                                    If dt1.Rows.IndexOf(dt1.Rows.Find(New Object() {mydt3.Rows(b)("C01")})) >= 0 Then
                                        mydt3.Rows(b)("C17") = fw("組合品")
                                        mydt3.Rows(b)("C17List") = ""
                                    End If
                                Next
                            End If
                        End If

                        dt1.Clear()
                        dt1.Dispose()


                        ' mydt2 is refilled from the dtS service rows of the same 編號. C03 is
                        ' service quantity × unit price, blanks count as 0, and C22 keeps the
                        ' quantity.
                        mydt2.Clear()
                        dtS.DefaultView.RowFilter = "編號=" & "'" & dtO.Rows(i)("編號").ToString.Trim & "'"
                        For s As Integer = 0 To dtS.DefaultView.ToTable.Rows.Count - 1
                            Dim DblC04 As Double = IIf(dtS.DefaultView.ToTable.Rows(s)("服務數量").ToString.Trim = "", 0, dtS.DefaultView.ToTable.Rows(s)("服務數量").ToString.Trim) * IIf(dtS.DefaultView.ToTable.Rows(s)("服務單價").ToString.Trim = "", 0, dtS.DefaultView.ToTable.Rows(s)("服務單價").ToString.Trim)
                            Dim DRs As DataRow = mydt2.NewRow
                            DRs("G1D") = "DL"
                            DRs("C01") = dtS.DefaultView.ToTable.Rows(s)("服務代碼").ToString.Trim
                            DRs("C01Name") = dtS.DefaultView.ToTable.Rows(s)("服務名稱").ToString.Trim
                            DRs("C02") = dtS.DefaultView.ToTable.Rows(s)("服務單價").ToString.Trim
                            DRs("C03") = DblC04 '小計
                            DRs("C07") = 100 '折數
                            DRs("C09") = ""
                            DRs("C10") = ""
                            DRs("G1Flag") = ""
                            DRs("C15") = ""
                            DRs("C15Name") = ""
                            DRs("C17") = "" '備註
                            DRs("C04") = dtO.Rows(i)("服務員").ToString.Trim '服務人員
                            DRs("C04Name") = ""
                            DRs("C18") = ""
                            DRs("C19") = ""
                            DRs("C20") = ctime4(dtS.DefaultView.ToTable.Rows(s)("序號").ToString.Trim)
                            DRs("C21") = 0
                            DRs("C22") = dtS.DefaultView.ToTable.Rows(s)("服務數量").ToString.Trim
                            DRs("C23") = 0
                            DRs("A03") = 0
                            DRs("G1Flag") = ""
                            DRs("DefAmt") = 0

                            mydt2.Rows.Add(DRs)
                        Next
                        ' SamMoney runs after both detail tables are filled and before the header
                        ' is saved.
                        Call SamMoney(True, True, True)

                        ' "AA"/"VV" saves through QuotationIn, and every other mode through
                        ' OrderIn. The new document number comes back in mya01 and is placed in
                        ' TxtA01. A False result or a blank number raises, which rolls back all
                        ' orders. The detail updater then receives mydt2, mydt3 and mydt4.
                        Dim mya01 As String = ""
                        If G1010.Trim = "AA" Or G1010.Trim = "VV" Then
                            If QuotationIn(Me, fm, AdoConn1, myDataFlag, mylog, myBill, mya01) = False Then
                                Err.Description = fm
                                Err.Raise(1)

                            Else
                                TxtA01.Text = mya01
                            End If
                            If TxtA01.Text.Trim = "" Then
                                Err.Description = "資料異常，請重新開啟頁面。"
                                Err.Raise(1)
                            End If

                            '明細資料 base on Orders 新增
                            If QuotationIn_DtillUpdate(Me, fm, AdoConn1, mydt2, mydt3, mydt4) = False Then
                                Err.Description = fm
                                Err.Raise(1)
                            End If
                        Else
                            If OrderIn(Me, fm, AdoConn1, myDataFlag, mylog, myBill, mya01) = False Then
                                Err.Description = fm
                                Err.Raise(1)

                            Else
                                TxtA01.Text = mya01
                            End If
                            If TxtA01.Text.Trim = "" Then
                                Err.Description = "資料異常，請重新開啟頁面。"
                                Err.Raise(1)
                            End If
                            '明細資料 base on Orders 新增
                            If OrderIn_DtillUpdate(Me, fm, AdoConn1, mydt2, mydt3, mydt4) = False Then
                                Err.Description = fm
                                Err.Raise(1)
                            End If

                        End If

                        ' Customer registration through AddCuID is skipped only for the "pcstore"
                        ' flag. ComboCUS "A" passes False, and every other choice passes True. The
                        ' customer account comes from 平台顧客帳號, and a False return aborts and rolls
                        ' back everything.
                        Select Case myInfileFlag
                            Case "pcstore"

                            Case Else
                                'shopee,shopee_,myacg,ruten,cyberbiz,fami
                                '20220125 add
                                Dim chack As Boolean = True
                                If ComboCUS.SelectedValue = "B" Then  'excel內容
                                    chack = True
                                ElseIf ComboCUS.SelectedValue = "A" Then '取代文字
                                    chack = False
                                Else
                                    chack = True
                                    If TxtC.Text.Trim <> "" Then
                                        TxtC.Text.Trim()
                                    End If

                                End If

                                If AddCuID(myInfileFlag, Me, fm, AdoConn1, chack, "【蝦皮帳號】", Trim(dtO.Rows(i)("平台顧客帳號")), "") = False Then
                                    Err.Description = fm
                                    Err.Raise(1)
                                End If

                        End Select

                        ' Panel1 is cleared again, so the next order starts with empty boxes.
                        CLSTXT(Panel1, "TextBox")

                    End If

                    ' The progress bar advances once per header row, whether imported or skipped.
                    ' DoEvents runs only on even values.
                    ProgressBar1.Value += 1
                    LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
                    If ProgressBar1.Value Mod 2 = 0 Then
                        Application.DoEvents()
                    End If
                Next
                ' The commit happens only after every row succeeded.
                AdoConn1.objCmd.Transaction.Commit()

                TL1.Visible = False
                TL1.Refresh()


                ' Reporting happens after the commit, in its own Try with an empty Catch, so a
                ' failure here cannot reach the rollback handler of an already committed
                ' transaction.
                Dim myabc As String = ""
                Try
                    If G1010.Trim = "AA" Or G1010.Trim = "VV" Then
                        myabc = "報價單"
                    Else
                        myabc = "訂單"
                    End If
                    ' In "A" mode every row became a document, so the count is dtO.Rows.Count and
                    ' the form is reset through btnClear_Click. In "V" mode the ticked count is
                    ' taken before sub_DLDtill runs. If dtO then has no rows, the form is reset;
                    ' otherwise the remaining rows are redisplayed.
                    If G1010.Trim.Substring(0, 1) = "A" Then
                        If CheckAuto.Checked = False Then
                            MsgBox_fw("匯入成功，共產生" & dtO.Rows.Count.ToString & "張" & myabc & "，您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")

                        End If
                        btnClear_Click(btnAgain, System.EventArgs.Empty)
                    Else
                        Dim my_OKsss As String = ""
                        dtO.DefaultView.RowFilter = "DL='V'"
                        my_OKsss = dtO.DefaultView.Count.ToString
                        dtO.DefaultView.RowFilter = ""
                        Call sub_DLDtill()
                        dtO.DefaultView.RowFilter = "DL='V'"
                        If dtO.Rows.Count <= 0 Then
                            dtO.DefaultView.RowFilter = ""
                            If CheckAuto.Checked = False Then
                                MsgBox_fw("匯入成功，共產生 " & my_OKsss & " 張" & myabc & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
                            End If
                            btnClear_Click(btnAgain, System.EventArgs.Empty)

                        Else
                            dtO.DefaultView.RowFilter = ""
                            ShowgvO()
                            If CheckAuto.Checked = False Then
                                MsgBox_fw("匯入成功，共產生 " & my_OKsss & " 張" & myabc & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。", MsgBoxStyle.OkOnly, "")
                            End If

                        End If
                    End If

                Catch ex As Exception

                End Try

            Catch ex As Exception
                ' Any error during the loop undoes every order saved so far, then is re-raised
                ' with the same description so the outer handler can report it.
                AdoConn1.objCmd.Transaction.Rollback()

                Err.Description = Err.Description
                Err.Raise(1)
            End Try


        Catch ex As Exception
            ' The error is shown in a message box in manual mode, and written to TL3err in auto
            ' mode.
            If CheckAuto.Checked = False Then
                MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, PuMsgHand)
            Else
                TL3err.Text = Err.Description
            End If
        Finally
            ' These run on success, on validation exit inside the Try, and on failure alike. The
            ' item-add buttons reappear only when my蝦皮商品轉入 is set.
            btnAdd.Enabled = True
            ComboC01.Enabled = True
            TL1.Visible = False

            If my蝦皮商品轉入 Then
                cmdItemAdd.Visible = True
                cmdItemAdd2.Visible = True
            End If

            Call sub_FormLoadMose(False)
            PanLoad.Visible = False
        End Try
    End Sub

End Class
