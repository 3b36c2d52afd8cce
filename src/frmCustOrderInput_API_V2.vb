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
    ''' <summary>
    ''' A ComboBox reports SelectedIndex as -1 and SelectedItem as Nothing while no entry is chosen,
    ''' so code reading this selection must allow for that case.
    ''' </summary>
    Friend WithEvents ComboSort As System.Windows.Forms.ComboBox
    Friend WithEvents Linkckad As System.Windows.Forms.LinkLabel
    Friend WithEvents Labelorder As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    ''' <summary>
    ''' While AllowUserToAddRows is True, the default, a DataGridView keeps an empty new row at the
    ''' end, so Rows.Count is one more than the number of filled rows.
    ''' </summary>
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
    ''' <summary>
    ''' Setting Value outside the Minimum to Maximum range throws ArgumentOutOfRangeException, so
    ''' Maximum must be set before Value is stepped through a loop.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanLoad As System.Windows.Forms.Panel
    Friend WithEvents lKC705C1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Labelpro As System.Windows.Forms.Label
    Friend WithEvents ComboCUS As System.Windows.Forms.ComboBox
    Friend WithEvents Labelmoney As System.Windows.Forms.Label
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when a file was chosen, and FileName holds the path
    ''' only in that case.
    ''' </summary>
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
    ''' <summary>
    ''' DataSource, DisplayMember and ValueMember decide what SelectedValue returns, and
    ''' SelectedValue is Nothing when no item is selected.
    ''' </summary>
    Friend WithEvents ComboAPIDWHID As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtC62 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The grid, not the column, raises clicks on button cells through CellContentClick, so a
    ''' handler must check e.ColumnIndex against this column and skip header clicks, where
    ''' e.RowIndex is -1.
    ''' </summary>
    Friend WithEvents G1D As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like G1D, clicks on this column arrive through the owning grid's CellContentClick, told
    ''' apart by column index.
    ''' </summary>
    Friend WithEvents G2D As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents LabC59 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a Windows Forms timer, so its Tick event runs on the UI thread. A long Tick handler
    ''' freezes the form until it returns.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TxtC59 As System.Windows.Forms.TextBox
    Friend WithEvents txtC42 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A cell whose value is Nothing shows the column's default error image unless
    ''' DefaultCellStyle.NullValue is changed, and values must be Image or Icon objects.
    ''' </summary>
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
    ''' <summary>
    ''' This is the one button column in this run of columns, so its clicks come through the grid's
    ''' CellContentClick rather than as ordinary edits.
    ''' </summary>
    Friend WithEvents 蝦皮商品名稱 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents item_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents variation_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品金額 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region

    ''' <summary>
    ''' A class-level Dim field is Private and starts as Nothing. Concatenating it with &amp; treats
    ''' Nothing as an empty string.
    ''' </summary>
    Dim strErr As String

    ''' <summary>
    ''' This field is class level, so it keeps its value between event handler calls for as long as
    ''' this form instance lives.
    ''' </summary>
    Dim cPrnNum As String
    ''' <summary>
    ''' It keeps its value across event handlers like cPrnNum, so one handler sees what another last
    ''' stored.
    ''' </summary>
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
#End Region

#Region "--檢視宣告--"
#End Region

End Class
