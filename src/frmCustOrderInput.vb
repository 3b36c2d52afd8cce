<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabOption As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtC86 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC89 As System.Windows.Forms.TextBox
    Friend WithEvents ComboSort As System.Windows.Forms.ComboBox
    Friend WithEvents Linkckad As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtC87 As System.Windows.Forms.TextBox
    Friend WithEvents LabDown As System.Windows.Forms.Label
    Friend WithEvents ComboDown As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelCUS As System.Windows.Forms.Label
    Friend WithEvents LabC As System.Windows.Forms.Label
    Friend WithEvents TxtC As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ComboCUS As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These grid columns have the same names, in the same order, as the dtOCol and dt0Col fields
    ''' from DL through 預計出貨日. Adding, removing or moving a column on one side leaves the other list
    ''' out of step.
    ''' </summary>
    Friend WithEvents DL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 編號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 明細 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 訂購日期 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' In a button column, a click reaches code through the grid's CellClick or CellContentClick
    ''' event, not through an event of its own. The same holds for 物流名稱 and 顧客付款方式名稱 below.
    ''' </summary>
    Friend WithEvents 訂購人 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 訂購人行動電話 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 訂購人電話 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 收件人 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 收件人行動電話 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 收件人電話 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 郵遞區號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 收件地址 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 服務員 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 訂金 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 運費 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 折扣 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 訂單備註 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 物流商 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 物流方式 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 物流名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 統一編號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 發票抬頭 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 顧客付款方式 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 顧客付款方式名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 收件人EMail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 預計出貨日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanLoad As System.Windows.Forms.Panel
    Friend WithEvents LabLoad As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so it must not touch this form's controls directly.
    ''' Progress and results reach the UI through ReportProgress and RunWorkerCompleted, which are
    ''' raised on the thread that started the worker.
    ''' </summary>
    Friend WithEvents BackgroundWorkerBKCk As System.ComponentModel.BackgroundWorker
    Friend WithEvents ComboAPID As System.Windows.Forms.ComboBox
    Friend WithEvents LabAPID As System.Windows.Forms.Label
    Friend WithEvents ComboAPIDWHID As System.Windows.Forms.ComboBox
    Friend WithEvents LabDownspp As System.Windows.Forms.Label
    Friend WithEvents ComboDownSpp As System.Windows.Forms.ComboBox

#Region "宣告全變數"
    Private strErr As String
    Private cPrnNum As String
    Private strSelectWH As String
    Private bolNEW As Boolean

    'Define Column
    '表 dt0Table*****************************************************
    ''' <summary>
    ''' Fields in this block with no As clause are Object and start as Nothing. If one is read as a
    ''' number before it is assigned, Nothing converts to 0, so it points at the first column
    ''' instead of failing. The prefixes dtO, with the letter O, and dt0, with a zero, are both
    ''' used, so a text search for one prefix misses fields that use the other.
    ''' </summary>
    Private dtOCol編號
    Private dt0Col明細
    Private dt0Col訂購日期

    Private dtOCol訂購人
    Private dt0Col訂購人行動電話
    Private dt0Col訂購人電話

    Private dtOCol收件人
    Private dt0Col收件人行動電話
    Private dt0Col收件人電話

    Private dtOCol郵遞區號
    Private dt0Col收件地址
    Private dt0Col服務員
    Private dtOCol訂金
    Private dt0Col運費
    Private dt0Col折扣

    Private dtOCol訂單備註

    Private dt0Col物流商
    Private dt0Col物流方式
    Private dt0Col物流名稱

    Private dtOCol統一編號
    Private dt0Col發票抬頭

    Private dt0Col顧客付款方式
    Private dt0Col顧客付款方式名稱

    Private dtOCol收件人EMail

    Private dt0Col預計出貨日

    ''' <summary>
    ''' No grid column with the same name is declared for this field or for any field after it.
    ''' </summary>
    Private dtOCol貨運單號
    Private dtOColCkFlag

    Private dtOCol平台單號

    Private dtOCol超商貨運店
    Private dtOCol超商收付金額

    Private dt0Col顧客備註

    Private dt0ColtxtPS1 '物流備註
    Private dt0Col可能重複報價單說明 As Short
    Private dt0Col可能重複銷售單說明 As Short

    Private dtOCol行數 As Short
    Private dt0Col訂單單號 As Short
    Private dt0ColEZ顧客編號 As Short
    Private dt0Col系統備註 As Short
    Private dt0Col明細總額 As Short

    Private dt0Col平台顧客帳號 As Short
    Private dt0Col時間 As Short

    Private dt0Col物流備註1 As Short
    Private dt0Col物流備註2 As Short
    Private dt0Col手機載具 As Short
    Private dt0Col蝦幣折抵 As Short
    Private dt0Col蝦皮優惠券 As Short
    Private dt0Col買家總支付金額 As Short

    '表 dtPTable*****************************************************
    Private dtPCol編號
    Private dtPCol折扣金額
    Private dtPColEZ平台商品對應碼 As Short

    Private G2 As String
    Private G3 As String
    Private G1Name As String
    Private G2Name As String

    Private Z1 As String
    Private Z2 As String
    Private Z3 As String
    Private Z1Name As String
    Private Z2Name As String
    Private Z3Name As String

    Private Y1 As String
    Private Y2 As String
    Private Y3 As String

    Private XX As String
    Private XXName As String
    Private XX判斷文字 As String
#End Region

#Region "宣告前變數"
#End Region

End Class
