' Imports the rows shown in the preview grids into orders or quotations in the database. dtO holds
' one row per order header, and dtP and dtS hold that order's product and service lines, linked by
' the 編號 column. The handler first runs a chain of checks that can each stop it: empty preview,
' the user backing out, unmatched products, nothing selected, no confirmation, and product codes
' missing from TBA011. It then writes every chosen header inside one transaction on AdoConn1. For
' each header it fills the form's input boxes, rebuilds the detail tables mydt3 and mydt2, and
' writes the header and its details. Counts are read by setting dtO.DefaultView.RowFilter, so the
' filter is reset after each use.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports EZTSlogic

Partial Public Class frmCustOrderInput_API_momo1
    Inherits Form

    ''' <summary>
    ''' Upfile ends up holding the import mode. "C" cancels. A leading "A" takes every preview row,
    ''' and a leading "V" takes only rows whose DL column is "V". "AA" and "VV" write quotations;
    ''' any other mode writes orders. When CheckAuto is checked, every stop is silent or is reported
    ''' in TL3err instead of a message box.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim strMsg As String = ""
        Dim g As String
        Dim Title_Flag As String = "", Spare As String = "", CpFlag As Boolean = True
        ' Upfile starts as "A" and is passed to gHelp, which may replace it. In auto mode it is
        ' forced to "V" instead, so automatic runs import only the marked rows.
        Dim Upfile As String = "A"
        Dim dt As New DataTable

        ' Clears any filter left by the grid so it cannot carry into the DefaultView counts below.
        If dtO.DefaultView.RowFilter <> "" Then
            dtO.DefaultView.RowFilter = ""
        End If

        If dtO.Rows.Count = 0 Then
            If CheckAuto.Checked Then
                Exit Sub
            Else
                MsgBox_fw("預覽區無任何資料可匯入")
                Exit Sub
            End If
        End If

        ' Commits any cell still being edited in the two grids, so its value is in the tables
        ' before CheckDetailData and the filters below read them.
        gvP.EndEdit()
        gvOrder.EndEdit()
        CheckDetailData(0, True)
        dtO.DefaultView.RowFilter = ""
        Dim Temp1 As String = ""
        Dim Temp2 As String = ""
        Dim Temp3 As String = ""

        ' In interactive mode frmCOITooLs2 asks for the import mode. A False return or a "C"
        ' result both mean the user backed out, so the grid is redrawn and nothing is written.
        If CheckAuto.Checked = False Then
            Dim obj1 As New frmCOITooLs2
            obj1.Owner = Me
            If obj1.gHelp(Upfile, Left, Top, Temp1, Temp2, Temp3) Then
                ' Any value other than "C" falls through with Upfile as gHelp returned it.
                If Upfile.Trim <> "C" Then

                Else
                    ShowgvO()
                    Exit Sub
                End If
            Else
                ShowgvO()
                Exit Sub
            End If
        Else
            Upfile = "V"

        End If
        dtO.DefaultView.RowFilter = ""

        ' Rows whose 明細 equals str明細缺 block the import. In V modes only marked rows are checked,
        ' so an unmarked bad row does not stop the others.
        If Upfile.Trim.Substring(0, 1) = "A" Then
            dtO.DefaultView.RowFilter = "明細='" + str明細缺 + "'"
        Else
            dtO.DefaultView.RowFilter = "明細='" + str明細缺 + "' and DL='V'"
        End If

        ' Any match stops here, before any database call is made.
        If dtO.DefaultView.Count > 0 Then
            dtO.DefaultView.RowFilter = ""
            ShowgvO()
            If CheckAuto.Checked Then
                Exit Sub
            Else
                MsgBox_fw("匯入的資料中，有商品對應不到EzTooL內的商品(紅色資料列)" & vbCrLf2 & "請更正您EXCEL中的商品資料，或是在明細欄的" & "【" & "商品名稱" & "】" & "點2下，將正確的商品填入。")
                Exit Sub
            End If

        End If

        dtO.DefaultView.RowFilter = ""
        Dim orderCount As String = "0"
        Dim G1Count As String = "0"
        Dim QaCount As String = "0"
        Dim msg1 As String = "0"

        ' orderCount is the number of header rows to import. The other three values count the rows
        ' carrying a possible-duplicate note for orders, quotations and sales. For example, 5 rows
        ' with DL "V", 2 of them with a non-empty 可能重複訂單說明, give orderCount 5 and G1Count 2 in a V
        ' mode. The counts are integers stored in string variables.
        If Upfile.Trim.Substring(0, 1) = "A" Then
            orderCount = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = "" & "可能重複訂單說明" & "<>''"
            G1Count = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "" & "可能重複報價單說明" & "<>''"
            QaCount = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "" & "可能重複銷售單說明" & "<>''"
            msg1 = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
        Else

            dtO.DefaultView.RowFilter = "DL='V'"
            orderCount = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = "DL='V'" & " AND " & "可能重複訂單說明" & "<>''"
            G1Count = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "DL='V'" & " AND " & "可能重複報價單說明" & "<>''"
            QaCount = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""
            dtO.DefaultView.RowFilter = "DL='V'" & " AND " & "可能重複銷售單說明" & "<>''"
            msg1 = dtO.DefaultView.Count
            dtO.DefaultView.RowFilter = ""

        End If

        dtO.DefaultView.RowFilter = ""

        ' CDBL_X turns the count back into a number. Zero can only happen in a V mode with no row
        ' marked, because an empty dtO already stopped the handler above.
        If Fun_App.CDBL_X(orderCount) = 0 Then
            dtO.DefaultView.RowFilter = ""
            ShowgvO()
            If CheckAuto.Checked Then
                Exit Sub
            Else
                MsgBox_fw("請勾選資料，供轉入。")
                Exit Sub
            End If
        End If

        ' Only the {0} placeholder appears in the text. String.Format ignores the second argument,
        ' so the confirmation shows just the number of documents to create.
        If CheckAuto.Checked = False Then
            If Upfile.Trim = "AA" Or Upfile.Trim = "VV" Then
                strMsg = "本次即將匯入" & "【報價單】" & "{0}" & " 筆" & vbCrLf2
                strMsg = strMsg & "是否確認匯入?"
                strMsg = String.Format(strMsg, orderCount, QaCount)
            Else
                strMsg = "本次即將匯入" & "【訂單】" & "{0}" & " 筆 " & vbCrLf2
                strMsg = strMsg & "是否確認匯入?"
                strMsg = String.Format(strMsg, orderCount, G1Count)
            End If

            ' The dialog result is compared numerically with MsgBoxResult.No. Answering No redraws
            ' the grid and leaves all data untouched.
            If CDbl(MsgBox_fw((fw(strMsg)), MsgBoxStyle.YesNo, PuMsgHand)) = MsgBoxResult.No Then
                dtO.DefaultView.RowFilter = ""
                ShowgvO()
                Exit Sub
            End If
        End If

        Dim strTemp As String = ""

        ' Builds a comma-separated list of product codes, each passed through SqlInsert, for the
        ' TBA011 check. A modes take every dtP line. V modes take only the dtP lines whose 編號
        ' matches a marked dtO row. The trailing comma is cut off when the query is built.
        If Upfile.Trim.Substring(0, 1) = "A" Then
            For i As Integer = 0 To dtP.Rows.Count - 1
                strTemp = strTemp & SqlInsert(dtP.Rows(i)("" & "商品代碼" & "") & "", False) & ","
            Next
        Else
            For i As Integer = 0 To dtO.Rows.Count - 1
                If Fun_Days.Trim(dtO.Rows.Item(i).Item("DL") & "") = "V" Then
                    dtP.DefaultView.RowFilter = "" & "編號" & "='" & dtO.Rows.Item(i).Item("" & "編號" & "") & "" & "'"
                    For jj As Integer = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                        strTemp = strTemp & SqlInsert(dtP.DefaultView.ToTable.Rows(jj)("" & "商品代碼" & "") & "", False) & ","
                    Next
                    dtP.DefaultView.RowFilter = ""
                End If
            Next
            dt.Reset()

        End If

        '檢查商品代碼是不是存在系統中
        If strTemp.Trim <> "" Then
            Dim dt2 As New DataTable
            Dim msgstr As String = ""
            ' One query fetches A01 and C51 for all listed codes. A non-empty msgstr means the
            ' query failed, and the import stops before anything is written.
            g = " select A01,C51 from TBA011 where A01 in(" & strTemp.Substring(0, strTemp.Length - 1) & ")"
            dt2 = AdoConn1.GetDataTable(AdoConn1, g, msgstr)
            If msgstr.Trim <> "" Then
                If CheckAuto.Checked Then
                    Exit Sub
                End If
                MsgBox_fw(msgstr)
                Exit Sub
            End If

            ' Every code being imported must appear in the query result, and the first missing
            ' code stops the whole import. Quotation modes also reject any product whose C51 is
            ' non-empty, which the messages call a combination product.
            If Upfile.Trim.Substring(0, 1) = "A" Then
                For ia As Integer = 0 To dtP.Rows.Count - 1
                    ' Single quotes in a code are doubled, so the DataView filter expression stays
                    ' well-formed for codes that contain them.
                    dt2.DefaultView.RowFilter = "A01='" + Replace(dtP.Rows(ia).Item("" & "商品代碼" & "") & "", "'", "''") + "'"
                    If dt2.DefaultView.Count <= 0 Then
                        dt2.DefaultView.RowFilter = ""
                        If CheckAuto.Checked = False Then
                            MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & dtP.Rows(ia).Item("" & "商品代碼" & "") & "" & "")
                            Exit Sub
                        End If
                        TL3err.Text = "商品代碼不存在系統中!! " & vbCrLf2 & dtP.Rows(ia).Item("" & "商品代碼" & "") & ""
                        Exit Sub
                    Else

                        ' Only "AA" tests C51 in this branch, and only "VV" in the branch below,
                        ' so order imports accept products with a C51 value.
                        If Upfile.Trim = "AA" And Fun_Days.Trim(dt2.DefaultView.ToTable.Rows(0).Item("C51") & "") <> "" Then
                            If CheckAuto.Checked = False Then
                                MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & dtP.Rows(ia).Item("" & "商品代碼" & "") & "" & "")
                                Exit Sub
                            End If
                            TL3err.Text = "組合商品無法轉入報價單!! " & vbCrLf2 & dtP.Rows(ia).Item("" & "商品代碼" & "") & ""
                            Exit Sub
                        End If
                    End If
                    dt2.DefaultView.RowFilter = ""
                Next
            Else
                For ia As Integer = 0 To dtO.Rows.Count - 1
                    ' Only marked headers are checked. The dtP filter is narrowed to that header's
                    ' 編號 and reset after each header.
                    If Fun_Days.Trim(dtO.Rows(ia).Item("DL") & "") = "V" Then
                        dtP.DefaultView.RowFilter = "" & "編號" & "='" & dtO.Rows(ia).Item("" & "編號" & "") & "" & "'"
                        For ja As Integer = 0 To dtP.DefaultView.ToTable.Rows.Count - 1

                            dt2.DefaultView.RowFilter = "A01='" + Replace(dtP.DefaultView.ToTable.Rows(ja).Item("" & "商品代碼" & "") & "", "'", "''") + "'"
                            If dt2.DefaultView.Count <= 0 Then
                                dt2.DefaultView.RowFilter = ""
                                If CheckAuto.Checked = False Then
                                    MsgBox_fw("商品代碼不存在系統中!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows(ja).Item("" & "商品代碼" & "") & "" & "")
                                    Exit Sub
                                End If
                                TL3err.Text = "商品代碼不存在系統中!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows(ja).Item("" & "商品代碼" & "") & ""
                                Exit Sub

                            Else

                                If Upfile.Trim = "VV" And Fun_Days.Trim(dt2.DefaultView.ToTable.Rows(0).Item("C51") & "") <> "" Then
                                    If CheckAuto.Checked = False Then
                                        MsgBox_fw("組合商品無法轉入報價單!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows(ja).Item("" & "商品代碼" & "") & "" & "")
                                        Exit Sub
                                    End If
                                    TL3err.Text = "組合商品無法轉入報價單!! " & vbCrLf2 & dtP.DefaultView.ToTable.Rows(ja).Item("" & "商品代碼" & "") & ""
                                    Exit Sub
                                End If

                            End If

                            dt2.DefaultView.RowFilter = ""
                        Next
                    End If
                    dtP.DefaultView.RowFilter = ""
                Next
            End If

            ' The lookup table is cleared and reset before the write phase.
            dt2.Clear()
            dt2.Reset()
        Else
            ' An empty code list means none of the rows to import has product lines, so there is
            ' nothing to write.
            If CheckAuto.Checked Then
                Exit Sub
            End If
            MsgBox_fw("無任何明細，可供轉檔!!")
            Exit Sub
        End If

        ' Customer mode "C" overwrites the buyer name and phone columns with the customer chosen
        ' on the form (LabC, cell_1, cell_2). It changes only rows with DL "V", in every mode.
        ' Without a chosen customer in TxtC, the import stops.
        If ComboCUS.SelectedValue = "C" Then
            If TxtC.Text.Trim <> "" Then
                For i As Integer = 0 To dtO.Rows.Count - 1
                    If Fun_Days.Trim(dtO.Rows(i).Item(dtOColDL) & "") = "V" Then
                        dtO.Rows(i).Item(dtOCol訂購人) = LabC.Text
                        dtO.Rows(i).Item(dt0Col訂購人行動電話) = cell_1
                        dtO.Rows(i).Item(dt0Col訂購人電話) = cell_2
                    End If
                Next
            Else
                MsgBox_fw("選擇顧客資料代入某一顧客者，請在右方上選擇顧客")
                Exit Sub
            End If
        End If

        ' myDataFlag is set to 1 just before the test, so Spare is always "A" here. Both values
        ' are passed to OrderIn or QuotationIn.
        myDataFlag = 1
        If myDataFlag = 1 Then         '新增
            Spare = "A"
        End If

        ' These controls are hidden or disabled while the import runs. The Finally block restores
        ' them whether the import succeeds or fails.
        cmdItemAdd.Visible = False
        cmdItemAdd2.Visible = False
        btnAdd.Enabled = False
        ComboC01.Enabled = False

        TL1.Visible = True
        Application.DoEvents()
        PanLoad.Visible = True

        ' Maximum is one more than the number of header rows, and each row, imported or skipped,
        ' adds one. With 4 rows the maximum is 5 and the bar stops at 4.
        ProgressBar1.Maximum = dtO.Rows.Count + 1

        ProgressBar1.Value = 0
        LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count
        Application.DoEvents()

        Try
            ' sub_FormLoadMose(1) is paired with sub_FormLoadMose(0) in Finally. CLSTXT is called
            ' here and again after each written row, so each header begins from the same state of
            ' Panel1.
            sub_FormLoadMose(1)
            CLSTXT(Panel1, "TextBox")

            g = ""
            Try
                ' Every write from here to Commit shares this transaction on AdoConn1.objCmd. Any
                ' raised error lands in the inner Catch, which rolls everything back, so a failure
                ' on one row also undoes the rows already written.
                AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction
                Dim qServicelist As DataTable = New DataTable

                Dim GCP_strerr As String = "", strProductUID As String = ""

                dtP.DefaultView.RowFilter = ""
                ' This list covers every dtP line, whether its header is marked or not. The query
                ' keeps each code's C59 under the name free, for the per-line lookup further down.
                For i As Integer = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                    strProductUID = strProductUID & SqlInsert(dtP.DefaultView.ToTable.Rows(i).Item("" & "商品代碼" & "") & "", False) & ","
                Next

                If Not strProductUID.Trim = "" Then
                    strProductUID = Strings.Left(strProductUID, strProductUID.Length - 1)
                End If
                g = " select A01,C59 as free from TBA011 where A01 in(" & strProductUID & ")"

                qServicelist = AdoConn1.GetDataTable(AdoConn1, g, GCP_strerr)

                ' A lookup failure is raised as an error so that it takes the same rollback path
                ' as a write failure.
                If Not GCP_strerr.Trim = "" Then

                    Err.Description = GCP_strerr
                    Err.Raise(1)

                End If

                ' dtO is replaced by a copy sorted by 日期時間, so documents are created in
                ' chronological order. The copy must be taken before dtO.Clear() empties the old
                ' table. From here on, row indexes refer to the sorted copy.
                Dim dtOrderlist As New DataTable
                dtOrderlist = dtO.DefaultView.ToTable

                dtOrderlist.DefaultView.Sort = "日期時間"

                dtO.Clear()
                dtO = dtOrderlist.DefaultView.ToTable
                Dim AddDate As String
                Dim dtTime As DateTime = DateTime.Now()
                ' The invariant culture makes the yyyy/MM/dd text use "/" separators regardless of
                ' the machine's regional settings.
                AddDate = dtTime.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)

                For iz As Integer = 0 To dtO.Rows.Count - 1
                    ' V modes import only rows with DL "V", while A modes import every row.
                    ' Skipped rows still advance the progress bar.
                    If Upfile.Trim.Substring(0, 1) = "V" Then
                        If Fun_Days.Trim(dtO.Rows(iz).Item("DL") & "") = "V" Then
                            CpFlag = True
                        Else
                            CpFlag = False
                        End If
                    Else
                        CpFlag = True
                    End If
                    If CpFlag Then         '新增

                        TL1.Text = fw("處理中...") & (iz + 1).ToString
                        ' Letting the message loop run every tenth row keeps the form responsive
                        ' during long imports.
                        If iz Mod 10 = 0 Then
                            Application.DoEvents()
                        End If

                        ' An address counts as a store pickup when it contains 門市 or ends with 店.
                        ' For ruten, shopee, shopee_ and myacg such rows fold the postcode and
                        ' address into the order note TxtC03 and leave TxtC38/TxtC39 empty. Every
                        ' other path puts them in TxtC38/TxtC39.
                        Dim Flag_ls As Boolean = False
                        Dim ls_4_addr As String = Fun_Days.Trim(dtO.Rows(iz).Item("收件地址") & "")
                        If ls_4_addr.Trim <> "" Then
                            ' Substring(Length - 1, 1) takes the last character. The empty check
                            ' above keeps this from failing on a blank address.
                            If ls_4_addr.Substring(ls_4_addr.Length - 1, 1) = fw("店") Then
                                Flag_ls = True
                            End If
                        End If
                        ' Every branch below refills these boxes from the row except TxtC04, which
                        ' stays blank.
                        TxtC04.Text = ""
                        TxtC86.Text = ""
                        TxtC87.Text = ""
                        TxtC89.Text = ""
                        TxtC60.Text = ""
                        If ls_4_addr.Contains("門市") Or Flag_ls Then
                            Select Case myInfileFlag
                                Case "ruten", "shopee", "shopee_", "myacg"
                                    TxtA01.Text = ""
                                    ' ComboC01 "B" keeps the row's own 訂購日期; any other choice
                                    ' stamps the order with today's AddDate.
                                    If ComboC01.SelectedValue = "B" Then
                                        TxtC01.Text = dtO.Rows(iz).Item("訂購日期").ToString.Trim
                                    Else
                                        TxtC01.Text = AddDate
                                    End If

                                    TxtC02.Text = dtO.Rows(iz).Item("時間").ToString.Trim
                                    ' The note, the postcode and the address are joined with no
                                    ' separator. For example, note "N", postcode "100" and address
                                    ' "A店" give "N100A店".
                                    TxtC03.Text = dtO.Rows(iz).Item("訂單備註").ToString.Trim & dtO.Rows(iz).Item("郵遞區號").ToString.Trim & dtO.Rows(iz).Item("收件地址").ToString.Trim
                                    ComboC05.SelectedValue = dtO.Rows(iz).Item("服務員").ToString.Trim

                                    TxtC35.Text = dtO.Rows(iz).Item("折扣").ToString.Trim
                                    TxtC36.Text = dtO.Rows(iz).Item("運費").ToString.Trim
                                    TxtC37.Text = dtO.Rows(iz).Item("收件人").ToString.Trim

                                    TxtC38.Text = ""
                                    TxtC39.Text = ""

                                    TxtC40.Text = dtO.Rows(iz).Item("收件人行動電話").ToString.Trim
                                    TxtC41.Text = dtO.Rows(iz).Item("收件人電話").ToString.Trim
                                    txtC46.Text = dtO.Rows(iz).Item("訂金").ToString.Trim

                                    TxtC49.Text = dtO.Rows(iz).Item("訂購人").ToString.Trim
                                    TxtC50.Text = dtO.Rows(iz).Item("訂購人行動電話").ToString.Trim
                                    TxtC51.Text = dtO.Rows(iz).Item("訂購人電話").ToString.Trim

                                    TxtC59.Text = dtO.Rows(iz).Item("物流商").ToString.Trim
                                    TxtC62.Text = dtO.Rows(iz).Item("物流方式").ToString.Trim
                                    TxtC55.Text = dtO.Rows(iz).Item("統一編號").ToString.Trim
                                    TxtC56.Text = dtO.Rows(iz).Item("發票抬頭").ToString.Trim
                                    LabelC46.Text = dtO.Rows(iz).Item("顧客付款方式").ToString.Trim
                                    txtC42.Text = dtO.Rows(iz).Item("收件人EMail").ToString.Trim

                                    TxtC60.Text = dtO.Rows(iz).Item("貨運單號").ToString.Trim
                                    txtC70.Text = dtO.Rows(iz).Item("預計出貨日").ToString.Trim

                                    txtPS.Text = dtO.Rows(iz).Item("txtPS").ToString.Trim
                                    txtPS1.Text = dtO.Rows(iz).Item("txtPS1").ToString.Trim

                                    txtC72.Text = dtO.Rows(iz).Item("物流備註1").ToString.Trim
                                    txtC73.Text = dtO.Rows(iz).Item("物流備註2").ToString.Trim
                                    TxtC86.Text = dtO.Rows(iz).Item("chackFlag").ToString.Trim
                                    TxtC87.Text = dtO.Rows(iz).Item("系統備註").ToString.Trim
                                    TxtC89.Text = dtO.Rows(iz).Item("平台單號").ToString.Trim

                                ' Store-pickup rows from the other sources fill the same boxes as
                                ' the non-pickup path below.
                                Case Else
                                    TxtA01.Text = ""
                                    If ComboC01.SelectedValue = "B" Then
                                        TxtC01.Text = dtO.Rows(iz).Item("訂購日期").ToString.Trim

                                    Else
                                        TxtC01.Text = AddDate
                                    End If

                                    TxtC02.Text = dtO.Rows(iz).Item("時間").ToString.Trim
                                    TxtC03.Text = dtO.Rows(iz).Item("訂單備註").ToString.Trim
                                    ComboC05.SelectedValue = dtO.Rows(iz).Item("服務員").ToString.Trim

                                    TxtC35.Text = dtO.Rows(iz).Item("折扣").ToString.Trim
                                    TxtC36.Text = dtO.Rows(iz).Item("運費").ToString.Trim
                                    TxtC37.Text = dtO.Rows(iz).Item("收件人").ToString.Trim

                                    TxtC38.Text = dtO.Rows(iz).Item("郵遞區號").ToString.Trim
                                    TxtC39.Text = dtO.Rows(iz).Item("收件地址").ToString.Trim

                                    TxtC40.Text = dtO.Rows(iz).Item("收件人行動電話").ToString.Trim
                                    TxtC41.Text = dtO.Rows(iz).Item("收件人電話").ToString.Trim
                                    txtC46.Text = dtO.Rows(iz).Item("訂金").ToString.Trim

                                    TxtC49.Text = dtO.Rows(iz).Item("訂購人").ToString.Trim
                                    TxtC50.Text = dtO.Rows(iz).Item("訂購人行動電話").ToString.Trim
                                    TxtC51.Text = dtO.Rows(iz).Item("訂購人電話").ToString.Trim
                                    TxtC59.Text = dtO.Rows(iz).Item("物流商").ToString.Trim
                                    TxtC60.Text = dtO.Rows(iz).Item("貨運單號").ToString.Trim
                                    TxtC62.Text = dtO.Rows(iz).Item("物流方式").ToString.Trim
                                    TxtC55.Text = dtO.Rows(iz).Item("統一編號").ToString.Trim
                                    TxtC56.Text = dtO.Rows(iz).Item("發票抬頭").ToString.Trim
                                    LabelC46.Text = dtO.Rows(iz).Item("顧客付款方式").ToString.Trim
                                    txtC42.Text = dtO.Rows(iz).Item("收件人EMail").ToString.Trim

                                    txtC70.Text = dtO.Rows(iz).Item("預計出貨日").ToString.Trim

                                    txtPS.Text = dtO.Rows(iz).Item("txtPS").ToString.Trim
                                    txtPS1.Text = dtO.Rows(iz).Item("txtPS1").ToString.Trim

                                    txtC72.Text = dtO.Rows(iz).Item("物流備註1").ToString.Trim
                                    txtC73.Text = dtO.Rows(iz).Item("物流備註2").ToString.Trim
                                    TxtC86.Text = dtO.Rows(iz).Item("chackFlag").ToString.Trim
                                    TxtC87.Text = dtO.Rows(iz).Item("系統備註").ToString.Trim
                                    TxtC89.Text = dtO.Rows(iz).Item("平台單號").ToString.Trim

                            End Select
                        Else
                            ' Non-pickup rows copy the postcode and address into their own boxes
                            ' and keep the order note as it is.
                            TxtA01.Text = ""
                            If ComboC01.SelectedValue = "B" Then
                                TxtC01.Text = dtO.Rows(iz).Item("訂購日期").ToString.Trim
                            Else
                                TxtC01.Text = AddDate
                            End If
                            TxtC02.Text = dtO.Rows(iz).Item("時間").ToString.Trim
                            TxtC03.Text = dtO.Rows(iz).Item("訂單備註").ToString.Trim
                            ComboC05.SelectedValue = dtO.Rows(iz).Item("服務員").ToString.Trim

                            TxtC35.Text = dtO.Rows(iz).Item("折扣").ToString.Trim
                            TxtC36.Text = dtO.Rows(iz).Item("運費").ToString.Trim
                            TxtC37.Text = dtO.Rows(iz).Item("收件人").ToString.Trim

                            TxtC38.Text = dtO.Rows(iz).Item("郵遞區號").ToString.Trim
                            TxtC39.Text = dtO.Rows(iz).Item("收件地址").ToString.Trim

                            TxtC40.Text = dtO.Rows(iz).Item("收件人行動電話").ToString.Trim
                            TxtC41.Text = dtO.Rows(iz).Item("收件人電話").ToString.Trim
                            txtC46.Text = dtO.Rows(iz).Item("訂金").ToString.Trim

                            TxtC49.Text = dtO.Rows(iz).Item("訂購人").ToString.Trim
                            TxtC50.Text = dtO.Rows(iz).Item("訂購人行動電話").ToString.Trim
                            TxtC51.Text = dtO.Rows(iz).Item("訂購人電話").ToString.Trim
                            TxtC59.Text = dtO.Rows(iz).Item("物流商").ToString.Trim
                            TxtC62.Text = dtO.Rows(iz).Item("物流方式").ToString.Trim
                            TxtC55.Text = dtO.Rows(iz).Item("統一編號").ToString.Trim
                            TxtC56.Text = dtO.Rows(iz).Item("發票抬頭").ToString.Trim
                            LabelC46.Text = dtO.Rows(iz).Item("顧客付款方式").ToString.Trim
                            txtC42.Text = dtO.Rows(iz).Item("收件人EMail").ToString.Trim

                            TxtC60.Text = dtO.Rows(iz).Item("貨運單號").ToString.Trim
                            txtC70.Text = dtO.Rows(iz).Item("預計出貨日").ToString.Trim

                            txtPS.Text = dtO.Rows(iz).Item("txtPS").ToString.Trim
                            txtPS1.Text = dtO.Rows(iz).Item("txtPS1").ToString.Trim

                            txtC72.Text = dtO.Rows(iz).Item("物流備註1").ToString.Trim
                            txtC73.Text = dtO.Rows(iz).Item("物流備註2").ToString.Trim
                            TxtC86.Text = dtO.Rows(iz).Item("chackFlag").ToString.Trim
                            TxtC87.Text = dtO.Rows(iz).Item("系統備註").ToString.Trim
                            TxtC89.Text = dtO.Rows(iz).Item("平台單號").ToString.Trim

                        End If

                        ' TxtC77 takes C02 from the TBA104 row that matches the logistics provider
                        ' and method just placed in TxtC59 and TxtC62. An empty result becomes
                        ' "0".
                        Dim constr1 As String = ""
                        Dim Str2 As String = ""
                        constr1 = "select a.C02 from TBA104 a "
                        constr1 = constr1 & " where a.A01=" & SqlInsert(TxtC59.Text, False)
                        constr1 = constr1 & " and a.A02=" & SqlInsert(TxtC62.Text, False)
                        Str2 = Fun_Days.Fun_GetData(AdoConn1, constr1)
                        If Str2 = "" Then
                            TxtC77.Text = "0"
                        Else
                            TxtC77.Text = Str2
                        End If

                        ' mydt3 is rebuilt for this header from the dtP lines with the same 編號.
                        ' C04 is quantity × unit price, with a blank value counting as 0, so
                        ' quantity 3 and price 120 give 360. C06 is fixed at 100, and C13 comes
                        ' from the line's 序號 via ctime4.
                        mydt3.Clear()
                        dtP.DefaultView.RowFilter = "編號='" & dtO.Rows(iz).Item("編號").ToString.Trim & "'"
                        For j As Integer = 0 To dtP.DefaultView.ToTable.Rows.Count - 1
                            Dim dbl1 As Double = (IIf(dtP.DefaultView.ToTable.Rows(j).Item("" & "商品數量" & "").ToString.Trim = "", 0, dtP.DefaultView.ToTable.Rows(j).Item("" & "商品數量" & "").ToString.Trim) * IIf(dtP.DefaultView.ToTable.Rows(j).Item("" & "商品單價" & "").ToString.Trim = "", 0, dtP.DefaultView.ToTable.Rows(j).Item("" & "商品單價" & "").ToString.Trim))

                            Dim MyRows As DataRow = mydt3.NewRow
                            MyRows.Item("G2D") = "DL"
                            MyRows.Item("G2Image") = Nothing
                            MyRows.Item("C01") = dtP.DefaultView.ToTable.Rows(j).Item("" & "商品代碼" & "").ToString.Trim

                            MyRows.Item("C01Name") = dtP.DefaultView.ToTable.Rows(j).Item("" & "商品名稱" & "").ToString.Trim
                            MyRows.Item("C02") = dtP.DefaultView.ToTable.Rows(j).Item("" & "商品數量" & "").ToString.Trim
                            MyRows.Item("C03") = dtP.DefaultView.ToTable.Rows(j).Item("" & "商品單價" & "").ToString.Trim
                            MyRows.Item("C04") = dbl1

                            MyRows.Item("C06") = 100

                            MyRows.Item("C07") = ""
                            MyRows.Item("C08") = ""
                            MyRows.Item("C10") = ""
                            MyRows.Item("C05") = dtO.Rows(iz).Item("服務員").ToString.Trim
                            MyRows.Item("C05Name") = ""
                            MyRows.Item("kindid") = ""

                            MyRows.Item("staffp") = 0

                            MyRows.Item("C11") = ""
                            MyRows.Item("C12") = ""

                            MyRows.Item("C13") = Fun_Days.ctime4(CDbl(dtP.DefaultView.ToTable.Rows(j).Item("" & "序號" & "").ToString.Trim))

                            MyRows.Item("C14") = 0
                            MyRows.Item("C15") = 0

                            MyRows.Item("C16") = 0

                            MyRows.Item("A03") = 0

                            MyRows.Item("G2Flag") = ""
                            MyRows.Item("C17") = ""
                            MyRows.Item("C17List") = ""

                            MyRows.Item("inv") = 0
                            MyRows.Item("ord") = 0
                            MyRows.Item("pur") = 0

                            MyRows.Item("DefAmt") = 0

                            MyRows.Item("C19") = ""
                            MyRows.Item("C20") = ""
                            MyRows.Item("C21") = ""
                            MyRows.Item("C22") = ""
                            MyRows.Item("C23") = ""
                            MyRows.Item("C24") = 0
                            MyRows.Item("C25") = 0

                            ' free is copied from the C59 lookup made before the loop. A code
                            ' without a match gets an empty string.
                            qServicelist.DefaultView.RowFilter = "A01='" & Replace(dtP.DefaultView.ToTable.Rows(j).Item("" & "商品代碼" & "").ToString.Trim, "'", "''") & "'"
                            If qServicelist.DefaultView.Count > 0 Then
                                MyRows.Item("free") = qServicelist.DefaultView.ToTable.Rows(0).Item("free") & ""
                            Else
                                MyRows.Item("free") = ""
                            End If
                            qServicelist.DefaultView.RowFilter = ""

                            mydt3.Rows.Add(MyRows)
                            ' When pub_decDBNo is at least 10596, the TBA171 row matching the
                            ' line's item_id, variation_id and the fixed C13 tag gets this product
                            ' code in C01. The command runs inside the import transaction, and the
                            ' empty Catch keeps a failure here from stopping the order.
                            Try
                                If pub_decDBNo >= 10596 Then
                                    Dim product_code As String = Fun_Days.Trim(dtP.DefaultView.ToTable.Rows(j).Item("商品代碼"))
                                    Dim item_id As String = Fun_Days.Trim(dtP.DefaultView.ToTable.Rows(j).Item("item_id"))
                                    Dim variation_id As String = Fun_Days.Trim(dtP.DefaultView.ToTable.Rows(j).Item("variation_id"))
                                    If Not product_code.Trim = "" Then
                                        g = String.Format(" update TBA171 set C01={0}", SqlInsert(product_code, False))
                                        g = g & String.Format(" where C02={0}", SqlInsert(item_id, False))
                                        g = g & String.Format(" and C03={0}", SqlInsert(variation_id, False))
                                        g = g & String.Format(" and C13={0}", SqlInsert("momoshop", False))
                                    End If
                                    AdoConn1.objCmd.CommandText = g
                                    AdoConn1.objCmd.ExecuteNonQuery()
                                End If
                            Catch azx As Exception
                            End Try

                        Next

                        ' Codes in mydt3 whose TBA011 row has a non-empty C51 get C17 set to 組合品
                        ' and C17List cleared.
                        Dim tmp_str1 As String = ""
                        Dim dt_mydt3_HasCombo As New DataTable
                        tmp_str1 = ""
                        For ixa As Integer = 0 To mydt3.Rows.Count - 1

                            If Not Fun_Days.Trim(mydt3.Rows(ixa).Item("C01") & "") = "" Then
                                tmp_str1 = tmp_str1 & String.Format("{0},", SqlInsert(mydt3.Rows(ixa).Item("C01").ToString.Trim, False))

                            End If
                        Next

                        If Not tmp_str1.Trim = "" Then
                            tmp_str1 = tmp_str1.Substring(0, tmp_str1.Length - 1)
                            g = " select A01,C09 from TBA011 "
                            g = g & String.Format(" where A01 in({0})", tmp_str1)
                            g = g & " and C51<>''"
                            AdoConn1.objCmd.CommandText = g
                            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                            AdoConn1.objAdapt.Fill(dt_mydt3_HasCombo)
                            ' The primary key on A01 lets Rows.Find match codes. Find returns
                            ' Nothing for codes with no C51 row, IndexOf of Nothing gives -1, and
                            ' those lines stay unchanged.
                            dt_mydt3_HasCombo.PrimaryKey = New DataColumn() {dt_mydt3_HasCombo.Columns("A01")}

                            If dt_mydt3_HasCombo.Rows.Count > 0 Then
                                For ixs As Integer = 0 To mydt3.Rows.Count - 1
                                    If dt_mydt3_HasCombo.Rows.IndexOf(dt_mydt3_HasCombo.Rows.Find(mydt3.Rows(ixs).Item("C01"))) >= 0 Then
                                        mydt3.Rows(ixs).Item("C17") = fw("組合品")
                                        mydt3.Rows(ixs).Item("C17List") = ""

                                    End If
                                Next

                            End If
                        End If
                        dt_mydt3_HasCombo.Clear()
                        dt_mydt3_HasCombo.Dispose()

                        ' mydt2 is rebuilt the same way from the dtS service lines for this
                        ' header. C03 is quantity × unit price, with blanks as 0; C22 keeps the
                        ' quantity and C20 the converted 序號.
                        mydt2.Clear()
                        dtS.DefaultView.RowFilter = "編號='" & dtO.Rows(iz).Item("編號").ToString.Trim & "'"
                        For j As Integer = 0 To dtS.DefaultView.ToTable.Rows.Count - 1
                            Dim dbl1 As Double = (IIf(dtS.DefaultView.ToTable.Rows(j).Item("" & "服務數量" & "").ToString.Trim = "", 0, dtS.DefaultView.ToTable.Rows(j).Item("" & "服務數量" & "").ToString.Trim) * IIf(dtS.DefaultView.ToTable.Rows(j).Item("" & "服務單價" & "").ToString.Trim = "", 0, dtS.DefaultView.ToTable.Rows(j).Item("" & "服務單價" & "").ToString.Trim))

                            Dim MyRows As DataRow = mydt2.NewRow()
                            MyRows.Item("G1D") = "DL"
                            MyRows.Item("C01") = dtS.DefaultView.ToTable.Rows(j).Item("" & "服務代碼" & "").ToString.Trim

                            MyRows.Item("C01Name") = dtS.DefaultView.ToTable.Rows(j).Item("" & "服務名稱" & "").ToString.Trim
                            MyRows.Item("C02") = dtS.DefaultView.ToTable.Rows(j).Item("" & "服務單價" & "").ToString.Trim
                            MyRows.Item("C03") = dbl1
                            MyRows.Item("C07") = 100
                            MyRows.Item("C09") = ""
                            MyRows.Item("C10") = ""
                            MyRows.Item("G1Flag") = ""
                            MyRows.Item("C15") = ""
                            MyRows.Item("C15Name") = ""
                            MyRows.Item("C17") = ""
                            MyRows.Item("C04") = dtO.Rows(iz).Item("服務員").ToString.Trim
                            MyRows.Item("C04Name") = ""
                            MyRows.Item("C18") = ""
                            MyRows.Item("C19") = ""
                            MyRows.Item("C20") = Fun_Days.ctime4(CDbl(dtS.DefaultView.ToTable.Rows(j).Item("" & "序號" & "").ToString.Trim))

                            MyRows.Item("C21") = 0

                            MyRows.Item("C22") = dtS.DefaultView.ToTable.Rows(j).Item("" & "服務數量" & "").ToString.Trim
                            MyRows.Item("C23") = 0

                            MyRows.Item("A03") = 0

                            MyRows.Item("G1Flag") = ""
                            MyRows.Item("DefAmt") = 0
                            mydt2.Rows.Add(MyRows)
                        Next
                        ' SamMoney runs after both detail tables are filled and before the header
                        ' is written.
                        SamMoney(True, True, True)

                        Dim strA01 As String = ""
                        ' Quotation modes write a quotation and all others an order. The header
                        ' call returns the new number in strA01. A False return or an empty number
                        ' raises an error, which rolls back the whole import. The detail call then
                        ' writes mydt2, mydt3 and mydt4 against that header.
                        If Upfile.Trim = "AA" Or Upfile.Trim = "VV" Then
                            If QuotationIn(Me, strMsg, AdoConn1, myDataFlag, Title_Flag, Spare, strA01) Then
                                TxtA01.Text = strA01
                            Else
                                Err.Description = strMsg
                                Err.Raise(1)
                            End If

                            If TxtA01.Text.Trim = "" Then
                                Err.Description = "資料異常，請重新開啟頁面。"
                                Err.Raise(1)
                            End If

                            If Not QuotationIn_DtillUpdate(Me, strMsg, AdoConn1, mydt2, mydt3, mydt4) Then
                                Err.Description = strMsg
                                Err.Raise(1)
                            End If

                        Else
                            If OrderIn(Me, strMsg, AdoConn1, myDataFlag, Title_Flag, Spare, strA01) Then
                                TxtA01.Text = strA01
                            Else
                                Err.Description = strMsg
                                Err.Raise(1)
                            End If

                            If TxtA01.Text.Trim = "" Then
                                Err.Description = "資料異常，請重新開啟頁面。"
                                Err.Raise(1)
                            End If

                            If Not OrderIn_DtillUpdate(Me, strMsg, AdoConn1, mydt2, mydt3, mydt4) Then
                                Err.Description = strMsg
                                Err.Raise(1)
                            End If

                        End If

                        ' Every source except pcstore then records the buyer through AddCuID,
                        ' using the row's 平台顧客帳號. ComboCUS "A" passes False; "B" and any other
                        ' value pass True.
                        Select Case myInfileFlag
                            Case "pcstore"

                            Case Else
                                Dim CID_Flag As Boolean = True

                                If ComboCUS.SelectedValue = "B" Then
                                    CID_Flag = True
                                ElseIf ComboCUS.SelectedValue = "A" Then
                                    CID_Flag = False
                                Else
                                    CID_Flag = True
                                    If TxtC.Text.Trim <> "" Then
                                        Dim ID_CID_Flag As String = TxtC.Text.Trim
                                    End If
                                End If
                                If Not AddCuID(myInfileFlag, Me, strMsg, AdoConn1, CID_Flag, "【蝦皮帳號】", Fun_Days.Trim(dtO.Rows(iz).Item("平台顧客帳號")), "") Then
                                    Err.Description = strMsg
                                    Err.Raise(1)
                                End If

                        End Select

                        ' The inputs are cleared after each written header so that values from
                        ' this row cannot reach the next one.
                        CLSTXT(Panel1, "TextBox")
                    End If

                    ' The progress text shows rows processed out of all header rows. The message
                    ' loop runs on every second step.
                    ProgressBar1.Value += 1
                    LabLoad.Text = ProgressBar1.Value & "/" & dtO.Rows.Count

                    If ProgressBar1.Value Mod 2 = 0 Then
                        Application.DoEvents()
                    End If

                Next

                ' The commit is reached only after every chosen row has been written without a
                ' raised error.
                AdoConn1.objCmd.Transaction.Commit()
                TL1.Visible = False
                TL1.Refresh()

                Dim Upfile_msg As String = ""

                ' Errors in this reporting block are caught here, after the commit. They therefore
                ' never reach the Catch below, which would try to roll back a transaction already
                ' committed.
                Try

                    If Upfile.Trim = "AA" Or Upfile.Trim = "VV" Then
                        Upfile_msg = "報價單"
                    Else
                        Upfile_msg = "訂單"
                    End If

                    ' A modes report the row count of dtO and clear the form through
                    ' btnClear_Click. V modes take strCount before sub_DLDtill runs. If dtO is
                    ' then empty, the form is cleared; otherwise the grid is redrawn with the
                    ' remaining rows.
                    If Upfile.Trim.Substring(0, 1) = "A" Then
                        If CheckAuto.Checked = False Then
                            MsgBox_fw("匯入成功，共產生" & dtO.Rows.Count.ToString & "張" & Upfile_msg & "，您可使用【查詢】找到您所匯入的資料。")
                        End If
                        Me.btnClear_Click(btnAgain, System.EventArgs.Empty)
                    Else
                        Dim strCount As String = ""
                        dtO.DefaultView.RowFilter = "DL='V'"
                        strCount = dtO.DefaultView.Count.ToString
                        dtO.DefaultView.RowFilter = ""
                        sub_DLDtill()
                        dtO.DefaultView.RowFilter = "DL='V'"

                        If dtO.Rows.Count <= 0 Then
                            dtO.DefaultView.RowFilter = ""
                            If CheckAuto.Checked = False Then
                                MsgBox_fw("匯入成功，共產生 " & strCount & " 張" & Upfile_msg & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。")
                            End If
                            Me.btnClear_Click(btnAgain, System.EventArgs.Empty)

                        Else
                            dtO.DefaultView.RowFilter = ""
                            ShowgvO()
                            If CheckAuto.Checked = False Then
                                MsgBox_fw("匯入成功，共產生 " & strCount & " 張" & Upfile_msg & vbCrLf2 & "您可使用【查詢】找到您所匯入的資料。")
                            End If

                        End If
                    End If
                Catch ex As Exception
                End Try

            Catch ex As Exception

                ' Rolls back every row written so far and raises again with the same description,
                ' so the outer Catch can report it.
                AdoConn1.objCmd.Transaction.Rollback()
                Err.Description = Err.Description
                Err.Raise(1)

            End Try

        Catch ex As Exception
            ' The outer handler shows the error in a message box, or in TL3err when running
            ' automatically.
            If CheckAuto.Checked = False Then
                MsgBox_fw(Err.Description, , PuMsgHand)
            Else
                TL3err.Text = Err.Description
            End If
        Finally
            ' The controls are restored after every outcome. The two item buttons come back only
            ' when my蝦皮商品轉入 is set.
            btnAdd.Enabled = True
            ComboC01.Enabled = True
            TL1.Visible = False
            If my蝦皮商品轉入 Then
                cmdItemAdd.Visible = True
                cmdItemAdd2.Visible = True
            End If
            sub_FormLoadMose(0)
            PanLoad.Visible = False
        End Try

    End Sub

End Class
