' Writes one order header row into table TBB009L from whichever order-entry form is passed in,
' either inserting a new numbered row or updating an existing one. QuotationIn first finds the
' form type by a case-insensitive comparison of the form's name and copies that form's controls
' into local strings. It then normalises the numeric strings with ToSqlNumber. It can replace the
' C24 value through a lookup in TBA037. Finally it builds one SQL statement and runs it on the
' command object of the ClassDB passed in. Results go back through the ByRef parameters: cNo,
' ref訂單單號, add1 and, on failure, cMsg.
Partial Module Fun_App2
    ''' <summary>
    ''' myDataFlag selects the action: 1 inserts and 2 updates, and any other value writes nothing
    ''' but still returns True. Because the parameters are ByRef, the caller's variables change.
    ''' After an insert, cNo and ref訂單單號 hold the new number. After an update, ref訂單單號 holds the
    ''' form's order number and add1 becomes "E". The function returns False only for exceptions
    ''' raised inside the Try block, and cMsg then holds the error text.
    ''' </summary>
    Function QuotationIn(ByRef formx As Form, ByRef cMsg As String, ByRef AdoConn1 As ClassDB, ByRef myDataFlag As Int16, _
                          ByRef cNo As String, ByRef add1 As String, ByRef ref訂單單號 As String) As Boolean

        '----參數說明---
        '----add1-----
        ' 修改時 add1="E"
        '---resault----
        '參考: cNo         即是新增後的編號
        'false=失敗,true=成功
        '-------------
        Dim sqlstr As String = ""
        '客戶訂單資料
        Dim temp_frm As frmCustOrderInput = Nothing
        ' At most one of these typed references is set, by the branch whose name test matches. The
        ' others stay Nothing and are not read after the branches.
        Dim temp_api_frm As frmCustOrderInput_API = Nothing
        Dim temp_api_v2_frm As frmCustOrderInput_API_V2 = Nothing
        Dim temp_api_momo_frm As frmCustOrderInput_API_momo1 = Nothing
        Dim temp_api_momo0_frm As frmCustOrderInput_API_momo = Nothing

        ' These are the defaults used when no branch fills a variable. strC64, strC65, strC66 and
        ' strC69 are never assigned in any branch, so an insert always writes them as empty
        ' strings.
        Dim strA01 As String = ""       '訂單單號
        Dim strC24 As String = ""
        Dim strC31 As String = ""       '單頭稅
        Dim strC32 As String = ""       '折扣
        Dim strC46 As String = ""
        Dim strC35 As String = ""
        Dim strC36 As String = ""
        Dim strC01 As String = ""       '客戶代號
        Dim strC03 As String = ""       '建單日期
        Dim strC05 As String = ""
        Dim strA02 As String = ""       '單號
        Dim strC52 As String = ""       '計價單位
        Dim strC37 As String = ""
        Dim strC38 As String = ""
        Dim strC39 As String = ""
        Dim strC40 As String = ""       '備註
        Dim strC41 As String = ""       '交貨地址
        Dim strC42 As String = ""
        Dim strC49 As String = ""       '收貨人
        Dim strC50 As String = ""       '收貨人-電話
        Dim strC51 As String = ""       '付款日期
        Dim strC04 As String = ""       '聯絡人
        Dim strC59 As String = ""       '發票抬頭
        Dim strC60 As String = ""       '統一編號
        Dim strC72 As String = ""       '統一編號 (國外統一編號)
        Dim strC73 As String = ""       '居留證號
        Dim strC62 As String = ""       '出貨地址
        Dim strC63 As String = ""       '送貨方式
        Dim strC64 As String = ""
        Dim strC65 As String = ""
        Dim strC66 As String = ""
        Dim strC67 As String = ""
        Dim strC68 As String = ""       '出貨日期
        Dim strC69 As String = ""
        Dim strC70 As String = ""       '發票號碼
        ' strC71 is never reassigned, so every insert writes "0" to C71. strC77 starts at "0" but
        ' is overwritten by each of the five form branches.
        Dim strC71 As String = "0"
        Dim strC77 As String = "0"      '客戶備註
        Dim strC47 As String = ""       '出貨單號
        Dim strC86 As String = ""       '取貨代碼
        Dim strC87 As String = ""       '取貨地址
        Dim strC89 As String = ""       '退貨單號
        '----------------------------------

        If formx.Name.ToLower = "frmCustOrder".ToLower Then

        ElseIf formx.Name.ToLower = "frmCustOrderInput".ToLower Then '----5.1 正常排程
            ' This is an implicit narrowing conversion from Form. It runs outside the Try block,
            ' so a cast failure here reaches the caller instead of being returned through cMsg.
            temp_frm = formx
            strA01 = temp_frm.TxtA01.Text   '訂單單號
            ' CType turns a Nothing SelectedValue into Nothing, not into an empty string. strC05
            ' and strC52 are assigned without any conversion step.
            strA02 = CType(temp_frm.ComboA02.SelectedValue, String)   '單號
            strC01 = temp_frm.TxtC01.Text  '客戶代號
            strC03 = temp_frm.TxtC03.Text   '建單日期
            strC04 = temp_frm.TxtC04.Text   '聯絡人
            strC05 = temp_frm.ComboC05.SelectedValue

            Dim strC13 As String = IIf(temp_frm.TxtC13.Text = "", "0", temp_frm.TxtC13.Text)
            Dim strC15 As String = IIf(temp_frm.TxtC15.Text = "", "0", temp_frm.TxtC15.Text)

            strC24 = temp_frm.TxtC24.Text
            ' An empty box becomes "0", so the later ToSqlNumber call receives a number instead of
            ' an empty string. The same rule applies to strC36, strC31 and strC32.
            strC35 = IIf(temp_frm.TxtC35.Text = "", "0", temp_frm.TxtC35.Text)
            strC36 = IIf(temp_frm.TxtC36.Text = "", "0", temp_frm.TxtC36.Text)
            strC37 = temp_frm.TxtC37.Text
            strC38 = temp_frm.TxtC38.Text
            strC39 = temp_frm.TxtC39.Text
            strC40 = temp_frm.TxtC40.Text   '備註
            strC41 = temp_frm.TxtC41.Text   '交貨地址
            strC42 = temp_frm.txtC42.Text
            ' C46 is fixed at "0" whatever the form shows. The form's LabelC46 text goes to C47
            ' instead.
            strC46 = "0"
            strC49 = temp_frm.TxtC49.Text   '收貨人
            strC50 = temp_frm.TxtC50.Text   '收貨人-電話
            strC51 = temp_frm.TxtC51.Text   '付款日期
            strC52 = temp_frm.ComboC52.SelectedValue  '計價單位

            ' Txttax1 feeds C31 and Txttax2 feeds C32. Both default to "0" when blank.
            strC31 = IIf(temp_frm.Txttax1.Text = "", "0", temp_frm.Txttax1.Text)                    '單頭稅
            strC32 = IIf(temp_frm.Txttax2.Text = "", "0", temp_frm.Txttax2.Text)                  '折扣

            strC59 = temp_frm.TxtC59.Text       '發票抬頭
            strC60 = temp_frm.TxtC60.Text       '統一編號

            strC72 = temp_frm.txtC72.Text       '統一編號 (改國外統一編號)
            strC73 = temp_frm.txtC73.Text       '居留證號

            strC62 = temp_frm.TxtC62.Text       '出貨地址
            ' Appending "" turns a Nothing SelectedValue into an empty string, so C63 is never
            ' written from Nothing.
            strC63 = temp_frm.ComboC63.SelectedValue & ""  '送貨方式
            ' The ship date does not come from the form. It is Cdays converted to a date and moved
            ' forward by PuC173 days, then formatted as year/month/day with slashes. With an
            ' offset of 3, a Cdays at a month's end rolls into the next month, as AddDays does.
            strC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")       '出貨日期
            ' The shipment number for C47 comes from the control named LabelC46, not from a text
            ' box.
            strC47 = temp_frm.LabelC46.Text     '出貨單號
            ' C67 takes PuC21 directly, so it is the same for every form type.
            strC67 = PuC21

            strC70 = temp_frm.txtC70.Text         '發票號碼
            strC77 = temp_frm.TxtC77.Text       '客戶備註
            strC86 = temp_frm.TxtC86.Text      '取貨代碼
            strC87 = temp_frm.TxtC87.Text      '取貨地址
            strC89 = temp_frm.TxtC89.Text      '退貨單號

        ElseIf formx.Name.ToLower = "frmCustOrderInput_API".ToLower Then '----5.2 api
            ' This branch copies the same controls into the same variables as the
            ' frmCustOrderInput branch. Only the form type differs, so a change to one mapping has
            ' to be made in all five branches.
            temp_api_frm = formx
            strA01 = temp_api_frm.TxtA01.Text   '訂單單號
            strA02 = CType(temp_api_frm.ComboA02.SelectedValue, String)   '單號
            strC01 = temp_api_frm.TxtC01.Text  '客戶代號
            strC03 = temp_api_frm.TxtC03.Text   '建單日期
            strC04 = temp_api_frm.TxtC04.Text   '聯絡人
            strC05 = temp_api_frm.ComboC05.SelectedValue

            Dim strC13 As String = IIf(temp_api_frm.TxtC13.Text = "", "0", temp_api_frm.TxtC13.Text)
            Dim strC15 As String = IIf(temp_api_frm.TxtC15.Text = "", "0", temp_api_frm.TxtC15.Text)

            strC24 = temp_api_frm.TxtC24.Text
            strC35 = IIf(temp_api_frm.TxtC35.Text = "", "0", temp_api_frm.TxtC35.Text)
            strC36 = IIf(temp_api_frm.TxtC36.Text = "", "0", temp_api_frm.TxtC36.Text)
            strC37 = temp_api_frm.TxtC37.Text
            strC38 = temp_api_frm.TxtC38.Text
            strC39 = temp_api_frm.TxtC39.Text
            strC40 = temp_api_frm.TxtC40.Text   '備註
            strC41 = temp_api_frm.TxtC41.Text   '交貨地址
            strC42 = temp_api_frm.txtC42.Text
            strC46 = "0"
            strC49 = temp_api_frm.TxtC49.Text   '收貨人
            strC50 = temp_api_frm.TxtC50.Text   '收貨人-電話
            strC51 = temp_api_frm.TxtC51.Text   '付款日期
            strC52 = temp_api_frm.ComboC52.SelectedValue  '計價單位

            strC31 = IIf(temp_api_frm.Txttax1.Text = "", "0", temp_api_frm.Txttax1.Text)                    '單頭稅
            strC32 = IIf(temp_api_frm.Txttax2.Text = "", "0", temp_api_frm.Txttax2.Text)                  '折扣

            strC59 = temp_api_frm.TxtC59.Text       '發票抬頭
            strC60 = temp_api_frm.TxtC60.Text       '統一編號

            strC72 = temp_api_frm.txtC72.Text       '統一編號 (改國外統一編號)
            strC73 = temp_api_frm.txtC73.Text       '居留證號

            strC62 = temp_api_frm.TxtC62.Text       '出貨地址
            strC63 = temp_api_frm.ComboC63.SelectedValue & ""  '送貨方式
            strC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")       '出貨日期
            strC47 = temp_api_frm.LabelC46.Text     '出貨單號
            strC67 = PuC21

            strC70 = temp_api_frm.txtC70.Text         '發票號碼
            strC77 = temp_api_frm.TxtC77.Text       '客戶備註
            strC86 = temp_api_frm.TxtC86.Text      '取貨代碼
            strC87 = temp_api_frm.TxtC87.Text      '取貨地址
            strC89 = temp_api_frm.TxtC89.Text      '退貨單號

        ElseIf formx.Name.ToLower = "frmCustOrderInput_API_V2".ToLower Then '----5.3 api正常排程
            ' This branch has the same field mapping as the previous branches, for the
            ' frmCustOrderInput_API_V2 form type.
            temp_api_v2_frm = formx
            strA01 = temp_api_v2_frm.TxtA01.Text   '訂單單號
            strA02 = CType(temp_api_v2_frm.ComboA02.SelectedValue, String)   '單號
            strC01 = temp_api_v2_frm.TxtC01.Text  '客戶代號
            strC03 = temp_api_v2_frm.TxtC03.Text   '建單日期
            strC04 = temp_api_v2_frm.TxtC04.Text   '聯絡人
            strC05 = temp_api_v2_frm.ComboC05.SelectedValue

            Dim strC13 As String = IIf(temp_api_v2_frm.TxtC13.Text = "", "0", temp_api_v2_frm.TxtC13.Text)
            Dim strC15 As String = IIf(temp_api_v2_frm.TxtC15.Text = "", "0", temp_api_v2_frm.TxtC15.Text)

            strC24 = temp_api_v2_frm.TxtC24.Text
            strC35 = IIf(temp_api_v2_frm.TxtC35.Text = "", "0", temp_api_v2_frm.TxtC35.Text)
            strC36 = IIf(temp_api_v2_frm.TxtC36.Text = "", "0", temp_api_v2_frm.TxtC36.Text)
            strC37 = temp_api_v2_frm.TxtC37.Text
            strC38 = temp_api_v2_frm.TxtC38.Text
            strC39 = temp_api_v2_frm.TxtC39.Text
            strC40 = temp_api_v2_frm.TxtC40.Text   '備註
            strC41 = temp_api_v2_frm.TxtC41.Text   '交貨地址
            strC42 = temp_api_v2_frm.txtC42.Text
            strC46 = "0"
            strC49 = temp_api_v2_frm.TxtC49.Text   '收貨人
            strC50 = temp_api_v2_frm.TxtC50.Text   '收貨人-電話
            strC51 = temp_api_v2_frm.TxtC51.Text   '付款日期
            strC52 = temp_api_v2_frm.ComboC52.SelectedValue  '計價單位

            strC31 = IIf(temp_api_v2_frm.Txttax1.Text = "", "0", temp_api_v2_frm.Txttax1.Text)                    '單頭稅
            strC32 = IIf(temp_api_v2_frm.Txttax2.Text = "", "0", temp_api_v2_frm.Txttax2.Text)                  '折扣

            strC59 = temp_api_v2_frm.TxtC59.Text       '發票抬頭
            strC60 = temp_api_v2_frm.TxtC60.Text       '統一編號

            strC72 = temp_api_v2_frm.txtC72.Text       '統一編號 (改國外統一編號)
            strC73 = temp_api_v2_frm.txtC73.Text       '居留證號

            strC62 = temp_api_v2_frm.TxtC62.Text       '出貨地址
            strC63 = temp_api_v2_frm.ComboC63.SelectedValue & ""  '送貨方式
            strC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")       '出貨日期
            strC47 = temp_api_v2_frm.LabelC46.Text     '出貨單號
            strC67 = PuC21

            strC70 = temp_api_v2_frm.txtC70.Text         '發票號碼
            strC77 = temp_api_v2_frm.TxtC77.Text       '客戶備註
            strC86 = temp_api_v2_frm.TxtC86.Text      '取貨代碼
            strC87 = temp_api_v2_frm.TxtC87.Text      '取貨地址
            strC89 = temp_api_v2_frm.TxtC89.Text      '退貨單號

        ElseIf formx.Name.ToLower = "frmCustOrderInput_API_momo1".ToLower Then '----5.4api momo 1
            ' This branch has the same field mapping again, for the frmCustOrderInput_API_momo1
            ' form type.
            temp_api_momo_frm = formx
            strA01 = temp_api_momo_frm.TxtA01.Text   '訂單單號
            strA02 = CType(temp_api_momo_frm.ComboA02.SelectedValue, String)   '單號
            strC01 = temp_api_momo_frm.TxtC01.Text  '客戶代號
            strC03 = temp_api_momo_frm.TxtC03.Text   '建單日期
            strC04 = temp_api_momo_frm.TxtC04.Text   '聯絡人
            strC05 = temp_api_momo_frm.ComboC05.SelectedValue

            Dim strC13 As String = IIf(temp_api_momo_frm.TxtC13.Text = "", "0", temp_api_momo_frm.TxtC13.Text)
            Dim strC15 As String = IIf(temp_api_momo_frm.TxtC15.Text = "", "0", temp_api_momo_frm.TxtC15.Text)

            strC24 = temp_api_momo_frm.TxtC24.Text
            strC35 = IIf(temp_api_momo_frm.TxtC35.Text = "", "0", temp_api_momo_frm.TxtC35.Text)
            strC36 = IIf(temp_api_momo_frm.TxtC36.Text = "", "0", temp_api_momo_frm.TxtC36.Text)
            strC37 = temp_api_momo_frm.TxtC37.Text
            strC38 = temp_api_momo_frm.TxtC38.Text
            strC39 = temp_api_momo_frm.TxtC39.Text
            strC40 = temp_api_momo_frm.TxtC40.Text   '備註
            strC41 = temp_api_momo_frm.TxtC41.Text   '交貨地址
            strC42 = temp_api_momo_frm.txtC42.Text
            strC46 = "0"
            strC49 = temp_api_momo_frm.TxtC49.Text   '收貨人
            strC50 = temp_api_momo_frm.TxtC50.Text   '收貨人-電話
            strC51 = temp_api_momo_frm.TxtC51.Text   '付款日期
            strC52 = temp_api_momo_frm.ComboC52.SelectedValue  '計價單位

            strC31 = IIf(temp_api_momo_frm.Txttax1.Text = "", "0", temp_api_momo_frm.Txttax1.Text)                    '單頭稅
            strC32 = IIf(temp_api_momo_frm.Txttax2.Text = "", "0", temp_api_momo_frm.Txttax2.Text)                  '折扣

            strC59 = temp_api_momo_frm.TxtC59.Text       '發票抬頭
            strC60 = temp_api_momo_frm.TxtC60.Text       '統一編號

            strC72 = temp_api_momo_frm.txtC72.Text       '統一編號 (改國外統一編號)
            strC73 = temp_api_momo_frm.txtC73.Text       '居留證號

            strC62 = temp_api_momo_frm.TxtC62.Text       '出貨地址
            strC63 = temp_api_momo_frm.ComboC63.SelectedValue & ""  '送貨方式
            strC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")       '出貨日期
            strC47 = temp_api_momo_frm.LabelC46.Text     '出貨單號
            strC67 = PuC21

            strC70 = temp_api_momo_frm.txtC70.Text         '發票號碼
            strC77 = temp_api_momo_frm.TxtC77.Text       '客戶備註
            strC86 = temp_api_momo_frm.TxtC86.Text      '取貨代碼
            strC87 = temp_api_momo_frm.TxtC87.Text      '取貨地址
            strC89 = temp_api_momo_frm.TxtC89.Text      '退貨單號

        ElseIf formx.Name.ToLower = "frmCustOrderInput_API_momo".ToLower Then 'momo API
            ' This branch has the same field mapping, for frmCustOrderInput_API_momo. The exact
            ' name comparison keeps it apart from the momo1 branch.
            temp_api_momo0_frm = formx
            strA01 = temp_api_momo0_frm.TxtA01.Text   '訂單單號
            strA02 = CType(temp_api_momo0_frm.ComboA02.SelectedValue, String)   '單號
            strC01 = temp_api_momo0_frm.TxtC01.Text  '客戶代號
            strC03 = temp_api_momo0_frm.TxtC03.Text   '建單日期
            strC04 = temp_api_momo0_frm.TxtC04.Text   '聯絡人
            strC05 = temp_api_momo0_frm.ComboC05.SelectedValue

            Dim strC13 As String = IIf(temp_api_momo0_frm.TxtC13.Text = "", "0", temp_api_momo0_frm.TxtC13.Text)
            Dim strC15 As String = IIf(temp_api_momo0_frm.TxtC15.Text = "", "0", temp_api_momo0_frm.TxtC15.Text)

            strC24 = temp_api_momo0_frm.TxtC24.Text
            strC35 = IIf(temp_api_momo0_frm.TxtC35.Text = "", "0", temp_api_momo0_frm.TxtC35.Text)
            strC36 = IIf(temp_api_momo0_frm.TxtC36.Text = "", "0", temp_api_momo0_frm.TxtC36.Text)
            strC37 = temp_api_momo0_frm.TxtC37.Text
            strC38 = temp_api_momo0_frm.TxtC38.Text
            strC39 = temp_api_momo0_frm.TxtC39.Text
            strC40 = temp_api_momo0_frm.TxtC40.Text   '備註
            strC41 = temp_api_momo0_frm.TxtC41.Text   '交貨地址
            strC42 = temp_api_momo0_frm.txtC42.Text
            strC46 = "0"
            strC49 = temp_api_momo0_frm.TxtC49.Text   '收貨人
            strC50 = temp_api_momo0_frm.TxtC50.Text   '收貨人-電話
            strC51 = temp_api_momo0_frm.TxtC51.Text   '付款日期
            strC52 = temp_api_momo0_frm.ComboC52.SelectedValue  '計價單位

            strC31 = IIf(temp_api_momo0_frm.Txttax1.Text = "", "0", temp_api_momo0_frm.Txttax1.Text)                    '單頭稅
            strC32 = IIf(temp_api_momo0_frm.Txttax2.Text = "", "0", temp_api_momo0_frm.Txttax2.Text)                  '折扣

            strC59 = temp_api_momo0_frm.TxtC59.Text       '發票抬頭
            strC60 = temp_api_momo0_frm.TxtC60.Text       '統一編號

            strC72 = temp_api_momo0_frm.txtC72.Text       '統一編號 (改國外統一編號)
            strC73 = temp_api_momo0_frm.txtC73.Text       '居留證號

            strC62 = temp_api_momo0_frm.TxtC62.Text       '出貨地址
            strC63 = temp_api_momo0_frm.ComboC63.SelectedValue & ""  '送貨方式
            strC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")       '出貨日期
            strC47 = temp_api_momo0_frm.LabelC46.Text     '出貨單號
            strC67 = PuC21

            strC70 = temp_api_momo0_frm.txtC70.Text         '發票號碼
            strC77 = temp_api_momo0_frm.TxtC77.Text       '客戶備註
            strC86 = temp_api_momo0_frm.TxtC86.Text      '取貨代碼
            strC87 = temp_api_momo0_frm.TxtC87.Text      '取貨地址
            strC89 = temp_api_momo0_frm.TxtC89.Text      '退貨單號

        Else '未處理到
            ' The message only informs the user; execution carries on. The rest of the function
            ' then runs with the initial values above, so the numeric fields are still empty
            ' strings when they reach ToSqlNumber.
            MsgBox_fw("工程師!!無設定", MsgBoxStyle.OkOnly, "")
        End If
        '-----------------

        '客戶---
        Try
            ' Normalising happens inside the Try block. Input such as "12,5" or "abc" raises a
            ' FormatException, and the function then returns False with cMsg set instead of
            ' building SQL.
            strC31 = ToSqlNumber(strC31)
            strC32 = ToSqlNumber(strC32)
            strC35 = ToSqlNumber(strC35)
            strC36 = ToSqlNumber(strC36)

            ' When a contact is given, strC24 is replaced with C01 from the TBA037 row whose A01
            ' equals the contact. Appending "" turns a Nothing result into an empty string before
            ' trimming, so the form's own C24 text is discarded in this case.
            If strC04.Trim() <> "" Then
                sqlstr = " select C01 from TBA037 "
                sqlstr += String.Format(" where A01={0}", SqlInsert(strC04, False))
                strC24 = Trim((Fun_GetData(AdoConn1, sqlstr) & ""))
            End If

            ' This is the insert path. Flags 1 and 2 are tested separately, so exactly one
            ' statement runs for each of them and none runs for any other value.
            If myDataFlag = 1 Then
                ' The new key comes from NumberMY, which is given the table, the key column and
                ' the customer code. The same value is returned through cNo and becomes the row's
                ' A01.
                cNo = NumberMY(AdoConn1, "TBB009L", "A01", strC01)
                strA01 = cNo
                ' ref訂單單號 is set before the insert runs, so the caller sees the new number even
                ' when ExecuteNonQuery then throws.
                ref訂單單號 = strA01
                ' The values below must follow this column list one for one. Adding or moving a
                ' column means editing both the list and the matching SqlInsert line in the same
                ' position.
                sqlstr = " insert into TBB009L (A01,A02,C01,C02,C03,C04,C05,C10,C11,C12,C13,C14,C15,C23,C24,C25,C26,C27,C30,C31,C32,C33,C34,C35,C36,C37,C38,C39,C40,C41,C42,C43,C44,C45,C46,C47,C48,C49,C50,C51,C52,C53,C54,C55,C56,C57,C58,C59,C60,C61,C62,C63,C64,C65,C66,C67,C68,C69,C70,C71,C72,C73,C74,C75,C76,C77,C78,C79,C80,C81,C82,C83,C84,C85,C86,C87,C88,C89,C90,C91,C92,C93) values ("
                sqlstr &= SqlInsert(cNo, False) & ","                'A01
                ' C01 is written empty and the customer code goes to C53 instead.
                sqlstr &= SqlInsert(strA02, False) & ","        'A02
                sqlstr &= SqlInsert("", False) & ","                 'C01
                sqlstr &= SqlInsert("", False) & ","                 'C02
                sqlstr &= SqlInsert(strC03, False) & ","             'C03
                sqlstr &= SqlInsert(strC04, False) & ","             'C04
                sqlstr &= SqlInsert(strC05, False) & ","             'C05
                ' C10 to C15 are always inserted as zero. The form's TxtC13 and TxtC15 values do
                ' not reach these columns. The True flag is used for the numeric columns and False
                ' for the text columns.
                sqlstr &= SqlInsert(0, True) & ","                   'C10
                sqlstr &= SqlInsert(0, True) & ","                   'C11
                sqlstr &= SqlInsert(0, True) & ","                   'C12
                sqlstr &= SqlInsert(0, True) & ","                   'C13
                sqlstr &= SqlInsert(0, True) & ","                   'C14
                sqlstr &= SqlInsert(0, True) & ","                   'C15
                ' C23 records strUserName, and the update path writes it again, so the column
                ' follows the last user who saved.
                sqlstr &= SqlInsert(strUserName, False) & ","        'C23
                sqlstr &= SqlInsert(strC24, False) & ","             'C24
                sqlstr &= SqlInsert(0, True) & ","                   'C25
                sqlstr &= SqlInsert(0, True) & ","                   'C26
                sqlstr &= SqlInsert("", False) & ","                 'C27
                sqlstr &= SqlInsert(0, True) & ","                   'C30
                sqlstr &= SqlInsert(strC31, True) & ","              'C31
                sqlstr &= SqlInsert(strC32, True) & ","              'C32
                sqlstr &= SqlInsert("", False) & ","                 'C33
                sqlstr &= SqlInsert("", False) & ","                 'C34
                sqlstr &= SqlInsert(strC35, True) & ","              'C35
                sqlstr &= SqlInsert(strC36, True) & ","              'C36
                sqlstr &= SqlInsert(strC37, False) & ","             'C37
                sqlstr &= SqlInsert(strC38, False) & ","             'C38
                sqlstr &= SqlInsert(strC39, False) & ","             'C39
                sqlstr &= SqlInsert(strC40, False) & ","             'C40
                sqlstr &= SqlInsert(strC41, False) & ","             'C41
                sqlstr &= SqlInsert(strC42, False) & ","             'C42
                sqlstr &= SqlInsert("", False) & ","                 'C43
                sqlstr &= SqlInsert("0", True) & ","                 'C44
                sqlstr &= SqlInsert("0", False) & ","                'C45
                sqlstr &= SqlInsert(strC46, True) & ","              'C46
                sqlstr &= SqlInsert(strC47, False) & ","             'C47
                sqlstr &= SqlInsert("Y", False) & ","                'C48
                sqlstr &= SqlInsert(strC49, False) & ","             'C49
                sqlstr &= SqlInsert(strC50, False) & ","             'C50
                sqlstr &= SqlInsert(strC51, False) & ","             'C51
                sqlstr &= SqlInsert(strC52, False) & ","             'C52
                sqlstr &= SqlInsert(strC01, False) & ","             'C53
                ' C54 stores only the current time of day as hours and minutes in 24-hour form,
                ' for example "14:05". It is set on insert and never changed by the update path.
                sqlstr &= SqlInsert(Format(TimeOfDay, "HH:mm"), False) & ","    'C54
                sqlstr &= SqlInsert("", False) & ","                 'C55
                sqlstr &= SqlInsert("", False) & ","                 'C56
                sqlstr &= SqlInsert("", False) & ","                 'C57
                sqlstr &= SqlInsert("0", True) & ","                 'C58
                sqlstr += String.Format("{0},", SqlInsert(strC59, False))          'C59
                sqlstr += String.Format("{0},", SqlInsert(strC60, False))          'C60
                sqlstr += String.Format("{0},", SqlInsert("0", True))              'C61
                sqlstr += String.Format("{0},", SqlInsert(strC62, False))          'C62
                sqlstr += String.Format("{0},", SqlInsert(strC63, False))          'C63
                sqlstr += String.Format("{0},", SqlInsert(strC64, False))          'C64
                sqlstr += String.Format("{0},", SqlInsert(strC65, False))          'C65
                sqlstr += String.Format("{0},", SqlInsert(strC66, False))          'C66
                sqlstr += String.Format("{0},", SqlInsert(strC67, False))          'C67
                ' Only the insert path trims the ship date. The update path writes strC68 as it
                ' is.
                sqlstr += String.Format("{0},", SqlInsert(strC68.Trim(), False))   'C68
                sqlstr += String.Format("{0},", SqlInsert(strC69, False))          'C69
                sqlstr += String.Format("{0},", SqlInsert(strC70, False))          'C70
                sqlstr += String.Format("{0},", SqlInsert(strC71, True))           'C71
                sqlstr += String.Format("{0},", SqlInsert(strC72, False))          'C72
                sqlstr += String.Format("{0},", SqlInsert(strC73, False))          'C73
                sqlstr += String.Format("{0},", SqlInsert("", False))              'C74
                sqlstr += String.Format("{0},", SqlInsert("", False))              'C75
                sqlstr += String.Format("{0},", SqlInsert("", False))              'C76
                sqlstr += String.Format("{0},", SqlInsert(strC77, False))          'C77
                sqlstr += String.Format("{0},", SqlInsert("", False))              'C78
                sqlstr += String.Format("{0},", SqlInsert("0", True))              'C79
                sqlstr += String.Format("{0},", SqlInsert("0", True))              'C80
                sqlstr += String.Format("{0},", SqlInsert("", False))              'C81
                sqlstr += String.Format("{0},", SqlInsert("", False))              'C82
                sqlstr += String.Format("{0},", SqlInsert("", False))              'C83
                sqlstr += String.Format("{0},", SqlInsert("", False))              'C84
                ' From C85 onward each value carries its comma in front instead of behind. C85
                ' therefore has no trailing comma, and any column added here must follow whichever
                ' style is used at that point.
                sqlstr += String.Format("{0}", SqlInsert("0", True))               'C85
                sqlstr += String.Format(",{0}", SqlInsert(strC86, False))          'C86
                sqlstr += String.Format(",{0}", SqlInsert(strC87, False))          'C87
                sqlstr += String.Format(",{0}", SqlInsert("", False))              'C88
                sqlstr += String.Format(",{0}", SqlInsert(strC89, False))          'C89
                ' C90 takes PubAR現金 on insert and is not touched by the update path.
                sqlstr += String.Format(",{0}", SqlInsert(PubAR現金, False))        'C90
                sqlstr += String.Format(",{0}", SqlInsert("", False))              'C91
                sqlstr += String.Format(",{0}", SqlInsert("0", True))              'C92
                sqlstr += String.Format(",{0}", SqlInsert("0", True))              'C93
                sqlstr += ")"

                ' The statement runs on the ClassDB's existing command object. Whatever connection
                ' or transaction state the caller set on it applies here.
                AdoConn1.objCmd.CommandText = sqlstr
                AdoConn1.objCmd.ExecuteNonQuery()
            End If
            ' This is the update path. It rewrites a fixed set of header columns for the row
            ' matching the form's order number and A02. Columns such as C53, C54, C71, C86, C87
            ' and C89 keep their stored values.
            If myDataFlag = 2 Then
                ' add1 is set to "E" only on this path, so after a successful call the caller can
                ' tell an update from an insert.
                add1 = "E"
                ref訂單單號 = strA01
                ' The SET list is built in a fixed order. Every item except the last ends with a
                ' comma, so a column added after C77 needs a comma placed after C77.
                sqlstr = " Update TBB009L set " & "C03=" & SqlInsert(strC03, False) & ","
                sqlstr &= "A02=" & SqlInsert(strA02, False) & ","
                ' Unlike the insert, which leaves C01 empty, the update writes the customer code
                ' into C01.
                sqlstr &= "C01=" & SqlInsert(strC01, False) & ","
                sqlstr &= "C04=" & SqlInsert(strC04, False) & ","
                sqlstr &= "C05=" & SqlInsert(strC05, False) & ","
                sqlstr &= "C23=" & SqlInsert(strUserName, False) & ","
                sqlstr &= "C24=" & SqlInsert(strC24, False) & ","
                sqlstr &= "C31=" & SqlInsert(strC31, True) & ","  '單頭稅
                sqlstr &= "C32=" & SqlInsert(strC32, True) & "," '折扣
                sqlstr &= "C35=" & SqlInsert(strC35, True) & ","
                sqlstr &= "C36=" & SqlInsert(strC36, True) & ","
                sqlstr &= "C37=" & SqlInsert(strC37, False) & ","
                sqlstr &= "C38=" & SqlInsert(strC38, False) & ","
                sqlstr &= "C39=" & SqlInsert(strC39, False) & ","
                sqlstr &= "C40=" & SqlInsert(strC40, False) & "," '備註
                sqlstr &= "C41=" & SqlInsert(strC41, False) & "," '交貨地址
                sqlstr &= "C42=" & SqlInsert(strC42, False) & ","
                sqlstr &= "C46=" & SqlInsert(strC46, True) & ","
                sqlstr &= "C47=" & SqlInsert(strC47, False) & "," '出貨單號
                sqlstr &= "C49=" & SqlInsert(strC49, False) & "," '收貨人
                sqlstr &= "C50=" & SqlInsert(strC50, False) & "," '收貨人-電話
                sqlstr &= "C51=" & SqlInsert(strC51, False) & "," '付款日期
                sqlstr &= "C52=" & SqlInsert(strC52, False) & "," '計價單位
                sqlstr += String.Format("C59={0},", SqlInsert(strC59, False))  '發票抬頭
                sqlstr += String.Format("C60={0},", SqlInsert(strC60, False)) '統一編號
                sqlstr += String.Format("C62={0},", SqlInsert(strC62, False)) '出貨地址
                sqlstr += String.Format("C63={0},", SqlInsert(strC63, False)) '送貨方式
                sqlstr += String.Format("C67={0},", SqlInsert(strC67, False))
                sqlstr += String.Format("C68={0},", SqlInsert(strC68, False)) '出貨日期
                sqlstr += String.Format("C70={0},", SqlInsert(strC70, False)) '發票號碼
                sqlstr += String.Format("C72={0},", SqlInsert(strC72, False)) '統一編號 (國外統一編號)
                sqlstr += String.Format("C73={0},", SqlInsert(strC73, False)) '居留證號
                ' C77 is the last SET item, so it has no comma before the WHERE clause that
                ' follows.
                sqlstr += String.Format("C77={0}", SqlInsert(strC77, False)) '客戶備註
                '-------以上為修改項目
                sqlstr = sqlstr & " Where A01='" & Replace(strA01, "'", "''") & "' and A02='" & Replace(strA02, "'", "''") & "'"

                ' ExecuteNonQuery's affected-row count is ignored. An update that matches no row
                ' still returns True.
                AdoConn1.objCmd.CommandText = sqlstr
                AdoConn1.objCmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            ' Any failure in the lookup, the numeric parsing, the numbering or either statement
            ' ends here. The caller gets False and the error description in cMsg, while cNo and
            ' ref訂單單號 may already have been changed.
            cMsg = Err.Description
            Return False
        End Try
        ' True is returned after an insert, after an update, and also when myDataFlag is neither 1
        ' nor 2, in which case no statement runs.
        Return True
    End Function

    ''' <summary>
    ''' Converts a numeric string into invariant-culture form before it is written into the SQL
    ''' text, so that the decimal separator is always a period.
    ''' </summary>
    Private Function ToSqlNumber(ByVal value As String) As String
        ' Nothing and blank strings are returned unchanged, not converted to "0". Blank values
        ' reach this point only when no form branch filled them.
        If value Is Nothing OrElse value.Trim() = "" Then
            Return value
        End If
        ' NumberStyles.Float allows surrounding spaces, a leading sign, a decimal point and an
        ' exponent, but not thousands separators. So " 1.5e2 " parses to 150, while "1,000" throws
        ' a FormatException, which QuotationIn catches.
        Dim n As Decimal = Decimal.Parse(value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
        ' Decimal keeps the scale it parsed, so "1.50" comes back as "1.50" and "-3" comes back as
        ' "-3". The result never contains an exponent or grouping separators.
        Return n.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Module
