' Declares the controls and grid columns of a Windows Forms window, plus a few private state
' fields; the DesignerGenerated attribute marks this as the Form Designer's half of the class.
' Partial merges it with every other Partial declaration of frmCustOrderInput into one class, so
' all of them share these fields. Each control field is Friend WithEvents, so methods that name it
' in a Handles clause are attached when the field is assigned and moved over when it is
' reassigned. The fields stay Nothing until something assigns them.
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
    ''' Typed column fields let code reach a column by name instead of by index. Three of them (訂購人,
    ''' 物流名稱 and 顧客付款方式名稱) are button columns: their cells draw buttons, and clicks arrive through
    ''' the grid's CellContentClick event, not through the column.
    ''' </summary>
    Friend WithEvents DL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 編號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 明細 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 訂購日期 As System.Windows.Forms.DataGridViewTextBoxColumn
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
    ''' DoWork runs on a thread-pool thread, so it must not touch form controls such as ProgressBar1
    ''' directly. ProgressChanged fires only when WorkerReportsProgress is True. ProgressChanged and
    ''' RunWorkerCompleted run on the UI thread when the worker is started from it.
    ''' </summary>
    Friend WithEvents BackgroundWorkerBKCk As System.ComponentModel.BackgroundWorker
    Friend WithEvents ComboAPID As System.Windows.Forms.ComboBox
    Friend WithEvents LabAPID As System.Windows.Forms.Label
    Friend WithEvents ComboAPIDWHID As System.Windows.Forms.ComboBox
    Friend WithEvents LabDownspp As System.Windows.Forms.Label
    Friend WithEvents ComboDownSpp As System.Windows.Forms.ComboBox

#Region "宣告全變數"
    ''' <summary>
    ''' These fields last as long as the form and are shared by every method of the class. The
    ''' strings start as Nothing, so calling a member such as Length on them throws until they are
    ''' assigned, although VB's = "" comparison treats Nothing as equal.
    ''' </summary>
    Private strErr As String
    Private cPrnNum As String
    Private strSelectWH As String
    ''' <summary>
    ''' Starts False and keeps its last value until code changes it, since nothing here resets it.
    ''' </summary>
    Private bolNEW As Boolean
#End Region

#Region "宣告前變數"
#End Region

End Class
