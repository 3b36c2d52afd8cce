''' <summary>
''' Builds a table of Shopee items in NORMAL status by paging through the item list, looking up each
''' item's base info and, for items that have models, their model list. It first obtains an
''' access-token client, and every later call goes through that client. Any exception along the way
''' makes the function return False; otherwise it returns True.
''' </summary>
Module Fun_AppExCol

    ''' <summary>
    ''' 取得蝦皮上架中商品與規格清單
    ''' </summary>
    Public Function fun_spDelp(ByVal by_long平台帳號 As Long) As Boolean
        Try
            ' All three columns hold strings; sn is a 1-based running count that continues across
            ' every page.
            Dim dt蝦皮item_list As New DataTable
            Dim int計數器 As Integer = 0
            dt蝦皮item_list.Columns.Add("sn", GetType(String))
            dt蝦皮item_list.Columns.Add("item_id", GetType(String))
            dt蝦皮item_list.Columns.Add("variation_id", GetType(String))

            Dim str取TOKENE原因 As String = ""
            Dim int參數offset As Integer = 0
            Dim client As ShopeeSdkV2.Client = Nothing
            ' The platform account selects which shop's token is fetched; on failure the reason
            ' text becomes the raised error's description.
            If Not fun_蝦皮AsscessToken(client, SeltaLor.Fun_Days.pub_E蝦皮_EZID_V2,
                                 by_long平台帳號, SeltaLor.Fun_Days.pub_E蝦皮_EZkey_V2,
                                 str取TOKENE原因) Then
                Err.Description = str取TOKENE原因
                ' Raising here jumps to the Catch block, so a token failure returns False.
                Err.Raise(1)
            End If

            Dim response As New ShopeeSdkV2.Models.Product.GetItemList.GetItemListResponse

            Dim item_statuses1 As New List(Of ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus)
            item_statuses1.Add(ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus.NORMAL)
            ' This first call at offset 0 is used only to check whether total_count is zero; the
            ' loop below fetches offset 0 again.
            response = client.GetItemList(item_statuses1, int參數offset, 100, 0, Nothing)

            If SeltaLor.Fun_App.CDBL_X(response.response.total_count) <> 0 Then
                ' Items are read in pages of 100; e.g. 250 items are read at offsets 0, 100 and
                ' 200, and has_next_page being false on the third page ends the loop.
                Do While int參數offset <= 99999999
                    response = client.GetItemList(item_statuses1, int參數offset, 100, 0, Nothing)
                    For i行 As Integer = 0 To response.response.item.Count - 1
                        Dim ilst商品供 As New List(Of Long)
                        ilst商品供.Add(response.response.item(i行).item_id)
                        Dim response1 As New ShopeeSdkV2.Models.Product.GetItemBaseInfo.GetItemBaseInfoResponse
                        ' Base info is requested one item at a time by passing a single-element
                        ' list.
                        response1 = client.GetItemBaseInfo(ilst商品供, Nothing, Nothing)

                        If response1.response.item_list.Count > 0 Then
                            ' An item without models yields one row with variation_id "0"; an item
                            ' with models yields one row per model, each carrying its model_id.
                            If response1.response.item_list(0).has_model = False Then
                                int計數器 = int計數器 + 1
                                Dim DR_NewRow As DataRow = dt蝦皮item_list.NewRow
                                DR_NewRow("sn") = int計數器.ToString
                                DR_NewRow("item_id") = response1.response.item_list(0).item_id
                                DR_NewRow("variation_id") = "0"
                                dt蝦皮item_list.Rows.Add(DR_NewRow)
                            Else
                                Dim response2 As New ShopeeSdkV2.Models.Product.GetModelList.GetModelListResponse
                                response2 = client.GetModelList(response1.response.item_list(0).item_id)
                                For m行 As Integer = 0 To response2.response.model.Count - 1
                                    Dim item_model As New ShopeeSdkV2.Models.Product.GetModelList.GetModelListResponse._Response._Model
                                    item_model = response2.response.model(m行)

                                    int計數器 = int計數器 + 1
                                    Dim DR_NewRow As DataRow = dt蝦皮item_list.NewRow
                                    DR_NewRow("sn") = int計數器.ToString
                                    DR_NewRow("item_id") = response1.response.item_list(0).item_id
                                    DR_NewRow("variation_id") = item_model.model_id
                                    dt蝦皮item_list.Rows.Add(DR_NewRow)
                                Next
                            End If
                        End If
                    Next

                    int參數offset = int參數offset + 100
                    ' This check comes after the page's rows are added and the offset is advanced,
                    ' so the last page is fully recorded before the loop exits.
                    If response.response.has_next_page = False Then Exit Do
                Loop

                For n行 As Integer = 0 To dt蝦皮item_list.Rows.Count - 1
                Next
            End If
        Catch ex As Exception
            ' Any exception, whether from an SDK call or from reading a missing part of a
            ' response, ends here with False.
            Return False
        End Try
        Return True
    End Function
End Module
