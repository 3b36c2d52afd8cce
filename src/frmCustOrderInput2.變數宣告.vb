' Holds the per-instance state of the order-input form, which other partial files of
' frmCustOrderInput2 share. The state includes DataTables that hold loaded data, counters and
' flags, fixed column positions for an order table and a product-detail table, and string fields
' that record column indexes and names. The constructor builds the designer controls, and Dispose
' releases the component container before the base form cleans up.
Imports System.Windows.Forms.Application

Imports System.CodeDom

Imports System.IO.Ports
Imports MyLib
Imports System.Data.OleDb
Imports System.Threading.Thread

Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

Partial Public Class frmCustOrderInput2
    Inherits System.Windows.Forms.Form

    '為 Windows Form 設計工具的必要項

#Region "i.變數設定"
    Dim Y As Integer = 2
    Dim str明細缺 = "X"
    Dim END1 As Boolean = False '抓取各檔案資料用
    Dim mydt2 As New System.Data.DataTable
    Dim mydt3 As New System.Data.DataTable
    Dim mydt4 As New System.Data.DataTable
    Dim dtP As New System.Data.DataTable
    Dim dtS As New System.Data.DataTable
    Dim dtO As New System.Data.DataTable
    Dim intErr As Integer = 0
    Dim intRight As Integer = 0
    Dim myDataFlag As Int16 = 1
    Dim bolLast As Boolean = False

    ''' <summary>
    ''' These are the order table's column positions, 0 through 26 in declaration order. The dtOCol
    ''' and dt0Col spellings form one sequence, so inserting a column means renumbering every later
    ''' field.
    ''' </summary>
    Dim dtOColDL = 0
    Dim dtOCol編號 = 1
    Dim dt0Col明細 = 2
    Dim dt0Col訂購日期 = 3
    Dim dtOCol訂購人 = 4
    Dim dt0Col訂購人行動電話 = 5
    Dim dt0Col訂購人電話 = 6
    Dim dtOCol收件人 = 7
    Dim dt0Col收件人行動電話 = 8
    Dim dt0Col收件人電話 = 9
    Dim dtOCol郵遞區號 = 10
    Dim dt0Col收件地址 = 11
    Dim dt0Col服務員 = 12
    Dim dtOCol訂金 = 13
    Dim dt0Col運費 = 14
    Dim dt0Col折扣 = 15
    Dim dtOCol訂單備註 = 16
    Dim dt0Col物流商 = 17
    Dim dt0Col物流方式 = 18
    Dim dt0Col物流名稱 = 19
    Dim dtOCol統一編號 = 20
    Dim dt0Col發票抬頭 = 21
    Dim dt0Col顧客付款方式 = 22
    Dim dt0Col顧客付款方式名稱 = 23
    Dim dtOCol收件人EMail = 24
    Dim dt0Col預計出貨日 = 25
    Dim dt0Col顧客備註 = 26

    ''' <summary>
    ''' These are the product-detail column positions, 0 through 9, kept by the same scheme.
    ''' </summary>
    Dim dtPColDLp = 0
    Dim dtPCol編號 = 1
    Dim dtPCol序號 = 2
    Dim dtPCol商品代碼 = 3
    Dim dtPCol商品名稱 = 4
    Dim dtPCol商品數量 = 5
    Dim dtPCol商品單價 = 6
    Dim dtPCol組合商品 = 7
    Dim dtPCol平台名稱 = 8
    Dim dtPCol比對 = 9
    ''' <summary>
    ''' MaxCol is declared before the fields that copy it, so each of them starts with its value at
    ''' construction. Reassigning MaxCol later leaves them unchanged.
    ''' </summary>
    Dim MaxCol As String = ""
    Dim MaxColMsgErr As String = ""
    Dim sA As String = MaxCol 'ColumnIndex
    Dim sAName As String = "" 'ColumnIndex
    Dim sB As String = MaxCol 'ColumnIndex
    Dim sBName As String = "" 'ColumnIndex
    Dim sC As String = MaxCol 'ColumnIndex
    Dim sCName As String = "" 'ColumnIndex
    Dim sD As String = MaxCol 'ColumnIndex
    Dim sE As String = MaxCol
    Dim sF As String = MaxCol
    Dim sG As String = MaxCol
    Dim sH As String = MaxCol
    Dim sI As String = MaxCol
    Dim sJ As String = MaxCol
    Dim sK As String = MaxCol
    Dim sL As String = MaxCol
    Dim sM As String = MaxCol
    Dim sN As String = MaxCol
    Dim sO As String = MaxCol
    Dim gO As String = MaxCol
    Dim sP As String = MaxCol
    Dim sQ As String = MaxCol
    Dim sR As String = MaxCol
    Dim sS As String = MaxCol
    Dim sT As String = MaxCol
    Dim sU As String = MaxCol
    Dim sV As String = MaxCol
    Dim sW As String = MaxCol
    Dim sX As String = MaxCol
    Dim sY As String = MaxCol
    Dim sZ As String = MaxCol

    Dim G1 As String = MaxCol
    Dim G2 As String = MaxCol
    Dim G1Name As String = MaxCol
    Dim G2Name As String = MaxCol

    Dim Z1 As String = MaxCol
    Dim Z2 As String = MaxCol
    Dim Z3 As String = MaxCol
    Dim Z1Name As String = ""
    Dim Z2Name As String = ""
    Dim Z3Name As String = ""

    Dim Y1 As String = MaxCol
    Dim Y2 As String = MaxCol
    Dim Y3 As String = MaxCol

    Dim XX As String = MaxCol 'ColumnIndex
    Dim XXName As String = ""
    Dim XX判斷文字 As String = ""

    Dim myInfileFlag As String = ""
    Dim myFromName As String = ""
#End Region

    ''' <summary>
    ''' InitializeComponent must run before any code reads or writes the form's controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose call, where disposing is True.
            ' The Nothing check covers a form that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
