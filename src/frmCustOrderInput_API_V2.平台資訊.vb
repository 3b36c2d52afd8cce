' Maps one order line item from a Shopee v2 order-detail response to a product row in table
' TBA171. The row is keyed by item_id, model_id and the platform code passed in. Inside one
' transaction on the shared Fun_Days.AdoConn1 command, it either updates only the changed columns
' of an existing row or generates a new code. For a new code it inserts a TBA171 row and a fresh
' TBA172 row with zero quantities. The row's code goes back through ref系統平台商品編碼; on failure
' everything is rolled back, the message goes to referrmsg and False is returned.
Imports ShopeeSdkV2
Imports ShopeeSdkV2.Models

Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after the commit succeeds. refEz商品ID is read here and written to column
    ''' C01, and ref系統平台商品編碼 receives the TBA171 A01 code of the matched or new row.
    ''' </summary>
    Private Function up_平台資訊_V2(ByVal orderItem_V2 As ShopeeSdkV2.Models.Order.GetOrderDetail.GetOrderDetailResponse._Response.Order.Item _
                                    , ByVal by平台代碼 As String, ByVal by商店號碼 As String _
                                    , ByRef refEz商品ID As String _
                                    , ByRef refEz商品名稱 As String _
                                    , ByRef refEz組合品 As String _
                                    , ByRef ref系統平台商品編碼 As String _
                                    , ByRef referrmsg As String, long平台帳號 As Long) As Boolean

        Dim strExc1 As String
        Dim dt1 As DataTable

        Dim str欄位1 As String
        Dim strSql As String

        Dim dec價格 As Decimal
        Dim dec折扣價格 As Decimal

        Dim by_orders_item_id As String
        Dim by_item_id As String   '''因為跟model_id不同所以我加的by_
        Dim by_Ezitemname1 As String
        Dim by_Ezitemname2 As String
        Dim by_Ezitemname As String
        Dim by_Ezitemsku As String
        Dim by_平台代碼 As String

        referrmsg = ""

        strExc1 = ""
        str欄位1 = ""
        strSql = ""
        '''-----算出Ezitemname
        '''取出來時是1或2要組成(訂單商品名稱_訂單商品規格)
        by_orders_item_id = Fun_Days.Trim(orderItem_V2.item_id)
        ' model_id is kept in by_item_id; together with item_id and the by平台代碼 parameter it forms
        ' the lookup key (C03, C02, C13).
        by_item_id = Fun_Days.Trim(orderItem_V2.model_id)

        by_Ezitemname1 = ""
        ' Each text value is cut to at most 255 characters; Strings.Left returns the whole string
        ' when it is shorter.
        by_Ezitemname2 = Strings.Left(Fun_Days.Trim(orderItem_V2.model_name), 255)
        ' by_平台代碼 holds the item_sku and is written to C08, which is different from the by平台代碼
        ' parameter that is matched against and written to C13.
        by_平台代碼 = Strings.Left(Fun_Days.Trim(orderItem_V2.item_sku).Trim, 255)
        by_Ezitemsku = Strings.Left(Fun_Days.Trim(orderItem_V2.model_sku), 255)
        by_Ezitemname = ""
        dec折扣價格 = Fun_App.DEC_X(orderItem_V2.model_discounted_price)
        dec價格 = Fun_App.DEC_X(orderItem_V2.model_original_price)

        ' Example: item_name "T-shirt" and model_name "Red,L" give by_Ezitemname "T-shirt_Red,L"
        ' and by_Ezitemname1 "T-shirt". With an empty model_name, both are "T-shirt". The 255 cut
        ' is applied after joining, so a long item name can push the model part out.
        If Fun_Days.Trim(orderItem_V2.model_name) <> "" Then
            by_Ezitemname1 = Strings.Left(Fun_Days.Trim(orderItem_V2.item_name), 255)
            by_Ezitemname = Strings.Left(Fun_Days.Trim(orderItem_V2.item_name) _
                & "_" & Fun_Days.Trim(orderItem_V2.model_name), 255)
        Else
            by_Ezitemname1 = Strings.Left(Fun_Days.Trim(orderItem_V2.item_name), 255)
            by_Ezitemname = Strings.Left(Fun_Days.Trim(orderItem_V2.item_name), 255)
        End If
        '----這個是啟用一個新的
        Fun_Days.AdoConn1.objCmd.Transaction = Fun_Days.AdoConn1.Cn.BeginTransaction

        Try

            ''1.折扣價格等於0 改用原價
            If Fun_App.CDBL_X(dec折扣價格) = 0 Then
                dec折扣價格 = dec價格
            End If
            '''EZtransaction先查一下這筆資料是不是已經存在過
            strSql = " select A01,C01,C07,C08,C09,C10,C11,C14 from TBA171 "
            strSql = strSql + String.Format(" where C02={0}", Fun_Days.SqlInsert(by_orders_item_id, False))
            strSql = strSql + String.Format(" and C03={0}", Fun_Days.SqlInsert(by_item_id, False))
            strSql = strSql + String.Format(" and C13={0}", Fun_Days.SqlInsert(by平台代碼, False))

            dt1 = New DataTable
            dt1 = Fun_Days.AdoConn1.GetDataTable(Fun_Days.AdoConn1, strSql, strExc1)
            ' If several rows match the key, only the first one is compared, updated and returned.
            If dt1.Rows.Count > 0 Then

                'ezcount的update改由寫入蝦皮倉扣後再自已update
                strSql = " update TBA171 set "
                ' str逗號 starts empty and becomes "," after the first changed column, so it
                ' separates the SET items and later tells whether anything changed at all.
                Dim str逗號 As String = ""
                ' C01 is compared case-insensitively after trimming; the other columns are
                ' compared case-sensitively after trimming.
                If Fun_Days.Trim(dt1.Rows(0)("C01")).ToUpper <> Fun_Days.Trim(refEz商品ID).ToUpper Then
                    strSql = strSql + String.Format(str逗號 + " C01={0}", Fun_Days.SqlInsert(refEz商品ID, False))
                    str逗號 = ","
                End If
                If Fun_Days.Trim(dt1.Rows(0)("C07")) <> Fun_Days.Trim(by_Ezitemname1) Then
                    strSql = strSql + String.Format(str逗號 + " C07={0}", Fun_Days.SqlInsert(by_Ezitemname1, False))
                    str逗號 = ","
                End If
                If Fun_Days.Trim(dt1.Rows(0)("C08")) <> Fun_Days.Trim(by_平台代碼) Then
                    strSql = strSql + String.Format(str逗號 + " C08={0}", Fun_Days.SqlInsert(by_平台代碼, False))
                    str逗號 = ","
                End If
                If Fun_Days.Trim(dt1.Rows(0)("C09")) <> Fun_Days.Trim(by_Ezitemsku) Then
                    strSql = strSql + String.Format(str逗號 + " C09={0}", Fun_Days.SqlInsert(by_Ezitemsku, False))
                    str逗號 = ","
                End If
                If Fun_Days.Trim(dt1.Rows(0)("C10")) <> Fun_Days.Trim(by_Ezitemname2) Then
                    strSql = strSql + String.Format(str逗號 + " C10={0}", Fun_Days.SqlInsert(by_Ezitemname2, False))
                    str逗號 = ","
                End If
                If Fun_Days.Trim(dt1.Rows(0)("C11")) <> Fun_Days.Trim(by_Ezitemname) Then
                    strSql = strSql + String.Format(str逗號 + " C11={0}", Fun_Days.SqlInsert(by_Ezitemname, False))
                    str逗號 = ","
                End If
                ' The platform account is compared as its text form, e.g. 12345 against a stored
                ' "12345".
                If Fun_Days.Trim(dt1.Rows(0)("C14")) <> Fun_Days.Trim(long平台帳號.ToString) Then
                    strSql = strSql + String.Format(str逗號 + " C14={0}", Fun_Days.SqlInsert(long平台帳號.ToString, False))
                    str逗號 = ","
                End If


                strSql = strSql + String.Format(" where A01={0}", Fun_Days.SqlInsert(CStr(dt1.Rows(0)("A01")), False))
                ' When no column differs, the UPDATE with an empty SET list is never executed, and
                ' the existing code is still returned below.
                If str逗號.Trim <> "" Then
                    Fun_Days.AdoConn1.objCmd.CommandText = strSql
                    Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                End If

                ref系統平台商品編碼 = Fun_Days.Trim(dt1.Rows(0)("A01"))
            Else
                ''rowid空表新增一個商品規格
                Dim str產生編號 As String = ""
                ' If no new code can be produced, its message is put into Err.Description and
                ' Err.Raise throws into the Catch, so nothing is written.
                If Fun_Appdef.pub_get蝦皮EZItemCode(str產生編號, strExc1) = False Then
                    Err.Description = strExc1
                    Err.Raise(1)
                End If

                ' 26 columns, with the values below in the same order. The numeric values C12, C21
                ' and C22 are passed to SqlInsert with True. C13 gets the platform code parameter,
                ' C14 the account, and C17 the current timestamp.
                str欄位1 = "A01,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10,C11,C12,C13,C14,C15,C16,C17,C18,C19,C20,C21,C22,C23,C24,C25"
                strSql = "insert into TBA171 (" + str欄位1 + ") values("
                strSql = strSql + String.Format("{0}", Fun_Days.SqlInsert(str產生編號, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(refEz商品ID, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(by_orders_item_id, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(by_item_id, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(by_Ezitemname1, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(by_平台代碼, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(by_Ezitemsku, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(by_Ezitemname2, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(by_Ezitemname, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(dec折扣價格.ToString, True))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(by平台代碼, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(long平台帳號.ToString, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(Fun_Days.getDayyyyy_MM_dd_HH_mm_ss, False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))

                strSql = strSql + ")"
                Fun_Days.AdoConn1.objCmd.CommandText = strSql
                Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                ''寫入EZSTOCKCOUNT--TBA172
                strSql = String.Format(" delete from TBA172 where A01={0}", Fun_Days.SqlInsert(str產生編號, False))
                Fun_Days.AdoConn1.objCmd.CommandText = strSql
                Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                str欄位1 = "A01,C01,C02,C03,C04,C05,C06,C07,C08"
                strSql = "insert into TBA172 (" + str欄位1 + ") values("
                strSql = strSql + String.Format("{0}", Fun_Days.SqlInsert(str產生編號, False))
                ' A new stock row starts with all four quantities at zero and C05 at the chosen
                ' price.
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("0", True)) '可預約出貨庫存量
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("0", True)) '預約出貨庫存量
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("0", True)) '可出數量
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("0", True)) '已轉出貨單數量
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert(dec折扣價格.ToString, True)) '目前最新一筆進貨單成本
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + String.Format(",{0}", Fun_Days.SqlInsert("", False))
                strSql = strSql + ")"

                Fun_Days.AdoConn1.objCmd.CommandText = strSql
                Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                ''更新Local的變數Ezitemcode這部份要自行處理
                ref系統平台商品編碼 = str產生編號

            End If

            ' Commit runs only after every statement above has succeeded on either path.
            Fun_Days.AdoConn1.objCmd.Transaction.Commit()
        Catch ex As Exception
            ' Rollback undoes the update, or both inserts and the delete, so TBA171 and TBA172
            ' stay consistent.
            Fun_Days.AdoConn1.objCmd.Transaction.Rollback()
            ' In a VB Catch block, Err reflects the caught exception, so a database error's
            ' message reaches the caller here, as does the message raised after a failed code
            ' generation.
            referrmsg = Err.Description
            Return False
        End Try
        Return True

    End Function


End Class
