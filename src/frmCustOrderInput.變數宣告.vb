Imports System.Data.SqlClient
Imports EZTSlogic
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    '為 Windows Form 設計工具的必要項

    Private PrevResizeX As Int64 = 0
    Private PrevResizeY As Int64 = 0
    Dim intRowY As Integer = 2
    Dim intRowchack As Integer = 2
    Dim str明細缺 As Object = "X"

    Dim END1 As Boolean = False
    ''' <summary>
    ''' With "As New" on one Dim line, each of these six names gets its own separate DataTable
    ''' instance.
    ''' </summary>
    Dim mydt2, mydt3, mydt4, dtP, dtS, dtO As New DataTable

    Dim intErr As Integer = 0
    Dim intRight As Integer = 0
    Dim myDataFlag As Int16 = 1 '1:電子範本不留欄 2:電子範本留欄 3:紙張範本不留欄 4:紙張範本留欄

    Dim bolLast As Boolean = False

    'Define Column
    '表 dt0Table*****************************************************
    ''' <summary>
    ''' The prefixes dtO, with the letter O, and dt0, with a zero, are both
    ''' used, so a text search for one prefix misses fields that use the other.
    ''' These values run without gaps from 0 to 32 here, and continue from 33 to 48 on the next Dim
    ''' as Short. A new index must take the next free number and must not reuse one.
    ''' </summary>
    Dim dtOColDL As Object = 0, dtOCol編號 As Object = 1, dt0Col明細 As Object = 2,
   dt0Col訂購日期 As Object = 3, dtOCol訂購人 As Object = 4, dt0Col訂購人行動電話 As Object = 5, dt0Col訂購人電話 As Object = 6, dtOCol收件人 As Object = 7, dt0Col收件人行動電話 As Object = 8,
    dt0Col收件人電話 As Object = 9, dtOCol郵遞區號 As Object = 10, dt0Col收件地址 As Object = 11, dt0Col服務員 As Object = 12, dtOCol訂金 As Object = 13, dt0Col運費 As Object = 14, dt0Col折扣 As Object = 15, dtOCol訂單備註 As Object = 16,
   dt0Col物流商 As Object = 17, dt0Col物流方式 As Object = 18, dt0Col物流名稱 As Object = 19, dtOCol統一編號 As Object = 20, dt0Col發票抬頭 As Object = 21, dt0Col顧客付款方式 As Object = 22, dt0Col顧客付款方式名稱 As Object = 23, dtOCol收件人EMail As Object = 24,
   dt0Col預計出貨日 As Object = 25, dtOCol貨運單號 As Object = 26, dtOColCkFlag As Object = 27, dtOCol平台單號 As Object = 28, dtOCol超商貨運店 As Object = 29, dtOCol超商收付金額 As Object = 30, dt0Col顧客備註 As Object = 31,
   dt0ColtxtPS1 As Object = 32 '物流備註
    Dim dtOCol可能重複訂單說明 As Short = 33, dt0Col可能重複報價單說明 As Short = 34, dt0Col可能重複銷售單說明 As Short = 35, dtOCol行數 As Short = 36, dt0Col訂單單號 As Short = 37, dt0ColEZ顧客編號 As Short = 38, dt0Col系統備註 As Short = 39, dt0Col明細總額 As Short = 40, dt0Col平台顧客帳號 As Short = 41,
   dt0Col時間 As Short = 42, dt0Col物流備註1 As Short = 43, dt0Col物流備註2 As Short = 44, dt0Col手機載具 As Short = 45, dt0Col蝦幣折抵 As Short = 46, dt0Col蝦皮優惠券 As Short = 47, dt0Col買家總支付金額 As Short = 48
    '表 dtPTable*****************************************************
    ''' <summary>
    ''' These values run 0 to 10 and continue with 11 and 12 on the Dim below. A new index must take
    ''' 13.
    ''' </summary>
    Dim dtPColDLp As Object = 0, dtPCol編號 As Object = 1, dtPCol序號 As Object = 2, dtPCol商品代碼 As Object = 3, dtPCol商品名稱 As Object = 4,
   dtPCol商品數量 As Object = 5, dtPCol商品單價 As Object = 6, dtPCol組合商品 As Object = 7, dtPCol平台名稱 As Object = 8, dtPCol比對 As Object = 9,
   dtPCol折扣金額 As Object = 10
    Dim dtPCol實際金額 As Short = 11, dtPColEZ平台商品對應碼 As Short = 12

    'A欄
    Dim MaxCol As String = ""
    Dim MaxColMsgErr As String = ""
    ''' <summary>
    ''' Field initializers run in declaration order, so each of these copies the value MaxCol holds
    ''' at that moment. Assigning MaxCol later does not change them.
    ''' </summary>
    Dim sA As String = MaxCol 'A欄位置
    Dim sAt As String = MaxCol '樣版類別欄位置
    Dim sAName As String = ""
    Dim aB As String = MaxCol 'B欄值
    Dim bB As String = MaxCol 'B欄位置
    Dim sB As String = MaxCol 'B欄名稱位置
    Dim sBName As String = ""
    Dim sC As String = MaxCol 'C欄名稱
    Dim sCName As String = ""
    Dim sD As String = MaxCol 'D欄名稱
    Dim eE As String = MaxCol 'E欄位置起點
    Dim sE As String = MaxCol 'E欄名稱
    Dim sF As String = MaxCol 'F欄名稱
    Dim sG As String = MaxCol 'G欄名稱
    Dim sH As String = MaxCol 'H欄名稱
    Dim aI As String = MaxCol 'I欄
    Dim bI As String = MaxCol
    Dim sI As String = MaxCol
    Dim sJ As String = MaxCol
    Dim sK As String = MaxCol
    Dim sL As String = MaxCol
    Dim aL As String = MaxCol
    Dim aM As String = MaxCol
    Dim bM As String = MaxCol
    Dim sM As String = MaxCol
    Dim tM As String = MaxCol   '發票帳戶
    Dim xM As String = MaxCol   '稅號
    Dim pM As String = MaxCol   '貨到付款
    Dim qM As String = MaxCol   '匯款
    Dim aN As String = MaxCol
    Dim bN As String = MaxCol
    Dim sN As String = MaxCol
    Dim cN As String = MaxCol
    Dim dN As String = MaxCol
    Dim aO As String = MaxCol
    Dim bO As String = MaxCol
    Dim sO As String = MaxCol
    Dim gO As String = MaxCol
    Dim lO As String = MaxCol
    Dim sP As String = MaxCol
    Dim aQ As String = MaxCol
    Dim sQ As String = MaxCol
    Dim tQ As String = MaxCol
    Dim sR As String = MaxCol
    Dim sS As String = MaxCol
    Dim sT As String = MaxCol
    Dim sU As String = MaxCol
    Dim aU As String = MaxCol
    Dim sV As String = MaxCol
    Dim sW As String = MaxCol
    Dim sX As String = MaxCol
    Dim sY As String = MaxCol
    Dim sZ As String = MaxCol
    Dim aZ As String = MaxCol
    Dim dZ As String = MaxCol
    Dim bZ As String = MaxCol
    Dim cZ As String = MaxCol
    Dim pZ As String = MaxCol   '支票

    Dim G1 As String = MaxCol, G2 As String = MaxCol, G3 As String = MaxCol, G1Name As String = MaxCol, G2Name As String = MaxCol,
        Z1 As String = MaxCol, Z2 As String = MaxCol, Z3 As String = MaxCol, Z1Name As String = "", Z2Name As String = "", Z3Name As String = "",
        Y1 As String = MaxCol, Y2 As String = MaxCol, Y3 As String = MaxCol, XX As String = MaxCol, XXName As String = "", XX判斷文字 As String = ""
    Dim myInfileFlag As String = ""
    Dim myFromName As String = ""
    Public cell_1 As String = ""
    Public cell_2 As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose sits in Finally so the form is still torn down if disposing the
        ' components throws.
        Try
            ' components stays Nothing when the designer created no components, so this check is
            ' needed before calling Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
