Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' 共用模組：資料庫連線 AdoConn1、登入與系統參數、SQL 文字與日期時間、訊息、下拉選單、設定檔等共用函數。
''' </summary>
Module Fun_Days

#Region "連線與登入"
    '主資料庫連線
    Public AdoConn1 As ClassDB
    ''' <summary>
    ''' The Ft_ functions in MLogin read this. "MSSQL" selects T-SQL syntax; any other value selects
    ''' the iif/cdbl/now() style.
    ''' </summary>
    Public PubDBType As String = "MSSQL"   'MSSQL / File
    '中央資料庫(telbevia、cardhome)
    Public PuSQL_DBSER As String = ""
    Public PubMS_SysKEY As String = ""

    ''' <summary>
    ''' fun_登入 sets this from the ini key LoginID and then looks up the matching TBA007 row with it.
    ''' </summary>
    Public PubLoginID As String = ""
    ''' <summary>
    ''' fun_登入 fills this field and the next two from columns C02, C32 and C33 of the login user's
    ''' TBA007 row. PuWarehouse then keys the TBA001WH lookup.
    ''' </summary>
    Public strUserName As String = ""
    Public PubstrSalon As String = ""
    Public PuWarehouse As String = ""
    Public PuWarehouseNoLock As Boolean = True
    Public PuWarehouseInLock As Boolean = False
    Public PuWarehouse_InWhId_sql As String = ""
    Public Pub不鎖定員工 As Boolean = True
    Public Pub鎖定員工碼 As String = ""
    Public pubPreEmp As String = ""
    ''' <summary>
    ''' Comes from TBA001 column DBNo through CDec when TBA001 has a row.
    ''' </summary>
    Public pub_decDBNo As Decimal = 0
    Public PubleTest As Boolean = False
#End Region

#Region "系統參數(TBA001)"
    ''' <summary>
    ''' Each PuC field takes the trimmed value of the TBA001 column with the same number, read by
    ''' fun_登入 from the first row. The defaults declared here stay in force only when TBA001 returns
    ''' no rows. PuC105 and PuC137 come from TBA001WH instead. PuC15 = "A" switches on automatic
    ''' item codes in fun_newItem_strCodeGet.
    ''' </summary>
    Public PuC15 As String = ""
    Public PuC21 As String = ""
    Public PuC26 As String = ""
    Public PuC29 As String = ""
    Public PuC41 As String = ""
    Public PuC52 As String = ""
    Public PuC101 As String = ""
    Public PuC105 As String = ""
    Public PuC109 As String = ""
    Public PuC113 As String = ""
    Public PuC122 As String = ""
    Public PuC123 As String = ""
    Public PuC137 As String = ""
    Public PuC140 As String = ""
    Public PuC153 As String = ""
    ''' <summary>
    ''' Like PuC748, this is parsed with Val, so blank or non-numeric column text becomes 0.
    ''' </summary>
    Public PuC173 As Integer = 0
    Public PuC248 As String = ""
    Public PuC249 As String = ""
    Public PuC703 As String = ""
    Public PuC704 As String = ""
    Public PuC708 As String = ""
    ''' <summary>
    ''' "20" survives only if TBA001 has no row. Otherwise column C730 overwrites it, even when that
    ''' column is blank.
    ''' </summary>
    Public PuC730 As String = "20"
    Public PuC748 As Integer = 0
    Public PuC873 As String = ""
    Public PuC879 As String = ""
    Public PuC960 As String = ""
    Public PuUC06 As String = ""
    Public puStoreSaleType As String = ""
    ''' <summary>
    ''' FormatRound uses this as its number of decimal places.
    ''' </summary>
    Public intRound As Integer = 0
    Public PubImageSize As Long = 1048576
    ''' <summary>
    ''' pro_data_shot uses this as the grid row height when item images are shown.
    ''' </summary>
    Public PuImageHight As Integer = 60
    Public PubItemImageShow As Boolean = False
    Public Pub_itemcount As Integer = 0
    Public Pub_compro_use As Boolean = True
    Public pub_size_color As Boolean = False
#End Region

#Region "單據類別與代碼"
    Public PubAR多種支付 As String = "00000"
    Public PubAR現金 As String = "00001"
    Public PubAR信用卡 As String = "00002"
    Public PubAR儲值抵扣 As String = "00004"
    Public PuTBB012訂單 As String = "訂單"
    Public PuTBB012領料 As String = "領料"
    Public PuCodeAc2005 As String = "2005"
    Public pub_訂單Type As String = "訂單"
    Public pub_報價單Type As String = "報價單"
    Public Pub_訂金 As String = "訂金"
    Public pub_配對折扣 As String = "配對折扣"
    Public pub_贈品 As String = "贈品"
    Public pub_加購品 As String = "加購品"
    Public pub_手動折扣 As String = "手動折扣"
    Public pub_持卡 As String = "持卡"
    Public pub_價別 As String = "價別"
    Public pub_缺 As String = "缺"
    Public pub_缺def As String = "(缺)"
    Public pub_全據點 As String = "全據點"
    Public pub_E蝦皮_EZID_V2 As Long = 0
    Public pub_E蝦皮_EZkey_V2 As String = ""
#End Region

#Region "畫面"
    Public titletype As Boolean = False
    ''' <summary>
    ''' MsgBox_fw uses this as the title when the caller passes no title.
    ''' </summary>
    Public PuMsgHand As String = "SeltaLor"
    ''' <summary>
    ''' Trailing slashes are removed so paths can be built as Apppath &amp; "\Image\..." without a
    ''' doubled separator.
    ''' </summary>
    Public Apppath As String = System.AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)
    Public cHttpHelp As String = "http://127.0.0.1/help/"
    Public pubhttpMain As String = "http://127.0.0.1/"
    Public PubNumericGrid As String = "#,##0.##"
    ''' <summary>
    ''' This color and the next two are each read from a new Pub instance when the module is first
    ''' initialized.
    ''' </summary>
    Public LockColor As Color = New Pub().lockcolor1
    Public UnLockColor As Color = New Pub().unlockcolor1
    Public SelectColor As Color = New Pub().selectcolor1
    Public GridSelectColor As Color = Color.Blue
    Public GridUnSelectColor As Color = Color.Black
    Public bgColor As Color = SystemColors.Control
    Public strNewLine As String = vbCrLf
    Public strNewLine2 As String = vbCrLf
    Public vbCrLf2 As String = vbCrLf & vbCrLf
#End Region

#Region "日期時間"
    ''' <summary>今天 yyyy/MM/dd</summary>
    Public ReadOnly Property Cdays() As String
        Get
            ' Every date string goes through FormatDay with the invariant culture. The "/" and ":"
            ' in the patterns therefore stay literal whatever the machine's regional settings are.
            Return FormatDay(Now, "yyyy/MM/dd")
        End Get
    End Property

    ''' <summary>現在時間 HH:mm:ss</summary>
    Public ReadOnly Property Ctime() As String
        Get
            Return FormatDay(Now, "HH:mm:ss")
        End Get
    End Property

    Public ReadOnly Property getDayyyyy_MM_dd_HH_mm_ss() As String
        Get
            Return FormatDay(Now, "yyyy/MM/dd HH:mm:ss")
        End Get
    End Property

    Public ReadOnly Property getDayyyyyMMddHHmmssfff() As String
        Get
            ' Gives 17 digits down to milliseconds. fun_sbTxtopen uses the same pattern to build
            ' its time-based file name.
            Return FormatDay(Now, "yyyyMMddHHmmssfff")
        End Get
    End Property

    Public Function FormatDay(ByVal rDay As Object, ByVal rFormat As String) As String
        ' CDate accepts a Date or a parseable date string. Any other value throws
        ' InvalidCastException, which reaches the caller.
        Return CDate(rDay).ToString(rFormat, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>日期時間 yyyy/MM/dd HH:mm:ss</summary>
    Public Function ctime3() As String
        Return FormatDay(Now, "yyyy/MM/dd HH:mm:ss")
    End Function

    ''' <summary>現在時間加上 n 秒(HH:mm:ss)，同一批資料依序號得到遞增且不重複的時間。</summary>
    Public Function ctime4(ByVal n As Object) As String
        ' Val on the text form turns Nothing or non-numeric input into 0, so the plain current
        ' time is returned. For example, n = 3 at 10:00:58 gives "10:01:01". Only the clock part
        ' is shown, so the result wraps past midnight.
        Return FormatDay(Now.AddSeconds(Val(n & "")), "HH:mm:ss")
    End Function

    ''' <summary>現在時間 HH:mm</summary>
    Public Function ctime5() As String
        Return FormatDay(Now, "HH:mm")
    End Function

#End Region

#Region "文字"
    ''' <summary>空值(Nothing、DBNull)傳回 ""，其餘去頭尾空白。</summary>
    Public Function Trim(ByVal rData As Object) As String
        ' Inside this module, unqualified calls to Trim resolve to this version. It accepts any
        ' object and maps DBNull cells from data rows to "". The TBA007 and TBA001 row reads in
        ' fun_登入 depend on that.
        If rData Is Nothing OrElse IsDBNull(rData) Then Return ""
        Return rData.ToString.Trim
    End Function

    ''' <summary>SQL 常值：文字加單引號並將單引號重複；leNumber 為 True 時傳回數字(空白為 0)。</summary>
    Public Function SqlInsert(ByVal rData As Object, Optional ByVal leNumber As Boolean = False) As String
        Dim s As String = Trim(rData)
        If leNumber Then
            ' Thousands separators are removed first, so "1,234.5" becomes 1234.5. Blank or
            ' non-numeric text yields the literal 0 instead of invalid SQL.
            s = s.Replace(",", "")
            If s = "" OrElse Not IsNumeric(s) Then Return "0"
            ' The invariant culture guarantees "." as the decimal separator in the generated SQL.
            Return CDec(s).ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        ' Doubling single quotes keeps the whole value inside one SQL literal; for example, O'Neil
        ' becomes 'O''Neil'.
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ''' <summary>字串長度，中文等全形字算 2。</summary>
    Public Function CLEN(ByVal rData As Object) As Integer
        Dim n As Integer = 0
        For Each c As Char In Trim(rData)
            ' The length is measured after trimming, and code points above 255 count as two. For
            ' example, "A中" gives 3.
            n += If(AscW(c) > 255, 2, 1)
        Next
        Return n
    End Function

    Public Function InStr_fw(ByVal rData As Object, ByVal rFind As String) As Integer
        ' The search text goes through fw first. InStr is 1-based and returns 0 when the text is
        ' not found.
        Return InStr(rData & "", fw(rFind))
    End Function

    ''' <summary>n 個填充字元。</summary>
    Public Function SpaceFlag(ByVal n As Integer, ByVal nStart As Integer, ByVal rChar As String) As String
        ' The count is n minus nStart, clamped at 0, so a start past n gives "". Only the first
        ' character of rChar is repeated.
        Return New String(CChar(rChar), Math.Max(n - nStart, 0))
    End Function

    ''' <summary>數字左邊補 0 到 intLen 位。</summary>
    Public Function AddZero(ByVal rNum As Object, ByVal intLen As Integer) As String
        ' PadLeft never truncates. For example, 7 with 4 gives "0007", 12345 with 4 stays "12345",
        ' and Nothing gives "0000".
        Return (rNum & "").PadLeft(intLen, "0"c)
    End Function

    ''' <summary>位元組轉成 SQL 的 0x 十六進位常值(前 n 個位元組)。</summary>
    Public Function ByteArrayToHexString(ByVal rBytes() As Byte, ByVal n As Integer) As String
        ' Capacity covers "0x" plus two hex digits per byte. n must not exceed the array length,
        ' and n = 0 returns just "0x".
        Dim sb As New StringBuilder("0x", n * 2 + 2)
        For i As Integer = 0 To n - 1
            sb.Append(rBytes(i).ToString("X2"))
        Next
        Return sb.ToString
    End Function

    Public Function ErrStr(ByVal rErr As ErrObject) As String
        Return rErr.Number & ":" & rErr.Description
    End Function

    ''' <summary>依系統小數位數四捨五入；leComma 為 True 時加千分位。</summary>
    Public Function FormatRound(ByVal rData As Object, Optional ByVal leComma As Boolean = False) As String
        ' Non-numeric or empty input is treated as 0.
        Dim d As Decimal = 0
        If IsNumeric(Trim(rData)) Then d = CDec(Trim(rData))
        ' Half values round away from zero, unlike Math.Round's default to-even mode. With
        ' intRound = 2, 2.345 becomes 2.35.
        d = Math.Round(d, intRound, MidpointRounding.AwayFromZero)
        ' The "#" digits drop trailing zeros, and TrimEnd removes a dangling point. With intRound
        ' = 2, 3.10 prints "3.1" and 5 prints "5" rather than "5.". With leComma, 1234.5 prints
        ' "1,234.5".
        Return d.ToString(If(leComma, "#,##0.", "0.") & New String("#"c, Math.Max(intRound, 1)), Globalization.CultureInfo.InvariantCulture).TrimEnd("."c)
    End Function

    Public Function RoundS(ByVal rData As Object, ByVal intDigits As Integer) As Double
        ' Val reads only the leading numeric part, so "12.5kg" gives 12.5 before rounding away
        ' from zero.
        Return Math.Round(CDbl(Val(rData & "")), intDigits, MidpointRounding.AwayFromZero)
    End Function
#End Region

#Region "電話號碼"
    ''' <summary>手機號碼：去掉空白、破折號與國碼 +886。</summary>
    Public Sub pub_處理手機號碼(ByRef rMobile As String)
        ' Single quotes are removed as well as spaces and dashes, so the number can be embedded in
        ' SQL text.
        rMobile = Trim(rMobile).Replace(" ", "").Replace("-", "").Replace("'", "")
        ' For example, "+886912345678" becomes "0912345678".
        If rMobile.StartsWith("+886") Then rMobile = "0" & rMobile.Substring(4)
        ' The 886 prefix is treated as a country code only in the 12-digit form. A shorter local
        ' number that happens to start with 886 is left alone.
        If rMobile.StartsWith("886") AndAlso rMobile.Length = 12 Then rMobile = "0" & rMobile.Substring(3)
        ' A nine-digit number starting with 9 gets its leading 0 back; for example, "912345678"
        ' becomes "0912345678".
        If rMobile.Length = 9 AndAlso rMobile.StartsWith("9") Then rMobile = "0" & rMobile
    End Sub

    ''' <summary>市內電話：去掉空白與單引號。</summary>
    Public Sub pub_處理電話號碼(ByRef rTel As String)
        rTel = Trim(rTel).Replace(" ", "").Replace("'", "")
    End Sub

    ''' <summary>手機欄空白而電話欄是手機號碼(09開頭)時，移到手機欄。</summary>
    Public Sub pub_處理手機空白(ByRef rTel As String, ByRef rMobile As String)
        ' Dashes are ignored only for the 09 test. After the move, the number is cleaned again by
        ' pub_處理手機號碼.
        If Trim(rMobile) = "" AndAlso Trim(rTel).Replace("-", "").StartsWith("09") Then
            rMobile = Trim(rTel)
            rTel = ""
            pub_處理手機號碼(rMobile)
        End If
    End Sub

    ''' <summary>平台 API 訂單的訂購人、收件人電話整理。</summary>
    Public Sub pub_API_處理手機or電話(ByRef rOrder As ClassOrder)
        ' For the orderer and then the recipient, mobile and phone are cleaned first. The move
        ' check runs last, so it sees the cleaned values.
        With rOrder
            pub_處理手機號碼(.str訂購手機號碼)
            pub_處理電話號碼(.str訂購電話號碼)
            pub_處理手機空白(.str訂購電話號碼, .str訂購手機號碼)
            pub_處理手機號碼(.str收件人手機號碼)
            pub_處理電話號碼(.str收件人電話)
            pub_處理手機空白(.str收件人電話, .str收件人手機號碼)
        End With
    End Sub
#End Region

#Region "訊息"
    Public Function MsgBox_fw(ByVal rPrompt As Object, Optional ByVal rStyle As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal rTitle As Object = Nothing) As MsgBoxResult
        Dim t As String = Trim(rTitle)
        If t = "" Then t = PuMsgHand
        ' Both the prompt and the title pass through fw before the box is shown.
        Return MsgBox(fw(rPrompt & ""), rStyle, fw(t))
    End Function

    ''' <summary>錯誤訊息：rText 加上錯誤說明；leErrNo 為 True 時加上錯誤代號。</summary>
    Public Sub ShowMsg(ByRef rForm As Form, ByVal ex As Exception, ByVal rErr As ErrObject, Optional ByVal rText As String = "", Optional ByVal leErrNo As Boolean = True)
        Dim s As String = rText
        If s <> "" Then s &= strNewLine
        ' The error number is prefixed only when leErrNo is set and the number is not 0.
        If leErrNo AndAlso rErr.Number <> 0 Then s &= rErr.Number & ":"
        ' When Err carries no description, the exception's message is shown instead.
        s &= If(rErr.Description <> "", rErr.Description, ex.Message)
        MsgBox_fw(s, MsgBoxStyle.OkOnly, rForm.Text)
    End Sub

    ''' <summary>處理中時滑鼠變沙漏。</summary>
    Public Sub sub_FormLoadMose(ByVal leWait As Boolean)
        Cursor.Current = If(leWait, Cursors.WaitCursor, Cursors.Default)
    End Sub

    ''' <summary>將處理結果寫入文字檔並開啟。</summary>
    Public Function fun_sbTxtopen(ByVal rTitle As String, ByVal rSb As Object) As Boolean
        Try
            ' The file goes in the user's temp folder under a name built from the millisecond
            ' timestamp.
            Dim f As String = IO.Path.Combine(IO.Path.GetTempPath(), "SeltaLor_" & FormatDay(Now, "yyyyMMddHHmmssfff") & ".txt")
            IO.File.WriteAllText(f, rTitle & vbCrLf & rSb.ToString, Encoding.UTF8)
            ' Process.Start on a .txt path opens it in the program associated with that extension.
            ' Any failure, writing or opening, returns False without showing a message.
            Process.Start(f)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub ms_ttf(ByRef rForm As Form, ByVal rFontName As String)
        ' Only the font family changes; the form keeps its current font size.
        rForm.Font = New Font(rFontName, rForm.Font.Size)
    End Sub

    Public Sub ImeSet(ByRef rContainer As Control, ByVal rTypeName As String, ByVal rMode As ImeMode, ByVal rName As String, ByVal rMode2 As ImeMode)
        For Each c As Control In rContainer.Controls
            ' Controls are matched by runtime type name, such as "TextBox". The control whose name
            ' equals rName gets rMode2 and the others get rMode. The recursion reaches controls
            ' inside nested containers.
            If c.GetType.Name = rTypeName Then c.ImeMode = If(rName <> "" AndAlso c.Name = rName, rMode2, rMode)
            If c.HasChildren Then ImeSet(c, rTypeName, rMode, rName, rMode2)
        Next
    End Sub
#End Region

#Region "資料庫"
    ''' <summary>查詢第一列第一欄；沒有資料時傳回 ""。DB 為 ClassDB 或 ClassMSDB。</summary>
    Public Function Fun_GetData(ByVal DB As Object, ByVal rSql As String, Optional ByVal rPar() As Object = Nothing) As String
        Dim dt As New DataTable
        ' Delegates to the DataTable overload with messages off. Both an error and an empty result
        ' give "", and a DBNull first cell also gives "".
        If Not Fun_GetData(DB, rSql, dt, False, rPar) Then Return ""
        Return dt.Rows(0)(0).ToString
    End Function

    ''' <summary>查詢填入 rDt，有資料時傳回 True；錯誤時 leMsg 為 True 則顯示訊息。DB 為 ClassDB 或 ClassMSDB。rPar 依序為 SQL 的 @A01、@A02…</summary>
    Public Function Fun_GetData(ByVal DB As Object, ByVal rSql As String, ByRef rDt As DataTable, Optional ByVal leMsg As Boolean = True, Optional ByVal rPar() As Object = Nothing) As Boolean
        Try
            If rDt Is Nothing Then rDt = New DataTable
            ' DB is late-bound, so whatever object is passed must expose objCmd and objAdapt; the
            ' calls are resolved at run time.
            Sql參數(DB, rPar)
            DB.objCmd.CommandText = rSql
            DB.objAdapt.SelectCommand = DB.objCmd
            DB.objAdapt.Fill(rDt)
        Catch ex As Exception
            If leMsg Then MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")
            Return False
        Finally
            ' Parameters are cleared only when this call supplied them. A command the caller
            ' prepared itself, with rPar left as Nothing, keeps its parameters.
            If rPar IsNot Nothing Then DB.objCmd.Parameters.Clear()
        End Try
        ' Returns True only when the table holds at least one row after Fill.
        Return rDt.Rows.Count > 0
    End Function

    ''' <summary>執行 SQL；失敗時傳回 False，leMsg 為 True 時顯示訊息。rPar 依序為 SQL 的 @A01、@A02…</summary>
    Public Function Exec_Sql(ByRef DB As ClassDB, ByVal rSql As String, Optional ByRef rCount As Integer = 0, Optional ByVal leMsg As Boolean = True, Optional ByVal rTitle As String = "", Optional ByVal rPar() As Object = Nothing) As Boolean
        Try
            Sql參數(DB, rPar)
            DB.objCmd.CommandText = rSql
            ' rCount receives the affected-row count from ExecuteNonQuery. Exceptions are caught
            ' and turned into False plus an optional message.
            rCount = DB.objCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If leMsg Then MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, rTitle)
            Return False
        Finally
            If rPar IsNot Nothing Then DB.objCmd.Parameters.Clear()
        End Try
    End Function

    ''' <summary>在呼叫者的交易中，以 DB 的 objCmd 執行多筆 SQL；錯誤拋回呼叫者。rPar 依序為 SQL 的 @A01、@A02…</summary>
    Public Sub Exec_SqlMSAC(ByRef DB As ClassDB, ByVal rSql As Object, Optional ByVal rPar() As Object = Nothing)
        Dim s As String = rSql.ToString
        ' Blank SQL is skipped. There is no Catch, so errors reach the caller, which decides what
        ' happens to its transaction.
        If s.Trim = "" Then Exit Sub
        Try
            Sql參數(DB, rPar)
            DB.objCmd.CommandText = s
            DB.objCmd.ExecuteNonQuery()
        Finally
            If rPar IsNot Nothing Then DB.objCmd.Parameters.Clear()
        End Try
    End Sub

    ''' <summary>rPar 依序設為 objCmd 的參數 @A01、@A02…(Nothing 時不動原有的參數)。</summary>
    Public Sub Sql參數(ByVal DB As Object, ByVal rPar() As Object)
        If rPar Is Nothing Then Exit Sub
        DB.objCmd.Parameters.Clear()
        For i As Integer = 0 To rPar.Length - 1
            ' Names are @A plus a two-digit position, so the third value is @A03. Nothing is sent
            ' as DBNull. AddZero does not truncate, so a hundredth value would be named @A100.
            DB.objCmd.Parameters.AddWithValue("@A" & AddZero(i + 1, 2), If(rPar(i), DBNull.Value))
        Next
    End Sub

    ''' <summary>n 個參數名稱 @A01,@A02…(in 清單用)。</summary>
    Public Function SqlPar(ByVal n As Integer) As String
        ' SqlPar(3) gives "@A01,@A02,@A03", the same names Sql參數 assigns, so an "in (...)" list
        ' lines up with the value array. n = 0 gives "".
        Return String.Join(",", Enumerable.Range(1, n).Select(Function(i) "@A" & AddZero(i, 2)))
    End Function

    ''' <summary>下一個單號：日期(去掉 / 與 -)加 4 位流水號，例如 2026/12/15 得 202612150001。</summary>
    Public Function NumberMY(ByRef DB As ClassDB, ByVal rTable As String, ByVal rField As String, ByVal rPrefix As String) As String
        rPrefix = Trim(rPrefix).Replace("/", "").Replace("-", "")
        ' The table and field names go into the text directly, while the prefix pattern is passed
        ' as @A01. max compares text, which orders correctly because every matching code shares
        ' the prefix and a 4-digit suffix.
        Dim s As String = Fun_GetData(DB, String.Format("select max({1}) from {0} where {1} like @A01", rTable, rField), New Object() {rPrefix & "%"})
        Dim n As Integer = 0
        ' For example, prefix "X1" with a current max of "X10012" gives n = 12 and returns
        ' "X10013". With no existing code, s is "" and the result is "X10001".
        If s.Length > rPrefix.Length Then n = CInt(Val(s.Substring(rPrefix.Length)))
        Return rPrefix & AddZero(n + 1, 4)
    End Function

    ''' <summary>開啟中央資料庫(telbevia)連線。</summary>
    Public Function OpenDB(ByRef DB As ClassMSDB, ByRef rMsg As String) As Boolean
        ' The catalog comes from the ini key CentralDatabase, defaulting to telbevia, on the same
        ' server and credentials as pub_連線字串.
        DB = New ClassMSDB(pub_連線字串(ini_get("Database", "CentralDatabase", "telbevia")))
        Return DB.Open(rMsg)
    End Function

    Public Function pub_連線字串(ByVal rDataBase As String) As String
        ' Server, user and password come from the ini Database section, using SQL authentication;
        ' the values are inserted verbatim.
        Return String.Format("Data Source={0};Initial Catalog={1};User ID={2};Password={3}",
                             ini_get("Database", "Server", "127.0.0.1"), rDataBase,
                             ini_get("Database", "User", "sa"), ini_get("Database", "Password", ""))
    End Function
#End Region

#Region "下拉選單"
    ''' <summary>
    ''' 以 SQL(cNo、cText 兩欄)填入下拉選單。rFlag："請選擇"/"AddSpace" 在最前面加一列空白代碼，
    ''' "TextClear" 填完後不選任何一列。
    ''' </summary>
    Public Sub ComboLists(ByRef rCombo As ComboBox, ByVal rSql As String, Optional ByVal rFlag As String = "", Optional ByVal r1 As Object = Nothing, Optional ByVal r2 As Object = Nothing)
        Dim dt As New DataTable
        Dim rErr As String = ""
        ' Reads through AdoConn1, so fun_登入 must already have opened it.
        dt = AdoConn1.GetDataTable(AdoConn1, rSql, rErr)
        ' If the result has fewer than two columns, for example after a failed query, an empty
        ' cNo/cText table is bound instead, so the binding below still works.
        If dt.Columns.Count < 2 Then
            dt = New DataTable
            dt.Columns.Add("cNo")
            dt.Columns.Add("cText")
        End If
        If rFlag = "請選擇" OrElse rFlag = "AddSpace" Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = ""
            dr(1) = If(rFlag = "請選擇", fw("請選擇"), "")
            ' The blank-code row goes at index 0, so it is the first item. Its value is "", and
            ' its text is the fw form of "請選擇" or blank.
            dt.Rows.InsertAt(dr, 0)
        End If
        rCombo.DataSource = dt
        ' The first column is always the value and the second the display text, whatever their
        ' names.
        rCombo.ValueMember = dt.Columns(0).ColumnName
        rCombo.DisplayMember = dt.Columns(1).ColumnName
        ' Binding selects the first row, so "TextClear" resets the selection to none after
        ' DataSource is set.
        If rFlag = "TextClear" Then rCombo.SelectedIndex = -1
    End Sub

    Public Sub ComboListsNotDB(ByVal rCombo As Object, ByVal rNo() As String, ByVal rText() As String)
        Dim dt As New DataTable
        dt.Columns.Add("cNo")
        dt.Columns.Add("cText")
        For i As Integer = 0 To rNo.Length - 1
            ' rNo and rText are parallel arrays; rText needs at least as many items as rNo.
            dt.Rows.Add(rNo(i), rText(i))
        Next
        rCombo.DataSource = dt
        rCombo.ValueMember = "cNo"
        rCombo.DisplayMember = "cText"
    End Sub

    ''' <summary>員工下拉選單的 SQL：在職(C22 空白)的員工(呼叫者的 rEmp 都是空白)。</summary>
    Public Function funEmpSql(ByVal rSalon As String, ByRef rComboWH As ComboBox, ByVal leIn As Boolean, ByVal rEmp As String, ByVal n As Integer) As String
        Dim s As String = "select A01 as cNo,A01+' '+C02 as cText from TBA007"
        ' Only leIn changes the result: the salon, warehouse combo, employee and n arguments do
        ' not enter the SQL.
        s &= If(leIn, " where C22=''", " where 1=1")
        Return s & " order by A01"
    End Function
#End Region

#Region "顧客查詢"
    ''' <summary>
    ''' 顧客查詢視窗(TBA037)。選到時 leFound 為 True，rOut(1)~(4) 為顧客編號、名稱、手機、電話。
    ''' </summary>
    Public Sub cusqryhead(ByRef rField() As String, ByRef rDefault() As Double, ByRef rOut() As String, ByRef rOut2() As String, ByRef leFound As Boolean,
                          ByVal rTitle As String, ByVal rSource As String, ByRef rForm As Form, ByVal r1 As Object, ByVal r2 As Object)
        ' Index 0 is left blank so positions 1 to 4 match the four selected columns and rOut(1) to
        ' rOut(4).
        Dim cHead() As String = {"", fw("顧客編號"), fw("顧客名稱"), fw("手機"), fw("電話")}
        Dim nHSize() As String = {"", "", "", "", ""}
        Dim sOut(4) As String
        Dim f As New sHelp
        ' The query returns A01, C02, C08 and C07, shown under the code, name, mobile and phone
        ' headings. leFound is gHelp's return value.
        leFound = f.gHelp(fw("顧客資料查詢"), "select A01,C02,C08,C07 from TBA037 order by A01", cHead, nHSize, sOut)
        If leFound Then
            ' ReDim gives the caller a new five-element array. rOut2 is then pointed at that same
            ' array, not a copy.
            ReDim rOut(4)
            For i As Integer = 1 To 4
                rOut(i) = Trim(sOut(i))
            Next
            rOut2 = rOut
        End If
    End Sub
#End Region

#Region "設定檔"
    ''' <summary>設定檔：程式目錄下的 SeltaLor.ini</summary>
    Public ReadOnly Property PubIniFile() As String
        Get
            Return IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "SeltaLor.ini")
        End Get
    End Property

    ''' <summary>讀(leWrite=False，讀到 rValue)或寫設定檔。</summary>
    Public Sub ini_rw(ByVal rSection As String, ByVal rKey As String, ByRef rValue As String, ByVal leWrite As Boolean)
        If leWrite Then
            Ini_Key_Put(PubIniFile, rSection, rKey, rValue)
        Else
            rValue = Ini_Key_get(PubIniFile, rSection, rKey)
        End If
    End Sub

    Public Function ini_get(ByVal rSection As String, ByVal rKey As String, ByVal rDefault As String) As String
        Dim s As String = ""
        ini_rw(rSection, rKey, s, False)
        ' A blank stored value counts as missing and yields the default, so a key cannot be set to
        ' "" through ini_get.
        Return If(s = "", rDefault, s)
    End Function
#End Region

#Region "表格"
    ''' <summary>查詢結果要顯示商品圖片：顯示圖片欄(第 0 欄)並加高列高，圖片由 grid_load_pic 載入。</summary>
    Public Sub pro_data_shot(ByRef rDt As DataTable, ByRef rGrid As DataGridView)
        ' RowTemplate.Height applies to rows added after this call; existing rows keep their
        ' height.
        rGrid.RowTemplate.Height = PuImageHight
        rGrid.Columns(0).Visible = True
    End Sub

    ''' <summary>
    ''' 將商品圖片(程式目錄 Image\Item+商品代碼)載入 rColImage 欄，沒有圖檔時顯示 NotImages。
    ''' rKey 為商品代碼欄位名稱。
    ''' </summary>
    Public Sub grid_load_pic(ByRef rGrid As DataGridView, ByRef rDt As DataTable, ByVal rColImage As Integer, ByVal rColType As Integer, ByVal rKey As String)
        For n As Integer = 0 To rGrid.Rows.Count - 1
            If rGrid.Rows(n).IsNewRow Then Continue For
            ' The path is the folder plus the code with no extension. For example, code A001 gives
            ' Apppath\Image\ItemA001, which is why upDatafineName strips characters not allowed in
            ' file names.
            Dim imgPath As String = Apppath & "\Image\Item" & Trim(rGrid.Rows(n).Cells(rKey).Value)
            If My.Computer.FileSystem.FileExists(imgPath) Then
                ' The image is built from an in-memory copy of the bytes, so the file on disk is
                ' not held open by the grid.
                Dim st As New IO.MemoryStream(My.Computer.FileSystem.ReadAllBytes(imgPath))
                rGrid.Rows(n).Cells(rColImage).Value = Image.FromStream(st)
            Else
                rGrid.Rows(n).Cells(rColImage).Value = My.Resources.NotImages
            End If
        Next
    End Sub

    ''' <summary>只留下 rField 欄的數值介於 rFrom 與 rTo 之間的資料列。</summary>
    Public Sub pro_find_data(ByRef rDt As DataTable, ByVal rField As String, ByVal rFrom As String, ByVal rTo As String, ByRef rGrid As DataGridView)
        Dim d1 As Double = Val(rFrom), d2 As Double = Val(rTo)
        ' The loop runs backwards so RemoveAt does not shift rows that have not been visited yet.
        For i As Integer = rDt.Rows.Count - 1 To 0 Step -1
            Dim d As Double = Val(Trim(rDt.Rows(i)(rField)))
            ' Both bounds are inclusive. With rFrom "10" and rTo "20", 9.5 is removed and 10 and
            ' 20 are kept. A blank rTo becomes 0 through Val.
            If d < d1 OrElse d > d2 Then rDt.Rows.RemoveAt(i)
        Next
    End Sub
#End Region

#Region "蝦皮商品"
    '商品代碼會當作圖檔名稱(Image\Item+商品代碼)，不可用的字元
    Private Const str不可用字元 As String = "\/:*?""<>|"

    ''' <summary>去除代碼中不能當檔名的字元(\ / : * ? " &lt; &gt; |)及頭尾空白。n：1 商品代碼。</summary>
    Public Function upDatafineName(ByVal rCode As String, ByVal n As Integer) As String
        Dim s As String = Trim(rCode)
        For Each c As Char In str不可用字元
            s = s.Replace(c, "")
        Next
        ' The second Trim removes spaces left exposed after stripped characters; for example, " a/
        ' " becomes "a".
        Return s.Trim
    End Function

    ''' <summary>代碼含有不能當檔名的字元時傳回訊息，沒有問題傳回 ""。n：1 商品代碼。</summary>
    Public Function ChackDatafineName(ByVal rCode As String, ByVal rColName As String, ByVal n As Integer) As String
        ChackDatafineName = ""
        ' Only reports; the code itself is not changed. A clean code returns "".
        If Trim(rCode).IndexOfAny(str不可用字元.ToCharArray) >= 0 Then
            ChackDatafineName = "「" & rColName & "」 " & Trim(rCode) & fw(" 不可含有 \ / : * ? "" < > | 等字元") & strNewLine
        End If
    End Function

    ''' <summary>
    ''' 新商品的代碼：已輸入代碼就用輸入的；沒有輸入時，系統自動編碼(PuC15="A")取下一個代碼，
    ''' 否則傳回 False(rErr 為訊息)。rInput 為畫面上原本輸入的代碼。
    ''' </summary>
    Public Function fun_newItem_strCodeGet(ByVal rColName As String, ByRef rCode As String, ByRef rErr As String, ByVal rInput As String) As Boolean
        rErr = ""
        ' A code that is already filled is returned unchanged, whatever PuC15 is.
        If Trim(rCode) <> "" Then Return True
        If PuC15 = "A" Then
            Return fun_newItem_strCodeGet_auto(rColName, rCode, rErr, rInput)
        End If
        rErr = "「" & rColName & "」 " & Trim(rInput) & fw(" 必須輸入!!")
        Return False
    End Function

    ''' <summary>
    ''' 系統自動編碼：今天日期 yyMMdd 加 4 位流水號(TBA011.A01 最大號 + 1)，例如 2612150001。
    ''' 用 AdoConn1，跟著呼叫者的交易，同一交易中新增的商品也算在內。
    ''' </summary>
    Public Function fun_newItem_strCodeGet_auto(ByVal rColName As String, ByRef rCode As String, ByRef rErr As String, ByVal rInput As String) As Boolean
        rErr = ""
        Try
            ' The prefix is yyMMdd. NumberMY reads the max on AdoConn1's command, so codes
            ' inserted earlier in the same transaction on that connection are counted.
            rCode = NumberMY(AdoConn1, "TBA011", "A01", FormatDay(Now, "yyMMdd"))
        Catch ex As Exception
            rCode = ""
            rErr = "「" & rColName & "」 " & fw("自動編碼失敗!!") & ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 重算商品平均成本(TBA011.C05)。本程式沒有進貨單據，以傳入的成本為平均成本。
    ''' 用 DB.objCmd，跟著呼叫者的交易；錯誤拋回呼叫者。
    ''' </summary>
    Public Sub subTBBCostAvg(ByRef DB As ClassDB, ByVal rItem As String, ByVal rCost As String)
        ' Commas are stripped before Val, so "1,250.5" is stored as 1250.5 and blank text as 0.
        Exec_SqlMSAC(DB, "update TBA011 set C05=@A01 where A01=@A02", New Object() {Val(Replace(rCost & "", ",", "")), Trim(rItem)})
    End Sub
#End Region

#Region "登入"
    ''' <summary>
    ''' 依設定檔開啟 AdoConn1，讀取登入人員(TBA007)、系統參數(TBA001)及倉庫參數(TBA001WH)。
    ''' </summary>
    Public Function fun_登入(ByRef rMsg As String) As Boolean
        PuSQL_DBSER = ini_get("Database", "Database", "SeltaLor")
        AdoConn1 = New ClassDB(pub_連線字串(PuSQL_DBSER))
        ' When opening fails, rMsg holds the text set by Open and the login stops here.
        If Not AdoConn1.Open(rMsg) Then Return False
        PubLoginID = ini_get("Database", "LoginID", "admin")

        Dim dt As New DataTable
        ' A missing user row ends the login with a message naming the login ID. The system and
        ' warehouse steps below are then skipped.
        If Not Fun_GetData(AdoConn1, "select * from TBA007 where A01=@A01", dt, False, New Object() {PubLoginID}) Then
            rMsg = fw("找不到登入人員：") & PubLoginID
            Return False
        End If
        strUserName = Trim(dt.Rows(0)("C02"))
        PubstrSalon = Trim(dt.Rows(0)("C32"))
        PuWarehouse = Trim(dt.Rows(0)("C33"))
        PuUC06 = Trim(dt.Rows(0)("C06"))

        dt = New DataTable
        ' TBA001 is treated as a single-row table: only Rows(0) is read, and with no rows every
        ' PuC field keeps its declared default.
        If Fun_GetData(AdoConn1, "select * from TBA001", dt, False) Then
            With dt.Rows(0)
                PuC15 = Trim(.Item("C15")) : PuC21 = Trim(.Item("C21")) : PuC26 = Trim(.Item("C26"))
                PuC29 = Trim(.Item("C29")) : PuC41 = Trim(.Item("C41")) : PuC52 = Trim(.Item("C52"))
                PuC101 = Trim(.Item("C101")) : PuC109 = Trim(.Item("C109")) : PuC113 = Trim(.Item("C113"))
                PuC122 = Trim(.Item("C122")) : PuC123 = Trim(.Item("C123")) : PuC140 = Trim(.Item("C140"))
                PuC153 = Trim(.Item("C153")) : PuC173 = CInt(Val(.Item("C173") & ""))
                PuC248 = Trim(.Item("C248")) : PuC249 = Trim(.Item("C249")) : PuC703 = Trim(.Item("C703"))
                PuC704 = Trim(.Item("C704")) : PuC708 = Trim(.Item("C708")) : PuC730 = Trim(.Item("C730"))
                PuC748 = CInt(Val(.Item("C748") & "")) : PuC873 = Trim(.Item("C873")) : PuC879 = Trim(.Item("C879"))
                PuC960 = Trim(.Item("C960"))
                pub_decDBNo = CDec(.Item("DBNo"))
            End With
        End If
        dt = New DataTable
        ' Warehouse parameters are keyed by the C33 value of the user row. If no TBA001WH row
        ' matches, PuC105 and PuC137 keep their previous values.
        If Fun_GetData(AdoConn1, "select * from TBA001WH where A01=@A01", dt, False, New Object() {PuWarehouse}) Then
            PuC105 = Trim(dt.Rows(0)("C105"))
            PuC137 = Trim(dt.Rows(0)("C137"))
        End If
        Return True
    End Function
#End Region

End Module
