' Helpers for importing platform orders. They check whether the login may import into a warehouse,
' build "€"-separated key strings for shipping and other keys, and map platform shipping and
' payment text to local codes through database lookups. They also cut a product code out of a
' platform string and match it to an item record, issue the next sequential code, start an
' external program, and stop a sale document whose line unit prices fall below employee price or
' cost. Queries run on the shared AdoConn1 connection, with values quoted by SqlInsert or by
' doubling single quotes. Several functions raise a VB Err inside their Try so that the Catch
' returns False and passes Err.Description back through a ByRef message.
Imports SeltaLor.Fun_Days
Module Fun_Appdef

    ''' <summary>
    ''' Returns True without any check when PuWarehouseInLock is False or the allowed-warehouse
    ''' string PuWarehouse_InWhId_sql is empty. Otherwise the warehouse id must occur somewhere
    ''' inside that string, which is a substring test through InStr_fw, not an exact list match. A
    ''' result of zero or less counts as not found.
    ''' </summary>
    Function fun_chack_str_LockWh(ByVal bywhid As String, ByRef referrMessage As String) As Boolean

        If Fun_Days.PuWarehouseInLock = False Then
            Return True
        End If
        If PuWarehouse_InWhId_sql = "" Then
            Return True
        Else
            Try
                If InStr_fw(Fun_Days.PuWarehouse_InWhId_sql, bywhid) <= 0 Then
                    ' Raising inside the Try jumps to the Catch, which copies this text into
                    ' referrMessage and returns False. The text tells the user that the account
                    ' may only work with other locations and where to change its allowed
                    ' locations.
                    Err.Description = "您帳號只能操作其他據點，無法執行此據點匯入訂單" & vbCrLf2 & _
                            "想使用請至" & vbCrLf2 & "【設定】【基礎設定】【系統相關】【設定登入帳號密碼及權限】，變更該帳號可操控的據點"
                    Err.Raise(1)
                End If
            Catch ex As Exception
                referrMessage = Err.Description
                Return False
            End Try
        End If
        Return True
    End Function

    '出貨單建立後，改全家貨運單號，改其他代收的收付金額使用的。
    Function fun_chack_貨運關鍵字(ByVal str貨運cahck As String, ByRef refstr超商貨運店 As String, ByVal str平台單號 As String, ByVal str超商收付金額 As String _
                                  , ByVal myInfileFlag As String, ByRef refstrChackFlag As String, ByVal by_s買家帳號 As String _
                                  , Optional ByVal by_s蝦皮商店號碼 As String = "") As Boolean
        ' Builds the key for each known source flag in the same field order, joined by "€":
        ' platform order number, Shopee shop number, store tag, collection amount, an empty field,
        ' the source flag in parentheses, and the buyer account when pub_decDBNo is at least
        ' 10720. A flag that is not listed leaves the key empty. The function returns False only
        ' when an exception occurs.
        Try
            refstrChackFlag = ""
            ' Because the parameter is ByVal, blanking it here drops an over-long buyer account
            ' (more than 30 characters after trimming) from the key without touching the caller's
            ' value.
            If by_s買家帳號.Trim.Length > 30 Then by_s買家帳號 = ""

            Select Case myInfileFlag
                Case "shopee_" '這是時間式代碼
                    fun_ShopeeAPI_物流名稱變更(str貨運cahck)

                    ' The ElseIf chain stops at the first keyword found, so earlier tests take
                    ' priority. For example, "7-11" is tested before the looser "7-", and "OK" is
                    ' tested before "OK Mart". Several different texts map to the same tag, such
                    ' as "宅配通" and "新竹物流" both giving "(shopeehomeToShop)". If no keyword matches,
                    ' refstr超商貨運店 keeps the value the caller passed in, and that value still goes
                    ' into the key.
                    If str貨運cahck.IndexOf("全家") >= 0 Then
                        refstr超商貨運店 = "(FamilyMart)"
                    ElseIf str貨運cahck.IndexOf("萊爾富") >= 0 Then
                        refstr超商貨運店 = "(Hi-Life)"
                    ElseIf str貨運cahck.IndexOf("7-11") >= 0 Then
                        refstr超商貨運店 = "(7-11)"
                    ElseIf str貨運cahck.IndexOf("7-") >= 0 Then
                        refstr超商貨運店 = "(7-11)"
                    ElseIf str貨運cahck.IndexOf("OK") >= 0 Then
                        refstr超商貨運店 = "(OKmart)"
                    ElseIf str貨運cahck.IndexOf("OK Mart") >= 0 Then
                        refstr超商貨運店 = "(OKmart)"
                    ElseIf str貨運cahck.IndexOf("蝦皮店到店") >= 0 Then
                        refstr超商貨運店 = "(shopeeShopToShop)"
                    ElseIf str貨運cahck.IndexOf("蝦皮宅配") >= 0 Then
                        refstr超商貨運店 = "(shopeehomeToShop)"
                    ElseIf str貨運cahck.IndexOf("宅配通") >= 0 Then
                        refstr超商貨運店 = "(shopeehomeToShop)"
                    ElseIf str貨運cahck.IndexOf("店到家宅配") >= 0 Then
                        refstr超商貨運店 = "(shopeeShopToUser)"
                    ElseIf str貨運cahck.IndexOf("黑貓宅急便") >= 0 Then
                        refstr超商貨運店 = "(shopeeTcat)"
                    ElseIf str貨運cahck.IndexOf("嘉里快遞") >= 0 Then
                        refstr超商貨運店 = "(shopeeKerry)"
                    ElseIf str貨運cahck.IndexOf("新竹物流") >= 0 Then
                        refstr超商貨運店 = "(shopeehomeToShop)" 'SHOPEE網站，會修改蝦皮店到店--> 新竹物流
                    End If

                    refstrChackFlag = str平台單號 '前端比對關鍵字
                    ' Only the Shopee branch fills this second field. The other sources append a
                    ' bare "€", so every key has the same field positions.
                    refstrChackFlag = refstrChackFlag & "€" & Fun_Days.Trim(by_s蝦皮商店號碼) '刪除時需要使用
                    refstrChackFlag = refstrChackFlag & "€" & refstr超商貨運店
                    refstrChackFlag = refstrChackFlag & "€" & str超商收付金額
                    refstrChackFlag = refstrChackFlag & "€" ''此欄位要修正到前端及關鍵字欄位重覆去除使用 為了 超商代收需求 20201228
                    refstrChackFlag = refstrChackFlag & "€" & "(" & myInfileFlag & ")" '來源
                    ' Example: order "A100", shop "123", tag "(7-11)", amount "150", buyer "bob",
                    ' with pub_decDBNo at 10720 gives "A100€123€(7-11)€150€€(shopee_)€bob". Below
                    ' 10720 the key ends at "(shopee_)".
                    If pub_decDBNo >= 10720 Then
                        refstrChackFlag = refstrChackFlag & "€" & by_s買家帳號 '10720以後使用，但這個欄位已借用放蝦皮商店號碼，所以先保留
                    End If
                ' Yahoo auction texts are matched on the longer "…取貨" keywords. Any other text
                ' containing "7-" still maps to 7-11.
                Case "bidyahoo"
                    'myNewFileName 說明: bid+日期時間
                    If str貨運cahck.IndexOf("全家取貨") >= 0 Then
                        refstr超商貨運店 = "(FamilyMart)"
                    ElseIf str貨運cahck.IndexOf("萊爾富取貨") >= 0 Then
                        refstr超商貨運店 = "(Hi-Life)"
                    ElseIf str貨運cahck.IndexOf("7-ELEVEN取貨") >= 0 Then
                        refstr超商貨運店 = "(7-11)"
                    ElseIf str貨運cahck.IndexOf("7-") >= 0 Then
                        refstr超商貨運店 = "(7-11)"
                    ElseIf str貨運cahck.IndexOf("OK") >= 0 Then
                        refstr超商貨運店 = "(OKmart)"
                    End If

                    refstrChackFlag = str平台單號 '前端比對關鍵字
                    refstrChackFlag = refstrChackFlag & "€"
                    refstrChackFlag = refstrChackFlag & "€" & refstr超商貨運店
                    refstrChackFlag = refstrChackFlag & "€" & str超商收付金額
                    refstrChackFlag = refstrChackFlag & "€" ''此欄位要修正到前端及關鍵字欄位重覆去除使用 為了 超商代收需求 20201228
                    refstrChackFlag = refstrChackFlag & "€" & "(" & myInfileFlag & ")" '來源
                    If pub_decDBNo >= 10720 Then
                        refstrChackFlag = refstrChackFlag & "€" & by_s買家帳號
                    End If
                Case "ruten"
                    'myNewFileName 說明: r+日期時間
                    If str貨運cahck.IndexOf("全家") >= 0 Then
                        refstr超商貨運店 = "(FamilyMart)"
                    ElseIf str貨運cahck.IndexOf("萊爾富") >= 0 Then
                        refstr超商貨運店 = "(Hi-Life)"
                    ElseIf str貨運cahck.IndexOf("7-11") >= 0 Then
                        refstr超商貨運店 = "(7-11)"
                    ElseIf str貨運cahck.IndexOf("7-") >= 0 Then
                        refstr超商貨運店 = "(7-11)"
                    ElseIf str貨運cahck.IndexOf("OK") >= 0 Then
                        refstr超商貨運店 = "(OKmart)"
                    End If

                    refstrChackFlag = str平台單號 '前端比對關鍵字
                    refstrChackFlag = refstrChackFlag & "€"
                    refstrChackFlag = refstrChackFlag & "€" & refstr超商貨運店
                    refstrChackFlag = refstrChackFlag & "€" & str超商收付金額
                    refstrChackFlag = refstrChackFlag & "€" ''此欄位要修正到前端及關鍵字欄位重覆去除使用 為了 超商代收需求 20201228
                    refstrChackFlag = refstrChackFlag & "€" & "(" & myInfileFlag & ")" '來源
                    If pub_decDBNo >= 10720 Then
                        refstrChackFlag = refstrChackFlag & "€" & by_s買家帳號
                    End If
                Case "7ELEVENeasy"
                    'myNewFileName 說明: easy+日期時間
                    If str貨運cahck.IndexOf("超商") >= 0 Then
                        refstr超商貨運店 = "(7-11)"
                    End If
                    refstrChackFlag = str平台單號 '前端比對關鍵字
                    refstrChackFlag = refstrChackFlag & "€"
                    refstrChackFlag = refstrChackFlag & "€" & refstr超商貨運店
                    refstrChackFlag = refstrChackFlag & "€" & str超商收付金額
                    refstrChackFlag = refstrChackFlag & "€" ''此欄位要修正到前端及關鍵字欄位重覆去除使用 為了 超商代收需求 20201228
                    refstrChackFlag = refstrChackFlag & "€" & "(" & myInfileFlag & ")" '來源
                    If pub_decDBNo >= 10720 Then
                        refstrChackFlag = refstrChackFlag & "€" & by_s買家帳號
                    End If
                Case "1Shop"
                    'myNewFileName 說明: 1shop+日期時間
                    If str貨運cahck.IndexOf("7-ELEVEN") >= 0 Then
                        refstr超商貨運店 = "(7-11)"
                    End If
                    refstrChackFlag = str平台單號 '前端比對關鍵字
                    refstrChackFlag = refstrChackFlag & "€"
                    refstrChackFlag = refstrChackFlag & "€" & refstr超商貨運店
                    refstrChackFlag = refstrChackFlag & "€" & str超商收付金額
                    refstrChackFlag = refstrChackFlag & "€" ''此欄位要修正到前端及關鍵字欄位重覆去除使用 為了 超商代收需求 20201228
                    refstrChackFlag = refstrChackFlag & "€" & "(" & myInfileFlag & ")" '來源
                    If pub_decDBNo >= 10720 Then
                        refstrChackFlag = refstrChackFlag & "€" & by_s買家帳號
                    End If
                ' An unlisted source leaves refstrChackFlag as "" and the function still returns
                ' True.
                Case Else

            End Select

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    '---------------
    '---------------
    'C86其餘用途關鍵字
    '---------------
    '---------------
    Function fun_chack_C86其餘用途關鍵字(ByVal str平台單號 As String, ByVal myInfileFlag As String, ByRef refstrChackFlag As String) As Boolean
        ' Produces the same field layout as fun_chack_貨運關鍵字 but fills only the order number and
        ' the source. For example, "A100" with "ruten" gives "A100€€€€€(ruten)", which is six
        ' fields. When pub_decDBNo is at least 10720, one more "€" adds the empty buyer field so
        ' the field count still matches.
        Try
            refstrChackFlag = ""
            refstrChackFlag = str平台單號 '前端比對關鍵字
            refstrChackFlag = refstrChackFlag & "€"
            refstrChackFlag = refstrChackFlag & "€"
            refstrChackFlag = refstrChackFlag & "€"
            refstrChackFlag = refstrChackFlag & "€"
            refstrChackFlag = refstrChackFlag & "€" & "(" & myInfileFlag & ")" '來源
            If pub_decDBNo >= 10720 Then
                refstrChackFlag = refstrChackFlag & "€"
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Maps the platform's shipping text to local shipping codes in two stages. First it looks for
    ''' a TBA137 mapping row keyed by source flag and text, joined to TBA104 and TBA103 rows whose
    ''' C06 or C10 is empty. If that finds nothing, it matches TBA104.C01 against the text directly.
    ''' SHIP2Flag is the TBA104 name, a space, then the TBA103 name. An error reported in errmsg
    ''' leaves every output empty and the function still returns True; only an exception returns
    ''' False.
    ''' </summary>
    Function fun_物流方式處理(myInfileFlag As String, str_sU_物流方式 As String, ByRef SHIP1 As String, ByRef SHIP2 As String _
                              , ByRef SHIP2Name As String, ByRef SHIP2Flag As String, ByRef referrmsg As String) As Boolean
        Dim strSQL As String = "", errmsg As String = "", aa As New DataTable

        '物流方式(這部份要增加帶出來源)
        SHIP1 = ""
        SHIP2 = ""
        SHIP2Name = ""
        SHIP2Flag = ""
        referrmsg = ""
        Try

            strSQL = " select b.A01,b.A02,rtrim(b.C01) as C01,b.C01+' '+c.C01 as strFlag"
            strSQL = strSQL & " from ((TBA137 as a "
            strSQL = strSQL & " inner join TBA104 as b  on a.C01=b.A02) "
            strSQL = strSQL & " inner join TBA103 as c  on b.A01=c.A01)"
            strSQL = strSQL & " where a.A01 =" & Fun_Days.SqlInsert(myInfileFlag, False)
            ' If() turns a Nothing text into an empty string before it is quoted, so the query is
            ' always well formed.
            strSQL = strSQL & " and a.A02 =" & Fun_Days.SqlInsert(If(str_sU_物流方式, ""), False)
            strSQL = strSQL & " and b.C06='' and c.C10='' "

            aa = AdoConn1.GetDataTable(AdoConn1, strSQL, errmsg)
            If errmsg.Trim = "" Then
                ' This query has no TOP 1, so when several mapping rows match, the first row
                ' returned is used.
                If aa.Rows.Count > 0 Then
                    SHIP1 = Fun_Days.Trim(aa.Rows(0)("A01") & "")
                    SHIP2 = Fun_Days.Trim(aa.Rows(0)("A02") & "")
                    SHIP2Name = Fun_Days.Trim(aa.Rows(0)("C01") & "")
                    SHIP2Flag = Fun_Days.Trim(aa.Rows(0)("strFlag") & "")
                Else
                    aa.Reset()
                    ' This fallback runs only when the mapping query succeeded and found no row.
                    ' It does not run after a query error.
                    strSQL = "select top 1 a.A01,a.A02,rtrim(a.C01) as C01,a.C01+' '+b.C01 as strFlag "
                    strSQL = strSQL & " from TBA104 a "
                    strSQL = strSQL & " inner join TBA103 b on a.A01=b.A01 "
                    strSQL = strSQL & " where a.C06='' "
                    strSQL = strSQL & " and b.C10=''"
                    strSQL = strSQL & " and a.C01 =" & Fun_Days.SqlInsert(If(str_sU_物流方式, ""), False)
                    aa = AdoConn1.GetDataTable(AdoConn1, strSQL, errmsg)
                    If errmsg.Trim = "" Then
                        If aa.Rows.Count > 0 Then
                            SHIP1 = Fun_Days.Trim(aa.Rows(0)("A01") & "")
                            SHIP2 = Fun_Days.Trim(aa.Rows(0)("A02") & "")
                            SHIP2Name = Fun_Days.Trim(aa.Rows(0)("C01") & "")
                            SHIP2Flag = Fun_Days.Trim(aa.Rows(0)("strFlag") & "")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same two-stage scheme as fun_物流方式處理, but for payment. The TBA138 mapping is keyed by source
    ''' and payment text and joined to TBB009AC, giving SHIP3 from A01 and SHIP3Name from C01.
    ''' Outputs stay empty if nothing matches.
    ''' </summary>
    Function fun_付款方式處理(myInfileFlag As String, str_sU_付款方式 As String, ByRef SHIP3 As String, ByRef SHIP3Name As String, ByRef referrmsg As String) As Boolean
        Dim strSQL As String = "", errmsg As String = "", aa As New DataTable

        SHIP3 = ""
        SHIP3Name = ""
        Try
            strSQL = "select top 1 b.* "
            strSQL = strSQL & " from (TBA138 as a "
            strSQL = strSQL & " inner join TBB009AC as b "
            strSQL = strSQL & " on a.C01=b.A01) "
            strSQL = strSQL & " where a.A01 =" & Fun_Days.SqlInsert(myInfileFlag, False)
            strSQL = strSQL & " and  a.A02 =" & Fun_Days.SqlInsert(If(str_sU_付款方式, ""), False)

            aa = AdoConn1.GetDataTable(AdoConn1, strSQL, errmsg)

            If errmsg.Trim = "" Then
                If aa.Rows.Count > 0 Then
                    SHIP3 = Fun_Days.Trim(aa.Rows(0)("A01") & "")
                    SHIP3Name = Fun_Days.Trim(aa.Rows(0)("C01") & "")
                Else
                    aa.Reset()
                    ' The direct name match skips the TBB009AC row whose A01 equals PubAR多種支付, so
                    ' that code is only reachable through an explicit TBA138 mapping.
                    strSQL = "select top 1 * from TBB009AC where A01 <>" & SqlInsert(PubAR多種支付, False)
                    strSQL = strSQL & " and  C01 =" & Fun_Days.SqlInsert(If(str_sU_付款方式, ""), False)
                    aa = AdoConn1.GetDataTable(AdoConn1, strSQL, errmsg)
                    If errmsg.Trim = "" Then
                        If aa.Rows.Count > 0 Then
                            SHIP3 = Fun_Days.Trim(aa.Rows(0)("A01") & "")
                            SHIP3Name = Fun_Days.Trim(aa.Rows(0)("C01") & "")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try
        Return True
    End Function

    ' ''代碼加工(移除符號)(for 蝦皮)
    Function fun_代碼加工_符號_蝦皮API(ByVal myInfileFlag As String, ByRef strAA As String) As Boolean
        ' Cuts out the text between the start marker PuC248 and the end marker PuC249. Example:
        ' with "[" and "]", "ab[X12]cd" gives position 3, so Mid from 4 gives "X12]cd", and Left
        ' up to the "]" gives "X12". If the start marker is missing or nothing follows it, strAA
        ' is left unchanged. If the end marker is missing, everything after the start marker is
        ' kept. The function always returns True, and errors only show a message box.
        Dim str As String = strAA
        Dim i As Integer
        Dim strMid As String = ""

        ' The "mallyahoo" source is returned untouched, before any marker processing.
        Select Case myInfileFlag
            Case "mallyahoo"
                'mallyahoo,'這是時間式代碼
                Return True
            Case Else
                Try

                    If PuC248.Trim <> "" Then
                        strMid = ""
                        i = 0
                        i = InStr(str, PuC248)
                        If i > 0 Then strMid = Mid(str, i + PuC248.Length)
                        If strMid.Length > 0 Then
                            If PuC249.Trim <> "" Then
                                i = 0
                                i = InStr(strMid, PuC249)
                                If i > 0 Then strMid = Left(strMid, i - 1)
                            End If
                        End If

                    End If
                    ' An empty result, such as from "[]", leaves strAA as it was, so a failed
                    ' extraction never blanks the code.
                    If strMid.Length > 0 Then
                        strAA = strMid
                    End If
                Catch ex As Exception
                    MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
                End Try
        End Select

        Return True
    End Function

    ''得到商品,品號 儲存
    Function fun_myGet_Item_蝦皮API(ByVal str商品條碼One As String, str商品絕對One As String, str商品代碼_拆解後 As String, str商品代碼_原始 As String, str商品代號欄位2_規格 As String, str商品名稱包含 As String, ByRef PID As String, ByRef PName As String, ByRef P組合品 As String, _
                                    str商品絕對Two As String) As Boolean
        ' Looks up an item in TBA011 using the inputs in a fixed priority order: barcode C30, the
        ' first absolute code, the second absolute code, the split code (all matched against A01),
        ' and finally a name-contains search. Each later step runs only while PID is still empty.
        ' When nothing is found, PID stays empty and PName carries a marker text built with fw
        ' plus the searched name, which the caller can show. False is returned only on an
        ' exception.
        Dim strSQL As String, runVal As String = ""
        Dim bb As New DataTable
        Dim strflag預設庫存計算 As String = ""

        ' With PuC873 set to "A", every lookup below excludes items whose C27 is 'Y'.
        If PuC873 = "A" Then
            strflag預設庫存計算 = " and C27<>'Y'"
        End If

        Try
            ' Outputs are cleared first, so the PID.Trim = "" tests below mean "no earlier step
            ' matched".
            PID = ""
            PName = ""
            P組合品 = ""

            '商品條碼
            If str商品條碼One.Trim <> "" Then
                strSQL = "select top 1 A01,C01,C51 from TBA011 where 1=1 "
                strSQL = strSQL & String.Format(" and C30={0}", SqlInsert(str商品條碼One, False))
                strSQL = strSQL & strflag預設庫存計算
                Fun_GetData(AdoConn1, strSQL, bb)
                If bb.Rows.Count > 0 Then
                    PID = bb.Rows(0)("A01").ToString
                    PName = bb.Rows(0)("C01").ToString
                    P組合品 = Fun_Days.Trim(bb.Rows(0)("C51") & "")
                End If
                bb.Clear()
                bb.Reset()
            End If
            '商品絕對One
            If str商品絕對One.Trim <> "" And PID.Trim = "" Then
                strSQL = "select top 1 A01,C01,C51 from TBA011 where 1=1 "
                strSQL = strSQL & String.Format(" and A01={0}", SqlInsert(str商品絕對One, False))
                strSQL = strSQL & strflag預設庫存計算
                Fun_GetData(AdoConn1, strSQL, bb)
                If bb.Rows.Count > 0 Then
                    PID = bb.Rows(0)("A01").ToString
                    PName = bb.Rows(0)("C01").ToString
                    P組合品 = Fun_Days.Trim(bb.Rows(0)("C51") & "")
                End If
                bb.Clear()
                bb.Reset()
            End If
            '商品絕對Two
            If str商品絕對Two.Trim <> "" And PID.Trim = "" Then
                strSQL = "select top 1 A01,C01,C51 from TBA011 where 1=1 "
                strSQL = strSQL & String.Format(" and A01={0}", SqlInsert(str商品絕對Two, False))
                strSQL = strSQL & strflag預設庫存計算
                Fun_GetData(AdoConn1, strSQL, bb)
                If bb.Rows.Count > 0 Then
                    PID = bb.Rows(0)("A01").ToString
                    PName = bb.Rows(0)("C01").ToString
                    P組合品 = Fun_Days.Trim(bb.Rows(0)("C51") & "")
                End If
                bb.Clear()
                bb.Reset()
            End If

            '商品代碼_拆解後
            If str商品代碼_拆解後.Trim <> "" And PID.Trim = "" Then
                strSQL = "select top 1 A01,C01,C51 from TBA011 where 1=1 "
                strSQL = strSQL & String.Format(" and A01={0}", SqlInsert(str商品代碼_拆解後, False))
                strSQL = strSQL & strflag預設庫存計算
                Fun_GetData(AdoConn1, strSQL, bb)
                If bb.Rows.Count > 0 Then
                    ' Columns 0 and 1 are A01 and C01 in the select list, so this reads the same
                    ' fields as the named lookups above.
                    PID = bb.Rows(0)(0).ToString
                    PName = bb.Rows(0)(1).ToString
                    P組合品 = Fun_Days.Trim(bb.Rows(0)("C51") & "")
                End If
                bb.Clear()
                bb.Reset()

            End If


            '商品名稱包含
            If str商品名稱包含.Trim <> "" And PID.Trim = "" Then
                ' The name search requires C01 to contain the name and, when a spec is given, also
                ' the spec, with C27 empty. strRun商品名稱 joins name and spec only for the messages
                ' and the exact-name comparison below.
                Dim strRun商品名稱 As String = str商品名稱包含
                strSQL = "select A01,C01,C51 from TBA011 where 1=1 "
                strSQL = strSQL & String.Format(" and rtrim(C01) like {0}", SqlInsert("%" + str商品名稱包含.Trim + "%", False))
                If str商品代號欄位2_規格.Trim <> "" Then
                    strSQL = strSQL & String.Format(" and rtrim(C01) like {0}", SqlInsert("%" + str商品代號欄位2_規格.Trim + "%", False))
                    strRun商品名稱 = strRun商品名稱 & " " & str商品代號欄位2_規格
                End If

                strSQL = strSQL & " and C27=''"
                strSQL = strSQL & strflag預設庫存計算
                bb = AdoConn1.GetDataTable(AdoConn1, strSQL, runVal)
                ' A single hit is accepted directly, whether or not it is a combination item.
                If bb.Rows.Count = 1 Then
                    PID = bb.Rows(0)(0).ToString
                    PName = bb.Rows(0)(1).ToString
                    P組合品 = Fun_Days.Trim(bb.Rows(0)("C51") & "")
                ElseIf bb.Rows.Count > 1 Then

                    Dim cc As New DataTable
                    ' With several hits, non-combination rows (C51 not 'Y') are tried first.
                    ' Example: name "Cup", spec "Red" matching "Cup Red" and the combination "Cup
                    ' Red Set" leaves one row, so "Cup Red" is accepted.
                    bb.DefaultView.RowFilter = "C51<>'Y'"
                    cc = bb.DefaultView.ToTable
                    bb.DefaultView.RowFilter = ""
                    If cc.Rows.Count = 1 Then
                        PID = cc.Rows(0)(0).ToString
                        PName = cc.Rows(0)(1).ToString
                        P組合品 = Fun_Days.Trim(cc.Rows(0)("C51") & "")
                    Else
                        PID = ""
                        PName = fw("多筆資料→→") & strRun商品名稱.Trim & ""
                        P組合品 = ""
                    End If
                    cc.Rows.Clear()

                    ' If the non-combination rows did not settle it, a single combination row is
                    ' accepted only when its trimmed name equals the searched name and spec
                    ' exactly. Otherwise it is marked as a possible combination, and zero or
                    ' several combination rows give the "multiple rows" marker.
                    If PID = "" Then
                        bb.DefaultView.RowFilter = "C51='Y'" '組合品
                        cc = bb.DefaultView.ToTable
                        bb.DefaultView.RowFilter = ""
                        If cc.Rows.Count = 1 Then
                            If cc.Rows(0)(1).ToString.Trim = strRun商品名稱.Trim Then ''暫時先這樣比對名稱完全一樣
                                PID = cc.Rows(0)(0).ToString
                                PName = cc.Rows(0)(1).ToString
                                P組合品 = Fun_Days.Trim(cc.Rows(0)("C51") & "")
                            Else
                                PID = ""
                                PName = fw("可能是組合品→→") & strRun商品名稱.Trim & ""
                                P組合品 = ""
                            End If

                        Else
                            PID = ""
                            PName = fw("多筆資料→→") & strRun商品名稱.Trim & ""
                            P組合品 = ""
                        End If
                        cc.Rows.Clear()
                    End If

                Else
                    ' No row matched the name, so the unmatched marker is returned with an empty
                    ' PID.
                    PID = ""
                    PName = fw("無法比對→→") & strRun商品名稱.Trim & ""
                    P組合品 = ""
                End If
                bb.Clear()
                bb.Reset()

            End If

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    '自動編碼,共用
    Function pub_get蝦皮EZItemCode(ByRef ref編碼 As String, ByRef referrmsg As String) As Boolean
        ' The next code is the largest A01 in TBA171 plus one, and 100000000000 is used when the
        ' table has no rows. Example: a maximum of "100000000005" yields "100000000006". The query
        ' only reads the current maximum and does not reserve the new value.
        referrmsg = ""
        ref編碼 = ""
        Try
            Dim strSQL As String = ""
            strSQL = " select max(A01) from TBA171"
            ref編碼 = AdoConn1.GetData(AdoConn1, strSQL, False)

            If Fun_Days.Trim(ref編碼) = "" Then
                ref編碼 = "100000000000"
            Else
                ref編碼 = (DEC_X(ref編碼) + 1).ToString
            End If
        Catch ex As Exception
            referrmsg = Err.Description
            Return False
        End Try
        Return True
    End Function

#Region "冗餘用"
    '冗餘方法
    Public Sub Pub_call_process(ByVal path1 As String, ByVal byleHidden As Boolean _
                                , Optional ByVal by參數 As String = "" _
                                , Optional ByVal by絕對最大化 As Boolean = False)


        ' Starts path1 with optional arguments and does not wait for it to finish.
        Dim pcallview As New Process
        pcallview.StartInfo.FileName = path1

        If by參數.Trim <> "" Then
            pcallview.StartInfo.Arguments = by參數
        End If
        ' A True byleHidden shows the window, maximised when by絕對最大化 is True and normal otherwise.
        ' A False value starts it hidden.
        If byleHidden = True Then
            If by絕對最大化 = True Then
                pcallview.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
            Else
                pcallview.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            End If

        Else
            pcallview.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        End If

        ' Close and Dispose only release this Process object; the program that was started keeps
        ' running.
        pcallview.Start()
        pcallview.Close()
        pcallview.Dispose()
    End Sub
#End Region
    ''各單據檢查售價不可低價於平均成本
    ''各單儲存需要檢查. 刪除不檢查

    Function fun_售價_員工價_chack(ByRef DB As ClassDB, ByVal str單號 As String _
                         , ByVal str單據tb As String, ByRef referrmsg As String) As Boolean


        ' Rejects a sale document whose undeleted lines (C17 empty) have a unit price below a
        ' threshold. PuC879 "A" or "D" compares against the item's employee price (TBA011.C06),
        ' and "C" or "E" compares against its cost (C34), so at most one of the two checks runs.
        ' Document table TBB009 reads lines from TBB011, and TBB009L reads from TBB011L. Any
        ' failure returns False with referrmsg holding the message. Deletions do not call this
        ' check.
        Dim strSQL As String = ""
        Dim MyTable12 As New DataTable
        Dim errmsg As String = ""
        Dim intICount As Short = 0
        referrmsg = ""
        Dim chackFlag As Boolean = False

        Try
            chackFlag = False

            ' chackFlag stays False throughout, so in practice which check runs is decided by
            ' PuC879 alone.
            If PuC879 = "A" Or PuC879 = "D" And Not chackFlag Then
                '售價不可低於員工價

                Select Case str單據tb.ToUpper
                    Case "TBB009".ToUpper
                        strSQL = " select b.C01 as 商品,a.C03 as 售價,b.C06 as 員工價,a.C02 as 數量,a.C04 as 金額 from (TBB011 a "
                        strSQL = strSQL & " inner join TBA011 b on a.C01=b.A01)"
                        ' Single quotes in the document number are doubled so the value can be
                        ' embedded in the SQL literal.
                        strSQL = strSQL & " where a.A01='" & Replace(str單號, "'", "''") & "'"
                        strSQL = strSQL & " and a.C17=''"

                    Case "TBB009L".ToUpper
                        strSQL = " select b.C01 as 商品,a.C03 as 售價,b.C06 as 員工價,a.C02 as 數量,a.C04 as 金額 from (TBB011L a "
                        strSQL = strSQL & " inner join TBA011 b on a.C01=b.A01)"
                        strSQL = strSQL & " where a.A01='" & Replace(str單號, "'", "''") & "'"
                        strSQL = strSQL & " and a.C17=''"

                    Case Else
                        ' Any other table name is rejected by raising, which returns False with
                        ' this text.
                        Err.Description = "工程師您送錯了,沒有此參數!!"
                        Err.Raise(1)
                End Select
                MyTable12 = AdoConn1.GetDataTable(AdoConn1, strSQL, errmsg)
                If errmsg.Trim <> "" Then
                    Err.Description = errmsg
                    Err.Raise(1)
                Else
                    errmsg = ""
                    For i1 As Integer = 0 To MyTable12.Rows.Count - 1
                        Dim decC01 As Double = 0


                        ' Unit price is 金額 divided by 數量, rounded by RoundS with intRound. Lines
                        ' with zero quantity are skipped, which avoids dividing by zero. Example:
                        ' amount 300 over quantity 4 gives 75, and against an employee price of 80
                        ' the line is reported.
                        If CDBL_X(MyTable12.Rows(i1)("數量")) <> 0 Then
                            decC01 = RoundS((CDBL_X(MyTable12.Rows(i1)("金額")) / CDBL_X(MyTable12.Rows(i1)("數量"))), intRound)
                            If decC01 < CDBL_X(MyTable12.Rows(i1)("員工價")) Then
                                intICount += 1
                                errmsg = errmsg & Trim(MyTable12.Rows(i1)("商品")) & ",單位售價(金額/數量):" & decC01.ToString & "不可低於,員工價:" & CDBL_X(MyTable12.Rows(i1)("員工價")) & vbCrLf
                                ' The message lists at most five offending lines, and the loop
                                ' stops at the fifth.
                                If intICount >= 5 Then ''暫時
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    If errmsg.Trim <> "" Then
                        Err.Description = errmsg
                        Err.Raise(1)
                    End If
                End If
            End If

            If PuC879 = "C" Or PuC879 = "E" And Not chackFlag Then
                '售價不可低於成本

                Select Case str單據tb.ToUpper
                    Case "TBB009".ToUpper
                        strSQL = " select b.C01 as 商品,a.C03 as 售價,b.C34 as 成本價,a.C02 as 數量,a.C04 as 金額 from (TBB011 a "
                        strSQL = strSQL & " inner join TBA011 b on a.C01=b.A01)"
                        strSQL = strSQL & " where a.A01='" & Replace(str單號, "'", "''") & "'"
                        strSQL = strSQL & " and a.C17=''"

                    Case "TBB009L".ToUpper
                        strSQL = " select b.C01 as 商品,a.C03 as 售價,b.C34 as 成本價,a.C02 as 數量,a.C04 as 金額 from (TBB011L a "
                        strSQL = strSQL & " inner join TBA011 b on a.C01=b.A01)"
                        strSQL = strSQL & " where a.A01='" & Replace(str單號, "'", "''") & "'"
                        strSQL = strSQL & " and a.C17=''"

                    Case Else
                        Err.Description = "工程師您送錯了,沒有此參數!!"
                        Err.Raise(1)
                End Select
                MyTable12 = AdoConn1.GetDataTable(AdoConn1, strSQL, errmsg)
                If errmsg.Trim <> "" Then
                    Err.Description = errmsg
                    Err.Raise(1)
                Else
                    errmsg = ""
                    For i1 As Integer = 0 To MyTable12.Rows.Count - 1
                        Dim decC01 As Double = 0


                        If CDBL_X(MyTable12.Rows(i1)("數量")) <> 0 Then
                            decC01 = RoundS((CDBL_X(MyTable12.Rows(i1)("金額")) / CDBL_X(MyTable12.Rows(i1)("數量"))), intRound)
                            If decC01 < CDBL_X(MyTable12.Rows(i1)("成本價")) Then
                                intICount += 1
                                ' When PuUC06 is "Y" the message includes the rounded cost figure.
                                ' Otherwise it states only that the price is below average cost,
                                ' without showing the number.
                                If PuUC06 = "Y" Then '品號資料表顯示成本
                                    errmsg = errmsg & Trim(MyTable12.Rows(i1)("商品")) & ",單位售價(金額/數量):" & decC01.ToString & "不可低於,平均成本:" & RoundS(CDBL_X(MyTable12.Rows(i1)("成本價")), intRound) & vbCrLf
                                Else
                                    errmsg = errmsg & Trim(MyTable12.Rows(i1)("商品")) & ",單位售價(金額/數量):" & decC01.ToString & "不可低於,平均成本" & vbCrLf
                                End If

                                If intICount >= 5 Then ''暫時
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    If errmsg.Trim <> "" Then
                        Err.Description = errmsg
                        Err.Raise(1)
                    End If
                End If

            End If
        Catch ex As Exception
            ' Every raise above, including database errors and price violations, lands here, and
            ' its Err.Description becomes the returned message.
            referrmsg = Err.Description
            Return False
        End Try
        Return True
    End Function
End Module
