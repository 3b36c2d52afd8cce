' Handles clicks in the order grid and the product-detail grid of this partial form. Clicking
' lookup cells in the order grid opens help dialogs and writes the chosen customer, logistics or
' payment values into the bound table dtO. Clicking a mapping cell that still reads "點我設定" opens
' frmCustOrderSet2, then re-reads the saved mappings and applies them to every unmapped row. Any
' order cell click shows that order's detail lines through ShowgvP. In the detail grid, column 0
' deletes the current line and recalculates totals, and the product-name column opens the product
' page.
Imports System.Data
Imports System.Data.SqlClient
Imports EZTSlogic
Imports NPOI
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.HPSF
Imports NPOI.SS.UserModel
Imports System.Security.Cryptography.X509Certificates
Imports System.Math
Imports MomoSDK
Partial Public Class frmCustOrderInput_API_momo1
    Inherits System.Windows.Forms.Form

#Region ""

#End Region
    ''' <summary>
    ''' Removes the row filters from the three working tables so their default views show every row
    ''' again.
    ''' </summary>
    Sub clsrow()
        dtO.DefaultView.RowFilter = ""
        dtP.DefaultView.RowFilter = ""
        dtS.DefaultView.RowFilter = ""
    End Sub

    ''' <summary>
    ''' Header clicks (RowIndex -1) and an empty grid are ignored. dtO rows are addressed by the
    ''' grid's row index, so the grid order must match the table order.
    ''' </summary>
    Private Sub gvOrder_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellContentClick
        If gvOrder.RowCount > 0 AndAlso e.RowIndex >= 0 Then
            Dim Str As String = ""
            Dim errmsg As String = ""
            Dim dt As New DataTable
            Select Case e.ColumnIndex
                Case dtOCol訂購人
                    Dim arrHeader_y() As String = Nothing
                    Dim arrHeader() As Double = Nothing
                    Dim arrHeader_cn() As String = Nothing
                    Dim arrHeader_mn() As String = Nothing
                    Dim dPrice As New DataTable
                    Dim Find As Boolean = False
                    Dim Str1x As String = ""
                    Dim Str2x As String = ""
                    Dim fmx As Form = Nothing
                    ' cusqryhead fills the arrays and Find by reference. When no customer is
                    ' chosen, Find stays False and the row is left unchanged.
                    cusqryhead(arrHeader_y, arrHeader, arrHeader_cn, arrHeader_mn, Find, Str1x, Str2x, fmx, Nothing, Nothing)
                    If Find = False Then
                        Exit Sub
                    End If
                    ' Entries 2, 3 and 4 of arrHeader_cn go to the orderer, mobile phone and phone
                    ' columns.
                    dtO.Rows(e.RowIndex).Item(dtOCol訂購人) = arrHeader_cn(3 - 1)
                    dtO.Rows(e.RowIndex).Item(dt0Col訂購人行動電話) = arrHeader_cn(4 - 1)
                    dtO.Rows(e.RowIndex).Item(dt0Col訂購人電話) = arrHeader_cn(5 - 1)

                Case dt0Col物流名稱
                    Dim ary() As String = Nothing
                    Dim SHelp As New sHelpSEL

                    SHelp.Owner = Me
                    ' gHelp returns True only after a pick. ary then holds the carrier code, the
                    ' method code and two name parts, stored as "part2:part3".
                    If SHelp.gHelp("TBA103", Me.Name, ary, "", "", "", "") Then
                        dtO.Rows(e.RowIndex).Item(dt0Col物流商) = Trim(ary(0))
                        dtO.Rows(e.RowIndex).Item(dt0Col物流方式) = Trim(ary(1))
                        dtO.Rows(e.RowIndex).Item(dt0Col物流名稱) = Trim(ary(2)) & ":" & Trim(ary(3))
                    End If
                    ' The helper is closed and disposed whether or not anything was picked.
                    SHelp.Close()
                    SHelp.Dispose()
                Case dt0Col顧客付款方式名稱
                    Dim ary() As String = Nothing
                    Dim SHelp As New sHelpSEL
                    SHelp.Owner = Me
                    If SHelp.gHelp("TBB009AC", Me.Name, ary, "", "", "", "") Then
                        dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式) = ary(0)
                        dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式名稱) = ary(1)
                    End If
                    SHelp.Close()
                    SHelp.Dispose()
                Case dt0Col來源付款方式已關聯
                    ' Only the placeholder text triggers mapping. A mapped cell holds the first
                    ' five characters of the mapped name, so clicking it does nothing.
                    If Trim(dtO.Rows(e.RowIndex).Item(dt0Col來源付款方式已關聯)) = "點我設定" Then
                        Dim fm As New frmCustOrderSet2
                        fm.gHelp(Me.myInfileFlag, "B", 0, dtO.Rows(e.RowIndex).Item(dt0Col來源付款方式))
                        fm.Close() : fm.Dispose()

                        '判斷有無設定
                        Dim dt1 As New DataTable
                        ' Loads every saved payment mapping for this source, with KA02 as the
                        ' source value. If there are none, no row changes.
                        Str = " select a.A01 as KA01,a.A02 as KA02,b.A01,b.C01 from TBA138 as a inner join TBB009AC as b on a.C01=b.A01 where a.A01='" & Strings.Replace(Me.myInfileFlag, "'", "''") & "'"
                        dt1 = AdoConn1.GetDataTable(AdoConn1, Str, errmsg)
                        If dt1.Rows.Count <= 0 Then Exit Sub

                        ' Every row still showing the placeholder is updated, not just the clicked
                        ' one, so one mapping settles every order that carries the same source
                        ' payment value.
                        For I As Int32 = 0 To dtO.Rows.Count - 1
                            If Trim(dtO.Rows(I).Item(dt0Col來源付款方式已關聯)) = "點我設定" Then
                                ' Matches on source and source value, with quotes in the value
                                ' doubled.
                                dt1.DefaultView.RowFilter = " KA01='" & Me.myInfileFlag & "' AND KA02='" & Strings.Replace(dtO.Rows(I).Item(dt0Col來源付款方式) & "", "'", "''") & "'"
                                dt = dt1.DefaultView.ToTable
                                ' The filter is cleared right after copying, so dt1 is left
                                ' unfiltered when the loop ends.
                                dt1.DefaultView.RowFilter = ""
                                If dt.Rows.Count > 0 Then
                                    dtO.Rows(I).Item(dt0Col顧客付款方式) = dt.Rows(0).Item("A01") & ""
                                    dtO.Rows(I).Item(dt0Col顧客付款方式名稱) = dt.Rows(0).Item("C01") & ""
                                    ' For example, a mapped name "ABCDEFG" is shown as "ABCDE".
                                    ' Rows with no match keep the placeholder.
                                    dtO.Rows(I).Item(dt0Col來源付款方式已關聯) = Strings.Left(Trim(dt.Rows(0).Item("C01")), 5)
                                Else
                                    dtO.Rows(I).Item(dt0Col來源付款方式已關聯) = "點我設定"
                                End If

                                ' dt is emptied and its schema dropped after each row. The next
                                ' ToTable result replaces it.
                                dt.Clear()
                                dt.Reset()
                            End If
                        Next

                    End If
                Case dt0Col來源貨運方式已關聯
                    If Trim(dtO.Rows(e.RowIndex).Item(dt0Col來源貨運方式已關聯)) = "點我設定" Then
                        Dim fm As New frmCustOrderSet2
                        fm.gHelp(Me.myInfileFlag, "B", 1, dtO.Rows(e.RowIndex).Item(dt0Col來源貨運方式))
                        fm.Close() : fm.Dispose()

                        '判斷有無設定
                        Dim dt1 As New DataTable
                        ' TBA137 links the source shipping value to a method in TBA104, and TBA103
                        ' supplies the carrier name C01M. The logistics name is built as
                        ' "carrier:method", the same shape as a manual pick.
                        Str = " select b.A01 as KA01,b.A02 as KA02,a.A01,a.A02,rtrim(a.C01) as C01,rtrim(c.C01) as C01M from ((TBA104 a "
                        Str += " inner join TBA137 b on a.A02=b.C01)"
                        Str += " inner join TBA103 c on a.A01=c.A01)"
                        Str += " where b.A01='" & Strings.Replace(Me.myInfileFlag, "'", "''") & "'"
                        dt1 = AdoConn1.GetDataTable(AdoConn1, Str, errmsg)
                        If dt1.Rows.Count <= 0 Then Exit Sub

                        For I As Int32 = 0 To dtO.Rows.Count - 1
                            If Trim(dtO.Rows(I).Item(dt0Col來源貨運方式已關聯)) = "點我設定" Then
                                dt1.DefaultView.RowFilter = " KA01='" & Me.myInfileFlag & "' AND KA02='" & Strings.Replace(dtO.Rows(I).Item(dt0Col來源貨運方式) & "", "'", "''") & "'"
                                dt = dt1.DefaultView.ToTable
                                dt1.DefaultView.RowFilter = ""
                                If dt.Rows.Count > 0 Then
                                    dtO.Rows(I).Item(dt0Col物流商) = dt.Rows(0).Item("A01") & ""
                                    dtO.Rows(I).Item(dt0Col物流方式) = dt.Rows(0).Item("A02") & ""
                                    dtO.Rows(I).Item(dt0Col物流名稱) = dt.Rows(0).Item("C01M") & ":" & dt.Rows(0).Item("C01")
                                    dtO.Rows(I).Item(dt0Col來源貨運方式已關聯) = Strings.Left(Trim(dt.Rows(0).Item("C01")), 5)
                                Else
                                    dtO.Rows(I).Item(dt0Col來源貨運方式已關聯) = "點我設定"
                                End If

                                dt.Clear()
                                dt.Reset()
                            End If
                        Next

                    End If
                Case dt0Col可能重複說明
                    ' Joins the non-empty order, quotation and sales duplicate explanations, each
                    ' followed by vbCrLf2, into one message.
                    If Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複說明)) <> "" Then

                        Str = ""
                        If Trim(dtO.Rows(e.RowIndex).Item(dtOCol可能重複訂單說明)) <> "" Then Str += Trim(dtO.Rows(e.RowIndex).Item(dtOCol可能重複訂單說明)) & vbCrLf2
                        If Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複報價單說明)) <> "" Then Str += Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複報價單說明)) & vbCrLf2
                        If Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複銷售單說明)) <> "" Then Str += Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複銷售單說明)) & vbCrLf2
                        MsgBox_fw(Str, MsgBoxStyle.OkOnly, "")

                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Clicking DL toggles the row's "V" mark and shows marked rows in navy and unmarked rows in
    ''' black.
    ''' </summary>
    Private Sub gvOrder_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellClick
        If e.ColumnIndex = dtOColDL AndAlso e.RowIndex >= 0 Then
            If dtO.Rows(e.RowIndex).Item("DL") = "V" Then
                dtO.Rows(e.RowIndex).Item("DL") = ""
                gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = System.Drawing.Color.Black
            Else
                dtO.Rows(e.RowIndex).Item("DL") = "V"
                gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = System.Drawing.Color.Navy
            End If

        End If

        Select Case e.ColumnIndex
        End Select

        If gvOrder.RowCount > 0 AndAlso e.RowIndex >= 0 Then
            Try

                ' Pending UI messages are processed before and after the detail grid is reloaded.
                Application.DoEvents()
                ' The order's 編號 value and its row index choose which detail lines are shown.
                Call ShowgvP(gvOrder("編號", e.RowIndex).Value & "", e.RowIndex, False)

            Catch ex As Exception
                ShowMsg(Me, ex, Err, "", False)
            Finally
                Application.DoEvents()
            End Try
        End If

    End Sub

    Private Sub gvOrder_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles gvOrder.DataBindingComplete

    End Sub
    Private Sub gvOrder_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvOrder.DataError

    End Sub

    Private Sub gvP_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellClick

    End Sub
    Private Sub gvP_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellContentClick

        ' Requires a current cell and a non-header row before acting.
        If gvP.RowCount > 0 AndAlso gvP.CurrentCell.RowIndex >= 0 AndAlso e.RowIndex >= 0 Then
            Dim Str As String = ""
            Dim errmsg As String = ""
            Select Case e.ColumnIndex
                Case 0 '刪除
                    Try
                        ' If removing the current row fails, the error is shown and no row is removed.
                        gvP.Rows.RemoveAt(gvP.CurrentRow.Index)
                    Catch ex As Exception
                        ShowMsg(Me, ex, Err, "", False)
                    End Try
                    ' Totals are recalculated after the removal, then the detail check runs on
                    ' the current order.
                    RestMaoney()
                    ' The current order's detail is checked again after the deletion. This is
                    ' skipped when no order row is current.
                    If gvOrder.CurrentRow IsNot Nothing Then CheckDetailData(gvOrder.CurrentRow.Index, False)
                Case dtPCol蝦皮商品名稱
                    ' Base address of the product page. The trimmed product code is appended to
                    ' it.
                    Dim B2B_URL2 As String = "https://www.momoshop.com.tw/goods/GoodsDetail.jsp?i_code="


                    ' The momo product code is the i_code of its product page.
                    Call GetWeb(B2B_URL2 & Trim(gvP(dtPCol蝦皮商品代碼, e.RowIndex).Value), False)

            End Select

        End If
    End Sub

End Class
