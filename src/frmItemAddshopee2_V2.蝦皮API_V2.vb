' Reads a Shopee shop's product list through ShopeeSdkV2 and links each product or model to a
' local product record. fun_讀取蝦皮API_V2 checks the selected shop and an optional creation-date
' window, gets a client, then pages through GetItemList. For each item it fetches base info, and
' it also fetches the model list when the item has models. Each item or model becomes one row: the
' row is added to my_tbitem and is also passed alone, in a scratch table, to mydt2蝦皮API. That
' method finds the local code through TBA171 or fallback searches, then saves the platform info.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ShopeeSDK.CNSC.BASE.ShopAPI
Imports ShopeeSDK.CNSC.Shop.ShopAPI
Imports ShopeeSDK.CNSC.Shopee
Imports ShopeeSdkV2
Imports ShopeeSdkV2.Models.Product.GetItemList
Imports ShopeeSdkV2.Models.Shop
Imports System.Globalization

Partial Public Class frmItemAddshopee2_V2
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Returns True once every page is processed, and False if the user declines a large load or any
  ''' step raises. Failures use Err.Description plus Err.Raise, so the message shown by the Catch is
  ''' the one set just before the raise, including raises from mydt2蝦皮API.
  ''' </summary>
  Private Function fun_讀取蝦皮API_V2(ByVal strDay1 As String, ByVal strDay2 As String) As Boolean

    ' One-row scratch table: it is cleared before each product or model, so mydt2蝦皮API always
    ' reads Rows(0) as the current entry.
    Dim dt_Temp As New DataTable
    dt_Temp.Columns.Add("sn", GetType(System.String))
    dt_Temp.Columns.Add("item_id", GetType(System.String))
    dt_Temp.Columns.Add("item_sku", GetType(System.String))
    dt_Temp.Columns.Add("item_name", GetType(System.String))
    dt_Temp.Columns.Add("variation_id", GetType(System.String))
    dt_Temp.Columns.Add("variation_sku", GetType(System.String))
    dt_Temp.Columns.Add("variation_name", GetType(System.String))
    dt_Temp.Columns.Add("price", GetType(System.String))

    Try


      Dim my商店代號 As Long = 0
      Dim myErr As String = ""

      '----- 檢查畫面上的 蝦皮商店 有選取
      If Fun_Days.Trim(ComboAPID.SelectedValue & "") = "" Then
        ' The shop must be chosen before anything else; with no selection, no client is built and
        ' no API call is made.
        Err.Description = "必須選擇畫面上【蝦皮商店】" & Fun_Days.vbCrLf2 & "才能【取得商品】"
        Err.Raise(1)
      ElseIf ComboAPID.Items.Count <= 0 Then
        myErr = "請先至畫面上方【進階設定】【平台設定】" & Fun_Days.vbCrLf2 & "輸入您的蝦皮商店ID" & Fun_Days.vbCrLf2 & "執行【商店授權】"
        Err.Description = myErr
        Err.Raise(1)
      ElseIf Fun_Days.Trim(ComboAPID.SelectedValue & "") = "" Then
        myErr = "必須選擇畫面上【蝦皮商店】" & Fun_Days.vbCrLf2 & "才能【取得商品】"
        Err.Description = myErr
        Err.Raise(1)
      Else
        ' The combo value goes through DEC_X before CLng, and the resulting shop id is used for
        ' the token request and for every TBA171 lookup.
        my商店代號 = CLng(Fun_App.DEC_X(ComboAPID.SelectedValue))
        my商店號碼 = my商店代號.ToString '20210324
      End If

      Dim objclient As ShopeeSdkV2.Client = Nothing
      ' objclient stays Nothing unless this returns True, so the raise keeps later calls from
      ' running on a null client.
      If Not fun_蝦皮AsscessToken(objclient, pub_E蝦皮_EZID_V2, my商店代號, pub_E蝦皮_EZkey_V2, myErr) Then
        Err.Description = myErr
        Err.Raise(1)
      End If

      '----- 過濾資料建立筆數
      Dim n開始頁 As Integer = 0
      Dim n商品序 As Integer = 0
      '-- 建立日期 過濾使用 unix timestamp
      Dim strDate1 As String = ""
      Dim n建立開始日期 As Long = 0
      Dim n建立終止日期 As Long = 0


      ' -------------- 取得API 逐一更新到我們程式資料庫內
      Dim d筆數 As Decimal = 0

      Dim obj物件 As New ShopeeSdkV2.Models.Product.GetItemList.GetItemListResponse
      '建立 listEnumItemStatus
      Dim listEnumItemStatus As New List(Of ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus)

      ' The parameters only decide whether date filtering happens; the dates that are validated
      ' and converted are read from Day1 and Day2.
      If strDay1.Trim <> "" And strDay2.Trim <> "" Then   '順序為由舊至新
        '-- 建立日期 過濾使用 unix timestamp

        '檢查是否為日期時間
        If IsDate(Day1.Text) = False Then
          ' IsDate must pass before the CDate calls below, or they would throw with a system
          ' message instead of this one.
          Err.Description = "日期格式請輸入正確"
          Err.Raise(1)
        End If
        If IsDate(Day2.Text) = False Then
          Err.Description = "日期格式請輸入正確"
          Err.Raise(1)
        End If

        '這邊增加檢查篩選時間是否有超過15天，15是蝦皮API的上限
        If Math.Abs(DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text))) >= 15 Then
          ' Inclusive day gap example: Day1 on the 1st and Day2 on the 15th gives 14 and is
          ' accepted; Day2 on the 16th gives 15 and is rejected.
          Err.Description = "【蝦皮官方】規範,日期區間最大 15 天"
          Err.Raise(1)
        End If

        '這邊再增加檢查開始時間不能大於結束時間，小於0就代表結束時間大於開始時間
        If DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text)) < 0 Then
          Err.Description = "日期區間 終止小於起始日"
          Err.Raise(1)
        End If

        '修正時間轉換的錯誤
        strDate1 = Date.Parse(Day1.Text).ToString("yyyy/MM/dd 00:00:00", CultureInfo.InvariantCulture)
        ' The end of the window is 23:59:59 of the last day, so items created at any time on Day2
        ' are included.
        Dim strDate2 As String = Date.Parse(Day2.Text).ToString("yyyy/MM/dd 23:59:59", CultureInfo.InvariantCulture)

        n建立開始日期 = ToUnixTime(strDate1) '為了取得指定區間資料  順序為由舊至新
        n建立終止日期 = ToUnixTime(strDate2) '為了取得指定區間資料  順序為由舊至新

      Else
        ' Zero for both bounds is the marker, tested below, for calling GetItemList without a time
        ' range.
        n建立開始日期 = 0
        n建立終止日期 = 0
      End If

      '建立 listEnumItemStatus
      Select Case ComboItemType.SelectedValue
        ' Unknown or empty selections fall back to the normal-status filter.
        Case "A"
          listEnumItemStatus.Add(EnumItemStatus._NORMAL)
        Case "B"
          listEnumItemStatus.Add(EnumItemStatus._BANNED)
        Case "C"
          listEnumItemStatus.Add(EnumItemStatus._DELETED)
        Case "D"
          listEnumItemStatus.Add(EnumItemStatus._UNLIST)
        Case Else
          listEnumItemStatus.Add(EnumItemStatus._NORMAL)
      End Select

      ' This first call only reads total_count for the size check and progress bar; the loop below
      ' requests offset 0 again.
      If n建立開始日期 = 0 And n建立終止日期 = 0 Then
        obj物件 = objclient.GetItemList(listEnumItemStatus, n開始頁, 100, Nothing, Nothing)
      Else
        obj物件 = objclient.GetItemList(listEnumItemStatus, n開始頁, 100, n建立開始日期, n建立終止日期)
      End If

      If CDBL_X(obj物件.response.total_count) >= 200 Then
        ' MsgBox_fw returning 7 (No) aborts with False, and Finally still resets the progress
        ' controls. At 200 items or more, the user must confirm because model rows can multiply
        ' the count.
        If CDbl(CStr(MsgBox_fw("【主商品】資料筆數總共 " & obj物件.response.total_count & " 筆,資料數過多" & Fun_Days.vbCrLf2 & "含規格商品，建立將超過" & obj物件.response.total_count & "筆" & Fun_Days.vbCrLf2 & "建議使用建立日期過濾" & Fun_Days.vbCrLf2 & "是否繼續執行?", MsgBoxStyle.YesNo, Fun_Days.PuMsgHand))) = 7 Then
          Return False
        End If
      ElseIf CDBL_X(obj物件.response.total_count) = 0 Then
        Err.Description = "此條件下!!蝦皮官網無資料可讀取!!"
        Err.Raise(1)
      End If
      '------
      If Panel2.Visible = False Then
        Panel2.Visible = True
        Label14.Text = obj物件.response.total_count
        ' Maximum is set one above the item count, so the per-item increments stay within range.
        ProgressBar1.Maximum = obj物件.response.total_count + 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        Application.DoEvents()
      End If
      '------
      Dim n次數 As Integer = 0
      ' mystrA01_In and my_tbitem hold results for the whole run, so they are reset here before
      ' the first page.
      mystrA01_In = ""

      my_tbitem.Clear()

      ' The loop ends through has_next_page below; the numeric bound is only a ceiling.
      Do While n開始頁 <= 99999999

        If n建立開始日期 = 0 And n建立終止日期 = 0 Then
          obj物件 = objclient.GetItemList(listEnumItemStatus, n開始頁, 100, Nothing, Nothing)
        Else
          obj物件 = objclient.GetItemList(listEnumItemStatus, n開始頁, 100, n建立開始日期, n建立終止日期)
        End If

        For jj As Integer = 0 To obj物件.response.item.Count - 1 '為 GetItemListResponse item 裡面有資料

          Dim strA01 As String = ""
          ' GetItemBaseInfo takes a list, but a new one-element list is built per item, so
          ' item_list(0) below is always that item.
          Dim item_list As New List(Of Long)

          item_list.Add(obj物件.response.item(jj).item_id)

          n商品序 = n商品序 + 1

          Label11.Text = n商品序
          Application.DoEvents()

          Dim iteb_objresponse As New ShopeeSdkV2.Models.Product.GetItemBaseInfo.GetItemBaseInfoResponse
          iteb_objresponse = objclient.GetItemBaseInfo(item_list, Nothing, Nothing)


          Dim n價格 As Double = 0 '--- 預設沒資料寫入0元

          ' If base info comes back empty, the item adds no rows but still moves the progress bar.
          If iteb_objresponse.response.item_list.Count > 0 Then  ' 為 GetItemBaseInfoResponse item 裡面有資料

            ' Items without models get one row with variation_id "0", which mydt2蝦皮API later
            ' treats as a main-product row.
            If iteb_objresponse.response.item_list(0).has_model = False Then
              '---------無規格的商品
              Dim dr_myAPI2 As DataRow = dt_Temp.NewRow
              d筆數 = d筆數 + 1

              n價格 = 0 '--- 預設沒資料寫入0元

              If iteb_objresponse.response.item_list(0).price_info.Count > 0 Then
                ' Price is the original_price of the first price entry, or 0 when there is none.
                n價格 = CDBL_X(iteb_objresponse.response.item_list(0).price_info(0).original_price)
              End If
              '---------

              dt_Temp.Clear()

              ' The row was created before dt_Temp.Clear, but it is only added after the clear, so
              ' the table ends with just this row.
              dr_myAPI2("sn") = n商品序
              dr_myAPI2("item_id") = iteb_objresponse.response.item_list(0).item_id
              dr_myAPI2("item_sku") = iteb_objresponse.response.item_list(0).item_sku
              dr_myAPI2("item_name") = iteb_objresponse.response.item_list(0).item_name
              dr_myAPI2("variation_id") = "0" '' 規格為0表示只有一項   必須加入
              dr_myAPI2("variation_sku") = "" '' 沒有規格sku
              dr_myAPI2("variation_name") = ""
              dr_myAPI2("price") = n價格.ToString

              dt_Temp.Rows.Add(dr_myAPI2)

              ' my_tbitem receives the same values and keeps every row of the run, while dt_Temp
              ' is discarded per entry.
              Dim dr_APIItem As DataRow = my_tbitem.NewRow
              dr_APIItem("sn") = n商品序
              dr_APIItem("item_id") = iteb_objresponse.response.item_list(0).item_id
              dr_APIItem("item_sku") = iteb_objresponse.response.item_list(0).item_sku
              dr_APIItem("item_name") = iteb_objresponse.response.item_list(0).item_name
              dr_APIItem("variation_id") = "0"
              dr_APIItem("variation_sku") = ""
              dr_APIItem("variation_name") = ""
              dr_APIItem("price") = n價格.ToString '沒有變動規格一定是0
              my_tbitem.Rows.Add(dr_APIItem)

              '--- 讀商品
              mydt2蝦皮API(dt_Temp, strA01, my商店代號)

              '---20250506 改
              If mystrA01_In.Trim = "" Then
                ' Each code returned through strA01 is formatted by SqlInsert, and a comma goes in
                ' front of every code except when the list is still empty.
                mystrA01_In &= String.Format("{0}", Fun_Days.SqlInsert(strA01))
              Else
                mystrA01_In &= String.Format(",{0}", Fun_Days.SqlInsert(strA01))
              End If

            Else
              'item_id
              Dim obj_response As New ShopeeSdkV2.Models.Product.GetModelList.GetModelListResponse
              ' The model list also carries tier_variation, which is used to turn each model's
              ' tier_index into option names.
              obj_response = objclient.GetModelList(iteb_objresponse.response.item_list(0).item_id)

              '--------有規格的商品
              Panel22.Visible = True
              LabList1.Text = "0"
              LabList2.Text = obj_response.response.model.Count
              ProgressBar2.Maximum = obj_response.response.model.Count + 1
              ProgressBar2.Minimum = 0
              ProgressBar2.Value = 0
              Application.DoEvents()
              '-----
              For ii As Integer = 0 To obj_response.response.model.Count - 1

                d筆數 = d筆數 + 1

                Dim strvName As String = "" '單檔 規格
                Dim strvName1 As String = "" '-- 第1規格 name
                Dim strvName2 As String = "" '-- 第2規格 name

                Dim modelinfo = New ShopeeSdkV2.Models.Product.GetModelList.GetModelListResponse._Response._Model

                modelinfo = obj_response.response.model(ii)
                Try
                  ' tier_index(k) selects an option within tier k; only the first two tiers are
                  ' read, and an index error leaves whatever names were already set.
                  For vvv As Integer = 0 To modelinfo.tier_index.Count - 1
                    Select Case vvv
                      Case 0 '---第1規格 name
                        strvName1 = obj_response.response.tier_variation(vvv).option_list(modelinfo.tier_index(vvv)).option
                      Case 1 '---第2規格 name
                        strvName2 = obj_response.response.tier_variation(vvv).option_list(modelinfo.tier_index(vvv)).option
                    End Select
                  Next
                Catch ex As Exception

                End Try

                '-------
                strvName = strvName1
                ' Example: options "Red" and "L" give "Red,L". If only the second tier is set, the
                ' name stays empty because it starts from tier one.
                If strvName.Trim <> "" AndAlso strvName2.Trim <> "" Then strvName = strvName & "," & strvName2


                n價格 = 0
                ' A model's price comes from its own first price_info entry, not from the parent
                ' item.
                If modelinfo.price_info.Count > 0 Then
                  n價格 = CDBL_X(modelinfo.price_info(0).original_price)
                End If

                dt_Temp.Clear()
                ' Each model row carries the parent item's id, sku and name, plus its own
                ' model_id, model_sku and combined option name.
                Dim dr_myAPI2 As DataRow = dt_Temp.NewRow
                dr_myAPI2("sn") = n商品序
                dr_myAPI2("item_id") = iteb_objresponse.response.item_list(0).item_id
                dr_myAPI2("item_sku") = iteb_objresponse.response.item_list(0).item_sku
                dr_myAPI2("item_name") = iteb_objresponse.response.item_list(0).item_name
                dr_myAPI2("variation_id") = modelinfo.model_id
                dr_myAPI2("variation_sku") = modelinfo.model_sku
                dr_myAPI2("variation_name") = strvName
                dr_myAPI2("price") = n價格.ToString

                dt_Temp.Rows.Add(dr_myAPI2)

                Dim dr_APIItem As DataRow = my_tbitem.NewRow
                dr_APIItem("sn") = n商品序
                dr_APIItem("item_id") = iteb_objresponse.response.item_list(0).item_id
                dr_APIItem("item_sku") = iteb_objresponse.response.item_list(0).item_sku
                dr_APIItem("item_name") = iteb_objresponse.response.item_list(0).item_name
                dr_APIItem("variation_id") = modelinfo.model_id
                dr_APIItem("variation_sku") = modelinfo.model_sku
                dr_APIItem("variation_name") = strvName
                dr_APIItem("price") = n價格.ToString

                my_tbitem.Rows.Add(dr_APIItem)

                '--- 讀商品
                mydt2蝦皮API(dt_Temp, strA01, my商店代號)

                '---20250506 改
                If mystrA01_In.Trim = "" Then
                  mystrA01_In &= String.Format("{0}", Fun_Days.SqlInsert(strA01))
                Else
                  mystrA01_In &= String.Format(",{0}", Fun_Days.SqlInsert(strA01))
                End If

                Try
                  ' Errors from going past Maximum are swallowed so that a progress bar can't stop
                  ' the import.
                  ProgressBar2.Value = ProgressBar2.Value + 1
                Catch ex As Exception

                End Try
                '-----
                LabList1.Text = ii + 1
                ' Events are pumped only on even values, which roughly halves the DoEvents calls
                ' for items with many models.
                If ProgressBar2.Value Mod 2 = 0 Then Application.DoEvents()
              Next
              '-----
              ProgressBar2.Maximum = 0
              ProgressBar2.Minimum = 0
              ProgressBar2.Value = 0
              Panel22.Visible = False
              Application.DoEvents()
              '-----------
            End If
          End If

          '-----
          n次數 = n次數 + 1
          Try
            ProgressBar1.Value = ProgressBar1.Value + 1
          Catch ex As Exception

          End Try
          Label11.Text = n次數.ToString
          Application.DoEvents()

        Next

        ' The offset moves by the page size of 100 requested in each GetItemList call.
        n開始頁 = n開始頁 + 100 '--- 下一頁的計算

        ' has_next_page from the page just processed decides whether another request is made.
        If obj物件.response.has_next_page = False Then Exit Do

      Loop

    Catch ex As Exception

      ' Because failures are raised through Err, Err.Description holds the message set just before
      ' the raise.
      Fun_Days.MsgBox_fw(Err.Description) '有顯示系統訊息
      Return False

    Finally
      ' Runs on success, on failure and on the user's early Return False, so both panels are
      ' always hidden afterwards.
      ProgressBar1.Maximum = 0
      ProgressBar1.Minimum = 0
      ProgressBar1.Value = 0
      Panel2.Visible = False
      Panel22.Visible = False

    End Try

    ' Reached only when the Try completes without returning.
    Return True

  End Function

  ''' <summary>
  ''' Finds the local product code for the single row in bydt_APIItem and saves platform info for
  ''' it. Errors are raised to the caller, and the platform code comes back in ref平台商品碼, which is
  ''' empty until the save succeeds.
  ''' </summary>
  Private Sub mydt2蝦皮API(ByVal bydt_APIItem As DataTable, ByRef ref平台商品碼 As String, ByVal long平台帳號 As Long)
    '抓取sku用來關聯商品編號

    Dim strCode As String

    '------
    Dim myErr As String = ""

    '---商品相關
    Dim StrB01 As String = "" '-- 商品貨號 item_sku
    Dim StrC01 As String = "" '-- 名稱
    Dim StrC02 As String = "" '-- 規格 variation_id
    Dim StrC03 As String = "" '-- 品名規格說明 PART,variation
    Dim strC04 As String = "" '-- 內容
    Dim strC05 As String = "" '-- 2: 分類 

    Dim strC12 As String = ""  '蝦皮 規格 特徵sku

    Dim cds價格 As New DataTable
    Dim tmpC02 As String = ""
    Dim tmpC03 As String = ""

    Dim strA171 As String = ""
    Dim strB171 As String = ""
    Dim strC171 As String = ""  '20250511 

    ref平台商品碼 = ""

    ' item_id is read twice: strC05 is passed to the searches, while tmpC02 is the TBA171 key and
    ' may be blanked further down.
    strC05 = Fun_Days.Trim(bydt_APIItem.Rows(0)("item_id"))   ' item_id
    tmpC03 = Fun_Days.Trim(bydt_APIItem.Rows(0)("item_name"))  '20250511 item_name 改為存A11長名稱備用
    tmpC02 = Fun_Days.Trim(bydt_APIItem.Rows(0)("item_id"))  '20230925 改主檔conduct備註儲存蝦皮item_id  

    ' variation_id "0" marks a main product; any other value is a model id.
    StrC02 = Fun_Days.Trim(bydt_APIItem.Rows(0)("variation_id"))  '20210324 用識別是商品品號或規格品號
    StrC03 = Fun_Days.Trim(bydt_APIItem.Rows(0)("variation_name"))  '規格名稱
    StrB01 = Fun_Days.Trim(bydt_APIItem.Rows(0)("item_sku"))  '商品貨號

    Dim str特征sku As String = Fun_Days.Trim(bydt_APIItem.Rows(0)("variation_name"))
    strC12 = Fun_Days.Trim(bydt_APIItem.Rows(0)("variation_sku"))  '規格 特徵sku

    Dim strSQL As String = ""
    Dim dt_TBA171 As New DataTable
    ' Mapping lookup: a row matching item id, variation id, the "shopee" platform and this shop
    ' account gives the linked product in C01.
    strSQL = " select a.A01,a.C01,b.C01 as ItemName from TBA171 a left join TBA011 b on a.C01=b.A01"
    strSQL &= String.Format(" where a.C02={0}", SqlInsert(tmpC02))
    strSQL &= String.Format(" and a.C03={0}", SqlInsert(StrC02))
    strSQL &= String.Format(" and a.C13={0}", SqlInsert("shopee"))  '平台
    strSQL &= String.Format(" and a.C14={0}", SqlInsert(CStr(long平台帳號))) '平台帳號代碼


    '取資料庫商品主件檔建資料
    dt_TBA171 = AdoConn1.GetDataTable(AdoConn1, strSQL, myErr)

    ' A database error stops the whole import through the caller's Catch.
    If myErr.Trim <> "" Then
      Err.Description = myErr
      Err.Raise(1)
    End If

    ' A match counts only if its C01 is non-blank; otherwise the fallback searches below still
    ' run.
    If dt_TBA171.Rows.Count > 0 Then
      '-----抓取平台帳號與商品編號
      If Fun_Days.Trim(dt_TBA171.Rows(0).Item("C01") & "") <> "" Then
        strA171 = Fun_Days.Trim(dt_TBA171.Rows(0).Item("C01") & "")
      End If
    End If

    dt_TBA171.Clear()

    '------------溯源搜尋  商品貨號
    If strA171.Trim = "" AndAlso StrB01.Trim <> "" Then
      ' First fallback: item_sku is processed by fun_代碼加工_符號_蝦皮API and then searched; a hit fills
      ' strA171, which skips the later searches.
      strCode = StrB01
      fun_代碼加工_符號_蝦皮API(myInfileFlag, strCode)
      fun_myGet_Item_蝦皮API("", "", strCode, strC05, "", "", strA171, strB171, strC171, "")
    End If

    '------------溯源搜尋  規格 特徵sku
    If strA171.Trim = "" AndAlso strC12.Trim <> "" Then
      ' Second fallback: the model_sku is processed the same way, and it is tried only when the
      ' item sku found nothing.
      strCode = strC12
      fun_代碼加工_符號_蝦皮API(myInfileFlag, strCode)
      fun_myGet_Item_蝦皮API("", "", strCode, strC05, "", "", strA171, strB171, strC171, "")
    End If

    ' Last fallback searches by the processed item_id, with arguments that differ for main
    ' products and models.
    If strA171.Trim = "" Then  '是空白才需要掉起函數
      strCode = strC05
      fun_代碼加工_符號_蝦皮API(myInfileFlag, strCode)
      '---搜尋主件相關帳號的
      If StrC02.Trim = "0" Then
        ' For a main product the variation key is cleared and the item id is passed.
        StrC02 = ""
        '-----------溯源搜尋 用品號 碼
        fun_myGet_Item_蝦皮API(tmpC02, tmpC02, strCode, strC05, StrC03, tmpC03, strA171, strB171, strC171, StrC02)
      Else
        ' For a model the item id is cleared and the model id is passed.
        tmpC02 = ""
        '-----------溯源搜尋 用品號 碼
        fun_myGet_Item_蝦皮API(tmpC02, tmpC02, strCode, strC05, StrC03, tmpC03, strA171, strB171, strC171, StrC02)
      End If
    End If

    '------
    Dim ref平台商品碼18 As String = ""
    ' Saves with whatever codes were found, even if they are blank, and a False result raises with
    ' the returned message.
    If up_平台資訊_API_ITEMAll(bydt_APIItem, "shopee", strA171, strB171, strC171, ref平台商品碼18, myErr, long平台帳號) = False Then
      Err.Description = myErr
      Err.Raise(1)
    End If
    ' The caller adds this code to mystrA01_In.
    ref平台商品碼 = ref平台商品碼18

  End Sub

  ''' <summary>
  ''' Type "A" hides the item-category column and drops the product-code field from the step
  ''' instructions; other types show the column and ask for the code.
  ''' </summary>
  Private Sub ComboType_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboType.SelectionChangeCommitted
    '20200121 搶貨改直送  Shopee 不用輸入
    If ComboType.SelectedValue & "" = "A" Then
      DataGridView4.Columns(ColEZA01).Visible = False  '項目類別

      GroupBox2.Text = Fun_frmAuto.fw("第3步: 填入黃色區塊的【商品分類】【商品名稱】後，勾選資料，按【匯入EzTooL】 ")

    Else
      DataGridView4.Columns(ColEZA01).Visible = True  '項目類別
      GroupBox2.Text = Fun_frmAuto.fw("第3步: 填入黃色區塊的【商品代碼】【商品分類】【商品名稱】後，勾選資料，按【匯入EzTooL】")
    End If

  End Sub

  ''' <summary>
  ''' Opens a fixed help page through GetWeb when the link is clicked.
  ''' </summary>
  Private Sub LinkLabel1_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    GetWeb("https://www.toolvendor.example/sp_memo.htm", False)

  End Sub

End Class
