' Shows the detail lines of one order in gvP and sets up how the grid looks before the lines are
' checked. It filters the shared dtP view to one order number and binds gvP to that view. It then
' sets which columns are read-only or visible, picks header texts from the state of gvOrder, and
' colours cells by whether they can be edited. Last, it hands off to CheckDetailData.
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel

Imports EZTSlogic

Imports ShopeeSDK
Imports System.Security.Cryptography

Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' sNo picks the order whose lines are shown. row_index and ck_all are not used here and are
    ''' passed unchanged to CheckDetailData.
    ''' </summary>
    Private Sub ShowgvP(ByVal sNo As String, ByVal row_index As Integer, Optional ByVal ck_all As Boolean = False)


        ' Single quotes are doubled so an order number with a quote still forms a valid filter,
        ' e.g. A'1 becomes 編號='A''1'. Only the DefaultView is filtered, so dtP keeps every order's
        ' rows.
        dtP.DefaultView.RowFilter = "編號='" & Replace(sNo, "'", "''") & "'"
        gvP.DataSource = dtP.DefaultView

        gvP.Columns(dtPCol序號).ReadOnly = True
        gvP.Columns(dtPCol商品代碼).ReadOnly = False

        gvP.Columns(dtPCol商品名稱).ReadOnly = True
        gvP.Columns(dtPCol商品數量).ReadOnly = True
        gvP.Columns(dtPCol商品單價).ReadOnly = True
        gvP.Columns(dtPCol組合商品).ReadOnly = False
        gvP.Columns(dtPCol平台名稱).ReadOnly = False
        gvP.Columns(dtPCol蝦皮商品代碼).Visible = False
        gvP.Columns(dtPCol蝦皮商品名稱).ReadOnly = True
        gvP.Columns(dtPColitem_id).Visible = False
        gvP.Columns(dtPColvariation_id).Visible = False


        ' bAuto becomes True if any order row, not just the selected one, has "X" in cell index 2
        ' after trimming and upper-casing, so " x " also counts.
        Dim bAuto As Boolean = False
        For i As Integer = 0 To gvOrder.Rows.Count - 1
            If gvOrder.Rows(i).Cells(2).Value.ToString.Trim.ToUpper = "X" Then
                bAuto = True
                Exit For
            End If
        Next

        If bAuto = True Then
            gvP.Columns(dtPCol平台名稱).HeaderText = Fun_frmAuto.fw("【主商品貨號】【商品選項貨號】刮號內，請至少有一個能比對到EzTooL內的商品代碼；若您都未在蝦皮設定，則無法比對到商品")
            gvP.Columns(dtPCol商品名稱).HeaderText = Fun_frmAuto.fw("EzTooL商品名稱 ( 若無法比對，點擊2下可選擇商品 )")
            gvP.Columns(dtPCol蝦皮商品名稱).HeaderText = Fun_frmAuto.fw("蝦皮商品名稱 ( 點擊可連結至蝦皮編輯主貨號、選項貨號 )")
        Else
            gvP.Columns(dtPCol平台名稱).HeaderText = Fun_frmAuto.fw("蝦皮欄位資料 ( 商品比對依據 )")
            gvP.Columns(dtPCol商品名稱).HeaderText = Fun_frmAuto.fw("EzTooL商品名稱")
        End If

        gvP.Columns(dtPCol比對).ReadOnly = True

        gvP.Columns(dtPColDLp).Visible = False

        ' The combo-product column is shown only when PuC703 equals "A".
        If Fun_Days.PuC703 = "A" Then
            gvP.Columns(dtPCol組合商品).Visible = True
        Else
            gvP.Columns(dtPCol組合商品).Visible = False
        End If

        ' Colours are set on each row of the current view, so every call restyles the rows that
        ' the new filter shows.
        For a As Integer = 0 To gvP.Rows.Count - 1

            gvP.Rows(a).Cells(dtPCol商品代碼).Style.BackColor = Fun_Days.UnLockColor
            gvP.Rows(a).Cells(dtPCol商品代碼).Style.SelectionBackColor = Fun_Days.UnLockColor

            gvP.Rows(a).Cells(dtPCol商品名稱).Style.SelectionForeColor = Color.Black
            gvP.Rows(a).Cells(dtPCol商品名稱).Style.SelectionBackColor = Fun_Days.SelectColor
            gvP.Rows(a).Cells(dtPCol商品名稱).Style.BackColor = Fun_Days.SelectColor
            gvP.Rows(a).Cells(dtPCol商品數量).Style.BackColor = Fun_Days.LockColor         '商品數量
            gvP.Rows(a).Cells(dtPCol商品數量).Style.SelectionBackColor = Fun_Days.LockColor
            gvP.Rows(a).Cells(dtPCol商品單價).Style.BackColor = Fun_Days.LockColor                       '商品單價
            gvP.Rows(a).Cells(dtPCol商品單價).Style.SelectionBackColor = Fun_Days.LockColor
            gvP.Rows(a).Cells(dtPCol組合商品).Style.SelectionForeColor = Color.Black
            gvP.Rows(a).Cells(dtPCol組合商品).Style.BackColor = Fun_Days.SelectColor
            gvP.Rows(a).Cells(dtPCol組合商品).Style.SelectionBackColor = Fun_Days.SelectColor

            gvP.Rows(a).Cells(dtPCol平台名稱).Style.BackColor = Fun_Days.UnLockColor
            gvP.Rows(a).Cells(dtPCol平台名稱).Style.SelectionBackColor = Fun_Days.UnLockColor
            gvP.Rows(a).Cells(dtPCol比對).Style.BackColor = Fun_Days.LockColor
            gvP.Rows(a).Cells(dtPCol比對).Style.SelectionBackColor = Fun_Days.LockColor
        Next

        ' Sorting is turned off for every column. Code and combo columns get a fixed width of 100,
        ' price and quantity get short headers, and all other columns size to their content.
        For i As Integer = 0 To gvP.ColumnCount - 1
            gvP.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

            Select Case i
                Case dtPCol商品代碼, dtPCol組合商品
                    gvP.Columns(i).Width = 100
                Case dtPCol商品單價
                    gvP.Columns(i).HeaderText = Fun_frmAuto.fw("單價")
                Case dtPCol商品數量
                    gvP.Columns(i).HeaderText = Fun_frmAuto.fw("數量")
                Case Else
                    gvP.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End Select
        Next


        ' This runs last, so the checks see the filtered rows and the final column settings.
        Call CheckDetailData(row_index, ck_all)

    End Sub

End Class
