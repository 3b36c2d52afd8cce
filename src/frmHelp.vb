''' <summary>
''' Opens an online help page for a screen name or topic code, and handles the help window's title,
''' icon, resizing and closing. gHelp builds a teach.aspx address from the code, with la set to TW
''' when Fun_Days.PuC153 equals "B" and CN otherwise, and passes it to Fun_App.GetWeb. A Select
''' table maps upper-cased screen names and topic codes to .htm pages under Fun_Days.cHttpHelp, or
''' to pages under Fun_Days.pubhttpMain. gHelp disposes the form in its Finally block, so one
''' instance serves one call. The Load, Resize and FormClosed handlers run on their own: Load
''' decorates the title and icon, Resize keeps a baseline size in two fields, and FormClosed
''' disposes the form.
''' </summary>
Public Class frmHelp
    ''' <summary>
    ''' Returns True when the page is handed off without an exception and False when one is caught.
    ''' On both paths the Finally block disposes this form before the value reaches the caller. For
    ''' example, gHelp("frmItem") with PuC153 = "B" opens teach.aspx?id=frmItem&amp;la=TW and
    ''' returns True.
    ''' </summary>
    Public Function gHelp(ByVal bycFormName As String) As Boolean
        Try
            ' Starts empty and holds the address to open. Inside the Select cases it is reused for
            ' whatever get_webdata returns.
            Dim strhttp As String = ""

            ' Only an exact "B" picks the TW language parameter. Any other value, including an
            ' empty one, falls to CN.
            If Fun_Days.PuC153 = "B" Then
                ' bycFormName is pasted into the query string as it stands, with no URL encoding.
                ' Callers must pass codes without characters such as &, # or spaces, which would
                ' change the meaning of the query.
                strhttp = "https://www.tutorials.example/teach.aspx?id=" & bycFormName & "&la=TW"
            Else
                strhttp = "https://www.tutorials.example/teach.aspx?id=" & bycFormName & "&la=CN"
            End If
            ' At this point strhttp holds the teach.aspx address built just above.
            If strhttp <> "" Then
                ' The second argument False is passed the same way in every GetWeb call in this
                ' method.
                Fun_App.GetWeb(strhttp, False)
            Else
                ' Compares the upper-cased code against each label, and the first matching Case
                ' wins. Labels written as "name".ToUpper are upper-cased at run time, so "frmItem"
                ' matches "FRMITEM". A Nothing code makes ToUpper throw, which the Catch turns
                ' into False. There is no Case Else, so an unknown code opens nothing and still
                ' returns True.
                Select Case bycFormName.ToUpper
                    ' Each page case joins Fun_Days.cHttpHelp with a page file name. It then calls
                    ' get_webdata with two markers, the text <a href=" and " target=, which in
                    ' HTML bracket an anchor's href value. Whatever get_webdata returns goes to
                    ' GetWeb.
                    Case "frmEmployee".ToUpper        '"員工資料設定"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "B-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmSaleCode2".ToUpper       '"員工代號新增"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "B-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' Screen-name cases point to pages named by section. For example, frmItem maps
                    ' to B-04.htm and frmCusomer maps to 1-02.htm.
                    Case "frmItem".ToUpper       '"商品基本設定"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "B-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' This case and frmCardOutOptionQuest below both use 3-01.htm, so editing that
                    ' page affects the help for both screens.
                    Case "frmCardOutOption".ToUpper        '"投資/外銷項目設定"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "3-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmCardOutOptionQuest".ToUpper        '"房地產項目基本檔設定"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "3-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' frmCardQtyEdit and frmCardAdd use 3-011.htm and 3-012.htm, which are
                    ' sub-pages of the 3-01 topic above.
                    Case "frmCardQtyEdit".ToUpper        '"投資/外銷項目數量修改"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "3-011.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmCardAdd".ToUpper        '"投資/外銷項目新增"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "3-012.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmCusomer".ToUpper     '"客戶資料檔設定"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "1-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmDailySale".ToUpper            '"日銷售資料登錄"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmMsgput1".ToUpper            '"客制發票重印"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "5-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmMsgput2".ToUpper            '"EZ發票重印"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "5-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmMsgputX".ToUpper            '"廢發票作業"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "5-01-1.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmReserve".ToUpper            '"預售交貨作業"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' frmOtherDS_0 shares 7-01.htm with the B25 code further down.
                    Case "frmOtherDS_0".ToUpper            '"零用帳"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "7-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "prnCreatorSale".ToUpper            '"銷售單據"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "7-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' prnIncomeStatement shares 7-03.htm with the B26 code further down.
                    Case "prnIncomeStatement".ToUpper            '"營業損益表"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "7-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "prnDaySaleSum".ToUpper            '"銷貨日報表查詢"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "7-05.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "prnDaySaleSumX".ToUpper            '"繳庫清冊列印"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "7-06.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmAnalysisMain".ToUpper            '"銷售資料分析統計作業"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "6-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "frmBarcode2".ToUpper            '"條碼列印"
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-07.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' B-prefixed codes map their digits to a section and item: B11 becomes
                    ' 1-01.htm, B32 becomes 3-02.htm and B85 becomes 8-05.htm.
                    Case "B11"                  '客戶資料檔設定
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "1-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' A Case with two labels: either "B27" or "9-08" opens 9-08.htm.
                    Case "B27", "9-08"               '銷貨單員工業績重算作業
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-08.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' The label holds an upper-case G, so a caller passing "2-01g1" still matches
                    ' after ToUpper.
                    Case "2-01G1"                  '銷貨單員工業績重算作業
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-01G1.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' B22 is an exception to the digit pattern: it opens 2-02.htm rather than a
                    ' page built from 2-2.
                    Case "B22"                  '日銷售資料完整列表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-04"                  '銷貨單商品總銷售時間
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-05"                  '特價商品折扣表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-05.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-06"                  '現金結帳作業
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-06.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-07"                  '發票開立/序號
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-07.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' Dash-separated codes such as this one map straight to a page of the same
                    ' name, here 2-07-01.htm.
                    Case "2-07-01"                  '創市際發票
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-07-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-08"                  '修改銷貨單商品參數/單據參數
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-08.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-08-2-1"                  '銷貨單異動紀錄
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-08-2-1.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-08-2-2"                  '取消消費紀錄
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-08-2-2.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-08-3-1"                  '取消消費紀錄
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-08-3-1.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-08-3-2"                  '查詢禮券未消費狀況
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-08-3-2.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "2-09"                  '銷貨單重印
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "2-09.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' B32 through B35 map to 3-02 to 3-05, and B41 through B44 below map to 4-01
                    ' to 4-04.
                    Case "B32"                  '帳款入帳作業
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "3-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B33"                  '調整庫存設定作業
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "3-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B34"                  '投資列表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "3-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B35"                  '項目耗用作業
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "3-05.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B41"                  '設定款項列印項目與樣式
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "4-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B42"                  '商品耗用明細
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "4-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B43"                  '類別/商品列表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "4-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B44"                  '商品庫存詳細資料
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "4-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "4-05"                  '商品銷售排行表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "4-05.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "4-06"                  '商品銷售月報表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "4-06.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "4-07"                  '商品條修碼重建
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "4-07.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' B53 maps to 5-03.htm, following the digit pattern.
                    Case "B53"                  '日結算作業
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "5-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' B24 maps to 7-02.htm, so its page name does not come from its digits.
                    Case "B24"                  '帳價表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "7-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B25"                  '零用(帳)金登錄
                        ' Same page as frmOtherDS_0 above, so two different codes lead to one help
                        ' page.
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "7-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B26"                  '零用(帳)金報表
                        ' Same page as prnIncomeStatement above.
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "7-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B81"                  '絕對補貨日報表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B82"                  '銷貨明細表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B83"                  '行銷統計表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B84"                  '銷貨日報表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B85"                  '每月收支表計算
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-05.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' Sub-topic codes keep their full dashed form in the page name, so "8-05-01-1"
                    ' opens 8-05-01-1.htm, next to B85's 8-05.htm.
                    Case "8-05-01-1"                  '每月收支表計算
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-05-01-1.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "8-05-01-2"                  '每月收支表計算
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-05-01-2.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B89"                  '收據項目寫入帳款
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-09.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B91"                  '銷售資料整合
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B92"                  '銷售資料月新增明細表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B93"                  '資料刪除區
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B94"                  '銷售資料備份與還原
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B95"                  '資料修復
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-05.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B96"                  '載入銷售資料完成
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-06.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B99"                  '帳號密碼及密鎖設定
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-09.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' Three-digit B codes split as one section digit plus a two-digit item: B910
                    ' becomes 9-10.htm, B911 becomes 9-11.htm.
                    Case "B910"                  '資料更新
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-10.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B911"                  '快速鍵設定
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-11.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B912"                  '廠商資料
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-12.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "B913"                  '條碼設定
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-13.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "9-13-1"                  '條碼設定
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-13-1.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "9-14"                  '提示設定
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-14.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "9-15"                  '備份資料
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-15.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "9-16"                  '自動新增排程設定
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "9-16.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "10-01"                  ' 新增低於成本原因檔
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "10-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "10-02"                  '修改低於成本銷售商品
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "10-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "10-03"                  '低於成本銷售商品查詢
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "10-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "10-04"                  '低於成本銷售商品列印
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "10-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "10-05"                  '低於成本銷售結存情況
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "10-05.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "10-06"                  '低於成本銷售商品明細
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "10-06.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "10-07"                  '低於成本銷售商品列印
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "10-07.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "10-08"                  ' 低於成本銷售明細調整
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "10-08.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "11-01"                  ' 商品銷售總計統計表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "11-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "11-02"                  ' 商品銷售分時統計表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "11-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "11-03"                  ' 商品銷售時段統計表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "11-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-01"                  ' 商品進貨明細表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-01-1"                  '商品進貨明細列印
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-01-1.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-02"                  ' 輸入進貨明細商品
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-02-1"                  ' 輸入進貨明細商品
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-02-1.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-03"                  ' 輸入商品壓碼條
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-03.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-04"                  ' 刪除商品進貨資料
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-04.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-05"                  ' 刪除商品進貨資料
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-05.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-06"                  ' 刪除商品進貨資料
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-06.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "12-07"                  ' 輸入商品壓碼條商品庫存異動紀錄
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "12-07.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "13-01"                  ' 會員卡新增
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "13-01.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)

                    Case "13-02"                  ' 會員異動紀錄
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "13-02.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' The page name adds a hyphen the code lacks, so B00 opens B-00.htm.
                    Case "B00"                  '會員禮券列印項目設定
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "B-00.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)

                    ' The report-screen cases map to 8-06, 8-07, 8-08 and 8-15.
                    Case "prnInvtry".ToUpper                       '盤點表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-06.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "prnItemSaleMoth".ToUpper                       '商品銷售月報表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-07.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "prnItemList".ToUpper         '商品條碼設定表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-08.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    Case "prnItemInMoney".ToUpper         '商品進貨成本明細表
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "8-15.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)

                    ' This case skips get_webdata and opens a path under Fun_Days.pubhttpMain
                    ' directly, with "02/" appended.
                    Case "0-2"             '訂閱信箱查詢
                        GetWeb(Fun_Days.pubhttpMain & "02/", False)
                    Case "frmCheckImage".ToUpper            '系統參數設定 - 匯入中心
                        strhttp = get_webdata(Fun_Days.cHttpHelp & "0-09.htm", "<a href=" & Chr(34), Chr(34) & " target=")
                        GetWeb(strhttp, False)
                    ' This is the only case that changes the window title. It sets the title
                    ' through fw before opening systemMsg.aspx under pubhttpMain.
                    Case "sysMsg".ToUpper  '系統公告
                        Me.Text = fw("系統公告")
                        GetWeb(Fun_Days.pubhttpMain & "systemMsg.aspx", False)
                    ' Like "0-2", this opens a pubhttpMain sub-path directly, here "04/".
                    Case "0-4"             '訂閱中心
                        GetWeb(Fun_Days.pubhttpMain & "04/", False)

                    ' From here on, the strings are joined with + instead of &, with the same
                    ' markers and the same hand-off to GetWeb.
                    Case "P-01"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-02"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-02.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-02-1"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-02-1.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-02-2"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-02-2.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-02-3"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-02-3.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-02-4"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-02-4.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-02-5"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-02-5.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-02-6"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-02-6.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)

                    Case "P-03"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-03.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-04"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-04.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-05"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-05.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-06"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-06.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-09"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-09.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "P-06-1"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "P-06-1.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)

                    Case "H-01"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "H-01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "H-02"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "H-02.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "H-03"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "H-03.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "H-04"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "H-04.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    ' B25-01 keeps its code as the page name, unlike B25, which maps to 7-01.htm.
                    Case "B25-01"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "B25-01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "8-01-1"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "8-01-1.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "8-01-2"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "8-01-2.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "8-01-3"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "8-01-3.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "B-05"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "B-05.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "14-01"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "14-01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "14-02"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "14-02.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "14-03"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "14-03.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "14-04"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "14-04.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "14-05"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "14-05.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "14-06"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "14-06.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "14-07"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "14-07.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "14-08"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "14-08.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)

                    Case "15-01"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "15-01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "B-01-1"
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "B-01-1.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    ' The label upper-cases to "BN01", so "bn01", "Bn01" and "BN01" all open
                    ' BN01.htm.
                    Case "bn01".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "BN01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)

                    Case "an01".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "AN01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    ' These N codes are already upper case, so ToUpper leaves the labels
                    ' unchanged. The numbers skip values, and only the listed ones have a case.
                    Case "N01".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N04".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N04.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N05".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N05.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N07".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N07.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N08".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N08.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N11".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N11.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N12".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N12.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N13".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N13.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N14".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N14.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N16".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N16.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N17".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N17.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N18".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N18.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N19".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N19.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N20".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N20.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N21".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N21.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N22".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N22.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N28".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N28.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "N32".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "N32.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    ' The ACC00 to ACC03 codes follow the same pattern, with the page name equal
                    ' to the code.
                    Case "ACC00".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "ACC00.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "ACC01".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "ACC01.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "ACC02".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "ACC02.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                    Case "ACC03".ToUpper
                        strhttp = get_webdata(Fun_Days.cHttpHelp + "ACC03.htm", "<a href=" + Chr(34), Chr(34) + " target=")
                        GetWeb(strhttp, False)
                End Select

            End If

        Catch ex As Exception
            ' The Finally block still runs before this False is returned, so the form is disposed
            ' on failure too.
            Return False
        Finally
            ' Runs on every exit path after the page hand-off. Once gHelp returns, this instance
            ' is disposed, and using it again, for example by calling Show, raises
            ' ObjectDisposedException.
            Dispose()
        End Try
        ' Reached on the normal path, including when the Select finds no matching code.
        Return True
    End Function
    ''' <summary>
    ''' Prefixes the title with the form's Name in brackets when titletype is true. For example, a
    ''' Name of frmHelp and a Text of Help gives "[frmHelp]Help", with no space added.
    ''' </summary>
    Private Sub frmHelp_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = IIf(titletype, "[" & Me.Name & "]", "") & Me.Text
        ' The icon comes from AppFromIcon at each load.
        Me.Icon = AppFromIcon()
    End Sub
    ''' <summary>
    ''' Width recorded at the first non-minimized resize. Zero means no baseline has been taken yet,
    ''' and this handler only writes it in that first branch.
    ''' </summary>
    Private PrevResizeX As Long = 0
    ''' <summary>
    ''' Height paired with PrevResizeX. It is set in the same step and compared against in the same
    ''' test.
    ''' </summary>
    Private PrevResizeY As Long = 0
    ''' <summary>
    ''' Asks SubAutoFromX to adjust the form only after a noticeable size change, so small drags do
    ''' not trigger it on every event.
    ''' </summary>
    Private Sub frmHelp_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' A minimized window reports a tiny size, so minimized events are ignored. Otherwise that
        ' size could become the baseline or count as a large change.
        If Me.WindowState <> FormWindowState.Minimized Then
            ' The first qualifying resize only records the size. No adjustment happens on that
            ' event.
            If PrevResizeX = 0 Then
                PrevResizeX = Me.Size.Width
                PrevResizeY = Me.Size.Height
            Else
                ' A change counts when either dimension differs by more than 10 pixels from the
                ' stored values. For example, with a baseline of 800x600, a resize to 805x600 does
                ' nothing, while 815x600 gives 15 > 10 and triggers the call.
                If (Math.Abs(Me.PrevResizeX - Me.Size.Width) > 10) Or (Math.Abs(Me.PrevResizeY - Me.Size.Height) > 10) Then
                    ' The stored baseline and this form are passed to SubAutoFromX.
                    Call SubAutoFromX(Me, PrevResizeX, PrevResizeY)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases the form when it closes. The same instance is also disposed at the end of gHelp.
    ''' </summary>
    Private Sub frmHelp_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub


End Class
