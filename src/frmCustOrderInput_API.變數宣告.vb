' Holds the shared state of the order-input form: fixed column positions for the order table dtO
' and the product-detail table dtP, a set of string fields that all start empty, a few counters
' and flags, plus the constructor and disposal. The column fields act as named indexes, so any
' code that reads or writes dtO or dtP cells through them depends on the tables being built with
' columns in exactly these positions. Field initializers run in declaration order before the
' constructor body, so MaxCol is already an empty string when sA through XX copy it.
Option Explicit On

Imports System.Drawing.Printing
Imports NPOI
Imports NPOI.SS
Imports EZTSlogic
Imports SeltaLor.EzLogicCmd.sales

Partial Public Class frmCustOrderInput_API
    Inherits System.Windows.Forms.Form

    Private PrevResizeX As Long = 0     '表單上一次的寬
    Private PrevResizeY As Long = 0     '表單上一次的高
    ''' <summary>
    ''' This is captured when the form instance is created, because field initializers run before
    ''' New; nothing here refreshes it.
    ''' </summary>
    Private timeAutoEnd As Date = Date.Now '自動關閉程式
    Private intRowY As Integer = 1
    Private intRowchack As Integer = 1
    Private str明細缺 = "X"
    Private END1 As Boolean = False
    Private mydt平台商品 As New DataTable

    Private mydt2 As New DataTable
    Private mydt3 As New DataTable
    Private mydt4 As New DataTable
    Private dtP As New DataTable
    Private dtS As New DataTable
    Private dtO As New DataTable
    Private dtOSave As New DataTable

    Private intErr As Integer = 0
    Private intRight As Integer = 0

    Private myDataFlag As Short = 1

    Private bolLast As Boolean = False
    ''' <summary>
    ''' Fields without an As clause are Object-typed and hold boxed integers. Each value is the
    ''' zero-based column position in dtO.
    ''' </summary>
    Private dtOColDL = 0                   '0顯示刪除
    Private dtOCol編號 = 1                 '1訂單編號
    Private dt0Col明細 = 2                 '2
    Private dt0Col訂購日期 = 3
    Private dtOCol訂購人 = 4
    Private dt0Col訂購人行動電話 = 5
    Private dt0Col訂購人電話 = 6
    Private dtOCol收件人 = 7
    Private dt0Col收件人行動電話 = 8
    Private dt0Col收件人電話 = 9
    Private dtOCol郵遞區號 = 10
    Private dt0Col收件地址 = 11
    Private dt0Col服務員 = 12
    Private dtOCol訂金 = 13
    Private dt0Col運費 = 14
    Private dt0Col折扣 = 15
    Private dtOCol訂單備註 = 16
    Private dt0Col物流商 = 17
    Private dt0Col物流方式 = 18
    ''' <summary>
    ''' Positions 19 and 23 are swapped relative to the declarations: the payment-method name column
    ''' sits at 19 and the logistics name at 23. Declaration order here therefore does not follow
    ''' column order.
    ''' </summary>
    Private dt0Col物流名稱 = 23             '23
    Private dtOCol統一編號 = 20
    Private dt0Col發票抬頭 = 21
    Private dt0Col顧客付款方式 = 22
    Private dt0Col顧客付款方式名稱 = 19
    Private dtOCol收件人EMail = 24
    Private dt0Col預計出貨日 = 25
    Private dt0Col訂單單號 = 26
    Private dt0Col來源付款方式 = 27
    Private dt0Col來源付款方式已關聯 = 28
    Private dt0Col來源貨運方式 = 29
    Private dt0Col來源貨運方式已關聯 = 30
    Private dt0Col可能重複說明 As Short = 31
    Private dt0Col顧客備註 = 32
    Private dt0ColtxtPS1 = 33
    Private dt0Col物流備註1 = 34
    Private dt0Col物流備註2 = 35

    Private dt0ColChackFlag = 36
    '----------------------------
    Private dt0Col日期時間 = 37
    Private dt0Col時間 = 38
    Private dt0Col貨運單號 = 39

    Private dt0Col平台單號 As Short = 40
    Private dt0Col平台代碼 As Short = 41
    Private dt0Col平台顧客帳號 As Short = 42

    Private dt0Col系統備註 As Short = 43

    Private dtOCol可能重複訂單說明 As Short = 44                   '錯誤訊息
    Private dt0Col可能重複報價單說明 As Short = 45            '錯誤訊息
    Private dt0Col可能重複銷售單說明 As Short = 46            '錯誤訊息
    ''' <summary>
    ''' Index 47 is the highest dtO position, so dtO needs at least 48 columns for every index above
    ''' to be valid.
    ''' </summary>
    Private dt0Col行數 = 47

    '訂單商品       dtP
    Private dtPColDLp = 0       '顯示刪除
    Private dtPCol編號 = 1      '明細對應訂單編號
    Private dtPCol序號 = 2
    Private dtPCol商品代碼 = 3
    Private dtPCol商品名稱 = 4
    Private dtPCol商品數量 = 5
    Private dtPCol商品單價 = 6
    Private dtPCol組合商品 = 7
    Private dtPCol平台名稱 = 8
    Private dtPCol比對 = 9
    Private dtPCol蝦皮商品代碼 = 10
    Private dtPCol蝦皮商品名稱 = 11
    ''' <summary>
    ''' item_id and variation_id sit at 12 and 13, after the platform product code and name at 10
    ''' and 11. Index 13 is the highest, so dtP needs at least 14 columns.
    ''' </summary>
    Private dtPColitem_id = 12
    Private dtPColvariation_id = 13

    Private MaxCol As String = ""
    Private MaxColMsgErr As String = ""

    ''' <summary>
    ''' MaxCol is declared above, so this copy sees the empty string. Moving these fields above
    ''' MaxCol would leave them Nothing instead.
    ''' </summary>
    Private sA As String = MaxCol
    Private sAName As String = ""

    Private sB As String = MaxCol
    Private sBName As String = ""

    Private sC As String = MaxCol
    Private sCName As String = ""

    Private sD As String = MaxCol
    Private sE As String = MaxCol
    Private sF As String = MaxCol
    Private sG As String = MaxCol
    Private sH As String = MaxCol
    Private aI As String = MaxCol
    Private bI As String = MaxCol
    Private sI As String = MaxCol
    Private sJ As String = MaxCol
    Private sK As String = MaxCol
    Private sL As String = MaxCol
    Private aM As String = MaxCol
    Private sM As String = MaxCol
    Private sN As String = MaxCol
    Private bO As String = MaxCol
    Private aO As String = MaxCol
    Private sO As String = MaxCol
    Private gO As String = MaxCol
    Private lO As String = MaxCol
    Private sP As String = MaxCol
    Private aQ As String = MaxCol
    Private sQ As String = MaxCol
    Private sR As String = MaxCol
    Private sS As String = MaxCol
    Private sT As String = MaxCol
    Private sU As String = MaxCol
    Private sV As String = MaxCol
    Private sW As String = MaxCol
    Private sX As String = MaxCol
    Private sY As String = MaxCol
    Private sZ As String = MaxCol
    Private G1 As String = MaxCol
    Private G2 As String = MaxCol
    Private G1Name As String = MaxCol
    Private G2Name As String = MaxCol
    Private Z1 As String = MaxCol
    Private Z2 As String = MaxCol
    Private Z3 As String = MaxCol
    Private Z1Name As String = ""
    Private Z2Name As String = ""
    Private Z3Name As String = ""
    Private Y1 As String = MaxCol
    Private Y2 As String = MaxCol
    Private Y3 As String = MaxCol
    Private XX As String = MaxCol
    Private XXName As String = ""
    Private XX判斷文字 As String = ""
    Private myle_itemadd_權限 As Boolean = False

    Private myInfileFlag As String = ""
    Private myInfileCode As String = ""
    Private myFromName As String = ""
    Private my蝦皮商品轉入 As Boolean = False
    Public cell_1 As String = ""
    Public cell_2 As String = ""

    ''' <summary>
    ''' InitializeComponent creates the designer controls; every field initializer above has already
    ''' run by this point.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is released only on an explicit Dispose call, and the Finally ensures the
        ' base form is disposed even if releasing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
