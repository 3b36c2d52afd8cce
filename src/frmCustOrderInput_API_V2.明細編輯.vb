' Manages the product-detail grid gvP for the order being entered. Double-clicking the name or
' combo column opens the frmItemQuest lookup, seeded with text taken from a cell, and writes the
' chosen code and name back. Writing the code cell raises CellValueChanged, which looks the code
' up in TBA011, fills the name, match status and combo flag, and calls CheckDetailData for the
' current gvOrder row. Quantity and price edits are checked for numeric text and then re-totalled
' from dtP by RestMaoney. The clear button empties dtO, dtP and dtS and zeroes the summary labels.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports EZTSlogic

Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    '=============================================
    '接單商品
#Region "gvP"
    Private Sub gvP_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellDoubleClick
        If gvP.RowCount > 0 AndAlso gvP.CurrentCell.RowIndex >= 0 Then
            Dim aArray(6), aArray1(4) As String
            Dim dt As New DataTable
            Dim a102, value00 As String
            a102 = "" : value00 = ""
            Select Case e.ColumnIndex
                Case dtPCol商品名稱
                    Try
                        Dim str001 As String
                        Dim aa As Integer
                        aArray = New String(6) {}
                        aArray1 = New String(4) {}
                        str001 = ""
                        ' InStr is 1-based and returns 0 when the full-width bracket is missing or
                        ' the cell is Nothing, so the search text is then left empty.
                        aa = InStr(gvP.Item(dtPCol平台名稱, e.RowIndex).Value, "）")
                        If aa <> 0 Then
                            Try
                                ' Remove(aa - 1) keeps only the text before the bracket; for
                                ' example, "abc）xyz" gives aa = 4, and Remove(3) leaves "abc".
                                str001 = gvP.Item(dtPCol平台名稱, e.RowIndex).Value.ToString.Trim.Remove(aa - 1)
                                'COL: 商品名稱 雙擊 [連線狀態]接單 同一row格內 先檢查是否有值因為等下要會將值帶入搜尋
                                str001 = str001.Replace(Fun_frmAuto.fw("（規格名稱: "), "")
                                str001 = str001.Replace(Fun_frmAuto.fw("未設"), "")
                            Catch ex As Exception
                                str001 = ""
                            End Try
                        Else
                            str001 = ""
                        End If
                        Dim fHelp As New frmItemQuest
                        ' The plain lookup and the combo lookup (below) pass the same arguments
                        ' except the sixth, which is False here and True there. aArray(1) and
                        ' aArray(2) are read back as the code and the name.
                        If fHelp.gHelp(aArray, aArray1, dt, a102, value00, False, str001, False, False) Then
                            gvP.Item(dtPCol商品代碼, e.RowIndex).Value = aArray(1)
                            gvP.Item(dtPCol商品名稱, e.RowIndex).Value = aArray(2)
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                            ' This needs a current row in gvOrder; if there is none, the exception
                            ' is caught below and shown in a message box.
                            CheckDetailData(gvOrder.CurrentRow.Index, False, False)
                        End If
                    Catch ex As Exception
                        MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")

                    End Try
                Case dtPCol組合商品
                    Try
                        Dim str01 As String
                        Dim bb As Integer
                        aArray = New String(6) {}
                        aArray1 = New String(4) {}
                        str01 = ""
                        ' Only the text after the first "→→" is used as the search text; for
                        ' example, "X→→Y" gives bb = 2, and Remove(0, 3) leaves "Y".
                        bb = InStr(gvP.Item(dtPCol商品名稱, e.RowIndex).Value, "→→")
                        If bb <> 0 Then
                            Try
                                str01 = gvP.Item(dtPCol商品名稱, e.RowIndex).Value.ToString.Trim.Remove(0, bb + 1)
                            Catch ex As Exception
                                str01 = ""
                            End Try
                        Else
                            str01 = ""
                        End If

                        Dim fHelp As New frmItemQuest
                        If fHelp.gHelp(aArray, aArray1, dt, a102, value00, True, str01, False, False) Then
                            gvP.Item(dtPCol商品代碼, e.RowIndex).Value = aArray(1)
                            gvP.Item(dtPCol商品名稱, e.RowIndex).Value = aArray(2)
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = Fun_frmAuto.fw("組合品")
                            CheckDetailData(gvOrder.CurrentRow.Index, False, False)
                        End If
                    Catch ex As Exception
                        MsgBox_fw(ex.Message, MsgBoxStyle.OkOnly, "")
                    End Try
            End Select
        End If
    End Sub
    '=================================================
    Private Sub gvP_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellValueChanged
        '說明:防止點擊空白處錯誤
        If e.RowIndex >= 0 AndAlso gvP.RowCount > 0 AndAlso gvP.CurrentCell.RowIndex >= 0 Then
            Select Case e.ColumnIndex
                Case dtPCol商品數量, dtPCol商品單價
                    ' Rows without a code are not re-totalled, which matches RestMaoney skipping
                    ' empty-code rows.
                    If gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim = "" Then Exit Select
                    Call RestMaoney()
                Case dtPCol商品代碼
                    Dim dtC As New DataTable
                    ' The query is parameterised on the trimmed code. A01 is written back as the
                    ' code, C01 as the name, and a non-blank C51 marks the item as combo.
                    AdoConn1.objCmd.CommandText = "select A01,C01,C51 from TBA011 where A01=@A01 "
                    ' The command object is shared through AdoConn1, so its parameters are cleared
                    ' before and after use so that no stale @A01 is left behind.
                    AdoConn1.objCmd.Parameters.Clear()
                    AdoConn1.objCmd.Parameters.AddWithValue("@A01", gvP.Item(dtPCol商品代碼, e.RowIndex).Value.ToString.Trim)
                    AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
                    AdoConn1.objAdapt.Fill(dtC)
                    AdoConn1.objCmd.Parameters.Clear()
                    ' An unknown code blanks the name and combo flag and marks the row as failed,
                    ' but keeps the typed code.
                    If dtC.Rows.Count = 0 Then
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = ""
                        gvP.Item(dtPCol比對, e.RowIndex).Value = "失敗"
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                    Else
                        '代碼相同時不寫回，寫回會再觸發 CellValueChanged(一再遞迴)
                        If gvP.Item(dtPCol商品代碼, e.RowIndex).Value & "" <> dtC.Rows(0)("A01") & "" Then gvP.Item(dtPCol商品代碼, e.RowIndex).Value = dtC.Rows(0)("A01") & ""
                        ' The name column has no case in this Select, so writing it does not cause
                        ' further work here.
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = dtC.Rows(0)("C01") & ""
                        gvP.Item(dtPCol比對, e.RowIndex).Value = Fun_frmAuto.fw("比對成功")
                        If Fun_Days.Trim(dtC.Rows(0)("C51") & "") <> "" Then
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = Fun_frmAuto.fw("組合品")
                        Else
                            gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                        End If
                    End If

                    ' CheckDetailData runs whether or not the lookup matched, so the order row is
                    ' re-checked after every code change.
                    CheckDetailData(gvOrder.CurrentRow.Index, False, False)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Having any DataError handler stops the grid from showing its default error dialog, so
    ''' conversion errors are silently ignored.
    ''' </summary>
    Private Sub gvP_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles gvP.DataError
        '說明:防止點擊空白處錯誤

    End Sub
    '=============================================
    '說明: 數量, 單價
    Private Sub gvP_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gvP.CellValidating
        ' Blank input passes validation, so a quantity or price can be cleared.
        If e.RowIndex >= 0 AndAlso e.FormattedValue.ToString.Length <> 0 Then
            Select Case e.ColumnIndex
                Case dtPCol商品數量
                    If Not IsNumeric_X(e.FormattedValue.ToString) Then
                        Dim ErrorMsg = Fun_frmAuto.fw("錯誤!!數量，請輸入數值，勿輸入全形字體。")
                        ' Row ErrorText shows the error icon on the row. e.Cancel keeps focus in
                        ' the cell, and CancelEdit restores the value it had before editing.
                        gvP.Rows(e.RowIndex).ErrorText = ErrorMsg
                        e.Cancel = True
                        gvP.CancelEdit()
                        MsgBox_fw(ErrorMsg, MsgBoxStyle.OkOnly, "")
                        Exit Sub
                    End If
                Case dtPCol商品單價
                    If Not IsNumeric_X(e.FormattedValue.ToString) Then
                        Dim ErrorMsg = Fun_frmAuto.fw("錯誤!!金額，請輸入數值，勿輸入全形字體。")
                        gvP.Rows(e.RowIndex).ErrorText = ErrorMsg
                        e.Cancel = True
                        gvP.CancelEdit()
                        MsgBox_fw(ErrorMsg, MsgBoxStyle.OkOnly, "")
                        Exit Sub
                    End If
            End Select
        End If
    End Sub
#End Region
    '===================================================
    '說明:將賣場上的商品加總
    Private Sub RestMaoney()
        ' Quantities are summed, and each row's quantity times unit price is added to the amount.
        ' For example, rows (2, 100) and (3, 50) give 5 and 350. Rows with an empty code are skipped.
        Dim money As Decimal = 0, pro As Decimal = 0
        For Each dRowP As DataRow In dtP.Rows
            If dRowP("商品代碼") & "" <> "" Then
                pro = pro + dRowP("商品數量")
                money = money + dRowP("商品數量") * dRowP("商品單價")
            End If
        Next
        ' The Decimal totals are converted implicitly to text for the labels.
        Labelpro.Text = pro
        Labelmoney.Text = money
    End Sub
    '============================================
    '說明: 清除按鈕
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgain.Click
        ' The "again" button turns back into the import button and adding is enabled again. The
        ' tables are cleared, so the labels are reset to "0" to match.
        btnIn.Visible = True
        btnAgain.Visible = False
        dtO.Clear()
        dtP.Clear()
        dtS.Clear()
        btnAdd.Enabled = True
        ComboC01.Enabled = True
        Labelorder.Text = "0" : Labelpro.Text = "0" : Labelmoney.Text = "0"
    End Sub


End Class
