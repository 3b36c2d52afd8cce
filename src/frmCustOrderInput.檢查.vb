Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

#Region "EXCEL欄位檢查"
    ''' <summary>
    ''' 讀取「用符號讀取商品代碼」的起訖符號到 PuC248、PuC249：據點(TBA001WH.C248、C249)有設定起始符號時用據點的，
    ''' 否則用系統參數(TBA001)。商品代碼由 fun_代碼加工_符號_蝦皮API 依這兩個符號取出。
    ''' </summary>
    Private Sub set_欄位符號(ByVal by倉庫代號 As Object)
        Dim dt As New DataTable
        Dim strSQL As String
        Try
            ' The system-wide symbols are loaded first as the default.
            If Fun_GetData(AdoConn1, "select C248,C249 from TBA001", dt, False) = True Then
                PuC248 = Fun_Days.Trim(dt.Rows(0)("C248"))
                PuC249 = Fun_Days.Trim(dt.Rows(0)("C249"))
            End If
            ' Reset clears both rows and columns, so the warehouse query refills the table with
            ' its own schema.
            dt.Reset()
            strSQL = "select C248,C249 from TBA001WH where A01=@A01"
            If Fun_GetData(AdoConn1, strSQL, dt, False, New Object() {Fun_Days.Trim(by倉庫代號)}) = True Then
                ' The warehouse row overrides only when its start symbol is set. Both symbols are
                ' then replaced together, even if the warehouse end symbol is blank.
                If Fun_Days.Trim(dt.Rows(0)("C248")) <> "" Then
                    PuC248 = Fun_Days.Trim(dt.Rows(0)("C248"))
                    PuC249 = Fun_Days.Trim(dt.Rows(0)("C249"))
                End If
            End If
        Catch ex As Exception
            ' On a failure the message is shown, and the symbols loaded up to that point are kept.
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    ''' <summary>
    ''' 檢查 EXCEL 的標題列(第一筆資料的上一列)和格式定義的標題名稱(sAName、sBName、sCName、XXName)是否相同。
    ''' whereX 傳回平台標示(放在備註前面)；不同時 msg 為錯誤訊息，列入錯誤清單並傳回 False。
    ''' 自訂格式(CheckBox4)只有欄位字母，不檢查標題。
    ''' </summary>
    Private Function ExcelColChack(ByRef whereX As String, ByVal strErrChack As String, ByRef msg As String) As Boolean
        Dim intHead As Integer = intRowchack - 1
        msg = ""
        ' whereX is set before the custom-format exit, so the caller gets the platform label in
        ' either case.
        whereX = "【" & Fun_Days.Trim(Me.LinkLabel2.Text) & "】"
        If CheckBox4.Checked = True Then
            Return True
        End If
        ' A first data row of 1 or less would put the header at row 0 or above, so the header row
        ' is clamped to 1.
        If intHead < 1 Then intHead = 1
        Try
            With X1.Worksheets(1)
                '標題名稱有設定的欄位才比對
                If (sAName.Trim <> "" AndAlso Trim(.Range(sA & intHead).Value & "") <> fw(sAName)) Or
                   (sBName.Trim <> "" AndAlso Trim(.Range(sB & intHead).Value & "") <> fw(sBName)) Or
                   (sCName.Trim <> "" AndAlso Trim(.Range(sC & intHead).Value & "") <> fw(sCName)) Or
                   (XXName.Trim <> "" AndAlso Trim(.Range(XX & intHead).Value & "") <> fw(XXName)) Then
                    ' Only columns with a configured name are compared. A mismatch in any one of
                    ' the four produces the error.
                    msg = "EXCEL欄位順序錯誤,請檢查" & whereX & "格式是否有誤!"
                End If
            End With
        Catch ex As Exception
            ' A failure while reading a cell becomes the message, so it is counted and listed the
            ' same way as a header mismatch.
            msg = Err.Description
        End Try
        If msg <> "" Then
            ' The error count, the list entry and the message box all happen only on failure. A
            ' True result leaves intErr unchanged.
            intErr += 1
            List2.Items.Add(fw("Excel行號 " & intHead & "：" & msg) & "【" & FormatDay(Now, "HH:mm") & "】")
            List2.Refresh()
            MsgBox_fw(msg & strErrChack, MsgBoxStyle.OkOnly, "")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 訂購日期距今超過 10 年(前後)傳回錯誤訊息，否則 ""；不是日期時傳回 ""(日期格式另有檢查)。
    ''' </summary>
    Private Function fun_chack_10year(ByVal by日期 As String) As String
        ' Apostrophes are stripped because Excel cells can carry a leading quote that marks text.
        Dim str日期 As String = Fun_Days.Trim(by日期).Replace("'", "")
        If IsDate(str日期) = False Then Return ""
        ' DateDiff by year counts calendar-year boundaries, and Math.Abs covers both directions.
        ' So a date 11 calendar years ahead or behind warns, while 10 does not.
        If Math.Abs(DateDiff(DateInterval.Year, Now, Convert.ToDateTime(str日期))) > 10 Then
            ' ChrW(12288) is the full-width space that separates messages when several are joined.
            Return "訂購日期超過10年，請檢查日期!!" & ChrW(12288)
        End If
        Return ""
    End Function
#End Region

#Region "數量、單價檢查"
    ''' <summary>
    ''' 商品數量(空白視為 1)須為數值且不為 0，商品單價須為數值；傳回錯誤訊息，正確時傳回 ""。
    ''' </summary>
    Private Function chackNuceric_正常(ByVal by數量 As String, ByVal by單價 As String) As String
        Dim rc As String = ""
        Dim str數量 As String = Fun_Days.Trim(by數量).Replace("'", "")
        Dim str單價 As String = Fun_Days.Trim(by單價).Replace("'", "")
        ' A blank quantity skips both quantity tests. A non-numeric value and a zero value each
        ' give their own message.
        If str數量 <> "" Then
            If IsNumeric_X(str數量) = False Then
                rc &= "商品數量 請輸入數值，勿輸入全形字體。" & ChrW(12288)
            ElseIf CDBL_X(str數量) = 0 Then
                rc &= "商品數量 不得為0" & ChrW(12288)
            End If
        End If
        If IsNumeric_X(str單價) = False Then
            rc &= "商品單價 請輸入數值，勿輸入全形字體。" & ChrW(12288)
        End If
        Return rc
    End Function

    ''' <summary>
    ''' 蝦皮(舊格式)單價帶有 NT$、$ 符號，去掉後同一般檢查。
    ''' </summary>
    Private Function chackNuceric_蝦皮(ByVal by數量 As String, ByVal by單價 As String) As String
        ' "NT$" is removed before "$", because the other order would leave "NT" behind. Example:
        ' "NT$120" becomes "120".
        Return chackNuceric_正常(by數量, Fun_Days.Trim(by單價).Replace("NT$", "").Replace("$", ""))
    End Function

    ''' <summary>
    ''' 買動漫：數量、單價不是數值的列不是商品列(傳回訊息時呼叫端不寫入明細)。
    ''' </summary>
    Private Function chackNuceric_買動畫_正常(ByVal by數量 As String, ByVal by單價 As String) As String
        Return chackNuceric_正常(by數量, by單價)
    End Function

    ''' <summary>
    ''' 松果：單價帶有 $ 符號，去掉後檢查；傳回訊息時呼叫端不寫入明細。
    ''' </summary>
    Private Function chackNuceric_松果超商_正常(ByVal by數量 As String, ByVal by單價 As String) As String
        ' Only "$" is stripped here, so a price written with "NT$" keeps the "NT" when it is
        ' checked.
        Return chackNuceric_正常(by數量, Fun_Days.Trim(by單價).Replace("$", ""))
    End Function
#End Region

#Region "各平台檢查"
    '以下平台的 EXCEL 是一列一個商品、訂單欄位在每一列，與一般格式相同，由 checkExl 依 set_欄位定義 的欄位檢查
    Private Sub checkExl_P2(ByVal filename As String)
        ' Each of these wrappers passes the file name straight to checkExl, with nothing done
        ' before or after.
        Call checkExl(filename)
    End Sub

    Private Sub checkExl_愛加1(ByVal filename As String)
        Call checkExl(filename)
    End Sub

    Private Sub checkExl_LiteShop(ByVal filename As String)
        Call checkExl(filename)
    End Sub

    Private Sub checkExl_購麻吉(ByVal filename As String)
        Call checkExl(filename)
    End Sub

    Private Sub checkExl_ShowMore(ByVal filename As String)
        Call checkExl(filename)
    End Sub

    Private Sub checkExl_i開店(ByVal filename As String)
        Call checkExl(filename)
    End Sub

    Private Sub checkExl_pinkoiFR(ByVal filename As String)
        Call checkExl(filename)
    End Sub
#End Region

End Class
