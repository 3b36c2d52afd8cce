Imports System.Data.SqlClient
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel

Partial Public Class frmCustOrderInput
    Inherits Form

    ''' <summary>
    ''' 顯示 GvOrder 的 主檔 DataTable
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowgvO()
        ' clsrow is called before anything else here. At that point dtO and gvOrder still hold the
        ' contents from the previous display.
        clsrow() '清除row的顯示 Flag 
        Dim dtoc As New DataTable
        ' The copy is taken through dtO's DefaultView, so only rows visible in that view are
        ' carried over. Rows excluded by a RowFilter, and deleted rows, do not come along. They
        ' are gone from dtO once it is replaced below.
        dtoc = dtO.DefaultView.ToTable

        ' The sort strings name dtO columns directly, so 訂購日期 and 物流方式 must exist with exactly
        ' these names or setting Sort throws.
        Select Case ComboSort.SelectedValue
            ' The match is made against ComboSort's selected value, not its displayed text. The
            ' combo's value items must therefore be exactly these strings for either sort to take
            ' effect.
            Case Is = "訂購日期"
                ' A Tag of "Z" selects descending order. Any other Tag, including none, sorts
                ' ascending.
                If Linkckad.Tag = "Z" Then dtoc.DefaultView.Sort = "訂購日期 DESC" Else dtoc.DefaultView.Sort = "訂購日期"
            ' Example in ascending mode, with two methods A and B where A orders first: rows (B,
            ' day 1), (A, day 5), (A, day 2) come out as (A, day 2), (A, day 5), (B, day 1).
            Case Is = "物流方式"
                ' In descending mode only the shipping method is reversed, and the date within one
                ' method still runs oldest first. For example, two orders under the same method
                ' dated day 1 and day 5 keep that order, while the methods themselves run in
                ' reverse.
                If Linkckad.Tag = "Z" Then dtoc.DefaultView.Sort = "物流方式 DESC,訂購日期" Else dtoc.DefaultView.Sort = "物流方式,訂購日期"
            ' An unrecognised or empty selection sorts by order date ascending and ignores the
            ' Tag.
            Case Else
                dtoc.DefaultView.Sort = "訂購日期"
        End Select

        ' dtO is emptied only after its rows were copied into dtoc above. dtoc is a separate
        ' table, so it keeps them. Clearing dtO before that copy would leave the grid with no
        ' orders.
        dtO.Clear()
        ' ToTable writes the rows out in the view's sort order. That makes dtO.Rows(0) below the
        ' first order in the chosen sort, and the grid shows that order without any sort set on
        ' dtO's view.
        dtO = dtoc.DefaultView.ToTable
        ' dtO now refers to the new table built from dtoc. Without this rebinding, gvOrder would
        ' still show the old table object, which was emptied by dtO.Clear above, so the grid would
        ' be blank.
        gvOrder.DataSource = dtO
        ' Refresh only repaints the grid. The rows and columns it shows come from the binding set
        ' on the line before.
        gvOrder.Refresh()
        ' The first row's 編號 is passed to ShowgvP as text. A null 編號 becomes an empty string
        ' through DBNull.ToString.
        If dtO.Rows.Count > 0 Then
            ' This runs only when there is at least one order. With none, ShowgvP is not called
            ' and gvP keeps whatever rows it already had.
            ShowgvP(dtO.Rows(0)("編號").ToString, 0, True)
        End If
        ' These three labels are made visible on every call, even when dtO has no rows and ShowgvP
        ' was skipped.
        lKC705C1.Visible = True
        LinkLabel4.Visible = True
        LinkLabel1.Visible = True
        ' A fixed 45-pixel header width is applied on every call. Any width the user dragged is
        ' reset whenever the orders are shown again.
        gvOrder.RowHeadersWidth = 45
        ' These two gvP columns are hidden on every call, whatever the platform.
        gvP.Columns(dtPCol折扣金額).Visible = False '不顯示 dtPCol折扣金額
        ' dtPCol折扣金額 and dtPCol實際金額 are positions in gvP's column collection. An index outside
        ' gvP's current column range makes this indexer throw ArgumentOutOfRangeException.
        gvP.Columns(dtPCol實際金額).Visible = False '不顯示 dtPCol實際金額
        ' mystr holds the platform flag for the current pass. It is declared outside the loop but
        ' overwritten at the top of each pass.
        Dim mystr As String
        ' Each platform case below is a keep-list. Continue For leaves a listed column as it is,
        ' and any column that reaches the end of its case is hidden. Nothing in this loop sets
        ' Visible to True, so a column hidden under one platform stays hidden on later calls
        ' unless something else shows it again. The dtOCol and dt0Col values are used directly as
        ' gvOrder column indices, so the grid columns must sit at those positions. A column added
        ' to dtO is hidden for every platform until it is added to these lists.
        For ic As Integer = 0 To gvOrder.Columns.Count - 1

            ' The flag is read on every pass, but the loop never changes it, so every column is
            ' judged against the same case. Case compares the whole string, so "shopee_24h(非寄倉)"
            ' does not share the "shopee" list. A flag that matches no case, including an empty
            ' one, gets the Case Else list.
            mystr = myInfileFlag
            ' Exactly one case runs for each column index. No value appears in two cases, so
            ' reordering the cases would not change which list applies to a given flag.
            Select Case mystr
                Case Is = "mallyahoo"       '雅虎購物  
                    ' This first condition is repeated in every case. dtOColDL, dtOCol編號, dt0Col明細
                    ' and dt0Col訂購日期 are therefore kept for every platform.
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        ' Continue For skips the remaining checks and the hide statement at the
                        ' end of this case, and moves straight to the next column index.
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    ' A column reaches this line only when none of the checks above matched. For
                    ' example, dt0Col運費 is hidden for mallyahoo, while bidyahoo and ruten keep it.
                    ' This list names the same columns as momoshop's, in a different order.
                    gvOrder.Columns(ic).Visible = False
                ' bidyahoo keeps the delivery address but none of the other recipient fields. It
                ' also keeps 運費 and 預計出貨日. Only bidyahoo, myacg and momoC1105 keep the expected
                ' ship date.
                Case Is = "bidyahoo"       '雅虎奇摩拍賣
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 OrElse ic = dt0Col預計出貨日 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    ' Under bidyahoo, dtOCol收件人, dt0Col收件人電話, dt0Col收件人行動電話 and dt0Col訂購人電話 all
                    ' end up here and are hidden.
                    gvOrder.Columns(ic).Visible = False

                ' ruten keeps mallyahoo's orderer, note, shipping and payment columns but no
                ' recipient field at all. It adds 運費, 折扣 and dtOCol平台單號.
                Case Is = "ruten"       '露天
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 OrElse ic = dt0Col折扣 OrElse ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' Both shopee flags share this list. It is the only one that keeps dt0Col時間,
                ' dt0Col蝦幣折抵 and dt0Col買家總支付金額.
                Case Is = "shopee", "shopee_"
                    ' dt0Col時間 is added to the common test for the two shopee flags only, so every
                    ' other platform hides the time column.
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 OrElse ic = dt0Col時間 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col運費 OrElse ic = dt0Col折扣 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    ' dtOCol貨運單號 is kept here. Among the lists that keep the tracking number,
                    ' shopee is the only one that also keeps the coin offset and the buyer's total
                    ' paid.
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 OrElse ic = dtOCol貨運單號 Then
                        Continue For
                    End If
                    If ic = dt0Col蝦幣折抵 OrElse ic = dt0Col買家總支付金額 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False

                ' momoshop keeps all three orderer fields and all four recipient fields. The same
                ' set is kept by mallyahoo, lolo (plus dt0ColEZ顧客編號) and iOpenMall (plus the
                ' tracking and platform numbers).
                Case Is = "momoshop"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' This list matches momoshop except that dt0Col收件地址 is hidden here.
                Case Is = "momoshopSB"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 OrElse ic = dt0Col收件人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' myacg keeps 預計出貨日, 運費 and dtOCol平台單號 but no recipient field. It keeps the
                ' orderer's landline and mobile numbers.
                Case Is = "myacg"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col預計出貨日 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' pcstore keeps the fewest columns beyond the four common ones: only the orderer,
                ' shipping name and payment method name.
                Case Is = "pcstore"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' citysocial and books name exactly the same columns: the common four, 訂購人, its
                ' mobile number, 訂單備註, shipping name and payment method. A change meant for both
                ' must be made in both cases.
                Case Is = "citysocial"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' books matches citysocial column for column. It keeps no recipient field, no fee,
                ' no discount and no platform order number.
                Case Is = "books"  '博客來
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False

                ' pinkoi and pinkoiFR keep the recipient's name, mobile number and address, but
                ' hide the recipient's landline. They also keep 折扣 and 運費.
                Case Is = "pinkoi", "pinkoiFR"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col折扣 OrElse ic = dt0Col運費 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' shopline keeps the delivery address while hiding dtOCol收件人 and both recipient
                ' numbers. It also keeps 運費 and 折扣.
                Case Is = "shopline"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 OrElse ic = dt0Col折扣 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' udesign keeps only 訂購人 from the orderer fields, plus the recipient's name,
                ' mobile number and address.
                Case Is = "udesign"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' market keeps the landline numbers, not the mobile ones, for both orderer and
                ' recipient. lotte adds 折扣 and 運費 to this set, and Pcone adds those two plus 貨運單號.
                Case Is = "market"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' lotte names exactly the same columns as WIX and WIXNew, in a different order.
                Case Is = "lotte"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col折扣 OrElse ic = dt0Col運費 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' Taobao hides dtOCol訂單備註. Only pcstore, Taobao, Mo店宅配(非整合) and Mo店超商 do so. It
                ' keeps just 訂購人, the address, shipping, payment and 運費.
                Case Is = "Taobao"  '淘寶
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' This is the only list that keeps dt0ColEZ顧客編號.
                Case Is = "lolo", "loloNew"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 OrElse ic = dt0Col收件人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0ColEZ顧客編號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False

                ' WIX and WIXNew share this list, which matches lotte's columns one for one.
                Case Is = "WIX", "WIXNew"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col折扣 OrElse ic = dt0Col運費 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False

                ' The Pcone and Pcone711 lists are identical, so a change to one likely belongs in
                ' both.
                Case Is = "Pcone"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol貨運單號 OrElse ic = dt0Col運費 OrElse ic = dt0Col折扣 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                Case Is = "Pcone711"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol貨運單號 OrElse ic = dt0Col運費 OrElse ic = dt0Col折扣 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' 7ELEVENeasy and pchomeWH keep dtOCol收件人 but none of the orderer columns.
                Case Is = "7ELEVENeasy"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol貨運單號 OrElse ic = dt0Col運費 OrElse ic = dt0Col折扣 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' pchomeWH keeps eight column indices: the common four, dtOCol收件人, 訂單備註, shipping
                ' name and payment method.
                Case Is = "pchomeWH"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False

                ' meetshop names more columns than any other list here: all orderer numbers,
                ' recipient name, mobile and address, tracking number, fee, discount, the store
                ' collection amount, the detail total and the platform number.
                Case Is = "meetshop"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol貨運單號 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 OrElse ic = dt0Col折扣 Then
                        Continue For
                    End If
                    ' dtOCol超商收付金額 and dt0Col明細總額 are kept only for meetshop, iplusonego and
                    ' Showmore.
                    If ic = dtOCol超商收付金額 OrElse ic = dt0Col明細總額 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' superlihi shares meetshop's orderer and recipient fields and tracking number. It
                ' swaps the fee, discount and amount columns for the two logistics notes.
                Case Is = "superlihi"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol貨運單號 Then
                        Continue For
                    End If
                    ' dt0Col物流備註1 and dt0Col物流備註2 are kept only for superlihi and 1Shop.
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col物流備註1 OrElse ic = dt0Col物流備註2 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False

                ' jambo keeps the delivery address but not the recipient's name or numbers. Along
                ' with 91App and iplusonego, it keeps the customer note.
                Case Is = "jambo"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    ' dt0Col顧客備註 is kept only for jambo, 91App and iplusonego.
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col顧客備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' 91App keeps no orderer column. Besides the recipient's name, mobile number and
                ' address, it keeps 折扣, 運費, the tracking number and the platform number.
                Case Is = "91App"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dt0Col折扣 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col顧客備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 OrElse ic = dtOCol貨運單號 Then
                        Continue For
                    End If
                    ' dt0Col顧客備註 was already kept by the earlier test, so in this test only
                    ' dtOCol平台單號 can still match.
                    If ic = dtOCol平台單號 OrElse ic = dt0Col顧客備註 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' iplusonego matches 91App except that it hides 運費 and 貨運單號 and keeps 超商收付金額 and
                ' 明細總額.
                Case Is = "iplusonego"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dt0Col折扣 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col顧客備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 OrElse ic = dt0Col顧客備註 Then
                        Continue For
                    End If
                    If ic = dtOCol超商收付金額 OrElse ic = dt0Col明細總額 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' 1Shop keeps all three orderer fields and 運費, but no recipient field and no
                ' platform number.
                Case Is = "1Shop"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 OrElse ic = dt0Col物流備註1 OrElse ic = dt0Col物流備註2 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' LiteShop is the 1Shop list without the two logistics notes and with dtOCol平台單號
                ' added.
                Case Is = "LiteShop"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dt0Col運費 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' momoC1105 and Mo店宅配(非整合) are the only lists that hide dt0Col顧客付款方式名稱. Every
                ' other platform keeps it.
                Case Is = "momoC1105"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col預計出貨日 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False

                ' iOpenMall keeps every orderer and recipient field along with the tracking and
                ' platform numbers. That makes it the momoshop list plus those two numbers.
                Case Is = "iOpenMall"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件人電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dtOCol貨運單號 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' SHOP2000 is the Case Else list with 運費 and 折扣 added.
                Case Is = "SHOP2000"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 OrElse ic = dt0Col運費 OrElse ic = dt0Col折扣 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' Mo店宅配 is the Case Else list without dt0Col訂購人電話. i開店 and 天天樂活 name exactly the
                ' same columns.
                Case Is = "Mo店宅配"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' Unlike Mo店宅配, this list keeps dtOCol貨運單號 but hides dtOCol訂單備註 and the payment
                ' method name.
                Case Is = "Mo店宅配(非整合)"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dtOCol貨運單號 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' Of the recipient fields only dtOCol收件人 is kept here, and the order note is
                ' hidden.
                Case Is = "Mo店超商"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' This list is identical to Mo店宅配 and 天天樂活, so a change to one may be needed in
                ' all three.
                Case Is = "i開店"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' This flag gets its own list. Exact matching keeps it out of the "shopee" case.
                Case Is = "shopee_24h(非寄倉)"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dtOCol貨運單號 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' 天天樂活 keeps the same columns as Mo店宅配 and i開店.
                Case Is = "天天樂活"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' PCStation keeps exactly the same columns as shopee_24h(非寄倉): the Mo店宅配 set plus
                ' dtOCol貨運單號.
                Case Is = "PCStation"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 OrElse ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dtOCol貨運單號 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' Writing Case "Showmore" without Is = has the same meaning as the other cases.
                ' This list is the Mo店宅配 set plus 超商收付金額 and 明細總額.
                Case "Showmore"
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    If ic = dtOCol超商收付金額 OrElse ic = dt0Col明細總額 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
                ' This default list applies to any flag not named above, including an empty one.
                Case Else
                    ' Case Else keeps the common four, all three orderer fields, the recipient's
                    ' name, mobile number and address, 訂單備註, shipping, payment and the platform
                    ' number.
                    If ic = dtOColDL OrElse ic = dtOCol編號 OrElse ic = dt0Col明細 OrElse ic = dt0Col訂購日期 Then
                        Continue For
                    End If
                    If ic = dtOCol訂購人 OrElse ic = dt0Col訂購人行動電話 OrElse ic = dt0Col訂購人電話 Then
                        Continue For
                    End If
                    If ic = dtOCol收件人 OrElse ic = dt0Col收件人行動電話 Then
                        Continue For
                    End If
                    If ic = dt0Col收件地址 Then
                        Continue For
                    End If
                    If ic = dtOCol訂單備註 Then
                        Continue For
                    End If
                    If ic = dt0Col物流名稱 OrElse ic = dt0Col顧客付款方式名稱 Then
                        Continue For
                    End If
                    If ic = dtOCol平台單號 Then
                        Continue For
                    End If
                    gvOrder.Columns(ic).Visible = False
            End Select
        Next
        '可能重複訂單說明
        If CheckBox1.Checked Then gvOrder.Columns(dtOCol可能重複訂單說明).Visible = True
        ' None of the keep-lists names these note columns, so each comes out of the loop hidden
        ' unless its index matches a kept one. A checked box only shows its column again, and the
        ' scan below can still hide it. For example, with CheckBox2 checked and every 可能重複報價單說明
        ' blank, that column ends hidden.
        If CheckBox2.Checked Then gvOrder.Columns(dt0Col可能重複報價單說明).Visible = True
        ' CheckBox3 controls the sales-note column. With the box unchecked, the column stays as
        ' the loop left it.
        If CheckBox3.Checked Then gvOrder.Columns(dt0Col可能重複銷售單說明).Visible = True
        '可能重複訂單說明
        Dim boolC1, boolC2, boolC3 As Boolean
        ' The three flags are set to False on every call, so a note found in an earlier display
        ' has no effect here.
        boolC1 = False
        boolC2 = False
        boolC3 = False
        ' The scan runs over every row with no early exit. On an empty table all three flags stay
        ' False, and all three note columns end up hidden.
        For i As Integer = 0 To dtO.Rows.Count - 1
            ' The notes are read by column name, so dtO must have columns named 可能重複訂單說明,
            ' 可能重複銷售單說明 and 可能重複報價單說明. DBNull.ToString gives "", so both null notes and
            ' whitespace-only notes count as blank.
            If (dtO.Rows(i)("可能重複訂單說明").ToString.Trim <> "") And Not boolC1 Then boolC1 = True
            ' And evaluates both operands, so Trim runs on every row even after the flag is set.
            ' Once a flag is True, the Not test keeps the line from setting it again. A row
            ' missing one of these columns throws an ArgumentException from the column-name
            ' indexer.
            If (dtO.Rows(i)("可能重複銷售單說明").ToString.Trim <> "") And Not boolC2 Then boolC2 = True
            If (dtO.Rows(i)("可能重複報價單說明").ToString.Trim <> "") And Not boolC3 Then boolC3 = True
        Next
        ' Each flag hides the column it was tested on. boolC2 goes with the sales-note column and
        ' boolC3 with the quote-note column, even though CheckBox2 and CheckBox3 pair with them
        ' the other way round.
        If Not boolC1 Then gvOrder.Columns(dtOCol可能重複訂單說明).Visible = False
        ' A column can be left visible here only if a box showed it above and at least one row's
        ' note is non-blank. Nothing in this block makes a column visible when its box is
        ' unchecked.
        If Not boolC2 Then gvOrder.Columns(dt0Col可能重複銷售單說明).Visible = False
        If Not boolC3 Then gvOrder.Columns(dt0Col可能重複報價單說明).Visible = False
        '------
        Dim Fprice As Double = 0
        ' The totals are locals that restart at 0 on every call, so values from an earlier display
        ' never carry into these labels.
        Dim fqty As Double = 0
        Dim pamount As Double = 0
        ' The labels show the three variables as they stand after suball. All three start at 0, so
        ' a total that suball leaves unchanged shows as 0.
        suball(Fprice, fqty, pamount)
        ' Double.ToString uses the current culture and no fixed decimals. For example, 1234.5
        ' shows as "1234.5" and 100 as "100".
        LabelOrder.Text = Fprice.ToString
        ' Each label shows the value in the matching argument position of the suball call.
        ' Reordering suball's arguments would swap what LabelOrder, Labelpro and Labelmoney
        ' display.
        Labelpro.Text = fqty.ToString
        Labelmoney.Text = pamount.ToString
        ' This runs last, after all column visibility and the totals have been set on both grids.
        chggrid(Me.gvOrder)
        ' gvP is passed to chggrid even when ShowgvP was skipped because dtO is empty. In that
        ' case chggrid works on whatever gvP already held.
        chggrid(Me.gvP)

    End Sub

End Class
