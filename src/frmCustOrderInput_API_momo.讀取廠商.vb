' Turns a momo unsent-order query response into pending order rows on this form. For each
' decrypted record, the order number is looked up in TBB009L under the momoshop sources, and only
' numbers not found there are taken in. An order number not already in dtO gets a ClassOrder
' header, with shipping and payment mapped through the passed lookup tables, and a new row in dtO.
' Every new record's single item is then written through mydt2_momo_API. Form-level state (dtO,
' mydtmomo商品, intRowY, intRight, END1) carries results across records and calls, and any error
' stops the loop and returns False with the message in referrmsg.
Imports EZTSlogic

Imports MomoSdk
Imports MomoSDK.BaseMoMo
Imports System.Security.Cryptography

Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a boxed Boolean: True when the loop finishes, False when anything raises. leOK only
    ''' turns True once at least one record is taken in, so an empty response returns True and
    ''' leaves leOK unchanged.
    ''' </summary>
    Private Function pri_read_momo_廠商(ByVal strmomo_統一編號 As String, ByVal strmomo_廠商編號 As String, ByVal strmomo_密碼 As String, ByVal strmomo_momoOTP序號後_3 As String,
                                        ByVal dt貨運方式 As DataTable, ByVal dt付款方式 As DataTable, ByVal str轉入格式名稱 As String, ByVal str轉入判斷符號 As String,
                                        ByVal momoOrder_廠商 As MomoSDK.Models.Order.UnsendCompanyQuery.Response, ByRef leOK As Boolean, ByRef referrmsg As String) As Object
        Dim intMyRow0 As Integer
        Dim strSql As String
        Dim dt As New DataTable
        Dim dtT89 As New DataTable

        Dim strchangeF As String = ""
        Dim strErr As String = ""

        Dim leChage物流方式已調整 As Boolean = False

        referrmsg = ""
        Try

            Dim momoOrder_單據 As MomoSDK.Models.Order.UnsendCompanyQuery.Response.Data

            momoOrder_單據 = New MomoSDK.Models.Order.UnsendCompanyQuery.Response.Data
            ' The count comes from dataList but each record is read from decryptedDataList at the
            ' same index, so both lists must be the same length and in the same order.
            For intI As Integer = 0 To momoOrder_廠商.dataList.Count - 1
                momoOrder_單據 = momoOrder_廠商.decryptedDataList(intI)

                Dim strMomo單號 As String = momoOrder_單據.completeOrderNo

                ' Shows progress such as "3/10" for the third of ten records. DoEvents lets the
                ' label repaint during the long loop.
                TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧", strSelectWH)) & " momo單號:" & strMomo單號 & "讀取中." & (intI + 1).ToString & "/" & momoOrder_廠商.dataList.Count
                Application.DoEvents()

                Dim le取消重複Flag As Boolean = False
                '0:正常,1:有.判斷是否重複
                strSql = String.Format(" select A01,C89 from TBB009L where C89 in({0})", SqlInsert(strMomo單號, False))
                ' The two C86 conditions are wrapped in "And( ... )", so the OR applies only
                ' between the two source names and not to the C89 match.
                strSql = strSql & Ft_Like("And(", "C86", "momoshop")
                strSql = strSql & Ft_Like("or", "C86", "momoshop_API") & ") "   '2023/10/12 啟用(第二登入)
                dt.Clear()
                dt.Reset()
                dt = AdoConn1.GetDataTable(AdoConn1, strSql, strErr)
                ' Raising here jumps to the Catch, so referrmsg gets the query error and the rest
                ' of the records are skipped.
                If strErr.Trim <> "" Then
                    Err.Description = strErr
                    Err.Raise(1)
                End If
                ' No matching row in TBB009L means the order has not been stored yet and may be
                ' taken in.
                If dt.Rows.Count <= 0 Then
                    le取消重複Flag = True  '此訂單(沒重複)寫入DB
                Else
                    le取消重複Flag = False
                End If
                dt.Clear()

                ' Runs once per call, on the first record, whether or not that record is a
                ' duplicate. It sets C06 to 'Y' on the TBA142 row for momoshop_API and this tax ID
                ' unless it already is.
                If leChage物流方式已調整 = False Then
                    strSql = " update TBA142 set C06='Y' "
                    strSql = strSql & String.Format(" where A01={0}", SqlInsert("momoshop_API", False))
                    strSql = strSql & String.Format(" and A02={0}", SqlInsert(strmomo_統一編號, False))
                    strSql = strSql & " and C06<>'Y'"
                    AdoConn1.objCmd.CommandText = strSql
                    AdoConn1.objCmd.ExecuteNonQuery()

                    leChage物流方式已調整 = True
                End If

                If le取消重複Flag = True Then
                    ' Also skips adding a header for an order number already in dtO, such as a
                    ' repeated number within the same response.
                    dtO.DefaultView.RowFilter = "編號=" & "'" & strMomo單號 & "'"
                    If dtO.DefaultView.Count = 0 Then
                        '寫入單據暫存檔
                        Dim objNew As New ClassOrder

                        objNew.str預計出貨日 = momoOrder_單據.delyHopeDate

                        objNew.str打單人員 = ComboEmp.SelectedValue & ""

                        objNew.str來源訂單編號 = momoOrder_單據.completeOrderNo
                        objNew.str平台單號 = momoOrder_單據.completeOrderNo

                        objNew.str訂單日期 = momoOrder_單據.lastPricDate
                        ' The time is fixed at 18:00 for every order, and 日期時間 below joins it to
                        ' lastPricDate.
                        objNew.str訂單時間 = "18:00"
                        ' Source payment and shipping stay empty, so the lookups further down
                        ' filter on KA02 = ''.
                        objNew.str來源付款方式 = ""
                        objNew.str來源付款方式已關聯 = ""
                        objNew.str來源貨運方式 = ""
                        objNew.str來源貨運方式已關聯 = ""

                        objNew.str顧客備註1 = momoOrder_單據.msg

                        objNew.strEZ物流商編號 = ""
                        objNew.strEZ物流方式編號 = ""
                        objNew.strEZ物流名稱 = momoOrder_單據.delyGbStr

                        objNew.strEZ顧客付款方式編號 = ""
                        objNew.strEZ顧客付款方式名稱 = ""

                        objNew.str買家帳號 = ""
                        objNew.str訂購人 = momoOrder_單據.custName
                        objNew.str訂購手機號碼 = ""
                        objNew.str訂購電話號碼 = ""


                        objNew.str收件人 = momoOrder_單據.receiver
                        objNew.str收件人手機號碼 = momoOrder_單據.receiverMobile
                        objNew.str收件人電話 = momoOrder_單據.receiverTel
                        objNew.str收件人郵遞區號 = momoOrder_單據.postNo
                        objNew.str顧客備註1 = momoOrder_單據.msg
                        Dim strPSS As String = "" '賣家備註
                        Dim strPS2 As String = "" '寄件備註
                        objNew.str收件人地址 = momoOrder_單據.receiverAddr
                        objNew.str貨運單號 = momoOrder_單據.slipNo
                        objNew.dec折扣 = 0
                        objNew.dec運費 = 0

                        Dim strSysPS As String = ""
                        Dim strMemo1 As String = ""
                        ' For format name "momo" and order "A123", strMemo1 is "momoA123" followed
                        ' by two spaces.
                        strMemo1 = str轉入格式名稱 & strMomo單號.Trim & Space(2)
                        strSysPS = "" & Space(1) & strMemo1
                        ' For order "A123", tax ID "12345678" and symbol "#", this gives
                        ' "€LA123€12345678€R#".
                        Dim strChangeFL As String = "€L" & strMomo單號.Trim & "€" & strmomo_統一編號.ToString & "€R" & str轉入判斷符號
                        Dim strChackFlag As String = "" '資料確認(0不會變動該筆,1會變動,2新增)
                        ' With the same values the flag becomes "A123€12345678€€0€€#": order, tax
                        ' ID, empty seller remark, "0", an empty field, then the symbol. It is cut
                        ' to 200 characters when stored.
                        strChackFlag = strMomo單號
                        strChackFlag = strChackFlag & "€" & strmomo_統一編號.ToString
                        strChackFlag = strChackFlag & "€" & strPSS
                        strChackFlag = strChackFlag & "€" & "0"
                        strChackFlag = strChackFlag & "€"
                        strChackFlag = strChackFlag & "€" & str轉入判斷符號
                        objNew.strChackFlag = strChackFlag

                        ' strPS2 is empty here, so 物流備註2 holds only the strChangeFL marker.
                        objNew.str物流備註2 = Strings.Left(strPS2, 150) & strChangeFL

                        ' strSysPS is a space plus strMemo1, so after Trim this equals strMemo1
                        ' without its trailing spaces.
                        objNew.str訂單備註 = Trim(Strings.Left(strSysPS, 1500))
                        objNew.str系統備註 = Trim(Strings.Left(strMemo1, 200))

                        ' The first match supplies carrier A01, method A02 and a "C01M:C01" name
                        ' that replaces the delyGbStr name set earlier. Its C01 also gives the
                        ' first five characters for the linked column. With no match, the linked
                        ' column shows "點我設定". The filter is cleared straight away so the shared
                        ' table is not left filtered.
                        dt貨運方式.DefaultView.RowFilter = " KA01=" & "'" & myInfileFlag & "'" & " AND KA02='" & objNew.str來源貨運方式 & "'"
                        dtT89 = dt貨運方式.DefaultView.ToTable
                        dt貨運方式.DefaultView.RowFilter = ""
                        If dtT89.Rows.Count > 0 Then
                            objNew.strEZ物流商編號 = dtT89.Rows(0)("A01") & ""
                            objNew.strEZ物流方式編號 = dtT89.Rows(0)("A02") & ""
                            objNew.strEZ物流名稱 = dtT89.Rows(0)("C01M") & ":" & dtT89.Rows(0)("C01")
                            objNew.str來源貨運方式已關聯 = Strings.Left(Trim(dtT89.Rows(0)("C01")), 5)
                        Else
                            objNew.str來源貨運方式已關聯 = "點我設定"
                        End If
                        dtT89.Clear()
                        ' Reset drops the copied schema so the payment lookup's ToTable builds a
                        ' fresh table.
                        dtT89.Reset()

                        ' Same first-match rule as shipping: A01 gives the payment code, C01 gives
                        ' the name and the five-character linked text, and no match gives "點我設定".
                        dt付款方式.DefaultView.RowFilter = " KA01=" & "'" & myInfileFlag & "'" & " AND KA02='" & objNew.str來源付款方式 & "'"
                        dtT89 = dt付款方式.DefaultView.ToTable
                        dt付款方式.DefaultView.RowFilter = ""
                        If dtT89.Rows.Count > 0 Then
                            objNew.strEZ顧客付款方式編號 = dtT89.Rows(0)("A01") & ""
                            objNew.strEZ顧客付款方式名稱 = dtT89.Rows(0)("C01") & ""
                            objNew.str來源付款方式已關聯 = Strings.Left(Trim(dtT89.Rows(0)("C01")), 5)
                        Else
                            objNew.str來源付款方式已關聯 = "點我設定"
                        End If
                        dtT89.Clear()
                        dtT89.Reset()

                        ' Receives objNew before its phone fields are copied into the row, so
                        ' whatever it sets on objNew is what the row gets.
                        Fun_Days.pub_API_處理手機or電話(objNew)

                        Dim drOX As DataRow
                        drOX = dtO.NewRow
                        drOX("顧客付款總額") = 0
                        drOX("訂單單號") = objNew.str來源訂單編號
                        drOX("DL") = "V"
                        drOX("編號") = objNew.str來源訂單編號
                        drOX("明細") = ""
                        drOX("訂購日期") = objNew.str訂單日期
                        drOX("訂購人") = objNew.str訂購人
                        drOX("訂購人行動電話") = objNew.str訂購手機號碼
                        drOX("訂購人電話") = objNew.str訂購電話號碼
                        drOX("收件人") = objNew.str收件人
                        drOX("收件人行動電話") = objNew.str收件人手機號碼
                        drOX("收件人電話") = objNew.str收件人電話
                        drOX("郵遞區號") = objNew.str收件人郵遞區號
                        drOX("收件地址") = objNew.str收件人地址
                        drOX("服務員") = objNew.str打單人員
                        drOX("訂金") = 0
                        drOX("運費") = objNew.dec運費
                        drOX("折扣") = objNew.dec折扣
                        ' intMyRow0 has not been set in this method before this call.
                        drOX("訂單備註") = Fun_App10.fun_FlagNewline_APIUp(objNew.str訂單備註, intMyRow0)
                        drOX("系統備註") = objNew.str系統備註
                        drOX("來源付款方式") = objNew.str來源付款方式
                        drOX("來源付款方式已關聯") = objNew.str來源付款方式已關聯
                        drOX("來源貨運方式") = objNew.str來源貨運方式
                        drOX("來源貨運方式已關聯") = objNew.str來源貨運方式已關聯
                        drOX("物流商") = objNew.strEZ物流商編號
                        drOX("物流方式") = objNew.strEZ物流方式編號
                        drOX("物流名稱") = objNew.strEZ物流名稱
                        drOX("貨運單號") = objNew.str貨運單號

                        drOX("顧客付款方式") = objNew.strEZ顧客付款方式編號
                        drOX("顧客付款方式名稱") = objNew.strEZ顧客付款方式名稱

                        drOX("統一編號") = ""
                        drOX("發票抬頭") = ""
                        drOX("收件人EMail") = ""
                        drOX("預計出貨日") = ""
                        drOX("txtPS") = objNew.str顧客備註1
                        drOX("txtPS1") = objNew.str顧客備註2
                        drOX("物流備註1") = objNew.str物流備註1
                        drOX("物流備註2") = objNew.str物流備註2
                        drOX("ChackFlag") = Strings.Left(objNew.strChackFlag, 200)
                        drOX("平台單號") = objNew.str平台單號
                        drOX("日期時間") = objNew.str訂單日期 & " " & objNew.str訂單時間
                        drOX("時間") = objNew.str訂單時間

                        drOX("平台顧客帳號") = objNew.str買家帳號


                        ' '判斷是否恐是(訂單,報價單,銷售單重複)
                        drOX("可能重複說明") = ""
                        ' Each checked box runs one lookup of the platform number, and its result
                        ' fills the matching explanation column. Unchecked boxes leave that column
                        ' empty.
                        If CheckBox1.Checked = True Then
                            '訂單
                            Call frmGet_doubleTBB009L_訂單S(drOX("平台單號") & "", strchangeF)
                            drOX("可能重複訂單說明") = strchangeF
                        Else
                            drOX("可能重複訂單說明") = ""
                        End If
                        If CheckBox3.Checked = True Then
                            '銷售單
                            Call frmGet_doubleTBB009L_銷售S(drOX("平台單號") & "", strchangeF)
                            drOX("可能重複銷售單說明") = strchangeF
                        Else
                            drOX("可能重複銷售單說明") = ""
                        End If
                        If CheckBox2.Checked = True Then
                            '報價單
                            Call frmGet_doubleTBB009L_報價S(drOX("平台單號") & "", strchangeF)
                            drOX("可能重複報價單說明") = strchangeF
                        Else
                            drOX("可能重複報價單說明") = ""
                        End If

                        ' The notes are appended in a fixed order. Hits in orders and sales, for
                        ' example, give "可能(訂單)重複.可能(銷售單)重複."
                        If Trim(drOX("可能重複訂單說明")) <> "" Or Trim(drOX("可能重複銷售單說明")) <> "" Or Trim(drOX("可能重複報價單說明")) <> "" Then
                            '有重複
                            If Trim(drOX("可能重複訂單說明")) <> "" Then
                                drOX("可能重複說明") = drOX("可能重複說明") & "可能(訂單)重複."
                            End If
                            If Trim(drOX("可能重複銷售單說明")) <> "" Then
                                drOX("可能重複說明") = drOX("可能重複說明") & "可能(銷售單)重複."
                            End If
                            If Trim(drOX("可能重複報價單說明")) <> "" Then
                                drOX("可能重複說明") = drOX("可能重複說明") & "可能(報價單)重複."
                            End If


                        Else
                            '無重複
                            drOX("可能重複說明") = ""
                        End If

                        '新增行數欄位
                        drOX("行數") = intRowY
                        ' 行數 takes intRowY, which rises by one for every record taken in, so row
                        ' numbers keep counting up across calls.
                        dtO.Rows.Add(drOX)

                    End If

                    '抓明細
                    mydtmomo商品.Clear()

                    ' This sits outside the dtO check, so a record whose order number already has
                    ' a header still writes its item. Several records sharing one number therefore
                    ' add several detail lines under one header. The table is cleared first so
                    ' each write carries only this record's single line.
                    Dim dr2 As DataRow = mydtmomo商品.NewRow
                    dr2("商品原廠編號") = momoOrder_單據.entpGoodsNo
                    dr2("商品編號") = momoOrder_單據.goodsCode
                    dr2("商品名稱") = momoOrder_單據.goodsName
                    dr2("單品編號") = momoOrder_單據.goodsDtCode
                    dr2("單品詳細") = momoOrder_單據.goodsDtInfo
                    ' Quantity comes from syslast and price from salePrice.
                    dr2("數量") = momoOrder_單據.syslast '(數量)
                    dr2("售價") = momoOrder_單據.salePrice '(售價)

                    mydtmomo商品.Rows.Add(dr2)
                    '寫入商品(明細)檔
                    mydt2_momo_API(strMomo單號, mydtmomo商品, CLng(strmomo_統一編號))
                    leOK = True

                    ' intRight and intRowY count records taken in, not records read. Duplicates
                    ' found in TBB009L leave both counters unchanged.
                    intRight += 1
                    intRowY += 1
                    Call showmsg1(1)

                    END1 = True

                End If
            Next intI

        Catch ex As Exception
            ' Headers and items added before the failure stay in dtO and in the detail write.
            referrmsg = Err.Description
            Return False
        End Try

        Return True

    End Function

End Class
