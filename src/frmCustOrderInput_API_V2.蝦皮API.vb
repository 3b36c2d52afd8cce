' Pulls Shopee orders for a chosen date and hour window through the ShopeeSdkV2 client and turns
' each qualifying order into a new row of the form's dtO table, which ShowgvO then displays. The
' flow runs in stages. The window is normalized from the form's date and time boxes, and the
' shipping and payment mapping tables are loaded. The client is authorized and the order numbers
' are fetched. Each order then goes through GetOrderDetail, GetEscrowDetail and GetTrackingNumber
' before its fields are mapped to the program's own shipping and payment codes. Every failure is
' sent with Err.Raise into one Catch block, which turns known Shopee error strings into setup
' guidance. Form-level state is shared with the rest of the class: dtO, intRowY, intRight, END1
' and the controls.
Imports System.Data.OleDb
Imports System.Text
Imports EZTSlogic.ClassEasyStore

Imports NPOI.SS.UserModel 'NPOI 
Imports NPOI.HSSF.UserModel
Imports ShopeeSdkV2 'Shopee V2
Imports ShopeeSdkV2.Models.Helper
Imports ShopeeSdkV2.ShopeeApiUrl
Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the whole import finishes and False after any raised error, once the
    ''' message has been shown. When bylebug is True, orders in any status are accepted, not only
    ''' READY_TO_SHIP or PROCESSED. long平台帳號 selects the shop for authorization and goes into the
    ''' flag strings. long手機末三碼 is only written into the ChackFlag string.
    ''' </summary>
    Private Function get_API_蝦皮_V2(bylebug As Boolean, long平台帳號 As Long, ByVal long手機末三碼 As String) As Boolean
        Dim intTxtRemarkL As Integer
        ' Gathers per-order warnings that do not stop the import. They are shown together in one
        ' window after the loop.
        Dim strErr As New Text.StringBuilder
        Dim errM As String = ""
        Dim Ttitle As String = "【蝦皮API】"
        Dim Tstring As String = "(shopee_API)"
        Dim bolYesData As Boolean = False

        myInfileCode = "00001"

        ' Working tables: dt付款 and dt貨運 hold the payment and shipping mappings used for every
        ' order, and dtErr is reused as the filtered lookup result.
        Dim dtA As New DataTable
        Dim dt付款 As New DataTable
        Dim dt貨運 As New DataTable
        Dim dtErr As New DataTable

        ' A non-empty result from ChackDay makes the date box fall back to Cdays. The IsDate
        ' checks below apply the same fallback to text that is still not a date.
        If ChackDay(Day1.Text, "訂單日期", True) = "" Then

        Else
            Day1.Text = Cdays
        End If

        If ChackDay(Day2.Text, "訂單日期", True) = "" Then
        Else
            Day2.Text = Cdays
        End If

        If IsDate(Day1.Text) = False Then
            Day1.Text = Cdays
        End If

        If IsDate(Day2.Text) = False Then
            Day2.Text = Cdays
        End If

        set_欄位符號(ComboC63.SelectedValue & "")

        ' Both mapping tables must load before any order is read. Otherwise the per-order lookups
        ' below would have nothing to filter.
        If pri_get貨運方式(dt貨運, errM) = False Then
            Err.Description = errM
            Err.Raise(1)
        End If

        If pri_get付款方式(dt付款, errM) = False Then
            Err.Description = errM
            Err.Raise(1)
        End If


        'Shopee V2 設定

        Dim bolYESgetData = False
        Dim rv蝦皮_order_detail_V2 As New ShopeeSdkV2.Models.Order.GetOrderDetail.GetOrderDetailResponse
        Dim order_list蝦皮_detail_V2 As New ShopeeSdkV2.Models.Order.GetOrderDetail.GetOrderDetailResponse._Response.Order

        Dim rv蝦皮_escrow_detail_V2 As New ShopeeSdkV2.Models.Payment.GetEscrowDetail.GetEscrowDetailResponse
        Dim order_income蝦皮_escrow_detail_V2 As New ShopeeSdkV2.Models.Payment.GetEscrowDetail.GetEscrowDetailResponse._Response.OrderIncome
        '待處理 PROCESSED、待出貨 READY_TO_SHIP
        Dim dt蝦皮_gao_order_sn_list_V2 As New DataTable
        Dim dt蝦皮_gao_order_detail_v2 As New DataTable

        ' Order numbers from both fetch calls collect here. Only the ordersn column is read back
        ' in this method.
        dt蝦皮_gao_order_sn_list_V2.Columns.Add("ordersn", GetType(String))
        dt蝦皮_gao_order_sn_list_V2.Columns.Add("datebegin", GetType(String))
        dt蝦皮_gao_order_sn_list_V2.Columns.Add("dateend", GetType(String))
        dt蝦皮_gao_order_sn_list_V2.Columns.Add("sno", GetType(String))

        Try
            ' END1 stays False unless at least one row is added to dtO below.
            END1 = False
            ' Only the hour is kept, which widens the window to whole hours. For example, 14:35 to
            ' 16:20 becomes 14:00:00 through 16:59:59 once the seconds are appended.
            MaskedTextBox1.Text = Strings.Left(MaskedTextBox1.Text, 2) & ":00"
            MaskedTextBox2.Text = Strings.Left(MaskedTextBox2.Text, 2) & ":59"

            Dim 訂單起日 As String = Day1.Text.Trim & " " & MaskedTextBox1.Text.Trim & ":00"
            Dim 訂單迄日 As String = Day2.Text.Trim & " " & MaskedTextBox2.Text.Trim & ":59"
            If Not IsDate(訂單起日) Then
                訂單起日 = Day1.Text.Trim & " 00:00:00"
                MaskedTextBox1.Text = "00:00"
            End If

            If Not IsDate(訂單迄日) Then
                訂單迄日 = Day2.Text.Trim & " 23:59:59"
                MaskedTextBox2.Text = "23:59"
            End If

            ' A start later than the end makes both sides revert to whole days, 00:00:00 through
            ' 23:59:59, and the time boxes show the same.
            If DateDiff(DateInterval.Minute, CDate(訂單起日), CDate(訂單迄日)) < 0 Then
                訂單起日 = Day1.Text.Trim & " 00:00:00"
                訂單迄日 = Day2.Text.Trim & " 23:59:59"
                MaskedTextBox1.Text = "00:00"
                MaskedTextBox2.Text = "23:59"
            End If


            ' GetOrderDetail takes an array, so a one-element array is refilled for each order
            ' instead of sending a batch.
            Dim order_sn(0) As String

            Dim dt蝦皮_get_order_detail_V2 As New DataTable
            Dim Shopee_client_V2 As ShopeeSdkV2.Client = Nothing
            ' Builds an authorized client for this shop. If that fails, errM is raised, and the
            ' Catch block can match Shopee's authorization messages in it.
            If Not fun_蝦皮AsscessToken(Shopee_client_V2, pub_E蝦皮_EZID_V2, long平台帳號, pub_E蝦皮_EZkey_V2, errM) Then
                Err.Description = errM
                Err.Raise(1)
            End If


            ' Both fetch calls use the same window and append to the same pair of tables. The
            ' second one's name marks the PROCESSED status, and either call failing stops the
            ' import.
            If pri_fun_讀取蝦皮全部單子_V2_P2(dt蝦皮_gao_order_sn_list_V2, dt蝦皮_gao_order_detail_v2, Shopee_client_V2, 訂單起日, 訂單迄日, errM) Then

            Else
                Err.Description = errM
                Err.Raise(1)
            End If
            If pri_fun_讀取蝦皮全部單子_V2_PROCESSED_P2(dt蝦皮_gao_order_sn_list_V2, dt蝦皮_gao_order_detail_v2, Shopee_client_V2, 訂單起日, 訂單迄日, errM) Then

            Else
                Err.Description = errM
                Err.Raise(1)
            End If

            ' With CheckAuto checked the description is left empty. The Catch block then writes
            ' empty text to TL3err instead of showing a message box.
            If dt蝦皮_gao_order_sn_list_V2.Rows.Count <= 0 Then
                If CheckAuto.Checked Then
                    Err.Description = ""
                Else
                    Err.Description =
                fw(String.Format("日期區間：{0}~{1}", Day1.Text, Day2.Text) & vbCrLf2 & "目前無(準備發貨)訂單資料!!")
                End If

                Err.Raise(1)
            End If

            Dim noDetail單號 As String = ""

            If dt蝦皮_gao_order_sn_list_V2.Rows.Count > 0 Then
                For a1 As Integer = 0 To dt蝦皮_gao_order_sn_list_V2.Rows.Count - 1
                    ReDim order_sn(0)
                    ' Trim is needed because the stored number is used both in a RowFilter literal
                    ' and in the API request.
                    order_sn(0) = Trim(dt蝦皮_gao_order_sn_list_V2.Rows(a1)("ordersn"))

                    ' The progress text shows the position, for example 3/12. DoEvents lets the
                    ' label repaint during the blocking API calls.
                    TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧", strSelectWH)) &
                                  " 蝦皮單號:" & order_sn(0) & "讀取中." & (a1 + 1).ToString & "/" & dt蝦皮_gao_order_sn_list_V2.Rows.Count
                    Application.DoEvents()

                    Dim no_明細單號 As Boolean = False

                    ' Single quotes are doubled so that an order number containing one cannot
                    ' break the filter expression.
                    dt蝦皮_gao_order_detail_v2.DefaultView.RowFilter = " C89='" & Trim(order_sn(0)).Replace("'", "''") & "'"

                    Dim dtrc客戶 = dt蝦皮_gao_order_detail_v2.DefaultView.ToTable
                    ' The filter is cleared right away so that later users of DefaultView see
                    ' every row.
                    dt蝦皮_gao_order_detail_v2.DefaultView.RowFilter = ""

                    ' An order is imported only when the detail table has no row whose C89 matches
                    ' its number. Orders already present there are skipped.
                    If dtrc客戶.Rows.Count <= 0 Then
                        no_明細單號 = True
                    Else
                        no_明細單號 = False
                    End If

                    dtrc客戶.Clear()

                    '取得蝦皮單號相關 訂單資料
                    rv蝦皮_order_detail_V2 = Shopee_client_V2.GetOrderDetail(order_sn)
                    ' A reply with no error but an empty order list is recorded as a warning and
                    ' the order is skipped. The loop then continues with the next order.
                    If Trim(rv蝦皮_order_detail_V2.error) = "" AndAlso rv蝦皮_order_detail_V2.response.order_list.Count <= 0 Then
                        noDetail單號 += Trim(order_sn(0) & "，")
                        strErr.AppendLine("蝦皮單號:" & order_sn(0) & ",正常單據,無法取得蝦皮相關訂單明細,請詢問蝦皮官網。")
                        no_明細單號 = False
                    End If


                    '有訂單資料
                    If no_明細單號 Then
                        '取得蝦皮單號相關收入明細
                        rv蝦皮_escrow_detail_V2 = Shopee_client_V2.GetEscrowDetail(order_sn(0))
                        ' An order-detail error goes to the Else branch and aborts the whole run.
                        ' An escrow error aborts it here, before any field is read.
                        If Trim(rv蝦皮_order_detail_V2.error) = "" Then
                            If Trim(rv蝦皮_escrow_detail_V2.error) <> "" Then
                                Err.Description = Trim(rv蝦皮_escrow_detail_V2.error)
                                Err.Raise(1)
                            End If

                            For S11 As Integer = 0 To rv蝦皮_order_detail_V2.response.order_list.Count - 1
                                order_list蝦皮_detail_V2 = rv蝦皮_order_detail_V2.response.order_list(S11)
                                ' The same escrow income object is reused for every entry of
                                ' order_list, since escrow is requested once per order number.
                                order_income蝦皮_escrow_detail_V2 = rv蝦皮_escrow_detail_V2.response.order_income
                                Dim 運費細項 As Double = 0
                                Dim 蝦幣折扣 As Double = 0
                                Dim 蝦皮折扣 As Double = 0
                                Dim 賣家優惠券折扣 As Double = 0
                                Dim 蝦皮_buyer_paid_shipping_fee As Double = 0
                                If Trim(rv蝦皮_escrow_detail_V2.error) = "" Then

                                    蝦皮_buyer_paid_shipping_fee = CDBL_X(rv蝦皮_escrow_detail_V2.response.order_income.buyer_paid_shipping_fee)

                                    CDBL_X(rv蝦皮_escrow_detail_V2.response.order_income.voucher_from_seller)
                                    CDBL_X(rv蝦皮_escrow_detail_V2.response.order_income.shopee_shipping_rebate)

                                    蝦幣折扣 = CDBL_X(rv蝦皮_escrow_detail_V2.response.order_income.coins)
                                    蝦皮折扣 = CDBL_X(rv蝦皮_escrow_detail_V2.response.order_income.shopee_discount)
                                    賣家優惠券折扣 = CDBL_X(rv蝦皮_escrow_detail_V2.response.order_income.voucher_from_shopee)
                                    ' Mode C leaves out coins and Shopee vouchers only; mode D also the Shopee discount.
                                    運費細項 = CDBL_X(rv蝦皮_escrow_detail_V2.response.order_income.coins) + CDBL_X(rv蝦皮_escrow_detail_V2.response.order_income.voucher_from_shopee)
                                End If
                                ' chk出貨 joins the status test below as a second condition.
                                Dim chk出貨 As Boolean = True

                                Dim 蝦皮物流單號 As String = ""

                                Dim 蝦幣package_list As New List(Of ShopeeSdkV2.Models.Order.GetOrderDetail.GetOrderDetailResponse._Response.Order.Package)
                                蝦幣package_list = order_list蝦皮_detail_V2.package_list

                                Dim 蝦皮package_number As String = ""

                                ' When several packages carry a package number, the last non-empty
                                ' one is used. Only that one is asked for a tracking number.
                                For z2 As Integer = 0 To 蝦幣package_list.Count - 1
                                    If Trim(蝦幣package_list(z2).package_number) <> "" Then
                                        蝦皮package_number = 蝦幣package_list(z2).package_number '拆單號
                                    End If
                                Next

                                If 蝦皮package_number.Trim <> "" Then
                                    Dim rv_GetTrackingNumber As New ShopeeSdkV2.Models.Logistics.GetTrackingNumber.GetTrackingNumberResponse
                                    rv_GetTrackingNumber = Shopee_client_V2.GetTrackingNumber(order_list蝦皮_detail_V2.order_sn, 蝦皮package_number, Nothing)
                                    蝦皮物流單號 = rv_GetTrackingNumber.response.tracking_number
                                End If

                                ' Only READY_TO_SHIP or PROCESSED orders become rows unless
                                ' bylebug is set. Other statuses are passed over without a
                                ' warning.
                                If (order_list蝦皮_detail_V2.order_status = "READY_TO_SHIP" Or order_list蝦皮_detail_V2.order_status = "PROCESSED" Or bylebug) And chk出貨 Then

                                    If bolYESgetData = False Then
                                        bolYESgetData = True
                                    End If

                                    Dim add As New ClassOrder
                                    Dim add購物車 As New List(Of ClassOrder.order_add_items)


                                    ' SurroundingSub with "A" and "B" splits a Shopee timestamp
                                    ' into a date part and a time part. These parts feed the order
                                    ' date and the time columns.
                                    add.str預計出貨日 = SurroundingSub(order_list蝦皮_detail_V2.ship_by_date, "A")

                                    add.str打單人員 = ComboEmp.SelectedValue & ""

                                    add.str來源訂單編號 = order_list蝦皮_detail_V2.order_sn
                                    add.str平台單號 = order_list蝦皮_detail_V2.order_sn

                                    add.str訂單日期 = SurroundingSub(order_list蝦皮_detail_V2.create_time, "A")
                                    add.str訂單時間 = SurroundingSub(order_list蝦皮_detail_V2.create_time, "B")
                                    add.str來源付款方式 = order_list蝦皮_detail_V2.payment_method
                                    add.str來源付款方式已關聯 = ""
                                    add.str來源貨運方式 = order_list蝦皮_detail_V2.shipping_carrier
                                    add.str來源貨運方式已關聯 = ""
                                    ' This message_to_seller value is overwritten a few lines
                                    ' below by the buyer-account tag. The message itself reaches
                                    ' the row only through Remark.
                                    add.str顧客備註1 = order_list蝦皮_detail_V2.message_to_seller

                                    add.strEZ物流商編號 = ""
                                    add.strEZ物流方式編號 = ""
                                    add.strEZ物流名稱 = ""

                                    add.strEZ顧客付款方式編號 = ""
                                    add.strEZ顧客付款方式名稱 = ""

                                    Dim recipient_address As New ShopeeSdkV2.Models.Order.GetOrderDetail.GetOrderDetailResponse._Response.Order.RecipientAddress
                                    recipient_address = order_list蝦皮_detail_V2.recipient_address

                                    '買家資料
                                    add.str買家帳號 = order_list蝦皮_detail_V2.buyer_username & ""

                                    '顧客資料
                                    add.str訂購人 = add.str買家帳號
                                    ' The recipient's single phone field fills the orderer's
                                    ' mobile and landline as well as the recipient's, so all four
                                    ' carry the same number.
                                    add.str訂購手機號碼 = Trim(recipient_address.phone & "")
                                    add.str訂購電話號碼 = Trim(recipient_address.phone & "")

                                    '收件人資料

                                    add.str收件人 = Trim(recipient_address.name)
                                    add.str收件人手機號碼 = Trim(recipient_address.phone)
                                    add.str收件人電話 = Trim(recipient_address.phone & "")
                                    add.str收件人郵遞區號 = Trim(recipient_address.zipcode & "")

                                    If Trim(order_list蝦皮_detail_V2.buyer_username) <> "" Then
                                        ' txtPS receives this tag in the form 【蝦皮帳號】【name】, or
                                        ' empty text when there is no buyer username.
                                        add.str顧客備註1 = "【蝦皮帳號】【" & Trim(order_list蝦皮_detail_V2.buyer_username) & "】"
                                    Else
                                        add.str顧客備註1 = ""
                                    End If


                                    Dim str完整地址 As String = ""
                                    Dim strEZ物流方式 As String = ""
                                    Dim str縣市 As String = ""

                                    Dim dec總計 As Double = CDBL_X(order_list蝦皮_detail_V2.total_amount)

                                    ' Passes the carrier and full address and gets back three
                                    ' values by reference: a logistics mode, a county or city
                                    ' value and the complete address. Only the county or city
                                    ' value becomes the recipient address column, while the
                                    ' complete address goes into 物流備註2.
                                    fun_蝦皮貨運方式_chack(add.str來源貨運方式.ToString.Trim, recipient_address.full_address.ToString.Trim, strEZ物流方式, str縣市, str完整地址)

                                    add.str收件人地址 = str縣市

                                    add.str貨運單號 = 蝦皮物流單號

                                    '其他金額計算設定
                                    add.dec折扣 = CDec(0)
                                    ' Shipping is the buyer-paid shipping fee from escrow. The
                                    ' discount starts at 0 and may be replaced by the ComboDown
                                    ' calculation.
                                    add.dec運費 = CDec(蝦皮_buyer_paid_shipping_fee)

                                    Dim str訂單備註 = ""
                                    Dim str系統備註 = ""
                                    Dim Remark = ""

                                    ' The system note is the Shopee title plus the order number
                                    ' and two spaces. It is later appended to the order note and
                                    ' also stored separately, cut to 200 characters.
                                    str系統備註 = Ttitle & order_list蝦皮_detail_V2.order_sn.Trim() & Space(2)
                                    Remark = ""

                                    '訂單訊息
                                    If Cknote.Checked Then
                                        If order_list蝦皮_detail_V2.note.Trim <> "" Then
                                            Remark &= Trim(order_list蝦皮_detail_V2.note) & Space(1)
                                            Remark = Remark.Replace(vbLf, "")
                                            Remark = Remark.Replace(vbCr, "")
                                            Remark = Remark.Replace(vbCrLf, "")
                                        End If
                                    End If

                                    '顧客備註
                                    If order_list蝦皮_detail_V2.message_to_seller.Trim <> "" Then
                                        Remark &= order_list蝦皮_detail_V2.message_to_seller
                                        Remark = Remark.Replace(vbLf, "")
                                        Remark = Remark.Replace(vbCr, "")
                                        Remark = Remark.Replace(vbCrLf, "")
                                    End If

                                    ' The result is note, then buyer message, then a space and the
                                    ' system note, cut to 1500 characters when stored.
                                    str訂單備註 = Remark & Space(1) & str系統備註

                                    ' The flag has the form €L + order number + € + account +
                                    ' €R(shopee_API). It is appended after the first 150
                                    ' characters of the complete address in 物流備註2.
                                    Dim strChackFlag = "€L" & order_list蝦皮_detail_V2.order_sn.Trim() & "€" & long平台帳號.ToString & "€R" & Tstring

                                    Dim strD物流備註2 = ""
                                    ' The ChackFlag column holds seven €-separated fields in this
                                    ' order: order number, account, logistics mode, total amount,
                                    ' phone digits, the (shopee_API) tag and buyer username. It is
                                    ' cut to 200 characters when stored.
                                    strD物流備註2 = order_list蝦皮_detail_V2.order_sn.Trim()
                                    strD物流備註2 = strD物流備註2 & "€" & long平台帳號.ToString
                                    strD物流備註2 = strD物流備註2 & "€" & strEZ物流方式
                                    strD物流備註2 = strD物流備註2 & "€" & dec總計.ToString
                                    strD物流備註2 = strD物流備註2 & "€" & long手機末三碼.Trim
                                    strD物流備註2 = strD物流備註2 & "€" & Tstring
                                    strD物流備註2 = strD物流備註2 & "€" & order_list蝦皮_detail_V2.buyer_username

                                    add.strChackFlag = strD物流備註2 '改成顯示平台帳號

                                    add.str物流備註2 = Strings.Left(str完整地址, 150) & strChackFlag
                                    add.str訂單備註 = Trim(Strings.Left(str訂單備註, 1500))
                                    add.str系統備註 = Trim(Strings.Left(str系統備註, 200))


                                    ' The carrier is looked up by source flag and Shopee carrier
                                    ' name. A match with a filled A01 supplies the program's
                                    ' codes, and the linked label is the first five characters of
                                    ' C01. A match with an empty A01 marks the carrier as still
                                    ' needing setup.
                                    dt貨運.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & add.str來源貨運方式.Replace("'", "''") & "'"
                                    dtErr = dt貨運.DefaultView.ToTable
                                    dt貨運.DefaultView.RowFilter = ""

                                    If dtErr.Rows.Count > 0 Then
                                        If Trim(dtErr.Rows(0).Item("A01") & "") <> "" Then
                                            add.strEZ物流商編號 = dtErr.Rows(0).Item("A01") & ""
                                            add.strEZ物流方式編號 = dtErr.Rows(0).Item("A02") & ""
                                            add.strEZ物流名稱 = Trim(dtErr.Rows(0)("C01M")) & ":" & Trim(dtErr.Rows(0)("C01"))
                                            add.str來源貨運方式已關聯 = Strings.Left(Trim(dtErr.Rows(0)("C01")), 5)
                                        Else
                                            add.strEZ物流商編號 = ""
                                            add.strEZ物流方式編號 = ""
                                            add.strEZ物流名稱 = ""
                                            add.str來源貨運方式已關聯 = "點我設定"
                                        End If


                                    Else
                                        ' An unseen carrier is passed to pri_add_貨運, which fills
                                        ' the shipping codes and linked label by reference. If it
                                        ' fails, the run stops.
                                        If pri_add_貨運(dt貨運, add.str來源貨運方式, add.strEZ物流商編號, add.strEZ物流方式編號, add.strEZ物流名稱, add.str來源貨運方式已關聯, errM) = False Then
                                            Err.Description = errM
                                            Err.Raise(1)
                                        End If
                                    End If

                                    ' dtErr is emptied of rows and columns before it receives the
                                    ' payment lookup result.
                                    dtErr.Clear()
                                    dtErr.Reset()

                                    ' The payment lookup follows the same three cases as shipping.
                                    ' For a newly added payment method, the linked label is taken
                                    ' from the first five characters of the name that pri_add_付款
                                    ' returns.
                                    dt付款.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & add.str來源付款方式.Replace("'", "''") & "'"
                                    dtErr = dt付款.DefaultView.ToTable
                                    dt付款.DefaultView.RowFilter = ""

                                    If dtErr.Rows.Count > 0 Then

                                        If Trim(dtErr.Rows(0).Item("A01") & "") <> "" Then
                                            add.strEZ顧客付款方式編號 = dtErr.Rows(0).Item("A01") & ""
                                            add.strEZ顧客付款方式名稱 = dtErr.Rows(0).Item("C01") & ""
                                            add.str來源付款方式已關聯 = Strings.Left(Trim(dtErr.Rows(0)("C01")), 5)
                                        Else
                                            add.strEZ顧客付款方式編號 = ""
                                            add.strEZ顧客付款方式名稱 = ""
                                            add.str來源付款方式已關聯 = "點我設定"
                                        End If

                                    Else
                                        '新增付款方式
                                        If pri_add_付款(dt付款, add.str來源付款方式, add.strEZ顧客付款方式編號, add.strEZ顧客付款方式名稱, errM) = False Then
                                            Err.Description = errM
                                            Err.Raise(1)
                                        Else
                                            add.str來源付款方式已關聯 = Strings.Left(Trim(add.strEZ顧客付款方式名稱), 5)
                                        End If
                                    End If

                                    dtErr.Clear()
                                    dtErr.Reset()


                                    ' Runs after every phone field of add has been set and before
                                    ' they are copied into the row, so any change it makes to add
                                    ' is what lands in dtO.
                                    pub_API_處理手機or電話(add)

                                    '後續存檔檢查有無其他屬性

                                    Dim drn As DataRow = dtO.NewRow

                                    ' The escrow figures are stored as returned by the API, in
                                    ' addition to the Double values computed earlier.
                                    drn("平台運費補貼給賣家") = rv蝦皮_escrow_detail_V2.response.order_income.shopee_shipping_rebate   '格式10
                                    drn("蝦幣") = rv蝦皮_escrow_detail_V2.response.order_income.coins   '格式10
                                    drn("蝦皮折扣") = rv蝦皮_escrow_detail_V2.response.order_income.shopee_discount   '格式10
                                    drn("賣家優惠劵") = rv蝦皮_escrow_detail_V2.response.order_income.voucher_from_seller   '格式10
                                    drn("蝦皮優惠劵") = rv蝦皮_escrow_detail_V2.response.order_income.voucher_from_shopee   '格式10


                                    drn("顧客付款總額") = order_list蝦皮_detail_V2.total_amount   '格式10

                                    drn("訂單單號") = add.str來源訂單編號
                                    drn("DL") = "V"   '依流程 常態=V 1000以下=B 狀況無限=S S單不合併新增
                                    drn("編號") = add.str來源訂單編號

                                    drn("明細") = ""
                                    drn("訂購日期") = add.str訂單日期 '定單開單日期
                                    drn("訂購人") = add.str訂購人
                                    drn("訂購人行動電話") = add.str訂購手機號碼
                                    drn("訂購人電話") = add.str訂購電話號碼
                                    drn("收件人") = add.str收件人
                                    drn("收件人行動電話") = add.str收件人手機號碼
                                    drn("收件人電話") = add.str收件人電話
                                    drn("郵遞區號") = add.str收件人郵遞區號
                                    drn("收件地址") = add.str收件人地址
                                    drn("服務員") = add.str打單人員

                                    drn("訂金") = 0

                                    drn("運費") = add.dec運費 '運費
                                    drn("折扣") = add.dec折扣 '折扣
                                    drn("訂單備註") = Fun_App10.fun_FlagNewline_APIUp(add.str訂單備註, intTxtRemarkL)  '訂單備註唯獨要換行
                                    drn("系統備註") = add.str系統備註

                                    drn("來源付款方式") = add.str來源付款方式
                                    drn("來源付款方式已關聯") = add.str來源付款方式已關聯
                                    drn("來源貨運方式") = add.str來源貨運方式
                                    drn("來源貨運方式已關聯") = add.str來源貨運方式已關聯
                                    drn("物流商") = add.strEZ物流商編號
                                    drn("物流方式") = add.strEZ物流方式編號 '物流方式
                                    drn("物流名稱") = add.strEZ物流名稱

                                    drn("貨運單號") = add.str貨運單號
                                    drn("顧客付款方式") = add.strEZ顧客付款方式編號
                                    drn("顧客付款方式名稱") = add.strEZ顧客付款方式名稱

                                    drn("統一編號") = ""
                                    drn("發票抬頭") = ""
                                    drn("收件人EMail") = ""
                                    drn("預計出貨日") = ""

                                    drn("txtPS") = add.str顧客備註1
                                    drn("txtPS1") = add.str顧客備註2
                                    drn("物流備註1") = add.str物流備註1
                                    drn("物流備註2") = add.str物流備註2
                                    drn("ChackFlag") = Strings.Left(add.strChackFlag, 200)

                                    drn("平台單號") = add.str平台單號

                                    ' The date-time column joins the two SurroundingSub parts with
                                    ' a space. The 時間 column keeps the time part on its own.
                                    drn("日期時間") = add.str訂單日期 & " " & add.str訂單時間
                                    drn("時間") = add.str訂單時間
                                    drn("平台顧客帳號") = add.str買家帳號

                                    drn("可能重複說明") = ""
                                    drn("可能重複訂單說明") = ""
                                    drn("可能重複銷售單說明") = ""
                                    drn("可能重複報價單說明") = ""
                                    ' Each non-empty duplicate note adds its own phrase to 可能重複說明,
                                    ' in the fixed order: order, sales slip, quote.
                                    If Trim(drn("可能重複訂單說明")) <> "" Or Trim(drn("可能重複銷售單說明")) <> "" Or Trim(drn("可能重複報價單說明")) <> "" Then
                                        If Trim(drn("可能重複訂單說明")) <> "" Then
                                            drn("可能重複說明") = drn("可能重複說明") & "可能(訂單)重複."
                                        End If
                                        If Trim(drn("可能重複銷售單說明")) <> "" Then
                                            drn("可能重複說明") = drn("可能重複說明") & "可能(銷售單)重複."
                                        End If
                                        If Trim(drn("可能重複報價單說明")) <> "" Then
                                            drn("可能重複說明") = drn("可能重複說明") & "可能(報價單)重複."
                                        End If
                                    Else
                                        drn("可能重複說明") = ""
                                    End If

                                    ' The row number comes from the form-level counter intRowY,
                                    ' which is advanced after the row is added, so rows from
                                    ' successive orders get consecutive numbers.
                                    drn("行數") = intRowY

                                    ' dec2 starts at 0 and is passed to mydt2蝦皮API_V2_ESC for each
                                    ' escrow item. Whatever value it holds afterwards is used as
                                    ' the item total below.
                                    Dim dec2 As Double = 0

                                    'Shopee_API訂單相關收入明細_V2
                                    For i As Integer = 0 To order_income蝦皮_escrow_detail_V2.items.Count - 1
                                        Dim Item蝦皮_escrow_detail_V2 As New ShopeeSdkV2.Models.Payment.GetEscrowDetail.GetEscrowDetailResponse._Response.OrderIncome.Item
                                        Item蝦皮_escrow_detail_V2 = order_income蝦皮_escrow_detail_V2.items(i)

                                        mydt2蝦皮API_V2_ESC(add.str來源訂單編號, Shopee_client_V2, Item蝦皮_escrow_detail_V2, dec2, long平台帳號, False)

                                    Next


                                    ' All three modes set the detail total to items plus shipping,
                                    ' and the discount is the amount paid minus that total plus a
                                    ' mode-specific add-on. With items 500, shipping 60 and paid
                                    ' 530, mode A gives 560 and discount −30. Mode C adds coins +
                                    ' voucher_from_shopee, so coins 10 and voucher 20 give 0. Mode
                                    ' D adds shopee_discount + voucher_from_shopee + coins, so 5,
                                    ' 20 and 10 give 5. Any other value leaves the detail total
                                    ' unset and the discount at 0.
                                    Select Case Trim(ComboDown.SelectedValue & "")
                                        Case "A" '訂單金額含運費
                                            drn("訂單明細總額") = dec2 + CDBL_X(drn("運費"))
                                            drn("折扣") = CDBL_X(drn("顧客付款總額")) - CDBL_X(drn("訂單明細總額"))
                                        Case "C" '訂單金額含運費與折扣
                                            drn("訂單明細總額") = dec2 + CDBL_X(drn("運費"))
                                            drn("折扣") = CDBL_X(drn("顧客付款總額")) - CDBL_X(drn("訂單明細總額")) + 運費細項
                                        Case "D" '訂單金額不含運費
                                            drn("訂單明細總額") = dec2 + CDBL_X(drn("運費"))
                                            drn("折扣") = CDBL_X(drn("顧客付款總額")) - CDBL_X(drn("訂單明細總額")) + (蝦皮折扣 + 賣家優惠券折扣 + 蝦幣折扣)
                                    End Select

                                    ' The row is added only after both mappings and the totals are
                                    ' filled. bolYesData and END1 record that at least one order
                                    ' was imported.
                                    dtO.Rows.Add(drn)
                                    bolYesData = True
                                    intRight += 1
                                    intRowY += 1
                                    END1 = True

                                End If
                            Next

                        Else
                            Err.Description = Trim(rv蝦皮_order_detail_V2.error)
                            Err.Raise(1)
                        End If
                    End If

                Next


                ' If no order produced a row, for example because all were already in the detail
                ' table or had other statuses, the run ends through the Catch block with a "no
                ' data" message. CheckAuto suppresses that message.
                If bolYesData Then
                    ShowgvO()

                Else
                    If CheckAuto.Checked Then
                        Err.Description = ""
                    Else
                        Err.Description =
                    fw(String.Format("日期區間：{0}~{1}", Day1.Text, Day2.Text) & vbCrLf2 _
                       & "目前無(尚未轉入EZ)訂單資料!!")
                    End If

                    Err.Raise(1)

                End If


                '儲存結果
                Dim strD1 As String = Day1.Text & "|" & MaskedTextBox1.Text & "|" & Day2.Text & "|" & MaskedTextBox2.Text
                ini_rw("EZTooL_RpWork", "frmCustOrderInput_API" & Trim(ComboAPID.SelectedValue & ""), strD1, True)
            End If


            ' Warnings about orders without details are shown together after a successful run.
            ' When the run aborts, the Catch block returns before reaching this.
            If strErr.Length > 0 Then
                fun_sbTxtopen(fw("以下蝦皮單據異常!!"), strErr)
            End If


            Return True

        Catch ex As Exception
            ' The raised text travels in Err.Description, not in ex. Known Shopee error strings
            ' are replaced with setup instructions, and any other text is shown unchanged.
            Select Case Err.Description
                Case "partner and shop has no linked"
                    errM = "請先至畫面上方【進階設定】【平台設定】" & vbCrLf2 &
                        "輸入您的蝦皮商店ID" & vbCrLf2 &
                        "執行【商店授權】"
                Case "wrong partner type"
                    errM = "請先至畫面上方【進階設定】【平台設定】" & vbCrLf2 &
                        "輸入您的蝦皮商店ID" & vbCrLf2 &
                        "執行【商店授權】"
                Case "your access to shop has expired"
                    errM = "請至蝦皮賣家後台【設定】【合作夥伴平台】" & vbCrLf2 &
                        "確認授權期限，並重新進行授權。"
                Case "item count of ordersn_list exceed limit, should be less than 50"
                    errM = "蝦皮規定每次查詢限定50筆" & vbCrLf2 &
                       "請縮小收尋的範圍"
                Case Else
                    errM = Err.Description
            End Select

            ' In auto mode the message goes to the TL3err label, so no dialog blocks the
            ' unattended run.
            If CheckAuto.Checked Then
                TL3err.Text = errM
            Else
                MsgBox_fw(errM, MsgBoxStyle.OkOnly, "")
            End If

            Return False
        End Try
    End Function

End Class
