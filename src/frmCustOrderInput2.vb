' Declares a designer-generated partial Windows Forms form whose fields hold one link label and a
' set of DataGridView columns for order entry, plus a few form-level working fields. The designer
' keeps the controls and columns it creates in the components container so they can be disposed
' with the form. Other partial parts of this class can use all of these fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustOrderInput2
    Inherits System.Windows.Forms.Form

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to this label's events through Handles clauses, and Friend
    ''' makes it reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' These grid columns are text columns except the two button columns below; cell edits and
    ''' clicks are raised by the owning DataGridView, not by these column objects.
    ''' </summary>
    Friend WithEvents DL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 編號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 明細 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 訂購日期 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 訂購人 As System.Windows.Forms.DataGridViewTextBoxColumn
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
    ''' <summary>
    ''' Clicks on this button column arrive through the grid's CellContentClick event, and the
    ''' handler tells columns apart by the event's ColumnIndex.
    ''' </summary>
    Friend WithEvents 物流名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 統一編號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 發票抬頭 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 顧客付款方式 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 顧客付款方式名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 收件人EMail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 預計出貨日 As System.Windows.Forms.DataGridViewTextBoxColumn

    '分段輸入
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. Concatenation, and comparison with
    ''' "", treat Nothing as empty, but member calls such as .Length throw until a value is
    ''' assigned.
    ''' </summary>
    Dim strErr As String
    ''' <summary>
    ''' Dim at class level declares Private fields, visible only inside this class and its partial
    ''' parts.
    ''' </summary>
    Dim cPrnNum As String
    ''' <summary>
    ''' A Boolean field starts as False until it is assigned.
    ''' </summary>
    Dim bolNEW As Boolean
    '訂單資料
    '商品資料
End Class
