''' <summary>
''' Plain holder for one order's values. Every string starts as "" and both decimals start at 0, so
''' unset fields are empty rather than Nothing.
''' </summary>
Public Class ClassOrder
    ''' <summary>
    ''' Public fields have no setter checks, so a caller can still assign Nothing here or to any
    ''' other string, undoing the "" default.
    ''' </summary>
    Public Cid As String = ""
    Public strWhere As String = ""


    Public str打單人員 As String = ""
    Public str來源訂單編號 As String = ""
    ''' <summary>
    ''' Date and time are kept as separate free strings, and no format or parse is enforced; the
    ''' same holds for str預計出貨日.
    ''' </summary>
    Public str訂單日期 As String = ""
    Public str訂單時間 As String = ""
    Public str來源付款方式 As String = ""
    Public str來源付款方式已關聯 As String = ""
    Public str來源貨運方式 As String = ""
    Public str來源貨運方式已關聯 As String = ""
    Public strEZ物流商編號 As String = ""
    Public strEZ物流方式編號 As String = ""
    Public strEZ物流名稱 As String = ""

    Public strEZ顧客付款方式編號 As String = ""
    Public strEZ顧客付款方式名稱 As String = ""

    Public str買家帳號 As String = ""
    Public str訂購人 As String = ""
    ''' <summary>
    ''' Phone numbers and the postal code are strings, so leading zeros survive.
    ''' </summary>
    Public str訂購手機號碼 As String = ""
    Public str訂購電話號碼 As String = ""

    Public str收件人 As String = ""
    Public str收件人手機號碼 As String = ""
    Public str收件人電話 As String = ""

    Public str收件人郵遞區號 As String = ""
    Public str收件人地址 As String = ""

    Public str訂單備註 As String = ""
    Public str系統備註 As String = ""

    Public str顧客備註1 As String = ""
    Public str顧客備註2 As String = ""

    Public str物流備註1 As String = ""
    Public str物流備註2 As String = ""
    Public strChackFlag As String = ""

    Public str貨運單號 As String = ""
    ''' <summary>
    ''' Discount and freight accept any Decimal, negatives included, and nothing here relates them
    ''' to each other.
    ''' </summary>
    Public dec折扣 As Decimal = 0
    Public dec運費 As Decimal = 0
    Public str平台單號 As String = ""
    Public str預計出貨日 As String = ""

    ''' <summary>
    ''' 訂單的購物車商品明細(一筆)。呼叫端(frmCustOrderInput_API_V2.蝦皮API.vb)目前只宣告
    ''' List(Of ClassOrder.order_add_items)，還沒有讀寫任何欄位，所以這裡沒有成員。
    ''' </summary>
    Public Class order_add_items
    End Class
End Class
