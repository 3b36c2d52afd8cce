' Stand-in for the momo client library (MomoSDK), used on machines that can't reach momo:
' answers come from a local store of JSON files (see README.md), not from momo.

Namespace MomoSDK.Models.Accounting.Order

    ''' <summary>
    ''' One item line of the accounting (對帳) order query, from
    ''' <see cref="MomoSDK.Client.QueryAccountingOrders"/>. COMPLETE_ORDER_NO is the order number
    ''' followed by "-" line suffixes (e.g. "20261201000101-001-001-001"). Every value is text.
    ''' </summary>
    Public Class Response
        Public COMPLETE_ORDER_NO As String     ' 訂單編號-項次
        Public ORDER_DATE As String            ' 訂購日期
        Public SLIP_NO As String               ' 貨運單號
        Public GOODS_CODE As String            ' 商品編號
        Public GOODS_NAME As String            ' 商品名稱
        Public GOODSDT_CODE As String          ' 單品編號
        Public GOODSDT_INFO As String          ' 單品詳細
        Public ENTP_GOODS_NO As String         ' 商品原廠編號
        Public SALE_PRICE As String            ' 售價
        Public BUY_PRICE As String             ' 進價 (含稅)
        Public BUY_PRICE_REDUCE_VAT As String  ' 進價 (未稅)
        Public DELY_GB_STR As String           ' 配送方式名稱
        Public DELY_HOPE_DATE As String        ' 預計出貨日
        Public RECEIVER_MASK As String         ' 收件人 (遮罩)
        Public SYSLAST As String               ' 數量
    End Class

End Namespace
