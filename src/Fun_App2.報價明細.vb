' Saves the detail lines of one document, keyed by the text of TxtA01 and the SelectedValue of
' ComboA02, from three grid tables that belong to one of the five forms this function recognises.
' The form is identified by its Name, its controls are copied into locals, and blank numeric boxes
' are set to "0". Rows of mydt2 go into a staging copy of TBB010L. Each row of mydt3 goes either
' into a staging copy of TBB011L or into mydt4, which OrderIn_DtillUpdate_mydt4_ALL_TEST then
' receives along with the same sqlstr batch. After validation, the live rows for the key are
' deleted and rebuilt from staging, TBB009L totals are recomputed from staging, and the staging
' tables are dropped; any exception returns False with its message in cMsg.
Imports System.Text
Imports EZTSlogic
Imports EZTSlogic.ClassDB
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.CallType
Imports SeltaLor.Fun_Days
Imports SeltaLor.Fun_App
Partial Module Fun_App2

    '進貨單明細.單頭存檔
    Function QuotationIn_DtillUpdate(ByRef formx As Form, ByRef cMsg As String, ByRef DB As ClassDB, _
                                     ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef mydt4 As DataTable) As Boolean

        ' tSQL holds one statement at a time; each is either appended to the sqlstr batch or run
        ' directly through DB.objCmd.
        Dim tSQL As String = ""

        ' One typed reference per supported form; only the one whose Name matches formx is set,
        ' and it is used only to reach that form's controls.
        Dim Form1 As frmCustOrderInput = Nothing
        Dim Form1_API As frmCustOrderInput_API = Nothing
        Dim Form1_API_V2 As frmCustOrderInput_API_V2 = Nothing
        Dim Form1_API_momo1 As frmCustOrderInput_API_momo1 = Nothing
        Dim Form1_API_momo As frmCustOrderInput_API_momo = Nothing

        ' Control locals filled from whichever form matched; everything after the dispatch reads
        ' only these, so the save logic is shared by all five forms as long as each exposes
        ' controls with these member names.
        Dim TxtA01 As TextBox = Nothing '入庫編號
        Dim TxtC13 As TextBox = Nothing '總重
        Dim Txttax1 As TextBox = Nothing '代收金額  
        Dim Txttax2 As TextBox = Nothing '代收貨款金額 
        Dim txtC46 As TextBox = Nothing '代收貨款手續費

        Dim TxtC01 As TextBox = Nothing '註記
        Dim TxtC03 As TextBox = Nothing '廠商編號        
        Dim ComboC05 As ComboBox = Nothing
        Dim ComboC52 As ComboBox = Nothing '運送方式
        Dim ComboA02 As ComboBox = Nothing '廠別

        Dim ComboC63 As ComboBox = Nothing '訂單類別
        Dim TxtC37 As TextBox = Nothing '內容物
        Dim TxtC38 As TextBox = Nothing '收件人地址
        Dim TxtC39 As TextBox = Nothing '收件人電話１
        Dim TxtC40 As TextBox = Nothing '寄件人名稱
        Dim TxtC41 As TextBox = Nothing '寄件人電話

        Dim TxtC49 As TextBox = Nothing '到著地(宅配批次A)
        Dim TxtC50 As TextBox = Nothing '取件地(宅配批次B)
        Dim TxtC51 As TextBox = Nothing '子母單號(宅配批次C)

        Dim txtC04 As TextBox = Nothing '依勾選服務往來廠商帶入物流單號
        Dim TxtC15 As TextBox = Nothing '總件數
        Dim TxtC35 As TextBox = Nothing '代收運費
        Dim TxtC36 As TextBox = Nothing '代收運費手續費
        Dim TxtC24 As TextBox = Nothing '固定常溫尺寸
        Dim TxtC25 As TextBox = Nothing '尺寸一件數
        Dim TxtC26 As TextBox = Nothing '尺寸二件數  

        Dim txtPS As TextBox = Nothing
        Dim txtPS1 As TextBox = Nothing


        ' Dispatch is by the form's Name string, not its type. The frmCustOrder branch assigns
        ' nothing, so for it, and for any unrecognised name, every control local stays Nothing;
        ' the first control access inside the Try then throws, and the function returns False with
        ' the exception text in cMsg.
        If formx.Name = "frmCustOrder" Then
        ElseIf formx.Name = "frmCustOrderInput" Then
            ' Assigning the Form parameter to a typed variable is an implicit narrowing
            ' conversion; a form with this Name but another type throws here, before the Try, so
            ' that exception reaches the caller.
            Form1 = formx
            TxtC13 = Form1.TxtC13 '總重
            Txttax1 = Form1.Txttax1 '代收金額  
            Txttax2 = Form1.Txttax2 '代收貨款金額 
            txtC46 = Form1.txtC46 '代收貨款手續費

            TxtC35 = Form1.TxtC35 '代收運費                    
            TxtC36 = Form1.TxtC36 '代收運費手續費

            TxtC01 = Form1.TxtC01 '註記
            TxtC03 = Form1.TxtC03 '廠商編號        
            ComboC05 = Form1.ComboC05 '出貨單身對應號
            ComboC52 = Form1.ComboC52 '運送方式
            ComboA02 = Form1.ComboA02 '廠別編號
            ComboC63 = Form1.ComboC63 '訂單類別

            TxtC37 = Form1.TxtC37  '內容物
            TxtC38 = Form1.TxtC38  '收件人地址
            TxtC39 = Form1.TxtC39  '收件人電話１
            TxtC40 = Form1.TxtC40  '寄件人名稱
            TxtC41 = Form1.TxtC41  '寄件人電話

            TxtC49 = Form1.TxtC49  '到著地(宅配批次A)
            TxtC50 = Form1.TxtC50  '取件地(宅配批次B)
            TxtC51 = Form1.TxtC51  '子母單號(宅配批次C)

            txtC04 = Form1.TxtC04   '依勾選服務往來廠商帶入物流單號
            TxtC15 = Form1.TxtC15   '總件數

            TxtA01 = Form1.TxtA01 '入庫編號
            TxtC24 = Form1.TxtC24   '固定常溫尺寸
            TxtC25 = Form1.TxtC25   '尺寸一件數
            TxtC26 = Form1.TxtC26   '尺寸二件數  

            txtPS = Form1.txtPS
            txtPS1 = Form1.txtPS1

            ' These writes go back into the same form controls (TxtC13 is Form1.TxtC13), so a
            ' blank box shows "0" after saving; the later CDbl calls on TxtC25 and TxtC26 rely on
            ' those boxes not being blank.
            TxtC13.Text = IIf(Form1.TxtC13.Text = "", "0", Form1.TxtC13.Text) '總重
            Txttax1.Text = IIf(Form1.Txttax1.Text = "", "0", Form1.Txttax1.Text) '代收金額  
            Txttax2.Text = IIf(Form1.Txttax2.Text = "", "0", Form1.Txttax2.Text) '代收貨款金額 
            txtC46.Text = IIf(Form1.txtC46.Text = "", "0", Form1.txtC46.Text) '代收貨款手續費

            TxtC35.Text = IIf(Form1.TxtC35.Text = "", "0", Form1.TxtC35.Text) '代收運費                    
            TxtC36.Text = IIf(Form1.TxtC36.Text = "", "0", Form1.TxtC36.Text) '代收運費手續費

            TxtC15.Text = IIf(Form1.TxtC15.Text = "", "0", Form1.TxtC15.Text) '總件數
            TxtC25.Text = IIf(Form1.TxtC25.Text = "", "0", Form1.TxtC25.Text)  '尺寸一件數
            TxtC26.Text = IIf(Form1.TxtC26.Text = "", "0", Form1.TxtC26.Text)  '尺寸二件數  

            fw("訂單")
        ElseIf formx.Name = "frmCustOrderInput_API" Then
            Form1_API = formx
            TxtC13 = Form1_API.TxtC13 '總重
            Txttax1 = Form1_API.Txttax1 '代收金額  
            Txttax2 = Form1_API.Txttax2 '代收貨款金額 
            txtC46 = Form1_API.txtC46 '代收貨款手續費

            TxtC35 = Form1_API.TxtC35 '代收運費                    
            TxtC36 = Form1_API.TxtC36 '代收運費手續費

            TxtC01 = Form1_API.TxtC01 '註記
            TxtC03 = Form1_API.TxtC03 '廠商編號        
            ComboC05 = Form1_API.ComboC05 '出貨單身對應號
            ComboC52 = Form1_API.ComboC52 '運送方式
            ComboA02 = Form1_API.ComboA02 '廠別編號
            ComboC63 = Form1_API.ComboC63 '訂單類別

            TxtC37 = Form1_API.TxtC37  '內容物
            TxtC38 = Form1_API.TxtC38  '收件人地址
            TxtC39 = Form1_API.TxtC39  '收件人電話１
            TxtC40 = Form1_API.TxtC40  '寄件人名稱
            TxtC41 = Form1_API.TxtC41  '寄件人電話

            TxtC49 = Form1_API.TxtC49  '到著地(宅配批次A)
            TxtC50 = Form1_API.TxtC50  '取件地(宅配批次B)
            TxtC51 = Form1_API.TxtC51  '子母單號(宅配批次C)

            txtC04 = Form1_API.TxtC04   '依勾選服務往來廠商帶入物流單號
            TxtC15 = Form1_API.TxtC15   '總件數

            TxtA01 = Form1_API.TxtA01 '入庫編號
            TxtC24 = Form1_API.TxtC24   '固定常溫尺寸
            TxtC25 = Form1_API.TxtC25   '尺寸一件數
            TxtC26 = Form1_API.TxtC26   '尺寸二件數  

            txtPS = Form1_API.txtPS
            txtPS1 = Form1_API.txtPS1
            TxtC13.Text = IIf(Form1_API.TxtC13.Text = "", "0", Form1_API.TxtC13.Text) '總重
            Txttax1.Text = IIf(Form1_API.Txttax1.Text = "", "0", Form1_API.Txttax1.Text) '代收金額  
            Txttax2.Text = IIf(Form1_API.Txttax2.Text = "", "0", Form1_API.Txttax2.Text) '代收貨款金額 
            txtC46.Text = IIf(Form1_API.txtC46.Text = "", "0", Form1_API.txtC46.Text) '代收貨款手續費

            TxtC35.Text = IIf(Form1_API.TxtC35.Text = "", "0", Form1_API.TxtC35.Text) '代收運費                    
            TxtC36.Text = IIf(Form1_API.TxtC36.Text = "", "0", Form1_API.TxtC36.Text) '代收運費手續費

            TxtC15.Text = IIf(Form1_API.TxtC15.Text = "", "0", Form1_API.TxtC15.Text) '總件數
            TxtC25.Text = IIf(Form1_API.TxtC25.Text = "", "0", Form1_API.TxtC25.Text)  '尺寸一件數
            TxtC26.Text = IIf(Form1_API.TxtC26.Text = "", "0", Form1_API.TxtC26.Text)  '尺寸二件數  

            fw("訂單")
        ElseIf formx.Name = "frmCustOrderInput_API_V2" Then
            Form1_API_V2 = formx
            TxtC13 = Form1_API_V2.TxtC13 '總重
            Txttax1 = Form1_API_V2.Txttax1 '代收金額  
            Txttax2 = Form1_API_V2.Txttax2 '代收貨款金額 
            txtC46 = Form1_API_V2.txtC46 '代收貨款手續費

            TxtC35 = Form1_API_V2.TxtC35 '代收運費                    
            TxtC36 = Form1_API_V2.TxtC36 '代收運費手續費

            TxtC01 = Form1_API_V2.TxtC01 '註記
            TxtC03 = Form1_API_V2.TxtC03 '廠商編號        
            ComboC05 = Form1_API_V2.ComboC05 '出貨單身對應號
            ComboC52 = Form1_API_V2.ComboC52 '運送方式
            ComboA02 = Form1_API_V2.ComboA02 '廠別編號
            ComboC63 = Form1_API_V2.ComboC63 '訂單類別

            TxtC37 = Form1_API_V2.TxtC37  '內容物
            TxtC38 = Form1_API_V2.TxtC38  '收件人地址
            TxtC39 = Form1_API_V2.TxtC39  '收件人電話１
            TxtC40 = Form1_API_V2.TxtC40  '寄件人名稱
            TxtC41 = Form1_API_V2.TxtC41  '寄件人電話

            TxtC49 = Form1_API_V2.TxtC49  '到著地(宅配批次A)
            TxtC50 = Form1_API_V2.TxtC50  '取件地(宅配批次B)
            TxtC51 = Form1_API_V2.TxtC51  '子母單號(宅配批次C)

            txtC04 = Form1_API_V2.TxtC04   '依勾選服務往來廠商帶入物流單號
            TxtC15 = Form1_API_V2.TxtC15   '總件數

            TxtA01 = Form1_API_V2.TxtA01 '入庫編號
            TxtC24 = Form1_API_V2.TxtC24   '固定常溫尺寸
            TxtC25 = Form1_API_V2.TxtC25   '尺寸一件數
            TxtC26 = Form1_API_V2.TxtC26   '尺寸二件數  

            txtPS = Form1_API_V2.txtPS
            txtPS1 = Form1_API_V2.txtPS1
            TxtC13.Text = IIf(Form1_API_V2.TxtC13.Text = "", "0", Form1_API_V2.TxtC13.Text) '總重
            Txttax1.Text = IIf(Form1_API_V2.Txttax1.Text = "", "0", Form1_API_V2.Txttax1.Text) '代收金額  
            Txttax2.Text = IIf(Form1_API_V2.Txttax2.Text = "", "0", Form1_API_V2.Txttax2.Text) '代收貨款金額 
            txtC46.Text = IIf(Form1_API_V2.txtC46.Text = "", "0", Form1_API_V2.txtC46.Text) '代收貨款手續費

            TxtC35.Text = IIf(Form1_API_V2.TxtC35.Text = "", "0", Form1_API_V2.TxtC35.Text) '代收運費                    
            TxtC36.Text = IIf(Form1_API_V2.TxtC36.Text = "", "0", Form1_API_V2.TxtC36.Text) '代收運費手續費

            TxtC15.Text = IIf(Form1_API_V2.TxtC15.Text = "", "0", Form1_API_V2.TxtC15.Text) '總件數
            TxtC25.Text = IIf(Form1_API_V2.TxtC25.Text = "", "0", Form1_API_V2.TxtC25.Text)  '尺寸一件數
            TxtC26.Text = IIf(Form1_API_V2.TxtC26.Text = "", "0", Form1_API_V2.TxtC26.Text)  '尺寸二件數  

            fw("訂單")
        ElseIf formx.Name = "frmCustOrderInput_API_momo1" Then
            Form1_API_momo1 = formx
            TxtC13 = Form1_API_momo1.TxtC13 '總重
            Txttax1 = Form1_API_momo1.Txttax1 '代收金額  
            Txttax2 = Form1_API_momo1.Txttax2 '代收貨款金額 
            txtC46 = Form1_API_momo1.txtC46 '代收貨款手續費

            TxtC35 = Form1_API_momo1.TxtC35 '代收運費                    
            TxtC36 = Form1_API_momo1.TxtC36 '代收運費手續費

            TxtC01 = Form1_API_momo1.TxtC01 '註記
            TxtC03 = Form1_API_momo1.TxtC03 '廠商編號        
            ComboC05 = Form1_API_momo1.ComboC05 '出貨單身對應號
            ComboC52 = Form1_API_momo1.ComboC52 '運送方式
            ComboA02 = Form1_API_momo1.ComboA02 '廠別編號
            ComboC63 = Form1_API_momo1.ComboC63 '訂單類別

            TxtC37 = Form1_API_momo1.TxtC37  '內容物
            TxtC38 = Form1_API_momo1.TxtC38  '收件人地址
            TxtC39 = Form1_API_momo1.TxtC39  '收件人電話１
            TxtC40 = Form1_API_momo1.TxtC40  '寄件人名稱
            TxtC41 = Form1_API_momo1.TxtC41  '寄件人電話

            TxtC49 = Form1_API_momo1.TxtC49  '到著地(宅配批次A)
            TxtC50 = Form1_API_momo1.TxtC50  '取件地(宅配批次B)
            TxtC51 = Form1_API_momo1.TxtC51  '子母單號(宅配批次C)

            txtC04 = Form1_API_momo1.TxtC04   '依勾選服務往來廠商帶入物流單號
            TxtC15 = Form1_API_momo1.TxtC15   '總件數

            TxtA01 = Form1_API_momo1.TxtA01 '入庫編號
            TxtC24 = Form1_API_momo1.TxtC24   '固定常溫尺寸
            TxtC25 = Form1_API_momo1.TxtC25   '尺寸一件數
            TxtC26 = Form1_API_momo1.TxtC26   '尺寸二件數  

            txtPS = Form1_API_momo1.txtPS
            txtPS1 = Form1_API_momo1.txtPS1
            TxtC13.Text = IIf(Form1_API_momo1.TxtC13.Text = "", "0", Form1_API_momo1.TxtC13.Text) '總重
            Txttax1.Text = IIf(Form1_API_momo1.Txttax1.Text = "", "0", Form1_API_momo1.Txttax1.Text) '代收金額  
            Txttax2.Text = IIf(Form1_API_momo1.Txttax2.Text = "", "0", Form1_API_momo1.Txttax2.Text) '代收貨款金額 
            txtC46.Text = IIf(Form1_API_momo1.txtC46.Text = "", "0", Form1_API_momo1.txtC46.Text) '代收貨款手續費

            TxtC35.Text = IIf(Form1_API_momo1.TxtC35.Text = "", "0", Form1_API_momo1.TxtC35.Text) '代收運費                    
            TxtC36.Text = IIf(Form1_API_momo1.TxtC36.Text = "", "0", Form1_API_momo1.TxtC36.Text) '代收運費手續費

            TxtC15.Text = IIf(Form1_API_momo1.TxtC15.Text = "", "0", Form1_API_momo1.TxtC15.Text) '總件數
            TxtC25.Text = IIf(Form1_API_momo1.TxtC25.Text = "", "0", Form1_API_momo1.TxtC25.Text)  '尺寸一件數
            TxtC26.Text = IIf(Form1_API_momo1.TxtC26.Text = "", "0", Form1_API_momo1.TxtC26.Text)  '尺寸二件數  

            fw("訂單")
        ElseIf formx.Name = "frmCustOrderInput_API_momo" Then 'momo API
            Form1_API_momo = formx
            TxtC13 = Form1_API_momo.TxtC13 '總重
            Txttax1 = Form1_API_momo.Txttax1 '代收金額  
            Txttax2 = Form1_API_momo.Txttax2 '代收貨款金額 
            txtC46 = Form1_API_momo.txtC46 '代收貨款手續費

            TxtC35 = Form1_API_momo.TxtC35 '代收運費                    
            TxtC36 = Form1_API_momo.TxtC36 '代收運費手續費

            TxtC01 = Form1_API_momo.TxtC01 '註記
            TxtC03 = Form1_API_momo.TxtC03 '廠商編號        
            ComboC05 = Form1_API_momo.ComboC05 '出貨單身對應號
            ComboC52 = Form1_API_momo.ComboC52 '運送方式
            ComboA02 = Form1_API_momo.ComboA02 '廠別編號
            ComboC63 = Form1_API_momo.ComboC63 '訂單類別

            TxtC37 = Form1_API_momo.TxtC37  '內容物
            TxtC38 = Form1_API_momo.TxtC38  '收件人地址
            TxtC39 = Form1_API_momo.TxtC39  '收件人電話１
            TxtC40 = Form1_API_momo.TxtC40  '寄件人名稱
            TxtC41 = Form1_API_momo.TxtC41  '寄件人電話

            TxtC49 = Form1_API_momo.TxtC49  '到著地(宅配批次A)
            TxtC50 = Form1_API_momo.TxtC50  '取件地(宅配批次B)
            TxtC51 = Form1_API_momo.TxtC51  '子母單號(宅配批次C)

            txtC04 = Form1_API_momo.TxtC04   '依勾選服務往來廠商帶入物流單號
            TxtC15 = Form1_API_momo.TxtC15   '總件數

            TxtA01 = Form1_API_momo.TxtA01 '入庫編號
            TxtC24 = Form1_API_momo.TxtC24   '固定常溫尺寸
            TxtC25 = Form1_API_momo.TxtC25   '尺寸一件數
            TxtC26 = Form1_API_momo.TxtC26   '尺寸二件數  

            txtPS = Form1_API_momo.txtPS
            txtPS1 = Form1_API_momo.txtPS1
            TxtC13.Text = IIf(Form1_API_momo.TxtC13.Text = "", "0", Form1_API_momo.TxtC13.Text) '總重
            Txttax1.Text = IIf(Form1_API_momo.Txttax1.Text = "", "0", Form1_API_momo.Txttax1.Text) '代收金額  
            Txttax2.Text = IIf(Form1_API_momo.Txttax2.Text = "", "0", Form1_API_momo.Txttax2.Text) '代收貨款金額 
            txtC46.Text = IIf(Form1_API_momo.txtC46.Text = "", "0", Form1_API_momo.txtC46.Text) '代收貨款手續費

            TxtC35.Text = IIf(Form1_API_momo.TxtC35.Text = "", "0", Form1_API_momo.TxtC35.Text) '代收運費                    
            TxtC36.Text = IIf(Form1_API_momo.TxtC36.Text = "", "0", Form1_API_momo.TxtC36.Text) '代收運費手續費

            TxtC15.Text = IIf(Form1_API_momo.TxtC15.Text = "", "0", Form1_API_momo.TxtC15.Text) '總件數
            TxtC25.Text = IIf(Form1_API_momo.TxtC25.Text = "", "0", Form1_API_momo.TxtC25.Text)  '尺寸一件數
            TxtC26.Text = IIf(Form1_API_momo.TxtC26.Text = "", "0", Form1_API_momo.TxtC26.Text)  '尺寸二件數  

            fw("訂單")
        Else
            '工程師測試程式階段
            MsgBox_fw("工程師!!無設定", MsgBoxStyle.OkOnly, "")
        End If

        Dim i As Integer
        ' rowint0 and rowint1 are the 1-based sequence numbers written into the third column of
        ' TBB010LTemp and TBB011LTemp rows; after the loops each is one more than the number of
        ' rows staged, and both are passed to OrderIn_DtillUpdate_mydt4_ALL_TEST.
        Dim rowint0 As Integer = 1
        Dim rowint1 As Integer = 1
        Dim mydt3Flag As DataTable = New DataTable
        '===============================================================================================================
        Dim IFaultOrder As Boolean = False
        ' One builder collects a batch of statements, which Exec_SqlMSAC runs before the builder
        ' is cleared; it is also passed to OrderIn_DtillUpdate_mydt4_ALL_TEST, so anything that
        ' call appends runs in the same batch as the staged inserts.
        Dim sqlstr As Text.StringBuilder = New Text.StringBuilder

        ' sTotalConut and sTotalVolume are filled only on the non-MSSQL path; sTotalWeight and
        ' bln_DC_CNT07_D4 are not assigned again in this function, so on that path they write 0
        ' into C14 and C30.
        Dim sTotalConut As Double = 0
        Dim sTotalVolume As Double = 0
        Dim sTotalWeight As Double = 0
        Dim bln_DC_CNT07_D4 As Double = 0

        ' Collects the C01 values of the mydt3 rows staged into TBB011LTemp, each formatted by
        ' SqlInsert and followed by a comma, for the check done by fun_chackItemNotGRItem.
        Dim tChackItem As String = ""
        Dim tError As String
        Dim tLangTB010L As String = ""

        Try
            ' Only for non-MSSQL databases: Exec_Sql is first run with the Ft_Tb text for each of
            ' the three staging names, before the SELECT INTO statements below create them.
            If PubDBType <> "MSSQL" Then
                Exec_Sql(AdoConn1, Ft_Tb("TBB010LTemp"), 0, False, "")
                Exec_Sql(AdoConn1, Ft_Tb("TBB011LTemp"), 0, False, "")
                Exec_Sql(AdoConn1, Ft_Tb("TBB011LGRTemp"), 0, False, "")
            End If

            sqlstr.Clear()

            tLangTB010L = LangTBHand("TBB010L")
            ' SELECT ... INTO with the always-false WHERE 1=0 creates an empty table with the
            ' columns LangTBHand lists, so each staging table has that column list, in that order,
            ' and no rows.
            tSQL = " select " & tLangTB010L & " into " & Ft_TableTemp("TBB010LTemp") & " from TBB010L where 1=0 "
            sqlstr.AppendLine(tSQL)

            tLangTB010L = LangTBHand("TBB011L")
            tSQL = " select " & tLangTB010L & " into " & Ft_TableTemp("TBB011LTemp") & " from TBB011L where 1=0 "
            sqlstr.AppendLine(tSQL)

            tLangTB010L = LangTBHand("TBB011LGR")
            tSQL = " select " & tLangTB010L & " into " & Ft_TableTemp("TBB011LGRTemp") & " from TBB011LGR where 1=0 "
            sqlstr.AppendLine(tSQL)

            ' All three staging tables are created in one batch, before any insert is built
            ' against them.
            Exec_SqlMSAC(DB, sqlstr)

            sqlstr.Clear()

            rowint0 = 1
            ' Rows whose C01 is blank after Trim are skipped; & "" turns DBNull into an empty
            ' string, so a null C01 is skipped too.
            For i = 0 To mydt2.Rows.Count - 1
                If Trim(mydt2.Rows(i)("C01") & "") = "" Then
                Else
                    tSQL = " insert into " & Ft_TableTemp("TBB010LTemp") & " (" & LangTBHand("TBB010L") & ") values ("

                    ' Every staged row starts with the document key (TxtA01 text and ComboA02's
                    ' SelectedValue) followed by its sequence number, so all rows from one save
                    ' share the same key.
                    tSQL = tSQL & SqlInsert(TxtA01.Text, False) & ","
                    tSQL = tSQL & SqlInsert(ComboA02.SelectedValue, False) & ","
                    ' rowint0 counts only staged rows, so skipped rows leave no gaps: mydt2 rows
                    ' with C01 "A", blank, "B" get sequence numbers 1 and 2.
                    tSQL = tSQL & SqlInsert(rowint0, True) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C01") & "", False) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C02") & "", True) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C03") & "", True) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C04") & "", False) & ","

                    ' Positions with no grid source are filled with SqlInsert(""); the value list
                    ' must keep the same order and length as the column list from
                    ' LangTBHand("TBB010L").
                    tSQL = tSQL & SqlInsert("", False) & "," '結算數量-進貨單位
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C07") & "", True) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C09") & "", False) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C10") & "", False) & ","

                    tSQL = tSQL & SqlInsert("", False) & ","  '售價
                    tSQL = tSQL & SqlInsert("", False) & ","  '庫存數量
                    tSQL = tSQL & SqlInsert("", False) & ","  '數量

                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("G1Flag") & "", False) & ","  '關務

                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C15") & "", False) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C17") & "", False) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C18") & "", False) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C19") & "", False) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C20") & "", False) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C21") & "", True) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C22") & "", True) & ","
                    tSQL = tSQL & SqlInsert(mydt2.Rows(i)("C23") & "", True) & ","
                    tSQL = tSQL & SqlInsert("", False) & ")"

                    sqlstr.AppendLine(tSQL)

                    rowint0 = rowint0 + 1
                    ' IFaultOrder turns True as soon as either loop stages a row, and it feeds the
                    ' empty-document check after the staging batch runs.
                    IFaultOrder = True
                End If
            Next

            rowint1 = 1
            ' mydt4 is the caller's table; it is cleared here so that it ends up holding only rows
            ' taken from mydt3 in this call.
            mydt4.Clear()
            For i = 0 To mydt3.Rows.Count - 1
                If Trim(mydt3.Rows(i)("C01") & "") = "" Then
                Else
                    ' The branch depends on C17 alone: a blank C17 stages the row directly into
                    ' TBB011LTemp, and a non-blank one defers it to mydt4.
                    If Trim(mydt3.Rows(i)("C17") & "") = "" Then
                        '非-生鮮商品計算(進貨數量=領用數量=包裝數量)
                        tChackItem = tChackItem & SqlInsert(mydt3.Rows(i)("C01"), False) & ","

                        tSQL = " insert into " & Ft_TableTemp("TBB011LTemp") & " (" & LangTBHand("TBB011L") & ") values ("

                        tSQL = tSQL & SqlInsert(TxtA01.Text, False) & ","
                        tSQL = tSQL & SqlInsert(ComboA02.SelectedValue, False) & ","
                        tSQL = tSQL & SqlInsert(rowint1, True) & ","
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C01") & "", False) & "," '商品序號
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C02") & "", True) & "," '料件編號
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C03") & "", True) & "," '到價日期
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C04") & "", True) & "," '商品名稱
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C05") & "", False) & "," '領用數量

                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C06") & "", True) & "," '建議售價
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C07") & "", False) & "," '庫存數量
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C08") & "", False) & "," '促銷類別
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C10") & "", False) & "," '免稅
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C11") & "", False) & "," '庫存到期日
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C12") & "", False) & "," '庫存生產序號
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C13") & "", False) & "," '領用總重(kg)
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C14") & "", True) & "," '進貨日期
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C15") & "", True) & "," 'ERP單號
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C16") & "", True) & "," 'ERP單號序號

                        ' A filler value keeps the VALUES list aligned with LangTBHand("TBB011L");
                        ' a column added there needs a matching entry at the same position here.
                        tSQL = tSQL & SqlInsert("", False) & "," '訂購數量-買方進貨單位

                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("G2Flag") & "", False) & "," '關務
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C19") & "", False) & "," 'C19
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C20") & "", False) & "," 'C20
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C21") & "", False) & "," 'C21
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C22") & "", False) & "," 'C22
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C23") & "", False) & "," '購貨成本
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C24") & "", True) & "," '銷售金額
                        tSQL = tSQL & SqlInsert(mydt3.Rows(i)("C25") & "", True) & ")" '功能名稱()

                        sqlstr.AppendLine(tSQL)

                        ' rowint1 numbers only the rows staged here, not the rows sent to mydt4.
                        rowint1 = rowint1 + 1
                        IFaultOrder = True
                    Else
                        ' A deferred row carries only C01 to C06, C13, the G2Flag value (stored as
                        ' C18) and, when present, C22; its other mydt4 columns stay at their
                        ' defaults.
                        Dim mRow As DataRow = mydt4.NewRow
                        mRow("C01") = mydt3.Rows(i)("C01") & ""
                        mRow("C02") = mydt3.Rows(i)("C02") & ""
                        mRow("C03") = mydt3.Rows(i)("C03") & ""
                        mRow("C04") = mydt3.Rows(i)("C04") & ""
                        mRow("C05") = mydt3.Rows(i)("C05") & ""
                        mRow("C06") = mydt3.Rows(i)("C06") & ""
                        mRow("C13") = mydt3.Rows(i)("C13") & ""
                        ' C22 is copied only when Columns.IndexOf reports a position above zero;
                        ' IndexOf returns -1 when mydt4 has no C22 column.
                        mRow("C18") = mydt3.Rows(i)("G2Flag") & ""
                        '更新關務原則
                        If mydt4.Columns.IndexOf("C22") > 0 Then mRow("C22") = mydt3.Rows(i)("C22") & "" '原幣購貨成本
                        ' InsertAt with index 0 puts each new row first, so mydt4 ends up in
                        ' reverse grid order: mydt3 rows P then Q give mydt4 rows Q, P.
                        mydt4.Rows.InsertAt(mRow, 0)
                    End If
                End If
            Next

            ' The check runs only when at least one row was staged into TBB011LTemp.
            If tChackItem.Trim = "" Then
            Else
                ' Removes the trailing comma left by the loop, so "a,b," becomes "a,b".
                tChackItem = tChackItem.Substring(0, tChackItem.Length - 1)
                tError = fun_chackItemNotGRItem(DB, tChackItem)
                ' A non-blank result from fun_chackItemNotGRItem is treated as an error message
                ' and aborts the save before any live rows are deleted.
                If tError.Trim = "" Then
                Else
                    ' Err.Raise without a description argument keeps the Description set just
                    ' before it, so the Catch passes that text back through cMsg.
                    Err.Description = tError
                    Err.Raise(1)
                End If
            End If


            ' Called after both loops, so it receives the final mydt4, both counters and the flag;
            ' IFaultOrder is read only after this call and the batch that follows.
            OrderIn_DtillUpdate_mydt4_ALL_TEST(TxtA01.Text, ComboA02.SelectedValue, "LGR", "L", "L", IFaultOrder, rowint0, rowint1, mydt4, sqlstr)
            Exec_SqlMSAC(DB, sqlstr)
            ' The save is refused only when no row was staged and both TxtC25 and TxtC26 are zero;
            ' a document with no grid lines but 2 in TxtC25 still saves. CDbl throws on
            ' non-numeric text, and the Catch turns that into a False result.
            If IFaultOrder = False AndAlso (CDbl(TxtC25.Text) = 0 And CDbl(TxtC26.Text) = 0) Then
                Err.Description = "錯誤!!無任何明細資料，無法存檔!!" : Err.Raise(1)
            End If

            '2016/12/16
            Dim sqlA01 As String = Replace(TxtA01.Text, "'", "''")
            ' Single quotes are doubled before the key values are placed inside the quoted
            ' literals of the statements below.
            Dim sqlA02 As String = Replace(ComboA02.SelectedValue & "", "'", "''")
            sqlstr.Clear()
            ' The live rows for the key are deleted and rebuilt from staging in one batch, so each
            ' save replaces the whole detail set instead of merging it; the deletes come first so
            ' that old and new rows never coexist.
            tSQL = " Delete From TBB010L Where A01='" & sqlA01 & "' and A02='" & sqlA02 & "'"
            sqlstr.AppendLine(tSQL)

            tSQL = " Delete From TBB011L Where A01='" & sqlA01 & "' and A02='" & sqlA02 & "'"
            sqlstr.AppendLine(tSQL)

            tSQL = " Delete From TBB011LGR Where A01='" & sqlA01 & "' and A02='" & sqlA02 & "'"
            sqlstr.AppendLine(tSQL)
            '----------------------------------------------------------------------------------------------------
            tLangTB010L = " (" & LangTBHand("TBB010L") & ")"
            tSQL = " Insert Into TBB010L " & tLangTB010L & " select " & LangTBHand("TBB010L") & " from " & Ft_TableTemp("TBB010LTemp")
            sqlstr.AppendLine(tSQL)

            tLangTB010L = " (" & LangTBHand("TBB011L") & ")"
            tSQL = " Insert Into TBB011L " & tLangTB010L & " select " & LangTBHand("TBB011L") & " from " & Ft_TableTemp("TBB011LTemp")
            sqlstr.AppendLine(tSQL)

            tLangTB010L = " (" & LangTBHand("TBB011LGR") & ")"
            ' This insert uses select * instead of the column list; that works because
            ' TBB011LGRTemp was created from exactly that list, in the same order.
            tSQL = " Insert Into TBB011LGR " & tLangTB010L & " select * from " & Ft_TableTemp("TBB011LGRTemp")
            sqlstr.AppendLine(tSQL)

            '統計---------------------------------
            Exec_SqlMSAC(DB, sqlstr)

            ' The totals are read from the staging tables, which still hold exactly the rows just
            ' saved, so the drop batch must stay after this block.
            If PubDBType = "MSSQL" Then

                tSQL = " Update TBB009L set "
                ' On SQL Server one UPDATE sets C10 to the sum of C04 over TBB011LTemp and C11 to
                ' the sum of C03 over TBB010LTemp, zeroes C14 and C30, and sets C15 to C35+C36
                ' plus both sums; isnull keeps an empty staging table at 0 instead of NULL.
                ' Example: sums 12 and 5 with C35 100 and C36 10 give C15 = 127.
                tSQL = tSQL & " C10=(select isnull(Sum(C04),0) from " & Ft_TableTemp("TBB011LTemp") & "),"
                tSQL = tSQL & " C11=(select isnull(Sum(C03),0) from " & Ft_TableTemp("TBB010LTemp") & "),"
                tSQL = tSQL & " C14=0,"
                tSQL = tSQL & " C30=0,"
                tSQL = tSQL & " C15=C35+C36+(select isnull(Sum(C04),0) from " & Ft_TableTemp("TBB011LTemp") & ") + (select isnull(Sum(C03),0) from " & Ft_TableTemp("TBB010LTemp") & ")"
                tSQL = tSQL & " where A01='" & sqlA01 & "'"
                tSQL = tSQL & " and A02='" & sqlA02 & "'"
                ' These updates run through DB.objCmd directly, not through the sqlstr batch.
                DB.objCmd.CommandText = tSQL
                DB.objCmd.ExecuteNonQuery()
            Else
                ' Other databases read the two sums first through Fun_GetData and then write them
                ' into the UPDATE as literal values.
                tSQL = "select " & Ft_IIF_ISnull_Sum("C04") & " from " & Ft_TableTemp("TBB011LTemp")
                sTotalConut = Fun_GetData(DB, tSQL)

                tSQL = "select " & Ft_IIF_ISnull_Sum("C03") & " from " & Ft_TableTemp("TBB010LTemp")
                sTotalVolume = Fun_GetData(DB, tSQL)

                tSQL = " Update TBB009L set "
                tSQL = tSQL & " C10=" & sTotalConut & ","
                tSQL = tSQL & " C11=" & sTotalVolume & ","
                tSQL = tSQL & " C14=" & sTotalWeight & ","
                ' Here C15 gets only sTotalConut + sTotalVolume; the next UPDATE recomputes it
                ' from the stored C10, C11, C35 and C36, so both paths end with the same formula.
                tSQL = tSQL & " C15=" & sTotalConut + sTotalVolume & ","
                tSQL = tSQL & " C30=" & bln_DC_CNT07_D4
                tSQL = tSQL & " where A01='" & sqlA01 & "'"
                tSQL = tSQL & " and A02='" & sqlA02 & "'"
                DB.objCmd.CommandText = tSQL
                DB.objCmd.ExecuteNonQuery()

                tSQL = " Update TBB009L set C15=(C11+C10+C35+C36)"
                tSQL = tSQL & " where A01='" & sqlA01 & "'"
                tSQL = tSQL & " and A02='" & sqlA02 & "'"
                DB.objCmd.CommandText = tSQL
                DB.objCmd.ExecuteNonQuery()
            End If

            ' The staging tables are dropped in one batch; this is reached only on the success
            ' path, because an exception jumps straight to the Catch.
            sqlstr.Clear()
            tSQL = " Drop Table " & Ft_TableTemp("TBB010LTemp")
            sqlstr.AppendLine(tSQL)

            tSQL = " Drop Table " & Ft_TableTemp("TBB011LTemp")
            sqlstr.AppendLine(tSQL)

            tSQL = " Drop Table " & Ft_TableTemp("TBB011LGRTemp")
            sqlstr.AppendLine(tSQL)

            Exec_SqlMSAC(DB, sqlstr)
            '------------------------------------------------------ 
            If (txtPS.Text.Trim <> "" Or txtPS1.Text.Trim <> "") And txtC04.Text.Trim <> "" Then
                ' UPCUSPS runs last, after all database work, and only when TxtC04 is non-blank
                ' and at least one of txtPS or txtPS1 is non-blank.
                UPCUSPS(txtPS.Text, txtPS1.Text, txtC04.Text)
            End If
            '------------------------------------------------------ 
        Catch ex As Exception
            ' Inside a VB Catch the Err object reflects the caught exception, so cMsg receives
            ' either the message raised above or the exception's own message.
            cMsg = Err.Description
            Return False
        End Try

        ' True is returned only when every step above has finished without an exception.
        Return True

    End Function
End Module
