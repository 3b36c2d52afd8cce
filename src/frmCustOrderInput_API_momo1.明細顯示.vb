' Shows the detail lines of one order in gvP by filtering dtP to one order number and binding the
' filtered view to the grid. It then sets which columns are editable or visible and sets header
' texts, cell colours and column sizing. Last, it hands the row index and ck_all flag to
' CheckDetailData. It reads shared form state: dtP, gvOrder's column 2 and PuC703.
Imports ShopeeSdkV2

Partial Public Class frmCustOrderInput_API_momo1
    Inherits System.Windows.Forms.Form

    Private Sub ShowgvP(ByVal sNo As String, ByVal row_index As Integer, Optional ByVal ck_all As Boolean = False)
        ' Only dtP rows whose 編號 equals sNo appear. Binding the DefaultView makes gvP follow this
        ' filter, so the column settings below apply to the newly bound columns.
        dtP.DefaultView.RowFilter = "編號='" & sNo & "'"
        gvP.DataSource = dtP.DefaultView

        '設定欄位
        gvP.Columns(dtPCol序號).ReadOnly = True     '序號
        gvP.Columns(dtPCol商品代碼).ReadOnly = False    '商品代碼
        gvP.Columns(dtPCol商品名稱).ReadOnly = True    '商品名稱
        gvP.Columns(dtPCol商品數量).ReadOnly = True    '商品數量
        gvP.Columns(dtPCol商品單價).ReadOnly = True    '商品單價
        gvP.Columns(dtPCol組合商品).ReadOnly = False    '組合商品

        gvP.Columns(dtPCol平台名稱).ReadOnly = False    '平台名稱
        gvP.Columns(dtPCol蝦皮商品代碼).Visible = False    '蝦皮商品代碼
        gvP.Columns(dtPCol蝦皮商品名稱).ReadOnly = True    '蝦皮商品名稱

        gvP.Columns(dtPColitem_id).Visible = False    'item_id
        gvP.Columns(dtPColvariation_id).Visible = False    'variation_id

        ' One order row whose column 2 reads "X" after trimming and upper-casing (so " x " counts)
        ' is enough to switch to the instruction headers below.
        Dim cf_X As Boolean = False
        For i As Integer = 0 To gvOrder.Rows.Count - 1
            If gvOrder.Rows(i).Cells(2).Value.ToString.Trim.ToUpper = "X" Then
                cf_X = True
                Exit For
            End If
        Next

        If cf_X = True Then
            gvP.Columns(dtPCol平台名稱).HeaderText = fw("【商品編號】要能比對到EzTooL內的商品代碼；若您未在momo設定，則無法比對到商品")    '平台名稱
            gvP.Columns(dtPCol商品名稱).HeaderText = fw("EzTooL商品名稱 ( 若無法比對，點擊2下可選擇商品 )")    '商品名稱
            gvP.Columns(dtPCol蝦皮商品名稱).HeaderText = fw("momo商品名稱 ( 點擊可連結至momo編輯商品編號 )")    '蝦皮商品名稱
        Else
            gvP.Columns(dtPCol平台名稱).HeaderText = fw("momo欄位資料 ( 商品比對依據 )")    '平台名稱
            gvP.Columns(dtPCol商品名稱).HeaderText = fw("EzTooL商品名稱")    '商品名稱
        End If

        gvP.Columns(dtPCol比對).ReadOnly = True    '比對
        '隱藏
        gvP.Columns(dtPColDLp).Visible = False
        ' The combo column is shown only when PuC703 is exactly "A".
        If PuC703 = "A" Then
            gvP.Columns(dtPCol組合商品).Visible = True   '組合商品
        Else
            gvP.Columns(dtPCol組合商品).Visible = False  '組合商品
        End If

        ' Each row's selection colours repeat its back colours, so a selected cell still shows
        ' whether it is editable (UnLockColor), locked (LockColor) or a pick column (SelectColor).
        For L As Integer = 0 To gvP.Rows.Count - 1
            gvP.Rows(L).Cells(dtPCol商品代碼).Style.BackColor = UnLockColor
            gvP.Rows(L).Cells(dtPCol商品代碼).Style.SelectionBackColor = UnLockColor
            gvP.Rows(L).Cells(dtPCol商品名稱).Style.SelectionForeColor = Color.Black
            gvP.Rows(L).Cells(dtPCol商品名稱).Style.SelectionBackColor = SelectColor
            gvP.Rows(L).Cells(dtPCol商品名稱).Style.BackColor = SelectColor
            gvP.Rows(L).Cells(dtPCol商品數量).Style.BackColor = LockColor
            gvP.Rows(L).Cells(dtPCol商品數量).Style.SelectionBackColor = LockColor
            gvP.Rows(L).Cells(dtPCol商品單價).Style.BackColor = LockColor
            gvP.Rows(L).Cells(dtPCol商品單價).Style.SelectionBackColor = LockColor
            gvP.Rows(L).Cells(dtPCol組合商品).Style.SelectionForeColor = Color.Black  'LOCK COLOR A
            gvP.Rows(L).Cells(dtPCol組合商品).Style.BackColor = SelectColor  'LOCK COLOR A
            gvP.Rows(L).Cells(dtPCol組合商品).Style.SelectionBackColor = SelectColor  'LOCK COLOR A
            gvP.Rows(L).Cells(dtPCol平台名稱).Style.BackColor = UnLockColor
            gvP.Rows(L).Cells(dtPCol平台名稱).Style.SelectionBackColor = UnLockColor
            gvP.Rows(L).Cells(dtPCol比對).Style.BackColor = LockColor
            gvP.Rows(L).Cells(dtPCol比對).Style.SelectionBackColor = LockColor
        Next

        ' Every column is made non-sortable. Code and combo columns get a fixed width of 100,
        ' price and quantity keep their default sizing and only get shorter headers, and every
        ' other column auto-sizes to its cells.
        For L As Integer = 0 To gvP.ColumnCount - 1
            gvP.Columns(L).SortMode = DataGridViewColumnSortMode.NotSortable
            Select Case L
                Case dtPCol商品代碼, dtPCol組合商品
                    gvP.Columns(L).Width = 100

                Case dtPCol商品單價
                    gvP.Columns(L).HeaderText = fw("單價")

                Case dtPCol商品數量
                    gvP.Columns(L).HeaderText = fw("數量")

                Case Else
                    gvP.Columns(L).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

            End Select
        Next

        ' Runs after the grid is bound and styled. ck_all is False unless the caller passes it.
        CheckDetailData(row_index, ck_all)

    End Sub

End Class
