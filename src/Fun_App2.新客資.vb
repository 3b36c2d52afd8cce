' Finds or creates the customer record in TBA037 for an order shown on one of six order-input
' forms, then stores that customer id on the order header row in TBB009L. The form's controls are
' first bound to local variables by form name. The customer is then looked up by a
' platform-account tag in C20, or by the TxtC49 value plus phone or TxtC51. If no customer is
' found, a new row is inserted under the next numeric id. Otherwise the non-blank form values are
' written onto the existing row, unless a shopee lookup cleared Bl1. The function returns True on
' success; on an exception inside the Try it puts the error text in cMsg and returns False.
Imports EZTSlogic

Partial Module Fun_App2


    ''' <summary>
    ''' 新客資 台灣
    ''' </summary>
    Public Function AddCuID(ByVal byInfileFlag As String, ByRef formx As Form, ByRef cMsg As String, ByRef DB As ClassDB, leadd As Boolean, ByVal by平台名稱 As String, ByVal by平台顧客帳號 As String, ByVal by_s手機載具號碼 As String) As Boolean
        ' Only one of these form references is set, chosen by matching formx.Name in the branches
        ' below; the others stay Nothing.
        Dim frmIn As frmCustOrderInput = Nothing
        Dim frmIn_API As frmCustOrderInput_API = Nothing
        Dim frmIn_API_v2 As frmCustOrderInput_API_V2 = Nothing
        Dim frmIn_API_momo1 As frmCustOrderInput_API_momo1 = Nothing
        Dim frmIn_API_momo As frmCustOrderInput_API_momo = Nothing
        Dim frmIn2 As frmCustOrderInput2 = Nothing

        ' These locals point at the form's own controls, so setting their Text later (for example
        ' TxtC04 with the found customer id) changes what the open form shows.
        Dim Txtb1 As TextBox = Nothing
        Dim TxtC13 As TextBox = Nothing '總計
        Dim Txttax1 As TextBox = Nothing '稅金
        Dim Txttax2 As TextBox = Nothing '折扣金額
        Dim txtC46 As TextBox = Nothing '折扣%
        Dim TxtC35 As TextBox = Nothing '商品貨品金額
        Dim TxtC36 As TextBox = Nothing '商品費用金額
        Dim TxtC01 As TextBox = Nothing  '單別
        Dim TxtC03 As TextBox = Nothing '單號
        Dim ComboC05 As ComboBox = Nothing '幣別
        Dim ComboC52 As ComboBox = Nothing '稅種
        Dim ComboA02 As ComboBox = Nothing  '店別
        Dim TxtC37 As TextBox = Nothing '商品貨品台幣金額
        Dim TxtC38 As TextBox = Nothing '商品費用台幣金額
        Dim TxtC39 As TextBox = Nothing '訂單備註
        Dim TxtC40 As TextBox = Nothing '業務
        Dim TxtC41 As TextBox = Nothing '部門
        Dim txtC42 As TextBox = Nothing '交期
        Dim TxtC49 As TextBox = Nothing '客戶代號
        Dim TxtC50 As TextBox = Nothing '客戶電話
        Dim TxtC51 As TextBox = Nothing '客戶郵遞 MSP_不用
        Dim TxtC04 As TextBox = Nothing '客戶編號
        Dim TxtC15 As TextBox = Nothing '送貨地址
        Dim txtA01 As TextBox = Nothing '0=新增,1=更新
        Dim Txt實輸入單號 As TextBox = Nothing '實際輸入單號demo用
        Dim txtC24 As TextBox = Nothing
        ' The underscore-prefixed boxes start as detached TextBoxes, so they can hold values the
        ' forms do not supply directly; _TxtC55 and _TxtC56 are later swapped for the form's own
        ' controls.
        Dim _TxtC19 As New TextBox '備註1
        Dim _txtC40 As New TextBox '備註2
        Dim _TxtC57 As New TextBox '匯率
        Dim _TxtC55 As New TextBox '運費
        Dim _TxtC56 As New TextBox '包裝費
        Dim _TxtC58 As New TextBox '發票敘述
        Dim _TxtC59 As New TextBox '手機載具號碼
        Dim clsI As New ClassCuest
        ' This receives the carrier code passed in by_s手機載具號碼. The cleaned value goes to C59 on
        ' insert, and to a C59 update when it is not blank.
        Dim s_手機載具號碼 As String = ""

        '載具 要符合欄位條件
        '條件1. C59 =/ 開頭 
        '條件2. len( C59 ) =8bytes
        s_手機載具號碼 = Fun_Days.Trim(by_s手機載具號碼)
        ' A blank carrier code skips every check and stays blank, so nothing is written to C59 for
        ' it in the update branch.
        If s_手機載具號碼.Trim <> "" Then
            ' Only a value that starts with "/" and is exactly 8 characters long is scanned
            ' further; any other non-blank value passes through as it was trimmed.
            If Left(s_手機載具號碼, 1) = "/" Then
                If s_手機載具號碼.Length = 8 Then
                    ' The scan walks the trimmed string with 1-based Mid. The first character for
                    ' which Fun_Days.CLEN returns 2 clears the whole value and ends the loop.
                    For ii As Integer = 1 To s_手機載具號碼.Length
                        If Fun_Days.CLEN(Mid(s_手機載具號碼.Trim, ii, 1)) = 2 Then
                            s_手機載具號碼 = ""
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        ' For forms named frmCustOrder, frmQuotation or frmQuotationEn, and for any name not
        ' matched below, no controls are bound. The code after the branches reads TxtC50 and the
        ' other controls, so formx has to be one of the six order-input forms handled here.
        If formx.Name.ToLower <> "frmCustOrder".ToLower Then
            If formx.Name.ToLower <> "frmQuotation".ToLower Then
                If formx.Name.ToLower <> "frmQuotationEn".ToLower Then

                    ' Names are compared in lower case, so "FRMCUSTORDERINPUT" matches as well.
                    ' Each of the six branches binds the same set of controls from a different
                    ' form class.
                    If formx.Name.ToLower = "frmCustOrderInput".ToLower Then
                        frmIn = CType(formx, frmCustOrderInput)

                        Txtb1 = Nothing
                        TxtC13 = frmIn.TxtC13
                        Txttax1 = frmIn.Txttax1
                        Txttax2 = frmIn.Txttax2
                        txtC46 = frmIn.txtC46
                        TxtC35 = frmIn.TxtC35
                        TxtC36 = frmIn.TxtC36
                        TxtC01 = frmIn.TxtC01
                        TxtC03 = frmIn.TxtC03
                        ComboC05 = frmIn.ComboC05
                        ComboC52 = frmIn.ComboC52
                        ComboA02 = frmIn.ComboA02
                        TxtC37 = frmIn.TxtC37
                        TxtC38 = frmIn.TxtC38
                        TxtC39 = frmIn.TxtC39
                        TxtC40 = frmIn.TxtC40
                        TxtC41 = frmIn.TxtC41
                        txtC42 = frmIn.txtC42
                        TxtC49 = frmIn.TxtC49
                        TxtC50 = frmIn.TxtC50
                        TxtC51 = frmIn.TxtC51
                        TxtC04 = frmIn.TxtC04
                        TxtC15 = frmIn.TxtC15
                        txtA01 = frmIn.TxtA01
                        txtC24 = frmIn.TxtC24

                        ' txtPS and txtPS1 are copied by value into the detached boxes. Their text
                        ' later becomes C20 and C40 of the customer row.
                        _TxtC19.Text = frmIn.txtPS.Text
                        _txtC40.Text = frmIn.txtPS1.Text
                        ' Blank amount fields are set to "0" on the form itself, because the
                        ' locals share the form's controls.
                        TxtC13.Text = IIf(frmIn.TxtC13.Text = "", "0", frmIn.TxtC13.Text)
                        Txttax1.Text = IIf(frmIn.Txttax1.Text = "", "0", frmIn.Txttax1.Text)
                        Txttax2.Text = IIf(frmIn.Txttax2.Text = "", "0", frmIn.Txttax2.Text)
                        txtC46.Text = IIf(frmIn.txtC46.Text = "", "0", frmIn.txtC46.Text)
                        TxtC35.Text = IIf(frmIn.TxtC35.Text = "", "0", frmIn.TxtC35.Text)
                        TxtC36.Text = IIf(frmIn.TxtC36.Text = "", "0", frmIn.TxtC36.Text)
                        ' The address box TxtC15 also gets "0" when blank, so the form shows "0"
                        ' there after this call.
                        TxtC15.Text = IIf(frmIn.TxtC15.Text = "", "0", frmIn.TxtC15.Text)
                        ' _TxtC57 and _TxtC58 are emptied in every branch. That gives empty values
                        ' for C19 and C45 on insert and skips their update statements.
                        _TxtC57.Text = ""
                        ' This replaces the detached box with the form's own shipping-fee control.
                        ' The value then goes to C43 on insert or update, and _TxtC56 does the
                        ' same for C44.
                        _TxtC55 = frmIn.TxtC55 '運費
                        _TxtC56 = frmIn.TxtC56 '包裝費
                        _TxtC58.Text = ""
                        _TxtC59.Text = "0"

                    ElseIf formx.Name.ToLower = "frmCustOrderInput2".ToLower Then
                        ' This branch has the same layout as the frmCustOrderInput branch; only
                        ' the source form class differs.
                        frmIn2 = CType(formx, frmCustOrderInput2)

                        Txtb1 = Nothing
                        TxtC13 = frmIn2.TxtC13
                        Txttax1 = frmIn2.Txttax1
                        Txttax2 = frmIn2.Txttax2
                        txtC46 = frmIn2.txtC46
                        TxtC35 = frmIn2.TxtC35
                        TxtC36 = frmIn2.TxtC36
                        TxtC01 = frmIn2.TxtC01
                        TxtC03 = frmIn2.TxtC03
                        ComboC05 = frmIn2.ComboC05
                        ComboC52 = frmIn2.ComboC52
                        ComboA02 = frmIn2.ComboA02
                        TxtC37 = frmIn2.TxtC37
                        TxtC38 = frmIn2.TxtC38
                        TxtC39 = frmIn2.TxtC39
                        TxtC40 = frmIn2.TxtC40
                        TxtC41 = frmIn2.TxtC41
                        txtC42 = frmIn2.txtC42
                        TxtC49 = frmIn2.TxtC49
                        TxtC50 = frmIn2.TxtC50
                        TxtC51 = frmIn2.TxtC51
                        TxtC04 = frmIn2.TxtC04
                        TxtC15 = frmIn2.TxtC15
                        txtA01 = frmIn2.TxtA01
                        txtC24 = frmIn2.TxtC24

                        _TxtC19.Text = frmIn2.txtPS.Text
                        _txtC40.Text = frmIn2.txtPS1.Text
                        TxtC13.Text = IIf(frmIn2.TxtC13.Text = "", "0", frmIn2.TxtC13.Text)
                        Txttax1.Text = IIf(frmIn2.Txttax1.Text = "", "0", frmIn2.Txttax1.Text)
                        Txttax2.Text = IIf(frmIn2.Txttax2.Text = "", "0", frmIn2.Txttax2.Text)
                        txtC46.Text = IIf(frmIn2.txtC46.Text = "", "0", frmIn2.txtC46.Text)
                        TxtC35.Text = IIf(frmIn2.TxtC35.Text = "", "0", frmIn2.TxtC35.Text)
                        TxtC36.Text = IIf(frmIn2.TxtC36.Text = "", "0", frmIn2.TxtC36.Text)
                        TxtC15.Text = IIf(frmIn2.TxtC15.Text = "", "0", frmIn2.TxtC15.Text)
                        _TxtC57.Text = ""
                        _TxtC55 = frmIn2.TxtC55 '運費
                        _TxtC56 = frmIn2.TxtC56 '包裝費
                        _TxtC58.Text = ""
                        _TxtC59.Text = "0"

                    ElseIf formx.Name.ToLower = "frmCustOrderInput_API".ToLower Then
                        ' This branch binds the same controls from frmCustOrderInput_API, with the
                        ' same blank-to-"0" defaults.
                        frmIn_API = CType(formx, frmCustOrderInput_API)

                        Txtb1 = Nothing
                        TxtC13 = frmIn_API.TxtC13
                        Txttax1 = frmIn_API.Txttax1
                        Txttax2 = frmIn_API.Txttax2
                        txtC46 = frmIn_API.txtC46
                        TxtC35 = frmIn_API.TxtC35
                        TxtC36 = frmIn_API.TxtC36
                        TxtC01 = frmIn_API.TxtC01
                        TxtC03 = frmIn_API.TxtC03
                        ComboC05 = frmIn_API.ComboC05
                        ComboC52 = frmIn_API.ComboC52
                        ComboA02 = frmIn_API.ComboA02
                        TxtC37 = frmIn_API.TxtC37
                        TxtC38 = frmIn_API.TxtC38
                        TxtC39 = frmIn_API.TxtC39
                        TxtC40 = frmIn_API.TxtC40
                        TxtC41 = frmIn_API.TxtC41
                        txtC42 = frmIn_API.txtC42
                        TxtC49 = frmIn_API.TxtC49
                        TxtC50 = frmIn_API.TxtC50
                        TxtC51 = frmIn_API.TxtC51
                        TxtC04 = frmIn_API.TxtC04
                        TxtC15 = frmIn_API.TxtC15
                        txtA01 = frmIn_API.TxtA01
                        txtC24 = frmIn_API.TxtC24

                        _TxtC19.Text = frmIn_API.txtPS.Text
                        _txtC40.Text = frmIn_API.txtPS1.Text
                        TxtC13.Text = IIf(frmIn_API.TxtC13.Text = "", "0", frmIn_API.TxtC13.Text)
                        Txttax1.Text = IIf(frmIn_API.Txttax1.Text = "", "0", frmIn_API.Txttax1.Text)
                        Txttax2.Text = IIf(frmIn_API.Txttax2.Text = "", "0", frmIn_API.Txttax2.Text)
                        txtC46.Text = IIf(frmIn_API.txtC46.Text = "", "0", frmIn_API.txtC46.Text)
                        TxtC35.Text = IIf(frmIn_API.TxtC35.Text = "", "0", frmIn_API.TxtC35.Text)
                        TxtC36.Text = IIf(frmIn_API.TxtC36.Text = "", "0", frmIn_API.TxtC36.Text)
                        TxtC15.Text = IIf(frmIn_API.TxtC15.Text = "", "0", frmIn_API.TxtC15.Text)
                        _TxtC57.Text = ""
                        _TxtC55 = frmIn_API.TxtC55 '運費
                        _TxtC56 = frmIn_API.TxtC56 '包裝費
                        _TxtC58.Text = ""
                        _TxtC59.Text = "0"

                    ElseIf formx.Name.ToLower = "frmCustOrderInput_API_V2".ToLower Then
                        ' This branch binds the same controls from frmCustOrderInput_API_V2.
                        frmIn_API_v2 = CType(formx, frmCustOrderInput_API_V2)

                        Txtb1 = Nothing
                        TxtC13 = frmIn_API_v2.TxtC13
                        Txttax1 = frmIn_API_v2.Txttax1
                        Txttax2 = frmIn_API_v2.Txttax2
                        txtC46 = frmIn_API_v2.txtC46
                        TxtC35 = frmIn_API_v2.TxtC35
                        TxtC36 = frmIn_API_v2.TxtC36
                        TxtC01 = frmIn_API_v2.TxtC01
                        TxtC03 = frmIn_API_v2.TxtC03
                        ComboC05 = frmIn_API_v2.ComboC05
                        ComboC52 = frmIn_API_v2.ComboC52
                        ComboA02 = frmIn_API_v2.ComboA02
                        TxtC37 = frmIn_API_v2.TxtC37
                        TxtC38 = frmIn_API_v2.TxtC38
                        TxtC39 = frmIn_API_v2.TxtC39
                        TxtC40 = frmIn_API_v2.TxtC40
                        TxtC41 = frmIn_API_v2.TxtC41
                        txtC42 = frmIn_API_v2.txtC42
                        TxtC49 = frmIn_API_v2.TxtC49
                        TxtC50 = frmIn_API_v2.TxtC50
                        TxtC51 = frmIn_API_v2.TxtC51
                        TxtC04 = frmIn_API_v2.TxtC04
                        TxtC15 = frmIn_API_v2.TxtC15
                        txtA01 = frmIn_API_v2.TxtA01
                        txtC24 = frmIn_API_v2.TxtC24

                        _TxtC19.Text = frmIn_API_v2.txtPS.Text
                        _txtC40.Text = frmIn_API_v2.txtPS1.Text
                        TxtC13.Text = IIf(frmIn_API_v2.TxtC13.Text = "", "0", frmIn_API_v2.TxtC13.Text)
                        Txttax1.Text = IIf(frmIn_API_v2.Txttax1.Text = "", "0", frmIn_API_v2.Txttax1.Text)
                        Txttax2.Text = IIf(frmIn_API_v2.Txttax2.Text = "", "0", frmIn_API_v2.Txttax2.Text)
                        txtC46.Text = IIf(frmIn_API_v2.txtC46.Text = "", "0", frmIn_API_v2.txtC46.Text)
                        TxtC35.Text = IIf(frmIn_API_v2.TxtC35.Text = "", "0", frmIn_API_v2.TxtC35.Text)
                        TxtC36.Text = IIf(frmIn_API_v2.TxtC36.Text = "", "0", frmIn_API_v2.TxtC36.Text)
                        TxtC15.Text = IIf(frmIn_API_v2.TxtC15.Text = "", "0", frmIn_API_v2.TxtC15.Text)
                        _TxtC57.Text = ""
                        _TxtC55 = frmIn_API_v2.TxtC55 '運費
                        _TxtC56 = frmIn_API_v2.TxtC56 '包裝費
                        _TxtC58.Text = ""
                        _TxtC59.Text = "0"

                    ElseIf formx.Name.ToLower = "frmCustOrderInput_API_momo1".ToLower Then
                        ' This branch binds the same controls from frmCustOrderInput_API_momo1.
                        frmIn_API_momo1 = CType(formx, frmCustOrderInput_API_momo1)

                        Txtb1 = Nothing
                        TxtC13 = frmIn_API_momo1.TxtC13
                        Txttax1 = frmIn_API_momo1.Txttax1
                        Txttax2 = frmIn_API_momo1.Txttax2
                        txtC46 = frmIn_API_momo1.txtC46
                        TxtC35 = frmIn_API_momo1.TxtC35
                        TxtC36 = frmIn_API_momo1.TxtC36
                        TxtC01 = frmIn_API_momo1.TxtC01
                        TxtC03 = frmIn_API_momo1.TxtC03
                        ComboC05 = frmIn_API_momo1.ComboC05
                        ComboC52 = frmIn_API_momo1.ComboC52
                        ComboA02 = frmIn_API_momo1.ComboA02
                        TxtC37 = frmIn_API_momo1.TxtC37
                        TxtC38 = frmIn_API_momo1.TxtC38
                        TxtC39 = frmIn_API_momo1.TxtC39
                        TxtC40 = frmIn_API_momo1.TxtC40
                        TxtC41 = frmIn_API_momo1.TxtC41
                        txtC42 = frmIn_API_momo1.txtC42
                        TxtC49 = frmIn_API_momo1.TxtC49
                        TxtC50 = frmIn_API_momo1.TxtC50
                        TxtC51 = frmIn_API_momo1.TxtC51
                        TxtC04 = frmIn_API_momo1.TxtC04
                        TxtC15 = frmIn_API_momo1.TxtC15
                        txtA01 = frmIn_API_momo1.TxtA01
                        txtC24 = frmIn_API_momo1.TxtC24

                        _TxtC19.Text = frmIn_API_momo1.txtPS.Text
                        _txtC40.Text = frmIn_API_momo1.txtPS1.Text
                        TxtC13.Text = IIf(frmIn_API_momo1.TxtC13.Text = "", "0", frmIn_API_momo1.TxtC13.Text)
                        Txttax1.Text = IIf(frmIn_API_momo1.Txttax1.Text = "", "0", frmIn_API_momo1.Txttax1.Text)
                        Txttax2.Text = IIf(frmIn_API_momo1.Txttax2.Text = "", "0", frmIn_API_momo1.Txttax2.Text)
                        txtC46.Text = IIf(frmIn_API_momo1.txtC46.Text = "", "0", frmIn_API_momo1.txtC46.Text)
                        TxtC35.Text = IIf(frmIn_API_momo1.TxtC35.Text = "", "0", frmIn_API_momo1.TxtC35.Text)
                        TxtC36.Text = IIf(frmIn_API_momo1.TxtC36.Text = "", "0", frmIn_API_momo1.TxtC36.Text)
                        TxtC15.Text = IIf(frmIn_API_momo1.TxtC15.Text = "", "0", frmIn_API_momo1.TxtC15.Text)
                        _TxtC57.Text = ""
                        _TxtC55 = frmIn_API_momo1.TxtC55 '運費
                        _TxtC56 = frmIn_API_momo1.TxtC56 '包裝費
                        _TxtC58.Text = ""
                        _TxtC59.Text = "0"

                    ElseIf formx.Name.ToLower = "frmCustOrderInput_API_momo".ToLower Then 'momo API
                        ' This branch binds the same controls from frmCustOrderInput_API_momo.
                        frmIn_API_momo = CType(formx, frmCustOrderInput_API_momo)

                        Txtb1 = Nothing
                        TxtC13 = frmIn_API_momo.TxtC13
                        Txttax1 = frmIn_API_momo.Txttax1
                        Txttax2 = frmIn_API_momo.Txttax2
                        txtC46 = frmIn_API_momo.txtC46
                        TxtC35 = frmIn_API_momo.TxtC35
                        TxtC36 = frmIn_API_momo.TxtC36
                        TxtC01 = frmIn_API_momo.TxtC01
                        TxtC03 = frmIn_API_momo.TxtC03
                        ComboC05 = frmIn_API_momo.ComboC05
                        ComboC52 = frmIn_API_momo.ComboC52
                        ComboA02 = frmIn_API_momo.ComboA02
                        TxtC37 = frmIn_API_momo.TxtC37
                        TxtC38 = frmIn_API_momo.TxtC38
                        TxtC39 = frmIn_API_momo.TxtC39
                        TxtC40 = frmIn_API_momo.TxtC40
                        TxtC41 = frmIn_API_momo.TxtC41
                        txtC42 = frmIn_API_momo.txtC42
                        TxtC49 = frmIn_API_momo.TxtC49
                        TxtC50 = frmIn_API_momo.TxtC50
                        TxtC51 = frmIn_API_momo.TxtC51
                        TxtC04 = frmIn_API_momo.TxtC04
                        TxtC15 = frmIn_API_momo.TxtC15
                        txtA01 = frmIn_API_momo.TxtA01
                        txtC24 = frmIn_API_momo.TxtC24

                        _TxtC19.Text = frmIn_API_momo.txtPS.Text
                        _txtC40.Text = frmIn_API_momo.txtPS1.Text
                        TxtC13.Text = IIf(frmIn_API_momo.TxtC13.Text = "", "0", frmIn_API_momo.TxtC13.Text)
                        Txttax1.Text = IIf(frmIn_API_momo.Txttax1.Text = "", "0", frmIn_API_momo.Txttax1.Text)
                        Txttax2.Text = IIf(frmIn_API_momo.Txttax2.Text = "", "0", frmIn_API_momo.Txttax2.Text)
                        txtC46.Text = IIf(frmIn_API_momo.txtC46.Text = "", "0", frmIn_API_momo.txtC46.Text)
                        TxtC35.Text = IIf(frmIn_API_momo.TxtC35.Text = "", "0", frmIn_API_momo.TxtC35.Text)
                        TxtC36.Text = IIf(frmIn_API_momo.TxtC36.Text = "", "0", frmIn_API_momo.TxtC36.Text)
                        TxtC15.Text = IIf(frmIn_API_momo.TxtC15.Text = "", "0", frmIn_API_momo.TxtC15.Text)
                        _TxtC57.Text = ""
                        _TxtC55 = frmIn_API_momo.TxtC55 '運費
                        _TxtC56 = frmIn_API_momo.TxtC56 '包裝費
                        _TxtC58.Text = ""
                        _TxtC59.Text = "0"

                    End If
                End If
            End If
        End If

        Dim strSQL As String
        Dim strCuID As String = ""
        ' This collects the UPDATE statements for an existing customer so they can run in a single
        ' Exec_SqlMSAC call.
        Dim SBO03 As New System.Text.StringBuilder()
        Dim c20 As String = ""
        ' Bl1 decides whether an existing customer row gets the update statements. It stays True
        ' unless a shopee lookup finds the customer through its platform tag.
        Dim Bl1 As Boolean = True
        ' This line runs before the Try, so any failure here reaches the caller instead of setting
        ' cMsg. s1 is already trimmed, so s1.Length equals s1.Trim.Length below.
        Dim s1 As String = TxtC50.Text.Trim
        Dim str0002 As String = ""

        Try
            ' str0002 holds the normalized phone and starts as the raw trimmed phone. It is used
            ' for the second phone lookup, the C08 insert value and the C08 update.
            str0002 = s1

            ' The lookup and normalization run only when the form has no customer id yet. A filled
            ' TxtC04 is taken as the customer id as it stands.
            If TxtC04.Text.Trim = "" Then

                If s1.Trim <> "" Then
                    ' The longer "+886 0" prefix is tested first because "+886" is also its
                    ' prefix. Each case swaps the prefix for a leading "0". For example, "+886
                    ' 0912345678" has 15 characters, so Right(…, 9) gives "912345678" and the
                    ' result is "0912345678". "+886912345678" and "886912345678" give the same
                    ' result.
                    If Left(s1, 6) = "+886 0" Then
                        str0002 = "0" & Right(s1, s1.Trim.Length - 6)
                    ElseIf Left(s1, 4) = "+886" Then
                        str0002 = "0" & Right(s1, s1.Trim.Length - 4)
                    ElseIf Left(s1, 3) = "886" Then
                        str0002 = "0" & Right(s1, s1.Trim.Length - 3)
                    End If
                End If

                ' When both platform arguments are non-blank, matching goes by the platform tag
                ' stored in C20, and the phone and TxtC51 lookups are not used.
                If by平台名稱.Trim <> "" And by平台顧客帳號.Trim <> "" Then
                    strSQL = " select A01 from TBA037 "
                    ' The first search looks for the bracketed tag platform【account】 anywhere in
                    ' C20. Fun_GetData returns a single A01 value, and it is treated as "not
                    ' found" when it trims to blank.
                    strSQL &= String.Format(" where C20 like {0}", SqlInsert("%" & by平台名稱.Trim & "【" & by平台顧客帳號.Trim & "】%", False))
                    strSQL &= " and C20<>''"

                    strCuID = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, strSQL)

                    ' Only for the shopee flags does a tagged match suppress the field updates.
                    ' For other flags the found id still gets the update branch.
                    If Fun_Days.Trim(strCuID) <> "" Then
                        Select Case byInfileFlag
                            Case "shopee_API", "shopee_"
                                '資料庫可能已存在
                                Bl1 = False
                        End Select
                    End If

                    ' When no tagged match exists, a second search looks for the untagged
                    ' platform+account text in C20, loading A01 and C20 for every row that
                    ' contains it.
                    If Fun_Days.Trim(strCuID) = "" Then
                        Dim dtx As New DataTable
                        strSQL = " select A01,C20 from TBA037 "
                        strSQL &= String.Format(" where C20 like {0}", SqlInsert("%" & by平台名稱.Trim & by平台顧客帳號.Trim & "%", False))
                        strSQL &= " and C20<>''"
                        dtx = Fun_Days.AdoConn1.GetDataTable(Fun_Days.AdoConn1, strSQL, c20)

                        ' Here strCuID is still blank, so with no rows the code goes on to insert
                        ' a new customer.
                        If dtx.Rows.Count >= 1 Then
                            Select Case byInfileFlag
                                Case "shopee_API", "shopee_"
                                    '資料庫可能已存在
                                    For ii As Integer = 0 To dtx.Rows.Count - 1
                                        ' For shopee flags the rows are scanned in order, and the
                                        ' first row whose C20 ends with the untagged key is taken.
                                        ' Rows where the key is followed by other text are
                                        ' skipped.
                                        Dim strC20 As String = Fun_Days.Trim(dtx.Rows(ii).Item("C20"))
                                        Dim Index As Int16 = strC20.IndexOf(by平台名稱.Trim & by平台顧客帳號.Trim)
                                        If Index >= 0 Then
                                            Try
                                                ' datalen and Index locate the text after the key.
                                                ' For platform "P", account "u1" and C20 "note Pu1",
                                                ' Index is 5 and datalen is 3, so r1 is "" and the
                                                ' row matches. With C20 "note Pu12", r1 is "2" and
                                                ' the row is skipped.
                                                Dim datalen As Int16 = (by平台名稱.Trim & by平台顧客帳號.Trim).Length '平台名稱,平台顧客帳號
                                                Dim r1 As String = strC20.Substring(Index + datalen, strC20.Length - (Index + datalen))
                                                If r1.Trim = "" Then
                                                    ' A matching row gives the id and clears Bl1, so its
                                                    ' other fields are not overwritten.
                                                    strCuID = dtx.Rows(ii).Item("A01")
                                                    Bl1 = False
                                                    Dim s2 As String = by平台名稱.Trim & "【" & by平台顧客帳號.Trim & "】"
                                                    strC20 = strC20.Replace(by平台名稱.Trim & by平台顧客帳號.Trim, by平台名稱.Trim & "【" & by平台顧客帳號.Trim & "】")
                                                    strSQL = " update TBA037" &
                                             " set C20 =" & SqlInsert(strC20, False) &
                                             " Where A01=" & SqlInsert(strCuID, False)
                                                    ' This rewrite runs on Fun_Days.AdoConn1, not on the
                                                    ' DB passed in. Any exception in this row's handling
                                                    ' is swallowed and the scan moves to the next row.
                                                    Fun_Days.AdoConn1.objCmd.CommandText = strSQL
                                                    Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                                                    Exit For
                                                End If
                                            Catch ex As Exception

                                            End Try

                                        End If
                                    Next
                                ' Other flags take the first row's A01 without checking where the
                                ' key sits in C20. Bl1 stays True, so that customer gets the
                                ' updates.
                                Case Else
                                    strCuID = dtx.Rows(0).Item("A01") & ""
                            End Select
                        End If
                    End If
                Else
                    ' The fallback lookups run in order and stop once one returns an id. The first
                    ' matches the raw phone against C08 or C09, filtered on C02 with TxtC49's
                    ' value through Ft_Like.
                    If strCuID.Trim = "" AndAlso TxtC50.Text.Trim <> "" Then
                        strSQL = " select A01 from TBA037 where " & Ft_Like(" ", "C02", TxtC49.Text.Trim) & " and (C08={0} or C09={0})"
                        strSQL = String.Format(strSQL, SqlInsert(s1, False)) '手機
                        strCuID = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, strSQL)
                    End If
                    ' The second try uses the normalized phone, so "+886912345678" on the form can
                    ' match "0912345678" stored in C08 or C09.
                    If strCuID.Trim = "" AndAlso TxtC50.Text.Trim <> "" Then
                        strSQL = " select A01 from TBA037 where " & Ft_Like(" ", "C02", TxtC49.Text.Trim) & " and (C08={0} or C09={0})"
                        strSQL = String.Format(strSQL, SqlInsert(str0002, False)) '手機
                        strCuID = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, strSQL)
                    End If
                    ' As a last try, TxtC51 is matched against C07 under the same C02 filter.
                    If strCuID.Trim = "" AndAlso TxtC51.Text.Trim <> "" Then
                        strSQL = " select A01 from TBA037 where " & Ft_Like(" ", "C02", TxtC49.Text.Trim) & " and C07={0}"
                        strSQL = String.Format(strSQL, SqlInsert(TxtC51.Text.Trim, False))
                        strCuID = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, strSQL)
                    End If
                End If

                ' The form shows the found id, or a blank if none was found. The update statements
                ' further down use TxtC04 as their key.
                TxtC04.Text = strCuID
                If TxtC04.Text.Trim <> "" Then
                    '表示在客資有找到 , 更新單頭資料的客戶編號
                    strSQL = " update TBB009L" &
                           " set C04 =" & SqlInsert(TxtC04.Text, False) &
                           " Where A01=" & SqlInsert(txtA01.Text, False)
                    ' The order header is updated through DB, the connection passed in. The
                    ' lookups above run on Fun_Days.AdoConn1.
                    DB.objCmd.CommandText = strSQL
                    DB.objCmd.ExecuteNonQuery()
                End If

            Else
                ' A preset customer id is used without checking that it exists in TBA037. Bl1
                ' stays True, so the form values are written onto that row.
                strCuID = TxtC04.Text.Trim
            End If

            ' The new id comes from the numeric A01 values only. Sorting on the last 12
            ' characters, left-padded with zeros, orders them by number rather than as text.
            If strCuID.Trim = "" Then
                '如果客資沒有 自動新增
                strSQL = "select Top 1 A01 from TBA037 where 1=1 and " & Ft_Isnumeric("A01", True) &
                         " order by right('000000000000'+rtrim(right(A01,12)),12) desc"
                strCuID = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, strSQL)
                ' With no numeric ids in the table, the first customer gets "00001".
                If strCuID.Trim = "" Then
                    strCuID = "00001"
                Else
                    Dim intlen As Integer = 12
                    Dim len_chr As Integer = 0
                    Dim intlen2 As Integer = strCuID.Trim.Length
                    ' The last 12 characters of the highest id are added to 1, and AddZero is
                    ' given the old id's length. For "00042", the sum is 43 and the width is 5.
                    strCuID = AddZero(Right(strCuID.Trim, intlen - len_chr) + 1, intlen2 - len_chr)
                End If

                ' The field list names 61 columns, A01 and C01 through C60. The values appended
                ' below must stay in exactly this order, one per column.
                Dim fldx As String = "A01,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10,C11,C12,C13,C14,"
                fldx &= "C15,C16,C17,C18,C19,C20,C21,C22,C23,C24,C25,C26,C27,C28,C29,"
                fldx &= "C30,C31,C32,C33,C34,C35,C36,C37,C38,C39,C40,C41,C42,C43,C44,C45,"
                fldx &= "C46,C47,C48,C49,C50,C51,C52,C53,C54,C55,C56,C57,C58,C59,"
                fldx &= "C60"
                strSQL = " insert into TBA037 (" & fldx & ") values ("
                strSQL &= SqlInsert(strCuID, False) & ","
                strSQL &= SqlInsert("", False) & "," 'c01 不用輸入
                ' TxtC49 goes to C02, TxtC51 to C07 and the normalized phone to C08. These are the
                ' same columns the lookups above search.
                strSQL &= String.Format("{0},", SqlInsert(TxtC49.Text.Trim, False)) '店
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= String.Format("{0},", SqlInsert(TxtC51.Text.Trim, False))
                strSQL &= String.Format("{0},", SqlInsert(str0002, False)) '手機
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                ' txtC42 fills C14 and TxtC39 fills C15, matching the columns used by the update
                ' branch.
                strSQL &= String.Format("{0},", SqlInsert(txtC42.Text.Trim, False))
                strSQL &= String.Format("{0},", SqlInsert(TxtC39.Text.Trim, False))
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                ' C19 gets _TxtC57 and C20 gets _TxtC19, the form's txtPS. C20 is the column the
                ' platform lookups search.
                strSQL &= String.Format("{0},", SqlInsert(_TxtC57.Text.Trim, False))
                strSQL &= String.Format("{0},", SqlInsert(_TxtC19.Text.Trim, False))
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                ' C26 and C27 both get Cdays, and C33 gets it again further on.
                strSQL &= SqlInsert(Cdays, False) & ","
                strSQL &= SqlInsert(Cdays, False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                ' TxtC38 fills C31.
                strSQL &= String.Format("{0},", SqlInsert(TxtC38.Text.Trim, False))
                ' C32 is "Y" when leadd is False and empty when leadd is True.
                If Not leadd Then
                    strSQL &= SqlInsert("Y", False) & "" & ","
                Else
                    strSQL &= SqlInsert("", False) & "" & ","
                End If
                strSQL &= SqlInsert(Cdays, False) & "" & ","
                strSQL &= SqlInsert("", False) & "" & ","
                ' This numeric zero fills C35. The zeros appended later fill C48 through C51.
                strSQL &= SqlInsert(0, True) & "" & ","
                strSQL &= SqlInsert("", False) & "" & ","
                strSQL &= SqlInsert("", False) & "" & ","
                strSQL &= SqlInsert("", False) & "" & ","
                strSQL &= SqlInsert("", False) & "" & ","
                ' C40 gets _txtC40, the form's txtPS1, and C43 through C45 then take the fee
                ' controls and _TxtC58.
                strSQL &= String.Format("{0},", SqlInsert(_txtC40.Text.Trim, False))
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert("", False) & ","
                strSQL &= SqlInsert(_TxtC55.Text, False) & ","
                strSQL &= SqlInsert(_TxtC56.Text, False) & ","
                strSQL &= SqlInsert(_TxtC58.Text, False) & ","
                strSQL &= String.Format("{0},", SqlInsert("", False))
                strSQL &= String.Format("{0},", SqlInsert("", False))
                strSQL &= String.Format("{0},", SqlInsert("0", True))
                strSQL &= String.Format("{0},", SqlInsert("0", True))
                strSQL &= String.Format("{0},", SqlInsert("0", True))
                strSQL &= String.Format("{0},", SqlInsert("0", True))
                ' ctime5() fills C52 and C53. strUserName fills C54 and C55.
                strSQL &= String.Format("{0},", SqlInsert(ctime5(), False))
                strSQL &= String.Format("{0},", SqlInsert(ctime5(), False))
                strSQL &= String.Format("{0},", SqlInsert(strUserName, False))
                strSQL &= String.Format("{0},", SqlInsert(strUserName, False))
                strSQL &= String.Format("{0},", SqlInsert("", False))
                strSQL &= String.Format("{0},", SqlInsert("", False))
                strSQL &= String.Format("{0},", SqlInsert("", False))
                ' The cleaned carrier code goes to C59, and C60, the last column, closes the value
                ' list.
                strSQL &= String.Format("{0},", SqlInsert(s_手機載具號碼, False))
                strSQL &= String.Format("{0})", SqlInsert("", False))

                ' The insert runs on DB. If it fails, the Catch returns False before TxtC04 or the
                ' order header is changed.
                DB.objCmd.CommandText = strSQL
                DB.objCmd.ExecuteNonQuery()

                ' The new id is shown on the form and written to the order header, the same way as
                ' for a found customer.
                TxtC04.Text = strCuID
                strSQL = " update TBB009L" &
                       " set C04 =" & SqlInsert(TxtC04.Text, False) &
                       " Where A01=" & SqlInsert(txtA01.Text, False)
                DB.objCmd.CommandText = strSQL
                DB.objCmd.ExecuteNonQuery()
            ElseIf Bl1 Then
                '如果客資資料已有 就更新
                SBO03.Clear()
                ' Each non-blank form value adds its own single-column UPDATE keyed by TxtC04.
                ' Blank values leave the stored column as it is.
                If _TxtC19.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C20 =" & SqlInsert(_TxtC19.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                If _txtC40.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C40 =" & SqlInsert(_txtC40.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                If TxtC49.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C02 =" & SqlInsert(TxtC49.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                ' The condition tests the raw phone in TxtC50, but C08 gets the normalized
                ' str0002.
                If TxtC50.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C08 =" & SqlInsert(str0002, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                If TxtC51.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C07 =" & SqlInsert(TxtC51.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If

                ' TxtC38 maps to C31, TxtC39 to C15 and txtC42 to C14, the same columns the insert
                ' uses.
                If TxtC38.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C31 =" & SqlInsert(TxtC38.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                If TxtC39.Text.Trim <> "" Then
                    Dim b1 As String = Fun_Days.Trim(TxtC39.Text & "").Replace(vbCrLf, "")
                    strSQL = " update TBA037" &
                     " set C15 =" & SqlInsert(TxtC39.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                If txtC42.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C14 =" & SqlInsert(txtC42.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                If _TxtC55.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C43 =" & SqlInsert(_TxtC55.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                If _TxtC56.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C44 =" & SqlInsert(_TxtC56.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                ' _TxtC58 and _TxtC57 were emptied in every form branch, so these two statements
                ' are added only if that setup changes.
                If _TxtC58.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C45 =" & SqlInsert(_TxtC58.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                If _TxtC57.Text.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C19 =" & SqlInsert(_TxtC57.Text, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If

                ' A carrier code cleared by the validation at the top adds no C59 update.
                If s_手機載具號碼.Trim <> "" Then
                    strSQL = " update TBA037" &
                         " set C59 =" & SqlInsert(s_手機載具號碼, False) &
                         " Where A01=" & SqlInsert(TxtC04.Text, False)
                    SBO03.AppendLine(strSQL)
                End If
                ' When every value is blank, the builder stays empty and no statement is sent.
                If SBO03.Length > 0 Then
                    Fun_Days.Exec_SqlMSAC(DB, SBO03)
                End If
            End If

        Catch ex As Exception
            ' Err.Description holds the exception's message here. Statements that ran before the
            ' failure are not undone by this function.
            cMsg = Err.Description
            AddCuID = False
            Exit Function
        End Try

        ' Success is reported only when the Try block finishes without an exception.
        AddCuID = True
    End Function



End Module
