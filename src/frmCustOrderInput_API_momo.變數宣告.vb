' Declares the shared state of a form that loads orders: DataTables for platform product data,
' order rows and sales and original order drafts, plus fixed column indices into the order and
' detail tables, counters, flags and a set of string fields. All of these are instance fields, so
' every method of the partial class reads and writes the same copies for the life of the form. The
' constructor only builds the designer controls, and Dispose releases them.
Imports EZTSlogic

Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    '為 Windows Form 設計工具的必要項

    Private PrevResizeX As Long = 0
    Private PrevResizeY As Long = 0
    Private timeAutoEnd As DateTime = DateTime.Now '記錄自動執行
    Dim intRowY As Integer = 1
    Dim intRowchack As Integer = 1 '計算檢查完成
    Dim str明細缺 = "X"
    Dim END1 As Boolean = False
    ''' <summary>
    ''' Each DataTable is created empty with the form and has no columns until other code defines
    ''' them.
    ''' </summary>
    Dim mydt平台商品 As New DataTable   '平台資料
    Dim mydtmomo商品 As New DataTable   '平台資料
    Dim mydt2 As New DataTable   '平台資料
    Dim mydt3 As New DataTable   '平台資料
    Dim mydt4 As New DataTable   '平台資料
    Dim dtP As New DataTable    '訂單資料
    Dim dtS As New DataTable   '銷售訂單暫存
    Dim dtO As New DataTable   '原始訂單暫存
    Dim dtOSave As New DataTable   '原始訂單資料
    Dim intErr As Integer = 0
    Dim intRight As Integer = 0
    Dim myDataFlag As Short = 1
    Dim bolLast As Boolean = False
    '宣告欄位項目
    Dim dtOColDL = 0               '訂單
    Dim dtOCol編號 = 1               '編號
    Dim dt0Col明細 = 2               '銷貨明細
    Dim dt0Col訂購日期 = 3
    Dim dtOCol訂購人 = 4               '訂購人
    Dim dt0Col訂購人行動電話 = 5               '訂購人
    Dim dt0Col訂購人電話 = 6               '訂購人
    Dim dtOCol收件人 = 7               '收件人
    Dim dt0Col收件人行動電話 = 8               '收件人
    Dim dt0Col收件人電話 = 9               '收件人
    Dim dtOCol郵遞區號 = 10              '郵遞區號
    Dim dt0Col收件地址 = 11              '地址
    Dim dt0Col服務員 = 12
    Dim dtOCol訂金 = 13              '訂金
    Dim dt0Col運費 = 14
    Dim dt0Col折扣 = 15
    Dim dtOCol訂單備註 = 16              '訂單備註
    Dim dt0Col物流商 = 17              '物流商
    Dim dt0Col物流方式 = 18              '物流商
    Dim dt0Col物流名稱 = 23              '物流商
    Dim dtOCol統一編號 = 20              '統一編號
    Dim dt0Col發票抬頭 = 21
    Dim dt0Col顧客付款方式 = 22              '付款方式
    Dim dt0Col顧客付款方式名稱 = 19              '付款方式
    Dim dtOCol收件人EMail = 24
    Dim dt0Col預計出貨日 = 25
    Dim dt0Col訂單單號 = 26
    Dim dt0Col來源付款方式 = 27              '付款方式
    Dim dt0Col來源付款方式已關聯 = 28              '付款方式
    Dim dt0Col來源貨運方式 = 29
    Dim dt0Col來源貨運方式已關聯 = 30
    Dim dt0Col可能重複說明 As Short = 31
    Dim dt0Col顧客備註 = 32
    Dim dt0ColtxtPS1 = 33
    Dim dt0Col物流備註1 = 34
    Dim dt0Col物流備註2 = 35
    Dim dt0ColChackFlag = 36
    Dim dt0Col日期時間 = 37
    Dim dt0Col時間 = 38
    Dim dt0Col貨運單號 = 39
    Dim dt0Col平台單號 As Short = 40
    Dim dt0Col平台代碼 As Short = 41
    Dim dt0Col平台顧客帳號 As Short = 42
    Dim dt0Col系統備註 As Short = 43
    Dim dtOCol可能重複訂單說明 As Short = 44
    Dim dt0Col可能重複報價單說明 As Short = 45
    Dim dt0Col可能重複銷售單說明 As Short = 46
    Dim dt0Col行數 = 47

    ''' <summary>
    ''' Detail table indices run 0 through 13 in declaration order, 14 positions in all.
    ''' </summary>
    Dim dtPColDLp = 0               '單號
    Dim dtPCol編號 = 1               '編號
    Dim dtPCol序號 = 2               '序號
    Dim dtPCol商品代碼 = 3
    Dim dtPCol商品名稱 = 4
    Dim dtPCol商品數量 = 5
    Dim dtPCol商品單價 = 6
    Dim dtPCol組合商品 = 7
    Dim dtPCol平台名稱 = 8
    Dim dtPCol比對 = 9
    Dim dtPCol蝦皮商品代碼 = 10
    Dim dtPCol蝦皮商品名稱 = 11
    Dim dtPColitem_id = 12
    Dim dtPColvariation_id = 13

    '設定錯誤欄位
    Dim MaxCol As String = ""
    Dim MaxColMsgErr As String = ""

    ''' <summary>
    ''' Field initializers run in declaration order, so these copy MaxCol's value as it is when the
    ''' form is constructed; later assignments to MaxCol do not change them.
    ''' </summary>
    Dim sA As String = MaxCol
    Dim sAName As String = ""
    Dim sB As String = MaxCol
    Dim sBName As String = ""
    Dim sC As String = MaxCol
    Dim sCName As String = ""
    Dim sD As String = MaxCol
    Dim sE As String = MaxCol
    Dim sF As String = MaxCol
    Dim sG As String = MaxCol
    Dim sH As String = MaxCol
    Dim aI As String = MaxCol
    Dim bI As String = MaxCol
    Dim sI As String = MaxCol
    Dim sJ As String = MaxCol
    Dim sK As String = MaxCol
    Dim sL As String = MaxCol
    Dim aM As String = MaxCol
    Dim sM As String = MaxCol
    Dim sN As String = MaxCol
    Dim bO As String = MaxCol
    Dim aO As String = MaxCol
    Dim sO As String = MaxCol
    Dim gO As String = MaxCol
    Dim lO As String = MaxCol
    Dim sP As String = MaxCol
    Dim aQ As String = MaxCol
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
    Dim XX As String = MaxCol
    Dim XXName As String = ""
    Dim XX判斷文字 As String = ""
    Dim myle_itemadd_權限 As Boolean = False  '新增商品
    Dim myInfileFlag As String = "" '是否轉入資料
    Dim myFromName As String = ""
    Dim my蝦皮商品轉入 As Boolean = False '新增商品
#Region " Windows 表單設計工具產生的程式碼 "

    Public cell_1 As String = ""
    Public cell_2 As String = ""

    ''' <summary>
    ''' The field initializers above run before InitializeComponent in this constructor, so
    ''' timeAutoEnd holds the moment the form instance was created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on explicit disposal, when disposing is True, not when
            ' Dispose is reached from the finalizer path with disposing set to False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class
