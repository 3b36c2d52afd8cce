<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustOrderInput_API_momo1
    Inherits System.Windows.Forms.Form

    'Windows Form 設計工具所需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Cells of an image column render an Image object as their value rather than text, so a string
    ''' assigned to one of its cells is not shown as text.
    ''' </summary>
    Friend WithEvents G2Image As System.Windows.Forms.DataGridViewImageColumn
    ''' <summary>
    ''' A LinkLabel reports clicks through its LinkClicked event, and declaring it WithEvents lets a
    ''' method attach to that event with a Handles clause.
    ''' </summary>
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents Day2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' MaskedTextBox.Text can include prompt and literal characters, depending on TextMaskFormat.
    ''' Check MaskCompleted before parsing the text as a date, or a partly typed value will fail to
    ''' convert.
    ''' </summary>
    Friend WithEvents Day1 As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' A ComboBox reports SelectedIndex as -1 and SelectedItem as Nothing while no entry is chosen,
    ''' so any code reading its selection has to allow for that case.
    ''' </summary>
    Friend WithEvents ComboC01 As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' Because the field is declared WithEvents, a Handles btnIn.Click clause binds its handler to
    ''' whatever Button the field holds; assigning a different Button to the field moves the handler
    ''' to the new one and detaches it from the old one.
    ''' </summary>
    Friend WithEvents btnIn As System.Windows.Forms.Button
    Friend WithEvents TxtC62 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' In a grid with button columns, the CellClick event also fires for header clicks with a
    ''' RowIndex of -1, so a handler that reads a row's cells needs a RowIndex of 0 or more first.
    ''' </summary>
    Friend WithEvents G1D As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents LabelC46 As System.Windows.Forms.Label
    Friend WithEvents TxtC60 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC59 As System.Windows.Forms.TextBox
    Friend WithEvents txtC42 As System.Windows.Forms.TextBox
    Friend WithEvents LabC59 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls placed inside a GroupBox are its children, so hiding or disabling the group hides
    ''' or disables all of them together.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents DLp As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' Another field named 編號 is declared below, and field names in one class cannot repeat, so
    ''' this column must keep a distinct name.
    ''' </summary>
    Friend WithEvents 編號1 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Each column field is separate from the column's Name property, and code that finds cells by
    ''' a string key uses Name, so renaming this field alone does not change such lookups.
    ''' </summary>
    Friend WithEvents 序號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品代碼 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品名稱 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品數量 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品單價 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 組合商品 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 平台名稱 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 比對結果 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MOMO商品代碼 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A button column shows the cell value as the button text and cannot be edited in place.
    ''' Clicks reach code through the grid's CellContentClick event.
    ''' </summary>
    Friend WithEvents MOMO商品名稱 As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' Text box column cells hold Object values, and a cell that was never set holds Nothing, or
    ''' DBNull when the grid is bound to a data table, so converting a cell value needs a check for
    ''' those first.
    ''' </summary>
    Friend WithEvents item_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents variation_id As System.Windows.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents 顧客付款方式名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 統一編號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 發票抬頭 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 顧客付款方式 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 物流名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 收件人EMail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 預計出貨日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 訂單單號 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 來源付款方式 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 來源付款方式已關聯 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 來源貨運方式 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 來源貨運方式已關聯 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 可能重複說明 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAgain As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' If the DropDownStyle allows typing, Text can hold a value that is not in Items, so Text and
    ''' SelectedItem can disagree and code has to choose which one it reads.
    ''' </summary>
    Friend WithEvents ComboPRICE As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' As a String field, strErr starts as Nothing, and the &amp; operator treats Nothing as an
    ''' empty string, so messages can be appended to it without setting it first.
    ''' </summary>
    Private strErr As String
    Private cPrnNum As String   '銷貨//託運調度//訂單進件作業(核准權限)選項設定 
    Private strSelectWH As String '庫空單_検貨取消--->返回可選擇的倉庫代號

    '給表格用的
    Private bolNEW As Boolean

    '配合客製需求   --->所以只能到購買來源數量

    '15含稅

    '自由欄位6
    '===============================================================

End Class
