' Imports momo vendor order records into the order-entry grid `dtO` and the per-order item table,
' skipping orders already in `TBB009L`. `pri_read_momo_廠商` walks the response list in order and
' reduces each `COMPLETE_ORDER_NO` to its base number. It checks the database for an existing momo
' order, and on its first pass it flags the vendor's `TBA142` row. For each new number it builds
' one header row through `ClassOrder`, mapping shipping and payment names through the two lookup
' tables. It then hands one item line to `mydt2_momo_API`. Any failure is raised into the `Catch`,
' which returns False with `referrmsg` set.
Option Explicit On
Imports System.Security.Cryptography

Partial Public Class frmCustOrderInput_API_momo1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 讀取momo，廠商資料
    ''' </summary>
    ''' <param name="strmomo_統一編號"></param>
    ''' <param name="strmomo_廠商編號"></param>
    ''' <param name="strmomo_密碼"></param>
    ''' <param name="strmomo_momoOTP序號後_3"></param>
    ''' <param name="momoOrder_廠商"></param>
    ''' <param name="leOK"></param>
    ''' <param name="referrmsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function pri_read_momo_廠商(strmomo_統一編號 As String, strmomo_廠商編號 As String, strmomo_密碼 As String, strmomo_momoOTP序號後_3 As String, dt貨運方式 As DataTable, dt付款方式 As DataTable, str轉入格式名稱 As String, str轉入判斷符號 As String, momoOrder_廠商 As List(Of MomoSDK.Models.Accounting.Order.Response), ByRef leOK As Boolean, ByRef referrmsg As String) As Object
        Dim mydt As New DataTable, mydtm As New DataTable, strBuf As String = ""
        Dim strExc2 As String = "", strMsg2 As String = "", strMsg As String = "", b1 As Boolean = False
        ' Cleared up front so that a True return always comes back with an empty message, while a
        ' False return carries the raised or caught error text.
        referrmsg = ""
        Try
            Dim str來源訂單編號 As String
            Dim mymomoOrderEvent_廠商 As MomoSDK.Models.Accounting.Order.Response = New MomoSDK.Models.Accounting.Order.Response
            ' An empty list skips the loop entirely, so the function returns True without touching
            ' `TBA142`, and `leOK` keeps whatever value the caller passed.
            For I As Integer = 0 To momoOrder_廠商.Count - 1
                mymomoOrderEvent_廠商 = momoOrder_廠商(I)
                ' Only the part before the first hyphen is kept, so "12345-1-001" becomes "12345".
                ' Several responses can therefore share one base order number, and a value with no
                ' hyphen is used whole.
                str來源訂單編號 = Split(mymomoOrderEvent_廠商.COMPLETE_ORDER_NO, "-")(0)
                ' Shows progress as position over total, for example "3/10" on the third of ten
                ' responses. `DoEvents` then lets the label repaint inside this long loop.
                TL2.Text = Fun_frmAuto.fw(String.Format("讀取【{0}】資料中，請稍後‧‧", strSelectWH)) & " momo單號:" & str來源訂單編號 & "讀取中." & (I + 1).ToString & "/" & momoOrder_廠商.Count
                Application.DoEvents()
                Dim booNew As Boolean = False, I2 As Integer
                ' Looks for an existing order whose `C89` equals the base number and whose `C86`
                ' matches momoshop or momoshop_API. The two `Ft_Like` fragments are grouped inside
                ' one parenthesis so that the OR does not escape the `C89` condition.
                strExc2 = String.Format(" select A01,C89 from TBB009L where C89 in({0})", Fun_Days.SqlInsert(str來源訂單編號, False))

                strExc2 += MLogin.Ft_Like("And(", "C86", "momoshop")
                strExc2 += MLogin.Ft_Like("or", "C86", "momoshop_API") & ") "
                mydtm.Clear()
                mydtm.Reset()
                mydtm = Fun_Days.AdoConn1.GetDataTable(Fun_Days.AdoConn1, strExc2, strMsg)
                ' `GetDataTable` reports failure through `strMsg` rather than by throwing. Raising
                ' here sends control to the `Catch`, which copies `Err.Description` into
                ' `referrmsg`.
                If strMsg.Trim <> "" Then
                    Err.Description = strMsg
                    Err.Raise(1)
                End If
                ' Any matching row means the order was imported before, so the whole response is
                ' skipped, including its item line and the counters.
                If mydtm.Rows.Count <= 0 Then
                    booNew = True
                Else
                    booNew = False
                End If
                mydtm.Clear()
                '註記
                If b1 = False Then
                    ' Sets `C06` to 'Y' on the momoshop_API row for this tax ID. The `C06<>'Y'`
                    ' condition leaves rows that are already flagged untouched.
                    strExc2 = " update TBA142 set C06='Y' "
                    strExc2 += String.Format(" where A01={0}", Fun_Days.SqlInsert("momoshop_API", False))
                    strExc2 += String.Format(" and A02={0}", Fun_Days.SqlInsert(strmomo_統一編號, False))
                    strExc2 += " and C06<>'Y'"
                    Fun_Days.AdoConn1.objCmd.CommandText = strExc2
                    Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                    b1 = True
                End If
                If booNew = True Then
                    Dim oClass As ClassOrder, strR As String, strD3 As String, strWn As String
                    Dim strC As String
                    ' A header is built only when `dtO` has no row for this base number yet. A
                    ' later response with the same base number skips straight to adding its item
                    ' line.
                    dtO.DefaultView.RowFilter = "編號='" + str來源訂單編號 + "'"
                    If dtO.DefaultView.Count = 0 Then
                        oClass = New ClassOrder
                        oClass.str預計出貨日 = mymomoOrderEvent_廠商.DELY_HOPE_DATE '--20210922
                        oClass.str打單人員 = ComboEmp.SelectedValue & "" '--20210922
                        oClass.str來源訂單編號 = str來源訂單編號
                        oClass.str平台單號 = str來源訂單編號
                        oClass.str訂單日期 = mymomoOrderEvent_廠商.ORDER_DATE
                        oClass.str來源付款方式 = "momo_SCM_對帳"
                        oClass.str來源付款方式已關聯 = ""
                        oClass.str來源貨運方式 = mymomoOrderEvent_廠商.DELY_GB_STR '顧客選的配送方式名稱
                        oClass.str來源貨運方式已關聯 = ""
                        oClass.str顧客備註1 = ""
                        oClass.strEZ物流商編號 = ""
                        oClass.strEZ物流方式編號 = ""
                        oClass.strEZ物流名稱 = mymomoOrderEvent_廠商.DELY_GB_STR
                        oClass.strEZ顧客付款方式編號 = ""
                        oClass.strEZ顧客付款方式名稱 = ""
                        oClass.str買家帳號 = ""
                        oClass.str訂購人 = mymomoOrderEvent_廠商.RECEIVER_MASK  '訂購人
                        oClass.str訂購手機號碼 = ""
                        oClass.str訂購電話號碼 = ""
                        oClass.str收件人 = mymomoOrderEvent_廠商.RECEIVER_MASK '收件人
                        oClass.str收件人手機號碼 = ""
                        oClass.str收件人電話 = ""
                        oClass.str收件人郵遞區號 = ""
                        oClass.str顧客備註1 = ""
                        strC = ""
                        oClass.str收件人地址 = ""
                        oClass.str貨運單號 = mymomoOrderEvent_廠商.SLIP_NO '貨運單號
                        oClass.dec折扣 = 0
                        oClass.dec運費 = 0 '運費
                        strR = ""
                        strD3 = ""
                        ' For format name F and order 12345, `strD3` is "F12345" followed by two
                        ' spaces, and `strWn` is that value with one leading space.
                        strD3 = String.Format("{0}{1}{2}", str轉入格式名稱, str來源訂單編號.Trim, Space(2))
                        strWn = ""
                        strWn = String.Format("{0}{1}{2}", "", Space(1), strD3)
                        '備註欄使用 判斷符號ERP_SCM中判斷符號延用此
                        strBuf = String.Format("€L{0}€{1}€R{2}", str來源訂單編號.Trim, strmomo_統一編號.ToString, str轉入判斷符號)
                        Dim strChackFlag As String = ""
                        ' For order 12345, tax ID T and symbol S, the result is "12345€T€€0€€S€".
                        ' The empty `strC` gives the double separator after T, and the "0€" piece
                        ' supplies another. `ChackFlag` is later cut to 200 characters.
                        strChackFlag = str來源訂單編號
                        strChackFlag = String.Format("{0}€{1}", strChackFlag, strmomo_統一編號.ToString)
                        strChackFlag = String.Format("{0}€{1}", strChackFlag, strC)
                        strChackFlag = String.Format("{0}€{1}", strChackFlag, Replace(CStr("0"), "'", "`") + "€")
                        strChackFlag = String.Format("{0}€{1}", strChackFlag, str轉入判斷符號)
                        strChackFlag = String.Format("{0}€", strChackFlag)
                        oClass.strChackFlag = strChackFlag
                        oClass.str物流備註2 = String.Format("{0}{1}", Strings.Left(strR, 150), strBuf)
                        oClass.str訂單備註 = Fun_Days.Trim(Strings.Left(strWn, 1500))
                        oClass.str系統備註 = Fun_Days.Trim(Strings.Left(strD3, 200))
                        ' Single quotes in the shipping name are doubled so the `RowFilter`
                        ' expression still parses. The filter is cleared right after `ToTable`, so
                        ' the shared lookup table is not left filtered.
                        dt貨運方式.DefaultView.RowFilter = " KA01='" + myInfileFlag + "' AND KA02='" & Replace(oClass.str來源貨運方式, "'", "''") & "'"
                        mydt = dt貨運方式.DefaultView.ToTable
                        dt貨運方式.DefaultView.RowFilter = ""
                        If mydt.Rows.Count > 0 Then
                            ' A mapping row with a blank `A01` means the name is known but not yet
                            ' linked. The grid then shows "點我設定" and no logistics codes.
                            If CStr(mydt.Rows(0).Item("A01") & "").Trim <> "" Then
                                oClass.strEZ物流商編號 = CStr(mydt.Rows(0).Item("A01") & "")
                                oClass.strEZ物流方式編號 = CStr(mydt.Rows(0).Item("A02") & "")
                                oClass.strEZ物流名稱 = CStr(mydt.Rows(0).Item("C01M") & ":" & mydt.Rows(0).Item("C01"))
                                ' Only the first five characters of the linked name are shown in
                                ' the grid column.
                                oClass.str來源貨運方式已關聯 = Strings.Left(Fun_Days.Trim(mydt.Rows(0).Item("C01")), 5)
                            Else
                                oClass.strEZ物流商編號 = ""
                                oClass.strEZ物流方式編號 = ""
                                oClass.strEZ物流名稱 = ""
                                oClass.str來源貨運方式已關聯 = "點我設定"
                            End If
                        Else
                            ' If no mapping row exists, `pri_add_貨運` fills the logistics fields
                            ' and the linked label through its ByRef arguments. A False return
                            ' aborts the whole import.
                            If pri_add_貨運(dt貨運方式, oClass.str來源貨運方式, oClass.strEZ物流商編號, oClass.strEZ物流方式編號, oClass.strEZ物流名稱, oClass.str來源貨運方式已關聯, strMsg) = False Then
                                Err.Description = strMsg
                                Err.Raise(1)
                            End If
                        End If
                        mydt.Clear()
                        mydt.Reset()
                        ' The payment name here is always the constant "momo_SCM_對帳", so no quote
                        ' escaping is applied to it.
                        dt付款方式.DefaultView.RowFilter = " KA01='" + myInfileFlag + "' AND KA02='" & oClass.str來源付款方式 & "'"
                        mydt = dt付款方式.DefaultView.ToTable
                        dt付款方式.DefaultView.RowFilter = ""
                        If mydt.Rows.Count > 0 Then
                            If CStr(mydt.Rows(0).Item("A01") & "").Trim <> "" Then
                                oClass.strEZ顧客付款方式編號 = CStr(mydt.Rows(0).Item("A01") & "")
                                oClass.strEZ顧客付款方式名稱 = CStr(mydt.Rows(0).Item("C01") & "")
                                oClass.str來源付款方式已關聯 = Strings.Left(Fun_Days.Trim(mydt.Rows(0).Item("C01")), 5)
                            Else
                                oClass.strEZ顧客付款方式編號 = ""
                                oClass.strEZ顧客付款方式名稱 = ""
                                oClass.str來源付款方式已關聯 = "點我設定"
                            End If
                        Else
                            If pri_add_付款(dt付款方式, oClass.str來源付款方式, oClass.strEZ顧客付款方式編號, oClass.strEZ顧客付款方式名稱, strMsg) = False Then
                                Err.Description = strMsg
                                Err.Raise(1)
                            Else
                                ' Unlike the shipping call, `pri_add_付款` returns no linked label,
                                ' so it is derived here from the first five characters of the
                                ' payment name.
                                oClass.str來源付款方式已關聯 = Strings.Left(Fun_Days.Trim(oClass.strEZ顧客付款方式名稱), 5)
                            End If
                        End If
                        mydt.Clear()
                        mydt.Reset()
                        ' Runs after all phone fields have been set, so the helper sees the final
                        ' values of `oClass`.
                        Fun_Days.pub_API_處理手機or電話(oClass)
                        Dim dr2 As DataRow
                        dr2 = dtO.NewRow
                        dr2("顧客付款總額") = 0
                        dr2("訂單單號") = oClass.str來源訂單編號
                        dr2("DL") = "V"
                        dr2("編號") = oClass.str來源訂單編號
                        dr2("明細") = ""
                        dr2("訂購日期") = oClass.str訂單日期
                        dr2("訂購人") = oClass.str訂購人
                        dr2("訂購人行動電話") = oClass.str訂購手機號碼
                        dr2("訂購人電話") = oClass.str訂購電話號碼
                        dr2("收件人") = oClass.str收件人
                        dr2("收件人行動電話") = oClass.str收件人手機號碼
                        dr2("收件人電話") = oClass.str收件人電話
                        dr2("郵遞區號") = oClass.str收件人郵遞區號
                        dr2("收件地址") = oClass.str收件人地址
                        dr2("服務員") = oClass.str打單人員
                        dr2("訂金") = 0
                        dr2("運費") = oClass.dec運費
                        dr2("折扣") = oClass.dec折扣
                        dr2("訂單備註") = Fun_App10.fun_FlagNewline_APIUp(oClass.str訂單備註, I2)
                        dr2("系統備註") = oClass.str系統備註

                        dr2("來源付款方式") = oClass.str來源付款方式
                        dr2("來源付款方式已關聯") = oClass.str來源付款方式已關聯

                        dr2("來源貨運方式") = oClass.str來源貨運方式
                        dr2("來源貨運方式已關聯") = oClass.str來源貨運方式已關聯

                        dr2("物流商") = oClass.strEZ物流商編號
                        dr2("物流方式") = oClass.strEZ物流方式編號
                        dr2("物流名稱") = oClass.strEZ物流名稱
                        dr2("貨運單號") = oClass.str貨運單號

                        dr2("顧客付款方式") = oClass.strEZ顧客付款方式編號
                        dr2("顧客付款方式名稱") = oClass.strEZ顧客付款方式名稱
                        dr2("統一編號") = ""
                        dr2("發票抬頭") = ""
                        dr2("收件人EMail") = ""
                        dr2("預計出貨日") = ""
                        dr2("txtPS") = oClass.str顧客備註1
                        dr2("txtPS1") = oClass.str顧客備註2
                        dr2("物流備註1") = oClass.str物流備註1
                        dr2("物流備註2") = oClass.str物流備註2
                        dr2("ChackFlag") = Strings.Left(oClass.strChackFlag, 200)
                        dr2("平台單號") = oClass.str平台單號
                        dr2("日期時間") = oClass.str訂單日期 & " " & oClass.str訂單時間
                        dr2("時間") = oClass.str訂單時間
                        dr2("平台顧客帳號") = oClass.str買家帳號
                        dr2("可能重複說明") = ""
                        ' Each checkbox enables one duplicate search by platform order number. A
                        ' disabled search leaves its column empty, so it never adds to the summary
                        ' below.
                        If CheckBox1.Checked = True Then
                            frmGet_doubleTBB009L_訂單S(dr2("平台單號") & "", strMsg2)
                            dr2("可能重複訂單說明") = strMsg2
                        Else
                            dr2("可能重複訂單說明") = ""
                        End If
                        If CheckBox3.Checked = True Then
                            frmGet_doubleTBB009L_銷售S(dr2("平台單號") & "", strMsg2)
                            dr2("可能重複銷售單說明") = strMsg2
                        Else
                            dr2("可能重複銷售單說明") = ""
                        End If
                        If CheckBox2.Checked = True Then
                            frmGet_doubleTBB009L_報價S(dr2("平台單號") & "", strMsg2)
                            dr2("可能重複報價單說明") = strMsg2
                        Else
                            dr2("可能重複報價單說明") = ""
                        End If

                        ' The summary joins one phrase per non-empty result. For example, order
                        ' and quotation hits give "可能(訂單)重複.可能(報價單)重複.".
                        If Fun_Days.Trim(dr2("可能重複訂單說明")) <> "" Or Fun_Days.Trim(dr2("可能重複銷售單說明")) <> "" Or Fun_Days.Trim(dr2("可能重複報價單說明")) <> "" Then
                            If Fun_Days.Trim(dr2("可能重複訂單說明")) <> "" Then
                                dr2("可能重複說明") = dr2("可能重複說明") & "可能(訂單)重複."
                            End If
                            If Fun_Days.Trim(dr2("可能重複銷售單說明")) <> "" Then
                                dr2("可能重複說明") = dr2("可能重複說明") & "可能(銷售單)重複."
                            End If
                            If Fun_Days.Trim(dr2("可能重複報價單說明")) <> "" Then
                                dr2("可能重複說明") = dr2("可能重複說明") & "可能(報價單)重複."
                            End If
                        Else
                            dr2("可能重複說明") = ""
                        End If
                        ' `intRowY` gives the row its position. It advances only for imported
                        ' responses, together with `intRight`.
                        dr2("行數") = intRowY
                        dtO.Rows.Add(dr2)
                    End If
                    ' The item table is emptied for every response, so each `mydt2_momo_API` call
                    ' receives exactly one line for this base order number.
                    mydtmomo商品.Clear()
                    Dim myDr As DataRow
                    myDr = mydtmomo商品.NewRow
                    myDr("商品原廠編號") = mymomoOrderEvent_廠商.ENTP_GOODS_NO
                    myDr("商品編號") = mymomoOrderEvent_廠商.GOODS_CODE '商品編號

                    myDr("商品名稱") = mymomoOrderEvent_廠商.GOODS_NAME '商品名稱
                    myDr("單品編號") = mymomoOrderEvent_廠商.GOODSDT_CODE '單品編號
                    myDr("單品詳細") = mymomoOrderEvent_廠商.GOODSDT_INFO '單品詳細
                    myDr("數量") = mymomoOrderEvent_廠商.SYSLAST '數量

                    ' The item price follows the `ComboPRICE` choice: A is the buy price, B the
                    ' sale price, and C the buy price without VAT. Any other value leaves `售價`
                    ' unassigned.
                    Select Case Fun_Days.Trim(ComboPRICE.SelectedValue)
                        Case "A"
                            myDr("售價") = mymomoOrderEvent_廠商.BUY_PRICE  '進價
                        Case "B"
                            myDr("售價") = mymomoOrderEvent_廠商.SALE_PRICE '售價
                        Case "C"
                            myDr("售價") = mymomoOrderEvent_廠商.BUY_PRICE_REDUCE_VAT  '進價(未稅)
                    End Select
                    mydtmomo商品.Rows.Add(myDr)
                    ' `CLng` throws if the tax ID is not numeric. That exception is caught below
                    ' and ends the import with False.
                    mydt2_momo_API(str來源訂單編號, mydtmomo商品, CLng(strmomo_統一編號))
                    ' `leOK` is only ever set to True, and only once a new order line has been
                    ' passed on.
                    leOK = True
                    intRight += 1
                    intRowY += 1
                    showmsg1(1)
                    END1 = True
                End If
            Next
        Catch ex As Exception
            referrmsg = Err.Description
            ' The result is a Boolean boxed in the declared `Object` return type. Counters and
            ' rows added before the failure are kept.
            Return False
        End Try
        Return True
    End Function

End Class
