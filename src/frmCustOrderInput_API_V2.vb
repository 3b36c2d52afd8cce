''' <summary>
''' 訂單匯入-20170808-自動
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    ''' <summary>
    ''' These fields are declared Friend WithEvents, so Handles clauses in the form's code attach to
    ''' whatever control the field holds. Assigning a new control to a field detaches the handlers
    ''' from the old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents cmdItemAdd As System.Windows.Forms.LinkLabel
    Friend WithEvents ComboSort As System.Windows.Forms.ComboBox
    Friend WithEvents Linkckad As System.Windows.Forms.LinkLabel
    Friend WithEvents Labelorder As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents gvP As System.Windows.Forms.DataGridView
    Friend WithEvents cmdItemAdd2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LabLoad As System.Windows.Forms.Label
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TL3err As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents TL1 As System.Windows.Forms.Label
    Friend WithEvents LabelCUS As System.Windows.Forms.Label
    Friend WithEvents LabC As System.Windows.Forms.Label
    Friend WithEvents TxtC As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanLoad As System.Windows.Forms.Panel
    Friend WithEvents lKC705C1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Labelpro As System.Windows.Forms.Label
    Friend WithEvents ComboCUS As System.Windows.Forms.ComboBox
    Friend WithEvents Labelmoney As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gvOrder As System.Windows.Forms.DataGridView
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents ComboEmp As System.Windows.Forms.ComboBox
    Friend WithEvents CheckAuto As System.Windows.Forms.CheckBox
    Friend WithEvents ComboC63 As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents LabC63 As System.Windows.Forms.Label
    Friend WithEvents ComboAPIDWHID As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtC62 As System.Windows.Forms.TextBox
    Friend WithEvents G1D As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents G2D As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents LabC59 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a Windows Forms timer, so its Tick event runs on the UI thread. A long Tick handler
    ''' freezes the form until it returns.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TxtC59 As System.Windows.Forms.TextBox
    Friend WithEvents txtC42 As System.Windows.Forms.TextBox
    Friend WithEvents G2Image As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents LabelC46 As System.Windows.Forms.Label
    Friend WithEvents TxtC60 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboDown As System.Windows.Forms.ComboBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TL2 As System.Windows.Forms.Label
    Friend WithEvents 組合商品 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 平台名稱 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 比對結果 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 蝦皮商品代碼 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 蝦皮商品名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents item_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents variation_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品金額 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region

    Dim strErr As String

    Dim cPrnNum As String
    Dim strSelectWH As String

#Region "--資料集宣告--"

#End Region


#Region "--資料結構宣告--"
    '資料集=Flag共用宣告
    '0：初始
    '1：新增
    '2：更新
    '3：伺服器 資料異動
    Dim bolNEW As Boolean

    '=頭檔編號==========
    '頭檔編號-檔案欄序
    '頭檔編號-儲存用
    Dim dtOCol編號 As Object

    '==C==================
    Dim dt0Col明細 As Object
    '依照輸入先後的資料前後關係判別：
    '2017/10/31 暫時少「訂購日期」，直接等於「訂購日期1」
    Dim dt0Col訂購日期 As Object
    '2017/10/31 其他欄位指定時間格式，即為 時間加上60秒，得到的數值僅為累進不重複的數值，與時間無關
    '訂購人
    Dim dtOCol訂購人 As Object
    '2017/10/19 TEL拆為「行動TEL」、「市內TEL」
    Dim dt0Col訂購人行動電話 As Object
    ''' <summary>
    ''' This is the landline field for the orderer, next to the mobile field above it.
    ''' </summary>
    Dim dt0Col訂購人電話 As Object
    Dim dtOCol收件人 As Object
    '2017/10/19 TEL拆為「行動TEL」、「市內TEL」
    Dim dt0Col收件人行動電話 As Object
    ''' <summary>
    ''' This is the landline field for the recipient, next to the mobile field above it.
    ''' </summary>
    Dim dt0Col收件人電話 As Object
    Dim dtOCol郵遞區號 As Object
    Dim dt0Col收件地址 As Object
    Dim dt0Col服務員 As Object
    Dim dtOCol訂金 As Object
    '運費
    '在2017/5/30有紀錄「新增費用欄」測試，
    '訂單匯入會匯「轉入客戶代碼：10001」的資料會有「關連」，其他則無
    '所以看「_轉入客戶代碼：10001(固定值)」，來判斷另外的費用收款是否為：「運費」
    Dim dt0Col運費 As Object
    Dim dt0Col折扣 As Object
    Dim dtOCol訂單備註 As Object
    Dim dt0Col物流商 As Object
    Dim dt0Col物流方式 As Object
    Dim dt0Col物流名稱 As Object
    '發票
    '統一編號
    Dim dtOCol統一編號 As Object
    '發票抬頭
    Dim dt0Col發票抬頭 As Object
    '顧客付款方式
    Dim dt0Col顧客付款方式 As Object
    '顧客付款方式名稱
    'EZ
    '7-11C
    '黑貓宅急便C
    Dim dt0Col顧客付款方式名稱 As Object

    Dim dtOCol收件人EMail As Object
    Dim dt0Col預計出貨日 As Object
    Dim dt0Col訂單單號 As Object


    '=C case P==========
    Dim dt0Col來源付款方式 As Object
    Dim dt0Col來源付款方式已關聯 As Object
    '這個不一定有資料，在判斷新增時 不須比對===============================
    Dim dt0Col來源貨運方式 As Object
    Dim dt0Col來源貨運方式已關聯 As Object
    '======================================================================
    Dim dt0Col可能重複說明 As Short
    Dim dt0Col顧客備註 As Object
    Dim dt0ColtxtPS1 As Object
    Dim dt0Col物流備註1 As Object
    Dim dt0Col物流備註2 As Object
    '=========

    Dim dt0ColChackFlag As Object
    ''' <summary>
    ''' dt0Col日期時間 and dt0Col時間 are separate fields, so a date-time value and a time value are each
    ''' tracked on their own.
    ''' </summary>
    Dim dt0Col日期時間 As Object
    Dim dt0Col時間 As Object
    Dim dt0Col貨運單號 As Object

    Dim dt0Col平台代碼 As Short
    Dim dt0Col平台顧客帳號 As Short
    Dim dt0Col系統備註 As Short
    Dim dt0Col蝦幣 As Short
    Dim dt0Col蝦皮折扣 As Short
    Dim dt0Col平台運費補貼給賣家 As Short
    Dim dt0Col賣家優惠劵 As Short
    Dim dtOCol可能重複訂單說明 As Short
    Dim dt0Col可能重複報價單說明 As Short
    Dim dt0Col可能重複銷售單說明 As Short
    Dim dt0Col行數 As Short
    Dim dt0Col顧客付款總額 As Short
    Dim dt0Col訂單明細總額 As Short

    Dim dt0ColEZ顧客編號 As Short

    '表頭DataGridView
    '項目標號
    '此項目是否刪除
    '項目標號
    Dim dtPCol編號 As Object
    '備註欄位
    '我們訂單資料庫
    '項目編號
    Dim dtPCol序號 As Object
    '商品編號
    Dim dtPCol商品代碼 As Object
    '商品名稱
    Dim dtPCol商品名稱 As Object
    '數量
    Dim dtPCol商品數量 As Object
    '單位金額
    Dim dtPCol商品單價 As Object
    '數量
    '沒關連的資料-沒有對應的資料表
    '組合商品，註記用
    '成本
    Dim dtPCol組合商品 As Object
    '平台名稱
    Dim dtPCol平台名稱 As Object
    '訂單資料庫
    '判斷是否有資料 (有：在本地端資料表中找到這個商品；無：表示本地端做沒有這個商品，亦不是訂組合商品)
    Dim dtPCol比對 As Object
    '對方訂單資料庫
    '編號
    '蝦皮商品代碼-平台商品ID-SKU
    Dim dtPCol蝦皮商品代碼 As Object
    '平台商品名稱-變更商品
    Dim dtPCol蝦皮商品名稱 As Object
    ''' <summary>
    ''' The name matches the item_id grid column.
    ''' </summary>
    Dim dtPColitem_id As Object
    '蝦皮商品選項-平台變種ID-variation_id是 model_id
    Dim dtPColvariation_id As Object
    '我們訂單資料庫
    'EZSKU-平台商品名稱-EZ平台商品對應碼
    Dim dtPColEZ平台商品對應碼 As Object
    '我們訂單資料庫
    '商品金額
    Dim dtPCol商品金額 As Object
#End Region

#Region "--檢視宣告--"

    Dim sE As String
    Dim sF As String
    Dim sG As String
    Dim sH As String
    Dim aI As String
    Dim bI As String
    Dim sI As String
    Dim sJ As String
    Dim sK As String
    Dim sL As String
    Dim aM As String
    Dim sM As String
    Dim sN As String
    Dim bO As String
    Dim aO As String
    Dim sO As String
    Dim gO As String
    Dim lO As String
    Dim sP As String
    Dim aQ As String
    Dim sQ As String
    Dim sR As String
    Dim sS As String
    Dim sT As String
    Dim sU As String
    Dim sV As String
    Dim sW As String
    Dim sX As String
    Dim sY As String
    Dim sZ As String
    Dim G2 As String
    Dim G1Name As String
    Dim G2Name As String
    Dim Z1 As String
    Dim Z2 As String
    Dim Z3 As String
    Dim Z1Name As String
    Dim Z2Name As String
    Dim Z3Name As String
    Dim Y1 As String
    Dim Y2 As String
    Dim Y3 As String
    Dim XX As String
    Dim XXName As String

    Dim XX判斷文字 As String

#End Region

End Class
