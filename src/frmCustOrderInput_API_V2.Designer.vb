Partial Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Private PrevResizeX As Long = 0
    Private PrevResizeY As Long = 0

    Dim timeAutoEnd As DateTime = Now
    Dim intRowY As Integer = 1
    Dim intRowchack As Integer = 1
    Dim str明細缺 As String = "X"
    Dim END1 As Boolean = False
    Dim mydt平台商品, mydt2, mydt3, mydt4 As New DataTable
    Dim dtP, dtS, dtO, dtOSave As New DataTable
    Dim intErr As Integer = 0
    Dim intRight As Integer = 0
    Dim myDataFlag As Int16 = 1

    Dim bolLast As Boolean = False
    '=頭檔編號==========
    '頭檔編號-檔案欄序
    '頭檔編號-儲存用
    '==C==================
    '依照輸入先後的資料前後關係判別：
    '2017/10/31 暫時少「訂購日期」，直接等於「訂購日期1」
    '2017/10/31 其他欄位指定時間格式，即為 時間加上60秒，得到的數值僅為累進不重複的數值，與時間無關
    '訂購人
    '2017/10/19 TEL拆為「行動TEL」、「市內TEL」
    ''' <summary>
    ''' This is the landline field for the orderer, next to the mobile field above it.
    ''' </summary>
    '2017/10/19 TEL拆為「行動TEL」、「市內TEL」
    ''' <summary>
    ''' This is the landline field for the recipient, next to the mobile field above it.
    ''' </summary>
    '運費
    '在2017/5/30有紀錄「新增費用欄」測試，
    '訂單匯入會匯「轉入客戶代碼：10001」的資料會有「關連」，其他則無
    '所以看「_轉入客戶代碼：10001(固定值)」，來判斷另外的費用收款是否為：「運費」
    '發票
    '統一編號
    '發票抬頭
    '顧客付款方式
    '顧客付款方式名稱
    'EZ
    '7-11C
    '黑貓宅急便C
    '=C case P==========
    '這個不一定有資料，在判斷新增時 不須比對===============================
    '======================================================================
    '=========
    ''' <summary>
    ''' dt0Col日期時間 and dt0Col時間 are separate fields, so a date-time value and a time value are each
    ''' tracked on their own.
    ''' </summary>
    '表頭DataGridView
    '項目標號
    '此項目是否刪除
    '項目標號
    '備註欄位
    '我們訂單資料庫
    '項目編號
    '商品編號
    '商品名稱
    '數量
    '單位金額
    '數量
    '沒關連的資料-沒有對應的資料表
    '組合商品，註記用
    '成本
    '平台名稱
    '訂單資料庫
    '判斷是否有資料 (有：在本地端資料表中找到這個商品；無：表示本地端做沒有這個商品，亦不是訂組合商品)
    '對方訂單資料庫
    '編號
    '蝦皮商品代碼-平台商品ID-SKU
    '平台商品名稱-變更商品
    ''' <summary>
    ''' The name matches the item_id grid column.
    ''' </summary>
    '蝦皮商品選項-平台變種ID-variation_id是 model_id
    '我們訂單資料庫
    'EZSKU-平台商品名稱-EZ平台商品對應碼
    '我們訂單資料庫
    '商品金額
    Dim dtOColDL As Object = 0, dtOCol編號 As Object = 1, dt0Col明細 As Object = 2, dt0Col訂購日期 As Object = 3,
        dtOCol訂購人 As Object = 4, dt0Col訂購人行動電話 As Object = 5, dt0Col訂購人電話 As Object = 6,
        dtOCol收件人 As Object = 7, dt0Col收件人行動電話 As Object = 8, dt0Col收件人電話 As Object = 9,
        dtOCol郵遞區號 As Object = 10, dt0Col收件地址 As Object = 11, dt0Col服務員 As Object = 12,
        dtOCol訂金 As Object = 13, dt0Col運費 As Object = 14, dt0Col折扣 As Object = 15,
        dtOCol訂單備註 As Object = 16, dt0Col物流商 As Object = 17, dt0Col物流方式 As Object = 18,
        dt0Col物流名稱 As Object = 23, dtOCol統一編號 As Object = 20, dt0Col發票抬頭 As Object = 21,
        dt0Col顧客付款方式 As Object = 22, dt0Col顧客付款方式名稱 As Object = 19, dtOCol收件人EMail As Object = 24,
        dt0Col預計出貨日 As Object = 25, dt0Col訂單單號 As Object = 26, dt0Col來源付款方式 As Object = 27,
        dt0Col來源付款方式已關聯 As Object = 28, dt0Col來源貨運方式 As Object = 29, dt0Col來源貨運方式已關聯 As Object = 30,
        dt0Col可能重複說明 As Short = 31, dt0Col顧客備註 As Object = 32, dt0ColtxtPS1 As Object = 33,
        dt0Col物流備註1 As Object = 34, dt0Col物流備註2 As Object = 35, dt0ColChackFlag As Object = 36,
        dt0Col日期時間 As Object = 37, dt0Col時間 As Object = 38, dt0Col貨運單號 As Object = 39
    Dim dt0Col平台單號 As Short = 40, dt0Col平台代碼 As Short = 41, dt0Col平台顧客帳號 As Short = 42,
        dt0Col系統備註 As Short = 43, dt0Col蝦幣 As Short = 44, dt0Col蝦皮折扣 As Short = 45,
        dt0Col平台運費補貼給賣家 As Short = 46, dt0Col賣家優惠劵 As Short = 47
    Dim dt0Col蝦皮優惠劵 As Short = 48, dtOCol可能重複訂單說明 As Short = 49, dt0Col可能重複報價單說明 As Short = 50,
        dt0Col可能重複銷售單說明 As Short = 51, dt0Col行數 As Short = 52, dt0Col顧客付款總額 As Short = 53,
        dt0Col訂單明細總額 As Short = 54, dt0ColEZ顧客編號 As Short = 55
    Dim dtPColDLp As Object = 0, dtPCol編號 As Object = 1, dtPCol序號 As Object = 2, dtPCol商品代碼 As Object = 3,
        dtPCol商品名稱 As Object = 4, dtPCol商品數量 As Object = 5, dtPCol商品單價 As Object = 6,
        dtPCol組合商品 As Object = 7, dtPCol平台名稱 As Object = 8, dtPCol比對 As Object = 9,
        dtPCol蝦皮商品代碼 As Object = 10, dtPCol蝦皮商品名稱 As Object = 11, dtPColitem_id As Object = 12,
        dtPColvariation_id As Object = 13, dtPColEZ平台商品對應碼 As Object = 15, dtPCol商品金額 As Object = 14
    Dim MaxCol As String = ""
    Dim MaxColMsgErr As String = ""
    Dim sA As String = MaxCol
    Dim sAName As String = ""
    Dim sB As String = MaxCol
    Dim sBName As String = ""
    Dim sC As String = MaxCol
    Dim sCName As String = ""
    Dim sD As String = MaxCol, sE As String = MaxCol, sF As String = MaxCol, sG As String = MaxCol,
        sH As String = MaxCol, aI As String = MaxCol, bI As String = MaxCol, sI As String = MaxCol,
        sJ As String = MaxCol, sK As String = MaxCol, sL As String = MaxCol, aM As String = MaxCol,
        sM As String = MaxCol, sN As String = MaxCol, bO As String = MaxCol, aO As String = MaxCol,
        sO As String = MaxCol, gO As String = MaxCol, lO As String = MaxCol, sP As String = MaxCol,
        aQ As String = MaxCol, sQ As String = MaxCol, sR As String = MaxCol, sS As String = MaxCol,
        sT As String = MaxCol, sU As String = MaxCol, sV As String = MaxCol, sW As String = MaxCol,
        sX As String = MaxCol, sY As String = MaxCol, sZ As String = MaxCol
    Dim G1 As String = MaxCol, G2 As String = MaxCol, G1Name As String = MaxCol, G2Name As String = MaxCol,
        Z1 As String = MaxCol, Z2 As String = MaxCol, Z3 As String = MaxCol,
        Z1Name As String = "", Z2Name As String = "", Z3Name As String = "",
        Y1 As String = MaxCol, Y2 As String = MaxCol, Y3 As String = MaxCol,
        XX As String = MaxCol, XXName As String = "", XX判斷文字 As String = ""
    Dim myle_itemadd_權限 As Boolean = False
    Public cell_1 As String = ""
    Public cell_2 As String = ""

    Dim myInfileFlag As String = ""
    Dim myInfileCode As String = ""
    Dim myFromName As String = ""
    Dim my蝦皮商品轉入 As Boolean = False
End Class
