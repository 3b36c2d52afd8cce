' Pulls a shop's product list from the Shopee API into the form, and also handles the item grid,
' the item photo and shop selection. fun_讀取蝦皮API checks the chosen shop and an optional date
' range, then pages through GetItemsList 100 items at a time and calls GetItemDetail for each
' item. Each item with no variations becomes one row, and each variation of any other item becomes
' its own row. Every row is added to my_tbitem and also passed alone in a one-row table to
' mydt2蝦皮API, whose str廠商 value is collected into mystrA01_In. The checkboxes in column 0 of
' DataGridView4 feed count_fun, and picup_sql uses that count to save the photo either for the
' txtA01 item or for each checked row.
Partial Public Class frmItemAddshopee2_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False when the error text contains ":5010,", and also on any exception; otherwise it
    ''' returns True. referrmsg starts as the raw error text. For 5010 it is replaced by a prompt
    ''' naming the option SKU when l_variation_id &gt; 0, or the main SKU when it is 0 or less.
    ''' Example: "…:5010,…" with id 0 gives the 主商品貨號 prompt and False.
    ''' </summary>
    Private Function pri_chack_error(ByVal by蝦皮error As String, ByVal l_variation_id As Long, ByRef referrmsg As String) As Boolean
        Try
            referrmsg = by蝦皮error
            If InStr(by蝦皮error, ":5010,") > 0 Then
                If l_variation_id > 0 Then
                    referrmsg = ",請至蝦皮官網輸入該商品:【商品選項貨號】"
                Else
                    referrmsg = ",請至蝦皮官網輸入該商品:【主商品貨號】"
                End If
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' A date filter is applied only when both strDay1 and strDay2 are non-blank. The checks
    ''' themselves read Day1.Text and Day2.Text. Failures are raised with Err.Raise so that the
    ''' Catch shows Err.Description. The function returns True on every path, including errors and
    ''' cancellation.
    ''' </summary>
    Private Function fun_讀取蝦皮API(ByVal strDay1 As String, ByVal strDay2 As String) As Boolean
        Dim l_shop_id As Long
        Dim msg As String, my_dt As DataTable
        Dim int_item As Integer, l_item_卡數 As Integer, l_item_self As Integer
        Dim my_response As New ShopeeSDK.Models.Item.GetItemsListResponse, myitem As New ShopeeSDK.Models.Item.GetItemsListResponse.Item
        Dim my_res_detail As New ShopeeSDK.Models.Item.GetItemDetailResponse, myitem_detail As New ShopeeSDK.Models.Item.GetItemDetailResponse.DetailItem
        Dim myvariation As New ShopeeSDK.Models.Item.GetItemDetailResponse.DetailItem.Variation
        ' my_dt never holds more than the current row when it reaches mydt2蝦皮API. Its column names
        ' match those written into my_tbitem.
        my_dt = New DataTable()
        my_dt.Columns.Add("sn", GetType(String)) '序號
        my_dt.Columns.Add("item_id", GetType(String)) '蝦皮商品編號
        my_dt.Columns.Add("item_sku", GetType(String)) '商品貨號
        my_dt.Columns.Add("item_name", GetType(String)) '商品名稱
        my_dt.Columns.Add("variation_id", GetType(String)) '蝦皮商品選項編號
        my_dt.Columns.Add("variation_sku", GetType(String)) '客戶自訂的商品選項貨號
        my_dt.Columns.Add("variation_name", GetType(String)) '規格名稱
        my_dt.Columns.Add("price", GetType(String)) '原價
        Try
            '先取得【shop_id】
            l_shop_id = 0
            msg = ""
            ' Appending "" turns a Nothing SelectedValue into an empty string, so Trim can run
            ' safely.
            If Trim(ComboAPID.SelectedValue & "") = "" Then
                Err.Description = "必須選擇畫面上【蝦皮商店】" & vbCrLf2 & "才能【取得商品】"
                Err.Raise(1)
            Else
                If ComboAPID.Items.Count <= 0 Then
                    msg = "請先至畫面上方【進階設定】【平台設定】" & vbCrLf2 & "輸入您的蝦皮商店ID" & vbCrLf2 & "執行【商店授權】"
                    Err.Description = msg
                    Err.Raise(1)
                Else
                    If Trim(ComboAPID.SelectedValue & "") = "" Then
                        msg = "必須選擇畫面上【蝦皮商店】" & vbCrLf2 & "才能【取得商品】"
                        Err.Description = msg
                        Err.Raise(1)
                    End If
                    ' The shop ID is also stored as text in the form-level my商店號碼.
                    l_shop_id = Convert.ToInt64(DEC_X(ComboAPID.SelectedValue))
                    my商店號碼 = l_shop_id.ToString
                End If
            End If
            'string partnerId, long shopId, string partnerKey
            Dim my_shopee As ShopeeSDK.Client
            ' The client is created with partner ID 0, the selected shop and the PartnerKey from
            ' the Shopee section of the ini settings.
            my_shopee = New ShopeeSDK.Client(0, l_shop_id, ini_get("Shopee", "PartnerKey", ""))

            Dim l_offset As Integer
            Dim int_nn As Integer

            Dim s_day1 As String
            Dim l_day1_unix As Long, l_day2_unix As Long
            s_day1 = ""
            l_day1_unix = 0
            l_day2_unix = 0

            l_offset = 0
            If strDay1.Trim <> "" And strDay2.Trim <> "" Then
                If IsDate(Day1.Text) = False Then
                    Err.Description = "日期格式請輸入正確"
                    Err.Raise(1)
                End If
                If IsDate(Day2.Text) = False Then
                    Err.Description = "日期格式請輸入正確"
                    Err.Raise(1)
                End If
                ' The absolute day difference must be below 15. Example: the 1st to the 15th
                ' differs by 14 and passes, while the 1st to the 16th differs by 15 and is
                ' rejected. Abs lets reversed ranges reach this check, and the next check then
                ' rejects any end date before the start date.
                If Math.Abs(DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text))) >= 15 Then
                    Err.Description = "【蝦皮官方】規範,日期區間最大 15 天"
                    Err.Raise(1)
                End If
                If DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text)) < 0 Then
                    Err.Description = "日期區間 終止小於起始日"
                    Err.Raise(1)
                End If

                ' The start is moved to 00:00:00 and the end to 23:59:59, so both boundary days
                ' are fully included before ToUnixTime converts them.
                s_day1 = Date.Parse(Day1.Text).ToString("yyyy/MM/dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture)
                Dim s_day2 As String
                s_day2 = Date.Parse(Day2.Text).ToString("yyyy/MM/dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture)
                l_day1_unix = ToUnixTime(s_day1)
                l_day2_unix = ToUnixTime(s_day2)
            Else
                l_day1_unix = 0
                l_day2_unix = 0
            End If
            ' Zero for both bounds means no filter, so Nothing is passed for the times. This first
            ' page is read only for total, which drives the warning and the progress bar. The loop
            ' below fetches offset 0 again.
            If l_day1_unix = 0 And l_day2_unix = 0 Then
                my_response = my_shopee.GetItemsList(l_offset, 100, Nothing, Nothing)
            Else
                my_response = my_shopee.GetItemsList(l_offset, 100, l_day1_unix, l_day2_unix)
            End If
            ' At 200 or more main items the user must confirm. Answering No exits the Try, and the
            ' Finally block still resets the progress display.
            If CDBL_X(my_response.total) >= 200 Then
                msg = MsgBox_fw("【主商品】資料筆數總共 " & my_response.total & " 筆,資料數過多" & vbCrLf2 & "含規格商品，建立將超過" & my_response.total & "筆" & vbCrLf2 & "建議使用建立日期過濾" & vbCrLf2 & "是否繼續執行?", vbYesNo, PuMsgHand)
                If CDbl(msg) = vbNo Then Exit Try
            End If
            '------------------------------------
            If Panel2.Visible = False Then
                Me.Panel2.Visible = True
                Me.Label14.Text = my_response.total
                ' Maximum is total + 1, so one step per main item stays within range.
                ProgressBar1.Maximum = (my_response.total) + 1
                ProgressBar1.Minimum = 0
                ProgressBar1.Value = 0
                Application.DoEvents()
            End If
            '------------------------------------
            l_item_卡數 = 0
            mystrA01_In = ""
            Me.my_tbitem.Clear()
            ' Offsets go 0, 100, 200 and so on. The loop really ends when a page reports more =
            ' False; the 99999999 limit is only an outer bound.
            Do While l_offset <= 99999999
                If l_day1_unix = 0 And l_day2_unix = 0 Then
                    my_response = my_shopee.GetItemsList(l_offset, 100, Nothing, Nothing)
                Else
                    my_response = my_shopee.GetItemsList(l_offset, 100, l_day1_unix, l_day2_unix)
                End If
                For int_item = 0 To my_response.items.Count - 1
                    Dim str廠商 As String
                    str廠商 = ""
                    myitem = my_response.items.Item(int_item)

                    ' l_item_self starts at 0 and rises once per main item across all pages, so sn
                    ' numbers items from 1 up. All variation rows of one item share the same sn.
                    l_item_self = l_item_self + 1
                    Label11.Text = l_item_self
                    Application.DoEvents()
                    '透過商品編號呼叫GetItemDetail()方法，取得商品詳細資訊
                    myitem_detail = my_shopee.GetItemDetail(myitem.item_id).item
                    ' An item with no variations yields a single row with variation_id "0", blank
                    ' variation fields and the item's original_price. Otherwise each variation
                    ' yields a row with its own ID, SKU, name and original_price.
                    If myitem_detail.variations.Count <= 0 Then
                        '========================================================================================================================
                        Dim row As DataRow, row2 As DataRow
                        row = my_dt.NewRow
                        ' The row is created before Clear. NewRow does not attach the row to the
                        ' table, so Clear does not affect it, and my_dt ends up holding only this
                        ' row.
                        my_dt.Clear()
                        row("sn") = l_item_self
                        row("item_id") = myitem.item_id
                        row("item_sku") = myitem.item_sku
                        row("item_name") = myitem_detail.name
                        row("variation_id") = "0"
                        row("variation_sku") = ""
                        row("variation_name") = ""
                        row("price") = myitem_detail.original_price
                        my_dt.Rows.Add(row)
                        ' my_tbitem keeps every row from every page, while my_dt is emptied for
                        ' each row.
                        row2 = Me.my_tbitem.NewRow
                        row2("sn") = l_item_self
                        row2("item_id") = myitem.item_id
                        row2("item_sku") = myitem.item_sku
                        row2("item_name") = myitem_detail.name
                        row2("variation_id") = "0"
                        row2("variation_sku") = ""
                        row2("variation_name") = ""
                        row2("price") = myitem_detail.original_price
                        Me.my_tbitem.Rows.Add(row2)
                        Call mydt2蝦皮API(my_dt, str廠商, l_shop_id)
                        ' The first value is added without a comma and later ones with a leading
                        ' comma. Example: three rows give r1,r2,r3, where each r is the
                        ' Fun_Days.SqlInsert result for that row's str廠商.
                        If mystrA01_In.Trim = "" Then
                            mystrA01_In = mystrA01_In & String.Format("{0}", Fun_Days.SqlInsert(str廠商, False))
                        Else
                            mystrA01_In = mystrA01_In & String.Format(",{0}", Fun_Days.SqlInsert(str廠商, False))
                        End If

                        '处理item_info
                        '讀商品規格
                    Else
                        ' A second progress panel tracks the variations of the current item. Its
                        ' Maximum is count + 1 for the same range reason as ProgressBar1.
                        Me.Panel22.Visible = True
                        LabList1.Text = "0"
                        LabList2.Text = myitem_detail.variations.Count
                        ProgressBar2.Maximum = (myitem_detail.variations.Count) + 1
                        ProgressBar2.Minimum = 0
                        ProgressBar2.Value = 0
                        Application.DoEvents()

                        For int_nn = 0 To myitem_detail.variations.Count - 1
                            myvariation = myitem_detail.variations.Item(int_nn)
                            '========================================================================================================================
                            Dim row As DataRow, row2 As DataRow
                            my_dt.Clear()
                            row = my_dt.NewRow
                            row("sn") = l_item_self
                            row("item_id") = myitem.item_id
                            row("item_sku") = myitem.item_sku
                            row("item_name") = myitem_detail.name
                            row("variation_id") = myvariation.variation_id
                            row("variation_sku") = myvariation.variation_sku
                            row("variation_name") = myvariation.name
                            row("price") = myvariation.original_price
                            my_dt.Rows.Add(row)
                            row2 = Me.my_tbitem.NewRow
                            row2("sn") = l_item_self
                            row2("item_id") = myitem.item_id
                            row2("item_sku") = myitem.item_sku
                            row2("item_name") = myitem_detail.name
                            row2("variation_id") = myvariation.variation_id
                            row2("variation_sku") = myvariation.variation_sku
                            row2("variation_name") = myvariation.name
                            row2("price") = myvariation.original_price
                            Me.my_tbitem.Rows.Add(row2)
                            Call mydt2蝦皮API(my_dt, str廠商, l_shop_id)

                            If mystrA01_In.Trim = "" Then
                                mystrA01_In = mystrA01_In & String.Format("{0}", Fun_Days.SqlInsert(str廠商, False))
                            Else
                                mystrA01_In = mystrA01_In & String.Format(",{0}", Fun_Days.SqlInsert(str廠商, False))
                            End If
                            '=====================
                            ProgressBar2.Value = ProgressBar2.Value + 1
                            LabList1.Text = int_nn + 1
                            ' DoEvents runs only on even steps, which halves the UI refreshes for
                            ' items with many variations.
                            If ProgressBar2.Value Mod 2 = 0 Then Application.DoEvents()
                        Next
                        ' The variation panel is reset and hidden after each item, so the next
                        ' item starts from zero.
                        ProgressBar2.Maximum = 0
                        ProgressBar2.Minimum = 0
                        ProgressBar2.Value = 0
                        Me.Panel22.Visible = False
                        Application.DoEvents()
                    End If
                    l_item_卡數 = l_item_卡數 + 1
                    ' ProgressBar1 and Label11 advance once per main item, not once per variation.
                    Me.ProgressBar1.Value = ProgressBar1.Value + 1
                    Me.Label11.Text = l_item_卡數.ToString
                    Application.DoEvents()
                Next
                l_offset = l_offset + 100
                ' The offset has already moved forward, so the next pass requests the following
                ' page.
                If my_response.more = False Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            ' Messages set before Err.Raise reach the user here. No error is passed back to the
            ' caller.
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        Finally
            ' Both progress panels are reset and hidden whether the pull finished, was cancelled
            ' or failed.
            Me.ProgressBar1.Maximum = 0
            Me.ProgressBar1.Minimum = 0
            Me.ProgressBar1.Value = 0
            Me.Panel2.Visible = False
            Me.Panel22.Visible = False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Header rows, an empty grid and the ColEZA01 column are ignored. A double-click in ColEZGP
    ''' opens the frmItemQuest lookup. When the lookup returns True, elements 1–3 of its header
    ''' array go into the form-level mydt at the grid's row index, and ColEZGP is set to fw("組合品").
    ''' </summary>
    Private Sub DataGridView4_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellDoubleClick
        Dim ifun As Integer
        '1.組合表 執行雙擊的事件
        '2.主商品貨號

        If e.RowIndex < 0 Then Exit Sub

        If Me.DataGridView4.RowCount <= 0 Then Exit Sub
        If Me.DataGridView4.CurrentCell.RowIndex < 0 Then Exit Sub
        Dim my_array1() As String = Nothing
        Dim my_array2() As String = Nothing
        Dim my_dt As New DataTable
        Dim str_A02 As String = ""
        Dim str_C02 As String = ""
        ifun = e.ColumnIndex
        If ifun = ColEZA01 Then
            Exit Sub
        ElseIf ifun = ColEZGP Then
            Try
                ' my_array1 has 7 slots and my_array2 has 5. Only indexes 1 to 3 of my_array1 are
                ' read here. Any exception in the lookup is swallowed, so the row stays unchanged.
                ReDim my_array1(6) '存放檔頭資料
                ReDim my_array2(4) '存放明細資料
                Dim str_在庫 As String = ""
                Dim myfrm As New frmItemQuest
                If myfrm.gHelp(my_array1, my_array2, my_dt, str_A02, str_C02, True, str_在庫, False, False) = True Then
                    mydt.Rows(e.RowIndex).Item(ColEZA01) = Trim(my_array1(1))
                    mydt.Rows(e.RowIndex).Item(ColEZC01) = Trim(my_array1(2))
                    mydt.Rows(e.RowIndex).Item(ColEZC04) = Trim(my_array1(3))
                    mydt.Rows(e.RowIndex).Item(ColEZGP) = fw("組合品")
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' EndEdit runs first so that a checkbox still being edited counts. The result is the number of
    ''' rows whose column 0 equals 1, or 0 when the grid is empty.
    ''' </summary>
    Private Function count_fun() As Integer
        DataGridView4.EndEdit()
        count_fun = 0
        For ii = 0 To Me.DataGridView4.RowCount - 1
            If Me.DataGridView4.Rows(ii).Cells(0).Value = 1 Then
                count_fun = 1 + count_fun
            End If
        Next
    End Function

    ''' <summary>
    ''' Rebuilds the grid with ShowGrid(0) once a selection is committed.
    ''' </summary>
    Private Sub ComboC35_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowGrid(0)
    End Sub

    ''' <summary>
    ''' Commits each checkbox click at once, so the cell value changes without leaving the cell.
    ''' </summary>
    Private Sub DataGridView4_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView4.CurrentCellDirtyStateChanged
        DataGridView4.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>
    ''' With no checked rows, only the photo of the txtA01 item is handled. Otherwise each checked
    ''' row's code in column 1 is handled with the same steps. A blank txtPhoto deletes the existing
    ''' Image\Item&lt;code&gt; file. A missing source file, fun_ImgCh returning True, or
    ''' fun_ImageZip failing leaves the target as it was.
    ''' </summary>
    Private Sub picup_sql()
        Dim str_path As String, str_path2 As String
        If count_fun() = 0 Then
            str_path = Fun_Days.Apppath & "\Image\Item" & txtA01.Text.Trim
            str_path2 = txtPhoto.Text.Trim
            If txtPhoto.Text.Trim = "" Then
                If My.Computer.FileSystem.FileExists(str_path) = True Then
                    My.Computer.FileSystem.DeleteFile(str_path)
                End If
            ElseIf My.Computer.FileSystem.FileExists(txtPhoto.Text.Trim) = False Then
            ElseIf fun_ImgCh(str_path2, str_path) = True Then
            ElseIf fun_ImageZip(str_path2, str_path & "Temp", True) = False Then
            Else
                ' Only the MSSQL database type uploads through fun_fileUp. Every type still gets
                ' the local copy below.
                Select Case Fun_Days.PubDBType
                    Case "MSSQL"
                        Call fun_fileUp("A", "Item" & txtA01.Text.Trim, str_path & "Temp", str_path)
                End Select
                ' The compressed Temp file overwrites the target and is then removed, so no Temp
                ' file is left after success.
                My.Computer.FileSystem.CopyFile(str_path & "Temp", str_path, True)
                My.Computer.FileSystem.DeleteFile(str_path & "Temp")
            End If
        Else
            For ii = 0 To Me.DataGridView4.RowCount - 1
                If Me.DataGridView4.Rows(ii).Cells(0).Value = 1 Then
                    str_path = Fun_Days.Apppath & "\Image\Item" & Me.DataGridView4.Rows(ii).Cells(1).Value.Trim
                    str_path2 = txtPhoto.Text.Trim
                    If txtPhoto.Text.Trim = "" Then
                        If My.Computer.FileSystem.FileExists(str_path) = True Then
                            My.Computer.FileSystem.DeleteFile(str_path)
                        End If
                    ElseIf My.Computer.FileSystem.FileExists(txtPhoto.Text.Trim) = False Then
                    ElseIf fun_ImgCh(str_path2, str_path) = True Then
                    ElseIf fun_ImageZip(str_path2, str_path & "Temp", True) = False Then
                    Else
                        Select Case Fun_Days.PubDBType
                            Case "MSSQL"
                                Call fun_fileUp("A", "Item" & Me.DataGridView4.Rows(ii).Cells(1).Value.Trim, str_path & "Temp", str_path)
                        End Select
                        My.Computer.FileSystem.CopyFile(str_path & "Temp", str_path, True)
                        My.Computer.FileSystem.DeleteFile(str_path & "Temp")
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens frmCustOrderSet1 for the shopee_API settings. After gHelp returns, ComboAPID is
    ''' reloaded from the TBA142 rows with A01 = 'shopee_API', using A02 as the value and C02
    ''' followed by A02 as the text.
    ''' </summary>
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked

        Dim myfrm As New frmCustOrderSet1
        myfrm.Owner = Me
        myfrm.gHelp("shopee_API", "B", 2, "")
        myfrm.Close()
        myfrm.Dispose()
        Call ComboLists(ComboAPID, "Select A02 as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02", "", Nothing, Nothing)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    End Sub

End Class
