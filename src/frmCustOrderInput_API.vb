Imports System.Data.SqlClient
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmCustOrderInput_API
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declares the controls of a Windows Forms window, along with four form-level state fields.
    ''' The controls are text boxes, combo boxes, check boxes, link labels, a timer, a panel with a
    ''' label and a progress bar, and data grid columns named with Chinese field names. Every
    ''' control field is Friend WithEvents, so other parts of this partial class can handle their
    ''' events with Handles clauses. The DesignerGenerated attribute marks these declarations as
    ''' owned by the Windows Forms designer, which rewrites them when the layout is edited, so hand
    ''' edits here can be overwritten. The components field is a container for components that the
    ''' form creates and later disposes.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents is what lets methods handle this control's events through a Handles clause.
    ''' Removing it from a field breaks every handler that names that field.
    ''' </summary>
    Friend WithEvents ComboC01 As System.Windows.Forms.ComboBox
    Friend WithEvents txtC46 As System.Windows.Forms.TextBox
    Friend WithEvents txtC46P As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents btnAgain As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Txttax3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC36 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtC01 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboC05 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboA02 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtC77 As System.Windows.Forms.TextBox
    Friend WithEvents txtC70 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC56 As System.Windows.Forms.TextBox
    Friend WithEvents txtC73 As System.Windows.Forms.TextBox
    Friend WithEvents txtC72 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC55 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtIn As System.Windows.Forms.TextBox
    Friend WithEvents lblLate As System.Windows.Forms.Label
    Friend WithEvents txtPS1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboC45 As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ComboC52 As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtC50 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtC51 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtC49 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtC39 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtC38 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC40 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtC41 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtC37 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtC12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC02 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtC13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC24 As System.Windows.Forms.TextBox
    Friend WithEvents TxtA01 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPS As System.Windows.Forms.TextBox
    Friend WithEvents lbl_B39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Labeltax3 As System.Windows.Forms.Label
    Friend WithEvents TxtC35 As System.Windows.Forms.TextBox
    Friend WithEvents Txttax2 As System.Windows.Forms.TextBox
    Friend WithEvents Txttax1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtC15 As System.Windows.Forms.TextBox
    Friend WithEvents Labeltax2 As System.Windows.Forms.Label
    Friend WithEvents Labeltax1 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboAPID As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents ComboAPIDWHID As System.Windows.Forms.ComboBox
    Friend WithEvents TxtC86 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC89 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Setting Checked from code raises CheckedChanged just as a user click does, so any handler on
    ''' this box also runs when code resets it.
    ''' </summary>
    Friend WithEvents CheckAuto As System.Windows.Forms.CheckBox
    Friend WithEvents TL3err As System.Windows.Forms.Label
    ''' <summary>
    ''' The type is written in full because Imports System.Threading also brings
    ''' System.Threading.Timer into scope, so a bare Timer would be ambiguous. A Windows Forms timer
    ''' raises Tick on the UI thread, so a Tick handler can touch controls directly, but the form
    ''' stops responding while the handler runs.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents ComboSort As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A LinkLabel reports clicks on its link text through LinkClicked, whose arguments identify
    ''' the link. The plain Click event also fires but carries no link information.
    ''' </summary>
    Friend WithEvents Linkckad As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtC87 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents ComboDown As System.Windows.Forms.ComboBox
    Friend WithEvents lKList As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdItemAdd As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdItemAdd2 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' A DataGridViewButtonColumn draws each cell as a button, but the owning DataGridView raises
    ''' the clicks through CellClick and CellContentClick, passing column and row indexes.
    ''' WithEvents on this column therefore exposes only column-level events such as Disposed, not
    ''' button presses.
    ''' </summary>
    Friend WithEvents DLp As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' This field is named 編號1 because the field 編號 already exists in this class, and two fields
    ''' cannot share a name.
    ''' </summary>
    Friend WithEvents 編號1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 序號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品代碼 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品名稱 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品數量 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品單價 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 組合商品 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 平台名稱 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 比對結果 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 蝦皮商品代碼 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This is also a button column, so a handler reacting to it must recognise it from the grid
    ''' event's ColumnIndex. A handler that compares fixed numeric indexes will match a different
    ''' column if columns are added or reordered.
    ''' </summary>
    Friend WithEvents 蝦皮商品名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents item_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents variation_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ComboCUS As System.Windows.Forms.ComboBox
    Friend WithEvents LabC As System.Windows.Forms.Label
    Friend WithEvents TxtC As System.Windows.Forms.TextBox
    Friend WithEvents LabelCUS As System.Windows.Forms.Label
    ''' <summary>
    ''' These fields name their types without the System.Windows.Forms prefix. They rely on that
    ''' namespace being imported for the whole project, because the Imports lines at the top of this
    ''' file bring in only System.Data.SqlClient and System.Threading.
    ''' </summary>
    Friend WithEvents DL As DataGridViewTextBoxColumn
    Friend WithEvents 編號 As DataGridViewTextBoxColumn
    Friend WithEvents 明細 As DataGridViewTextBoxColumn
    Friend WithEvents 訂購日期 As DataGridViewTextBoxColumn
    Friend WithEvents 訂購人 As DataGridViewButtonColumn
    Friend WithEvents 訂購人行動電話 As DataGridViewTextBoxColumn
    Friend WithEvents 訂購人電話 As DataGridViewTextBoxColumn
    Friend WithEvents 收件人 As DataGridViewTextBoxColumn
    Friend WithEvents 收件人行動電話 As DataGridViewTextBoxColumn
    Friend WithEvents 收件人電話 As DataGridViewTextBoxColumn
    Friend WithEvents 郵遞區號 As DataGridViewTextBoxColumn
    Friend WithEvents 收件地址 As DataGridViewTextBoxColumn
    Friend WithEvents 服務員 As DataGridViewTextBoxColumn
    Friend WithEvents 訂金 As DataGridViewTextBoxColumn
    Friend WithEvents 運費 As DataGridViewTextBoxColumn
    Friend WithEvents 折扣 As DataGridViewTextBoxColumn
    Friend WithEvents 訂單備註 As DataGridViewTextBoxColumn
    Friend WithEvents 物流商 As DataGridViewTextBoxColumn
    Friend WithEvents 物流方式 As DataGridViewTextBoxColumn
    Friend WithEvents 顧客付款方式名稱 As DataGridViewButtonColumn
    Friend WithEvents 統一編號 As DataGridViewTextBoxColumn
    Friend WithEvents 發票抬頭 As DataGridViewTextBoxColumn
    Friend WithEvents 顧客付款方式 As DataGridViewTextBoxColumn
    Friend WithEvents 物流名稱 As DataGridViewButtonColumn
    Friend WithEvents 收件人EMail As DataGridViewTextBoxColumn
    Friend WithEvents 預計出貨日 As DataGridViewTextBoxColumn
    Friend WithEvents 訂單單號 As DataGridViewTextBoxColumn
    Friend WithEvents 來源付款方式 As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The order of these field declarations does not decide column order in the grid. That order
    ''' comes from the sequence in which the columns are added to the grid and from each column's
    ''' DisplayIndex, so moving a declaration here changes nothing on screen.
    ''' </summary>
    Friend WithEvents 來源付款方式已關聯 As DataGridViewButtonColumn
    Friend WithEvents 來源貨運方式 As DataGridViewTextBoxColumn
    Friend WithEvents 來源貨運方式已關聯 As DataGridViewButtonColumn
    Friend WithEvents 可能重複說明 As DataGridViewTextBoxColumn
    Friend WithEvents PanLoad As Panel
    Friend WithEvents LabLoad As Label
    ''' <summary>
    ''' A ProgressBar throws ArgumentOutOfRangeException when Value is set outside Minimum..Maximum,
    ''' which default to 0 and 100. Code that advances it by a count, for example 7 of 20 rows, must
    ''' scale to that range (7 * 100 \ 20 = 35) or set Maximum first.
    ''' </summary>
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Dim at class level in a class declares a Private field. These three strings start as Nothing
    ''' rather than an empty string until code assigns them, so any reader must allow for Nothing.
    ''' </summary>
    Dim strErr As String
    Dim cPrnNum As String
    Dim strSelectWH As String
    ''' <summary>
    ''' A Boolean field starts as False, so the form begins in the False state of this flag until
    ''' code sets it.
    ''' </summary>
    Dim bolNEW As Boolean

    '營業組織
    '產品異動

End Class
