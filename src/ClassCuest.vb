''' <summary>
''' Holds references to a set of order-entry text and combo boxes so they can be handed around as
''' one object. Fields declared without New stay Nothing until the caller assigns controls to them.
''' The fields created with New start as standalone TextBox instances, so their Text can be read or
''' set even if no form control is assigned.
''' </summary>
Public Class ClassCuest
    ''' <summary>
    ''' Assigned from outside; reading Text before assignment raises NullReferenceException.
    ''' </summary>
    Public TxtA01 As System.Windows.Forms.TextBox
    Public TxtC13 As System.Windows.Forms.TextBox
    Public TxtC24 As System.Windows.Forms.TextBox

    Public Txttax1 As System.Windows.Forms.TextBox
    Public Txttax2 As System.Windows.Forms.TextBox
    Public txtC46 As System.Windows.Forms.TextBox ' 統一編號 

    Public TxtC35 As System.Windows.Forms.TextBox ' 訂單金額 
    Public TxtC36 As System.Windows.Forms.TextBox ' 訂單折扣 

    Public TxtC01 As System.Windows.Forms.TextBox ' F--運送編號 
    Public TxtC03 As System.Windows.Forms.TextBox ' F--運送編號 

    Public ComboC05 As System.Windows.Forms.ComboBox    ' 訂單來源 
    Public ComboA02 As System.Windows.Forms.ComboBox    ' 客戶編號 
    Public ComboC52 As System.Windows.Forms.ComboBox    ' 付款方式 

    Public TxtC37 As System.Windows.Forms.TextBox     ' 訂購人
    Public TxtC38 As System.Windows.Forms.TextBox     ' 手機
    Public TxtC39 As System.Windows.Forms.TextBox     ' 訂購電話

    Public TxtC40 As System.Windows.Forms.TextBox     ' 收件人
    Public TxtC41 As System.Windows.Forms.TextBox     ' 手機 
    Public TxtC42 As System.Windows.Forms.TextBox     ' 電話 

    Public TxtC49 As System.Windows.Forms.TextBox     ' 郵遞區號 
    Public TxtC50 As System.Windows.Forms.TextBox     ' 地址

    Public TxtC51 As System.Windows.Forms.TextBox     ' 備註

    Public TxtC04 As System.Windows.Forms.TextBox ' 訂單編號
    Public TxtC15 As System.Windows.Forms.TextBox ' 訂單日期


    ''' <summary>
    ''' Created here, so these are usable without a hosting form.
    ''' </summary>
    Public txtPS As New System.Windows.Forms.TextBox '系統備註
    Public txtPS1 As New System.Windows.Forms.TextBox '顧客備註

    Public TxtC66 As New System.Windows.Forms.TextBox '來源貨運編號
    Public TxtC55 As New System.Windows.Forms.TextBox '顧客備註
    Public TxtC56 As New System.Windows.Forms.TextBox ' 系統備註

    Public TxtC57 As New System.Windows.Forms.TextBox ' 來源物流方式
    Public TxtC58 As New System.Windows.Forms.TextBox ' 顧客物流代號

End Class
