' Pulls Shopee orders in READY_TO_SHIP status through the SDK client for a date range, then looks
' up matching rows in TBB009L. The range is walked hour by hour. An hour whose first page of up to
' 100 reports more results is queried again in six 10-minute slices. A slice that still reports
' more is queried minute by minute. Each kept order becomes a row in refdt, and its number goes
' into a list that feeds one closing TBB009L query whose result replaces reftb09; any failure
' becomes a False return with the message in referrmsg.
Partial Public Class frmCustOrderInput_API
    Inherits System.Windows.Forms.Form

    '與 frmCustOrderInput_API_V2 的 pri_fun_讀取蝦皮全部單子 相同(API v1 讀取準備發貨的單號)
#Region "自動登入蝦皮"
    Private Function pri_fun_讀取蝦皮全部單子(ByRef refdt As DataTable,
                                     ByRef reftb09 As DataTable,
                                  ByRef client As ShopeeSDK.Client,
                                  ByVal str日期起始 As String,
                                  str日期終止 As String,
                              ByRef referrmsg As String) As Boolean
        Dim strSql As String = ""

        Try
            Dim str時間起始 As String = ""
            Dim str時間終止 As String = ""
            Dim int筆數 As Integer = 0
            Dim lst單號 As New List(Of Object)

            ' Clearing keeps the columns, so refdt must already have ordersn, datebegin, dateend
            ' and sno. reftb09 stays empty when no order is found, because the lookup at the end
            ' is skipped.
            reftb09.Clear()
            refdt.Clear()

            ' The bounds are inclusive. For 08:00 to 10:30, DateDiff gives 2 whole hours, so
            ' lngHour runs 0, 1 and 2 and queries 08:00–08:59, 09:00–09:59 and 10:00 onward, with
            ' the last window clipped below.
            For lngHour As Long = 0 To DateDiff(DateInterval.Hour, CDate(str日期起始), CDate(str日期終止))
                Dim shopesp As New ShopeeSDK.Models.Orders.GetOrdersByStatusResponse
                str時間起始 = DateTime.Parse(str日期起始).AddHours(lngHour).ToString("yyyy/MM/dd HH:mm:00", System.Globalization.CultureInfo.InvariantCulture)
                ' Each hour window ends at second 59 of the minute before the next hour, so
                ' adjacent windows do not overlap.
                str時間終止 = DateTime.Parse(str日期起始).AddHours(lngHour + 1).AddMinutes(-1).ToString("yyyy/MM/dd HH:mm:59", System.Globalization.CultureInfo.InvariantCulture)
                ' This is a string comparison. It clips correctly only when str日期終止 uses the same
                ' yyyy/MM/dd HH:mm:ss layout, which sorts the same way as time.
                If str時間終止 >= str日期終止 Then
                    str時間終止 = str日期終止
                End If

                TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧‧", strSelectWH)) & str時間起始 & " ~ " & str時間終止
                ' DoEvents lets TL2 repaint while the blocking SDK calls run.
                Application.DoEvents()
                ' Only the first page (size 100, offset 0) is read. Instead of paging, a set more
                ' flag makes the code narrow the time window.
                shopesp = client.GetOrdersByStatus(ShopeeSDK.Orders.OrderStatusEnum.READY_TO_SHIP, CDate(str時間起始), CDate(str時間終止), 100, 0)

                If shopesp.error Is Nothing Then
                    If shopesp.more Then
                        '改為每10分鐘抓取一次
                        Dim d1 As Integer = 1
                        ' d1 stays one ahead of d2 and picks the slice. For example, d2 = 2 gives
                        ' d1 = 3, which is the :20:00 to :29:59 window.
                        For d2 As Integer = 0 To 5
                            Select Case d1
                                Case 1
                                    str時間起始 = DateTime.Parse(str日期起始).AddHours(lngHour).ToString("yyyy/MM/dd HH:00:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = DateTime.Parse(str日期起始).AddHours(lngHour + 1).AddMinutes(-1).ToString("yyyy/MM/dd HH:09:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 2
                                    str時間起始 = DateTime.Parse(str日期起始).AddHours(lngHour).ToString("yyyy/MM/dd HH:10:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = DateTime.Parse(str日期起始).AddHours(lngHour + 1).AddMinutes(-1).ToString("yyyy/MM/dd HH:19:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 3
                                    str時間起始 = DateTime.Parse(str日期起始).AddHours(lngHour).ToString("yyyy/MM/dd HH:20:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = DateTime.Parse(str日期起始).AddHours(lngHour + 1).AddMinutes(-1).ToString("yyyy/MM/dd HH:29:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 4
                                    str時間起始 = DateTime.Parse(str日期起始).AddHours(lngHour).ToString("yyyy/MM/dd HH:30:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = DateTime.Parse(str日期起始).AddHours(lngHour + 1).AddMinutes(-1).ToString("yyyy/MM/dd HH:39:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 5
                                    str時間起始 = DateTime.Parse(str日期起始).AddHours(lngHour).ToString("yyyy/MM/dd HH:40:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = DateTime.Parse(str日期起始).AddHours(lngHour + 1).AddMinutes(-1).ToString("yyyy/MM/dd HH:49:59", System.Globalization.CultureInfo.InvariantCulture)
                                Case 6
                                    str時間起始 = DateTime.Parse(str日期起始).AddHours(lngHour).ToString("yyyy/MM/dd HH:50:00", System.Globalization.CultureInfo.InvariantCulture)
                                    str時間終止 = DateTime.Parse(str日期起始).AddHours(lngHour + 1).AddMinutes(-1).ToString("yyyy/MM/dd HH:59:59", System.Globalization.CultureInfo.InvariantCulture)
                            End Select

                            TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧‧", strSelectWH)) & str時間起始 & " ~ " & str時間終止
                            Application.DoEvents()
                            d1 = d1 + 1
                            shopesp = client.GetOrdersByStatus(ShopeeSDK.Orders.OrderStatusEnum.READY_TO_SHIP, CDate(str時間起始), CDate(str時間終止), 100, 0)
                            If shopesp.error Is Nothing Then
                                If shopesp.more Then
                                    Dim strTemp As Date = DateTime.Parse(str時間起始)
                                    ' Index 14 of the yyyy/MM/dd HH:mm:ss text is the tens digit
                                    ' of the minute. A slice starting at :40 gives "4", so the
                                    ' inner loop queries :40 through :49, one minute each.
                                    Dim strongstring As String = str時間起始.Substring(14, 1)
                                    For di1 As Integer = 0 To 9

                                        ' Digits in a custom date format are copied literally, so
                                        ' "HH:" & "4" & "3" & ":00" yields the hour followed by
                                        ' :43:00.
                                        str時間起始 = strTemp.ToString("yyyy/MM/dd HH:" & strongstring & di1.ToString & ":00", System.Globalization.CultureInfo.InvariantCulture)
                                        str時間終止 = strTemp.ToString("yyyy/MM/dd HH:" & strongstring & di1.ToString & ":59", System.Globalization.CultureInfo.InvariantCulture)
                                        TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧‧", strSelectWH)) & str時間起始 & " ~ " & str時間終止
                                        Application.DoEvents()
                                        shopesp = client.GetOrdersByStatus(ShopeeSDK.Orders.OrderStatusEnum.READY_TO_SHIP, CDate(str時間起始), CDate(str時間終止), 100, 0)


                                        If shopesp.error Is Nothing Then
                                            If shopesp.more Then
                                                ' A one-minute window cannot be split further, so
                                                ' more than 100 orders in one minute stops the whole
                                                ' read.
                                                Err.Description = " 讀取蝦皮API每1分鐘單據超過 100張" & vbCrLf2 &
                                                    "超過區間" & str時間起始 & " ~ " & str時間終止 & vbCrLf2 &
                                                    "無法讀取."
                                                Err.Raise(1)
                                            Else
                                                ' The counter restarts for each queried window. sno
                                                ' therefore numbers orders from 1 within the window
                                                ' recorded in datebegin and dateend, not across the
                                                ' whole range.
                                                int筆數 = 0
                                                For ii As Integer = 0 To shopesp.orders.Count - 1
                                                    ' The status is checked again on each returned
                                                    ' order, and orders with any other status are
                                                    ' dropped.
                                                    If shopesp.orders.Item(ii).order_status = "READY_TO_SHIP" Then
                                                        int筆數 = int筆數 + 1
                                                        Dim dr As DataRow = refdt.NewRow
                                                        dr("ordersn") = shopesp.orders.Item(ii).ordersn.ToString
                                                        dr("datebegin") = str時間起始
                                                        dr("dateend") = str時間終止
                                                        dr("sno") = int筆數.ToString

                                                        ' Collects the order numbers for the IN list below.
                                                        ' Order numbers are trimmed here but not in the
                                                        ' ordersn column.
                                                        lst單號.Add(Trim(shopesp.orders.Item(ii).ordersn.ToString))
                                                        refdt.Rows.Add(dr)
                                                    End If

                                                Next
                                            End If
                                        Else
                                            ' When error is set, the response's msg becomes the
                                            ' message returned through referrmsg.
                                            Err.Description = shopesp.msg
                                            Err.Raise(1)
                                        End If

                                    Next
                                Else
                                    ' A 10-minute slice under the limit is taken whole, and
                                    ' datebegin and dateend record that slice rather than the
                                    ' hour.
                                    int筆數 = 0
                                    For ii As Integer = 0 To shopesp.orders.Count - 1
                                        If shopesp.orders.Item(ii).order_status = "READY_TO_SHIP" Then
                                            int筆數 = int筆數 + 1
                                            Dim dr As DataRow = refdt.NewRow
                                            dr("ordersn") = shopesp.orders.Item(ii).ordersn.ToString
                                            dr("datebegin") = str時間起始
                                            dr("dateend") = str時間終止
                                            dr("sno") = int筆數.ToString

                                            lst單號.Add(Trim(shopesp.orders.Item(ii).ordersn.ToString))
                                            refdt.Rows.Add(dr)
                                        End If

                                    Next
                                End If
                            Else
                                Err.Description = shopesp.msg
                                Err.Raise(1)
                            End If
                        Next
                    Else
                        int筆數 = 0

                        For ii As Integer = 0 To shopesp.orders.Count - 1

                            If shopesp.orders.Item(ii).order_status = "READY_TO_SHIP" Then

                                int筆數 = int筆數 + 1
                                Dim dr As DataRow = refdt.NewRow
                                dr("ordersn") = shopesp.orders.Item(ii).ordersn.ToString
                                dr("datebegin") = str時間起始
                                dr("dateend") = str時間終止
                                dr("sno") = int筆數.ToString

                                lst單號.Add(Trim(shopesp.orders.Item(ii).ordersn.ToString))
                                refdt.Rows.Add(dr)
                            End If
                        Next
                    End If
                Else
                    ' A failed hour query ends the whole range; rows already added from earlier
                    ' windows remain in refdt.
                    Err.Description = shopesp.msg
                    Err.Raise(1)
                End If
            Next

            ' Skipping the lookup when the list is empty avoids building an IN clause with no
            ' values.
            If lst單號.Count > 0 Then
                Dim strError As String = ""

                ' The "And(" opened here is closed by ") "
                ' after the third C86 condition, so the ORs stay grouped.
                strSql = " select A01,C89 from TBB009L where C89 in(" & SqlPar(lst單號.Count) & ")"
                strSql &= Ft_Like("And(", "C86", "shopee")
                strSql &= Ft_Like("or", "C86", "shopee_")
                strSql &= Ft_Like("or", "C86", "shopee_API") & ") "
                ' The collected numbers are passed as the parameter array for the IN list, and
                ' SqlPar is given the same count. The returned table holds A01 and C89 of the
                ' matching TBB009L rows and replaces reftb09.
                reftb09 = AdoConn1.GetDataTable(AdoConn1, strSql, strError, lst單號.ToArray)
                If strError.Trim <> "" Then
                    Err.Description = strError
                    Err.Raise(1)
                End If


            End If

            Return True
        Catch ex As Exception
            ' The Err.Raise paths above and any other exception all end here. referrmsg receives
            ' Err.Description, and refdt may still hold rows added before the failure.
            referrmsg = Err.Description
            Return False
        End Try

    End Function
#End Region

End Class
