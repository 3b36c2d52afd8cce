' Saves a customer order header into TBB009L from one of several order-entry forms, checks item
' codes against TBA011, and writes bundle items and their expanded component lines into temporary
' detail tables. OrderIn picks which form's controls to read by the form's name, copies them into
' local strings, and checks the warehouse through fun_whstock. When a salesperson is set it
' replaces the approver from TBA037, then inserts a newly numbered header or updates an existing
' one. OrderIn_DtillUpdate_mydt4_ALL_TEST first runs the SQL the caller has queued in sbSQL, then
' writes each bundle row and its component rows through fun_TBB011Insert on AdoConn1. Failures are
' raised with Err.Raise and handed back as Err.Description text.
Imports EZTSlogic

Partial Module Fun_App2

    ''' <summary>
    ''' Returns False with the error text in cMsg only when a step inside the Try fails; the form
    ''' reading happens before the Try, so an exception there reaches the caller instead. On insert,
    ''' cNo and ref訂單單號 receive the new order number. On edit, add1 becomes "E" and ref訂單單號 gets the
    ''' number from TxtA01. A myDataFlag other than 1 or 2 writes nothing and still returns True
    ''' once the stock check passes.
    ''' </summary>
    Public Function OrderIn(ByRef formx As System.Windows.Forms.Form, ByRef cMsg As String, ByRef AdoConn1 As ClassDB, ByRef myDataFlag As Short, ByRef cNo As String, ByRef add1 As String, ByRef ref訂單單號 As String) As Boolean
        Dim cmdtext As String = ""
        Dim fq0 As frmCustOrderInput = Nothing
        Dim fq0_api As frmCustOrderInput_API = Nothing
        Dim fq0_api_v2 As frmCustOrderInput_API_V2 = Nothing
        Dim self As frmCustOrderInput_API_momo1 = Nothing
        Dim self_momo As frmCustOrderInput_API_momo = Nothing
        Dim fq0_2 As frmCustOrderInput2 = Nothing

        ' Every header value is held as a string and typed only when SqlInsert builds the SQL, so
        ' numeric columns need "0" rather than a blank, which the IIf lines below supply.
        Dim myA01 As String = "" '訂單單號
        Dim myA02 As String = "" '倉庫代號
        Dim myC01 As String = "" '客戶代號
        Dim myC02 As String = "" '訂單時間(HH:mm)
        Dim myC03 As String = "" '訂單日期
        Dim myC04 As String = "" '業務代號
        Dim myC05 As String = "" '幣別

        Dim myC10 As String = "0" '含沖數量1
        Dim myC11 As String = "0" '含沖數量2

        Dim myC24 As String = "" '審核人員
        Dim myC31 As String = "" '銷售稅額
        Dim myC32 As String = "" '原始佣金
        Dim myC35 As String = "" '有效金額
        Dim myC36 As String = "" '有效佣金
        Dim myC37 As String = "" '客戶訂單單號
        Dim myC38 As String = "" '函電號碼
        Dim myC39 As String = "" '訂單備註
        Dim myC40 As String = "" '回傳單號
        Dim myC41 As String = "" '客戶備註
        Dim myC42 As String = "" '開票備註

        Dim myC46 As String = "" '出貨日期
        Dim myC47 As String = "" '出貨狀態

        Dim myC49 As String = "" '客戶型態
        Dim myC50 As String = "" '付款方式
        Dim myC51 As String = "" '收款人員
        Dim myC52 As String = "" '營業稅額計算方式
        Dim myC59 As String = "" '客戶訂單號碼型態
        Dim myC60 As String = "" '平台客戶編號
        Dim myC62 As String = "" '客戶單號時間
        Dim myC63 As String = "" '門市訂單號
        Dim myC64 As String = ""
        Dim myC65 As String = ""
        Dim myC66 As String = ""
        Dim myC67 As String = "" '付款通路代號
        Dim myC68 As String = ""
        Dim myC69 As String = ""
        Dim myC70 As String = ""
        Dim myC71 As String = "0"
        Dim myC72 As String = "" '自動日期編號
        Dim myC73 As String = "" '訂單來源註記
        Dim myC77 As String = "0"   'api全家自動取號，0表示訂單編號為雙數0，單號編號號為單數1
        Dim myC86 As String = "" '收件人姓名
        Dim myC87 As String = "" '收件人手機
        Dim myC89 As String = ""

        ' The form is matched by its Name, not its type, compared in lower case. A form named
        ' frmCustOrder matches here but reads nothing, so every field keeps the defaults declared
        ' above.
        If formx.Name.ToLower = "frmCustOrder".ToLower Then
        ElseIf formx.Name.ToLower = "frmCustOrderInput".ToLower Then
            ' Assigning the general Form to the specific form type is an implicit narrowing cast;
            ' it relies on the Name check above to pick the matching type.
            fq0 = formx
            myA01 = fq0.TxtA01.Text
            myA02 = fq0.ComboA02.SelectedValue
            myC01 = fq0.TxtC01.Text
            ' For the manual-entry forms a blank order time is filled with the current time of
            ' day, e.g. a blank box at quarter past two in the afternoon gives "14:15".
            If Trim(fq0.TxtC02.Text) = "" Then
                myC02 = Format(TimeOfDay, "HH:mm")
            Else
                myC02 = Trim(fq0.TxtC02.Text)
            End If
            myC03 = fq0.TxtC03.Text
            myC04 = fq0.TxtC04.Text
            myC05 = fq0.ComboC05.SelectedValue
            ' A blank quantity box becomes "0" so that the numeric SqlInsert calls below receive a
            ' number; a non-blank value is passed on as typed.
            myC10 = IIf(fq0.TxtC13.Text = "", "0", fq0.TxtC13.Text)
            myC11 = IIf(fq0.TxtC15.Text = "", "0", fq0.TxtC15.Text)

            myC24 = fq0.TxtC24.Text
            myC35 = IIf(fq0.TxtC35.Text = "", "0", fq0.TxtC35.Text)
            myC36 = IIf(fq0.TxtC36.Text = "", "0", fq0.TxtC36.Text)
            myC37 = fq0.TxtC37.Text
            myC38 = fq0.TxtC38.Text
            myC39 = fq0.TxtC39.Text
            myC40 = fq0.TxtC40.Text
            myC41 = fq0.TxtC41.Text
            myC42 = fq0.txtC42.Text
            myC46 = IIf(fq0.txtC46.Text = "", "0", fq0.txtC46.Text)
            myC49 = fq0.TxtC49.Text

            myC50 = fq0.TxtC50.Text
            myC51 = fq0.TxtC51.Text
            myC52 = fq0.ComboC52.SelectedValue

            myC31 = IIf(fq0.Txttax1.Text = "", "0", fq0.Txttax1.Text)
            myC32 = IIf(fq0.Txttax2.Text = "", "0", fq0.Txttax2.Text)
            myC59 = fq0.TxtC59.Text
            myC60 = fq0.TxtC60.Text
            myC72 = fq0.txtC72.Text
            myC73 = fq0.txtC73.Text
            myC62 = fq0.TxtC62.Text
            ' Concatenating "" turns a combo with no selected value into an empty string instead
            ' of Nothing.
            myC63 = fq0.ComboC63.SelectedValue & ""
            ' C68 is the day PuC173 days after Cdays, formatted yyyy/MM/dd; with PuC173 = 3 it is
            ' three days after Cdays. A Cdays that is not a valid date throws here, before the
            ' Try.
            myC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")
            myC47 = fq0.LabelC46.Text
            ' The payment channel comes from PuC21, not from any control on the form, so every
            ' form branch writes the same value.
            myC67 = PuC21
            myC70 = fq0.txtC70.Text
            myC77 = fq0.TxtC77.Text

            ' Recipient name, mobile and C89 are trimmed, unlike most other text fields, which are
            ' stored as typed.
            myC86 = Trim(fq0.TxtC86.Text)
            myC87 = Trim(fq0.TxtC87.Text)
            myC89 = Trim(fq0.TxtC89.Text)

        ElseIf formx.Name.ToLower = "frmCustOrderInput2".ToLower Then
            '第二 Excel 匯入畫面：同 frmCustOrderInput，但畫面沒有 C86、C87、C89
            fq0_2 = formx
            ' Because this screen has no recipient boxes, myC86, myC87 and myC89 stay empty, so an
            ' insert from it writes blank recipient fields.
            myA01 = fq0_2.TxtA01.Text
            myA02 = fq0_2.ComboA02.SelectedValue
            myC01 = fq0_2.TxtC01.Text
            If Trim(fq0_2.TxtC02.Text) = "" Then
                myC02 = Format(TimeOfDay, "HH:mm")
            Else
                myC02 = Trim(fq0_2.TxtC02.Text)
            End If
            myC03 = fq0_2.TxtC03.Text
            myC04 = fq0_2.TxtC04.Text
            myC05 = fq0_2.ComboC05.SelectedValue
            myC10 = IIf(fq0_2.TxtC13.Text = "", "0", fq0_2.TxtC13.Text)
            myC11 = IIf(fq0_2.TxtC15.Text = "", "0", fq0_2.TxtC15.Text)

            myC24 = fq0_2.TxtC24.Text
            myC35 = IIf(fq0_2.TxtC35.Text = "", "0", fq0_2.TxtC35.Text)
            myC36 = IIf(fq0_2.TxtC36.Text = "", "0", fq0_2.TxtC36.Text)
            myC37 = fq0_2.TxtC37.Text
            myC38 = fq0_2.TxtC38.Text
            myC39 = fq0_2.TxtC39.Text
            myC40 = fq0_2.TxtC40.Text
            myC41 = fq0_2.TxtC41.Text
            myC42 = fq0_2.txtC42.Text
            myC46 = IIf(fq0_2.txtC46.Text = "", "0", fq0_2.txtC46.Text)
            myC49 = fq0_2.TxtC49.Text

            myC50 = fq0_2.TxtC50.Text
            myC51 = fq0_2.TxtC51.Text
            myC52 = fq0_2.ComboC52.SelectedValue

            myC31 = IIf(fq0_2.Txttax1.Text = "", "0", fq0_2.Txttax1.Text)
            myC32 = IIf(fq0_2.Txttax2.Text = "", "0", fq0_2.Txttax2.Text)
            myC59 = fq0_2.TxtC59.Text
            myC60 = fq0_2.TxtC60.Text
            myC72 = fq0_2.txtC72.Text
            myC73 = fq0_2.txtC73.Text
            myC62 = fq0_2.TxtC62.Text
            myC63 = fq0_2.ComboC63.SelectedValue & ""
            myC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")
            myC47 = fq0_2.LabelC46.Text
            myC67 = PuC21
            myC70 = fq0_2.txtC70.Text
            myC77 = fq0_2.TxtC77.Text

        ElseIf formx.Name.ToLower = "frmCustOrderInput_API".ToLower Then
            fq0_api = formx
            myA01 = fq0_api.TxtA01.Text
            myA02 = fq0_api.ComboA02.SelectedValue
            myC01 = fq0_api.TxtC01.Text
            ' The API forms take the order time as it stands; a blank time box is stored blank
            ' rather than replaced by the current time.
            myC02 = fq0_api.TxtC02.Text
            myC03 = fq0_api.TxtC03.Text
            myC04 = fq0_api.TxtC04.Text
            myC05 = fq0_api.ComboC05.SelectedValue
            myC10 = IIf(fq0_api.TxtC13.Text = "", "0", fq0_api.TxtC13.Text)
            myC11 = IIf(fq0_api.TxtC15.Text = "", "0", fq0_api.TxtC15.Text)

            myC24 = fq0_api.TxtC24.Text
            myC35 = IIf(fq0_api.TxtC35.Text = "", "0", fq0_api.TxtC35.Text)
            myC36 = IIf(fq0_api.TxtC36.Text = "", "0", fq0_api.TxtC36.Text)
            myC37 = fq0_api.TxtC37.Text
            myC38 = fq0_api.TxtC38.Text
            myC39 = fq0_api.TxtC39.Text
            myC40 = fq0_api.TxtC40.Text
            myC41 = fq0_api.TxtC41.Text
            myC42 = fq0_api.txtC42.Text
            myC46 = IIf(fq0_api.txtC46.Text = "", "0", fq0_api.txtC46.Text)
            myC49 = fq0_api.TxtC49.Text

            myC50 = fq0_api.TxtC50.Text
            myC51 = fq0_api.TxtC51.Text
            myC52 = fq0_api.ComboC52.SelectedValue

            myC31 = IIf(fq0_api.Txttax1.Text = "", "0", fq0_api.Txttax1.Text)
            myC32 = IIf(fq0_api.Txttax2.Text = "", "0", fq0_api.Txttax2.Text)
            myC59 = fq0_api.TxtC59.Text
            myC60 = fq0_api.TxtC60.Text
            myC72 = fq0_api.txtC72.Text
            myC73 = fq0_api.txtC73.Text
            myC62 = fq0_api.TxtC62.Text
            myC63 = fq0_api.ComboC63.SelectedValue & ""
            myC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")
            myC47 = fq0_api.LabelC46.Text
            myC67 = PuC21
            myC70 = fq0_api.txtC70.Text
            myC77 = fq0_api.TxtC77.Text

            myC86 = Trim(fq0_api.TxtC86.Text)
            myC87 = Trim(fq0_api.TxtC87.Text)
            myC89 = Trim(fq0_api.TxtC89.Text)

        ElseIf formx.Name.ToLower = "frmCustOrderInput_API_V2".ToLower Then
            ' This branch reads the same controls as frmCustOrderInput_API, including the
            ' recipient fields.
            fq0_api_v2 = formx
            myA01 = fq0_api_v2.TxtA01.Text
            myA02 = fq0_api_v2.ComboA02.SelectedValue
            myC01 = fq0_api_v2.TxtC01.Text
            myC02 = fq0_api_v2.TxtC02.Text
            myC03 = fq0_api_v2.TxtC03.Text
            myC04 = fq0_api_v2.TxtC04.Text
            myC05 = fq0_api_v2.ComboC05.SelectedValue
            myC10 = IIf(fq0_api_v2.TxtC13.Text = "", "0", fq0_api_v2.TxtC13.Text)
            myC11 = IIf(fq0_api_v2.TxtC15.Text = "", "0", fq0_api_v2.TxtC15.Text)

            myC24 = fq0_api_v2.TxtC24.Text
            myC35 = IIf(fq0_api_v2.TxtC35.Text = "", "0", fq0_api_v2.TxtC35.Text)
            myC36 = IIf(fq0_api_v2.TxtC36.Text = "", "0", fq0_api_v2.TxtC36.Text)
            myC37 = fq0_api_v2.TxtC37.Text
            myC38 = fq0_api_v2.TxtC38.Text
            myC39 = fq0_api_v2.TxtC39.Text
            myC40 = fq0_api_v2.TxtC40.Text
            myC41 = fq0_api_v2.TxtC41.Text
            myC42 = fq0_api_v2.txtC42.Text
            myC46 = IIf(fq0_api_v2.txtC46.Text = "", "0", fq0_api_v2.txtC46.Text)
            myC49 = fq0_api_v2.TxtC49.Text

            myC50 = fq0_api_v2.TxtC50.Text
            myC51 = fq0_api_v2.TxtC51.Text
            myC52 = fq0_api_v2.ComboC52.SelectedValue

            myC31 = IIf(fq0_api_v2.Txttax1.Text = "", "0", fq0_api_v2.Txttax1.Text)
            myC32 = IIf(fq0_api_v2.Txttax2.Text = "", "0", fq0_api_v2.Txttax2.Text)
            myC59 = fq0_api_v2.TxtC59.Text
            myC60 = fq0_api_v2.TxtC60.Text
            myC72 = fq0_api_v2.txtC72.Text
            myC73 = fq0_api_v2.txtC73.Text
            myC62 = fq0_api_v2.TxtC62.Text
            myC63 = fq0_api_v2.ComboC63.SelectedValue & ""
            myC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")
            myC47 = fq0_api_v2.LabelC46.Text
            myC67 = PuC21
            myC70 = fq0_api_v2.txtC70.Text
            myC77 = fq0_api_v2.TxtC77.Text

            myC86 = Trim(fq0_api_v2.TxtC86.Text)
            myC87 = Trim(fq0_api_v2.TxtC87.Text)
            myC89 = Trim(fq0_api_v2.TxtC89.Text)
        ElseIf formx.Name.ToLower = "frmCustOrderInput_API_momo1".ToLower Then
            ' The two momo forms follow the same field mapping as the other API forms, with no
            ' extra fields of their own.
            self = formx
            myA01 = self.TxtA01.Text
            myA02 = self.ComboA02.SelectedValue
            myC01 = self.TxtC01.Text
            myC02 = self.TxtC02.Text
            myC03 = self.TxtC03.Text
            myC04 = self.TxtC04.Text
            myC05 = self.ComboC05.SelectedValue
            myC10 = IIf(self.TxtC13.Text = "", "0", self.TxtC13.Text)
            myC11 = IIf(self.TxtC15.Text = "", "0", self.TxtC15.Text)

            myC24 = self.TxtC24.Text
            myC35 = IIf(self.TxtC35.Text = "", "0", self.TxtC35.Text)
            myC36 = IIf(self.TxtC36.Text = "", "0", self.TxtC36.Text)
            myC37 = self.TxtC37.Text
            myC38 = self.TxtC38.Text
            myC39 = self.TxtC39.Text
            myC40 = self.TxtC40.Text
            myC41 = self.TxtC41.Text
            myC42 = self.txtC42.Text
            myC46 = IIf(self.txtC46.Text = "", "0", self.txtC46.Text)
            myC49 = self.TxtC49.Text

            myC50 = self.TxtC50.Text
            myC51 = self.TxtC51.Text
            myC52 = self.ComboC52.SelectedValue

            myC31 = IIf(self.Txttax1.Text = "", "0", self.Txttax1.Text)
            myC32 = IIf(self.Txttax2.Text = "", "0", self.Txttax2.Text)
            myC59 = self.TxtC59.Text
            myC60 = self.TxtC60.Text
            myC72 = self.txtC72.Text
            myC73 = self.txtC73.Text
            myC62 = self.TxtC62.Text
            myC63 = self.ComboC63.SelectedValue & ""
            myC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")
            myC47 = self.LabelC46.Text
            myC67 = PuC21
            myC70 = self.txtC70.Text
            myC77 = self.TxtC77.Text

            myC86 = Trim(self.TxtC86.Text)
            myC87 = Trim(self.TxtC87.Text)
            myC89 = Trim(self.TxtC89.Text)
        ElseIf formx.Name.ToLower = "frmCustOrderInput_API_momo".ToLower Then 'momo API
            ' Same mapping as the branch above, for the second momo form type.
            self_momo = formx
            myA01 = self_momo.TxtA01.Text
            myA02 = self_momo.ComboA02.SelectedValue
            myC01 = self_momo.TxtC01.Text
            myC02 = self_momo.TxtC02.Text
            myC03 = self_momo.TxtC03.Text
            myC04 = self_momo.TxtC04.Text
            myC05 = self_momo.ComboC05.SelectedValue
            myC10 = IIf(self_momo.TxtC13.Text = "", "0", self_momo.TxtC13.Text)
            myC11 = IIf(self_momo.TxtC15.Text = "", "0", self_momo.TxtC15.Text)

            myC24 = self_momo.TxtC24.Text
            myC35 = IIf(self_momo.TxtC35.Text = "", "0", self_momo.TxtC35.Text)
            myC36 = IIf(self_momo.TxtC36.Text = "", "0", self_momo.TxtC36.Text)
            myC37 = self_momo.TxtC37.Text
            myC38 = self_momo.TxtC38.Text
            myC39 = self_momo.TxtC39.Text
            myC40 = self_momo.TxtC40.Text
            myC41 = self_momo.TxtC41.Text
            myC42 = self_momo.txtC42.Text
            myC46 = IIf(self_momo.txtC46.Text = "", "0", self_momo.txtC46.Text)
            myC49 = self_momo.TxtC49.Text

            myC50 = self_momo.TxtC50.Text
            myC51 = self_momo.TxtC51.Text
            myC52 = self_momo.ComboC52.SelectedValue

            myC31 = IIf(self_momo.Txttax1.Text = "", "0", self_momo.Txttax1.Text)
            myC32 = IIf(self_momo.Txttax2.Text = "", "0", self_momo.Txttax2.Text)
            myC59 = self_momo.TxtC59.Text
            myC60 = self_momo.TxtC60.Text
            myC72 = self_momo.txtC72.Text
            myC73 = self_momo.txtC73.Text
            myC62 = self_momo.TxtC62.Text
            myC63 = self_momo.ComboC63.SelectedValue & ""
            myC68 = FormatDay(Convert.ToDateTime(Cdays).AddDays(PuC173), "yyyy/MM/dd")
            myC47 = self_momo.LabelC46.Text
            myC67 = PuC21
            myC70 = self_momo.txtC70.Text
            myC77 = self_momo.TxtC77.Text

            myC86 = Trim(self_momo.TxtC86.Text)
            myC87 = Trim(self_momo.TxtC87.Text)
            myC89 = Trim(self_momo.TxtC89.Text)
        Else
            ' An unrecognised form name only shows this message; execution then continues into the
            ' save steps with the default values declared above.
            MsgBox_fw("工程師!!無設定")
        End If

        Try
            Dim cMsg2 As String = ""

            '檢查庫存代號==============
            If Not fun_whstock(AdoConn1, "TBB011L", "TBB011L", True, -1, myA01, myA02, cMsg2) Then
                ' A failed warehouse check puts fun_whstock's message into Err and raises it, so
                ' the Catch below copies that message into cMsg and the header is not written.
                Err.Description = cMsg2
                Err.Raise(1)
            End If
            '==========================
            If myC04.Trim <> "" Then
                ' When a salesperson code is given, the approver typed on the form is replaced by
                ' C01 of that salesperson's TBA037 row.
                cmdtext = " select C01 from TBA037 "
                cmdtext &= String.Format(" where A01={0}", SqlInsert(myC04))
                ' The & "" keeps a missing row from yielding Nothing, so a salesperson with no
                ' TBA037 row leaves the approver empty.
                myC24 = Trim(Fun_GetData(AdoConn1, cmdtext) & "")
            End If

            '==============

            '新增資料
            '==============
            If myDataFlag = 1 Then

                '單號
                cNo = NumberMY(AdoConn1, "TBB009L", "A01", myC01)
                ' The number from NumberMY replaces whatever TxtA01 held, and is returned through
                ' both cNo and ref訂單單號 so the caller can key the detail lines to it.
                myA01 = cNo
                ref訂單單號 = myA01

                ' The values below are positional: each appended value fills the next column in
                ' this list, so a column added here needs its value at the same position or every
                ' later field shifts.
                cmdtext = " insert into TBB009L (A01,A02,C01,C02,C03,C04,C05,C10,C11,C12,C13,C14,C15,C23,C24,C25,C26,C27,C30,C31,C32,C33,C34,C35,C36,C37,C38,C39,C40,C41,C42,C43,C44,C45,C46,C47,C48,C49,C50,C51,C52,C53,C54,C55,C56,C57,C58,C59,C60,C61,C62,C63,C64,C65,C66,C67,C68,C69,C70,C71,C72,C73,C74,C75,C76,C77,C78,C79,C80,C81,C82,C83,C84,C85,C86,C87,C88,C89,C90,C91,C92,C93) values ("
                cmdtext &= SqlInsert(cNo) & ","
                ' A02 is the store in ComboA02 (myA02), as used by the detail lines, the stock posting and the edit's Where.
                cmdtext &= SqlInsert(myA02) & ","
                cmdtext &= SqlInsert(myC01) & "," '客戶代號
                cmdtext &= SqlInsert(myC02) & "," '訂單時間
                cmdtext &= SqlInsert(myC03) & "," '日期
                cmdtext &= SqlInsert(myC04) & "," '業務員
                cmdtext &= SqlInsert(myC05) & "," '幣別
                cmdtext &= SqlInsert(0, True) & "," '含沖數量1
                cmdtext &= SqlInsert(0, True) & "," '含沖數量2
                cmdtext &= SqlInsert(0, True) & "," '含沖數量3
                cmdtext &= SqlInsert(0, True) & "," '匯率
                cmdtext &= SqlInsert(0, True) & "," '原幣金額
                cmdtext &= SqlInsert(0, True) & "," '訂單狀態		0:新增,15:審核中,21:已審核,99:訂單已結案
                ' C23 records the user in strUserName as the creator of the order.
                cmdtext &= SqlInsert(strUserName) & "," '建檔人員
                cmdtext &= SqlInsert(myC24) & "," '審核人員
                cmdtext &= SqlInsert(0, True) & "," '作廢人員
                cmdtext &= SqlInsert(0, True) & "," '提貨人員
                cmdtext &= SqlInsert("") & "," '庫存異動人員
                cmdtext &= SqlInsert(0, True) & "," '扣帳方式
                cmdtext &= SqlInsert(myC31, True) & "," '銷售稅額
                cmdtext &= SqlInsert(myC32, True) & "," '原始佣金
                cmdtext &= SqlInsert("") & "," '已發送E-mail
                cmdtext &= SqlInsert("") & "," '寄送E-mail訊息
                cmdtext &= SqlInsert(myC35, True) & "," '有效金額
                cmdtext &= SqlInsert(myC36, True) & "," '有效佣金
                cmdtext &= SqlInsert(myC37) & "," '客戶訂單單號
                cmdtext &= SqlInsert(myC38) & "," '函電號碼
                cmdtext &= SqlInsert(myC39) & "," '訂單備註
                cmdtext &= SqlInsert(myC40) & "," '回傳單號
                cmdtext &= SqlInsert(myC41) & "," '客戶備註
                cmdtext &= SqlInsert(myC42) & "," '開票備註
                cmdtext &= SqlInsert("") & "," '出貨單列印次數
                cmdtext &= SqlInsert("0", True) & "," '寄送Email訊息
                cmdtext &= SqlInsert("1") & "," '送奠出貨單時間
                cmdtext &= SqlInsert(myC46, True) & "," '出貨日期
                cmdtext &= SqlInsert(myC47) & "," '出貨狀態
                cmdtext &= SqlInsert("") & "," '合計數量
                cmdtext &= SqlInsert(myC49) & "," '客戶型態
                cmdtext &= SqlInsert(myC50) & "," '付款方式
                cmdtext &= SqlInsert(myC51) & "," '收款人員
                cmdtext &= SqlInsert(myC52) & "," '營業稅額計算方式
                cmdtext &= SqlInsert("") & ","
                cmdtext &= SqlInsert("") & ","
                cmdtext &= SqlInsert("") & ","
                cmdtext &= SqlInsert("") & ","
                cmdtext &= SqlInsert("") & ","
                cmdtext &= SqlInsert("0", True) & ","
                ' From here on each value is appended with its trailing comma through
                ' String.Format; the order still follows the column list, so this value lands in
                ' C59.
                cmdtext &= String.Format("{0},", SqlInsert(myC59)) '客戶訂單號碼型態 "門市/客戶訂單編號-供平台客戶館回稱"
                cmdtext &= String.Format("{0},", SqlInsert(myC60)) '"平台客戶編號"
                cmdtext &= String.Format("{0},", SqlInsert("0", True)) '工作站
                cmdtext &= String.Format("{0},", SqlInsert(myC62)) '客戶單號時間
                cmdtext &= String.Format("{0},", SqlInsert(myC63)) '門市訂單號
                cmdtext &= String.Format("{0},", SqlInsert(myC64))
                cmdtext &= String.Format("{0},", SqlInsert(myC65))
                cmdtext &= String.Format("{0},", SqlInsert(myC66))
                cmdtext &= String.Format("{0},", SqlInsert(myC67)) '付款通路代號
                ' C68 is trimmed on insert; the edit path below writes it untrimmed.
                cmdtext &= String.Format("{0},", SqlInsert(myC68.Trim))
                cmdtext &= String.Format("{0},", SqlInsert(myC69))
                cmdtext &= String.Format("{0},", SqlInsert(myC70))
                cmdtext &= String.Format("{0},", SqlInsert(myC71, True))
                cmdtext &= String.Format("{0},", SqlInsert(myC72)) '自動日期編號
                cmdtext &= String.Format("{0},", SqlInsert(myC73)) '訂單來源註記
                cmdtext &= String.Format("{0},", SqlInsert(""))
                cmdtext &= String.Format("{0},", SqlInsert(""))
                cmdtext &= String.Format("{0},", SqlInsert(""))
                ' C77 is passed as a number here, so the form's TxtC77 must hold a numeric value
                ' or an empty string.
                cmdtext &= String.Format("{0},", SqlInsert(myC77, True))
                cmdtext &= String.Format("{0},", SqlInsert(""))
                cmdtext &= String.Format("{0},", SqlInsert("0", True))
                cmdtext &= String.Format("{0},", SqlInsert("0", True))
                cmdtext &= String.Format("{0},", SqlInsert(""))
                cmdtext &= String.Format("{0},", SqlInsert(""))
                cmdtext &= String.Format("{0},", SqlInsert(""))
                cmdtext &= String.Format("{0},", SqlInsert(""))

                ' This is C85; it has no trailing comma, so each later value is prefixed with a
                ' comma instead, and the closing parenthesis follows C93 directly.
                cmdtext &= String.Format("{0}", SqlInsert("0", True))
                cmdtext &= String.Format(",{0}", SqlInsert(myC86)) '收件人姓名
                cmdtext &= String.Format(",{0}", SqlInsert(myC87)) '收件人手機
                cmdtext &= String.Format(",{0}", SqlInsert(""))
                cmdtext &= String.Format(",{0}", SqlInsert(myC89))
                ' C90 takes PubAR現金, and C91 to C93 follow as blank, zero and zero.
                cmdtext &= String.Format(",{0}", SqlInsert(PubAR現金))
                cmdtext &= String.Format(",{0}", SqlInsert(""))
                cmdtext &= String.Format(",{0}", SqlInsert("0", True))
                cmdtext &= String.Format(",{0}", SqlInsert("0", True))
                cmdtext &= ")"

                ' The statement runs on the connection's shared command object, replacing its
                ' CommandText; a database error jumps to the Catch and the function returns False.
                With AdoConn1
                    .objCmd.CommandText = cmdtext
                    .objCmd.ExecuteNonQuery()
                End With

            End If
            '編輯資料
            '==============
            If myDataFlag = 2 Then
                ' add1 is set only on this edit path; an insert leaves it as the caller passed it.
                add1 = "E"
                ref訂單單號 = myA01
                '單頭================
                cmdtext = " Update TBB009L set " & "C03=" & SqlInsert(myC03) & "," '日期
                cmdtext &= "A02=" & SqlInsert(myA02) & "," '庫存代號
                cmdtext &= "C01=" & SqlInsert(myC01) & "," '客戶代號
                cmdtext &= "C04=" & SqlInsert(myC04) & "," '業務代號
                cmdtext &= "C05=" & SqlInsert(myC05) & "," '幣別
                ' C23 is overwritten with the current user on every edit, so it ends up naming the
                ' last user who saved the order.
                cmdtext &= "C23=" & SqlInsert(strUserName) & "," '建檔人員
                cmdtext &= "C24=" & SqlInsert(myC24) & "," '審核人員
                cmdtext &= "C31=" & SqlInsert(myC31, True) & "," '銷售稅額
                cmdtext &= "C32=" & SqlInsert(myC32, True) & "," '原始佣金
                cmdtext &= "C35=" & SqlInsert(myC35, True) & "," '有效金額
                cmdtext &= "C36=" & SqlInsert(myC36, True) & "," '有效佣金
                cmdtext &= "C37=" & SqlInsert(myC37) & "," '客戶訂單單號
                cmdtext &= "C38=" & SqlInsert(myC38) & "," '函電號碼
                cmdtext &= "C39=" & SqlInsert(myC39) & "," '訂單備註
                cmdtext &= "C40=" & SqlInsert(myC40) & "," '回傳單號
                cmdtext &= "C41=" & SqlInsert(myC41) & "," '客戶備註
                cmdtext &= "C42=" & SqlInsert(myC42) & "," '開票備註
                cmdtext &= "C46=" & SqlInsert(myC46, True) & "," '出貨日期
                cmdtext &= "C47=" & SqlInsert(myC47) & "," '出貨狀態
                cmdtext &= "C49=" & SqlInsert(myC49) & "," '客戶型態
                cmdtext &= "C50=" & SqlInsert(myC50) & "," '付款方式
                cmdtext &= "C51=" & SqlInsert(myC51) & "," '收款人員
                cmdtext &= "C52=" & SqlInsert(myC52) & "," '營業稅額計算方式
                cmdtext &= String.Format("C59={0},", SqlInsert(myC59)) '客戶訂單號碼型態 "門市/客戶訂單編號-供平台客戶館回稱"
                cmdtext &= String.Format("C60={0},", SqlInsert(myC60)) '"平台客戶編號"
                cmdtext &= String.Format("C62={0},", SqlInsert(myC62)) '客單時間
                cmdtext &= String.Format("C63={0},", SqlInsert(myC63)) '門市訂單號
                cmdtext &= String.Format("C67={0},", SqlInsert(myC67)) '付款通路代號
                cmdtext &= String.Format("C68={0},", SqlInsert(myC68))
                cmdtext &= String.Format("C70={0},", SqlInsert(myC70))
                cmdtext &= String.Format("C72={0},", SqlInsert(myC72)) '自動日期編號
                cmdtext &= String.Format("C73={0},", SqlInsert(myC73)) '訂單來源註記
                ' This is the last SET item, so it has no trailing comma before the Where clause.
                cmdtext &= String.Format("C77={0}", SqlInsert(myC77))
                ' The row is matched on the order number alone, so an edit that changes the
                ' warehouse (A02, set above) still finds it.
                cmdtext &= " Where A01=" & SqlInsert(myA01)

                ' A Where that matches no row is not reported, so the function still returns True.
                With AdoConn1
                    .objCmd.CommandText = cmdtext
                    .objCmd.ExecuteNonQuery()
                End With
            End If

        Catch ex As Exception
            ' Err.Description holds either the message raised above or, for other failures, the
            ' message of the caught exception, which VB copies into Err when the Catch is entered.
            cMsg = Err.Description
            Return False
        End Try

        ' Reached when the stock check passes and any insert or update ran without error.
        Return True
    End Function

#Region "組合商品明細"
    ''' <summary>
    ''' 檢查商品代碼清單 strItemList(SqlInsert 加好引號、逗號分隔，例 'A001','A002')：
    ''' 每個代碼都要在 TBA011 且不是組合品(C51 空白)。全部正確傳回 ""，否則傳回錯誤訊息並列出有問題的代碼；查詢失敗時傳回錯誤訊息。
    ''' </summary>
    Public Function fun_chackItemNotGRItem(ByRef DB As ClassDB, ByVal strItemList As String) As String
        ' Error texts are built from the trimmed, de-duplicated codes in the order they appear in
        ' strItemList.
        Dim lstItem As New List(Of String)
        Dim strSQL As String = ""
        Dim strErr As String = ""
        Dim str不存在 As String = ""
        Dim str組合品 As String = ""
        Dim dt As DataTable
        ' Case-insensitive keys let "a001" in the list match "A001" from the table.
        Dim dicItem As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Try
            '拆回代碼(引號內 '' 為一個單引號)；沒有引號時以逗號分開
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(strItemList & "", "'((?:[^']|'')*)'")
                lstItem.Add(m.Groups(1).Value.Replace("''", "'"))
            Next
            ' With no quoted tokens at all, the text is split on commas, so A001,A002 is also
            ' accepted.
            If lstItem.Count = 0 Then lstItem.AddRange(Split(strItemList & "", ","))
            ' Blanks are removed and duplicates collapsed regardless of case, so 'A001','a001' is
            ' checked once.
            lstItem = lstItem.Select(Function(x) x.Trim).Where(Function(x) x <> "").Distinct(StringComparer.OrdinalIgnoreCase).ToList
            ' An empty list is treated as valid and makes no query.
            If lstItem.Count = 0 Then Return ""

            ' A null C51 is read as an empty string, so only a non-blank C51 marks an item as a
            ' bundle.
            strSQL = " select A01," & Ft_IIF_Isnull("C51", "''") & " as C51 from TBA011"
            strSQL &= " where A01 in(" & SqlPar(lstItem.Count) & ")"
            ' The codes are passed as parameters for the placeholders from SqlPar, not pasted into
            ' the SQL text.
            dt = DB.GetDataTable(DB, strSQL, strErr, lstItem.ToArray)
            If strErr <> "" Then Return strErr
            For Each dr As DataRow In dt.Rows
                ' Codes are trimmed on both sides so padded database values still match the
                ' trimmed list entries.
                dicItem(Trim(dr("A01"))) = Trim(dr("C51"))
            Next

            ' Example: for 'A','B', where A has no TBA011 row and B has C51 filled, A goes to the
            ' missing list and B to the bundle list, giving a two-line message.
            For Each strItem As String In lstItem
                If Not dicItem.ContainsKey(strItem) Then
                    str不存在 &= strItem & ","
                ElseIf dicItem(strItem) <> "" Then
                    str組合品 &= strItem & ","
                End If
            Next
        Catch ex As Exception
            ' Any exception during parsing or the query returns its description, which callers
            ' receive as a non-empty error just like a validation failure.
            Return Err.Description
        End Try

        Dim strMsg As String = ""
        ' Each list ends with a comma from the loop, which TrimEnd removes before the codes are
        ' shown.
        If str不存在 <> "" Then
            strMsg = "錯誤!!商品代碼 " & str不存在.TrimEnd(","c) & " 不存在，無法存檔!!"
        End If
        If str組合品 <> "" Then
            ' When both problems occur, the two messages are joined with strNewLine.
            If strMsg <> "" Then strMsg &= strNewLine
            strMsg &= "錯誤!!商品代碼 " & str組合品.TrimEnd(","c) & " 是組合商品，不可當一般商品存檔!!"
        End If
        Return strMsg
    End Function

    ''' <summary>
    ''' 組合商品(mydt4：mydt3 中 C17 有值的列，C01 組合品代碼、C02 數量、C03 單價、C04 金額、C05 人員、C06 折扣、C13、C18 G2Flag、C22)
    ''' 寫入暫存表(先執行呼叫者已加入 sbSQL 的 SQL，再以 AdoConn1 逐筆以參數 insert，跟著呼叫者的交易)：
    ''' 1. 每個組合品一列寫入 Ft_TableTemp("TBB011" &amp; by組合表 &amp; "Temp")，欄位 LangTBHand("TBB011" &amp; by組合表)，序號 A03 由 1 起算；
    ''' 2. 組合明細(TBA011GRIT：A01 組合品、C01 商品、C02 每組數量)展開成一般商品列寫入 Ft_TableTemp("TBB011" &amp; by商品表 &amp; "Temp")，
    '''    序號接著 j1，數量 = 組合品數量 × 每組數量，金額依商品原價(TBA011.C09)比例分攤組合品金額(原價都是 0 時依數量)，尾差放最後一項，
    '''    C17 記錄所屬組合品的序號(組合表的 A03)，所以單頭合計(加總商品暫存表 C04)含組合品金額，庫存也依組合明細過帳。
    ''' mydt4 是倒序放入的(InsertAt 0)，這裡由最後一列往前處理，回復畫面上的順序。
    ''' 有寫入時 mychk = True，j1 為下一個商品序號；組合明細只有商品，by服務表 與 j(服務序號)不變。
    ''' 組合品沒有設定組合明細、或明細商品不存在時發生錯誤(Err.Raise)，由呼叫者的 Catch 接到。
    ''' 組合明細以 AdoConn1(呼叫者傳入的同一個連線)讀取。
    ''' </summary>
    Public Sub OrderIn_DtillUpdate_mydt4_ALL_TEST(ByVal byA01 As String, ByVal byA02 As String,
                                                 ByVal by組合表 As String, ByVal by服務表 As String, ByVal by商品表 As String,
                                                 ByRef mychk As Boolean, ByRef j As Integer, ByRef j1 As Integer,
                                                 ByRef mydt4 As DataTable, ByRef sbSQL As System.Text.StringBuilder)
        Dim strSQL As String = ""
        Dim strErr As String = ""
        ' The bundle rows go to the temporary table derived from by組合表, and the component rows go
        ' to the one derived from by商品表; both use the column list from LangTBHand.
        Dim strGR表 As String = Ft_TableTemp("TBB011" & by組合表 & "Temp")
        Dim strGR欄 As String = LangTBHand("TBB011" & by組合表)
        Dim strL表 As String = Ft_TableTemp("TBB011" & by商品表 & "Temp")
        Dim strL欄 As String = LangTBHand("TBB011" & by商品表)
        ' intGR numbers the bundle rows from 1 and is also written into each component's C17,
        ' linking it to its bundle row.
        Dim intGR As Integer = 1        '組合表序號
        ' A negative intRound is clamped to 0 because Math.Round rejects negative digit counts.
        Dim intRd As Integer = Math.Max(intRound, 0)
        Dim lst組合品 As New List(Of String)
        Dim dtGR As DataTable

        ' On these early exits sbSQL is neither run nor cleared, so the caller's queued SQL is
        ' left for the caller to execute.
        If mydt4 Is Nothing OrElse mydt4.Rows.Count = 0 Then Exit Sub

        ' Distinct bundle codes are collected so the component query reads each bundle's rows
        ' once.
        For i As Integer = mydt4.Rows.Count - 1 To 0 Step -1
            Dim str組合品 As String = Trim(mydt4.Rows(i)("C01"))
            If str組合品 <> "" AndAlso Not lst組合品.Contains(str組合品) Then lst組合品.Add(str組合品)
        Next
        If lst組合品.Count = 0 Then Exit Sub

        '組合明細(商品原價用來分攤金額)
        strSQL = " select a.A01,a.C01," & Ft_IIF_Isnull("a.C02", "1") & " as C02,b.A01 as ItemA01," & Ft_IIF_Isnull("b.C09", "0") & " as C09"
        strSQL &= " from TBA011GRIT a left join TBA011 b on a.C01=b.A01"
        strSQL &= " where a.A01 in(" & SqlPar(lst組合品.Count) & ")"
        strSQL &= " order by a.A01,a.C01"
        ' The query runs on the same AdoConn1 as the inserts; a query error is raised so the
        ' caller's Catch receives the text.
        dtGR = AdoConn1.GetDataTable(AdoConn1, strSQL, strErr, lst組合品.ToArray)
        If strErr <> "" Then
            Err.Description = strErr
            Err.Raise(1)
        End If

        '呼叫者已加入 sbSQL 的 SQL 先執行，寫入的順序不變
        Exec_SqlMSAC(AdoConn1, sbSQL) : sbSQL.Clear()
        For i As Integer = mydt4.Rows.Count - 1 To 0 Step -1
            Dim dr As DataRow = mydt4.Rows(i)
            Dim str組合品 As String = Trim(dr("C01"))
            If str組合品 = "" Then Continue For

            ' Quantity C02 and amount C04 of the bundle line are what the components split between
            ' them.
            Dim dec數量 As Decimal = DEC_X(dr("C02"))
            Dim dec金額 As Decimal = DEC_X(dr("C04"))
            Dim strC22 As String = ""
            ' C22 is optional in mydt4; when the column is absent the bundle row gets an empty
            ' C22.
            If mydt4.Columns.IndexOf("C22") >= 0 Then strC22 = dr("C22") & ""

            ' Picks this bundle's component rows from the single query above, in the query's A01,
            ' C01 order.
            Dim drItems() As DataRow = dtGR.Select("A01=" & SqlInsert(str組合品, False))
            ' A bundle with no component rows stops the whole save by raising, after any rows
            ' already written earlier in this loop.
            If drItems.Length = 0 Then
                Err.Description = "錯誤!!組合商品 " & str組合品 & " 沒有設定組合明細，無法存檔!!"
                Err.Raise(1)
            End If
            For Each drI As DataRow In drItems
                If Trim(drI("ItemA01")) = "" Then
                    Err.Description = "錯誤!!組合商品 " & str組合品 & " 的組合明細 " & Trim(drI("C01")) & " 不存在於商品資料，無法存檔!!"
                    Err.Raise(1)
                End If
            Next

            '組合品本身
            fun_TBB011Insert(strGR表, strGR欄, byA01, byA02, intGR, str組合品, dr("C02") & "", dr("C03") & "", dr("C04") & "",
                                              dr("C05") & "", dr("C06") & "", "", dr("C13") & "", "", dr("C18") & "", strC22)

            '組合明細：數量與分攤金額
            Dim dec每組() As Decimal = drItems.Select(Function(x) DEC_X(x("C02"))).ToArray
            Dim dec比重() As Decimal = drItems.Select(Function(x) DEC_X(x("C09")) * DEC_X(x("C02"))).ToArray
            ' When every component's price is zero the split falls back to the per-set quantities,
            ' so components still share the amount by how many go into a set.
            If dec比重.Sum = 0 Then dec比重 = dec每組.ToArray
            Dim dec總比重 As Decimal = dec比重.Sum
            Dim dec已分攤 As Decimal = 0
            ' With three equal weights and an amount of 100, rounding gives 33 and 33, and the
            ' last item takes 34, so the parts always add up to the bundle amount.
            For k As Integer = 0 To drItems.Length - 1
                Dim decQty As Decimal = dec數量 * dec每組(k)
                Dim decAmt As Decimal
                If k = drItems.Length - 1 Then
                    decAmt = dec金額 - dec已分攤
                ElseIf dec總比重 <> 0 Then
                    ' Non-last items are rounded away from zero to intRd places; if the total
                    ' weight is zero they get 0 and the last item takes the whole amount.
                    decAmt = Math.Round(dec金額 * dec比重(k) / dec總比重, intRd, MidpointRounding.AwayFromZero)
                Else
                    decAmt = 0
                End If
                dec已分攤 += decAmt
                Dim decPrice As Decimal = 0
                ' The unit price is derived back from the allocated amount to four places; a zero
                ' quantity leaves the price at 0 to avoid a division by zero.
                If decQty <> 0 Then decPrice = Math.Round(decAmt / decQty, 4, MidpointRounding.AwayFromZero)

                ' Component lines get C06 "100", a note in C11 naming the bundle, and C17 set to
                ' the bundle's intGR; decimals use the invariant culture so DEC_X reads them with
                ' a dot separator.
                fun_TBB011Insert(strL表, strL欄, byA01, byA02, j1, Trim(drItems(k)("C01")),
                                                  decQty.ToString(Globalization.CultureInfo.InvariantCulture),
                                                  decPrice.ToString(Globalization.CultureInfo.InvariantCulture),
                                                  decAmt.ToString(Globalization.CultureInfo.InvariantCulture),
                                                  dr("C05") & "", "100", "【" & fw("組合品") & ":" & str組合品 & "】", dr("C13") & "",
                                                  intGR.ToString, dr("C18") & "", "")
                ' j1 keeps counting across bundles, so component lines of later bundles continue
                ' the item sequence the caller started.
                j1 = j1 + 1
            Next

            ' The next bundle gets the next row number in the bundle table.
            intGR = intGR + 1
            ' mychk becomes True only after at least one bundle row and its components have been
            ' written.
            mychk = True
        Next
    End Sub

    '訂單商品/組合品明細暫存表的 insert(以 AdoConn1 在呼叫者的交易中執行)，值的順序依 LangTBHand("TBB011L")：
    'A01,A02,A03,C01,C02,C03,C04,C05,C06,C07,C08,C10,C11,C12,C13,C14,C15,C16,C17,C18,C19,C20,C21,C22,C23,C24,C25
    Private Sub fun_TBB011Insert(ByVal strTable As String, ByVal strCols As String, ByVal byA01 As String, ByVal byA02 As String,
                                      ByVal intA03 As Integer, ByVal strC01 As String, ByVal strC02 As String, ByVal strC03 As String,
                                      ByVal strC04 As String, ByVal strC05 As String, ByVal strC06 As String, ByVal strC11 As String,
                                      ByVal strC13 As String, ByVal strC17 As String, ByVal strC18 As String, ByVal strC22 As String)
        ' Fourteen parameters fill the variable columns; the fixed literals fill the rest, with
        ' blanks for the text columns and zeros for C14 to C16, C24 and C25.
        Dim SqlStr As String
        SqlStr = " insert into " & strTable & " (" & strCols & ") values ("
        ' The value list is positional against strCols: @A10 lands in C11, @A11 in C13, @A12 and
        ' @A13 in C17 and C18, and @A14 in C22. A change to the column list needs the same change
        ' here.
        SqlStr = SqlStr & "@A01,@A02,@A03,@A04,@A05,@A06,@A07,@A08,@A09,'','','',@A10,'',@A11,0,0,0,@A12,@A13,'','','',@A14,'',0,0)"
        ' Quantity, price, amount and C06 go through DEC_X as decimals, and the text values are
        ' trimmed; the row is inserted through the AdoConn1 visible to this module.
        Exec_SqlMSAC(AdoConn1, SqlStr, New Object() {Trim(byA01), Trim(byA02), intA03, Trim(strC01), DEC_X(strC02), DEC_X(strC03), DEC_X(strC04),
                                                    Trim(strC05), DEC_X(strC06), Trim(strC11), Trim(strC13), Trim(strC17), Trim(strC18), Trim(strC22)})
    End Sub
#End Region
End Module
