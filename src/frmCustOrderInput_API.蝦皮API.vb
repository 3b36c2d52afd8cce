' Pulls a Shopee shop's orders for a chosen date and time range into the form's import grid, one
' row per order in dtO with its item lines collected per item. The function first loads two
' mapping tables from the database (shipping carrier and payment method), then builds a ShopeeSDK
' client, lists the orders in range, and fetches details, escrow and income for each order not
' already present. Each accepted order is mapped onto a ClassOrder, matched against the mapping
' tables, optionally checked for duplicates, and written to dtO. The grid is shown and the range
' saved only after a row was added. Every failure is raised and handled in one Catch that reports
' to a label in auto mode or a message box otherwise.
Imports System.Runtime.InteropServices.Marshal 'ExceL用的
Imports System.Drawing.Printing ' For Print
Imports NPOI.HSSF.UserModel ' 表頭空白列
Imports NPOI.SS.UserModel ' 表頭空白列
Imports System.Drawing '字型變數要用到
Imports System.Data.SqlClient 'sql uce
Imports System.DBNull
Imports ShopeeSDK
Imports ShopeeSDK.Models.Orders
Imports ShopeeSDK.Models.Logistics

Partial Public Class frmCustOrderInput_API
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True only when at least one order row was added and the range was saved; every other
    ''' path raises into the Catch and returns False. Passing True for bylebug imports orders
    ''' whatever their status. long手機末三碼 is only embedded, trimmed, in each order's ChackFlag
    ''' string.
    ''' </summary>
    Private Function get_API_蝦皮(ByVal bylebug As Boolean,
                               ByVal long平台帳號 As Long, ByVal long手機末三碼 As String) As Boolean '蝦皮API date:20210402
        Dim intRowA As Integer
        Dim strErr As String = ""
        Dim mySQL As String
        Dim mySQL1 As String
        Dim strDoubleS As String = ""
        Dim myERR As String = ""
        Dim strspace As String = "【蝦皮API】"
        Dim strShopeeAPI As String = "(shopee_API)"
        Dim MyRight As Boolean = False
        Dim intLineCount As Integer = 0
        myInfileCode = "00001"
        Dim myTable_C64 As New DataTable
        Dim myTbAC_Flag封裝 As New DataTable
        Dim myTB104Flag1 As New DataTable
        Dim myTb_TBA138 As New DataTable
        ' A date that fails either ChackDay or IsDate falls back to Cdays, so both ends of the
        ' range are always parseable before the times are added.
        If ChackFun.ChackDay(Day1.Text, "訂單日期", True) <> "" Then
            Day1.Text = Cdays
        End If
        If ChackFun.ChackDay(Day2.Text, "訂單日期", True) <> "" Then
            Day2.Text = Cdays
        End If
        If IsDate(Day1.Text) = False Then
            Day1.Text = Cdays
        End If
        If IsDate(Day2.Text) = False Then
            Day2.Text = Cdays
        End If
        set_欄位符號(ComboC63.SelectedValue & "")
        ' The carrier mapping for the current myInfileFlag is read once here and then filtered in
        ' memory for each order. KA01/KA02 come from TBA137 and are the keys matched below,
        ' A01/A02 are the codes copied into the order, and C01M:C01 form the display name.
        mySQL = " select b.A01 as KA01,b.A02 as KA02,a.A01,a.A02,rtrim(a.C01) as C01,rtrim(c.C01) as C01M from ((TBA104 a "
        mySQL &= " inner join TBA137 b on a.A02=b.C01)"
        mySQL &= " inner join TBA103 c on a.A01=c.A01)"
        mySQL = mySQL & " where b.A01=" & SqlInsert(myInfileFlag, False)
        ' On failure the query's error text lands in myERR, which is only raised later if
        ' pri_fun_讀取蝦皮全部單子 also fails.
        myTB104Flag1 = AdoConn1.GetDataTable(AdoConn1, mySQL, myERR)
        ' The payment mapping is loaded the same way: TBA138 keys (KA01, KA02) joined to TBB009AC
        ' for the code A01 and name C01.
        mySQL = " select a.A01 as KA01,a.A02 as KA02,b.A01,b.C01 from TBA138 as a inner join TBB009AC as b on a.C01=b.A01 where a.A01=" & SqlInsert(myInfileFlag, False)
        myTb_TBA138 = AdoConn1.GetDataTable(AdoConn1, mySQL, myERR)
        ' Ensures the TBA142 update below runs at most once per call, on the first order that
        ' qualifies.
        Dim fg_有2ENT As Boolean = False
        '/// (一)
        Dim dos As ShopeeSDK.Client = Nothing
        Dim dosget_orders_by_status As GetOrdersByStatusResponse
        Dim dosget_order_details As GetOrderDetailsResponse
        Dim dosget_escrow_details As GetEscrowDetailsResponse
        Dim detail_order As GetEscrowDetailsResponse.DetailOrder
        Dim shopee_order_detail As GetOrderDetailsResponse.Order
        Dim shopee_order_detail_items As GetOrderDetailsResponse.Order.Item
        Dim shopee_order_address As GetOrderDetailsResponse.Order.Address
        Dim shopee_order_incom As MyIncomeResponse
        Dim shopee_OrderIncome As MyIncomeResponse.OrderIncome
        Dim shopee_order_detail_activitys As GetEscrowDetailsResponse.DetailOrder.DetailActivity
        Dim shopee_DetailActivity_items As GetEscrowDetailsResponse.DetailOrder.DetailActivity.ActivityItem
        Dim shopee_income_details As GetEscrowDetailsResponse.DetailOrder.IncomeDetails
        Dim myTable7 As New DataTable
        Dim myTable72 As New DataTable
        ' Holds the order numbers in range, which pri_fun_讀取蝦皮全部單子 fills along with myTable72.
        myTable7.Columns.Add("ordersn", GetType(String))
        myTable7.Columns.Add("datebegin", GetType(String))
        myTable7.Columns.Add("dateend", GetType(String))
        myTable7.Columns.Add("sno", GetType(String))
        Try
            List2.Items.Clear()
            END1 = False
            ' Times are snapped to whole hours: the start keeps its hour with minute 00 and the
            ' end keeps its hour with minute 59. For example, 09:37 to 17:05 becomes 09:00:00 to
            ' 17:59:59 on the two chosen days.
            MaskedTextBox1.Text = Strings.Left(MaskedTextBox1.Text, 2) & ":00"
            MaskedTextBox2.Text = Strings.Left(MaskedTextBox2.Text, 2) & ":59"
            Dim strDay1Min As String = Day1.Text.Trim & " " & MaskedTextBox1.Text.Trim & ":00"
            Dim strDay2Min As String = Day2.Text.Trim & " " & MaskedTextBox2.Text.Trim & ":59"
            ' An unparseable time widens that end to the start or end of its day.
            If IsDate(strDay1Min) = False Then
                strDay1Min = Day1.Text.Trim & " " & "00:00:00"
                MaskedTextBox1.Text = "00:00"
            End If
            If IsDate(strDay2Min) = False Then
                strDay2Min = Day2.Text.Trim & " " & "23:59:59"
                MaskedTextBox2.Text = "23:59"
            End If
            ' A reversed range is not rejected. Both ends are reset to cover Day1 00:00:00 through
            ' Day2 23:59:59.
            If DateDiff(DateInterval.Minute, CDate(strDay1Min), CDate(strDay2Min)) < 0 Then
                strDay1Min = Day1.Text.Trim & " " & "00:00:00"
                strDay2Min = Day2.Text.Trim & " " & "23:59:59"
                MaskedTextBox1.Text = "00:00"
                MaskedTextBox2.Text = "23:59"
            End If

            Dim arrStr(0) As String
            Dim dtmp As New DataTable
            '/// (二)
            Dim vertical_code As Long = 843705
            ' The partner key is read from the Shopee section of the settings file. An empty
            ' default means a missing entry reaches the client unchanged.
            Dim vertical_api_key As String = ini_get("Shopee", "PartnerKey", "")
            ' A new client is built on every call from the partner code, the shop account passed
            ' in and the key, which is kept in the settings file, not in the program.
            dos = New ShopeeSDK.Client(vertical_code, long平台帳號, vertical_api_key)

            ' The message set here is carried into the Catch through Err.Description, as are all
            ' the Err.Raise calls in this function.
            If pri_fun_讀取蝦皮全部單子(myTable7, myTable72, dos, strDay1Min, strDay2Min, myERR) = False Then
                Err.Description = myERR
                Err.Raise(1)
            End If
            ' An empty list ends the run with False. With auto mode checked, the message is
            ' blanked and the Catch sends it to TL3err instead of a dialog.
            If myTable7.Rows.Count <= 0 Then
                '//避免沒有任何訂單
                If CheckAuto.Checked = True Then
                    Err.Description = ""
                Else
                    Err.Description = fw(String.Format("日期區間：{0}~{1}", Day1.Text, Day2.Text) & vbCrLf2 & "目前無(準備發貨)訂單資料!!")
                End If
                Err.Raise(1)
            End If
            If myTable7.Rows.Count > 0 Then
                For ii As Integer = 0 To myTable7.Rows.Count - 1
                    ReDim arrStr(0)
                    arrStr(0) = Fun_Days.Trim(myTable7.Rows(ii).Item("ordersn"))
                    ' The status text shows the warehouse, the order number and its position, e.g.
                    ' 3/12. DoEvents repaints the form between the network calls.
                    TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧", strSelectWH)) & " 蝦皮單號:" & arrStr(0) & "讀取中." & (ii + 1).ToString & "/" & myTable7.Rows.Count
                    Application.DoEvents()
                    Dim fg_IN As Boolean = False
                    ' An order number found in myTable72's C89 column is skipped. Only orders
                    ' absent there are fetched from the API, and the filter is cleared straight
                    ' after so the shared view is left unfiltered.
                    myTable72.DefaultView.RowFilter = " C89='" & Fun_Days.Trim(arrStr(0)) & "'"
                    Dim dv2 As DataView = myTable72.DefaultView
                    Dim dtTemp As DataTable
                    dtTemp = dv2.ToTable
                    myTable72.DefaultView.RowFilter = ""
                    If dtTemp.Rows.Count <= 0 Then
                        fg_IN = True
                    Else
                        fg_IN = False
                    End If
                    dtTemp.Clear()
                    If fg_IN Then
                        ' Details are requested with a one-element array, so each loop pass makes
                        ' separate detail, escrow and income calls for a single order.
                        dosget_order_details = dos.GetOrderDetails(arrStr)
                        dosget_escrow_details = dos.GetEscrowDetails(arrStr(0))
                        If dosget_order_details.error Is Nothing Then
                            ' A bad escrow reply aborts the whole run, not just this order,
                            ' because the coin and voucher amounts are needed for the discount
                            ' calculation in mode C.
                            If dosget_escrow_details.error IsNot Nothing OrElse dosget_escrow_details.order Is Nothing Then
                                Err.Description = dosget_escrow_details.msg
                                Err.Raise(1)
                            End If
                            For jj As Integer = 0 To dosget_order_details.orders.Count - 1
                                shopee_order_detail = dosget_order_details.orders(jj)
                                Dim dblCoin_Voucher = 0.0
                                detail_order = dosget_escrow_details.order
                                shopee_income_details = detail_order.income_details
                                ' Coin plus voucher, e.g. 20 + 4 = 24. It is added back to the
                                ' discount only when ComboDown is C.
                                dblCoin_Voucher = CDBL_X(shopee_income_details.coin) + CDBL_X(shopee_income_details.voucher)


                                '//匯入要扣除
                                '//購買平台幣 \\ RM20 K幣 
                                '//優惠券 -RM4 優惠券
                                If shopee_order_detail.order_status = "READY_TO_SHIP" Or bylebug = True Then '準備發貨
                                    If fg_有2ENT = False Then
                                        ' Marks the shopee_API row for this shop account in TBA142
                                        ' with C06='Y'. The C06<>'Y' condition leaves rows that
                                        ' are already marked untouched.
                                        mySQL1 = " update TBA142 set C06='Y' "
                                        mySQL1 &= String.Format(" where A01={0}", SqlInsert("shopee_API", False))
                                        mySQL1 &= String.Format(" and A02={0}", SqlInsert(CStr(long平台帳號), False))
                                        mySQL1 &= " and C06<>'Y'"
                                        AdoConn1.objCmd.CommandText = mySQL1
                                        AdoConn1.objCmd.ExecuteNonQuery()
                                        fg_有2ENT = True
                                    End If
                                    Dim MyOrder As New ClassOrder
                                    MyOrder.str預計出貨日 = SurroundingSub(shopee_order_detail.ship_by_date, "A")
                                    MyOrder.str打單人員 = ComboEmp.SelectedValue & ""
                                    MyOrder.str來源訂單編號 = shopee_order_detail.ordersn
                                    MyOrder.str平台單號 = shopee_order_detail.ordersn
                                    ' The income reply is used only for the buyer-paid shipping
                                    ' fee below.
                                    shopee_order_incom = dos.Myincome(shopee_order_detail.ordersn)
                                    MyOrder.str訂單日期 = SurroundingSub(shopee_order_detail.create_time, "A")
                                    MyOrder.str訂單時間 = SurroundingSub(shopee_order_detail.create_time, "B")
                                    MyOrder.str來源付款方式 = shopee_order_detail.payment_method
                                    MyOrder.str來源付款方式已關聯 = ""
                                    MyOrder.str來源貨運方式 = shopee_order_detail.shipping_carrier
                                    MyOrder.str來源貨運方式已關聯 = ""
                                    MyOrder.str顧客備註1 = shopee_order_detail.message_to_seller
                                    MyOrder.strEZ物流商編號 = ""
                                    MyOrder.strEZ物流方式編號 = ""
                                    MyOrder.strEZ物流名稱 = ""
                                    MyOrder.strEZ顧客付款方式編號 = ""
                                    MyOrder.strEZ顧客付款方式名稱 = ""
                                    shopee_order_address = shopee_order_detail.recipient_address
                                    MyOrder.str買家帳號 = shopee_order_detail.buyer_username
                                    MyOrder.str訂購人 = Fun_Days.Trim(shopee_order_address.name & "")
                                    MyOrder.str訂購手機號碼 = Fun_Days.Trim(shopee_order_address.phone & "")
                                    ' The recipient phone fills both the mobile and landline
                                    ' fields for the orderer and the recipient. pub_API_處理手機or電話
                                    ' runs on these values later.
                                    MyOrder.str訂購電話號碼 = Fun_Days.Trim(shopee_order_address.phone & "")
                                    MyOrder.str收件人 = shopee_order_address.name
                                    MyOrder.str收件人手機號碼 = shopee_order_address.phone
                                    MyOrder.str收件人電話 = shopee_order_address.phone
                                    MyOrder.str收件人郵遞區號 = shopee_order_address.zipcode
                                    ' Replaces the seller message assigned a few lines up. The
                                    ' message itself still reaches the row through strRemark and
                                    ' the order remark.
                                    MyOrder.str顧客備註1 = ("【蝦皮帳號】" & shopee_order_detail.buyer_username) ' 客戶備註
                                    Dim strDELIVERY_channelRemark As String = ""
                                    Dim strDELIVERY_channelRemark1 As String = ""
                                    Dim strDELIVERY_Addr As String = ""
                                    Dim MyTotal As Double = CDBL_X(shopee_order_detail.total_amount)
                                    ' The recipient address stored on the order is the
                                    ' strDELIVERY_Addr produced by this call, not full_address
                                    ' directly. The two channel remarks from this call feed the
                                    ' ChackFlag and the second logistics remark.
                                    fun_蝦皮貨運方式_chack(MyOrder.str來源貨運方式.ToString().Trim(), shopee_order_address.full_address.ToString().Trim(), strDELIVERY_channelRemark, strDELIVERY_Addr, strDELIVERY_channelRemark1)
                                    MyOrder.str收件人地址 = strDELIVERY_Addr
                                    MyOrder.str貨運單號 = shopee_order_detail.tracking_no
                                    ' Starts at zero. Only ComboDown modes A and C replace the
                                    ' row's discount after the items are summed.
                                    Dim dec_總折扣額 As Decimal = 0.0
                                    MyOrder.dec折扣 = dec_總折扣額
                                    MyOrder.dec運費 = CDBL_X(shopee_order_incom.order_income.buyer_paid_shipping_fee)
                                    Dim strMessage As String = ""
                                    Dim strMyDelimitersAPI As String = ""
                                    ' Builds the tag 【蝦皮API】 followed by the order number and two
                                    ' spaces. It goes into both the order remark and the system
                                    ' remark.
                                    strMyDelimitersAPI = strspace & shopee_order_detail.ordersn.Trim() & Space(2)
                                    Dim strRemark As String = ""
                                    ' Line breaks are removed so the buyer's message stays on one
                                    ' line inside the order remark.
                                    If shopee_order_detail.message_to_seller.Trim <> "" Then
                                        strRemark = shopee_order_detail.message_to_seller
                                        strRemark = strRemark.Replace(vbLf, "")
                                        strRemark = strRemark.Replace(vbCr, "")
                                        strRemark = strRemark.Replace(vbCrLf, "")
                                    End If
                                    strMessage = strRemark & Space(1) & strMyDelimitersAPI
                                    ' For order X1 on account 123 this gives
                                    ' €LX1€123€R(shopee_API). It is appended to the second
                                    ' logistics remark.
                                    Dim strChackFlag As String = "€L" & shopee_order_detail.ordersn.Trim() & "€" & long平台帳號.ToString() & "€R" & strShopeeAPI '//定義ChackFlag
                                    Dim strTemp7 As String = ""

                                    ' Joins six € separated fields: order number, account, channel
                                    ' remark, order total, trimmed last-three-digits value and the
                                    ' API tag. The row keeps only the first 200 characters.
                                    strTemp7 = shopee_order_detail.ordersn.Trim()
                                    strTemp7 = strTemp7 & "€" & long平台帳號.ToString
                                    strTemp7 = strTemp7 & "€" & strDELIVERY_channelRemark
                                    strTemp7 = strTemp7 & "€" & MyTotal.ToString
                                    strTemp7 = strTemp7 & "€" & long手機末三碼.Trim()
                                    strTemp7 = strTemp7 & "€" & strShopeeAPI
                                    MyOrder.strChackFlag = strTemp7
                                    ' The channel remark is cut to 150 characters before the flag
                                    ' is appended, so the flag itself is never truncated here.
                                    MyOrder.str物流備註2 = Strings.Left(strDELIVERY_channelRemark1, 150) & strChackFlag
                                    ' Length caps: 1500 characters for the order remark and 200
                                    ' for the system remark, both trimmed afterwards.
                                    MyOrder.str訂單備註 = Fun_Days.Trim(Strings.Left(strMessage, 1500))
                                    MyOrder.str系統備註 = Fun_Days.Trim(Strings.Left(strMyDelimitersAPI, 200))
                                    '//=======================================================================
                                    '//找出TBA104的資料 for  myInfileFlag :物流商名  A01 :貨運方式
                                    myTB104Flag1.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & Replace(MyOrder.str來源貨運方式, "'", "''") & "'"
                                    Dim dv3 As DataView = myTB104Flag1.DefaultView
                                    myTbAC_Flag封裝 = dv3.ToTable
                                    myTB104Flag1.DefaultView.RowFilter = ""
                                    If myTbAC_Flag封裝.Rows.Count > 0 Then
                                        MyOrder.strEZ物流商編號 = myTbAC_Flag封裝.Rows(0).Item("A01") & ""
                                        MyOrder.strEZ物流方式編號 = myTbAC_Flag封裝.Rows(0).Item("A02") & ""
                                        MyOrder.strEZ物流名稱 = myTbAC_Flag封裝.Rows(0).Item("C01M") & ":" & myTbAC_Flag封裝.Rows(0).Item("C01")
                                        ' The linked label is the first five characters of the
                                        ' mapped name. An unmatched carrier gets the 點我設定
                                        ' placeholder and empty carrier codes.
                                        MyOrder.str來源貨運方式已關聯 = Strings.Left(Fun_Days.Trim(myTbAC_Flag封裝.Rows(0).Item("C01")), 5)
                                    Else
                                        MyOrder.str來源貨運方式已關聯 = "點我設定"
                                    End If
                                    myTbAC_Flag封裝.Clear()
                                    ' Reset drops the copied columns as well as the rows, so the
                                    ' next ToTable result starts from an empty table.
                                    myTbAC_Flag封裝.Reset()
                                    '//=================================================================================================
                                    '//=======================================================================
                                    '//找出TBA138的資料 for  myInfileFlag :物流商名  A02 :付款方式编号
                                    myTb_TBA138.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & Replace(MyOrder.str來源付款方式, "'", "''") & "'"
                                    Dim dv6 As DataView = myTb_TBA138.DefaultView
                                    myTbAC_Flag封裝 = dv6.ToTable
                                    myTb_TBA138.DefaultView.RowFilter = ""
                                    If myTbAC_Flag封裝.Rows.Count > 0 Then
                                        MyOrder.strEZ顧客付款方式編號 = myTbAC_Flag封裝.Rows(0).Item("A01") & ""
                                        MyOrder.strEZ顧客付款方式名稱 = myTbAC_Flag封裝.Rows(0).Item("C01") & ""
                                        MyOrder.str來源付款方式已關聯 = Strings.Left(Fun_Days.Trim(myTbAC_Flag封裝.Rows(0).Item("C01")), 5)
                                    Else
                                        MyOrder.str來源付款方式已關聯 = "點我設定"
                                    End If
                                    myTbAC_Flag封裝.Clear()
                                    myTbAC_Flag封裝.Reset()
                                    '//=================================================================================================

                                    '//=================================================================================================
                                    pub_API_處理手機or電話(MyOrder)
                                    '//=================================================================================================
                                    Dim MyRow1 As DataRow = dtO.NewRow
                                    MyRow1("顧客付款總額") = shopee_order_detail.total_amount
                                    MyRow1("訂單單號") = MyOrder.str來源訂單編號
                                    MyRow1("DL") = "V"
                                    MyRow1("編號") = MyOrder.str來源訂單編號
                                    MyRow1("明細") = ""
                                    MyRow1("訂購日期") = MyOrder.str訂單日期
                                    MyRow1("訂購人") = MyOrder.str訂購人
                                    MyRow1("訂購人行動電話") = MyOrder.str訂購手機號碼
                                    MyRow1("訂購人電話") = MyOrder.str訂購電話號碼
                                    MyRow1("收件人") = MyOrder.str收件人
                                    MyRow1("收件人行動電話") = MyOrder.str收件人手機號碼
                                    MyRow1("收件人電話") = MyOrder.str收件人電話
                                    MyRow1("郵遞區號") = MyOrder.str收件人郵遞區號
                                    MyRow1("收件地址") = MyOrder.str收件人地址
                                    MyRow1("服務員") = MyOrder.str打單人員
                                    MyRow1("訂金") = 0
                                    MyRow1("運費") = MyOrder.dec運費
                                    MyRow1("折扣") = MyOrder.dec折扣
                                    ' intRowA is passed to the newline helper along with the
                                    ' remark.
                                    MyRow1("訂單備註") = fun_FlagNewline_APIUp(MyOrder.str訂單備註, intRowA)
                                    MyRow1("系統備註") = MyOrder.str系統備註
                                    MyRow1("來源付款方式") = MyOrder.str來源付款方式
                                    MyRow1("來源付款方式已關聯") = MyOrder.str來源付款方式已關聯
                                    MyRow1("來源貨運方式") = MyOrder.str來源貨運方式
                                    MyRow1("來源貨運方式已關聯") = MyOrder.str來源貨運方式已關聯
                                    MyRow1("物流商") = MyOrder.strEZ物流商編號
                                    MyRow1("物流方式") = MyOrder.strEZ物流方式編號
                                    MyRow1("物流名稱") = MyOrder.strEZ物流名稱
                                    MyRow1("貨運單號") = MyOrder.str貨運單號
                                    MyRow1("顧客付款方式") = MyOrder.strEZ顧客付款方式編號
                                    MyRow1("顧客付款方式名稱") = MyOrder.strEZ顧客付款方式名稱
                                    MyRow1("統一編號") = ""
                                    MyRow1("發票抬頭") = ""
                                    MyRow1("收件人EMail") = ""
                                    MyRow1("預計出貨日") = ""
                                    MyRow1("txtPS") = MyOrder.str顧客備註1
                                    MyRow1("txtPS1") = MyOrder.str顧客備註2
                                    MyRow1("物流備註1") = MyOrder.str物流備註1
                                    MyRow1("物流備註2") = MyOrder.str物流備註2
                                    MyRow1("ChackFlag") = Strings.Left(MyOrder.strChackFlag, 200)
                                    MyRow1("平台單號") = MyOrder.str平台單號
                                    MyRow1("日期時間") = MyOrder.str訂單日期 & " " & MyOrder.str訂單時間
                                    MyRow1("時間") = MyOrder.str訂單時間
                                    MyRow1("平台顧客帳號") = MyOrder.str買家帳號
                                    MyRow1("可能重複說明") = ""
                                    ' Each checked box looks up the platform order number for a
                                    ' possible duplicate. The first 21 findings across all three
                                    ' checks are added to strErr, and one ellipsis line is added
                                    ' when the 22nd finding is reached.
                                    If CheckBox1.Checked Then
                                        Call frmGet_doubleTBB009L_訂單S(MyRow1("平台單號") & "", strDoubleS)
                                        MyRow1("可能重複訂單說明") = strDoubleS
                                        If strDoubleS.Trim <> "" Then
                                            If intLineCount <= 20 Then
                                                strErr &= "Excel行號 " & intRowY & strDoubleS & vbCrLf
                                            End If
                                            If intLineCount = 21 Then
                                                strErr &= "......以下省略印出"
                                            End If
                                            intLineCount += 1
                                        End If
                                    Else
                                        MyRow1("可能重複訂單說明") = ""
                                    End If
                                    '//=======================================================================================
                                    If CheckBox3.Checked Then
                                        Call frmGet_doubleTBB009L_銷售S(MyRow1("平台單號") & "", strDoubleS)
                                        MyRow1("可能重複銷售單說明") = strDoubleS
                                        If strDoubleS.Trim <> "" Then
                                            If intLineCount <= 20 Then
                                                strErr &= "Excel行號 " & intRowY & strDoubleS & vbCrLf
                                            End If
                                            If intLineCount = 21 Then
                                                strErr &= "......以下省略印出"
                                            End If
                                            intLineCount += 1
                                        End If
                                    Else
                                        MyRow1("可能重複銷售單說明") = ""
                                    End If

                                    If CheckBox2.Checked Then
                                        Call frmGet_doubleTBB009L_報價S(MyRow1("平台單號") & "", strDoubleS)
                                        MyRow1("可能重複報價單說明") = strDoubleS
                                        If strDoubleS.Trim <> "" Then
                                            If intLineCount <= 20 Then
                                                strErr &= "Excel行號 " & intRowY & strDoubleS & vbCrLf
                                            End If
                                            If intLineCount = 21 Then
                                                strErr &= "......以下省略印出"
                                            End If
                                            intLineCount += 1
                                        End If
                                    Else
                                        MyRow1("可能重複報價單說明") = ""
                                    End If
                                    ' The summary concatenates one label per hit. For example,
                                    ' order and quote duplicates give 可能(訂單)重複.可能(報價單)重複., and no
                                    ' hits leave it empty.
                                    If Fun_Days.Trim(MyRow1("可能重複訂單說明")) <> "" Or Fun_Days.Trim(MyRow1("可能重複銷售單說明")) <> "" Or Fun_Days.Trim(MyRow1("可能重複報價單說明")) <> "" Then
                                        If Fun_Days.Trim(MyRow1("可能重複訂單說明")) <> "" Then
                                            MyRow1("可能重複說明") = MyRow1("可能重複說明") & "可能(訂單)重複."
                                        End If
                                        If Fun_Days.Trim(MyRow1("可能重複銷售單說明")) <> "" Then
                                            MyRow1("可能重複說明") = MyRow1("可能重複說明") & "可能(銷售單)重複."
                                        End If
                                        If Fun_Days.Trim(MyRow1("可能重複報價單說明")) <> "" Then
                                            MyRow1("可能重複說明") = MyRow1("可能重複說明") & "可能(報價單)重複."
                                        End If
                                    Else
                                        MyRow1("可能重複說明") = ""
                                    End If
                                    MyRow1("行數") = intRowY
                                    '//,這說明訂單,則進行DT2檔的收集
                                    Dim total_discount_A As Double = 0.0 '//A->明細小計  {,運費,折扣}
                                    '//=========================================================
                                    For ii2 As Integer = 0 To shopee_order_detail.items.Count - 1
                                        shopee_order_detail_items = shopee_order_detail.items(ii2)
                                        mydt2蝦皮API(MyOrder.str來源訂單編號, dos, shopee_order_detail_items, total_discount_A, long平台帳號)
                                    Next
                                    '//=========================================================
                                    Dim TmpStr As String = Fun_Days.Trim(ComboDown.SelectedValue & "")
                                    ' Mode A: detail total = items + shipping, and discount =
                                    ' amount paid − detail total. For example, paid 500, items 520
                                    ' and shipping 60 give 580 and −80. Mode C adds coin plus
                                    ' voucher back, so 20 + 4 makes it −56. Any other mode keeps
                                    ' the discount at 0 and leaves 訂單明細總額 unset.
                                    If TmpStr = "A" Then
                                        MyRow1("訂單明細總額") = total_discount_A + CDBL_X(MyRow1("運費"))
                                        MyRow1("折扣") = CDBL_X(MyRow1("顧客付款總額")) - CDBL_X(MyRow1("訂單明細總額"))
                                    ElseIf TmpStr = "C" Then
                                        MyRow1("訂單明細總額") = total_discount_A + CDBL_X(MyRow1("運費"))
                                        MyRow1("折扣") = CDBL_X(MyRow1("顧客付款總額")) - CDBL_X(MyRow1("訂單明細總額")) + dblCoin_Voucher
                                    End If
                                    ' The row is added only after all items are processed. The
                                    ' success flag and counters advance once per order, and END1
                                    ' is set only when a row was really written.
                                    dtO.Rows.Add(MyRow1)
                                    MyRight = True
                                    intRight += 1
                                    intRowY += 1
                                    showmsg1(1)
                                    END1 = True '//真的有資料寫入,才設定
                                End If
                            Next
                        Else '// 蝦皮訂單訊息
                            Err.Description = dosget_order_details.msg
                            Err.Raise(1)
                        End If
                    End If
                Next
            End If
            '///每一個訂單有一些筆
            If MyRight = True Then
                ShowgvO()
            Else
                '//避免沒有任何訂單
                If CheckAuto.Checked = True Then
                    Err.Description = ""
                Else
                    Err.Description = fw(String.Format("日期區間：{0}~{1}", Day1.Text, Day2.Text) & vbCrLf2 & "目前無(尚未轉入EZ)訂單資料!!")
                End If
                Err.Raise(1)
            End If

            ' The range is stored as day|time|day|time under a key made of the form name plus the
            ' selected API id. This happens only after a successful import.
            Dim str162 As String = Day1.Text & "|" & MaskedTextBox1.Text & "|" & Day2.Text & "|" & MaskedTextBox2.Text
            ini_rw("EZTooL_RpWork", "frmCustOrderInput_API" & Fun_Days.Trim(ComboAPID.SelectedValue & ""), str162, True)
            get_API_蝦皮 = True
        Catch ex As Exception
            Dim myStr1 As String
            myStr1 = Err.Description
            ' These compare the exact English message text that the API returned and copied into
            ' Err.Description, and replace it with setup guidance. Any other text is shown as it
            ' is.
            If myStr1 = "partner and shop has no linked" Or myStr1 = "wrong partner type" Then
                myERR = "請先至畫面上方【進階設定】【平台設定】" + vbCrLf2 + "輸入您的蝦皮商店ID" + vbCrLf2 + "執行【商店授權】"
            ElseIf myStr1 = "your access to shop has expired" Then
                myERR = "請至蝦皮賣家後台【設定】【合作夥伴平台】" & vbCrLf2 & "確認授權期限，並重新進行授權。"
            ElseIf myStr1 = "item count of ordersn_list exceed limit, should be less than 50" Then
                myERR = "蝦皮規定每次查詢限定50筆" & vbCrLf2 & "請縮小收尋的範圍"
            Else
                myERR = Err.Description
            End If
            If CheckAuto.Checked = True Then
                TL3err.Text = myERR
            Else
                MsgBox_fw(myERR, MsgBoxStyle.OkOnly, "")
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Picking a start date also copies it to the end date, so the range collapses to that one day
    ''' until Day2 is changed.
    ''' </summary>
    Private Sub Day1_Click(sender As Object, e As EventArgs) Handles Day1.Click
        If Day1.ReadOnly = True Then
            Exit Sub
        End If
        Day1.Text = ShowHelp.SelectDate(Day1.Text, "", False, False, False)
        Day2.Text = Day1.Text
    End Sub
End Class
