Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 建立預覽與存檔用的資料表：dtO 訂單(欄位順序同 dtOCol/dt0Col 索引，前 26 欄同 gvOrder 設計欄位)、
    ''' dtP 商品明細(同 dtPCol 索引)、dtS 服務明細、mydt2 服務存檔列、mydt3 商品存檔列、mydt4 組合品存檔列。
    ''' </summary>
    Private Sub Create_Table()
        ' The position of each name in this array fixes the column ordinal that the dtOCol/dt0Col
        ' index fields rely on, so inserting or reordering a name shifts every later index. For
        ' example, 訂金 is the 14th name, which gives it index 13 (dtOCol訂金), and 買家總支付金額 is the
        ' 49th, which gives it index 48.
        Dim strO() As String = {"DL", "編號", "明細", "訂購日期", "訂購人", "訂購人行動電話", "訂購人電話", "收件人", "收件人行動電話",
                                "收件人電話", "郵遞區號", "收件地址", "服務員", "訂金", "運費", "折扣", "訂單備註",
                                "物流商", "物流方式", "物流名稱", "統一編號", "發票抬頭", "顧客付款方式", "顧客付款方式名稱", "收件人EMail",
                                "預計出貨日", "貨運單號", "ChackFlag", "平台單號", "超商貨運店", "超商收付金額", "txtPS", "txtPS1",
                                "可能重複訂單說明", "可能重複報價單說明", "可能重複銷售單說明", "行數", "訂單單號", "EZ顧客編號", "系統備註", "明細總額", "平台顧客帳號",
                                "時間", "物流備註1", "物流備註2", "手機載具", "蝦幣折抵", "蝦皮優惠券", "買家總支付金額"}
        ' Each call builds a new table and assigns it to dtO, so any rows held through the earlier
        ' dtO reference are no longer reached through this field.
        dtO = New DataTable
        For Each s As String In strO
            ' Every order column is a String with a default of "", so new rows hold no DBNull, and
            ' amounts such as 運費 and 折扣 are kept as text.
            dtO.Columns.Add(s, GetType(String)).DefaultValue = ""
        Next

        '商品明細：數量、單價、金額為數值
        dtP = New DataTable
        ' These columns are added in the same order as the dtPCol index fields, 0 to 12, so a new
        ' column must go at the end to keep those indexes valid.
        dtP.Columns.Add("DLp", GetType(String)).DefaultValue = ""
        dtP.Columns.Add("編號", GetType(String)).DefaultValue = ""
        dtP.Columns.Add("序號", GetType(String)).DefaultValue = ""
        dtP.Columns.Add("商品代碼", GetType(String)).DefaultValue = ""
        dtP.Columns.Add("商品名稱", GetType(String)).DefaultValue = ""
        ' Quantity, price, discount and actual amount are Decimal with a default of 0D, so
        ' arithmetic on a freshly added row never meets DBNull.
        dtP.Columns.Add("商品數量", GetType(Decimal)).DefaultValue = 0D
        dtP.Columns.Add("商品單價", GetType(Decimal)).DefaultValue = 0D
        dtP.Columns.Add("組合商品", GetType(String)).DefaultValue = ""
        dtP.Columns.Add("平台名稱", GetType(String)).DefaultValue = ""
        dtP.Columns.Add("比對", GetType(String)).DefaultValue = ""
        dtP.Columns.Add("折扣金額", GetType(Decimal)).DefaultValue = 0D
        dtP.Columns.Add("實際金額", GetType(Decimal)).DefaultValue = 0D
        dtP.Columns.Add("EZ平台商品對應碼", GetType(String)).DefaultValue = ""

        dtS = New DataTable
        dtS.Columns.Add("編號", GetType(String)).DefaultValue = ""
        dtS.Columns.Add("序號", GetType(String)).DefaultValue = ""
        dtS.Columns.Add("服務代碼", GetType(String)).DefaultValue = ""
        dtS.Columns.Add("服務名稱", GetType(String)).DefaultValue = ""
        dtS.Columns.Add("服務單價", GetType(Decimal)).DefaultValue = 0D
        dtS.Columns.Add("服務數量", GetType(Decimal)).DefaultValue = 0D

        '存檔用(Fun_App2.OrderIn_DtillUpdate、QuotationIn_DtillUpdate 讀取)
        mydt2 = New DataTable
        ' The column names here are looked up by name when the rows are saved, so renaming one
        ' breaks the save path even though this code still runs.
        For Each s As String In {"G1D", "C01", "C01Name", "C02", "C03", "C04", "C04Name", "C07", "C09", "C10", "C15", "C15Name",
                                 "C17", "C18", "C19", "C20", "C21", "C22", "C23", "A03", "G1Flag", "DefAmt"}
            mydt2.Columns.Add(s, GetType(String)).DefaultValue = ""
        Next
        mydt3 = New DataTable
        For Each s As String In {"G2D", "C01", "C01Name", "C02", "C03", "C04", "C05", "C05Name", "C06", "C07", "C08", "C10",
                                 "C11", "C12", "C13", "C14", "C15", "C16", "C17", "C17List", "C19", "C20", "C21", "C22", "C23",
                                 "C24", "C25", "A03", "G2Flag", "kindid", "staffp", "inv", "ord", "pur", "DefAmt", "free"}
            mydt3.Columns.Add(s, GetType(String)).DefaultValue = ""
        Next
        ' G2Image is typed Object and has no default, so it stays DBNull until a value is
        ' assigned.
        mydt3.Columns.Add("G2Image", GetType(Object))
        '組合品：OrderIn_DtillUpdate 由 mydt3 (C17 有值) 寫入 C01~C22
        mydt4 = New DataTable
        For i As Integer = 1 To 22
            ' The "00" format pads the number to two digits, which yields C01 through C22 in the
            ' same naming style as mydt2 and mydt3.
            mydt4.Columns.Add("C" & i.ToString("00"), GetType(String)).DefaultValue = ""
        Next
    End Sub

    ''' <summary>
    ''' 畫面顯示格式：預覽表格、金額欄位靠右、簡繁文字。
    ''' </summary>
    Private Sub pri_sub_DisplayFormat()
        Me.lblFile.Text = ""
        Me.TL1.Visible = False
        Me.TL2.Visible = False
        Me.PanLoad.Visible = False
        Me.GroupBox1.Text = Fun_frmAuto.fw(Me.GroupBox1.Text)
        Me.GroupBox2.Text = Fun_frmAuto.fw(Me.GroupBox2.Text)

        Me.gvOrder.AutoGenerateColumns = True
        Me.gvP.AutoGenerateColumns = True
        '金額欄位靠右
        Me.gvOrder.Columns(dtOCol訂金).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The index fields are typed Object, so Columns(...) is resolved at run time. Because they
        ' hold integers, they pick columns by position (13, 14 and 15), which works only while
        ' gvOrder's columns keep the same order as dtO.
        Me.gvOrder.Columns(dt0Col運費).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.gvOrder.Columns(dt0Col折扣).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

End Class
