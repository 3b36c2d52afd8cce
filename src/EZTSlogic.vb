' =====================================================================================
' EZTSlogic.Bislogic：本程式的商業邏輯類別
'   fun_stockEdit   單據明細過帳到庫存(TBB005，每個商品、每個倉庫一筆)
'   fun_tbb012UpSum 其他收支單(TBB012)依單身(TBB013)重算合計
'   fun_tbb012DEL   刪除某來源單據產生的其他收支單及單身
'   pu_twcn         繁體中文轉簡體中文(系統參數 PuC153="A" 時 fw() 使用)
' 所有資料庫動作都用呼叫者傳入的 DB(objCmd)，因此會在呼叫者已開啟的交易之內執行。
' =====================================================================================
Imports System.Text
Imports SeltaLor

Namespace Global.EZTSlogic

    ''' <summary>
    ''' 本程式的商業邏輯類別：庫存過帳、其他收支單合計與刪除、繁簡轉換。
    ''' 沒有欄位狀態，每次 New 一個使用即可(fw() 每次呼叫都會 New)。
    ''' </summary>
    Public Class Bislogic

#Region "庫存過帳"
        ''' <summary>
        ''' 將單據 str單號(店號 str店號)在 strTable 的明細數量過帳到 TBB005(A01 商品、A03 倉庫)。
        ''' strType 是單據明細的種類，決定單頭、倉庫欄位與要異動的庫存欄位：
        '''   "TBB011L" 訂單明細：單頭 TBB009L，倉庫 TBB009L.C63，異動 TBB005.C03(訂單未出)；
        '''   只有未出貨的訂單(TBB009L.C45='1')才算在訂單未出，報價單('0'、'5')、已出貨('3')不過帳。
        ''' strTable 是明細來源，可以是正式的 TBB011L，也可以是存檔中的暫存表(#TBB011LTemp)。
        ''' intpn：1 加上、-1 扣回(例如改單前先把舊明細扣回)、0 不異動。
        ''' leInto：True 時 TBB005 沒有該商品/倉庫的資料就新增一筆；False 時沒有資料視為錯誤。
        ''' 只過帳存在於 TBA011 且不是組合品(C51 空白)的商品，組合品由其組合明細過帳。
        ''' 失敗時傳回 False，ErrMessage 為錯誤訊息；所有 SQL 都用 DB.objCmd，跟著呼叫者的交易。
        ''' strLoginID 目前不寫入資料(TBB005 沒有異動人員欄位)。
        ''' </summary>
        Public Function fun_stockEdit(ByRef DB As Global.SeltaLor.ClassDB, ByVal strType As String, ByVal strTable As String,
                                      ByVal leInto As Boolean, ByVal intpn As Integer, ByVal str單號 As String, ByVal str店號 As String,
                                      ByVal strLoginID As String, ByRef ErrMessage As String) As Boolean
            ' Every SQL step below runs through DB.objCmd, so the caller's open transaction
            ' decides whether partial postings are kept or rolled back.
            Dim strSQL As String = ""
            Dim strErr As String = ""
            Dim str頭檔 As String = ""       '單頭資料表
            Dim str倉庫欄 As String = ""     '單頭上的倉庫欄位
            Dim str庫存欄 As String = ""     'TBB005 要異動的數量欄位
            Dim str狀態欄 As String = ""     '單頭狀態欄位
            Dim str狀態值 As String = ""     '要過帳的單據狀態
            ' intSign is multiplied with intpn into each quantity. The only type shown sets it to
            ' 1, so a TBB011L line of 5 with intpn -1 posts -5.
            Dim intSign As Integer = 1       '單據數量對庫存欄位的方向
            Dim str倉庫 As String = ""
            Dim dtLine As DataTable
            Dim dt As DataTable

            ErrMessage = ""
            Try
                ' The range check comes before everything else, so 2 or -2 is reported as an error
                ' and never scales quantities. After it, 0 returns True without touching the
                ' database.
                If intpn < -1 Or intpn > 1 Then
                    Throw New Exception("資料發生異常!!請重新在執行一次。")
                End If
                '不增不減
                If intpn = 0 Then Return True

                ' strType is trimmed and uppercased before matching, so " tbb011l" selects the
                ' same branch as "TBB011L". Any other value throws, and the Catch turns that into
                ' ErrMessage.
                Select Case (strType & "").Trim.ToUpper
                    Case "TBB011L"
                        '訂單：訂購數量記在 訂單未出
                        str頭檔 = "TBB009L"
                        str倉庫欄 = "C63"
                        str庫存欄 = "C03"
                        str狀態欄 = "C45"
                        str狀態值 = "1"
                        intSign = 1
                    Case Else
                        Throw New Exception("工程師您送錯了,沒有此參數!! (" & strType & ")")
                End Select
                ' strTable is concatenated into the SQL text, not bound as a parameter. A blank
                ' value is therefore rejected here, before any query runs.
                If (strTable & "").Trim = "" Then
                    Throw New Exception("工程師您送錯了,沒有此參數!! (strTable)")
                End If

                '單頭：倉庫與狀態；找不到單頭或不是要過帳的狀態就不用過帳
                DB.objCmd.Parameters.Clear()
                ' @A01 and @A02 stay in the collection through the header query, the line query
                ' and the warehouse check. Parameters.Clear is not called again until the posting
                ' loop.
                DB.objCmd.Parameters.AddWithValue("@A01", Fun_Days.Trim(str單號))
                DB.objCmd.Parameters.AddWithValue("@A02", Fun_Days.Trim(str店號))
                strSQL = "select " & str倉庫欄 & "," & str狀態欄 & " from " & str頭檔
                strSQL &= " where A01=@A01 and A02=@A02"
                dt = DB.GetDataTable(DB, strSQL, strErr)
                If strErr <> "" Then Throw New Exception(strErr)
                ' A missing header, or a status other than str狀態值, returns True with nothing
                ' posted. The caller cannot tell this apart from a real posting.
                If dt.Rows.Count = 0 Then Return True
                If Fun_Days.Trim(dt.Rows(0)(1)) <> str狀態值 Then Return True
                ' Column 0 is the warehouse and column 1 the status, following the order of the
                ' select built above.
                str倉庫 = Fun_Days.Trim(dt.Rows(0)(0))

                '單據明細：同一商品合併數量，只取一般商品(非組合品)
                strSQL = "select a.C01," & MLogin.Ft_IIF_ISnull_Sum("a.C02") & " as C02"
                ' The inner join drops item codes that are not in TBA011. Grouping by C01 sums
                ' repeated items, so two lines of the same item with 3 and 2 post a single 5.
                strSQL &= " from " & strTable.Trim & " a inner join TBA011 b on a.C01=b.A01"
                strSQL &= " where a.A01=@A01 and a.A02=@A02"
                ' Only items whose C51 is empty pass this filter; every other item is left out of
                ' the posting.
                strSQL &= " and " & MLogin.Ft_IIF_Isnull("b.C51", "''") & "=''"
                strSQL &= " group by a.C01"
                dtLine = DB.GetDataTable(DB, strSQL, strErr)
                If strErr <> "" Then Throw New Exception(strErr)
                '沒有明細就不用過帳(例如新單據第一次存檔前扣回舊明細)
                If dtLine.Rows.Count = 0 Then Return True

                '單頭沒有設定倉庫時用登入人員的預設倉庫
                If str倉庫 = "" Then str倉庫 = Fun_Days.Trim(Fun_Days.PuWarehouse)
                ' The header warehouse wins. PuWarehouse is used only when the header field is
                ' blank, and if both are blank the posting fails instead of writing under an empty
                ' code.
                If str倉庫 = "" Then
                    Throw New Exception("單號:" & str單號 & " 沒有設定倉庫，無法計算庫存!!")
                End If

                '檢查倉庫代號
                DB.objCmd.Parameters.AddWithValue("@A03", str倉庫)
                ' @A03 is added next to the still-present @A01 and @A02, which this count query
                ' does not use.
                strSQL = "select count(*) from TBA106 where A01=@A03"
                dt = DB.GetDataTable(DB, strSQL, strErr)
                If strErr <> "" Then Throw New Exception(strErr)
                ' A count of 0, or no row at all, means the warehouse code is not in TBA106, and
                ' the whole posting stops before any update.
                If dt.Rows.Count = 0 OrElse Val(dt.Rows(0)(0) & "") = 0 Then
                    Throw New Exception("倉庫代號:" & str倉庫 & " 不存在，無法計算庫存!!")
                End If

                For Each dr As DataRow In dtLine.Rows
                    Dim str商品 As String = Fun_Days.Trim(dr("C01"))
                    Dim dec數量 As Decimal = 0
                    ' A null sum counts as 0. A result of 0 after applying intpn and intSign skips
                    ' the item, so no update or insert is issued for it.
                    If Not IsDBNull(dr("C02")) Then dec數量 = CDec(dr("C02"))
                    dec數量 = dec數量 * intpn * intSign
                    If str商品 = "" OrElse dec數量 = 0 Then Continue For

                    Dim str數量 As String = "@A05"   '數量的參數
                    ' The collection is cleared and rebuilt for every item. This also drops @A01
                    ' and @A02 from the earlier queries.
                    DB.objCmd.Parameters.Clear()
                    DB.objCmd.Parameters.AddWithValue("@A03", str倉庫)
                    DB.objCmd.Parameters.AddWithValue("@A04", str商品)
                    DB.objCmd.Parameters.AddWithValue("@A05", dec數量)
                    ' The signed quantity is added to the current value. For an existing C03 of 10
                    ' and an order line of 4, intpn 1 gives 14, and a later call with -1 brings it
                    ' back to 10.
                    strSQL = "update TBB005 set " & str庫存欄 & "=" & MLogin.Ft_IIF_Isnull(str庫存欄, "0") & "+(" & str數量 & ")"
                    strSQL &= " where A01=@A04 and A03=@A03"
                    DB.objCmd.CommandText = strSQL
                    ' Zero affected rows means TBB005 has no row for this item (A01) and warehouse
                    ' (A03).
                    If DB.objCmd.ExecuteNonQuery() = 0 Then
                        If Not leInto Then
                            Throw New Exception("商品:" & str商品 & " 倉庫:" & str倉庫 & " 沒有庫存資料!!")
                        End If
                        '新增該商品在此倉庫的庫存資料
                        strSQL = "insert into TBB005 (A01,A03,C01,C03,C04) values ("
                        ' The insert puts the quantity only into the column named by str庫存欄 and 0
                        ' into the other two. For TBB011L the new row gets C01 0, C03 equal to the
                        ' quantity and C04 0, so with intpn -1 the new C03 is negative.
                        strSQL &= "@A04,@A03,"
                        strSQL &= If(str庫存欄 = "C01", str數量, "0") & ","
                        strSQL &= If(str庫存欄 = "C03", str數量, "0") & ","
                        strSQL &= If(str庫存欄 = "C04", str數量, "0") & ")"
                        DB.objCmd.CommandText = strSQL
                        DB.objCmd.ExecuteNonQuery()
                    End If
                Next
            Catch ex As Exception
                ' An exception stops the loop at the failing item. Updates already issued for
                ' earlier items are not undone here and remain in the caller's transaction.
                ErrMessage = ex.Message
                Return False
            Finally
                ' Clearing in Finally runs on every exit, including the early Return True paths,
                ' so the shared command never keeps this method's parameters.
                DB.objCmd.Parameters.Clear()
            End Try
            Return True
        End Function
#End Region

#Region "其他收支單 TBB012/TBB013"
        ''' <summary>
        ''' 依單身 TBB013 重算其他收支單 TBB012 的合計：
        ''' C17 = 單身金額(C03)合計，C18 = 回存現金(C05='Y')的金額合計，C21/C23 記錄異動時間與人員。
        ''' 單號不存在時傳回 False，errText 為錯誤訊息。
        ''' </summary>
        Public Function fun_tbb012UpSum(ByRef DB As Global.SeltaLor.ClassDB, ByVal byTB12_A01 As String, ByRef errText As String) As Boolean
            Dim strSQL As String = ""
            errText = ""
            Try
                If (byTB12_A01 & "").Trim = "" Then Throw New Exception("參數送入錯誤。")
                ' Both sums are correlated on the A01 and A02 of the row being updated. Because
                ' the filter uses A01 alone, every TBB012 row with that A01 is recomputed from its
                ' own lines, whatever its A02.
                strSQL = " update TBB012 set "
                strSQL &= " C17=(select " & MLogin.Ft_IIF_ISnull_Sum("b.C03") & " from TBB013 b"
                strSQL &= " where b.A01=TBB012.A01 and b.A02=TBB012.A02),"
                strSQL &= " C18=(select " & MLogin.Ft_IIF_ISnull_Sum("b.C03") & " from TBB013 b"
                ' Only lines with C05 = 'Y' count toward C18. Lines of 100 (Y) and 50 (N) give C17
                ' = 150 and C18 = 100.
                strSQL &= " where b.A01=TBB012.A01 and b.A02=TBB012.A02 and b.C05='Y'),"
                strSQL &= " C21=@A01,"
                strSQL &= " C23=@A02"
                strSQL &= " where A01=@A03"
                DB.objCmd.Parameters.Clear()
                ' The C21 value comes from Fun_App10.dayHms, so it is a text timestamp in
                ' yyyy/MM/dd HH:mm:ss form.
                DB.objCmd.Parameters.AddWithValue("@A01", Fun_Days.Trim(Fun_App10.dayHms))
                DB.objCmd.Parameters.AddWithValue("@A02", Fun_Days.Trim(Fun_Days.PubLoginID))
                DB.objCmd.Parameters.AddWithValue("@A03", Fun_Days.Trim(byTB12_A01))
                DB.objCmd.CommandText = strSQL
                ' Zero rows affected means no TBB012 row has this A01, and that is reported as a
                ' failure.
                If DB.objCmd.ExecuteNonQuery() = 0 Then
                    Throw New Exception("單號:" & byTB12_A01 & " 不存在，無法更新合計!!")
                End If
            Catch ex As Exception
                errText = ex.Message
                Return False
            Finally
                DB.objCmd.Parameters.Clear()
            End Try
            Return True
        End Function

        ''' <summary>
        ''' 刪除由來源單據產生的其他收支單：TBB012 的 C10 = 類型(例 PuTBB012訂單)、C11 = 來源單號、A02 = 店號，
        ''' 連同其單身 TBB013。沒有資料可刪也傳回 True；來源單號空白時不刪除任何資料。
        ''' </summary>
        Public Function fun_tbb012DEL(ByRef DB As Global.SeltaLor.ClassDB, ByVal by類型 As String, ByVal by單號 As String,
                                      ByVal by店號 As String, ByRef ErrMsg As String) As Boolean
            Dim strSQL As String = ""
            Dim strWhere As String = ""
            ErrMsg = ""
            Try
                ' A blank type is an argument error. A blank source number returns True with
                ' nothing deleted.
                If (by類型 & "").Trim = "" Then Throw New Exception("參數送入錯誤。")
                If (by單號 & "").Trim = "" Then Return True

                ' The same three parameters serve both deletes, so one strWhere drives both the
                ' subquery and the header delete.
                strWhere = " where A02=@A01 and C10=@A02 and C11=@A03"
                DB.objCmd.Parameters.Clear()
                DB.objCmd.Parameters.AddWithValue("@A01", Fun_Days.Trim(by店號))
                DB.objCmd.Parameters.AddWithValue("@A02", Fun_Days.Trim(by類型))
                DB.objCmd.Parameters.AddWithValue("@A03", Fun_Days.Trim(by單號))

                '先刪單身，再刪單頭
                strSQL = " delete from TBB013 where A02=@A01"
                ' Lines are deleted first because the subquery finds them through their TBB012
                ' headers. If the headers went first, the matching lines could no longer be found.
                strSQL &= " and A01 in (select A01 from TBB012 " & strWhere & ")"
                DB.objCmd.CommandText = strSQL
                ' The row count is not checked, so a source that never generated a document still
                ' returns True.
                DB.objCmd.ExecuteNonQuery()

                strSQL = " delete from TBB012 " & strWhere
                DB.objCmd.CommandText = strSQL
                DB.objCmd.ExecuteNonQuery()
            Catch ex As Exception
                ErrMsg = ex.Message
                Return False
            Finally
                DB.objCmd.Parameters.Clear()
            End Try
            Return True
        End Function
#End Region

#Region "繁體轉簡體"
        ''' <summary>
        ''' 繁體中文轉簡體中文：常用字逐字對照(下表，每兩字一組：繁、簡)，表中沒有的字照原樣傳回。
        ''' (StrConv(…, VbStrConv.SimplifiedChinese) 在 Mono 上會丟出 PlatformNotSupportedException，所以用對照表。)
        ''' </summary>
        Public Function pu_twcn(ByVal cTextTW As String) As String
            ' Nothing and the empty string are returned unchanged, without building the map.
            If String.IsNullOrEmpty(cTextTW) Then Return cTextTW
            Dim map As Dictionary(Of Char, Char) = 繁簡對照()
            Dim sb As New StringBuilder(cTextTW.Length)
            Dim c2 As Char
            For Each c As Char In cTextTW
                ' Each character is looked up on its own. A character that is not in the map is
                ' copied unchanged, so mixed or unlisted text passes through.
                If map.TryGetValue(c, c2) Then
                    sb.Append(c2)
                Else
                    sb.Append(c)
                End If
            Next
            Return sb.ToString
        End Function

        ''' <summary>
        ''' _繁簡 is shared by all Bislogic instances, so the map is built once, even though fw()
        ''' creates a new instance on every call.
        ''' </summary>
        Private Shared _繁簡 As Dictionary(Of Char, Char)
        Private Shared ReadOnly _繁簡Lock As New Object

        '第一次使用時由 繁簡字表 建立對照
        Private Shared Function 繁簡對照() As Dictionary(Of Char, Char)
            ' The lock makes the null check and the assignment one step, so callers arriving at
            ' the same time on first use build the map only once.
            SyncLock _繁簡Lock
                If _繁簡 Is Nothing Then
                    Dim map As New Dictionary(Of Char, Char)
                    For Each s As String In 繁簡字表
                        ' Characters are read two at a time as source and target. The bound
                        ' s.Length - 2 ignores a trailing unpaired character, and a repeated
                        ' source character keeps its last target.
                        For i As Integer = 0 To s.Length - 2 Step 2
                            map(s(i)) = s(i + 1)
                        Next
                    Next
                    ' The field is assigned only after the map is complete, so no caller ever sees
                    ' a partly filled map.
                    _繁簡 = map
                End If
                Return _繁簡
            End SyncLock
        End Function

        '每兩字一組：繁體、簡體
        Private Shared ReadOnly 繁簡字表() As String = {
            "萬万與与專专業业叢丛東东絲丝兩两嚴严喪丧個个豐丰臨临為为麗丽舉举麼么義义烏乌樂乐喬乔習习鄉乡書书買买亂乱爭争於于虧亏雲云",
            "亞亚產产畝亩親亲億亿僅仅從从侖仑倉仓儀仪們们價价眾众優优夥伙會会傘伞偉伟傳传傷伤倫伦偽伪體体餘余佈布傭佣來来俠侠偵侦側侧",
            "僑侨係系倆俩儉俭債债傾倾償偿儲储兒儿兌兑黨党蘭兰關关興兴養养獸兽內内岡冈冊册寫写軍军農农馮冯衝冲決决況况凍冻淨净涼凉減减",
            "湊凑幾几鳳凤憑凭凱凯擊击劃划劉刘則则剛刚創创刪删別别劑剂劍剑剝剥劇剧勸劝辦办務务動动勵励勁劲勞劳勢势勳勋勻匀區区醫医華华",
            "協协單单賣卖盧卢滷卤臥卧衛卫卻却廠厂廳厅曆历歷历厲厉壓压厭厌廁厕廂厢廈厦廚厨縣县參参雙双發发髮发變变敘叙疊叠葉叶號号嘆叹",
            "籲吁後后嚇吓呂吕嗎吗噸吨聽听啟启吳吴員员響响啞哑嘩哗喚唤嘯啸噴喷團团園园圍围國国圖图圓圆聖圣場场壞坏塊块堅坚壇坛壩坝墳坟",
            "墜坠壟垄壘垒墾垦墊垫報报執执壯壮聲声殼壳壺壶處处備备複复復复夠够頭头誇夸夾夹奪夺奮奋獎奖奧奥婦妇媽妈嬌娇孫孙學学寧宁寶宝",
            "實实寵宠審审憲宪宮宫寬宽賓宾寢寝對对尋寻導导將将爾尔塵尘嘗尝層层屬属屢屡歲岁豈岂島岛嶺岭崗岗巖岩幣币帥帅師师帳帐帶带幫帮",
            "幹干庫库應应廟庙廢废開开異异棄弃張张彌弥彎弯彙汇匯汇錄录彥彦徹彻徑径憶忆懷怀態态憐怜總总戀恋懇恳惡恶惱恼悶闷驚惊慘惨慚惭",
            "慣惯願愿懶懒戰战戲戏戶户撲扑擴扩掃扫揚扬擾扰撫抚搶抢護护擔担擬拟攏拢揀拣擁拥攔拦擰拧撥拨擇择掛挂摯挚擋挡擠挤揮挥損损撿捡",
            "換换搗捣據据擄掳擺摆擲掷撣掸攙搀摻掺攤摊攪搅攜携攝摄數数斂敛斃毙鬥斗斬斩斷断無无舊旧時时曠旷晝昼顯显晉晋曬晒曉晓暈晕暫暂",
            "術术機机殺杀雜杂權权條条楊杨極极構构樞枢棗枣櫃柜檸柠標标棧栈欄栏樹树樣样橋桥檔档橫横檢检樓楼欖榄櫻樱歡欢歐欧殘残殲歼毀毁",
            "氣气氫氢漢汉湯汤溝沟沒没滄沧瀝沥淚泪潑泼澤泽潔洁灑洒濃浓濤涛澇涝潤润澗涧漲涨漁渔滲渗溫温遊游灣湾濕湿潰溃濺溅滿满濾滤濫滥",
            "滯滞滅灭燈灯靈灵災灾爐炉點点煉炼煩烦燒烧熱热煥焕營营愛爱爺爷牆墙狀状猶犹獨独獄狱獲获獵猎貓猫獻献現现瑪玛環环璽玺瓊琼甕瓮",
            "電电畫画暢畅當当療疗瘋疯瘡疮癢痒盜盗盞盏盡尽監监盤盘睜睁睏困礦矿碼码磚砖確确礙碍禮礼禍祸離离禿秃種种積积稱称穩稳穀谷窮穷",
            "竊窃窩窝窯窑豎竖競竞筆笔筍笋節节範范築筑簡简籃篮籠笼類类糧粮緊紧純纯紗纱紙纸級级紛纷紋纹紡纺紐纽線线練练組组細细織织終终",
            "紹绍經经結结絕绝絡络給给統统綁绑綠绿維维綜综綴缀緒绪續续績绩緩缓編编緣缘縮缩縱纵繩绳繪绘繼继纜缆網网罰罚羅罗羨羡翹翘聯联",
            "聰聪職职聞闻肅肃脅胁脈脉腦脑膽胆膠胶臟脏腳脚臉脸臘腊艦舰艙舱藝艺芻刍蘇苏蘋苹莊庄藥药蓋盖蔣蒋蔔卜薦荐薩萨藍蓝蘆芦蝦虾蟲虫",
            "雖虽蠶蚕蠟蜡補补裝装製制襲袭褲裤襯衬見见規规視视覺觉覽览觀观觸触計计訂订認认討讨讓让訓训議议記记講讲許许論论設设訪访證证",
            "評评識识詞词譯译試试詩诗誠诚話话該该詳详語语誤误說说請请諸诸諾诺讀读課课誰谁調调談谈謝谢謠谣謙谦謹谨譜谱讚赞貝贝負负財财",
            "責责貢贡敗败貨货質质販贩貪贪貧贫購购貫贯費费貼贴貿贸資资賊贼賠赔賞赏賬账賤贱賴赖贈赠贊赞趙赵趕赶躍跃蹤踪車车軌轨軟软轉转",
            "輪轮較较輕轻載载輔辅輛辆輝辉輸输轄辖邊边遼辽達达遷迁過过運运還还這这進进遠远違违連连遲迟選选遞递遺遗邏逻鄭郑鄰邻郵邮醬酱",
            "釋释裡里裏里針针釘钉鈕钮鉛铅鈴铃銀银銅铜銷销鋪铺鋼钢錢钱錯错鍋锅鍵键鐘钟鍾钟鐵铁鑰钥鑽钻長长門门閃闪閉闭問问閒闲間间閘闸",
            "閱阅闆板隊队陽阳陰阴陣阵階阶際际陸陆隨随險险隱隐隻只雞鸡難难霧雾靜静韓韩頁页頂顶項项順顺須须頑顽頓顿預预領领頻频題题額额",
            "顏颜顧顾風风飛飞飯饭飲饮飽饱飾饰館馆餅饼饒饶馬马駕驾驗验騎骑驅驱骯肮魚鱼鮮鲜鳥鸟鴨鸭鵝鹅鹽盐麥麦黃黄齊齐齒齿龍龙龜龟檯台",
            "臺台颱台週周衹只誌志準准稅税鎖锁歸归輯辑繳缴廣广併并並并貴贵畢毕沖冲諮咨饋馈訴诉訊讯萊莱採采紀纪紅红篩筛螢萤礎础捲卷陳陈",
            "豬猪夢梦憂忧綱纲錶表鏡镜襪袜鎮镇乾干煙烟貸贷賺赚簽签測测贏赢勝胜賽赛懲惩罷罢縫缝繡绣謬谬齡龄鹹咸麵面釀酿醃腌燉炖饅馒餃饺",
            "鯉鲤鯨鲸鴿鸽鷹鹰鶴鹤蠅蝇獅狮犧牺謊谎譽誉諷讽詢询詭诡誕诞誘诱謀谋諒谅諧谐謎谜謂谓諺谚讒谗譴谴謄誊訟讼訝讶訣诀診诊註注詐诈",
            "詠咏詮诠誡诫誣诬誦诵顛颠頸颈頰颊頒颁頌颂頗颇顆颗飄飘颳刮餓饿餵喂饑饥騰腾騙骗騷骚驕骄驢驴驟骤髒脏鬆松鬍胡鬧闹鬱郁魯鲁鮑鲍",
            "鯊鲨鱷鳄鳴鸣鴉鸦鵡鹉鸚鹦黴霉鼴鼹齋斋尷尴孿孪屍尸屆届峽峡巒峦幟帜幀帧廬庐彈弹徵征懸悬懼惧斕斓暱昵曇昙朧胧棟栋槍枪槳桨樁桩",
            "樸朴橢椭櫥橱欽钦歎叹殯殡氈毡氾泛淪沦淺浅渦涡渾浑湧涌溼湿滬沪漸渐漿浆潛潜澀涩澱淀濁浊濟济濱滨瀏浏灘滩烴烃燦灿燭烛爍烁爛烂",
            "牽牵犢犊狹狭猙狰猻狲璣玑甦苏瘍疡瘓痪癒愈癡痴皚皑皺皱盃杯睞睐瞞瞒瞭了矯矫硃朱硯砚碩硕碭砀磯矶祿禄禪禅禦御稟禀稜棱穌稣窪洼",
            "竄窜竇窦筧笕箋笺箏筝篤笃篳筚簀箦簍篓簞箪簷檐籌筹籤签籬篱粵粤糞粪糰团紓纾紮扎紳绅絃弦絞绞絨绒綑捆綢绸綵彩綸纶緝缉緞缎締缔",
            "緬缅緯纬縈萦縛缚縝缜繃绷繞绕繭茧纏缠罈坛罵骂羈羁翬翚聳耸聶聂脣唇脫脱脹胀腎肾腫肿膩腻膚肤臍脐舖铺艱艰莖茎莢荚葷荤蒐搜蓮莲",
            "蔥葱蔭荫蕭萧薑姜蘊蕴虛虚虜虏蛻蜕蜆蚬螞蚂蟬蝉蠍蝎衊蔑衚胡袞衮裊袅褸褛襖袄覓觅覦觎覲觐觴觞訃讣託托訛讹訥讷詛诅詬诟誅诛誹诽",
            "諂谄諭谕謁谒謨谟謾谩譏讥譖谮豔艳貞贞貯贮貶贬賀贺賂赂賄贿賑赈賒赊賜赐賦赋賭赌贅赘贓赃贖赎贛赣趨趋跡迹踐践躉趸軀躯軒轩軸轴",
            "輊轾輓挽輩辈輻辐輾辗轍辙轟轰辭辞辮辫迴回遙遥遜逊適适鄒邹醞酝釐厘鈍钝鈔钞鈣钙鉅巨鉤钩鉸铰銓铨銘铭鋒锋鋤锄鋸锯錦锦錫锡錘锤",
            "鍛锻鍍镀鎢钨鎬镐鏈链鏟铲鏽锈鐮镰鑄铸鑑鉴鑒鉴閣阁閥阀閨闺閩闽闊阔闖闯闡阐闢辟隕陨隸隶雋隽雛雏韌韧韻韵頃顷頜颌頹颓顎颚颯飒",
            "颶飓飢饥飼饲飩饨餌饵餒馁餚肴餡馅餽馈饜餍駁驳駐驻駛驶駝驼駭骇騁骋騾骡驃骠驛驿驥骥髏髅鬢鬓魘魇鯽鲫鰻鳗鱗鳞鳩鸠鴕鸵鴛鸳鴦鸯",
            "鵑鹃鵲鹊鶯莺鷗鸥鷺鹭鸛鹳麩麸黷黩鼉鼍齜龇龐庞約约強强慮虑捨舍拋抛"
        }
#End Region

    End Class

End Namespace
