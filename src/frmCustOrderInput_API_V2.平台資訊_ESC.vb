' Saves one item of a Shopee escrow detail into table TBA171, keyed by item id, model id and
' platform code, inside one transaction on AdoConn1. The method first trims and cuts the item's
' text fields and derives a unit price. It then either updates only the changed columns of the
' matching TBA171 row, or, when none matches, takes a new ID from pub_get蝦皮EZItemCode and inserts
' a TBA171 row plus one TBA172 row. Either way the row's A01 key comes back through ref系統平台商品編碼.
' Any exception rolls the transaction back, returns False and leaves the error text in referrmsg.
Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 寫入 蝦皮訂單 品項檔
    ''' </summary>
    Private Function up_平台資訊_V2ESC(ByVal orderItem_V2 As ShopeeSdkV2.Models.Payment.GetEscrowDetail.GetEscrowDetailResponse._Response.OrderIncome.Item, ByVal by平台代碼 As String, ByVal by商店號碼 As String, ByRef refEz商品ID As String, ByRef refEz商品名稱 As String, ByRef refEz組合品 As String, ByRef ref系統平台商品編碼 As String, ByRef referrmsg As String, ByVal long平台帳號 As Long) As Boolean
        '--------------------
        referrmsg = ""
        Dim sql As String = ""
        Dim StrExc As String = ""
        Dim dt_Pf7_1 As New DataTable

        'Ec品項編號=orderItem_V2.item_id
        '規格編號= orderItem_V2.model_id
        Dim by平台商品編碼 As String = Fun_Days.Trim(orderItem_V2.item_id)
        Dim by平台商品選項編碼 As String = Fun_Days.Trim(orderItem_V2.model_id)

        Dim by平台商品名稱 As String = ""
        Dim by平台商品規格 As String = Microsoft.VisualBasic.Left(Fun_Days.Trim(orderItem_V2.model_name), 255)
        Dim by系統平台商品編碼 As String = Microsoft.VisualBasic.Left(Fun_Days.Trim(orderItem_V2.item_sku).Trim, 255)   '20190328 avoid Col longer than limit
        Dim by系統平台商品規格編碼 As String = Microsoft.VisualBasic.Left(Fun_Days.Trim(orderItem_V2.model_sku), 255)   '20190328 avoid Col longer than limit

        Dim by系統合併品項編碼 As String = ""
        ' The discounted price is kept as the unit price only when the quantity is zero, because
        ' the block after BeginTransaction replaces it for any nonzero quantity.
        Dim bln數量 As Decimal = Fun_App.DEC_X(orderItem_V2.quantity_purchased)
        Dim bln單價 As Decimal = Fun_App.DEC_X(orderItem_V2.discounted_price)
        Dim bln金額 As Decimal = Fun_App.DEC_X(orderItem_V2.original_price)
        Dim strErr As String = ""
        ' The stored name is the item name either way; only the merged code differs. For example,
        ' item "Shirt" with model "Red" gives "Shirt_Red", cut to 255 characters after joining,
        ' while an empty model name leaves just "Shirt".
        If Fun_Days.Trim(orderItem_V2.model_name) <> "" Then
            by平台商品名稱 = Microsoft.VisualBasic.Left(Fun_Days.Trim(orderItem_V2.item_name), 255)   '20190328 avoid Col longer than limit
            by系統合併品項編碼 = Microsoft.VisualBasic.Left(Fun_Days.Trim(orderItem_V2.item_name) & "_" & Fun_Days.Trim(orderItem_V2.model_name), 255)   '20190328 avoid Col longer than limit
        Else
            by平台商品名稱 = Microsoft.VisualBasic.Left(Fun_Days.Trim(orderItem_V2.item_name), 255)   '20190328 avoid Col longer than limit
            by系統合併品項編碼 = Microsoft.VisualBasic.Left(Fun_Days.Trim(orderItem_V2.item_name), 255)   '20190328 avoid Col longer than limit
        End If


        ' The transaction is set on objCmd before the Try is entered, so every command below runs
        ' under it. The single commit at the end covers both the update branch and the insert
        ' branch.
        AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction
        Try
            If bln數量 <> 0 Then
                ' Unit price becomes original price over quantity, for example 300 over 3 units
                ' gives 100, before Fun_Days.RoundS applies Fun_Days.intRound. The quantity check
                ' keeps this from dividing by zero.
                bln單價 = Fun_Days.RoundS(bln金額 / bln數量, Fun_Days.intRound)
            End If
            ' If that rounding yields zero for a nonzero quantity, the division is redone with 2
            ' as the rounding argument.
            If Fun_App.CDBL_X(bln單價) = 0 AndAlso bln數量 <> 0 Then
                bln單價 = Fun_Days.RoundS(bln金額 / bln數量, 2)
            End If

            sql = " select A01,C01,C07,C08,C09,C10,C11,C14 from TBA171 "
            sql = sql & String.Format(" where C02={0}", Fun_Days.SqlInsert(by平台商品編碼))
            sql = sql & String.Format(" and C03={0}", Fun_Days.SqlInsert(by平台商品選項編碼))
            sql = sql & String.Format(" and C13={0}", Fun_Days.SqlInsert(by平台代碼))
            ' Only Rows(0) is read below, so if several rows share the key, only the first is
            ' updated and returned.
            dt_Pf7_1 = AdoConn1.GetDataTable(AdoConn1, sql, strErr)

            If dt_Pf7_1.Rows.Count > 0 Then
                sql = " update TBA171 set "
                ' k_comma stays empty until a column is added, so it both separates the SET items
                ' and records whether anything changed.
                Dim k_comma As String = ""
                ' C01 is compared ignoring case; the other columns compare trimmed text exactly,
                ' so a change in case alone updates them.
                If Fun_Days.Trim(dt_Pf7_1.Rows(0).Item("C01")).ToUpper <> Fun_Days.Trim(refEz商品ID).ToUpper Then
                    sql = sql & String.Format(k_comma + " C01={0}", Fun_Days.SqlInsert(refEz商品ID))
                    k_comma = ","
                End If
                If Fun_Days.Trim(dt_Pf7_1.Rows(0).Item("C07")) <> Fun_Days.Trim(by平台商品名稱) Then
                    sql = sql & String.Format(k_comma + " C07={0}", Fun_Days.SqlInsert(by平台商品名稱))
                    k_comma = ","
                End If
                If Fun_Days.Trim(dt_Pf7_1.Rows(0).Item("C08")) <> Fun_Days.Trim(by系統平台商品編碼) Then
                    sql = sql & String.Format(k_comma + " C08={0}", Fun_Days.SqlInsert(by系統平台商品編碼))
                    k_comma = ","
                End If
                If Fun_Days.Trim(dt_Pf7_1.Rows(0).Item("C09")) <> Fun_Days.Trim(by系統平台商品規格編碼) Then
                    sql = sql & String.Format(k_comma + " C09={0}", Fun_Days.SqlInsert(by系統平台商品規格編碼))
                    k_comma = ","
                End If
                If Fun_Days.Trim(dt_Pf7_1.Rows(0).Item("C10")) <> Fun_Days.Trim(by平台商品規格) Then
                    sql = sql & String.Format(k_comma + " C10={0}", Fun_Days.SqlInsert(by平台商品規格))
                    k_comma = ","
                End If
                If Fun_Days.Trim(dt_Pf7_1.Rows(0).Item("C11")) <> Fun_Days.Trim(by系統合併品項編碼) Then
                    sql = sql & String.Format(k_comma + " C11={0}", Fun_Days.SqlInsert(by系統合併品項編碼))
                    k_comma = ","
                End If
                '20200525
                If Fun_Days.Trim(dt_Pf7_1.Rows(0).Item("C14")) <> Fun_Days.Trim(long平台帳號.ToString) Then
                    sql = sql & String.Format(k_comma + " C14={0}", Fun_Days.SqlInsert(long平台帳號.ToString))
                    k_comma = ","
                End If

                ' The WHERE clause is appended even when nothing differs, which would leave an
                ' empty SET list. For that reason the statement runs only when k_comma shows that
                ' at least one column was added.
                sql = sql & String.Format(" where A01={0}", Fun_Days.SqlInsert(dt_Pf7_1.Rows(0).Item("A01")))
                If k_comma.Trim <> "" Then
                    AdoConn1.objCmd.CommandText = sql
                    AdoConn1.objCmd.ExecuteNonQuery()
                End If
                ' The existing A01 is returned whether or not an update ran.
                ref系統平台商品編碼 = Fun_Days.Trim(dt_Pf7_1.Rows(0).Item("A01"))
            Else
                Dim strMPa7ID As String = ""
                ' A failure to get a new ID is turned into a raised error carrying strErr, so the
                ' Catch rolls back and passes that text to referrmsg.
                If pub_get蝦皮EZItemCode(strMPa7ID, strErr) = False Then
                    Err.Description = strErr
                    Err.Raise(1)
                End If
                ''-----------新增品項相關資料
                StrExc = "A01,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10,C11,C12,C13,C14,C15,C16,C17,C18,C19,C20,C21,C22,C23,C24,C25"
                ' Values follow the StrExc order: A01 is the new ID, C01 the caller's refEz商品ID,
                ' C02 and C03 the lookup ids, and C07 to C11 the text fields. C12 holds the unit
                ' price, C13 the platform code, C14 the account, C17 the creation time, and C21
                ' and C22 zero; the rest are empty.
                sql = "insert into TBA171 (" & StrExc & ") values("
                sql = sql & String.Format("{0}", Fun_Days.SqlInsert(strMPa7ID))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(refEz商品ID))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(by平台商品編碼))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(by平台商品選項編碼))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(by平台商品名稱))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(by系統平台商品編碼))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(by系統平台商品規格編碼))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(by平台商品規格))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(by系統合併品項編碼))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(bln單價.ToString, True))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(by平台代碼))
                '20200525
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(long平台帳號.ToString))

                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(Fun_Days.getDayyyyy_MM_dd_HH_mm_ss))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert("0", True))

                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & ")"
                AdoConn1.objCmd.CommandText = sql
                AdoConn1.objCmd.ExecuteNonQuery()

                ' Any TBA172 rows already keyed by the new ID are removed first, so after the
                ' insert below exactly one row holds that key.
                sql = String.Format(" delete from TBA172 where A01={0}", Fun_Days.SqlInsert(strMPa7ID))
                AdoConn1.objCmd.CommandText = sql
                AdoConn1.objCmd.ExecuteNonQuery()

                StrExc = "A01,C01,C02,C03,C04,C05,C06,C07,C08"
                ' The TBA172 row holds zeros in C01 to C04 and, in C05, the same unit price
                ' written to TBA171.C12.
                sql = "insert into TBA172 (" & StrExc & ") values("
                sql = sql & String.Format("{0}", Fun_Days.SqlInsert(strMPa7ID))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(bln單價.ToString, True))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & String.Format(",{0}", Fun_Days.SqlInsert(""))
                sql = sql & ")"
                AdoConn1.objCmd.CommandText = sql
                AdoConn1.objCmd.ExecuteNonQuery()

                ' New rows report the generated ID, just as the update branch reports the existing
                ' A01.
                ref系統平台商品編碼 = strMPa7ID
            End If
            AdoConn1.objCmd.Transaction.Commit()


        Catch ex As Exception
            ' Rollback undoes whatever statements of either branch already ran; the function then
            ' returns False instead of rethrowing.
            AdoConn1.objCmd.Transaction.Rollback()
            referrmsg = Err.Description
            Return False
        End Try
        ' True is returned only after the commit succeeded.
        Return True


    End Function

End Class
