' Helpers for INI settings, ANSI code lists, page captions, Unix times and shop-platform work.
' Ini_Key_get and Ini_Key_Put call the ANSI kernel32 profile API. fun_蝦皮AsscessToken loads a
' shop's stored tokens and builds a ShopeeSdkV2.Client. When that client reports expiry, it
' refreshes the tokens inside a database transaction that locks the shop row. The token status is
' kept as 'A' or 'B' in TBA142 through pri_spperr_conf and the success path, and TBA171 rows are
' deleted based on each row's spState. Apart from fun_蝦皮AsscessToken, which opens its own
' connection, the database work shares the module-level AdoConn1 or uses a connection the caller
' passes in.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Runtime.InteropServices

Module fun_Module1

    ''' <summary>
    ''' ANSI entry point: the string arguments are marshaled as single-byte text in the system code
    ''' page. The return value is the number of characters copied into the buffer, not counting the
    ''' terminating null.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" _
    Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, ByVal lpDefault As String, _
    ByVal lpReturnedString As String, ByVal nSize As UInteger, _
    ByVal lpFileName As String) As UInteger

    Public Declare Function WritePrivateProfileString Lib "kernel32" _
    Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Long

    ''' <summary>
    ''' Returns the key's value, or "" when the section, the key or the file is missing, because the
    ''' API then copies the empty default and returns 0.
    ''' </summary>
    Public Function Ini_Key_get(cFile As String, cSection As String, _
    cKeyName As String) As String

        Dim lsstr As String
        Dim lnresult As UInteger
        Dim lnsize As UInteger = 512

        ' The buffer is filled with 512 spaces before the call so the API has room to write into
        ' it. Values longer than 511 characters are cut off at the buffer size.
        lsstr = Space(512)
        Dim strdefault As String = ""
        lnresult = GetPrivateProfileString(cSection, cKeyName, strdefault, lsstr, _
        lnsize, cFile)

        ' Only the first lnresult characters are real data. For a key set to "abc", lnresult is 3,
        ' so the padding spaces after it are dropped.
        If (Int(lnresult.ToString) > 0) Then
            Ini_Key_get = Left$(lsstr, Int(lnresult.ToString))
        Else
            Ini_Key_get = ""
        End If
    End Function

    ''' <summary>
    ''' The API's result is ignored, so a failed write cannot be told apart from a successful one.
    ''' The function always returns "".
    ''' </summary>
    Public Function Ini_Key_Put(cFile As String, cSection As String, _
    cKeyName As String, cData As String)

        WritePrivateProfileString(cSection, cKeyName, cData, _
        cFile)
        Ini_Key_Put = ""
    End Function


    ''' <summary>
    ''' Turns text into a comma-separated list of Asc codes, for example "AB" becomes "65,66". An
    ''' empty string becomes the marker "space", so the stored form is never empty. FunPOut reverses
    ''' this encoding.
    ''' </summary>
    Public Function FunPIn(ByVal strTemp As String) As String
        If strTemp = "" Then
            FunPIn = "space"
            Exit Function
        Else
            Dim strP As String = ""
            Dim strT As Double

            For strT = 1 To Len(strTemp)
                ' Asc reads only the first character of the Mid$ result, so each pass encodes
                ' exactly one character no matter what length is passed.
                strP = strP & Asc(Mid$(strTemp, strT, strT + 1)) & ","
            Next
            ' Drops the trailing comma left by the loop.
            FunPIn = Left(strP, Len(strP) - 1)
        End If
    End Function

    ''' <summary>
    ''' Decodes FunPIn output. "space" becomes "", and "65,66" is split on commas and passed through
    ''' Chr to give "AB". The argument is an Object, so the comparison and Split are late-bound.
    ''' </summary>
    Public Function FunPOut(ByVal strTemp As Object) As String
        If strTemp = "space" Then
            FunPOut = ""
            Exit Function
        Else
            Dim strP As String = ""
            Dim strTr As Object
            Dim strT As Double

            strTr = Split(strTemp, ",")

            For strT = 0 To UBound(strTr)
                strP = strP & Chr(strTr(strT))
            Next
            FunPOut = strP
        End If
    End Function

    ''' <summary>
    ''' 顯示換頁資訊
    ''' </summary>
    ''' <param name="cPage">目前頁數</param>
    ''' <param name="cPageCount">總筆數</param>
    ''' <param name="cIntData">每頁筆數</param>
    ''' <returns>第 N 頁/共 M 頁</returns>
    Public Function FunPage(ByVal cPage As Integer, ByVal cPageCount As Integer, ByVal cIntData As Integer) As String
        ' The page count is the record total divided by the page size, rounded up. For 45 records
        ' at 20 per page that gives 3, so page 2 shows "第2頁/共3頁". With no records the zero caption
        ' is returned whatever cPage is.
        If Math.Ceiling(cPageCount / cIntData) <= 0 Then
            FunPage = "第0頁/共0頁"
        Else
            FunPage = "第" & cPage & "頁/共" & Math.Ceiling(cPageCount / cIntData) & "頁"
        End If
    End Function

    '整型轉換
    '返回SURROUNDING.ENTERTIME 與 SURROUNDING.RELEASETIME 時間
    Public Function SurroundingSub(ByVal jsTime As Long, ByVal jsType As String) As String

        ' jsTime is seconds since the Unix epoch in UTC, converted to the machine's local time.
        ' With a UTC+8 zone, 0 gives "08:00" for type "B". Any other type gives the date in
        ' yyyy/MM/dd form, using invariant formatting.
        Dim startTime As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, 0, System.DateTimeKind.Utc)
        startTime = startTime.AddSeconds(jsTime).ToLocalTime()

        If (jsType = "B") Then
            Return startTime.ToString("HH:mm", System.Globalization.CultureInfo.InvariantCulture)
        Else
            Return startTime.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
        End If


    End Function

    ''' <summary>
    ''' Shared by ToUnixTime and FromUnixTime. The value is marked as UTC so the two functions stay
    ''' inverses of each other.
    ''' </summary>
    Public ReadOnly UnixEpoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

    Public Function ToUnixTime(ByVal dateTime As DateTime) As Long
        ' A local or unspecified DateTime is moved to UTC first, so the seconds count does not
        ' depend on the machine's time zone.
        dateTime = dateTime.ToUniversalTime
        ' TotalSeconds is a Double, and the implicit conversion to Long rounds any fractional
        ' seconds.
        Return dateTime.Subtract(UnixEpoch).TotalSeconds
    End Function

    Public Function FromUnixTime(ByVal unixTime As Long) As DateTime
        ' The result stays in UTC with Kind Utc. Unlike SurroundingSub, it is not converted to
        ' local time.
        Return UnixEpoch.AddSeconds(unixTime)
    End Function

#Region "蝦皮_20211216"
    ''' <summary>
    ''' Returns True once clientV2 holds usable tokens. Otherwise it returns False and puts the user
    ''' message in referrmsg. Every failure is raised through Err.Raise and lands in the outer
    ''' Catch. The Finally block closes the private connection on every path, including the early
    ''' return from the re-check.
    ''' </summary>
    Public Function fun_蝦皮AsscessToken(ByRef clientV2 As ShopeeSdkV2.Client, ByVal by_E蝦皮_EZID As Long, ByVal by_long平台帳號 As Long, ByVal by_E蝦皮_EZkey As String, ByRef referrmsg As String)
        Dim cmd_ConfirmDB As ClassMSDB = Nothing
        Dim AdoCmd As String = ""
        Dim AdoNm As String = ""
        Dim dtTmp As New DataTable

        referrmsg = ""

        Try
            ' Opens a separate connection in cmd_ConfirmDB, so the refresh transaction below does
            ' not involve AdoConn1. When opening fails, AdoCmd holds the error text.
            If Not Fun_Days.OpenDB(cmd_ConfirmDB, AdoCmd) Then
                Err.Description = AdoCmd
                Err.Raise(1)
            End If

            AdoNm = "select shop_id"
            AdoNm += ",isnull(partner_id,'') as partner_id"
            AdoNm += ",isnull(appKey,'') as appKey"
            AdoNm += ",refresh_token,access_token,expire_in"
            ' Styles 111 and 108 render the time as yyyy/mm/dd hh:mi, so the seconds are dropped
            ' before the value is read back as a Date.
            AdoNm += ",CONVERT(varchar(10),access_token_time,111)+' '+ CONVERT(varchar(5),access_token_time,108) as access_token_time"
            AdoNm += " from telbevia.dbo.shopdata_tb01"
            AdoNm += String.Format(" where shop_id={0}", SqlInsert(by_long平台帳號.ToString, True))
            cmd_ConfirmDB.objCmd.CommandText = AdoNm
            cmd_ConfirmDB.objAdapt.SelectCommand = cmd_ConfirmDB.objCmd
            cmd_ConfirmDB.objAdapt.Fill(dtTmp)
            ' The SELECT is saved so the same query can be run again after the row is locked.
            Dim AdoSel As String = AdoNm
            If dtTmp.Rows.Count <= 0 Then
                Err.Description = "請先至畫面右方【API設定】" + vbCrLf2 + _
                    "輸入您的蝦皮商店ID" + vbCrLf2 + _
                    "執行【商店授權】"
                Err.Raise(1)
            End If
            ' An empty refresh token means the shop cannot refresh by itself. The shop is flagged
            ' 'B' and the user is asked to authorize again.
            If Fun_Days.Trim(dtTmp.Rows(0)("refresh_token")) = "" Then
                pri_spperr_conf(by_long平台帳號)

                Err.Description = "蝦皮賣家授權已到期，或授權失敗" + vbCrLf2 + _
                    "請先至畫面右方【API設定】" + vbCrLf2 + _
                    "重新進行【商店授權】" + vbCrLf2 + _
                    "商店ID:" + by_long平台帳號.ToString
                Err.Raise(1)
            End If

            Dim refresh_token As String = Fun_Days.Trim(dtTmp.Rows(0)("refresh_token"))
            Dim access_token As String = Fun_Days.Trim(dtTmp.Rows(0)("access_token"))
            Dim expire_in As Int64 = Fun_App.CINT_X(dtTmp.Rows(0)("expire_in"))
            Dim access_token_time As Date = dtTmp.Rows(0)("access_token_time")

            Dim by_partner_id As Long = by_E蝦皮_EZID
            Dim by_appkey As String = by_E蝦皮_EZkey

            ' In modes "A" and "C", the partner id and key stored on the shop row replace the ones
            ' passed in. The row counts as failed when either stored value is blank, or when the
            ' stored partner id equals pub_E蝦皮_EZID_V2.
            If Fun_Days.PuC960 = "A" Or Fun_Days.PuC960 = "C" Then
                Dim err_By_partner_id_or_appKey As Boolean = False
                If Fun_Days.Trim(dtTmp.Rows(0)("partner_id")) <> "" And Fun_Days.Trim(dtTmp.Rows(0)("appKey")) <> "" Then
                    by_partner_id = Fun_App.CINT_X(Fun_Days.Trim(dtTmp.Rows(0)("partner_id")))
                    by_appkey = Fun_Days.Trim(dtTmp.Rows(0)("appKey"))

                    If Fun_Days.pub_E蝦皮_EZID_V2 = by_partner_id Then
                        err_By_partner_id_or_appKey = True
                    End If
                Else
                    err_By_partner_id_or_appKey = True
                End If

                If err_By_partner_id_or_appKey Then
                    pri_spperr_conf(by_long平台帳號)

                    Err.Description = "蝦皮賣家授權已到期，或授權失敗" + vbCrLf2 + _
                        "請先至畫面右方【API設定】" + vbCrLf2 + _
                        "重新進行【商店授權】" + vbCrLf2 + _
                        "商店ID:" + by_long平台帳號.ToString
                    Err.Raise(1)
                End If
            End If

            ' The client is built from the stored tokens. Expiry is judged by the client itself
            ' from expire_in and access_token_time.
            clientV2 = New ShopeeSdkV2.Client(
            by_partner_id,
            by_long平台帳號,
            by_appkey, access_token, refresh_token, expire_in, access_token_time)

            If clientV2.IsExpired Then
                Dim resp2 As ShopeeSdkV2.Models.Core.AccessTokenResponse = Nothing
                Try
                    Try
                        ' Updating data_edit_time first makes SQL Server take a row lock that is
                        ' held until commit or rollback. Another caller refreshing the same shop
                        ' waits here instead of spending the same refresh token.
                        cmd_ConfirmDB.objCmd.Transaction = cmd_ConfirmDB.Cn.BeginTransaction

                        AdoNm = " update telbevia.dbo.shopdata_tb01 SET data_edit_time=getdate()"
                        AdoNm += String.Format(" where shop_id={0}", SqlInsert(by_long平台帳號.ToString, True))
                        cmd_ConfirmDB.objCmd.CommandText = AdoNm
                        cmd_ConfirmDB.objCmd.ExecuteNonQuery()

                        ' The tokens are read again under the lock: when the caller it waited for
                        ' has refreshed them, those are used, as its refresh token is spent now.
                        dtTmp.Clear()
                        cmd_ConfirmDB.objCmd.CommandText = AdoSel
                        cmd_ConfirmDB.objAdapt.Fill(dtTmp)
                        clientV2 = New ShopeeSdkV2.Client(by_partner_id, by_long平台帳號, by_appkey, Fun_Days.Trim(dtTmp.Rows(0)("access_token")),
                            Fun_Days.Trim(dtTmp.Rows(0)("refresh_token")), Fun_App.CINT_X(dtTmp.Rows(0)("expire_in")), dtTmp.Rows(0)("access_token_time"))
                        ' Another caller has already refreshed the tokens, so the transaction is
                        ' committed and the function returns without calling the API. The TBA142
                        ' status update below is skipped on this path.
                        If Not clientV2.IsExpired Then
                            cmd_ConfirmDB.objCmd.Transaction.Commit()
                            Return True
                        End If

                        ' A response with no access token is treated as failure, which rolls back
                        ' and leaves the stored tokens unchanged.
                        resp2 = clientV2.RefreshAccessToken()
                        If resp2.access_token Is Nothing Then
                            Err.Description = "AccessToken 取得失敗!!"
                            Err.Raise(1)
                        End If

                        AdoNm = " update telbevia.dbo.shopdata_tb01 SET "
                        AdoNm += String.Format(" refresh_token={0}", SqlInsert(resp2.refresh_token, False))
                        AdoNm += String.Format(",access_token={0}", SqlInsert(resp2.access_token, False))
                        AdoNm += String.Format(",expire_in={0}", SqlInsert(resp2.expire_in, True))
                        ' The issue time is stored two minutes earlier than the server time, so
                        ' any age worked out from it errs toward treating the token as older.
                        AdoNm += ",access_token_time=dateadd(minute,-2,getdate())"
                        AdoNm += String.Format(" where shop_id={0}", SqlInsert(by_long平台帳號.ToString, True))
                        cmd_ConfirmDB.objCmd.CommandText = AdoNm
                        cmd_ConfirmDB.objCmd.ExecuteNonQuery()

                        cmd_ConfirmDB.objCmd.Transaction.Commit()
                    Catch ex As Exception
                        ' Rollback releases the row lock. Raising again sends control to the Catch
                        ' below, which flags the shop and replaces the message with the
                        ' re-authorize text.
                        cmd_ConfirmDB.objCmd.Transaction.Rollback()

                        Err.Description = Err.Description
                        Err.Raise(1)
                    End Try

                    '------------------------------------------------------
                    If Fun_Days.PuC960 = "A" Or Fun_Days.PuC960 = "C" Then
                        ' Marks the shop's API status as 'A' after a successful refresh. Modes "A"
                        ' and "C" use column C08 and the other modes use C07, the same split
                        ' pri_spperr_conf uses for 'B'. This runs on AdoConn1, outside the
                        ' committed transaction.
                        AdoNm = " update TBA142 set C08='A' "
                        AdoNm += String.Format(" where A01={0}", SqlInsert("shopee_API", False))
                        AdoNm += String.Format(" and A02={0}", SqlInsert(by_long平台帳號, False))
                        AdoNm += " and C08<>'A'"
                        AdoConn1.objCmd.CommandText = AdoNm
                        AdoConn1.objCmd.ExecuteNonQuery()
                    Else
                        AdoNm = " update TBA142 set C07='A' "
                        AdoNm += String.Format(" where A01={0}", SqlInsert("shopee_API", False))
                        AdoNm += String.Format(" and A02={0}", SqlInsert(by_long平台帳號, False))
                        AdoNm += " and C07<>'A'"
                        AdoConn1.objCmd.CommandText = AdoNm
                        AdoConn1.objCmd.ExecuteNonQuery()
                    End If
                    '------------------------------------------------------
                Catch ex As Exception
                    ' Any failure during the refresh or the status update flags the shop 'B'
                    ' before the message is raised.
                    pri_spperr_conf(by_long平台帳號)

                    Err.Description = "蝦皮賣家授權已到期，或授權失敗" + vbCrLf2 + _
                        "請先至畫面右方【API設定】" + vbCrLf2 + _
                        "重新進行【商店授權】" + vbCrLf2 + _
                        "商店ID:" + by_long平台帳號.ToString
                    Err.Raise(1)
                End Try
            End If
        Catch ex As Exception
            ' Err holds the description of the last raised or caught error, so referrmsg receives
            ' the user message raised above.
            referrmsg = Err.Description
            Return False
        Finally
            If Not cmd_ConfirmDB Is Nothing Then
                cmd_ConfirmDB.Close()
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sets the shop's TBA142 status to 'B' in C08 or C07, following the same mode split as the
    ''' success path. The &lt;&gt; 'B' condition turns a repeated call into a no-op. Returns False
    ''' when the update throws, and callers ignore that result.
    ''' </summary>
    Private Function pri_spperr_conf(ByVal by_long平台帳號 As Long) As Boolean
        '------------------------------------------------------
        Dim cls_sql As String = ""

        Try
            If Fun_Days.PuC960 = "A" Or Fun_Days.PuC960 = "C" Then
                cls_sql = " update TBA142 set C08='B'"
                cls_sql += String.Format(" where A01={0}", SqlInsert("shopee_API", False))
                cls_sql += String.Format(" and A02={0}", SqlInsert(by_long平台帳號, False))
                cls_sql += " and C08<>'B'"
                AdoConn1.objCmd.CommandText = cls_sql
                AdoConn1.objCmd.ExecuteNonQuery()
            Else
                cls_sql = " update TBA142 set C07='B'"
                cls_sql += String.Format(" where A01={0}", SqlInsert("shopee_API", False))
                cls_sql += String.Format(" and A02={0}", SqlInsert(by_long平台帳號, False))
                cls_sql += " and C07<>'B'"
                AdoConn1.objCmd.CommandText = cls_sql
                AdoConn1.objCmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            Return False
        End Try
        '------------------------------------------------------
        Return True
    End Function


#End Region

#Region "銷貨預備單出貨"
    ''' <summary>
    ''' 掃描判斷擺件資訊，超商及便利箱
    ''' </summary>
    ''' <param name="by_來源貨運方式">來源貨運方式，例：貨到付款(萊爾富) (SHOPEE店到店萊爾富出貨)/Hi-Life-TW</param>
    ''' <param name="by_obj_收件資訊_full_address">收件資訊完整地址</param>
    Public Function fun_蝦皮貨運方式_chack(ByVal by_來源貨運方式 As String, _
                           ByVal by_obj_收件資訊_full_address As String, _
                           ByRef ref貨運店方式 As String, _
                           ByRef ref收件人地址 As String, _
                           ByRef ref物流備註2 As String) As Boolean


        ' All three outputs are reset first, so a method that matches nothing still leaves defined
        ' values.
        ref貨運店方式 = ""
        ref收件人地址 = ""
        ref物流備註2 = ""

        Try

            ' This call runs before any matching, on the incoming method name.
            Fun_AppRpWork.fun_ShopeeAPI_物流名稱變更(by_來源貨運方式)

            ' The first substring that matches wins, so the order of these branches decides the
            ' result. Store-pickup methods put the full address into ref物流備註2 and set a bracketed
            ' store tag.
            If by_來源貨運方式.IndexOf("7-11") >= 0 Then  '7-11統一超商
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(7-11)"
            ElseIf by_來源貨運方式.IndexOf("7-") >= 0 Then  '7-11統一超商
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(7-11)"
            ElseIf by_來源貨運方式.IndexOf("全家") >= 0 Then  '全家
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(FamilyMart)"
            ElseIf by_來源貨運方式.IndexOf("萊爾富") >= 0 Then  '萊爾富
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(Hi-Life)"
            ElseIf by_來源貨運方式.IndexOf("OK") >= 0 Then  'OK便利超商
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(OKmart)"
            ElseIf by_來源貨運方式.IndexOf("OK Mart") >= 0 Then  'OK便利超商
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(OKmart)"
            ElseIf by_來源貨運方式.IndexOf("蝦皮店到店") >= 0 Then  '蝦皮店到店
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(shopeeShopToShop)"
            ElseIf by_來源貨運方式.IndexOf("蝦皮宅配") >= 0 Then  '蝦皮宅配
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(shopeehomeToShop)"
            ElseIf by_來源貨運方式.IndexOf("宅配通") >= 0 Then  '宅配通
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(shopeehomeToShop)"
            ElseIf by_來源貨運方式.IndexOf("店到家宅配") >= 0 Then  '店到家宅配
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(shopeeShopToUser)"
            ElseIf by_來源貨運方式.IndexOf("賣家宅配") >= 0 Or by_來源貨運方式.IndexOf("中華郵政") >= 0 Then
                ' Seller delivery and postal methods set only the recipient address and leave the
                ' tag empty. For example, "賣家宅配" gives an address and "" as the method.
                ref收件人地址 = by_obj_收件資訊_full_address & ""
            ElseIf by_來源貨運方式.IndexOf("黑貓宅急便") >= 0 Then  '黑貓宅急便
                ref收件人地址 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(shopeeTcat)"
            ElseIf by_來源貨運方式.IndexOf("嘉里快遞") >= 0 Then  'Kerry Express
                ref收件人地址 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(shopeeKerry)"
            ElseIf by_來源貨運方式.IndexOf("新竹物流") >= 0 Then  '新竹物流宅配
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref貨運店方式 = "(shopeehomeToShop)"

            Else
                ' For an unrecognized method, the address is copied into both the note and the
                ' recipient address, with no tag.
                ref物流備註2 = by_obj_收件資訊_full_address & ""
                ref收件人地址 = by_obj_收件資訊_full_address & ""
            End If

        Catch ex As Exception

        End Try
        ' Returns True in every case, including when an exception was caught.
        Return True
    End Function
#End Region


    ''' <summary>
    ''' 刪除蝦皮商品的正式資料
    ''' </summary>
    Public Function fun_Del_ShopeeAndEZ_Item(ByVal by_sfrmName As String, _
                                 ByVal by_dtRS As DataTable, _
                                 ByVal le_異常 As Boolean) As Boolean
        ' Works on a copy of by_dtRS, so the caller's table and its default view filter are left
        ' unchanged. Deletes run one by one on AdoConn1 without a transaction, so a failure
        ' partway leaves the earlier deletes in place and returns False. A form name that matches
        ' neither case deletes nothing and returns True.
        Dim dt_del_Stock_item_only As New DataTable
        Dim dt_del_Stock_item_only_S As New DataTable
        Dim AdoCmd1 As String = ""

        Try
            ' The two form layouts store the item keys in different columns. The V2 form uses C02
            ' and C03, and form 4 uses 蝦皮碼B and 蝦皮碼C.
            Select Case by_sfrmName.ToUpper
                Case "frmItemAddshopee3_V2".ToUpper
                    dt_del_Stock_item_only_S = by_dtRS.Copy
                    dt_del_Stock_item_only_S = by_dtRS.Copy
                    ' Counts the rows that carry any state. Then it takes the rows with an empty
                    ' state as the candidates for deletion.
                    dt_del_Stock_item_only_S.DefaultView.RowFilter = " spState<>''"
                    Dim lng_LiasStock_item_only_S As Integer = dt_del_Stock_item_only_S.DefaultView.ToTable.Rows.Count
                    dt_del_Stock_item_only_S.DefaultView.RowFilter = " spState=''"
                    dt_del_Stock_item_only = dt_del_Stock_item_only_S.DefaultView.ToTable
                    ' Rows with an empty state are deleted only when more than 20 rows carry a
                    ' state and the anomaly flag is off. With 21 stated rows, every unstated row's
                    ' TBA171 record is removed, while with 20 none are.
                    If lng_LiasStock_item_only_S > 20 And le_異常 = False Then
                        If le_異常 = False Then
                            For a As Integer = 0 To dt_del_Stock_item_only.Rows.Count - 1
                                AdoCmd1 = " Delete from TBA171"
                                AdoCmd1 += String.Format(" where C02={0}", SqlInsert(dt_del_Stock_item_only.Rows(a).Item("C02"), False))
                                AdoCmd1 += String.Format(" and C03={0}", SqlInsert(dt_del_Stock_item_only.Rows(a).Item("C03"), False))
                                AdoConn1.objCmd.CommandText = AdoCmd1
                                AdoConn1.objCmd.ExecuteNonQuery()
                            Next
                        End If
                    End If
                    dt_del_Stock_item_only.Clear()
                    ' Rows marked 'DELETED' are always removed from TBA171, whatever the count or
                    ' the flag.
                    dt_del_Stock_item_only_S.DefaultView.RowFilter = " spState='DELETED'"
                    dt_del_Stock_item_only = dt_del_Stock_item_only_S.DefaultView.ToTable
                    For a As Integer = 0 To dt_del_Stock_item_only.Rows.Count - 1
                        AdoCmd1 = " Delete from TBA171"
                        AdoCmd1 += String.Format(" where C02={0}", SqlInsert(dt_del_Stock_item_only.Rows(a).Item("C02"), False))
                        AdoCmd1 += String.Format(" and C03={0}", SqlInsert(dt_del_Stock_item_only.Rows(a).Item("C03"), False))
                        AdoConn1.objCmd.CommandText = AdoCmd1
                        AdoConn1.objCmd.ExecuteNonQuery()
                    Next
                Case "frmItemAddshopee4".ToUpper
                    dt_del_Stock_item_only_S = by_dtRS.Copy
                    dt_del_Stock_item_only_S.DefaultView.RowFilter = " spState<>''"
                    Dim lng_LiasStock_item_only_S As Integer = dt_del_Stock_item_only_S.DefaultView.ToTable.Rows.Count
                    dt_del_Stock_item_only_S.DefaultView.RowFilter = " spState=''"
                    dt_del_Stock_item_only = dt_del_Stock_item_only_S.DefaultView.ToTable
                    If lng_LiasStock_item_only_S > 20 And le_異常 = False Then
                        If le_異常 = False Then
                            For a As Integer = 0 To dt_del_Stock_item_only.Rows.Count - 1
                                AdoCmd1 = " Delete from TBA171"
                                ' Same rules as the V2 case. Only the key columns differ.
                                AdoCmd1 += String.Format(" where C02={0}", SqlInsert(dt_del_Stock_item_only.Rows(a).Item("蝦皮碼B"), False))
                                AdoCmd1 += String.Format(" and C03={0}", SqlInsert(dt_del_Stock_item_only.Rows(a).Item("蝦皮碼C"), False))
                                AdoConn1.objCmd.CommandText = AdoCmd1
                                AdoConn1.objCmd.ExecuteNonQuery()
                            Next
                        End If
                    End If
                    dt_del_Stock_item_only.Clear()
                    dt_del_Stock_item_only_S.DefaultView.RowFilter = " spState='DELETED'"
                    dt_del_Stock_item_only = dt_del_Stock_item_only_S.DefaultView.ToTable
                    For a As Integer = 0 To dt_del_Stock_item_only.Rows.Count - 1
                        AdoCmd1 = " Delete from TBA171"
                        AdoCmd1 += String.Format(" where C02={0}", SqlInsert(dt_del_Stock_item_only.Rows(a).Item("蝦皮碼B"), False))
                        AdoCmd1 += String.Format(" and C03={0}", SqlInsert(dt_del_Stock_item_only.Rows(a).Item("蝦皮碼C"), False))
                        AdoConn1.objCmd.CommandText = AdoCmd1
                        AdoConn1.objCmd.ExecuteNonQuery()
                    Next
            End Select
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Sub funInsert_TBA001_Computer(ByVal DB As ClassDB)
        ' Removes this machine's existing row for the system key, where A03 to A05 are empty, so
        ' the insert below leaves one fresh row even on a repeat call. The delete and the insert
        ' run on the caller's connection with no error handling, so failures propagate to the
        ' caller.
        Dim cls_SqlCmd As String = String.Format(" delete from TBA001USER ")
        cls_SqlCmd += String.Format(" where A01={0}", SqlInsert(PubMS_SysKEY, False))
        cls_SqlCmd += String.Format(" and A02={0}", SqlInsert(My.Computer.Name, False))
        cls_SqlCmd += String.Format(" and A03={0}", SqlInsert("", False))
        cls_SqlCmd += String.Format(" and A04={0}", SqlInsert("", False))
        cls_SqlCmd += String.Format(" and A05={0}", SqlInsert("", False))
        DB.objCmd.CommandText = cls_SqlCmd
        DB.objCmd.ExecuteNonQuery()

        Dim STR_Name As String = ""
        STR_Name = "A01,A02,A03,A04,A05"
        STR_Name += ",C9001,C9002,C9003,C9004,C9005,C9006,C9007,C9008,C9009,C9010"
        STR_Name += ",C9011,C9012,C9013,C9014,C9015,C9016,C9017,C9018,C9019,C9020"
        STR_Name += ",C9021,C9022,C9023,C9024,C9025,C9026,C9027,C9028,C9029,C9030"
        STR_Name += ",C9031,C9032,C9033,C9034,C9035,C9036,C9037,C9038,C9039,C9040"
        ' The values below must line up one to one with the 45 column names in STR_Name. That is
        ' A01 to A05, then C9001 to C9040.
        cls_SqlCmd = "insert into TBA001USER (" + STR_Name + ") values("
        ' The key columns are the system key, the computer name and three empty strings, matching
        ' the delete filter above.
        cls_SqlCmd += String.Format("{0},", SqlInsert(PubMS_SysKEY, False))
        cls_SqlCmd += String.Format("{0},", SqlInsert(My.Computer.Name, False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        ' C9001 to C9010 start as empty strings.
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        ' C9011 to C9020 start as numeric zeros.
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        cls_SqlCmd += String.Format("{0},", SqlInsert("0", True))
        ' C9021 to C9040 start as empty strings, and the last value closes the VALUES list.
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0},", SqlInsert("", False))
        cls_SqlCmd += String.Format("{0})", SqlInsert("", False))
        DB.objCmd.CommandText = cls_SqlCmd
        DB.objCmd.ExecuteNonQuery()
    End Sub
End Module
