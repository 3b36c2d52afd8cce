' Stand-in for the Shopee client library for the legacy API v1 ("ShopeeSDK"), used on machines
' that can't reach Shopee: Client computes every answer from the shop's files in the local store
' (<DataFolder>/shopee/<shop_id>/, the same files as the v2 stand-in; see Store.vb and README.md)
' and writes item updates back there. No request is signed or sent.
'
' Errors: an answer whose model has error/msg fields carries them (Shopee v1 codes and texts); an
' unknown shop is "partner and shop has no linked". Calls whose model has no error field throw an
' exception whose message is that text instead.
Imports System.Globalization
Imports ShopeeStandIn
Imports OE = ShopeeSDK.Orders
Imports MO = ShopeeSDK.Models.Orders
Imports MI = ShopeeSDK.Models.Item

Namespace Global.ShopeeSDK

    Public Class Client
        Private Const NotLinked As String = "partner and shop has no linked"
        Private Const FifteenDays As Long = 15 * 86400

        Private ReadOnly _partnerId As String
        Private ReadOnly _shopId As Long
        Private ReadOnly _partnerKey As String

        ''' <summary>
        ''' The partner_id and partner_key given here are only stored and never read again, so a
        ''' wrong partner or key still gets answers in this stub, whereas Shopee's v1 API rejects a
        ''' request whose partner or signature does not check out.
        ''' </summary>
        Public Sub New(partner_id As String, shop_id As Long, partner_key As String)
            _partnerId = partner_id
            _shopId = shop_id
            _partnerKey = partner_key
        End Sub

        ' ------------------------------------------------------------------ orders

        ''' <summary>orders/get: orders of the status created in [create_time_from, create_time_to]
        ''' (local time, at most 15 days), sorted by create_time, one page.</summary>
        Public Function GetOrdersByStatus(order_status As OE.OrderStatusEnum, create_time_from As Date, create_time_to As Date,
                                          pagination_entries_per_page As Integer, pagination_offset As Integer) As MO.GetOrdersByStatusResponse
            Dim r As New MO.GetOrdersByStatusResponse
            If Not ShopStore.ShopKnown(_shopId) Then
                r.error = "error_auth" : r.msg = NotLinked : Return r
            End If
            Dim from As Long = ShopStore.ToUnix(create_time_from), [to] As Long = ShopStore.ToUnix(create_time_to)
            If [to] < from OrElse [to] - from > FifteenDays OrElse pagination_entries_per_page < 1 OrElse
               pagination_entries_per_page > 100 OrElse pagination_offset < 0 Then
                r.error = "error_param" : r.msg = "create_time range should be at most 15 days and pagination_entries_per_page between 1 and 100" : Return r
            End If
            Dim status As String = order_status.ToString()
            Dim matched As List(Of StoreOrder)
            SyncLock ShopStore.Gate
                matched = ShopStore.LoadOrders(_shopId).Where(
                    Function(o) ShopStore.S(o.order_status).ToUpperInvariant() = status AndAlso
                                o.create_time >= from AndAlso o.create_time <= [to]).OrderBy(Function(o) o.create_time).ToList()
            End SyncLock
            r.more = pagination_offset + pagination_entries_per_page < matched.Count
            r.orders = matched.Skip(pagination_offset).Take(pagination_entries_per_page).Select(
                Function(o) New MO.GetOrdersByStatusResponse.Order With {.ordersn = o.order_sn, .order_status = o.order_status}).ToList()
            Return r
        End Function

        ''' <summary>orders/detail for 1 to 50 order numbers; numbers not in the store are left out.</summary>
        Public Function GetOrderDetails(ordersn_list As String()) As MO.GetOrderDetailsResponse
            Dim r As New MO.GetOrderDetailsResponse
            If Not ShopStore.ShopKnown(_shopId) Then
                r.error = "error_auth" : r.msg = NotLinked : Return r
            End If
            If ordersn_list Is Nothing OrElse ordersn_list.Length = 0 Then
                r.error = "error_param" : r.msg = "ordersn_list is required" : Return r
            End If
            If ordersn_list.Length > 50 Then
                r.error = "error_param" : r.msg = "item count of ordersn_list exceed limit, should be less than 50" : Return r
            End If
            Dim orders As List(Of StoreOrder)
            SyncLock ShopStore.Gate
                orders = ShopStore.LoadOrders(_shopId)
            End SyncLock
            r.orders = New List(Of MO.GetOrderDetailsResponse.Order)
            For Each sn As String In ordersn_list
                Dim o As StoreOrder = orders.FirstOrDefault(Function(x) x.order_sn = ShopStore.S(sn).Trim())
                If o Is Nothing Then Continue For
                Dim d As New MO.GetOrderDetailsResponse.Order
                d.ordersn = o.order_sn
                d.order_status = ShopStore.S(o.order_status)
                d.create_time = o.create_time
                d.ship_by_date = o.ship_by_date
                d.buyer_username = ShopStore.S(o.buyer_username)
                d.message_to_seller = ShopStore.S(o.message_to_seller)
                d.payment_method = ShopStore.S(o.payment_method)
                d.shipping_carrier = ShopStore.S(o.shipping_carrier)
                d.total_amount = Money(o.TotalAmount())
                d.tracking_no = ShopStore.S(o.tracking_number)
                Dim a As StoreAddress = If(o.recipient_address, New StoreAddress)
                d.recipient_address = New MO.GetOrderDetailsResponse.Order.Address With {
                    .name = ShopStore.S(a.name), .phone = ShopStore.S(a.phone), .zipcode = ShopStore.S(a.zipcode), .full_address = ShopStore.S(a.full_address)}
                d.items = o.Lines().Select(
                    Function(l) New MO.GetOrderDetailsResponse.Order.Item With {
                        .item_id = l.item_id, .item_name = ShopStore.S(l.item_name), .item_sku = ShopStore.S(l.item_sku),
                        .variation_id = l.model_id, .variation_name = ShopStore.S(l.model_name), .variation_sku = ShopStore.S(l.model_sku),
                        .variation_quantity_purchased = l.quantity,
                        .variation_original_price = Money(l.original_price), .variation_discounted_price = Money(l.discounted_price)}).ToList()
                r.orders.Add(d)
            Next
            Return r
        End Function

        ''' <summary>orders/my_income: coin and the Shopee voucher of the order's escrow.</summary>
        Public Function GetEscrowDetails(ordersn As String) As MO.GetEscrowDetailsResponse
            Dim e As StoreEscrow = RequireOrder(ordersn).Income()
            Return New MO.GetEscrowDetailsResponse With {
                .order = New MO.GetEscrowDetailsResponse.DetailOrder With {
                    .income_details = New MO.GetEscrowDetailsResponse.DetailOrder.IncomeDetails With {
                        .coin = Money(e.coins), .voucher = Money(e.voucher_from_shopee)}}}
        End Function

        ''' <summary>orders/income: the shipping fee the buyer paid.</summary>
        Public Function Myincome(ordersn As String) As MO.MyIncomeResponse
            Dim e As StoreEscrow = RequireOrder(ordersn).Income()
            Return New MO.MyIncomeResponse With {
                .order_income = New MO.MyIncomeResponse.OrderIncome With {.buyer_paid_shipping_fee = Money(e.buyer_paid_shipping_fee)}}
        End Function

        ' ------------------------------------------------------------------ items

        ''' <summary>items/get: listings not deleted whose update_time lies in [update_time_from,
        ''' update_time_to] (Nothing = open), in file order, one page.</summary>
        Public Function GetItemsList(pagination_offset As Integer, pagination_entries_per_page As Integer,
                                     update_time_from As Long?, update_time_to As Long?) As MI.GetItemsListResponse
            RequireShop()
            If pagination_offset < 0 OrElse pagination_entries_per_page < 1 OrElse pagination_entries_per_page > 100 Then
                Throw New InvalidOperationException("pagination_entries_per_page should be between 1 and 100")
            End If
            If update_time_from.HasValue AndAlso update_time_to.HasValue AndAlso
               (update_time_from.Value > update_time_to.Value OrElse update_time_to.Value - update_time_from.Value > FifteenDays) Then
                Throw New InvalidOperationException("update_time_to - update_time_from should be less than 15 days")
            End If
            Dim matched As List(Of StoreItem)
            SyncLock ShopStore.Gate
                matched = ShopStore.LoadItems(_shopId).Where(
                    Function(i) i.Status() <> "DELETED" AndAlso
                                (Not update_time_from.HasValue OrElse i.update_time >= update_time_from.Value) AndAlso
                                (Not update_time_to.HasValue OrElse i.update_time <= update_time_to.Value)).ToList()
            End SyncLock
            Dim r As New MI.GetItemsListResponse
            r.total = matched.Count
            r.more = pagination_offset + pagination_entries_per_page < matched.Count
            r.items = matched.Skip(pagination_offset).Take(pagination_entries_per_page).Select(
                Function(i) New MI.GetItemsListResponse.Item With {.item_id = i.item_id, .item_sku = ShopStore.S(i.item_sku)}).ToList()
            Return r
        End Function

        ''' <summary>item/get: name, price and variations (one per model; the name joins its tier
        ''' options with ","). A listing with models has the lowest model price.</summary>
        Public Function GetItemDetail(item_id As Long) As MI.GetItemDetailResponse
            Dim it As StoreItem = RequireItem(item_id)
            Dim d As New MI.GetItemDetailResponse.DetailItem
            d.name = ShopStore.S(it.item_name)
            d.original_price = If(it.HasModel(), it.models.Min(Function(m) m.price), it.price)
            d.variations = If(it.models, New List(Of StoreModel)).Select(
                Function(m) New MI.GetItemDetailResponse.DetailItem.Variation With {
                    .variation_id = m.model_id, .variation_sku = ShopStore.S(m.model_sku), .name = m.Name(), .original_price = m.price}).ToList()
            Return New MI.GetItemDetailResponse With {.item = d}
        End Function

        ''' <summary>item/update: name and item_sku when not Nothing, and each variation's sku; every
        ''' variation_id must be a model of the item (all or none). Failures throw. update_time
        ''' becomes now.</summary>
        Public Sub UpdateItem(item_id As Long, category_id As Long?, name As String, description As String, item_sku As String,
                              variations As List(Of MI.UpdateItemRequest.Variation))
            ' category_id and description are accepted but ignored in this stub, and an empty name
            ' leaves the listing's name unchanged; Shopee's item/update would apply the category
            ' and description it is given.
            RequireShop()
            SyncLock ShopStore.Gate
                Dim items As List(Of StoreItem) = ShopStore.LoadItems(_shopId)
                Dim it As StoreItem = items.FirstOrDefault(Function(x) x.item_id = item_id)
                If it Is Nothing Then Throw New InvalidOperationException("item_id " & item_id & " not found")
                If variations IsNot Nothing Then
                    For Each v As MI.UpdateItemRequest.Variation In variations
                        If v Is Nothing OrElse Not it.HasModel() OrElse Not it.models.Any(Function(m) m.model_id = v.variation_id) Then
                            Throw New InvalidOperationException("variation_id " & If(v Is Nothing, "", v.variation_id.ToString()) & " not found in item " & item_id)
                        End If
                    Next
                    For Each v As MI.UpdateItemRequest.Variation In variations
                        it.models.First(Function(m) m.model_id = v.variation_id).model_sku = If(v.variation_sku, "")
                    Next
                End If
                If Not String.IsNullOrEmpty(name) Then it.item_name = name
                If item_sku IsNot Nothing Then it.item_sku = item_sku
                it.update_time = ShopStore.UnixNow()
                ShopStore.SaveItems(_shopId, items)
            End SyncLock
        End Sub

        ' ------------------------------------------------------------------ helpers

        Private Shared Function Money(value As Double) As String
            Return value.ToString("0.00", CultureInfo.InvariantCulture)
        End Function

        Private Sub RequireShop()
            If Not ShopStore.ShopKnown(_shopId) Then Throw New InvalidOperationException(NotLinked)
        End Sub

        Private Function RequireOrder(ordersn As String) As StoreOrder
            RequireShop()
            Dim o As StoreOrder
            SyncLock ShopStore.Gate
                o = ShopStore.FindOrder(_shopId, ordersn)
            End SyncLock
            If o Is Nothing Then Throw New InvalidOperationException("ordersn " & ordersn & " not found")
            Return o
        End Function

        Private Function RequireItem(item_id As Long) As StoreItem
            RequireShop()
            Dim it As StoreItem
            SyncLock ShopStore.Gate
                it = ShopStore.LoadItems(_shopId).FirstOrDefault(Function(x) x.item_id = item_id)
            End SyncLock
            If it Is Nothing Then Throw New InvalidOperationException("item_id " & item_id & " not found")
            Return it
        End Function
    End Class

End Namespace
