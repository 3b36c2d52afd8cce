' Stand-in for the Shopee client library for the legacy API v1 ("ShopeeSDK"), used on machines
' that can't reach Shopee; its Client answers from a local store. This file holds the enum and the
' request and response models, with only the members SeltaLor's code uses. Field names follow
' Shopee's v1 JSON; a v1 answer carries error = Nothing when it succeeded, and money as text.

Namespace Global.ShopeeSDK.Orders

    ''' <summary>order_status of orders/get (by status).</summary>
    Public Enum OrderStatusEnum
        READY_TO_SHIP
    End Enum

End Namespace

Namespace Global.ShopeeSDK.Models.Orders

    ''' <summary>orders/get: the order numbers of one status in a create_time window.</summary>
    Public Class GetOrdersByStatusResponse
        Public [error] As String
        Public msg As String
        Public more As Boolean
        Public orders As List(Of Order)

        Public Class Order
            Public ordersn As String
            Public order_status As String
        End Class
    End Class

    ''' <summary>orders/detail</summary>
    Public Class GetOrderDetailsResponse
        Public [error] As String
        Public msg As String
        Public orders As List(Of Order)

        Public Class Order
            Public ordersn As String
            Public order_status As String
            Public create_time As Long
            Public ship_by_date As Long
            Public buyer_username As String
            Public message_to_seller As String
            Public payment_method As String
            Public shipping_carrier As String
            Public total_amount As String
            Public tracking_no As String
            Public recipient_address As Address
            Public items As List(Of Item)

            Public Class Address
                Public name As String
                Public phone As String
                Public zipcode As String
                Public full_address As String
            End Class

            ''' <summary>One order line. SeltaLor hands it to a routine that is missing from its code,
            ''' so the fields here are those of Shopee's v1 order item.</summary>
            Public Class Item
                Public item_id As Long
                Public item_name As String
                Public item_sku As String
                Public variation_id As Long
                Public variation_name As String
                Public variation_sku As String
                Public variation_quantity_purchased As Integer
                Public variation_original_price As String
                Public variation_discounted_price As String
            End Class
        End Class
    End Class

    ''' <summary>orders/my_income (escrow details).</summary>
    Public Class GetEscrowDetailsResponse
        Public [error] As String
        Public msg As String
        Public order As DetailOrder

        Public Class DetailOrder
            Public income_details As IncomeDetails

            Public Class IncomeDetails
                Public coin As String
                Public voucher As String
            End Class

            ''' <summary>Declared by SeltaLor's code, never filled or read.</summary>
            Public Class DetailActivity
                Public Class ActivityItem
                End Class
            End Class
        End Class
    End Class

    ''' <summary>orders/income</summary>
    Public Class MyIncomeResponse
        Public order_income As OrderIncome

        Public Class OrderIncome
            Public buyer_paid_shipping_fee As String
        End Class
    End Class

End Namespace

Namespace Global.ShopeeSDK.Models.Item

    ''' <summary>items/get</summary>
    Public Class GetItemsListResponse
        Public items As List(Of Item)
        Public more As Boolean
        Public total As Integer

        Public Class Item
            Public item_id As Long
            Public item_sku As String
        End Class
    End Class

    ''' <summary>item/get</summary>
    Public Class GetItemDetailResponse
        Public item As DetailItem

        Public Class DetailItem
            Public name As String
            Public original_price As Double
            Public variations As List(Of Variation)

            Public Class Variation
                Public variation_id As Long
                Public variation_sku As String
                Public name As String
                Public original_price As Double
            End Class
        End Class
    End Class

    ''' <summary>item/update (the variation part).</summary>
    Public Class UpdateItemRequest
        Public Class Variation
            Public variation_id As Long
            Public variation_sku As String
        End Class
    End Class

End Namespace
