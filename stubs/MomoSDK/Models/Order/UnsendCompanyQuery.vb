' Stand-in for the momo client library (MomoSDK), used on machines that can't reach momo:
' answers come from a local store of JSON files (see README.md), not from momo.

Namespace MomoSDK.Models.Order.UnsendCompanyQuery

    ''' <summary>
    ''' Answer to the unsent-order query (未出貨訂單), from <see cref="MomoSDK.Client.QueryUnsendOrders"/>.
    ''' One <see cref="Data"/> per item line: an order with two items gives two entries with the same
    ''' completeOrderNo. dataList and decryptedDataList always hold the same entries in the same order
    ''' (nothing is encrypted in the stand-in). On failure both lists are empty, never Nothing.
    ''' </summary>
    Public Class Response

        ''' <summary>"0000" = success; "1001" = login failed; "1002" = bad query; "9999" = store/system error.</summary>
        Public resultCode As String = "0000"
        ''' <summary>Text for resultCode ("成功" on success).</summary>
        Public resultMessage As String = "成功"

        ''' <summary>The entries as sent (read for the count).</summary>
        Public dataList As New List(Of Data)
        ''' <summary>The same entries, decrypted (read for the values).</summary>
        Public decryptedDataList As New List(Of Data)

        ''' <summary>One item line of an unsent order. Every value is text as momo sends it.</summary>
        Public Class Data
            Public completeOrderNo As String   ' 訂單編號
            Public lastPricDate As String      ' 訂購日期 (yyyy/MM/dd)
            Public delyHopeDate As String      ' 預計出貨日
            Public delyGbStr As String         ' 配送方式名稱
            Public custName As String          ' 訂購人
            Public receiver As String          ' 收件人
            Public receiverMobile As String    ' 收件人手機
            Public receiverTel As String       ' 收件人電話
            Public postNo As String            ' 郵遞區號
            Public receiverAddr As String      ' 收件地址 (超商: 門市)
            Public slipNo As String            ' 貨運單號
            Public msg As String               ' 顧客留言
            Public goodsCode As String         ' 商品編號
            Public goodsName As String         ' 商品名稱
            Public goodsDtCode As String       ' 單品編號
            Public goodsDtInfo As String       ' 單品詳細
            Public entpGoodsNo As String       ' 商品原廠編號
            Public syslast As String           ' 數量
            Public salePrice As String         ' 售價
        End Class

    End Class

End Namespace
