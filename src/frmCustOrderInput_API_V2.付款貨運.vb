' Keeps two lookup tables of Shopee payment methods and shipping methods in step with the names
' that come in from the API, and reads READY_TO_SHIP order numbers from a Shopee client over a
' date range. pri_add_付款 and pri_add_貨運 look up their table by myInfileFlag plus the incoming
' method text. When no row exists, they insert a placeholder row and reload the caller's DataTable
' through pri_get付款方式 or pri_get貨運方式. pri_fun_讀取蝦皮全部單子 walks the range in hour slices and drops to
' ten-minute and then one-minute windows whenever a response has more set; it then looks up which
' of the found order numbers already exist in TBB009L. Each of the five functions reports failure
' by returning False with the text of Err.Description in its message argument.
Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

#Region "蝦皮付款方式/取得貨運方式"

    '蝦皮付款方式新增
    Private Function pri_add_付款(ByRef ref_dt付款方式 As DataTable,
                          ByVal by_蝦皮付款方式 As String,
                          ByRef refs_顧客付款方式編號 As String,
                          ByRef refs_顧客付款方式名稱 As String,
                          ByRef referrmsg As String) As Boolean
        ' Ensures TBA138 has a row for this Shopee payment name under myInfileFlag. It only fills
        ' the two refs_ outputs when it has to insert that row; when a row already exists, the
        ' caller's values and table are left as they were.
        Dim strSql As String = ""
        Dim objResult As String = ""
        Dim dt As New DataTable
        Dim sbATxt As New Text.StringBuilder

        ' Cleared first, so a True result always comes back with an empty message.
        referrmsg = ""

        Try
            strSql = " select * from TBA138 "
            strSql &= String.Format(" where A01={0}", SqlInsert(myInfileFlag, False))
            strSql &= String.Format(" and A02={0}", SqlInsert(by_蝦皮付款方式, False))
            ' GetDataTable reports a failed query through objResult rather than by throwing; a
            ' non-blank objResult is turned into Err.Raise so the Catch returns False.
            dt = AdoConn1.GetDataTable(AdoConn1, strSql, objResult)

            If objResult.Trim <> "" Then
                Err.Description = objResult
                Err.Raise(1)
            End If

            '如果無法找到關聯資料時，則新增資料
            If dt.Rows.Count <= 0 Then

                sbATxt.Clear()
                sbATxt.AppendLine("insert into TBA138 (A01,A02,C01,C02,C03,C04,C05) values (")
                sbATxt.AppendLine(String.Format("{0},", SqlInsert(myInfileFlag, False)))
                sbATxt.AppendLine(String.Format("{0},", SqlInsert(by_蝦皮付款方式, False)))
                sbATxt.AppendLine(String.Format("{0},", SqlInsert("00003", False)))
                sbATxt.AppendLine("'',")
                sbATxt.AppendLine("'',")
                sbATxt.AppendLine("0,")
                sbATxt.AppendLine("0)")
                ' This reuses the shared command object on AdoConn1, so its previous CommandText
                ' is overwritten.
                AdoConn1.objCmd.CommandText = sbATxt.ToString()
                AdoConn1.objCmd.ExecuteNonQuery()

                '顯示最新付款方式集合
                If pri_get付款方式(ref_dt付款方式, objResult) = False Then
                    Err.Description = objResult
                    Err.Raise(1)
                End If

                '傳回對應的 顧客付款方式編號/顧客付款方式名稱
                refs_顧客付款方式編號 = "00003"
                refs_顧客付款方式名稱 = "應收帳款"

            End If

            ' True covers both outcomes: the row was found, or the row was inserted and the table
            ' reloaded.
            Return True
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try

    End Function
    Private Sub LinkLabel5_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked

    End Sub

    ''' <summary>
    ''' Replaces the caller's payment-method table with every TBA138 row for myInfileFlag, each
    ''' joined to its TBB009AC entry.
    ''' </summary>
    Private Function pri_get付款方式(ByRef ref_dt付款方式 As DataTable,
                             ByRef referrmsg As String) As Boolean

        Dim strSql As String = ""
        Dim objError As String = ""

        Try
            ' The old table instance is emptied before the ByRef variable is pointed at the newly
            ' fetched table. Anything still holding the old instance therefore sees it empty
            ' rather than stale.
            ref_dt付款方式.Clear()

            ' The left join keeps TBA138 rows whose C01 has no match in TBB009AC, with b.A01 and
            ' b.C01 null. The a columns are renamed KA01 and KA02 so they do not clash with b.A01.
            strSql = " select a.A01 as KA01,a.A02 as KA02,b.A01,b.C01 from TBA138 as a left join TBB009AC as b on a.C01=b.A01 "
            strSql &= String.Format(" where a.A01={0}", SqlInsert(myInfileFlag, False))
            ref_dt付款方式 = AdoConn1.GetDataTable(AdoConn1, strSql, objError)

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

    '蝦皮貨運方式與指定的貨運名稱進行關聯
    Private Function pri_add_貨運(ByRef ref_dt貨運方式 As DataTable,
                          ByVal by_蝦皮貨運方式 As String,
                          ByRef refs_物流商編號 As String,
                          ByRef refs_物流方式編號 As String,
                          ByRef refs_物流名稱 As String,
                          ByRef refs_來源貨運方式已關聯 As String,
                          ByRef referrmsg As String) As Boolean
        ' Ensures TBA137 has a row for this Shopee shipping name. Unlike the payment case, the new
        ' row is left unlinked, and both branches report the link status text "點我設定".
        Dim strSql As String = ""
        Dim objResult As String = ""
        Dim dt As New DataTable
        Dim sbATxt As New Text.StringBuilder

        referrmsg = ""

        Try
            strSql = " select * from TBA137  "
            strSql &= String.Format(" where A01={0}", SqlInsert(myInfileFlag, False))
            strSql &= String.Format(" and A02={0}", SqlInsert(by_蝦皮貨運方式, False))
            dt = AdoConn1.GetDataTable(AdoConn1, strSql, objResult)

            If objResult.Trim <> "" Then
                Err.Description = objResult
                Err.Raise(1)
            End If

            '如果無法找到關聯資料時，則新增資料
            If dt.Rows.Count <= 0 Then
                sbATxt.Clear()
                sbATxt.AppendLine("insert into TBA137 (A01,A02,C01,C02,C03,C04,C05) values (")
                sbATxt.AppendLine(String.Format("{0},", SqlInsert(myInfileFlag, False)))
                sbATxt.AppendLine(String.Format("{0},", SqlInsert(by_蝦皮貨運方式, False)))
                ' An empty C01 means the inserted row points at no TBA104 entry. pri_get貨運方式
                ' therefore returns nulls for its joined columns.
                sbATxt.AppendLine(String.Format("{0},", SqlInsert("", False)))
                sbATxt.AppendLine("'',")
                sbATxt.AppendLine("'',")
                sbATxt.AppendLine("0,")
                sbATxt.AppendLine("0)")
                AdoConn1.objCmd.CommandText = sbATxt.ToString
                AdoConn1.objCmd.ExecuteNonQuery()

                '顯示最新貨運方向集合
                If pri_get貨運方式(ref_dt貨運方式, objResult) = False Then
                    Err.Description = objResult
                    Err.Raise(1)
                End If

                '傳回對應的 物流商編號/物流方式編號/物流名稱
                refs_物流商編號 = ""
                refs_物流方式編號 = ""
                refs_物流名稱 = ""
                refs_來源貨運方式已關聯 = "點我設定"
            Else
                refs_來源貨運方式已關聯 = "點我設定"
            End If

            Return True
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Replaces the caller's shipping-method table with every TBA137 row for myInfileFlag. Each row
    ''' also carries the linked TBA104 row, plus that row's TBA103 parent through A01.
    ''' </summary>
    Private Function pri_get貨運方式(ByRef ref_dt貨運方式 As DataTable,
                              ByRef referrmsg As String) As Boolean

        Dim strSql As String = ""
        Dim objError As String = ""

        Try
            ref_dt貨運方式.Clear()
            ' TBA137 b drives both left joins, so unlinked shipping rows still appear. C01 and
            ' C01M are right-trimmed so padded text compares and displays without trailing spaces.
            strSql = " select b.A01 as KA01,b.A02 as KA02,a.A01,a.A02,rtrim(a.C01) as C01,rtrim(c.C01) as C01M from ((TBA137 b "
            strSql = strSql & " left join TBA104 a on a.A02=b.C01)"
            strSql = strSql & " left join TBA103 c on a.A01=c.A01)"
            strSql &= String.Format(" where b.A01={0}", SqlInsert(myInfileFlag, False))
            ref_dt貨運方式 = AdoConn1.GetDataTable(AdoConn1, strSql, objError)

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
    Private Sub Day1_DoubleClick(sender As Object, e As EventArgs) Handles Day1.DoubleClick
        ' When Day1 is editable, the chosen date is also copied into Day2, so the range starts as
        ' a single day. Double-clicking Day2 changes only the end date.
        If Day1.ReadOnly = False Then
            Day1.Text = SelectDate(Day1.Text, "", False, False, False)
            Day2.Text = Day1.Text
        End If
    End Sub
    Private Sub Day2_DoubleClick(sender As Object, e As EventArgs) Handles Day2.DoubleClick
        If Day2.ReadOnly = False Then
            Day2.Text = SelectDate(Day2.Text, "", False, False, False)
        End If
    End Sub
    Private Sub ComboAPID_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboAPID.SelectionChangeCommitted
        Try
            ' ComboAPIDWHID is kept index-aligned with ComboAPID, so the same position gives the
            ' matching entry for the selected API id.
            ComboAPIDWHID.SelectedIndex = ComboAPID.SelectedIndex

            ' ComboC63 is only moved when the aligned entry has a non-blank value; otherwise it
            ' keeps its current selection.
            If Trim(ComboAPIDWHID.SelectedValue) <> "" Then
                ComboC63.SelectedValue = ComboAPIDWHID.SelectedValue
            End If

            If Trim(ComboAPID.SelectedValue & "") <> "" Then
                Dim strValue As String = ""
                ' Reads a saved setting through ini_rw, under a key built from the form name plus
                ' the selected API id.
                Call ini_rw("EZTooL_RpWork", "frmCustOrderInput_API" & Trim(ComboAPID.SelectedValue & ""), strValue, False)

                Dim strArray() As String = Split(strValue, "|")

                ' A saved value must split into exactly four parts on "|": start day, start time,
                ' end day, end time. Anything else, including an empty value, falls back to Cdays
                ' with the whole day from 00:00 to 23:59.
                If strArray.Length = 4 Then
                    Day1.Text = strArray(0)
                    MaskedTextBox1.Text = strArray(1)
                    Day2.Text = strArray(2)
                    MaskedTextBox2.Text = strArray(3)
                Else
                    Day1.Text = Cdays
                    Day2.Text = Cdays
                    MaskedTextBox1.Text = "00:00"
                    MaskedTextBox2.Text = "23:59"
                End If
            Else
                ' With no API id selected, the same whole-day default is used. Any exception in
                ' this handler is swallowed, so fields already assigned keep their new values.
                Day1.Text = Cdays
                Day2.Text = Cdays
                MaskedTextBox1.Text = "00:00"
                MaskedTextBox2.Text = "23:59"
            End If
        Catch ex As Exception

        End Try
    End Sub
#Region "自動登入蝦皮"
    Private Function pri_fun_讀取蝦皮全部單子(ByRef refdt As DataTable,
                                     ByRef reftb09 As DataTable,
                                  ByRef client As ShopeeSDK.Client,
                                  ByVal str日期起始 As String,
                                  str日期終止 As String,
                              ByRef referrmsg As String) As Boolean
        ' Fills refdt with one row per READY_TO_SHIP order: its ordersn, the window it was read
        ' in, and sno, a counter within that window. Then it fills reftb09 from TBB009L for those
        ' order numbers. refdt must already have the ordersn, datebegin, dateend and sno columns.
        Dim strSql As String = ""

        Try
            Dim str時間起始 As String = ""
            Dim str時間終止 As String = ""
            Dim int筆數 As Integer = 0
            Dim refstrin As String = ""

            reftb09.Clear()
            refdt.Clear()

            ' DateDiff in hours gives the number of hour boundaries crossed, and the loop is
            ' inclusive. For a start of 08:00 and an end of 10:30, that is 2, so lngHour runs 0 to
            ' 2 and gives three slices.
            For lngHour As Long = 0 To DateDiff(DateInterval.Hour, CDate(str日期起始), CDate(str日期終止))
                Dim shopesp As New ShopeeSDK.Models.Orders.GetOrdersByStatusResponse
                ' Each slice begins lngHour hours after the range start and ends one minute before
                ' the next slice, with seconds forced to 59, e.g. 08:00:00 to 08:59:59.
                str時間起始 = DateTime.Parse(str日期起始).AddHours(lngHour).ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                str時間終止 = DateTime.Parse(str日期起始).AddHours(lngHour + 1).AddMinutes(-1).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                ' This is a text comparison. It orders correctly only when str日期終止 uses the same
                ' zero-padded yyyy/MM/dd HH:mm:ss layout; the last slice is then clamped to the
                ' range end.
                If str時間終止 >= str日期終止 Then
                    str時間終止 = str日期終止
                End If

                TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧‧", strSelectWH)) & str時間起始 & " ~ " & str時間終止
                ' DoEvents lets TL2 repaint between the blocking API calls.
                Application.DoEvents()
                ' Only the first call per window is made, with 100 and 0 as the last two
                ' arguments. A set more flag is handled by re-reading the window in smaller
                ' pieces, not by paging.
                shopesp = client.GetOrdersByStatus(ShopeeSDK.Orders.OrderStatusEnum.READY_TO_SHIP, CDate(str時間起始), CDate(str時間終止), 100, 0)

                If shopesp.error Is Nothing Then
                    ' When more is set, this hour-level response is discarded. Orders are only
                    ' taken from the smaller windows, so no order is added twice for the same
                    ' time.
                    If shopesp.more Then
                        '改為每10分鐘抓取一次
                        Dim d1 As Integer = 1
                        Dim dtSliceStart As Date = DateTime.Parse(str時間起始)
                        ' dtSliceStart and strSliceEnd hold the hour slice's bounds, because
                        ' str時間起始 and str時間終止 are overwritten for each ten-minute part.
                        Dim strSliceEnd As String = str時間終止
                        ' d1 runs 1 to 6 alongside d2 and picks the six ten-minute parts of the
                        ' hour slice, counted from its start. Each end is clamped to the hour
                        ' slice end.
                        For d2 As Integer = 0 To 5
                            Select Case d1
                                Case 1
                                    str時間起始 = dtSliceStart.ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = dtSliceStart.AddMinutes(9).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 2
                                    str時間起始 = dtSliceStart.AddMinutes(10).ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = dtSliceStart.AddMinutes(19).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 3
                                    str時間起始 = dtSliceStart.AddMinutes(20).ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = dtSliceStart.AddMinutes(29).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 4
                                    str時間起始 = dtSliceStart.AddMinutes(30).ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = dtSliceStart.AddMinutes(39).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 5
                                    str時間起始 = dtSliceStart.AddMinutes(40).ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = dtSliceStart.AddMinutes(49).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 6
                                    str時間起始 = dtSliceStart.AddMinutes(50).ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = dtSliceStart.AddMinutes(59).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                            End Select
                            ' Parts that begin after the slice end are skipped. With a slice end
                            ' of 10:25:59, part 3 is clamped to end at 10:25:59, and part 4 starts
                            ' at 10:30:00, which stops the loop.
                            If str時間起始 > strSliceEnd Then Exit For
                            If str時間終止 >= strSliceEnd Then
                                str時間終止 = strSliceEnd
                            End If

                            TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧‧", strSelectWH)) & str時間起始 & " ~ " & str時間終止
                            Application.DoEvents()
                            d1 = d1 + 1
                            shopesp = client.GetOrdersByStatus(ShopeeSDK.Orders.OrderStatusEnum.READY_TO_SHIP, CDate(str時間起始), CDate(str時間終止), 100, 0)
                            If shopesp.error Is Nothing Then
                                If shopesp.more Then
                                    ' These hold the ten-minute window's bounds while the loop
                                    ' below reuses the shared start and end strings for each
                                    ' minute.
                                    Dim strTemp As Date = DateTime.Parse(str時間起始)
                                    Dim strTenEnd As String = str時間終止
                                    ' The loop below reads the slice from its start one minute
                                    ' at a time, e.g. 13:20 through 13:29.
                                    For di1 As Integer = 0 To 9

                                        str時間起始 = strTemp.AddMinutes(di1).ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                                        ' Each minute window spans :00 to :59 of that minute, and
                                        ' the last one is clamped to the ten-minute window's end.
                                        str時間終止 = strTemp.AddMinutes(di1).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                                        If str時間起始 > strTenEnd Then Exit For
                                        If str時間終止 >= strTenEnd Then
                                            str時間終止 = strTenEnd
                                        End If
                                        TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧‧", strSelectWH)) & str時間起始 & " ~ " & str時間終止
                                        Application.DoEvents()
                                        shopesp = client.GetOrdersByStatus(ShopeeSDK.Orders.OrderStatusEnum.READY_TO_SHIP, CDate(str時間起始), CDate(str時間終止), 100, 0)


                                        If shopesp.error Is Nothing Then
                                            If shopesp.more Then
                                                ' There is no finer split below one minute. If a
                                                ' one-minute window still reports more, the whole
                                                ' read fails, and the rows gathered so far are still
                                                ' left in refdt.
                                                Err.Description = " 讀取蝦皮API每1分鐘單據超過 100張" & vbCrLf2 &
                                                    "超過區間" & str時間起始 & " ~ " & str時間終止 & vbCrLf2 &
                                                    "無法讀取."
                                                Err.Raise(1)
                                            Else
                                                ' The counter restarts for every window, so sno runs
                                                ' 1, 2, 3 within each window. Only orders whose own
                                                ' status is READY_TO_SHIP are kept, even though the
                                                ' request already filters by that status.
                                                int筆數 = 0
                                                For ii As Integer = 0 To shopesp.orders.Count - 1
                                                    If shopesp.orders.Item(ii).order_status = "READY_TO_SHIP" Then
                                                        int筆數 = int筆數 + 1
                                                        Dim dr As DataRow = refdt.NewRow
                                                        dr("ordersn") = shopesp.orders.Item(ii).ordersn.ToString
                                                        dr("datebegin") = str時間起始
                                                        dr("dateend") = str時間終止
                                                        dr("sno") = int筆數.ToString

                                                        ' Each order number is trimmed and passed through
                                                        ' SqlInsert, then followed by a comma, to build the
                                                        ' IN list used after the loop.
                                                        refstrin &= String.Format("{0},", SqlInsert(Trim(shopesp.orders.Item(ii).ordersn.ToString), False))
                                                        refdt.Rows.Add(dr)
                                                    End If

                                                Next
                                            End If
                                        Else
                                            Err.Description = shopesp.error
                                            Err.Raise(1)
                                        End If

                                    Next
                                Else
                                    ' This ten-minute window fit in one response, so its orders
                                    ' are taken directly.
                                    int筆數 = 0
                                    For ii As Integer = 0 To shopesp.orders.Count - 1
                                        If shopesp.orders.Item(ii).order_status = "READY_TO_SHIP" Then
                                            int筆數 = int筆數 + 1
                                            Dim dr As DataRow = refdt.NewRow
                                            dr("ordersn") = shopesp.orders.Item(ii).ordersn.ToString
                                            dr("datebegin") = str時間起始
                                            dr("dateend") = str時間終止
                                            dr("sno") = int筆數.ToString

                                            refstrin &= String.Format("{0},", SqlInsert(Trim(shopesp.orders.Item(ii).ordersn.ToString), False))
                                            refdt.Rows.Add(dr)
                                        End If

                                    Next
                                End If
                            Else
                                Err.Description = shopesp.error
                                Err.Raise(1)
                            End If
                        Next
                    Else
                        ' This hour slice fit in one response, so its orders are taken directly.
                        int筆數 = 0

                        For ii As Integer = 0 To shopesp.orders.Count - 1

                            If shopesp.orders.Item(ii).order_status = "READY_TO_SHIP" Then

                                int筆數 = int筆數 + 1
                                Dim dr As DataRow = refdt.NewRow
                                dr("ordersn") = shopesp.orders.Item(ii).ordersn.ToString
                                dr("datebegin") = str時間起始
                                dr("dateend") = str時間終止
                                dr("sno") = int筆數.ToString

                                refstrin &= String.Format("{0},", SqlInsert(Trim(shopesp.orders.Item(ii).ordersn.ToString), False))
                                refdt.Rows.Add(dr)
                            End If
                        Next
                    End If
                Else
                    Err.Description = shopesp.error
                    Err.Raise(1)
                End If
            Next

            ' With no orders found, no query runs and reftb09 stays empty from the Clear at the
            ' top.
            If refstrin.Trim <> "" Then
                Dim strError As String = ""

                ' The Substring drops the trailing comma left by the last appended order number.
                strSql = " select A01,C89 from TBB009L where C89 in(" & refstrin.Substring(0, refstrin.Length - 1) & ")"
                ' The three Ft_Like pieces are chained between the opening "And(" and the closing
                ' ")". Together they form one bracketed block on C86 that is ANDed with the IN
                ' condition on C89.
                strSql &= Ft_Like("And(", "C86", "shopee")
                strSql &= Ft_Like("or", "C86", "shopee_")
                strSql &= Ft_Like("or", "C86", "shopee_API") & ") "
                reftb09 = AdoConn1.GetDataTable(AdoConn1, strSql, strError)
                If strError.Trim <> "" Then
                    Err.Description = strError
                    Err.Raise(1)
                End If


            End If

            Return True
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try

    End Function
#End Region

End Class
