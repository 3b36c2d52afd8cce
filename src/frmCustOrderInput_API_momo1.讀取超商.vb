' Turns each record of a momo unsent-order query response into rows of the form's order grid and
' product detail, and keeps the form's date fields in step with the chosen API account.
' pri_read_momo_超商 checks TBB009L for orders already imported, adds one header row per new order
' number to dtO, and passes each record's product line to mydt2_momo_API. Order, row and success
' counters are form fields that persist across calls. The date and account handlers fill Day1 and
' Day2, either from a date picker or from settings saved under the selected account.
Imports MomoSDK
Imports MomoSDK.Models

Partial Public Class frmCustOrderInput_API_momo1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True boxed as Object once every record has been processed, or False with the error
    ''' text in referrmsg. Only records with no matching order in TBB009L are added; leOK is set to
    ''' True as soon as one is added and is otherwise left untouched.
    ''' </summary>
    Private Function pri_read_momo_超商(ByVal strmomo_統一編號 As String, ByVal strmomo_廠商編號 As String, ByVal strmomo_密碼 As String, _
                                         ByVal strmomo_momoOTP序號後_3 As String, _
                                         ByVal dt貨運方式 As DataTable, ByVal dt付款方式 As DataTable, _
                                         ByVal str轉入格式名稱 As String, ByVal str轉入判斷符號 As String, _
                                         ByVal momoOrder_廠商 As MomoSDK.Models.Order.UnsendCompanyQuery.Response, _
                                         ByRef leOK As Boolean, ByRef referrmsg As String) As Object


        Dim dt1 As New DataTable
        Dim dt貨運 As New DataTable
        Dim strSql As String
        Dim strMsg As String = ""
        Dim strMsg1 As String = ""
        ' ch1 makes the TBA142 update below run at most once per call, on the first record,
        ' whatever that record's import status.
        Dim ch1 As Boolean = False

        referrmsg = ""
        Try


            Dim momoOrderData_廠商 As MomoSDK.Models.Order.UnsendCompanyQuery.Response.Data = New MomoSDK.Models.Order.UnsendCompanyQuery.Response.Data
            ' The loop counts dataList but reads decryptedDataList at the same index, so both
            ' lists must have the same length.
            For j As Integer = 0 To momoOrder_廠商.dataList.Count - 1

                momoOrderData_廠商 = momoOrder_廠商.decryptedDataList(j)

                Dim strmomo_訂單號碼 As String = momoOrderData_廠商.completeOrderNo
                TL2.Text = fw(String.Format("讀取【{0}】資料中，請稍後‧‧", strSelectWH)) & " momo單號:" & strmomo_訂單號碼 & "讀取中." & (j + 1).ToString & "/" & momoOrder_廠商.dataList.Count
                ' DoEvents repaints the progress label during a long loop, but it also lets other
                ' form events run between records.
                Application.DoEvents()

                Dim ch2 As Boolean = False
                ' An order counts as already imported when TBB009L holds a row whose C89 equals
                ' the momo order number and whose C86 matches either momoshop or momoshop_API.
                strSql = " select A01,C89 from TBB009L where C89 in(" & SqlInsert(strmomo_訂單號碼, False) & ")"
                strSql = strSql & Ft_Like("And(", "C86", "momoshop")
                strSql = strSql & Ft_Like("or", "C86", "momoshop_API") & ") "
                dt1.Clear()
                dt1.Reset()
                dt1 = AdoConn1.GetDataTable(AdoConn1, strSql, strMsg1)
                ' Err.Raise sends any query error to the Catch block, which returns False with
                ' this message.
                If strMsg1.Trim <> "" Then
                    Err.Description = strMsg1
                    Err.Raise(1)
                End If

                If dt1.Rows.Count <= 0 Then
                    ch2 = True
                Else
                    ch2 = False
                End If
                dt1.Clear()

                If ch1 = False Then
                    ' Sets C06 to 'Y' in the TBA142 row for momoshop_API and this tax ID; the
                    ' C06<>'Y' condition makes a repeat run change nothing.
                    strSql = " update TBA142 set C06='Y' "
                    strSql = strSql & String.Format(" where A01={0}", SqlInsert("momoshop_API", False))
                    strSql = strSql & String.Format(" and A02={0}", SqlInsert(strmomo_統一編號, False))
                    strSql = strSql & " and C06<>'Y'"
                    AdoConn1.objCmd.CommandText = strSql
                    AdoConn1.objCmd.ExecuteNonQuery()
                    ch1 = True
                End If

                If ch2 Then
                    dtO.DefaultView.RowFilter = "編號='" & strmomo_訂單號碼 & "'"
                    ' One order can arrive as several records, one per product. The header row is
                    ' created only for the first record of each order number, while the product
                    ' block further down runs for every record.
                    If dtO.DefaultView.Count = 0 Then
                        Dim cls1 As New ClassOrder

                        cls1.str預計出貨日 = momoOrderData_廠商.delyHopeDate

                        cls1.str打單人員 = ComboEmp.SelectedValue & ""

                        cls1.str來源訂單編號 = momoOrderData_廠商.completeOrderNo
                        cls1.str平台單號 = momoOrderData_廠商.completeOrderNo
                        cls1.str訂單日期 = momoOrderData_廠商.lastPricDate
                        '20120829
                        cls1.str訂單時間 = "18:00"
                        cls1.str來源付款方式 = ""
                        cls1.str來源付款方式已關聯 = ""
                        cls1.str來源貨運方式 = ""
                        cls1.str來源貨運方式已關聯 = ""
                        cls1.str顧客備註1 = momoOrderData_廠商.msg
                        cls1.strEZ物流商編號 = ""
                        cls1.strEZ物流方式編號 = ""
                        cls1.strEZ物流名稱 = momoOrderData_廠商.delyGbStr
                        cls1.strEZ顧客付款方式編號 = ""
                        cls1.strEZ顧客付款方式名稱 = ""
                        cls1.str買家帳號 = ""
                        cls1.str訂購人 = momoOrderData_廠商.custName
                        cls1.str訂購手機號碼 = ""
                        cls1.str訂購電話號碼 = ""

                        cls1.str收件人 = momoOrderData_廠商.receiver
                        cls1.str收件人手機號碼 = momoOrderData_廠商.receiverMobile
                        cls1.str收件人電話 = momoOrderData_廠商.receiverTel
                        cls1.str收件人郵遞區號 = momoOrderData_廠商.postNo
                        cls1.str顧客備註1 = momoOrderData_廠商.msg
                        Dim str物流備註 As String = ""
                        Dim str物流備註1 As String = ""

                        cls1.str收件人地址 = momoOrderData_廠商.receiverAddr
                        cls1.str貨運單號 = momoOrderData_廠商.slipNo

                        cls1.dec折扣 = 0
                        cls1.dec運費 = 0

                        Dim strIns1 As String = ""
                        Dim strIns2 As String = ""

                        ' With format name "MO" and order "123", strIns2 is "MO123" plus two
                        ' spaces and strIns1 is " MO123  "; each is cut to length before Trim
                        ' removes the padding.
                        strIns2 = str轉入格式名稱 & strmomo_訂單號碼.Trim & Space(2)

                        strIns1 = "" & Space(1) & strIns2
                        ' Marker built as "€L" & order & "€" & tax ID & "€R" & flag; str物流備註 is
                        ' empty here, so str物流備註2 holds only this marker.
                        Dim str物流備註2 As String = "€L" & strmomo_訂單號碼.Trim & "€" & strmomo_統一編號.ToString & "€R" & str轉入判斷符號
                        Dim strChar1 As String = ""
                        strChar1 = strmomo_訂單號碼
                        strChar1 = strChar1 & "€" & strmomo_統一編號.ToString
                        strChar1 = strChar1 & "€" & str物流備註1
                        strChar1 = strChar1 & "€" & 0
                        strChar1 = strChar1 & "€"
                        strChar1 = strChar1 & "€" & str轉入判斷符號
                        ' For order "A1", tax ID "T" and flag "F" this gives "A1€T€€0€€F", with an
                        ' empty field where str物流備註1 goes and another after the 0. The grid column
                        ' keeps only its first 200 characters.
                        cls1.strChackFlag = strChar1

                        cls1.str物流備註2 = Strings.Left(str物流備註, 150) & str物流備註2
                        '20150911
                        cls1.str訂單備註 = Trim(Strings.Left(strIns1, 1500))
                        cls1.str系統備註 = Trim(Strings.Left(strIns2, 200))

                        '來源貨運方式 str來源貨運方式已關聯 來源付款方式已關聯 來源付款方式

                        dt貨運方式.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & cls1.str來源貨運方式 & "'"
                        ' The lookup table is filtered on myInfileFlag and the source shipping
                        ' code and copied into a new table, and then the filter is cleared so that
                        ' other code sees every row.
                        dt貨運 = dt貨運方式.DefaultView.ToTable
                        dt貨運方式.DefaultView.RowFilter = ""

                        ' With a match, the EZ logistics fields come from the mapped row and the
                        ' link label is the first five characters of C01. With no match, "點我設定"
                        ' marks the shipping method as unmapped.
                        If dt貨運.Rows.Count > 0 Then
                            cls1.strEZ物流商編號 = dt貨運.Rows(0).Item("A01") & ""
                            cls1.strEZ物流方式編號 = dt貨運.Rows(0).Item("A02") & ""

                            cls1.strEZ物流名稱 = dt貨運.Rows(0).Item("C01M") & ":" & dt貨運.Rows(0).Item("C01")
                            cls1.str來源貨運方式已關聯 = Strings.Left(Trim(dt貨運.Rows(0).Item("C01")), 5)

                        Else
                            cls1.str來源貨運方式已關聯 = "點我設定"

                        End If
                        dt貨運.Clear()
                        ' Reset removes the columns as well, so dt貨運 can take the payment lookup
                        ' table, which has a different layout.
                        dt貨運.Reset()

                        dt付款方式.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & cls1.str來源付款方式 & "'"
                        dt貨運 = dt付款方式.DefaultView.ToTable
                        dt付款方式.DefaultView.RowFilter = ""

                        ' The payment mapping follows the same rule as shipping: the mapped code
                        ' and name on a match, or "點我設定" when there is none.
                        If dt貨運.Rows.Count > 0 Then
                            cls1.strEZ顧客付款方式編號 = dt貨運.Rows(0).Item("A01") & ""
                            cls1.strEZ顧客付款方式名稱 = dt貨運.Rows(0).Item("C01") & ""
                            cls1.str來源付款方式已關聯 = Strings.Left(Trim(dt貨運.Rows(0).Item("C01")), 5)

                        Else
                            cls1.str來源付款方式已關聯 = "點我設定"
                        End If

                        dt貨運.Clear()
                        dt貨運.Reset()
                        ' Called before the row is filled, so the grid gets whatever phone values
                        ' this call leaves in cls1.
                        pub_API_處理手機or電話(cls1)


                        Dim dr1 As DataRow = dtO.NewRow
                        dr1.Item("顧客付款總額") = 0
                        dr1.Item("訂單單號") = cls1.str來源訂單編號
                        dr1.Item("DL") = "V"
                        dr1.Item("編號") = cls1.str來源訂單編號
                        dr1.Item("明細") = ""
                        dr1.Item("訂購日期") = cls1.str訂單日期
                        dr1.Item("訂購人") = cls1.str訂購人

                        dr1.Item("訂購人行動電話") = cls1.str訂購手機號碼
                        dr1.Item("訂購人電話") = cls1.str訂購電話號碼
                        dr1.Item("收件人") = cls1.str收件人
                        dr1.Item("收件人行動電話") = cls1.str收件人手機號碼
                        dr1.Item("收件人電話") = cls1.str收件人電話
                        dr1.Item("郵遞區號") = cls1.str收件人郵遞區號
                        dr1.Item("收件地址") = cls1.str收件人地址
                        dr1.Item("服務員") = cls1.str打單人員
                        dr1.Item("訂金") = 0
                        dr1.Item("運費") = cls1.dec運費
                        dr1.Item("折扣") = cls1.dec折扣
                        '20150911
                        dr1.Item("訂單備註") = fun_FlagNewline_APIUp(cls1.str訂單備註, 1)
                        dr1.Item("系統備註") = cls1.str系統備註

                        dr1.Item("來源付款方式") = cls1.str來源付款方式
                        dr1.Item("來源付款方式已關聯") = cls1.str來源付款方式已關聯
                        dr1.Item("來源貨運方式") = cls1.str來源貨運方式
                        dr1.Item("來源貨運方式已關聯") = cls1.str來源貨運方式已關聯
                        dr1.Item("物流商") = cls1.strEZ物流商編號
                        dr1.Item("物流方式") = cls1.strEZ物流方式編號
                        dr1.Item("物流名稱") = cls1.strEZ物流名稱
                        dr1.Item("貨運單號") = cls1.str貨運單號
                        dr1.Item("顧客付款方式") = cls1.strEZ顧客付款方式編號
                        dr1.Item("顧客付款方式名稱") = cls1.strEZ顧客付款方式名稱
                        dr1.Item("統一編號") = ""
                        dr1.Item("發票抬頭") = ""
                        dr1.Item("收件人EMail") = ""
                        dr1.Item("預計出貨日") = ""

                        dr1.Item("txtPS") = cls1.str顧客備註1
                        dr1.Item("txtPS1") = cls1.str顧客備註2
                        dr1.Item("物流備註1") = cls1.str物流備註1

                        dr1.Item("物流備註2") = cls1.str物流備註2
                        dr1.Item("ChackFlag") = Strings.Left(cls1.strChackFlag, 200)
                        dr1.Item("平台單號") = cls1.str平台單號
                        ' Joins date and time with a space, for example "<date> 18:00".
                        dr1.Item("日期時間") = cls1.str訂單日期 & " " & cls1.str訂單時間
                        dr1.Item("時間") = cls1.str訂單時間


                        dr1.Item("平台顧客帳號") = cls1.str買家帳號

                        dr1.Item("可能重複說明") = ""
                        ' Each ticked checkbox runs one duplicate check on the platform order
                        ' number. An unticked check leaves its column empty, so it adds nothing to
                        ' the summary below.
                        If CheckBox1.Checked Then

                            Call frmGet_doubleTBB009L_訂單S(dr1.Item("平台單號") & "", strMsg)
                            dr1.Item("可能重複訂單說明") = strMsg
                        Else
                            dr1.Item("可能重複訂單說明") = ""

                        End If
                        If CheckBox3.Checked Then

                            Call frmGet_doubleTBB009L_銷售S(dr1.Item("平台單號") & "", strMsg)
                            dr1.Item("可能重複銷售單說明") = strMsg
                        Else

                            dr1.Item("可能重複銷售單說明") = ""
                        End If

                        If CheckBox2.Checked Then
                            Call frmGet_doubleTBB009L_報價S(dr1.Item("平台單號") & "", strMsg)
                            dr1.Item("可能重複報價單說明") = strMsg
                        Else
                            dr1.Item("可能重複報價單說明") = ""
                        End If

                        ' The summary joins one phrase per non-empty check, in the order orders,
                        ' sales, quotations; for example "可能(訂單)重複.可能(報價單)重複." when two checks
                        ' report a match.
                        If Trim(dr1.Item("可能重複訂單說明")) <> "" Or Trim(dr1.Item("可能重複銷售單說明")) <> "" Or Trim(dr1.Item("可能重複報價單說明")) <> "" Then

                            If Trim(dr1.Item("可能重複訂單說明")) <> "" Then

                                dr1.Item("可能重複說明") = dr1.Item("可能重複說明") & "可能(訂單)重複."
                            End If

                            If Trim(dr1.Item("可能重複銷售單說明")) <> "" Then

                                dr1.Item("可能重複說明") = dr1.Item("可能重複說明") & "可能(銷售單)重複."
                            End If

                            If Trim(dr1.Item("可能重複報價單說明")) <> "" Then
                                dr1.Item("可能重複說明") = dr1.Item("可能重複說明") & "可能(報價單)重複."
                            End If

                        Else

                            dr1.Item("可能重複說明") = ""

                        End If

                        ' 行數 takes the counter's current value, and the counter goes up only after
                        ' this record's product row is added.
                        dr1.Item("行數") = intRowY
                        dtO.Rows.Add(dr1)

                    End If

                    '商品
                    mydtmomo商品.Clear()
                    Dim dr4 As DataRow
                    ' mydtmomo商品 is cleared first, so it holds only this record's single product
                    ' line when it is passed on.
                    dr4 = mydtmomo商品.NewRow

                    dr4.Item("商品原廠編號") = momoOrderData_廠商.entpGoodsNo
                    dr4.Item("商品編號") = momoOrderData_廠商.goodsCode
                    dr4.Item("商品名稱") = momoOrderData_廠商.goodsName
                    dr4.Item("單品編號") = momoOrderData_廠商.goodsDtCode
                    dr4.Item("單品詳細") = momoOrderData_廠商.goodsDtInfo
                    ' syslast is used as the quantity and salePrice as the unit price of this
                    ' line.
                    dr4.Item("數量") = momoOrderData_廠商.syslast
                    dr4.Item("售價") = momoOrderData_廠商.salePrice


                    mydtmomo商品.Rows.Add(dr4)
                    '顯現明細內容
                    Call mydt2_momo_API(strmomo_訂單號碼, mydtmomo商品, strmomo_統一編號)

                    ' These run for every newly imported record, including extra product lines of
                    ' an order whose header row already exists, so intRight and intRowY count
                    ' records, not orders.
                    leOK = True
                    intRight += 1
                    intRowY += 1

                    Call showmsg1(1)
                    END1 = True


                End If


            Next


            ' Reached only when no exception occurred; this returns a Boolean through an Object
            ' return type.
            Return True

        Catch ex As Exception
            ' Inside a VB Catch block, Err reflects the caught exception, so this carries either
            ' the message raised above or the runtime error's message.
            referrmsg = Err.Description
            Return False
        End Try



    End Function
    Private Sub Day1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Day1.DoubleClick
        ' A read-only date box ignores the double-click.
        If Day1.ReadOnly = True Then

        Else
            Day1.Text = ShowHelp.SelectDate(Day1.Text, "", False, False, False)

            ' Choosing a start date also sets the end date, giving a one-day range that Day2 can
            ' widen afterwards.
            Day2.Text = Day1.Text

        End If
    End Sub
    Private Sub Day2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Day2.DoubleClick
        If Day2.ReadOnly = True Then

        Else
            ' The end date is picked on its own, with no check against Day1.
            Day2.Text = ShowHelp.SelectDate(Day2.Text, "", False, False, False)


        End If
    End Sub


    '20130121 加入顯示設定時間
    Private Sub ComboAPID_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles ComboAPID.SelectionChangeCommitted

        Try

            ' ComboAPIDWHID is matched to ComboAPID by index, so both lists must list the accounts
            ' in the same order.
            ComboAPIDWHID.SelectedIndex = ComboAPID.SelectedIndex
            '20130107 加入倉庫顯示
            If Trim(ComboAPIDWHID.SelectedValue) <> "" Then

                ' The warehouse selection changes only when the account has a non-blank warehouse.
                ComboC63.SelectedValue = ComboAPIDWHID.SelectedValue
            End If

            If Trim(ComboAPID.SelectedValue & "") <> "" Then
                Dim strD As String = ""
                Dim Words() As String
                ' Reads the saved string for this account from the DorroVia_RpWork section, under
                ' the key frmCustOrderInput_API followed by the account value.
                ini_rw("DorroVia_RpWork", "frmCustOrderInput_API" & Trim(ComboAPID.SelectedValue & ""), strD, False)
                Words = Split(strD, "|")

                ' Only a four-part value is used, with part 0 as the start date and part 2 as the
                ' end date. For "a|b|c|d", Day1 gets "a" and Day2 gets "c". Any other shape falls
                ' back to Cdays for both.
                If Words.Length = 4 Then
                    Day1.Text = Words(0)
                    Day2.Text = Words(2)
                Else
                    Day1.Text = Cdays
                    Day2.Text = Cdays

                End If

            Else
                ' With no account selected, both dates fall back to Cdays.
                Day1.Text = Cdays
                Day2.Text = Cdays

            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
