' Shows the product detail rows of one order in gvP. dtP's default view is filtered by the order
' number and bound to the grid. Column editability, visibility, headers, colours, sort mode and
' width are then set, and CheckDetailData runs last for the given row. Header wording depends on
' gvOrder: if any order row holds X in its third cell, longer instructional headers are shown. The
' filter is set on dtP's single DefaultView, so anything else bound to that view sees it too.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Partial Public Class frmCustOrderInput_API
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' sNo selects the rows whose 編號 equals it, while row_index and ck_all are passed unchanged to
    ''' CheckDetailData at the end.
    ''' </summary>
    Private Sub ShowgvP(ByVal sNo As String, ByVal row_index As Integer, Optional ByVal ck_all As Boolean = False) ' 顯示商品細目資料表 (dtP)

        '顯示明細
        dtP.DefaultView.RowFilter = "編號='" & sNo & "'"
        gvP.DataSource = dtP.DefaultView
        '設定欄位屬性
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

        'EzTooL商品名稱字眼改變,蝦皮欄位資料改為商品比對依據
        '20211004 [第一列]蝦皮商品名稱(點擊可連結至蝦皮編輯主貨號、選項貨號)----[第二列].EzTooL商品名稱( 若無法比對，點擊2下可選擇商品 )
        Dim bChaaLck As Boolean = False
        ' The scan stops at the first match, and the value is trimmed and upper-cased, so " x "
        ' also counts.
        For i As Integer = 0 To gvOrder.Rows.Count - 1
            If gvOrder.Rows(i).Cells(2).Value.ToString.Trim.ToUpper = "X" Then bChaaLck = True : Exit For
        Next

        ' Only the X case changes the 蝦皮商品名稱 header; otherwise it keeps whatever text it had
        ' before.
        If bChaaLck Then
            gvP.Columns(dtPCol平台名稱).HeaderText = fw("【主商品貨號】【商品選項貨號】刮號內，請至少有一個能比對到EzTooL內的商品代碼；若您都未在蝦皮設定，則無法比對到商品")
            gvP.Columns(dtPCol商品名稱).HeaderText = fw("EzTooL商品名稱 ( 若無法比對，點擊2下可選擇商品 )")
            gvP.Columns(dtPCol蝦皮商品名稱).HeaderText = fw("蝦皮商品名稱 ( 點擊可連結至蝦皮編輯主貨號、選項貨號 )")
        Else
            gvP.Columns(dtPCol平台名稱).HeaderText = fw("蝦皮欄位資料 ( 商品比對依據 )") '20210525 
            gvP.Columns(dtPCol商品名稱).HeaderText = fw("EzTooL商品名稱")       '20210525
        End If

        gvP.Columns(dtPCol比對).ReadOnly = True
        gvP.Columns(dtPColDLp).Visible = False

        ' The 組合商品 column is shown only when PuC703 is exactly "A".
        If PuC703 = "A" Then
            gvP.Columns(dtPCol組合商品).Visible = True
        Else
            gvP.Columns(dtPCol組合商品).Visible = False
        End If

        '設定鎖定顏色項目
        For i As Integer = 0 To gvP.Rows.Count - 1
            ' Each selection colour equals its background colour, so selecting a cell does not
            ' change its look. Editable 商品代碼 and 平台名稱 get UnLockColor, while read-only quantity,
            ' price and 比對 get LockColor.
            gvP.Rows(i).Cells(dtPCol商品代碼).Style.BackColor = UnLockColor
            gvP.Rows(i).Cells(dtPCol商品代碼).Style.SelectionBackColor = UnLockColor
            gvP.Rows(i).Cells(dtPCol商品名稱).Style.SelectionForeColor = Color.Black
            gvP.Rows(i).Cells(dtPCol商品名稱).Style.SelectionBackColor = SelectColor
            gvP.Rows(i).Cells(dtPCol商品名稱).Style.BackColor = SelectColor
            gvP.Rows(i).Cells(dtPCol商品數量).Style.BackColor = LockColor
            gvP.Rows(i).Cells(dtPCol商品數量).Style.SelectionBackColor = LockColor
            gvP.Rows(i).Cells(dtPCol商品單價).Style.BackColor = LockColor
            gvP.Rows(i).Cells(dtPCol商品單價).Style.SelectionBackColor = LockColor
            gvP.Rows(i).Cells(dtPCol組合商品).Style.SelectionForeColor = Color.Black
            gvP.Rows(i).Cells(dtPCol組合商品).Style.BackColor = SelectColor
            gvP.Rows(i).Cells(dtPCol組合商品).Style.SelectionBackColor = SelectColor
            gvP.Rows(i).Cells(dtPCol平台名稱).Style.BackColor = UnLockColor
            gvP.Rows(i).Cells(dtPCol平台名稱).Style.SelectionBackColor = UnLockColor
            gvP.Rows(i).Cells(dtPCol比對).Style.BackColor = LockColor
            gvP.Rows(i).Cells(dtPCol比對).Style.SelectionBackColor = LockColor
        Next

        '設定不能排序
        For c As Integer = 0 To gvP.ColumnCount - 1
            gvP.Columns(c).SortMode = DataGridViewColumnSortMode.NotSortable

            ' Price and quantity get shorter headers here; every column other than the two fixed
            ' at width 100 and these two auto-sizes to all cells.
            Select Case c
                Case dtPCol商品代碼, dtPCol組合商品
                    gvP.Columns(c).Width = 100
                Case dtPCol商品單價
                    gvP.Columns(c).HeaderText = fw("單價")
                Case dtPCol商品數量
                    gvP.Columns(c).HeaderText = fw("數量")
                Case Else
                    gvP.Columns(c).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End Select
        Next
        ' Runs last, so it sees the grid already filtered and styled.
        CheckDetailData(row_index, ck_all)

    End Sub


End Class
