Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

#Region "商品明細寫入"
    ''' <summary>
    ''' 寫入一筆商品明細到 dtP。編號空白時用序號(同訂單 dtO 的編號)。
    ''' 系統商品(TBA011)依序用 條碼(gO)、自訂編號(bO)、商品編號(aO)、商品欄(sO，有設定符號時取符號內的代碼)、
    ''' 商品名稱包含 sO(與選項文字)比對；比對不到時商品代碼空白，商品名稱為「原因→→平台文字」，供雙擊商品名稱查詢。
    ''' </summary>
    Private Sub pri_mydt2Add(ByVal by編號 As String, ByVal by序號 As String, ByVal by商品編號 As String, ByVal by商品 As String,
                             ByVal by條碼 As String, ByVal by規格 As String, ByVal by數量 As Object, ByVal by單價 As Object,
                             ByVal by選項 As String, ByVal by自訂編號 As String, ByVal by折扣 As Double,
                             Optional ByVal by平台對應碼 As String = "", Optional ByVal by商品代碼 As String = "")
        ' The order key falls back to the sequence number when the order number is blank, so every
        ' line groups under whichever of the two values the caller supplies. Both values are
        ' trimmed before the choice.
        Dim str編號 As String = IIf(Fun_Days.Trim(by編號) = "", Fun_Days.Trim(by序號), Fun_Days.Trim(by編號))
        ' Only mydt2Add_新蝦皮 passes a preset product code, taken from the Shopee mapping table.
        ' Every other caller leaves it blank, so those rows go straight to the general matching
        ' below.
        Dim PID As String = Fun_Days.Trim(by商品代碼)
        Dim PName As String = ""
        Dim P組合品 As String = ""
        ' Three copies start from the same trimmed product text. str代碼 feeds the symbol-based code
        ' lookup, str名稱 the name match, and str平台名稱 the text shown as the platform name.
        Dim str代碼 As String = Fun_Days.Trim(by商品)
        Dim str名稱 As String = Fun_Days.Trim(by商品)
        Dim str平台名稱 As String = Fun_Days.Trim(by商品)

        ' With no product text, the spec fills in for the match name and the platform name, but
        ' not for the code text.
        If str名稱 = "" Then str名稱 = Fun_Days.Trim(by規格)
        If str平台名稱 = "" Then str平台名稱 = Fun_Days.Trim(by規格)
        ' Only the platform name gets the option text. Example: product "T恤" with option "紅 L"
        ' gives "T恤 紅 L", while str名稱 stays "T恤".
        If Fun_Days.Trim(by選項) <> "" Then str平台名稱 = (str平台名稱 & " " & Fun_Days.Trim(by選項)).Trim

        If PID <> "" Then
            '已知系統商品代碼(平台商品對應)
            Dim dt As New DataTable
            ' A code that is no longer in TBA011 is cleared here. The row then drops into the
            ' general matching below instead of keeping a stale code.
            If Fun_GetData(AdoConn1, "select A01,C01,C51 from TBA011 where A01=@A01", dt, False, New Object() {PID}) = True Then
                PName = dt.Rows(0)("C01") & ""
                P組合品 = Fun_Days.Trim(dt.Rows(0)("C51"))
            Else
                PID = ""
            End If
        End If
        If PID = "" Then
            '用符號讀取商品代碼
            fun_代碼加工_符號_蝦皮API(myInfileFlag, str代碼)
            ' PID, PName and P組合品 are handed to the matcher together with the barcode, custom
            ' number, code text, name and platform product number. Whatever they hold afterwards
            ' decides the row's match result.
            fun_myGet_Item_蝦皮API(Fun_Days.Trim(by條碼), Fun_Days.Trim(by自訂編號), str代碼, Fun_Days.Trim(by商品), Fun_Days.Trim(by選項), str名稱,
                                   PID, PName, P組合品, Fun_Days.Trim(by商品編號))
        End If
        If PID.Trim = "" Then
            ' A name the matcher found is kept even when no code came back. Only a row with
            ' neither a code nor a name gets the "無法比對→→" prefix in front of the platform text.
            If PName.Trim = "" Then PName = fw("無法比對→→") & str平台名稱
        End If

        Dim dec數量 As Decimal = DEC_X(by數量)
        Dim dec單價 As Decimal = DEC_X(by單價)
        Dim dr As DataRow = dtP.NewRow
        ' DLp holds a delete marker, and ShowgvP hides this column.
        dr("DLp") = fw("刪")
        dr("編號") = str編號
        ' The line number counts the rows already in dtP for the same order and adds one, stored
        ' as text. Example: with two lines already under order 5, the new line gets "3". SqlInsert
        ' quotes the key so it works as a filter literal.
        dr("序號") = (dtP.Select("編號=" & SqlInsert(str編號, False)).Length + 1).ToString
        dr("商品代碼") = PID.Trim
        dr("商品名稱") = PName.Trim
        dr("商品數量") = dec數量
        dr("商品單價") = dec單價
        ' A bundle mark needs both a matched code and a non-blank C51, so an unmatched row is
        ' never marked as a bundle.
        dr("組合商品") = IIf(P組合品.Trim <> "" And PID.Trim <> "", fw("組合品"), "")
        dr("平台名稱") = str平台名稱
        ' 比對 follows PID alone. This is the same condition CheckDetailData tests through its blank
        ' 商品代碼 filter.
        dr("比對") = IIf(PID.Trim <> "", fw("比對成功"), fw("失敗"))
        dr("折扣金額") = CDec(by折扣)
        ' The line total is quantity × price, rounded with RoundS to intRound, plus the discount
        ' as given. Example: 2 × 150 with a discount of -30 gives 270.
        dr("實際金額") = CDec(RoundS(dec數量 * dec單價, intRound)) + CDec(by折扣)
        dr("EZ平台商品對應碼") = Fun_Days.Trim(by平台對應碼)
        dtP.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' 一般格式：單價欄為單價，by折扣 為該商品的折扣(負數)。
    ''' </summary>
    Private Sub mydt2Add_正常(ByVal by編號 As String, ByVal by序號 As String, ByVal by商品編號 As String, ByVal by商品 As String,
                            ByVal by條碼 As String, ByVal by規格 As String, ByVal by數量 As Object, ByVal by單價 As Object,
                            ByVal by選項 As String, ByVal by自訂編號 As String, ByVal by折扣 As Double)
        pri_mydt2Add(by編號, by序號, by商品編號, by商品, by條碼, by規格, by數量, by單價, by選項, by自訂編號, by折扣)
    End Sub

    ''' <summary>
    ''' 單價欄放的是該列金額(小計)：單價 = 金額 / 數量。例：數量 2、金額 300 得單價 150。
    ''' </summary>
    Private Sub mydt2Add_金額_單價(ByVal by編號 As String, ByVal by序號 As String, ByVal by商品編號 As String, ByVal by商品 As String,
                              ByVal by條碼 As String, ByVal by規格 As String, ByVal by數量 As Object, ByVal by金額 As Object,
                              ByVal by選項 As String, ByVal by自訂編號 As String)
        Dim dec數量 As Decimal = DEC_X(by數量)
        Dim dec單價 As Decimal = DEC_X(by金額)
        ' A zero quantity skips the division and keeps the amount as the unit price. Example:
        ' quantity 3 and amount 100 give 33.3333, rounded to four places with midpoints away from
        ' zero.
        If dec數量 <> 0 Then dec單價 = Math.Round(dec單價 / dec數量, 4, MidpointRounding.AwayFromZero)
        ' The original quantity object is passed on unchanged, and the discount is passed as zero.
        pri_mydt2Add(by編號, by序號, by商品編號, by商品, by條碼, by規格, by數量, dec單價, by選項, by自訂編號, 0)
    End Sub

    ''' <summary>
    ''' 91App、LINE購物：by折扣 為該商品分攤的折扣，訂單折扣為明細折扣金額的合計。
    ''' </summary>
    Private Sub mydt2Add_91app(ByVal by編號 As String, ByVal by序號 As String, ByVal by商品編號 As String, ByVal by商品 As String,
                             ByVal by條碼 As String, ByVal by規格 As String, ByVal by數量 As Object, ByVal by單價 As Object,
                             ByVal by選項 As String, ByVal by自訂編號 As String, ByVal by折扣 As Double)
        pri_mydt2Add(by編號, by序號, by商品編號, by商品, by條碼, by規格, by數量, by單價, by選項, by自訂編號, by折扣)
    End Sub

    ''' <summary>
    ''' 蝦皮：先找蝦皮商品對應(TBA171，名稱 C07、規格 C10，有選蝦皮商店時限該商店)已連結的系統商品，找不到再一般比對。
    ''' </summary>
    Private Sub mydt2Add_新蝦皮(ByVal by編號 As String, ByVal by序號 As String, ByVal by商品編號 As String, ByVal by商品 As String,
                             ByVal by條碼 As String, ByVal by規格 As String, ByVal by數量 As Object, ByVal by單價 As Object,
                             ByVal by選項 As String, ByVal by自訂編號 As String)
        Dim dt As New DataTable
        Dim strSQL As String
        Dim str對應碼 As String = ""
        Dim str商品代碼 As String = ""
        ' Only mapping rows for the shopee channel that have a linked system code (C01 not blank)
        ' qualify. When several match, top 1 keeps one of them.
        strSQL = "select top 1 A01,C01 from TBA171 where C13='shopee' and C01<>''"
        strSQL &= " and C07=@A01"
        strSQL &= " and " & Ft_IIF_Isnull("C10", "''") & "=@A02"
        If Fun_Days.Trim(ComboAPID.SelectedValue) <> "" Then
            strSQL &= " and C14=@A03"
        End If
        ' The store value is always in the parameter array, but the SQL refers to @A03 only when a
        ' store is selected.
        If Fun_GetData(AdoConn1, strSQL, dt, False, New Object() {Fun_Days.Trim(by商品), Fun_Days.Trim(by選項), Fun_Days.Trim(ComboAPID.SelectedValue)}) = True Then
            str對應碼 = Fun_Days.Trim(dt.Rows(0)("A01"))
            str商品代碼 = Fun_Days.Trim(dt.Rows(0)("C01"))
        End If
        ' The mapping code and linked product code are not final. pri_mydt2Add still checks the
        ' code against TBA011 and runs the general match when the code is not found.
        pri_mydt2Add(by編號, by序號, by商品編號, by商品, by條碼, by規格, by數量, by單價, by選項, by自訂編號, 0, str對應碼, str商品代碼)
    End Sub

    ''' <summary>
    ''' 雅虎拍賣、citysocial：程式中看不出與一般格式的差異，同 mydt2Add_正常。
    ''' </summary>
    Private Sub mydt2Add_雅虎拍賣(ByVal by編號 As String, ByVal by序號 As String, ByVal by商品編號 As String, ByVal by商品 As String,
                              ByVal by條碼 As String, ByVal by規格 As String, ByVal by數量 As Object, ByVal by單價 As Object,
                              ByVal by選項 As String, ByVal by自訂編號 As String)
        pri_mydt2Add(by編號, by序號, by商品編號, by商品, by條碼, by規格, by數量, by單價, by選項, by自訂編號, 0)
    End Sub

    ''' <summary>
    ''' 樂樂：程式中看不出與一般格式的差異，同 mydt2Add_正常。
    ''' </summary>
    Private Sub mydt2Add_樂樂(ByVal by編號 As String, ByVal by序號 As String, ByVal by商品編號 As String, ByVal by商品 As String,
                            ByVal by條碼 As String, ByVal by規格 As String, ByVal by數量 As Object, ByVal by單價 As Object,
                            ByVal by選項 As String, ByVal by自訂編號 As String)
        pri_mydt2Add(by編號, by序號, by商品編號, by商品, by條碼, by規格, by數量, by單價, by選項, by自訂編號, 0)
    End Sub

    ''' <summary>
    ''' Easy Store：品名(sO)、品牌(aO)、型號(bO)；小計(tQ)與 數量×售價 的差額為該商品折扣。
    ''' </summary>
    Private Sub mydt2Add_EasyStore(ByVal str編號 As String, ByVal num編號 As String, ByVal str品牌 As String, ByVal str品名2 As String,
                                   ByVal str數量2 As String, ByVal str售價2 As String, ByVal str數量3 As String, ByVal str售價3 As String,
                                   ByVal dt_NO As Object, ByVal str小計2 As String, ByVal dt_NOS As String, ByVal str型號 As String)
        Dim dbl折扣 As Double = 0
        Dim str品名 As String = Fun_Days.Trim(str品名2)
        ' With no product name, the brand and model joined by a space stand in. Trim removes the
        ' space when either of them is blank.
        If str品名 = "" Then str品名 = (Fun_Days.Trim(str品牌) & " " & Fun_Days.Trim(str型號)).Trim
        ' The discount is the sheet subtotal minus the computed quantity × price. A non-numeric
        ' subtotal leaves it at zero. Example: a subtotal of 180 against 200 gives -20.
        If IsNumeric_X(str小計2) Then dbl折扣 = CDBL_X(str小計2) - CDBL_X(dt_NO)
        ' The sheet fields map onto the general parameters: the option text goes in as the option
        ' and the model as the custom number. No product number, barcode or spec is passed.
        pri_mydt2Add(str編號, num編號, "", str品名, "", "", str數量3, str售價3, dt_NOS, str型號, dbl折扣)
    End Sub
#End Region

#Region "明細檢查"
    ''' <summary>
    ''' 檢查訂單明細：有商品代碼空白(對應不到系統商品)的訂單，明細欄註記 str明細缺 並以紅字顯示，存檔時擋下。
    ''' ck_all 為 True 時檢查全部訂單，否則只檢查目前選取的訂單(沒有選取時用 row_index 列)。
    ''' </summary>
    Private Sub CheckDetailData(ByVal row_index As Integer, ByVal ck_all As Boolean)
        Dim str編號 As String = ""
        Try
            ' In single-order mode the grid's current row is used first, and row_index only when
            ' there is no current row. An out-of-range index leaves the key blank.
            If ck_all = False Then
                If gvOrder.CurrentRow IsNot Nothing Then
                    str編號 = Fun_Days.Trim(gvOrder.CurrentRow.Cells(dtOCol編號).Value)
                ElseIf row_index >= 0 AndAlso row_index < gvOrder.Rows.Count Then
                    str編號 = Fun_Days.Trim(gvOrder.Rows(row_index).Cells(dtOCol編號).Value)
                End If
            End If
            For Each drO As DataRow In dtO.Rows
                If ck_all = False AndAlso Fun_Days.Trim(drO("編號")) <> str編號 Then Continue For
                ' One line with a blank code is enough to flag the whole order. Otherwise the flag
                ' is cleared, so running this again after a code is entered removes the mark.
                If dtP.Select("編號=" & SqlInsert(Fun_Days.Trim(drO("編號")), False) & " and 商品代碼=''").Length > 0 Then
                    drO("明細") = str明細缺
                Else
                    drO("明細") = ""
                End If
            Next
            '缺商品的訂單紅字
            For Each gr As DataGridViewRow In gvOrder.Rows
                ' Rows with no bound DataRowView, such as the grid's new-row placeholder, are
                ' skipped.
                Dim drv As DataRowView = TryCast(gr.DataBoundItem, DataRowView)
                If drv Is Nothing Then Continue For
                ' A missing-line flag takes precedence over the DL tick when the colour is chosen.
                If Fun_Days.Trim(drv("明細")) = Fun_Days.Trim(str明細缺) Then
                    gr.DefaultCellStyle.ForeColor = Color.Red
                ElseIf Fun_Days.Trim(drv("DL")) = "V" Then
                    gr.DefaultCellStyle.ForeColor = Color.Navy
                Else
                    gr.DefaultCellStyle.ForeColor = Color.Black
                End If
            Next
            For Each gr As DataGridViewRow In gvP.Rows
                ' Product rows are judged directly by their visible code cell, whereas order rows
                ' follow the 明細 flag set above.
                If Fun_Days.Trim(gr.Cells(dtPCol商品代碼).Value) = "" Then
                    gr.DefaultCellStyle.ForeColor = Color.Red
                Else
                    gr.DefaultCellStyle.ForeColor = Fun_Days.GridUnSelectColor
                End If
            Next
        Catch ex As Exception
            ' Any failure is reported through ShowMsg, and the colouring already applied stays as
            ' it is.
            ShowMsg(Me, ex, Err, "", False)
        End Try
    End Sub
#End Region

End Class
