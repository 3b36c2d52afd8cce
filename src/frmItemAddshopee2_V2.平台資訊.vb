' Form logic that loads marketplace product listings into a grid, lets the user adjust codes and
' names, and saves one listing's item and variation into TBA171 with a price row in TBA172.
' up_平台資訊_API_ITEMAll reads the first row of an API DataTable and looks TBA171 up by item id,
' variation id and platform code. It then either updates only the columns that changed or inserts
' new rows under a freshly generated key, inside one transaction on the shared Fun_Days.AdoConn1
' connection. Button2 (date range) and Button3 (no range) fetch listings through fun_讀取蝦皮API_V2,
' then ShowGrid(0). CheckBox2 and Button1 rewrite the EZA01 and EZC01 columns of the form-level
' mydt table row by row while Panel2 shows progress.
Partial Public Class frmItemAddshopee2_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after a commit; any failure inside the Try rolls back and returns False
    ''' with the message in referrmsg. Only row 0 of bydt_APIItem is read, and that read happens
    ''' before the Try, so an empty table throws to the caller instead of returning False.
    ''' ref系統平台商品編碼 receives the A01 key of the existing or new TBA171 row.
    ''' </summary>
    Private Function up_平台資訊_API_ITEMAll(ByVal bydt_APIItem As DataTable, ByVal by平台代碼 As String, ByRef refEz商品ID As String, ByRef refEz商品名稱 As String, ByRef refEz組合品 As String, ByRef ref系統平台商品編碼 As String, ByRef referrmsg As String, ByVal long平台帳號 As Long) As Boolean
        Dim StrSql As String
        Dim str欄 As String
        Dim strX As String
        Dim fw As String = ""

        up_平台資訊_API_ITEMAll = False

        referrmsg = ""
        StrSql = ""
        str欄 = ""
        Dim stritem_id As String
        Dim strvariation_id As String
        Dim str商品名稱 As String = ""
        Dim str顏色尺寸 As String
        Dim strE商品名稱 As String = ""
        Dim strSKU As String
        Dim str國際條碼 As String
        Dim dble價格 As Decimal
        Dim dble庫存 As Decimal
        Dim dt494 As New DataTable

        fw = ""

        stritem_id = Fun_Days.Trim(bydt_APIItem.Rows(0).Item("item_id"))
        strvariation_id = Fun_Days.Trim(bydt_APIItem.Rows(0).Item("variation_id"))
        ' Caps each text value at 255 characters before it is compared or stored; shorter strings
        ' pass through unchanged.
        str顏色尺寸 = Microsoft.VisualBasic.Left(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("variation_name")), 255)
        strSKU = Microsoft.VisualBasic.Left(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("item_sku")), 255)
        str國際條碼 = Microsoft.VisualBasic.Left(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("variation_sku")), 255)
        dble價格 = Fun_App.DEC_X(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("price")))
        dble庫存 = Fun_App.DEC_X(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("price")))
        strE商品名稱 = ""

        If Fun_Days.PuC873 = "A" Then
        End If
        ' str商品名稱 is item_name in both branches, and only strE商品名稱 differs: item "Shirt" with
        ' variation "Red,L" gives "Shirt_Red,L", while an empty variation gives just "Shirt".
        If Fun_Days.Trim(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("variation_name"))) <> "" Then
            str商品名稱 = Microsoft.VisualBasic.Left(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("item_name")), 255)
            strE商品名稱 = Microsoft.VisualBasic.Left(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("item_name")) &
                                 "_" &
                                 Fun_Days.Trim(bydt_APIItem.Rows(0).Item("variation_name")), 255)
        Else
            str商品名稱 = Microsoft.VisualBasic.Left(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("item_name")), 255)
            strE商品名稱 = Microsoft.VisualBasic.Left(Fun_Days.Trim(bydt_APIItem.Rows(0).Item("item_name")), 255)
        End If


        With Fun_Days.AdoConn1
            ' Every statement below runs in this transaction on the shared command, so the TBA171
            ' and TBA172 writes are committed together or rolled back together.
            .objCmd.Transaction = .Cn.BeginTransaction()
            Try
                ' A zero price is replaced by dble庫存 before the value is written to TBA171.C12 and
                ' TBA172.C05.
                If Fun_App.CDBL_X(dble價格) = 0 Then
                    dble價格 = dble庫存
                End If

                ' The match key is C02 item id, C03 variation id and C13 platform code; if several
                ' rows match, only the first is used.
                StrSql = " select A01,C01,C07,C08,C09,C10,C11,C14 from TBA171 "
                StrSql = StrSql & String.Format(" where C02={0}", Fun_Days.SqlInsert(stritem_id, False))
                StrSql = StrSql & String.Format(" and C03={0}", Fun_Days.SqlInsert(strvariation_id, False))
                StrSql = StrSql & String.Format(" and C13={0}", Fun_Days.SqlInsert(by平台代碼, False))

                dt494 = .GetDataTable(Fun_Days.AdoConn1, StrSql, fw)
                If dt494.Rows.Count > 0 Then
                    If Not (strSKU.Trim = "" And str國際條碼.Trim = "") Then
                        If Fun_Days.Trim(dt494.Rows(0).Item("C01")) <> "" Then
                            If refEz商品ID.Trim = "" Then
                            End If

                        End If

                    End If
                    ' Builds a SET clause holding only columns whose stored value differs after
                    ' trimming; C01 alone is compared case-insensitively. strX is empty before the
                    ' first assignment and "," after it, which keeps the comma out of the first
                    ' item. If only C07 and C09 differ, the text becomes " update TBA171 set
                    ' C07=…, C09=… where A01=…".
                    StrSql = " update TBA171 set "
                    strX = ""
                    If Fun_Days.Trim(dt494.Rows(0).Item("C01")).ToUpper <> Fun_Days.Trim(refEz商品ID).ToUpper Then
                        StrSql = StrSql & String.Format(strX & " C01={0}", Fun_Days.SqlInsert(refEz商品ID, False))
                        strX = ","
                    End If
                    If Fun_Days.Trim(dt494.Rows(0).Item("C07")) <> Fun_Days.Trim(str商品名稱) Then
                        StrSql = StrSql & String.Format(strX & " C07={0}", Fun_Days.SqlInsert(str商品名稱, False))
                        strX = ","
                    End If
                    If Fun_Days.Trim(dt494.Rows(0).Item("C08")) <> Fun_Days.Trim(strSKU) Then
                        StrSql = StrSql & String.Format(strX & " C08={0}", Fun_Days.SqlInsert(strSKU, False))
                        strX = ","
                    End If
                    If Fun_Days.Trim(dt494.Rows(0).Item("C09")) <> Fun_Days.Trim(str國際條碼) Then
                        StrSql = StrSql & String.Format(strX & " C09={0}", Fun_Days.SqlInsert(str國際條碼, False))
                        strX = ","
                    End If
                    If Fun_Days.Trim(dt494.Rows(0).Item("C10")) <> Fun_Days.Trim(str顏色尺寸) Then
                        StrSql = StrSql & String.Format(strX & " C10={0}", Fun_Days.SqlInsert(str顏色尺寸, False))
                        strX = ","
                    End If
                    If Fun_Days.Trim(dt494.Rows(0).Item("C11")) <> Fun_Days.Trim(strE商品名稱) Then
                        StrSql = StrSql & String.Format(strX & " C11={0}", Fun_Days.SqlInsert(strE商品名稱, False))
                        strX = ","
                    End If
                    ' The account number is stored and compared as text, so the long is converted
                    ' with ToString on both sides.
                    If Fun_Days.Trim(dt494.Rows(0).Item("C14")) <> Fun_Days.Trim(long平台帳號.ToString) Then
                        StrSql = StrSql & String.Format(strX & " C14={0}", Fun_Days.SqlInsert(long平台帳號.ToString, False))
                        strX = ","
                    End If
                    StrSql = StrSql &
                         String.Format(" where A01={0}", Fun_Days.SqlInsert(CStr(dt494.Rows(0).Item("A01")), False))
                    ' strX still empty means nothing changed, so no UPDATE is sent; the existing
                    ' key is still returned below.
                    If strX.Trim <> "" Then
                        .objCmd.CommandText = StrSql
                        .objCmd.ExecuteNonQuery()
                    End If

                    ref系統平台商品編碼 = Fun_Days.Trim(dt494.Rows(0).Item("A01"))
                Else
                    Dim strC01_ez As String = ""

                    ' A new key comes from pub_get蝦皮EZItemCode; on failure its fw message is
                    ' raised so the Catch rolls back and hands that message to the caller.
                    If Not Fun_Appdef.pub_get蝦皮EZItemCode(strC01_ez, fw) Then
                        ' Err.Raise throws into the Catch below, where the Err object reflects the
                        ' caught exception, so referrmsg carries either this description or the
                        ' message of any database error.
                        Err.Description = fw
                        Err.Raise(1)
                    End If
                    ' The value list below must follow this 26-column order exactly. A01 gets the
                    ' new key, C01 the EZ id, C02 and C03 the item and variation ids, C07 to C11
                    ' the texts, C12 the price, C13 the platform code and C14 the account. C17
                    ' gets the current timestamp and C21 and C22 get zero. All other columns get
                    ' empty text.
                    str欄 = "A01,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10,C11,C12,C13,C14,C15,C16,C17,C18,C19,C20,C21,C22,C23,C24,C25"
                    StrSql = "insert into TBA171 (" & str欄 & ") values("
                    StrSql = StrSql & String.Format("{0}", Fun_Days.SqlInsert(strC01_ez, False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert(refEz商品ID, False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert(stritem_id, False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert(strvariation_id, False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert("", False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert("", False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert("", False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert(str商品名稱, False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert(strSKU, False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert(str國際條碼, False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert(str顏色尺寸, False))
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert(strE商品名稱, False))

                    ' The second SqlInsert argument is True only for the numeric values (price and
                    ' the "0" literals) and False for every text value.
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert(dble價格.ToString, True))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert(by平台代碼, False))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert(long平台帳號.ToString, False))

                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False)) ''C15
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False)) ''C16
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert(Fun_Days.getDayyyyy_MM_dd_HH_mm_ss, False)) ''C17
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False)) ''C18
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False)) ''C19
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False)) ''C20
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False)) ''C23
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False)) ''C24
                    StrSql = StrSql & String.Format(",{0}", Fun_Days.SqlInsert("", False))
                    StrSql = StrSql & ")"
                    .objCmd.CommandText = StrSql
                    .objCmd.ExecuteNonQuery()

                    ' Clears any TBA172 rows already holding the new key, so it ends up with
                    ' exactly the one price row inserted next.
                    StrSql = String.Format(" delete from TBA172 where A01={0}", Fun_Days.SqlInsert(strC01_ez, False))
                    .objCmd.CommandText = StrSql
                    .objCmd.ExecuteNonQuery()
                    '價格明細檔
                    str欄 = "A01,C01,C02,C03,C04,C05,C06,C07,C08"
                    ' The price detail row stores zero in C01 to C04, the price in C05 and empty
                    ' text in C06 to C08, keyed by the same A01 as the TBA171 row.
                    StrSql = "insert into TBA172 (" & str欄 & ") values("
                    StrSql = StrSql & String.Format("{0}", Fun_Days.SqlInsert(strC01_ez, False))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("0", True))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert(dble價格.ToString, True))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False))
                    StrSql = StrSql &
                             String.Format(",{0}", Fun_Days.SqlInsert("", False))
                    StrSql = StrSql & ")"
                    .objCmd.CommandText = StrSql
                    .objCmd.ExecuteNonQuery()

                    ref系統平台商品編碼 = strC01_ez

                End If

                ' If the commit itself throws, the Catch still runs, so the method returns False
                ' even though ref系統平台商品編碼 has already been set.
                .objCmd.Transaction.Commit()

            Catch ex As Exception
                .objCmd.Transaction.Rollback()
                referrmsg = Err.Description
                Return False
            End Try
        End With

        Return True

    End Function

    Private Sub LinkLabel2_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking, since Checked is never read. For each mydt row, EZA01
    ''' is built from C09 when C03 is above zero, otherwise from C08, after passing through
    ''' fun_代碼加工_符號_蝦皮API. For example, C03 = 2 and C09 = "ABC" derive EZA01 from "ABC". Rows whose
    ''' source column is blank keep their current EZA01.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        Dim I As Integer

        ' Label14 shows the total row count and Label11 starts at 0 while Panel2 is visible; all
        ' three are reset once the loop ends.
        ProgressBar1.Maximum = mydt.Rows.Count + 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        Label14.Text = CStr(mydt.Rows.Count)
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()
        Panel2.Visible = True
        Panel2.Refresh()
        For I = 0 To mydt.Rows.Count - 1
            Dim strEZA01 As String

            strEZA01 = ""
            If Fun_App.CDBL_X(mydt.Rows(I).Item("C03")) > 0 Then  '有組數,顯示 4 C09_國際條碼
                If Fun_Days.Trim(mydt.Rows(I).Item("C09") & "") <> "".Trim Then
                    strEZA01 = Fun_Days.Trim(mydt.Rows(I).Item("C09") & "")
                    Fun_Appdef.fun_代碼加工_符號_蝦皮API("shopee_API", strEZA01)
                    mydt.Rows(I).Item("EZA01") = strEZA01
                End If
            Else    '沒有組數,顯示 3 C08_SKU
                If Fun_Days.Trim(mydt.Rows(I).Item("C08") & "") <> "".Trim Then
                    strEZA01 = Fun_Days.Trim(mydt.Rows(I).Item("C08") & "")
                    Fun_Appdef.fun_代碼加工_符號_蝦皮API("shopee_API", strEZA01)
                    mydt.Rows(I).Item("EZA01") = strEZA01
                End If
            End If

            BP1(1)

        Next

        ProgressBar1.Value = 0
        Label14.Text = "0"
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()
        Panel2.Visible = False
        Panel2.Refresh()

    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ' Opens frmItemGroup modally, with this form as its owner, so it blocks until closed.
        Dim frm As New frmItemGroup
        frm.Owner = Me
        frm.ShowDialog()
    End Sub

    Private Sub Day1_DoubleClick(sender As Object, e As EventArgs) Handles Day1.DoubleClick
        ' A read-only box ignores the double click; otherwise the picker's result replaces the
        ' text.
        If Day1.ReadOnly = True Then Exit Sub
        Day1.Text = ShowHelp.SelectDate(Day1.Text, "", False, False, False)
    End Sub

    Private Sub Day2_DoubleClick(sender As Object, e As EventArgs) Handles Day2.DoubleClick
        If Day2.ReadOnly = True Then Exit Sub
        Day2.Text = ShowHelp.SelectDate(Day2.Text, "", False, False, False)
    End Sub


    ''' <summary>
    ''' Removes every occurrence of the trimmed TxtC01ref text from each row's trimmed EZC01, using
    ''' a case-sensitive String.Replace. For example, EZC01 "Promo Shirt Promo" with "Promo" becomes
    ''' " Shirt ", and the leftover spaces are not trimmed again.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If mydt.Rows.Count <= 0 Then Exit Sub
        If TxtC01ref.Text = "" Then Exit Sub
        ' Saves the current grid row so the Finally block can put the selection back after the
        ' loop has edited the rows.
        Dim iRow As Integer = DataGridView4.CurrentRow.Index
        Dim strC01ref As String
        strC01ref = TxtC01ref.Text.Trim
        Dim strC As String = ""
        Dim I As Integer

        Try
            If Panel2.Visible = False Then
                Panel2.Visible = True
                Label14.Text = CStr(mydt.Rows.Count)
                ProgressBar1.Maximum = mydt.Rows.Count + 1
                ProgressBar1.Minimum = 0
                ProgressBar1.Value = 0
                System.Windows.Forms.Application.DoEvents()
            End If
            For I = 0 To mydt.Rows.Count - 1
                If Fun_Days.Trim(mydt.Rows(I).Item("EZC01")) <> "" Then
                    strC = Fun_Days.Trim(mydt.Rows(I).Item("EZC01"))
                    mydt.Rows(I).Item("EZC01") = strC.Replace(strC01ref, "")
                End If

                ProgressBar1.Value += 1
                ' Pumps UI messages only on every fourth row, which keeps the panel repainting
                ' with fewer DoEvents calls.
                If ProgressBar1.Value Mod 4 = 0 Then System.Windows.Forms.Application.DoEvents()
            Next

        Catch ex As Exception

        Finally
            ' Runs whether or not the loop failed; exceptions are swallowed by the empty Catch, so
            ' the panel is hidden and the selection restored either way.
            DataGridView4.CurrentCell = DataGridView4.Rows(iRow).Cells(0)
            Panel2.Visible = False
            ProgressBar1.Value = 0
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Both group boxes stay disabled until the Finally block, so the fetch cannot be started
        ' again while one is running.
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False

        Try
            ' Each failed check sets Err.Description and raises, which jumps to the Catch that
            ' shows the message; later checks and the fetch are skipped.
            If Not IsDate(Day1.Text) Then
                Err.Description = "日期格式請輸入正確"
                Err.Raise(1)
            End If

            If Not IsDate(Day2.Text) Then
                Err.Description = "日期格式請輸入正確"
                Err.Raise(1)
            End If

            ' Uses the absolute day difference, so reversed dates are also measured here. Day1 on
            ' the 1st and Day2 on the 15th of the same month is 14 days and passes; the 16th gives
            ' 15 and is rejected.
            If Math.Abs(DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text))) >= 15 Then '蝦皮官方規範日期區間最大 15 天
                Err.Description = "【" & "蝦皮官方" & "】" & "規範,日期區間最大 15 天"
                Err.Raise(1)
            End If
            If DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text)) < 0 Then
                Err.Description = "日期區間 終止小於起始日"
                Err.Raise(1)
            End If

            ' The grid is rebuilt only when the fetch returns True and mystrA01_In is not blank.
            ' If ShowGrid(0) then leaves mydt empty, the raised message tells the user that every
            ' listing already exists in the system.
            If fun_讀取蝦皮API_V2(Day1.Text, Day2.Text) AndAlso mystrA01_In.Trim <> "" Then
                ShowGrid(0)
                If mydt.Rows.Count <= 0 Then
                    Err.Description = "蝦皮商品都已建立在EZ系統中。"
                    Err.Raise(1)
                Else
                    Fun_Days.MsgBox_fw("成功讀取 " & CStr(mydt.Rows.Count) & "筆，" & "蝦皮商品資料。", MsgBoxStyle.OkOnly, "")
                End If
            End If

            ' Reads the grid's own row count and runs even when the fetch returned False, so it
            ' reflects whatever the grid currently holds.
            Labelcount.Text = Fun_frmAuto.fw("共 ") & DataGridView4.RowCount & Fun_frmAuto.fw(" 筆")
        Catch ex As Exception
            Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        Finally
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same fetch and grid refresh as Button2, but passes empty strings for both dates and
    ''' skips the date checks.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click

        GroupBox1.Enabled = False
        GroupBox2.Enabled = False

        Try
            If fun_讀取蝦皮API_V2("", "") AndAlso mystrA01_In.Trim <> "" Then
                ShowGrid(0)
                If mydt.Rows.Count <= 0 Then
                    Err.Description = "蝦皮商品都已建立在EZ系統中。"
                    Err.Raise(1)
                Else
                    Fun_Days.MsgBox_fw("成功讀取 " & CStr(mydt.Rows.Count) & "筆，" & "蝦皮商品資料。", MsgBoxStyle.OkOnly, "")
                End If
            End If

            Labelcount.Text = Fun_frmAuto.fw("共 ") & DataGridView4.RowCount & Fun_frmAuto.fw(" 筆")
        Catch ex As Exception
            Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        Finally
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
        End Try
    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' Shows usage text describing removal of unwanted words from overly long imported product
        ' names by typing them into the text box and pressing the button.
        Fun_Days.MsgBox_fw("當匯入" & "蝦皮" & "商品時，會有商品名稱過長的狀況" & Fun_Days.strNewLine2 &
         "此功能可去除商品名稱中多餘的字" & Fun_Days.strNewLine2 &
         "請在右側文字方塊輸入要去除的字" & Fun_Days.strNewLine2 &
         "按【去除】按鈕", MsgBoxStyle.OkOnly, "")
    End Sub

    Private Sub LinkLabel2_LinkClicked_2(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' The help key is "frmItemAddshopee2", without the _V2 suffix of this form's name.
        Fun_App.get_teach("frmItemAddshopee2")
    End Sub
End Class
