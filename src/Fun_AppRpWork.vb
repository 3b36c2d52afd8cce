Imports System.Text.RegularExpressions

''' <summary>
''' 作業共用函數(RpWork)：蝦皮 API 資料整理。
''' </summary>
Module Fun_AppRpWork

    '蝦皮 API 物流名稱的其他寫法 → 程式判斷物流用的名稱(不分大小寫，由上往下、較長的寫法在前)
    Private ReadOnly 蝦皮物流名稱 As String()() = {
        New String() {"Shopee Xpress Home Delivery", "蝦皮宅配"},
        New String() {"Shopee Home Delivery", "蝦皮宅配"},
        New String() {"Shopee Xpress Store Pickup", "蝦皮店到店"},
        New String() {"Shopee Store to Store", "蝦皮店到店"},
        New String() {"Shopee Xpress", "蝦皮店到店"},
        New String() {"SHOPEE店到店", "蝦皮店到店"},
        New String() {"Shopee 店到店", "蝦皮店到店"},
        New String() {"SEVEN-ELEVEN", "7-11"},
        New String() {"Seven Eleven", "7-11"},
        New String() {"7-ELEVEN", "7-11"},
        New String() {"7ELEVEN", "7-11"},
        New String() {"統一超商", "7-11"},
        New String() {"FamilyMart", "全家"},
        New String() {"Family Mart", "全家"},
        New String() {"Family-Mart", "全家"},
        New String() {"Hi-Life", "萊爾富"},
        New String() {"HiLife", "萊爾富"},
        New String() {"Hi Life", "萊爾富"},
        New String() {"OK Mart", "OK Mart"},
        New String() {"OKMart", "OK Mart"},
        New String() {"OK-Mart", "OK Mart"},
        New String() {"T-Cat", "黑貓宅急便"},
        New String() {"TCat", "黑貓宅急便"},
        New String() {"Black Cat", "黑貓宅急便"},
        New String() {"黑貓宅配", "黑貓宅急便"},
        New String() {"Kerry Express", "嘉里快遞"},
        New String() {"Kerry TJ", "嘉里快遞"},
        New String() {"嘉里大榮", "嘉里快遞"},
        New String() {"Hsinchu Logistics", "新竹物流"},
        New String() {"HCT Logistics", "新竹物流"},
        New String() {"Hsinchu", "新竹物流"},
        New String() {"新竹貨運", "新竹物流"},
        New String() {"Chunghwa Post", "中華郵政"},
        New String() {"Taiwan Post", "中華郵政"},
        New String() {"中華郵局", "中華郵政"},
        New String() {"郵局", "中華郵政"},
        New String() {"Pelican Express", "宅配通"},
        New String() {"Pelican", "宅配通"},
        New String() {"Seller Delivery", "賣家宅配"},
        New String() {"Seller's Own Delivery", "賣家宅配"},
        New String() {"賣家自行配送", "賣家宅配"}
    }

    ''' <summary>
    ''' 蝦皮 API 回傳的物流名稱(shipping_carrier)可能是英文或其他寫法，改成程式判斷物流用的名稱
    ''' (全家、萊爾富、7-11、OK Mart、蝦皮店到店、蝦皮宅配、黑貓宅急便、嘉里快遞、新竹物流、中華郵政、宅配通、賣家宅配)，
    ''' 與 TBA137 對應及 fun_chack_貨運關鍵字、fun_蝦皮貨運方式_chack 的關鍵字一致。
    ''' 只換掉對到的那一段，其餘文字保留，例："Hi-Life-TW" → "萊爾富-TW"，"SHOPEE店到店萊爾富出貨" → "蝦皮店到店萊爾富出貨"。
    ''' Nothing 變成 ""。傳回改好的名稱(同 ref物流名稱)。
    ''' </summary>
    Public Function fun_ShopeeAPI_物流名稱變更(ByRef ref物流名稱 As String) As String
        ' Appending "" turns Nothing into an empty string before Trim, so a null carrier name
        ' comes back as "" and does not throw.
        Dim str名稱 As String = (ref物流名稱 & "").Trim
        Try
            ' The entries are applied in table order, and each one rewrites the text left by the
            ' ones before it. A longer spelling must therefore come before any shorter spelling it
            ' contains. For example, "Shopee Xpress Store Pickup" is replaced as a whole before
            ' "Shopee Xpress" can match its start and leave " Store Pickup" behind.
            For Each s As String() In 蝦皮物流名稱
                ' A case-insensitive containment check skips the regex for every entry that cannot
                ' match the current text.
                If str名稱.IndexOf(s(0), StringComparison.OrdinalIgnoreCase) >= 0 Then
                    ' Regex.Escape makes the alias match literally, including characters such as
                    ' "-" and "'". Doubling "$" stops the replacement from being read as a group
                    ' reference. Every occurrence is replaced regardless of case, and the text
                    ' around it is kept.
                    str名稱 = Regex.Replace(str名稱, Regex.Escape(s(0)), s(1).Replace("$", "$$"), RegexOptions.IgnoreCase)
                End If
            Next
        Catch ex As Exception
        End Try
        ' The result is written back to the caller's variable and also returned. If anything
        ' throws part-way, the text replaced so far is what comes back.
        ref物流名稱 = str名稱
        Return str名稱
    End Function

End Module
