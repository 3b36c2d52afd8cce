' Stand-in for the Shopee client library for API v2 ("ShopeeSdkV2"), used on machines that can't
' reach Shopee: Client computes every answer from the shop's files in the local store
' (<DataFolder>/shopee/<shop_id>/, see Store.vb and README.md) and writes updates and token
' refreshes back there. No request is signed or sent.
'
' Errors: an answer whose model has an error field carries it ("" on success) and Shopee's error
' code; an unknown shop gives error_auth and no response. A call whose model has no error field
' throws instead, with the same code in the message.
Imports ShopeeStandIn
Imports AT = ShopeeSdkV2.Models.Core
Imports GIL = ShopeeSdkV2.Models.Product.GetItemList
Imports GIB = ShopeeSdkV2.Models.Product.GetItemBaseInfo
Imports GML = ShopeeSdkV2.Models.Product.GetModelList
Imports UI = ShopeeSdkV2.Models.Product.UpdateItem
Imports UM = ShopeeSdkV2.Models.Product.UpdateModel
Imports GOL = ShopeeSdkV2.Models.Order.GetOrderList
Imports GOD = ShopeeSdkV2.Models.Order.GetOrderDetail
Imports GED = ShopeeSdkV2.Models.Payment.GetEscrowDetail
Imports GTN = ShopeeSdkV2.Models.Logistics.GetTrackingNumber

Namespace Global.ShopeeSdkV2

    Public Class Client
        Private Const TokenLifetime As Long = 4 * 3600
        Private Const FifteenDays As Long = 15 * 86400

        Private ReadOnly _partnerId As Long
        Private ReadOnly _shopId As Long
        Private ReadOnly _partnerKey As String
        Private _accessToken As String
        Private _refreshToken As String
        Private _expireIn As Long
        Private _tokenTime As Date

        Public Sub New(partner_id As Long, shop_id As Long, partner_key As String, access_token As String,
                       refresh_token As String, expire_in As Long, access_token_time As Date)
            _partnerId = partner_id
            _shopId = shop_id
            _partnerKey = partner_key
            _accessToken = access_token
            _refreshToken = refresh_token
            _expireIn = expire_in
            _tokenTime = access_token_time
        End Sub

        ''' <summary>True when access_token_time + expire_in has passed, or when the store no longer
        ''' accepts this token (auth.json holds another token or an expiry already passed).</summary>
        Public Function IsExpired() As Boolean
            If _tokenTime.AddSeconds(_expireIn) <= Date.Now Then Return True
            SyncLock ShopStore.Gate
                Dim auth As StoreAuth = ShopStore.LoadAuth(_shopId)
                If auth Is Nothing Then Return False
                Return auth.expire_time <= ShopStore.UnixNow() OrElse ShopStore.S(auth.access_token) <> ShopStore.S(_accessToken)
            End SyncLock
        End Function

        ''' <summary>auth/access_token/get with the refresh token: a new random token pair valid for
        ''' 4 hours, written to auth.json. An unknown shop, or a refresh token that is not the shop's
        ''' current one in auth.json, gives an answer without access_token.</summary>
        Public Function RefreshAccessToken() As AT.AccessTokenResponse
            Dim r As New AT.AccessTokenResponse
            If Not ShopStore.ShopKnown(_shopId) OrElse ShopStore.S(_refreshToken).Trim() = "" Then Return r
            SyncLock ShopStore.Gate
                Dim auth As StoreAuth = If(ShopStore.LoadAuth(_shopId), New StoreAuth)
                ' This stub accepts the refresh token however long ago it was issued, as long as
                ' it is the shop's current one, whereas Shopee's refresh tokens expire after 30
                ' days.
                If ShopStore.S(auth.refresh_token) <> _refreshToken Then Return r
                auth.access_token = ShopStore.NewToken()
                auth.refresh_token = ShopStore.NewToken()
                auth.expire_time = ShopStore.UnixNow() + TokenLifetime
                ShopStore.SaveAuth(_shopId, auth)
                r.access_token = auth.access_token
                r.refresh_token = auth.refresh_token
                r.expire_in = TokenLifetime
            End SyncLock
            _accessToken = r.access_token
            _refreshToken = r.refresh_token
            _expireIn = r.expire_in
            _tokenTime = Date.Now
            Return r
        End Function

        ' ------------------------------------------------------------------ product

        ''' <summary>product/get_item_list: listings whose status is one of item_status and whose
        ''' update_time lies in [update_time_from, update_time_to] (an absent bound is open), in file
        ''' order, page by page.</summary>
        Public Function GetItemList(item_status As List(Of GIL.EnumItemStatus), offset As Integer, page_size As Integer,
                                    Optional update_time_from As Long? = Nothing,
                                    Optional update_time_to As Long? = Nothing) As GIL.GetItemListResponse
            RequireShop()
            If item_status Is Nothing OrElse item_status.Count = 0 Then Throw Fail("error_param", "item_status is required.")
            If offset < 0 Then Throw Fail("error_param", "offset must be 0 or more.")
            If page_size < 1 OrElse page_size > 100 Then Throw Fail("error_param", "page_size must be between 1 and 100.")
            If update_time_from.HasValue AndAlso update_time_to.HasValue AndAlso update_time_from.Value > update_time_to.Value Then
                Throw Fail("error_param", "update_time_from must not be after update_time_to.")
            End If
            Dim wanted As List(Of String) = item_status.Select(Function(st) StatusText(st)).ToList()
            Dim matched As List(Of StoreItem)
            SyncLock ShopStore.Gate
                matched = ShopStore.LoadItems(_shopId).Where(
                    Function(i) wanted.Contains(i.Status()) AndAlso
                                (Not update_time_from.HasValue OrElse i.update_time >= update_time_from.Value) AndAlso
                                (Not update_time_to.HasValue OrElse i.update_time <= update_time_to.Value)).ToList()
            End SyncLock
            Dim r As New GIL.GetItemListResponse
            r.response = New GIL.GetItemListResponse._Response
            r.response.total_count = matched.Count
            r.response.has_next_page = offset + page_size < matched.Count
            r.response.item = matched.Skip(offset).Take(page_size).Select(
                Function(i) New GIL.GetItemListResponse._Response._Item With {.item_id = i.item_id}).ToList()
            Return r
        End Function

        ''' <summary>product/get_item_base_info for up to 50 ids, in the order asked; ids not in the
        ''' store are left out (none found: error_item_not_found).</summary>
        Public Function GetItemBaseInfo(item_id_list As List(Of Long),
                                        Optional need_tax_info As Boolean? = Nothing,
                                        Optional need_complaint_policy As Boolean? = Nothing) As GIB.GetItemBaseInfoResponse
            ' need_tax_info and need_complaint_policy are ignored here, so tax_info and
            ' complaint_policy are never filled, whereas Shopee returns those parts when the flags
            ' are true.
            Dim r As New GIB.GetItemBaseInfoResponse
            If Not ShopStore.ShopKnown(_shopId) Then r.error = "error_auth" : Return r
            If item_id_list Is Nothing OrElse item_id_list.Count = 0 OrElse item_id_list.Count > 50 Then r.error = "error_param" : Return r
            Dim items As List(Of StoreItem)
            SyncLock ShopStore.Gate
                items = ShopStore.LoadItems(_shopId)
            End SyncLock
            r.response = New GIB.GetItemBaseInfoResponse._Response With {.item_list = New List(Of GIB.GetItemBaseInfoResponse._Response._Item)}
            For Each id As Long In item_id_list
                Dim it As StoreItem = items.FirstOrDefault(Function(x) x.item_id = id)
                If it Is Nothing Then Continue For
                Dim b As New GIB.GetItemBaseInfoResponse._Response._Item
                b.item_id = it.item_id
                b.item_name = ShopStore.S(it.item_name)
                b.item_sku = ShopStore.S(it.item_sku)
                b.item_status = it.Status()
                b.has_model = it.HasModel()
                b.price_info = New List(Of GIB.GetItemBaseInfoResponse._Response._PriceInfo)
                Dim available As Integer = it.stock, reserved As Integer = it.reserved_stock
                If it.HasModel() Then
                    available = it.models.Sum(Function(m) m.stock)
                    reserved = it.models.Sum(Function(m) m.reserved_stock)
                Else
                    b.price_info.Add(New GIB.GetItemBaseInfoResponse._Response._PriceInfo With {.original_price = it.price})
                End If
                b.stock_info_v2 = New GIB.GetItemBaseInfoResponse._Response._StockInfoV2 With {
                    .summary_info = New GIB.GetItemBaseInfoResponse._Response._StockInfoV2._SummaryInfo With {
                        .total_available_stock = available, .total_reserved_stock = reserved}}
                r.response.item_list.Add(b)
            Next
            r.error = If(r.response.item_list.Count = 0, "error_item_not_found", "")
            Return r
        End Function

        ''' <summary>product/get_model_list: the tiers are built from the models' option names in the
        ''' order they first appear; a listing without models gives empty lists.</summary>
        Public Function GetModelList(item_id As Long) As GML.GetModelListResponse
            RequireShop()
            Dim it As StoreItem
            SyncLock ShopStore.Gate
                it = ShopStore.LoadItems(_shopId).FirstOrDefault(Function(x) x.item_id = item_id)
            End SyncLock
            If it Is Nothing Then Throw Fail("error_item_not_found", "item_id " & item_id & " not found.")
            Dim models As List(Of StoreModel) = If(it.models, New List(Of StoreModel))
            Dim tiers As New List(Of List(Of String))
            For Each m As StoreModel In models
                Dim names As List(Of String) = If(m.tier, New List(Of String))
                For k As Integer = 0 To names.Count - 1
                    If tiers.Count <= k Then tiers.Add(New List(Of String))
                    If Not tiers(k).Contains(names(k)) Then tiers(k).Add(names(k))
                Next
            Next
            Dim r As New GML.GetModelListResponse
            r.response = New GML.GetModelListResponse._Response
            r.response.tier_variation = tiers.Select(
                Function(t) New GML.GetModelListResponse._Response._TierVariation With {
                    .option_list = t.Select(Function(o) New GML.GetModelListResponse._Response._TierVariation._Option With {.option = o}).ToList()}).ToList()
            r.response.model = New List(Of GML.GetModelListResponse._Response._Model)
            For Each m As StoreModel In models
                Dim names As List(Of String) = If(m.tier, New List(Of String))
                Dim g As New GML.GetModelListResponse._Response._Model
                g.model_id = m.model_id
                g.model_sku = ShopStore.S(m.model_sku)
                g.tier_index = Enumerable.Range(0, names.Count).Select(Function(k) tiers(k).IndexOf(names(k))).ToList()
                g.price_info = New List(Of GML.GetModelListResponse._Response._PriceInfo) From {
                    New GML.GetModelListResponse._Response._PriceInfo With {.original_price = m.price}}
                g.stock_info_v2 = New GML.GetModelListResponse._Response._StockInfoV2 With {
                    .summary_info = New GML.GetModelListResponse._Response._StockInfoV2._SummaryInfo With {
                        .total_available_stock = m.stock, .total_reserved_stock = m.reserved_stock}}
                r.response.model.Add(g)
            Next
            Return r
        End Function

        ''' <summary>product/update_item. Of the optional values the store keeps item_name, item_sku and
        ''' item_status (NORMAL or UNLIST); the others are accepted and not kept. update_time becomes
        ''' now.</summary>
        Public Function UpdateItem(item_id As Long,
                                   Optional category_id As Long? = Nothing,
                                   Optional item_name As String = Nothing,
                                   Optional description As String = Nothing,
                                   Optional weight As Double? = Nothing,
                                   Optional package_length As Integer? = Nothing,
                                   Optional package_width As Integer? = Nothing,
                                   Optional item_sku As String = Nothing,
                                   Optional package_height As Integer? = Nothing,
                                   Optional condition As String = Nothing,
                                   Optional item_status As String = Nothing,
                                   Optional brand_id As Long? = Nothing,
                                   Optional days_to_ship As Integer? = Nothing,
                                   Optional is_pre_order As Boolean? = Nothing,
                                   Optional video_upload_id As String = Nothing,
                                   Optional image_id_list As List(Of String) = Nothing,
                                   Optional logistic_id_list As List(Of Long) = Nothing,
                                   Optional description_type As String = Nothing,
                                   Optional original_brand_name As String = Nothing,
                                   Optional gtin_code As String = Nothing,
                                   Optional item_dangerous As Integer? = Nothing) As UI.UpdateItemResponse
            Dim r As New UI.UpdateItemResponse With {.error = "", .message = ""}
            If Not ShopStore.ShopKnown(_shopId) Then
                r.error = "error_auth" : r.message = UnknownShopMessage() : Return r
            End If
            If item_status IsNot Nothing AndAlso item_status.ToUpperInvariant() <> "NORMAL" AndAlso item_status.ToUpperInvariant() <> "UNLIST" Then
                r.error = "error_param" : r.message = "item_status must be NORMAL or UNLIST." : Return r
            End If
            SyncLock ShopStore.Gate
                Dim items As List(Of StoreItem) = ShopStore.LoadItems(_shopId)
                Dim it As StoreItem = items.FirstOrDefault(Function(x) x.item_id = item_id)
                If it Is Nothing Then
                    r.error = "error_item_not_found" : r.message = "item_id " & item_id & " not found." : Return r
                End If
                If Not String.IsNullOrEmpty(item_name) Then it.item_name = item_name
                If item_sku IsNot Nothing Then it.item_sku = item_sku
                If item_status IsNot Nothing Then it.item_status = item_status.ToUpperInvariant()
                it.update_time = ShopStore.UnixNow()
                ShopStore.SaveItems(_shopId, items)
            End SyncLock
            Return r
        End Function

        ''' <summary>product/update_model: every model_id must be a model of the item; model_sku (when
        ''' not Nothing) and the price (when given) are written, all or none. update_time becomes now.</summary>
        Public Function UpdateModel(item_id As Long, model As List(Of UM.UpdateModelRequest._Model)) As UM.UpdateModelResponse
            Dim r As New UM.UpdateModelResponse With {.error = "", .message = ""}
            If Not ShopStore.ShopKnown(_shopId) Then
                r.error = "error_auth" : r.message = UnknownShopMessage() : Return r
            End If
            If model Is Nothing OrElse model.Count = 0 Then
                r.error = "error_param" : r.message = "model is required." : Return r
            End If
            SyncLock ShopStore.Gate
                Dim items As List(Of StoreItem) = ShopStore.LoadItems(_shopId)
                Dim it As StoreItem = items.FirstOrDefault(Function(x) x.item_id = item_id)
                If it Is Nothing Then
                    r.error = "error_item_not_found" : r.message = "item_id " & item_id & " not found." : Return r
                End If
                For Each m As UM.UpdateModelRequest._Model In model
                    If m Is Nothing OrElse Not it.HasModel() OrElse Not it.models.Any(Function(x) x.model_id = m.model_id) Then
                        r.error = "error_param" : r.message = "model_id " & If(m Is Nothing, "", m.model_id.ToString()) & " is not a model of item " & item_id & "." : Return r
                    End If
                    If m.original_price.HasValue AndAlso m.original_price.Value <= 0 Then
                        r.error = "error_param" : r.message = "original_price must be above 0." : Return r
                    End If
                Next
                For Each m As UM.UpdateModelRequest._Model In model
                    Dim target As StoreModel = it.models.First(Function(x) x.model_id = m.model_id)
                    If m.model_sku IsNot Nothing Then target.model_sku = m.model_sku
                    If m.original_price.HasValue Then target.price = m.original_price.Value
                Next
                it.update_time = ShopStore.UnixNow()
                ShopStore.SaveItems(_shopId, items)
            End SyncLock
            Return r
        End Function

        ' ------------------------------------------------------------------ order

        ''' <summary>order/get_order_list: orders whose create_time or update_time (time_range_field)
        ''' lies in [time_from, time_to] (at most 15 days), optionally of one order_status, sorted by
        ''' that time; cursor is the offset of the page ("" = first).</summary>
        Public Function GetOrderList(time_range_field As String, time_from As Long, time_to As Long, page_size As Integer,
                                     Optional cursor As String = "",
                                     Optional order_status As String = Nothing) As GOL.GetOrderListResponse
            Dim r As New GOL.GetOrderListResponse With {.error = "", .message = ""}
            If Not ShopStore.ShopKnown(_shopId) Then
                r.error = "error_auth" : r.message = UnknownShopMessage() : Return r
            End If
            Dim field As String = ShopStore.S(time_range_field).Trim().ToLowerInvariant()
            Dim start As Integer = 0
            If field <> "create_time" AndAlso field <> "update_time" Then
                r.message = "time_range_field must be create_time or update_time."
            ElseIf time_to < time_from OrElse time_to - time_from > FifteenDays Then
                r.message = "time_from to time_to must be a range of at most 15 days."
            ElseIf page_size < 1 OrElse page_size > 100 Then
                r.message = "page_size must be between 1 and 100."
            ElseIf ShopStore.S(cursor).Trim() <> "" AndAlso (Not Integer.TryParse(cursor.Trim(), start) OrElse start < 0) Then
                r.message = "cursor is not valid."
            End If
            If r.message <> "" Then r.error = "error_param" : Return r
            Dim timeOf As Func(Of StoreOrder, Long) = Function(o As StoreOrder) o.update_time
            If field = "create_time" Then timeOf = Function(o As StoreOrder) o.create_time
            Dim status As String = ShopStore.S(order_status).Trim().ToUpperInvariant()
            Dim matched As List(Of StoreOrder)
            SyncLock ShopStore.Gate
                matched = ShopStore.LoadOrders(_shopId).Where(
                    Function(o) timeOf(o) >= time_from AndAlso timeOf(o) <= time_to AndAlso
                                (status = "" OrElse ShopStore.S(o.order_status).ToUpperInvariant() = status)).OrderBy(timeOf).ToList()
            End SyncLock
            r.response = New GOL.GetOrderListResponse._Response
            r.response.more = start + page_size < matched.Count
            r.response.next_cursor = If(r.response.more, (start + page_size).ToString(), "")
            r.response.order_list = matched.Skip(start).Take(page_size).Select(
                Function(o) New GOL.GetOrderListResponse._Response._Order With {.order_sn = o.order_sn, .order_status = o.order_status}).ToList()
            Return r
        End Function

        ''' <summary>order/get_order_detail for 1 to 50 order numbers, in the order asked; numbers not
        ''' in the store are left out.</summary>
        Public Function GetOrderDetail(order_sn_list As String()) As GOD.GetOrderDetailResponse
            Dim r As New GOD.GetOrderDetailResponse
            If Not ShopStore.ShopKnown(_shopId) Then r.error = "error_auth" : Return r
            If order_sn_list Is Nothing OrElse order_sn_list.Length = 0 OrElse order_sn_list.Length > 50 Then r.error = "error_param" : Return r
            Dim orders As List(Of StoreOrder)
            SyncLock ShopStore.Gate
                orders = ShopStore.LoadOrders(_shopId)
            End SyncLock
            r.error = ""
            r.response = New GOD.GetOrderDetailResponse._Response With {.order_list = New List(Of GOD.GetOrderDetailResponse._Response.Order)}
            For Each sn As String In order_sn_list
                Dim o As StoreOrder = orders.FirstOrDefault(Function(x) x.order_sn = ShopStore.S(sn).Trim())
                If o Is Nothing Then Continue For
                Dim d As New GOD.GetOrderDetailResponse._Response.Order
                d.order_sn = o.order_sn
                d.order_status = ShopStore.S(o.order_status)
                d.create_time = o.create_time
                d.ship_by_date = o.ship_by_date
                d.buyer_username = ShopStore.S(o.buyer_username)
                d.message_to_seller = ShopStore.S(o.message_to_seller)
                d.note = ShopStore.S(o.note)
                d.payment_method = ShopStore.S(o.payment_method)
                d.shipping_carrier = ShopStore.S(o.shipping_carrier)
                d.total_amount = o.TotalAmount()
                Dim a As StoreAddress = If(o.recipient_address, New StoreAddress)
                d.recipient_address = New GOD.GetOrderDetailResponse._Response.Order.RecipientAddress With {
                    .name = ShopStore.S(a.name), .phone = ShopStore.S(a.phone), .zipcode = ShopStore.S(a.zipcode), .full_address = ShopStore.S(a.full_address)}
                d.package_list = New List(Of GOD.GetOrderDetailResponse._Response.Order.Package)
                If ShopStore.S(o.package_number) <> "" Then
                    d.package_list.Add(New GOD.GetOrderDetailResponse._Response.Order.Package With {.package_number = o.package_number})
                End If
                d.item_list = o.Lines().Select(
                    Function(l) New GOD.GetOrderDetailResponse._Response.Order.Item With {
                        .item_id = l.item_id, .item_name = ShopStore.S(l.item_name), .item_sku = ShopStore.S(l.item_sku),
                        .model_id = l.model_id, .model_name = ShopStore.S(l.model_name), .model_sku = ShopStore.S(l.model_sku),
                        .model_original_price = l.original_price, .model_discounted_price = l.discounted_price}).ToList()
                r.response.order_list.Add(d)
            Next
            Return r
        End Function

        ' ------------------------------------------------------------------ payment, logistics

        ''' <summary>payment/get_escrow_detail: the order's escrow figures and its lines (subtotals).</summary>
        Public Function GetEscrowDetail(order_sn As String) As GED.GetEscrowDetailResponse
            Dim r As New GED.GetEscrowDetailResponse
            If Not ShopStore.ShopKnown(_shopId) Then r.error = "error_auth" : Return r
            Dim o As StoreOrder
            SyncLock ShopStore.Gate
                o = ShopStore.FindOrder(_shopId, order_sn)
            End SyncLock
            If o Is Nothing Then r.error = "error_not_found" : Return r
            Dim e As StoreEscrow = o.Income()
            Dim inc As New GED.GetEscrowDetailResponse._Response.OrderIncome
            inc.buyer_paid_shipping_fee = e.buyer_paid_shipping_fee
            inc.coins = e.coins
            inc.shopee_discount = e.shopee_discount
            inc.shopee_shipping_rebate = e.shopee_shipping_rebate
            inc.voucher_from_seller = e.voucher_from_seller
            inc.voucher_from_shopee = e.voucher_from_shopee
            inc.items = o.Lines().Select(
                Function(l) New GED.GetEscrowDetailResponse._Response.OrderIncome.Item With {
                    .item_id = l.item_id, .item_name = ShopStore.S(l.item_name), .item_sku = ShopStore.S(l.item_sku),
                    .model_id = l.model_id, .model_name = ShopStore.S(l.model_name), .model_sku = ShopStore.S(l.model_sku),
                    .original_price = Math.Round(l.original_price * l.quantity, 2),
                    .discounted_price = Math.Round(l.discounted_price * l.quantity, 2),
                    .quantity_purchased = l.quantity}).ToList()
            r.error = ""
            r.response = New GED.GetEscrowDetailResponse._Response With {.order_income = inc}
            Return r
        End Function

        ''' <summary>logistics/get_tracking_number: the order's tracking number ("" before it is
        ''' shipped). The package number must be the order's.</summary>
        Public Function GetTrackingNumber(order_sn As String, package_number As String, response_optional_fields As String) As GTN.GetTrackingNumberResponse
            ' response_optional_fields is ignored here, so only tracking_number is filled, whereas
            ' Shopee also returns the optional fields that this argument names.
            RequireShop()
            Dim o As StoreOrder
            SyncLock ShopStore.Gate
                o = ShopStore.FindOrder(_shopId, order_sn)
            End SyncLock
            If o Is Nothing Then Throw Fail("error_not_found", "order_sn " & order_sn & " not found.")
            If package_number IsNot Nothing AndAlso package_number.Trim() <> "" AndAlso package_number.Trim() <> ShopStore.S(o.package_number) Then
                Throw Fail("error_not_found", "package_number " & package_number & " is not a package of order " & order_sn & ".")
            End If
            Dim r As New GTN.GetTrackingNumberResponse
            r.response = New GTN.GetTrackingNumberResponse._Response With {.tracking_number = ShopStore.S(o.tracking_number)}
            Return r
        End Function

        ' ------------------------------------------------------------------ helpers

        Private Shared Function StatusText(s As GIL.EnumItemStatus) As String
            Select Case s
                Case GIL.EnumItemStatus.Banned : Return "BANNED"
                Case GIL.EnumItemStatus.Unlist : Return "UNLIST"
                Case GIL.EnumItemStatus.SellerDelete : Return "DELETED"
                Case Else : Return "NORMAL"
            End Select
        End Function

        Private Function UnknownShopMessage() As String
            Return "Invalid shop_id " & _shopId & ": the stand-in has no folder " & ShopStore.ShopFolder(_shopId) & "."
        End Function

        Private Sub RequireShop()
            If Not ShopStore.ShopKnown(_shopId) Then Throw Fail("error_auth", UnknownShopMessage())
        End Sub

        Private Shared Function Fail(code As String, message As String) As Exception
            Return New InvalidOperationException(code & ": " & message)
        End Function
    End Class

End Namespace
