' Imports unshipped momo orders from a decrypted UnsendCompanyQuery response into the form's order
' grid table dtO. For each record, TBB009L is checked for an existing row with the same order
' number. Records not found there get a header row built through ClassOrder, mapped to local
' shipping and payment codes and flagged for possible duplicates. Each of those records also
' passes one product line to mydt2_momo_API. TBA142 is marked once per call, and the remaining
' handlers fill the date and time range from the date pickers or from settings saved per API
' account.
Imports MLogin.TSlogic.Conn1
Imports MLogin.TSlogic
Imports MLogin.Platform.Enums
Imports MomoSDK
Imports MomoSDK.Models.Order.UnsendCompanyQuery
Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    '-------------
    '-------------

    Private Function pri_read_momo_超商(ByVal strmomo_統一編號 As String, ByVal strmomo_廠商編號 As String, ByVal strmomo_密碼 As String, ByVal strmomo_momoOTP序號後_3 As String, ByVal dt貨運方式 As DataTable, ByVal dt付款方式 As DataTable, ByVal str轉入格式名稱 As String, ByVal str轉入判斷符號 As String, ByVal momoOrder_廠商 As Models.Order.UnsendCompanyQuery.Response, ByRef leOK As Boolean, ByRef referrmsg As String) As Object
        ' Returns True when every record is processed, or False on the first error, with the
        ' message in referrmsg; leOK is only ever set to True here, so it keeps the caller's value
        ' when no new order is imported.
        Dim intNewlineFlag As Integer
        Dim mydt1 As New DataTable
        Dim dt付款方式關聯 As New DataTable
        Dim stra8 As String = ""
        Dim mymiaoshu As String = ""
        Dim myerrmsg As String = ""
        Dim flagVirtual As Boolean = False

        ' Cleared first so the caller sees an empty message on success.
        referrmsg = ""
        '------------
        Try
            Dim momoOrder_訂單 As New Models.Order.UnsendCompanyQuery.Response.Data
            ' The count comes from dataList but each item is read from decryptedDataList at the
            ' same index, so both lists must be equally long; with 3 entries ii runs 0 to 2.
            For ii As Integer = 0 To momoOrder_廠商.dataList.Count - 1
                momoOrder_訂單 = momoOrder_廠商.decryptedDataList.Item(ii)
                Dim momo_單號 As String = momoOrder_訂單.completeOrderNo
                ' Shows progress such as "3/10" for ii = 2 of 10 records; DoEvents lets the label
                ' repaint while the loop holds the UI thread.
                TL2.Text = Fun_frmAuto.fw(String.Format("讀取【{0}】資料中，請稍後‧‧", strSelectWH)) & " momo單號:" & momo_單號 & "讀取中." & (ii + 1).ToString & "/" & momoOrder_廠商.dataList.Count
                System.Windows.Forms.Application.DoEvents()

                Dim isNewOrder As Boolean = False
                ' Matches C89 against the order number AND (C86 like momoshop OR like
                ' momoshop_API); the "And(" and the closing ") " passed around the two Ft_Like
                ' calls supply that grouping.
                stra8 = String.Format(" select A01,C89 from TBB009L where C89 in({0})", SqlInsert(momo_單號, False))
                stra8 = stra8 & Ft_Like("And(", "C86", "momoshop")
                stra8 = stra8 & Ft_Like("or", "C86", "momoshop_API") & ") "
                mydt1.Clear()
                mydt1.Reset()

                mydt1 = AdoConn1.GetDataTable(AdoConn1, stra8, myerrmsg)
                ' A query error is turned into a raised VB error so the Catch below copies its
                ' text into referrmsg.
                If myerrmsg.Trim() <> "" Then
                    Err.Description = myerrmsg
                    Err.Raise(1)
                End If
                ' Any matching row means the order already exists, and the whole record, product
                ' line included, is skipped.
                If mydt1.Rows.Count <= 0 Then
                    isNewOrder = True
                Else
                    isNewOrder = False
                End If
                mydt1.Clear()

                ' Runs once per call, on the first record, whether or not that record is new; with
                ' an empty list TBA142 is not touched.
                If flagVirtual = False Then
                    stra8 = " update TBA142 set C06='Y' "
                    stra8 = stra8 & String.Format(" where A01={0}", SqlInsert("momoshop_API", False))
                    stra8 = stra8 & String.Format(" and A02={0}", SqlInsert(strmomo_統一編號, False))
                    stra8 = stra8 & " and C06<>'Y'"
                    AdoConn1.objCmd.CommandText = stra8
                    AdoConn1.objCmd.ExecuteNonQuery()
                    flagVirtual = True
                End If


                ' Two records of one order (two products) share a number: the first adds the
                ' header to dtO, the second finds it through the filter and only adds its product
                ' line below.
                If isNewOrder = True Then
                    dtO.DefaultView.RowFilter = "編號='" & momo_單號 & "'"
                    If dtO.DefaultView.Count = 0 Then
                        Dim myC As New ClassOrder
                        myC.str預計出貨日 = momoOrder_訂單.delyHopeDate
                        myC.str打單人員 = ComboEmp.SelectedValue & ""
                        myC.str來源訂單編號 = momoOrder_訂單.completeOrderNo
                        myC.str平台單號 = momoOrder_訂單.completeOrderNo
                        myC.str訂單日期 = momoOrder_訂單.lastPricDate
                        ' The order time is fixed, so 日期時間 becomes the order date followed by "
                        ' 18:00".
                        myC.str訂單時間 = "18:00"
                        ' Source payment and shipping stay blank, so the lookups below only match
                        ' mapping rows whose KA02 is empty.
                        myC.str來源付款方式 = ""
                        myC.str來源付款方式已關聯 = ""
                        myC.str來源貨運方式 = ""
                        myC.str來源貨運方式已關聯 = ""
                        myC.str顧客備註1 = momoOrder_訂單.msg

                        myC.strEZ物流商編號 = ""
                        myC.strEZ物流方式編號 = ""
                        myC.strEZ物流名稱 = momoOrder_訂單.delyGbStr
                        myC.strEZ顧客付款方式編號 = ""
                        myC.strEZ顧客付款方式名稱 = ""


                        myC.str買家帳號 = ""
                        myC.str訂購人 = momoOrder_訂單.custName
                        myC.str訂購手機號碼 = ""
                        myC.str訂購電話號碼 = ""
                        myC.str收件人 = momoOrder_訂單.receiver
                        myC.str收件人手機號碼 = momoOrder_訂單.receiverMobile
                        myC.str收件人電話 = momoOrder_訂單.receiverTel
                        myC.str收件人郵遞區號 = momoOrder_訂單.postNo
                        myC.str顧客備註1 = momoOrder_訂單.msg

                        Dim my物流備註1 As String = ""
                        Dim my物流備註2 As String = ""
                        myC.str收件人地址 = momoOrder_訂單.receiverAddr
                        myC.str貨運單號 = momoOrder_訂單.slipNo

                        myC.dec折扣 = 0
                        myC.dec運費 = 0
                        Dim my訂單備註 As String = ""
                        Dim my系統備註 As String = ""

                        ' With format name F and order 123 this gives "F123" plus two spaces; the
                        ' order note is the same text after one leading space.
                        my系統備註 = str轉入格式名稱 & momo_單號.Trim & Space(2)
                        my訂單備註 = "" & Space(1) & my系統備註

                        ' 0280324超過200個字.會出錯...
                        Dim myfindS1 As String = "€L" & momo_單號.Trim() & "€" & strmomo_統一編號.ToString() & "€R" & str轉入判斷符號

                        Dim mypChackFlag As String = ""
                        ' Six fields joined by five "€": order number, tax ID, empty logistics
                        ' note 1, "0", an empty field and the import symbol; the row keeps at most
                        ' 200 characters of it.
                        mypChackFlag = momo_單號
                        mypChackFlag = mypChackFlag & "€" & strmomo_統一編號.ToString
                        mypChackFlag = mypChackFlag & "€" & my物流備註1
                        mypChackFlag = mypChackFlag & "€" & "0"
                        mypChackFlag = mypChackFlag & "€"
                        mypChackFlag = mypChackFlag & "€" & str轉入判斷符號

                        myC.strChackFlag = mypChackFlag
                        myC.str物流備註2 = Microsoft.VisualBasic.Left(my物流備註2, 150) & myfindS1
                        ' Length caps of 1500 and 200 characters are applied before trimming.
                        myC.str訂單備註 = Trim(Microsoft.VisualBasic.Left(my訂單備註, 1500))
                        myC.str系統備註 = Trim(Microsoft.VisualBasic.Left(my系統備註, 200))

                        ' ToTable copies the matching rows, and the filter is then cleared so
                        ' dt貨運方式 is not left filtered for later callers; dt付款方式關聯 is reused here
                        ' to hold shipping matches.
                        dt貨運方式.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & myC.str來源貨運方式 & "'"
                        dt付款方式關聯 = dt貨運方式.DefaultView.ToTable()
                        dt貨運方式.DefaultView.RowFilter = ""
                        ' The first match gives the carrier and method codes and a name shaped
                        ' "C01M:C01"; without a match the linked column shows the "點我設定" prompt
                        ' instead.
                        If dt付款方式關聯.Rows.Count > 0 Then
                            myC.strEZ物流商編號 = dt付款方式關聯.Rows(0).Item("A01") & ""
                            myC.strEZ物流方式編號 = dt付款方式關聯.Rows(0).Item("A02") & ""
                            myC.strEZ物流名稱 = dt付款方式關聯.Rows(0).Item("C01M") & ":" & dt付款方式關聯.Rows(0).Item("C01")
                            myC.str來源貨運方式已關聯 = Microsoft.VisualBasic.Left(Trim(dt付款方式關聯.Rows(0).Item("C01")), 5)
                        Else
                            myC.str來源貨運方式已關聯 = "點我設定"
                        End If
                        dt付款方式關聯.Clear()
                        dt付款方式關聯.Reset()

                        ' Same lookup-and-reset pattern against the payment table, again taking
                        ' only the first matching row.
                        dt付款方式.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & myC.str來源付款方式 & "'"
                        dt付款方式關聯 = dt付款方式.DefaultView.ToTable()
                        dt付款方式.DefaultView.RowFilter = ""
                        If dt付款方式關聯.Rows.Count > 0 Then
                            myC.strEZ顧客付款方式編號 = dt付款方式關聯.Rows(0).Item("A01") & ""
                            myC.strEZ顧客付款方式名稱 = dt付款方式關聯.Rows(0).Item("C01") & ""
                            myC.str來源付款方式已關聯 = Microsoft.VisualBasic.Left(Trim(dt付款方式關聯.Rows(0).Item("C01")), 5)
                        Else
                            myC.str來源付款方式已關聯 = "點我設定"
                        End If
                        dt付款方式關聯.Clear()
                        dt付款方式關聯.Reset()

                        ' Called before the row is built, so any change it makes to myC's phone
                        ' fields is what reaches the grid.
                        pub_API_處理手機or電話(myC)

                        Dim newRowO As DataRow = dtO.NewRow
                        newRowO.Item("顧客付款總額") = 0
                        newRowO.Item("訂單單號") = myC.str來源訂單編號
                        newRowO.Item("DL") = "V" '狀態
                        newRowO.Item("編號") = myC.str來源訂單編號
                        newRowO.Item("明細") = ""

                        newRowO.Item("訂購日期") = myC.str訂單日期
                        newRowO.Item("訂購人") = myC.str訂購人
                        newRowO.Item("訂購人行動電話") = myC.str訂購手機號碼
                        newRowO.Item("訂購人電話") = myC.str訂購電話號碼

                        newRowO.Item("收件人") = myC.str收件人
                        newRowO.Item("收件人行動電話") = myC.str收件人手機號碼
                        newRowO.Item("收件人電話") = myC.str收件人電話
                        newRowO.Item("郵遞區號") = myC.str收件人郵遞區號
                        newRowO.Item("收件地址") = myC.str收件人地址
                        newRowO.Item("服務員") = myC.str打單人員

                        newRowO.Item("訂金") = 0
                        newRowO.Item("運費") = myC.dec運費
                        newRowO.Item("折扣") = myC.dec折扣
                        ' intNewlineFlag is never assigned in this method, so its default 0 is
                        ' passed.
                        newRowO.Item("訂單備註") = fun_FlagNewline_APIUp(myC.str訂單備註, intNewlineFlag)

                        newRowO.Item("系統備註") = myC.str系統備註

                        newRowO.Item("來源付款方式") = myC.str來源付款方式
                        newRowO.Item("來源付款方式已關聯") = myC.str來源付款方式已關聯
                        newRowO.Item("來源貨運方式") = myC.str來源貨運方式
                        newRowO.Item("來源貨運方式已關聯") = myC.str來源貨運方式已關聯

                        newRowO.Item("物流商") = myC.strEZ物流商編號
                        newRowO.Item("物流方式") = myC.strEZ物流方式編號
                        newRowO.Item("物流名稱") = myC.strEZ物流名稱

                        newRowO.Item("貨運單號") = myC.str貨運單號

                        newRowO.Item("顧客付款方式") = myC.strEZ顧客付款方式編號
                        newRowO.Item("顧客付款方式名稱") = myC.strEZ顧客付款方式名稱

                        newRowO.Item("統一編號") = ""
                        newRowO.Item("發票抬頭") = ""

                        newRowO.Item("收件人EMail") = ""

                        ' Left empty in the row even though myC.str預計出貨日 holds delyHopeDate.
                        newRowO.Item("預計出貨日") = ""
                        newRowO.Item("txtPS") = myC.str顧客備註1
                        newRowO.Item("txtPS1") = myC.str顧客備註2
                        newRowO.Item("物流備註1") = myC.str物流備註1
                        newRowO.Item("物流備註2") = myC.str物流備註2
                        newRowO.Item("ChackFlag") = Microsoft.VisualBasic.Left(myC.strChackFlag, 200)

                        newRowO.Item("平台單號") = myC.str平台單號
                        newRowO.Item("日期時間") = myC.str訂單日期 & " " & myC.str訂單時間
                        newRowO.Item("時間") = myC.str訂單時間
                        newRowO.Item("平台顧客帳號") = myC.str買家帳號

                        newRowO.Item("可能重複說明") = ""

                        '----------------20130107-----------------------
                        If CheckBox1.Checked = True Then
                            Call frmGet_doubleTBB009L_訂單S(newRowO.Item("平台單號") & "", mymiaoshu)
                            newRowO.Item("可能重複訂單說明") = mymiaoshu
                        Else
                            newRowO.Item("可能重複訂單說明") = ""
                        End If

                        If CheckBox3.Checked = True Then
                            Call frmGet_doubleTBB009L_銷售S(newRowO.Item("平台單號") & "", mymiaoshu)
                            newRowO.Item("可能重複銷售單說明") = mymiaoshu
                        Else
                            newRowO.Item("可能重複銷售單說明") = ""
                        End If

                        If CheckBox2.Checked = True Then
                            Call frmGet_doubleTBB009L_報價S(newRowO.Item("平台單號") & "", mymiaoshu)
                            newRowO.Item("可能重複報價單說明") = mymiaoshu
                        Else
                            newRowO.Item("可能重複報價單說明") = ""
                        End If

                        ' The summary joins one phrase per non-empty result, e.g. order and quote
                        ' matches give "可能(訂單)重複.可能(報價單)重複.".
                        If Trim(newRowO.Item("可能重複訂單說明")) <> "" Or Trim(newRowO.Item("可能重複銷售單說明")) <> "" Or Trim(newRowO.Item("可能重複報價單說明")) <> "" Then
                            If Trim(newRowO.Item("可能重複訂單說明")) <> "" Then
                                newRowO.Item("可能重複說明") = newRowO.Item("可能重複說明") & "可能(訂單)重複."
                            End If
                            If Trim(newRowO.Item("可能重複銷售單說明")) <> "" Then
                                newRowO.Item("可能重複說明") = newRowO.Item("可能重複說明") & "可能(銷售單)重複."
                            End If
                            If Trim(newRowO.Item("可能重複報價單說明")) <> "" Then
                                newRowO.Item("可能重複說明") = newRowO.Item("可能重複說明") & "可能(報價單)重複."
                            End If
                        Else
                            newRowO.Item("可能重複說明") = ""
                        End If

                        ' intRowY is advanced for every new record, including those whose header
                        ' already existed, so it counts imported product lines.
                        newRowO.Item("行數") = intRowY
                        dtO.Rows.Add(newRowO)
                    End If

                    ' Cleared so each mydt2_momo_API call receives exactly this record's single
                    ' product line, with quantity from syslast and price from salePrice.
                    mydtmomo商品.Clear()
                    Dim newRow1 As DataRow = mydtmomo商品.NewRow

                    newRow1.Item("商品原廠編號") = momoOrder_訂單.entpGoodsNo
                    newRow1.Item("商品編號") = momoOrder_訂單.goodsCode
                    newRow1.Item("商品名稱") = momoOrder_訂單.goodsName
                    newRow1.Item("單品編號") = momoOrder_訂單.goodsDtCode
                    newRow1.Item("單品詳細") = momoOrder_訂單.goodsDtInfo

                    newRow1.Item("數量") = momoOrder_訂單.syslast
                    newRow1.Item("售價") = momoOrder_訂單.salePrice
                    mydtmomo商品.Rows.Add(newRow1)

                    Call mydt2_momo_API(momo_單號, mydtmomo商品, strmomo_統一編號)
                    ' These updates run for each new record, once its product line is handed to
                    ' mydt2_momo_API.
                    leOK = True
                    intRight += 1
                    intRowY += 1

                    showmsg1(1)
                    END1 = True
                End If
            Next

        Catch ex As Exception
            ' For query errors this is the text raised above; for other exceptions it is whatever
            ' the VB Err object holds. The Boolean result is returned through the Object return
            ' type.
            referrmsg = Err.Description
            pri_read_momo_超商 = False
            Exit Function
        End Try
        pri_read_momo_超商 = True
    End Function
    Private Sub Day1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day1.Click
        ' A read-only box ignores clicks; choosing the start date also copies it into Day2, so the
        ' range starts as a single day.
        If Day1.ReadOnly = True Then Return
        Me.Day1.Text = ShowHelp.SelectDate(Me.Day1.Text, "", False, False, False) '選擇日期
        Me.Day2.Text = Me.Day1.Text
    End Sub
    Private Sub Day2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day2.Click
        If Day2.ReadOnly = True Then Return
        ' Only the end date changes, so a range ending before Day1 is not prevented here.
        Me.Day2.Text = ShowHelp.SelectDate(Me.Day2.Text, "", False, False, False) '選擇日期
    End Sub
    Private Sub ComboAPID_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboAPID.SelectionChangeCommitted
        Try
            ' The warehouse combo is kept in step by index, so both combos must list the accounts
            ' in the same order; a blank warehouse leaves ComboC63 unchanged.
            ComboAPIDWHID.SelectedIndex = ComboAPID.SelectedIndex
            If Trim(ComboAPIDWHID.SelectedValue) <> "" Then
                ComboC63.SelectedValue = ComboAPIDWHID.SelectedValue
            End If

            If Trim(ComboAPID.SelectedValue & "") <> "" Then
                Dim myinitxt1 As String = ""
                ' The key is "frmCustOrderInput_API" followed by the account value, and the saved
                ' text is expected back in myinitxt1.
                Call ini_rw("EZTooL_RpWork", "frmCustOrderInput_API" & Trim(ComboAPID.SelectedValue & ""), myinitxt1, False)
                Dim mytxtCopy9() As String = Split(myinitxt1, "|")
                ' Only the exact form "day1|time1|day2|time2" is restored; any other part count,
                ' or a blank account, falls back to Cdays with 00:00 to 23:59.
                If mytxtCopy9.Length = 4 Then
                    Me.Day1.Text = mytxtCopy9(0)
                    Me.MaskedTextBox1.Text = mytxtCopy9(1)
                    Me.Day2.Text = mytxtCopy9(2)
                    Me.MaskedTextBox2.Text = mytxtCopy9(3)

                Else
                    Day1.Text = Cdays
                    Day2.Text = Cdays
                    Me.MaskedTextBox1.Text = "00:00"
                    Me.MaskedTextBox2.Text = "23:59"

                End If
            Else
                Day1.Text = Cdays
                Day2.Text = Cdays
                Me.MaskedTextBox1.Text = "00:00"
                Me.MaskedTextBox2.Text = "23:59"
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
