' Stand-in for the Shopee client library for API v2 ("ShopeeSdkV2"), used on machines that can't
' reach Shopee; its Client answers from a local store. This file holds the request and response
' models, with only the members SeltaLor's code uses. Field names follow Shopee's JSON. A v2 answer
' carries error = "" when it succeeded.

Namespace Global.ShopeeSdkV2.Models.Core

    ''' <summary>auth/access_token/get</summary>
    Public Class AccessTokenResponse
        Public access_token As String
        Public refresh_token As String
        Public expire_in As Long
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Product.GetItemList

    ''' <summary>item_status of product/get_item_list. The underscore names are the same values under
    ''' the spelling of another build of the library.</summary>
    Public Enum EnumItemStatus
        Normal
        Banned
        Unlist
        SellerDelete
        _NORMAL = Normal
        _BANNED = Banned
        _DELETED = SellerDelete
        _UNLIST = Unlist
    End Enum

    ''' <summary>product/get_item_list</summary>
    Public Class GetItemListResponse
        Public response As _Response

        Public Class _Response
            Public item As List(Of _Item)
            Public total_count As Integer
            Public has_next_page As Boolean

            Public Class _Item
                Public item_id As Long
            End Class
        End Class
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Product.GetItemBaseInfo

    ''' <summary>product/get_item_base_info</summary>
    Public Class GetItemBaseInfoResponse
        Public [error] As String
        Public response As _Response

        Public Class _Response
            Public item_list As List(Of _Item)

            Public Class _Item
                Public item_id As Long
                Public item_name As String
                Public item_sku As String
                Public item_status As String
                Public has_model As Boolean
                Public price_info As List(Of _PriceInfo)
                Public stock_info_v2 As _StockInfoV2
            End Class

            Public Class _PriceInfo
                Public original_price As Double
            End Class

            Public Class _StockInfoV2
                Public summary_info As _SummaryInfo

                Public Class _SummaryInfo
                    Public total_available_stock As Integer
                    Public total_reserved_stock As Integer
                End Class
            End Class
        End Class
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Product.GetModelList

    ''' <summary>product/get_model_list</summary>
    Public Class GetModelListResponse
        Public response As _Response

        Public Class _Response
            Public tier_variation As List(Of _TierVariation)
            Public model As List(Of _Model)

            Public Class _TierVariation
                Public option_list As List(Of _Option)

                Public Class _Option
                    Public [option] As String
                End Class
            End Class

            Public Class _Model
                Public model_id As Long
                Public model_sku As String
                Public tier_index As List(Of Integer)
                Public price_info As List(Of _PriceInfo)
                Public stock_info_v2 As _StockInfoV2
            End Class

            Public Class _PriceInfo
                Public original_price As Double
            End Class

            Public Class _StockInfoV2
                Public summary_info As _SummaryInfo

                Public Class _SummaryInfo
                    Public total_available_stock As Integer
                    Public total_reserved_stock As Integer
                End Class
            End Class
        End Class
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Product.UpdateItem

    ''' <summary>product/update_item</summary>
    Public Class UpdateItemResponse
        Public [error] As String
        Public message As String
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Product.UpdateModel

    ''' <summary>product/update_model</summary>
    Public Class UpdateModelRequest

        ''' <summary>One entry of the request's model list. The third value is not known from the
        ''' callers (always Nothing there); here it is a new original price, written when given.</summary>
        Public Class _Model
            Friend ReadOnly model_id As Long
            Friend ReadOnly model_sku As String
            Friend ReadOnly original_price As Double?

            Public Sub New(model_id As Long, model_sku As String, original_price As Double?)
                Me.model_id = model_id
                Me.model_sku = model_sku
                Me.original_price = original_price
            End Sub
        End Class
    End Class

    Public Class UpdateModelResponse
        Public [error] As String
        Public message As String
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Order.GetOrderList

    ''' <summary>order/get_order_list (no call to it is visible in SeltaLor's code yet; the order-import
    ''' steps that read the list are missing from it).</summary>
    Public Class GetOrderListResponse
        Public [error] As String
        Public message As String
        Public response As _Response

        Public Class _Response
            Public more As Boolean
            Public next_cursor As String
            Public order_list As List(Of _Order)

            Public Class _Order
                Public order_sn As String
                Public order_status As String
            End Class
        End Class
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Order.GetOrderDetail

    ''' <summary>order/get_order_detail, with the optional fields SeltaLor reads always filled.</summary>
    Public Class GetOrderDetailResponse
        Public [error] As String
        Public response As _Response

        Public Class _Response
            Public order_list As List(Of Order)

            Public Class Order
                Public order_sn As String
                Public order_status As String
                Public create_time As Long
                Public ship_by_date As Long
                Public buyer_username As String
                Public message_to_seller As String
                Public note As String
                Public payment_method As String
                Public shipping_carrier As String
                Public total_amount As Double
                Public recipient_address As RecipientAddress
                Public package_list As List(Of Package)
                Public item_list As List(Of Item)

                Public Class RecipientAddress
                    Public name As String
                    Public phone As String
                    Public zipcode As String
                    Public full_address As String
                End Class

                Public Class Package
                    Public package_number As String
                End Class

                Public Class Item
                    Public item_id As Long
                    Public item_name As String
                    Public item_sku As String
                    Public model_id As Long
                    Public model_name As String
                    Public model_sku As String
                    Public model_original_price As Double
                    Public model_discounted_price As Double
                End Class
            End Class
        End Class
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Payment.GetEscrowDetail

    ''' <summary>payment/get_escrow_detail</summary>
    Public Class GetEscrowDetailResponse
        Public [error] As String
        Public response As _Response

        Public Class _Response
            Public order_income As OrderIncome

            Public Class OrderIncome
                Public buyer_paid_shipping_fee As Double
                Public coins As Double
                Public shopee_discount As Double
                Public shopee_shipping_rebate As Double
                Public voucher_from_seller As Double
                Public voucher_from_shopee As Double
                Public items As List(Of Item)

                ''' <summary>original_price and discounted_price are line subtotals (unit price times
                ''' quantity), as Shopee gives them.</summary>
                Public Class Item
                    Public item_id As Long
                    Public item_name As String
                    Public item_sku As String
                    Public model_id As Long
                    Public model_name As String
                    Public model_sku As String
                    Public original_price As Double
                    Public discounted_price As Double
                    Public quantity_purchased As Integer
                End Class
            End Class
        End Class
    End Class

End Namespace

Namespace Global.ShopeeSdkV2.Models.Logistics.GetTrackingNumber

    ''' <summary>logistics/get_tracking_number</summary>
    Public Class GetTrackingNumberResponse
        Public response As _Response

        Public Class _Response
            Public tracking_number As String
        End Class
    End Class

End Namespace
