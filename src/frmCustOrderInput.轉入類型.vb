' Maps an import-type key to the routine that sets the column layout for that kind of order file.
' It also provides a reset that rewrites the shared form fields holding column positions and
' column names. set_欄位定義 branches on the key. For many keys, CheckBox4 chooses between a fixed
' layout setter and a custom setter that can fail. When a custom setter fails, the message it
' leaves in a local string is shown and False is returned to the caller. The reset gives every
' position field the same MaxCol value and clears the name and text fields.
Imports GalreTro.Ez.Security
Imports MomoSDK   '20181112 - + MomoSDK
Imports ShopeeSDK '20201002 - + ShopeeSDK
Imports ShopeeSDKV2 '20220121 - + ShopeeSDKV2
Imports System.Security.Cryptography

Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the key matched a case and did not take an early exit. Returns False for
    ''' an unknown key or when a custom setter reports failure. For example, key "ruten" with
    ''' CheckBox4 checked calls setCol_露天_自訂; if that returns False, its message is shown and this
    ''' function returns False with no further setup.
    ''' </summary>
    Private Function set_欄位定義(ByVal by轉入類型 As String) As Boolean
        Select Case by轉入類型
            Case "mallyahoo" '雅虎購物中心
                ' When CheckBox4 is unchecked, the fixed setter is called with Call, so any result
                ' it returns is not checked and cannot make this function fail.
                If CheckBox4.Checked = False Then
                    Call setCol_雅虎超級商城()
                Else
                    ' aaa starts empty and is handed to the custom setter; only when that setter
                    ' returns False is the text held in aaa shown, followed by an immediate return
                    ' of False.
                    Dim aaa As String = ""
                    If setCol_雅虎超級商城2(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            ' Keys like this one have a single setter and ignore CheckBox4 completely.
            Case "bidyahoo" '雅虎拍賣
                Call setCol_雅虎拍賣()
            Case "ruten" '露天拍賣
                If CheckBox4.Checked = False Then
                    Call setCol_露天()
                Else
                    Dim aaa As String = ""
                    If setCol_露天_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "shopee" '蝦皮購物
                Call setCol_蝦皮()
            ' This key differs from the previous one only by a trailing underscore, yet it selects
            ' another setter pair, so the exact string passed in matters.
            Case "shopee_"
                If CheckBox4.Checked = False Then
                    Call setCol_蝦皮_20210414()
                Else
                    Dim aaa As String = ""
                    If setCol_蝦皮_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "shopee_24h" '蝦皮超商寄件
                Call setCol_蝦皮_24h()

            Case "momoshop" 'MOMO購物網
                If CheckBox4.Checked = False Then
                    Call setCol_MOMO()
                Else
                    Dim aaa As String = ""
                    If setCol_MOMO_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            ' This and the next two keys each go to their own setter, so three distinct keys must
            ' be kept apart by whoever builds the key.
            Case "momoshopSB" 'MOMO超取 '20200507
                Call setCol_MOMO超商()
            Case "momo購物超取" 'momo購物超取 '2020/05/15
                Call setCol_momo購物超取()
            Case "momoC1105" 'momo購物訂單明細表 '20201029 
                Call setCol_momo購物訂單明細表()
            Case "myacg" '買動畫
                If CheckBox4.Checked = False Then
                    Call setCol_買動畫()
                Else
                    Dim aaa As String = ""
                    If setCol_買動畫_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "pcstore" 'pchome商店街
                Call setCol_pchome商店街()
            Case "citysocial"
                Call setCol_citysocial()
            Case "books"
                Call setCol_books()
            Case "Taobao"
                Call setCol_Taobao()
            Case "pinkoi"
                If CheckBox4.Checked = False Then
                    Call setCol_pinkoi()
                Else
                    Dim aaa As String = ""
                    If setCol_pinkoi_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "shopline"
                If CheckBox4.Checked = False Then
                    Call setCol_SHOPLINE()
                Else
                    Dim aaa As String = ""
                    If setCol_SHOPLINE2(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "udesign"
                Call setCol_udesign()
            Case "market"
                If CheckBox4.Checked = False Then
                    Call setCol_尚青購()
                Else
                    Dim aaa As String = ""
                    If setCol_尚青購_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "lotte"
                If CheckBox4.Checked = False Then
                    Call setCol_樂天()
                Else
                    Dim aaa As String = ""
                    If setCol_樂天_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "Friday"
                Call setCol_Friday()
            Case "Friday宅配"
                Call setCol_Friday宅配()
            Case "PCStation"
                Call setCol_PCStation()
            Case "Pcone"
                Call setCol_Pcone()
            Case "Pcone711"
                Call setCol_Pcone_超商()
            Case "Trplus"
                Call setCol_Trplus()
            Case "Crazymike"
                Call setCol_Crazymike()
            Case "lolo"
                Call setCol_lolo()
            Case "loloNew"
                Call setCol_loloNew()
            Case "WIX"
                Call setCol_WIX()
            Case "WIXNew"
                If CheckBox4.Checked = False Then
                    Call setCol_WIXNew()
                Else
                    Dim aaa As String = ""
                    If setCol_WIXNew_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            ' Unlike the other check-box branches, there is no custom path here: with CheckBox4
            ' checked nothing is set and the function still reaches Return True.
            Case "EHS"
                If CheckBox4.Checked = False Then
                    Call setCol_東森()
                End If
            Case "7ELEVENeasy"
                Call setCol_711_賣貨便()
            Case "pchomeWH"
                Call setCol_Pchome_寄倉()
            Case "meetshop"
                If CheckBox4.Checked = False Then
                    Call setCol_meetshop()
                Else
                    Dim aaa As String = ""
                    If setCol_meetshop_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "superlihi"
                Call setCol_superlihi()
            ' Each key maps to exactly one setter name, so adding a new key means adding a Case
            ' that calls its setter, or the Case Else message below will appear.
            Case "jambo" '就醬播
                Call setCol_就醬播加1()
            Case "91App"
                If CheckBox4.Checked = False Then
                    Call setCol_91App()
                Else
                    Dim aaa As String = ""
                    If setCol_91App_自訂(aaa) = False Then
                        Call Fun_Days.MsgBox_fw(aaa, vbOKOnly, "")
                        Return False
                    End If
                End If
            Case "EasyStore" '2020/05/07
                Call setCol_EasyStore()
            Case "iplusonego" '2020/12/01
                Call setCol_愛加1()
            Case "1Shop" '2020/07/06
                Call setCol_1Shop()
            Case "Line購物" '2020/08/19
                Call setCol_Line購物()
            Case "JooShop" '2020/08/19
                Call setCol_JooShop()
            Case "購麻吉" '2020/09/15
                Call setCol_購麻吉()
            Case "LiteShop" '2020/10/01
                Call setCol_LiteShop()
            Case "iOpenMall" '2020/12/15
                Call setCol_iOpenMall()
            Case "小樹購" '2021/05/06
                Call setCol_小樹購()
            Case "WACA" '2021/05/06
                Call setCol_WACA()
            Case "SHOP2000" '2022/05/03
                Call setCol_SHOP2000()
            Case "Mo店宅配" '2022/12/27
                Call setCol_Mo店plus宅配()
            Case "Mo店超商" '2022/12/27
                Call setCol_Mo店plus超商()
            ' Keys are compared as whole strings, so this one with its parenthesized suffix goes
            ' to a different setter than the shorter key just above.
            Case "Mo店宅配(非整合)" '2024/01/09
                Call setCol_Mo店plus宅配非整合()
            Case "i開店" '2022/12/28
                Call setCol_i開店()
            ' Another key with a parenthesized suffix; it is distinct from "shopee_24h" earlier in
            ' the list and calls a different setter.
            Case "shopee_24h(非寄倉)" '2023/12/23
                Call setCol_shopee24h非寄倉()
            Case "天天樂活" '2023/04/17
                Call setCol_天天樂活()
            Case "Showmore" '2023/11/17
                Call setCol_ShowMore()
            Case "pinkoiFR" '2023/11/17
                Call setCol_pinkoiFR()
            ' Any key not listed ends here: a message is shown and False is returned, which is the
            ' only failure path that does not depend on CheckBox4.
            Case Else
                MsgBox(fw("工程師注意!!無設定格式!!"))
                Return False
        End Select

        ' Reached after every matched case that did not return early, including custom setups that
        ' succeeded and the EHS case when CheckBox4 is checked.
        Return True
    End Function

    ''' <summary>
    ''' Overwrites each layout field, so values left by a previously configured type do not carry
    ''' over. Position fields all become MaxCol and most name fields become empty.
    ''' </summary>
    Private Sub setCol_初始化()
        ' MaxColMsgErr is given the same MaxCol value as the position fields.
        MaxColMsgErr = MaxCol
        sA = MaxCol 'LineID
        sAt = MaxCol '訂單號碼(改字串)
        ' Name fields paired with position fields are cleared to an empty string here and below,
        ' except where noted.
        sAName = ""
        aB = MaxCol 'aix-class號碼
        bB = MaxCol '工會編號
        sB = MaxCol 'custId
        sBName = ""
        sC = MaxCol '指定日期
        sCName = ""
        sD = MaxCol '時間範圍
        eE = MaxCol '結帳幣別
        sE = MaxCol '訂單金額
        sF = MaxCol '支付類型
        sG = MaxCol '付款時間
        sH = MaxCol '付款備註

        aI = MaxCol '物流業者代碼
        bI = MaxCol '配送方式
        sI = MaxCol '出貨時間

        sJ = MaxCol
        sK = MaxCol
        sL = MaxCol
        aL = MaxCol

        aM = MaxCol '交易序號
        bM = MaxCol '平台提示
        sM = MaxCol '平台訂單號碼
        tM = MaxCol '商店名稱
        xM = MaxCol '備註
        pM = MaxCol
        qM = MaxCol

        aN = MaxCol '結帳部份
        bN = MaxCol '運費
        sN = MaxCol '總共金額
        cN = MaxCol
        dN = MaxCol

        bO = MaxCol '收件人
        aO = MaxCol '收件人地址
        sO = MaxCol '收件人電話號碼
        gO = MaxCol '收件人手機號碼
        lO = MaxCol '材質備註

        sP = MaxCol '屬性

        aQ = MaxCol '賣貨便 配送編號
        sQ = MaxCol '賣貨便 寄件人手機號碼
        tQ = MaxCol '賣貨便 備註欄位

        sR = MaxCol '寄件人
        sS = MaxCol '寄件人電話號碼
        sT = MaxCol '寄件人手機號碼
        sU = MaxCol '寄件人電子信箱
        aU = MaxCol '寄件地址 '20181204

        sV = MaxCol '--2019-05-24
        sW = MaxCol
        sX = MaxCol
        sY = MaxCol
        sZ = MaxCol '--2019-11-14

        aZ = MaxCol
        dZ = MaxCol

        bZ = MaxCol '--2020-11-25
        cZ = MaxCol

        pZ = MaxCol

        G1 = MaxCol '--2021-03-02
        G2 = MaxCol
        G3 = MaxCol '--2021-03-02

        ' G1Name and G2Name receive MaxCol rather than an empty string, unlike the Z name fields
        ' below.
        G1Name = MaxCol '--2021-03-02
        G2Name = MaxCol

        Z1 = MaxCol '--2021-03-02
        Z2 = MaxCol
        Z3 = MaxCol '--2021-03-02

        ' The three Z name fields are cleared to empty strings even though their G counterparts
        ' above are not.
        Z1Name = "" '--2021-03-02
        Z2Name = ""
        Z3Name = "" '--2021-03-02

        Y1 = MaxCol '--2021-03-02
        Y2 = MaxCol
        Y3 = MaxCol '--2021-03-02

        ' XX gets MaxCol like the other position fields, while its name and XX判斷文字 are cleared to
        ' empty strings.
        XX = MaxCol '--2021-12-02
        XXName = "" '--2021-12-02
        XX判斷文字 = "" '--2021-12-02
    End Sub

End Class
