' Holds the form's shared state: DataTables for order headers (dtO), order item lines (dtP) and
' lookups, integer constants giving the column positions used to index those tables, and many
' string fields. Field initializers run when the form is constructed, before New calls
' InitializeComponent, so every field has its starting value before any designer control exists.
' Dispose releases the designer's component container and then the base form.
Partial Public Class frmCustOrderInput_API_momo1
    Inherits System.Windows.Forms.Form

    '為 Windows Form 設計工具的必要項

#Region "顯示MAX" '============================================================ 
    Dim PrevResizeX As Long = 0
    Dim PrevResizeY As Long = 0
    ''' <summary>
    ''' Set once when the form instance is created, not when it is shown.
    ''' </summary>
    Private timeAutoEnd As DateTime = Now
    Dim intRowY As Integer = 1
    Dim intRowchack As Integer = 1
    Dim str明細缺 = "X"
    Dim END1 As Boolean = False

    Private myle_itemadd_權限 As Boolean = False

    Dim mydt3 As New DataTable '抓取plu
    Dim mydt平台商品 As New DataTable
    Dim mydtmomo商品 As New DataTable
    Dim mydt2 As New DataTable '抓取相同顧客
    Dim mydt4 As New DataTable '抓取相同顧客訂金
    Dim dt付款方式 As New DataTable
    Dim dt貨運方式 As New DataTable
    Dim dtP As New DataTable
    Dim dtS As New DataTable
    Dim dtO As New DataTable
    Dim dtOSave As New DataTable
    Dim intErr As Integer = 0 '異常0沒有 1有
    Dim intRight As Integer = 0
    Private myDataFlag As Int16 = 1 '要回傳的資料型態

    Dim bolLast As Boolean = False '判斷是否為最後一筆
    ''' <summary>
    ''' Column positions for dtO run from 0 through 47, and any code that reads dtO through these
    ''' must match the table's actual column order.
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
    ''' <summary>
    ''' Position 23 here and position 19 for 顧客付款方式名稱 break the declaration order. The column used
    ''' comes from the number, not from where the line sits, so an index of 19 means the payment
    ''' method name.
    ''' </summary>
    Dim dt0Col物流名稱 = 23
    Dim dtOCol統一編號 = 20
    Dim dt0Col發票抬頭 = 21
    Dim dt0Col顧客付款方式 = 22
    Dim dt0Col顧客付款方式名稱 = 19
    Dim dtOCol收件人EMail = 24
    Dim dt0Col預計出貨日 = 25
    Dim dt0Col訂單單號 = 26
    Dim dt0Col來源付款方式 = 27
    Dim dt0Col來源付款方式已關聯 = 28
    Dim dt0Col來源貨運方式 = 29
    Dim dt0Col來源貨運方式已關聯 = 30
    ''' <summary>
    ''' Only some of these positions are typed Int16, and the rest take whatever type the project's
    ''' inference settings give an untyped Dim.
    ''' </summary>
    Dim dt0Col可能重複說明 As Int16 = 31
    Dim dt0Col顧客備註 = 32
    Dim dt0ColtxtPS1 = 33
    Dim dt0Col物流備註1 = 34
    Dim dt0Col物流備註2 = 35
    Dim dt0ColChackFlag = 36
    Dim dt0Col日期時間 = 37
    Dim dt0Col時間 = 38
    Dim dt0Col貨運單號 = 39
    Dim dt0Col平台單號 As Int16 = 40
    Dim dt0Col平台代碼 As Int16 = 41
    Dim dt0Col平台顧客帳號 As Int16 = 42
    Dim dt0Col系統備註 As Int16 = 43
    Dim dtOCol可能重複訂單說明 As Int16 = 44
    Dim dt0Col可能重複報價單說明 As Int16 = 45
    Dim dt0Col可能重複銷售單說明 As Int16 = 46
    Dim dt0Col行數 = 47


    ''' <summary>
    ''' Column positions 0 through 13 for the item-line table dtP.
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
    Dim dtPCol蝦皮商品代碼 = 10
    Dim dtPCol蝦皮商品名稱 = 11
    Dim dtPColitem_id = 12
    Dim dtPColvariation_id = 13
    Dim MaxCol As String = ""
    Dim MaxColMsgErr As String = ""
    ''' <summary>
    ''' Initializers run top to bottom, so each of these copies MaxCol's value at construction time.
    ''' Later assignments to MaxCol do not change them.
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


    ''' <summary>
    ''' These also copy MaxCol's starting value, unlike the Name fields further down, which are
    ''' given their own literal.
    ''' </summary>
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
    Dim myInfileFlag As String = ""
    Dim myFromName As String = ""
    Dim my蝦皮商品轉入 As Boolean = False

    Public cell_1 As String = ""
    Public cell_2 As String = ""
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, as on the finalizer path, the component container is not
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
