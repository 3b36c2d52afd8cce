' Handles clicks on an order-entry form's two grids: gvOrder, whose grid row indexes are used
' directly as dtO row indexes, and the product grid gvP. Order-cell clicks edit the freight, pick
' a customer, carrier or payment method through help dialogs, or map an unmapped source payment or
' shipping method through frmCustOrderSet1. After a mapping, the mapping tables are queried again
' and every row still marked 點我設定 is refreshed. Any order-cell click also loads that order's
' products through ShowgvP. Product-grid clicks either remove a product and recompute amounts, or
' open the product's Shopee seller page. clsrow clears the row filters on dtO, dtP and dtS.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Strings
Imports System
Imports System.Net.Sockets
Imports System.Security
Imports System.Security.Cryptography
Imports ShopeeSdkV2
Imports ShopeeSDK.Api
Imports ShopeeSDK.Api.V2
Imports ShopeeSDK.constants
Imports System.Collections.Concurrent
Imports ShopeeSDK.model
Imports ShopeeSDK.util
Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empties the DefaultView filters of all three tables so every row is visible again.
    ''' </summary>
    Sub clsrow()
        dtO.DefaultView.RowFilter = ""
        dtP.DefaultView.RowFilter = ""
        dtS.DefaultView.RowFilter = ""
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked column. The row index from the grid is used directly against
    ''' dtO.Rows, so grid row order must match table row order.
    ''' </summary>
    Private Sub gvOrder_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellContentClick
        ' Ignores clicks on an empty grid or on a header row, where RowIndex is -1.
        If gvOrder.RowCount <= 0 OrElse gvOrder.CurrentCell.RowIndex < 0 OrElse e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim dtx_SQL As String = ""
        Dim dtx_System_Exception As String = ""
        Dim dtxTemp1 As New DataTable
        With gvOrder
            Select Case e.ColumnIndex
                Case dt0Col運費
                    Dim NewMoney1 As Decimal
                    Dim NewMoney1_PC As Integer
                    ' The current freight is stored in an Integer, so any fraction is rounded
                    ' before it becomes the prompt's default.
                    NewMoney1_PC = Fun_App.CDBL_X(dtO.Rows(e.RowIndex).Item(dt0Col運費))
                    Try
                        ' Cancelling returns an empty string and typing "abc" is not numeric. In
                        ' both cases CDec throws and the catch restores the old value.
                        NewMoney1 = CDec(InputBox(Fun_frmAuto.fw("請輸入:新運費 "), "新運費", CStr(NewMoney1_PC)))
                    Catch ex As Exception
                        NewMoney1 = NewMoney1_PC
                    End Try
                    dtO.Rows(e.RowIndex).Item(dt0Col運費) = NewMoney1
                    Exit Sub
                Case dtOCol訂購人

                    Dim CustFileStr() As String = Nothing
                    Dim CustMoneyFixed() As Double = Nothing
                    Dim CustRowsStr() As String = Nothing '0 =系統序號          '1 =訂購人工號      
                    Dim CustRowsStr_sp() As String = Nothing
                    Dim CusTb1 As New DataTable

                    Dim FindData As Boolean = False
                    Dim strGetAutoCR3 As String = ""
                    Dim strTemp512 As String = ""
                    Dim FrmTemp512 As Form = Nothing
                    ' cusqryhead fills these arrays by reference. FindData stays False when no
                    ' customer was chosen.
                    Call Fun_Days.cusqryhead(CustFileStr, CustMoneyFixed,
                                   CustRowsStr, CustRowsStr_sp,
                                   FindData, strGetAutoCR3,
                                     strTemp512, FrmTemp512, Nothing, Nothing)
                    If FindData = False Then Exit Sub
                    ' Indexes 1 to 4 of the selected customer row supply the customer number, name
                    ' and two phone numbers.
                    dtO.Rows(e.RowIndex).Item(dt0ColEZ顧客編號) = CustRowsStr(1) '顧客編號
                    dtO.Rows(e.RowIndex).Item(dtOCol訂購人) = CustRowsStr(2) '顧客名稱
                    dtO.Rows(e.RowIndex).Item(dt0Col訂購人行動電話) = CustRowsStr(3) '電話
                    dtO.Rows(e.RowIndex).Item(dt0Col訂購人電話) = CustRowsStr(4) '電話

                Case dt0Col物流名稱
                    Dim strTemp183() As String = Nothing
                    Dim sh = New sHelpSEL
                    sh.Owner = Me
                    Dim aBoolean As Boolean
                    ' gHelp returns True only when a row was picked, and fills strTemp183 with
                    ' that row's fields.
                    aBoolean = sh.gHelp("TBA103", Me.Name, strTemp183, "", "", "", "")
                    If aBoolean = True Then
                        dtO.Rows(e.RowIndex).Item(dt0Col物流商) = Fun_Days.Trim(strTemp183(0))
                        dtO.Rows(e.RowIndex).Item(dt0Col物流方式) = Fun_Days.Trim(strTemp183(1))
                        ' The display name is joined as "first:second", the same format the
                        ' shipping mapping below builds.
                        dtO.Rows(e.RowIndex).Item(dt0Col物流名稱) = Fun_Days.Trim(strTemp183(2)) & ":" & Fun_Days.Trim(strTemp183(3))
                    End If
                    sh.Close()
                    sh.Dispose()

                Case dt0Col顧客付款方式名稱
                    Dim strTemp235() As String = Nothing
                    Dim sh = New sHelpSEL
                    sh.Owner = Me
                    Dim aBoolean As Boolean
                    aBoolean = sh.gHelp("TBB009AC", Me.Name, strTemp235, "", "", "", "")
                    If aBoolean = True Then
                        dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式) = strTemp235(0)
                        dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式名稱) = strTemp235(1)
                    End If
                    sh.Close()
                    sh.Dispose()

                Case dt0Col來源付款方式已關聯
                    ' 點我設定 marks a source method that has no local mapping yet. Other values are
                    ' the shortened local name, so clicking them does nothing.
                    If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col來源付款方式已關聯)) = "點我設定" Then
                        Dim Fx1 As New frmCustOrderSet1
                        ' The third argument is 0 here and 1 in the shipping branch. It tells the
                        ' same dialog which kind of mapping to edit.
                        Fx1.gHelp(myInfileFlag, "B", 0, Me.dtO.Rows(e.RowIndex).Item(dt0Col來源付款方式))
                        Fx1.Close()
                        Fx1.Dispose()

                        '顯示
                        Dim dtx1 As New DataTable
                        ' Loads every payment mapping for the current source flag at once, so all
                        ' unmapped rows can be resolved in one pass.
                        dtx_SQL = " select a.A01 as KA01,a.A02 as KA02,b.A01,b.C01 from TBA138 as a inner join TBB009AC as b on a.C01=b.A01 where a.A01='" & Replace(myInfileFlag, "'", "''") & "'"
                        dtx1 = AdoConn1.GetDataTable(AdoConn1, dtx_SQL, dtx_System_Exception)
                        ' With no mappings at all, the rows keep their 點我設定 markers.
                        If dtx1.Rows.Count <= 0 Then Exit Sub

                        Dim i As Integer
                        For i = 0 To dtO.Rows.Count - 1
                            If Fun_Days.Trim(dtO.Rows(i).Item(dt0Col來源付款方式已關聯)) = "點我設定" Then
                                ' Filters the in-memory result by source flag and source code.
                                ' Quotes in the code are doubled so the filter expression stays
                                ' valid.
                                dtx1.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & Replace(dtO.Rows(i).Item(dt0Col來源付款方式) & "", "'", "''") & "'"
                                dtxTemp1 = dtx1.DefaultView.ToTable
                                ' The filter is reset right away so the next row's lookup starts
                                ' from the full result.
                                dtx1.DefaultView.RowFilter = ""
                                If dtxTemp1.Rows.Count > 0 Then
                                    dtO.Rows(i).Item(dt0Col顧客付款方式) = dtxTemp1.Rows(0).Item("A01") & ""
                                    dtO.Rows(i).Item(dt0Col顧客付款方式名稱) = dtxTemp1.Rows(0).Item("C01") & ""
                                    ' The marker is replaced by the first five characters of the
                                    ' mapped name. For example, a name of seven characters shows
                                    ' only its first five.
                                    dtO.Rows(i).Item(dt0Col來源付款方式已關聯) = Microsoft.VisualBasic.Left(Fun_Days.Trim(dtxTemp1.Rows(0).Item("C01")), 5)
                                Else
                                    dtO.Rows(i).Item(dt0Col來源付款方式已關聯) = "點我設定"
                                End If

                                dtxTemp1.Clear()
                                dtxTemp1.Reset()
                            End If
                        Next

                    End If

                Case dt0Col來源貨運方式已關聯
                    If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col來源貨運方式已關聯)) = "點我設定" Then
                        Dim Fx2 As New frmCustOrderSet1
                        Fx2.gHelp(myInfileFlag, "B", 1, Me.dtO.Rows(e.RowIndex).Item(dt0Col來源貨運方式))
                        Fx2.Close()
                        Fx2.Dispose()


                        '顯示
                        Dim dtx1 As New DataTable
                        ' TBA137 maps a source code to a local shipping method in TBA104, and
                        ' TBA103 supplies the carrier's name as C01M. rtrim drops trailing padding
                        ' before the names are joined.
                        dtx_SQL = " select b.A01 as KA01,b.A02 as KA02,a.A01,a.A02,rtrim(a.C01) as C01,rtrim(c.C01) as C01M from ((TBA104 a "
                        dtx_SQL = dtx_SQL & " inner join TBA137 b on a.A02=b.C01)"
                        dtx_SQL = dtx_SQL & " inner join TBA103 c on a.A01=c.A01)"
                        dtx_SQL = dtx_SQL & " where b.A01='" & Replace(myInfileFlag, "'", "''") & "'"
                        dtx1 = AdoConn1.GetDataTable(AdoConn1, dtx_SQL, dtx_System_Exception)
                        If dtx1.Rows.Count <= 0 Then Exit Sub

                        Dim i As Integer
                        For i = 0 To dtO.Rows.Count - 1
                            If Fun_Days.Trim(dtO.Rows(i).Item(dt0Col來源貨運方式已關聯)) = "點我設定" Then
                                dtx1.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & Replace(dtO.Rows(i).Item(dt0Col來源貨運方式) & "", "'", "''") & "'"
                                dtxTemp1 = dtx1.DefaultView.ToTable
                                dtx1.DefaultView.RowFilter = ""
                                If dtxTemp1.Rows.Count > 0 Then
                                    dtO.Rows(i).Item(dt0Col物流商) = dtxTemp1.Rows(0).Item("A01") & ""
                                    dtO.Rows(i).Item(dt0Col物流方式) = dtxTemp1.Rows(0).Item("A02") & ""
                                    ' Written as "carrier:method" to match what the carrier help
                                    ' dialog writes.
                                    dtO.Rows(i).Item(dt0Col物流名稱) = dtxTemp1.Rows(0).Item("C01M") & ":" & dtxTemp1.Rows(0).Item("C01")
                                    dtO.Rows(i).Item(dt0Col來源貨運方式已關聯) = Microsoft.VisualBasic.Left(Fun_Days.Trim(dtxTemp1.Rows(0).Item("C01")), 5)
                                Else
                                    dtO.Rows(i).Item(dt0Col來源貨運方式已關聯) = "點我設定"
                                End If

                                dtxTemp1.Clear()
                                dtxTemp1.Reset()
                            End If
                        Next

                    End If

                ' Collects the non-empty duplicate notes for orders, quotations and sales
                ' documents, each followed by vbCrLf2, into one message.
                Case dt0Col可能重複說明
                    '訂單說明顯示相同項目時 
                    If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複說明)) <> "" Then
                        Dim aC1 As String = ""
                        If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dtOCol可能重複訂單說明)) <> "" Then
                            aC1 &= Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dtOCol可能重複訂單說明)) & vbCrLf2
                        End If
                        If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複報價單說明)) <> "" Then
                            aC1 &= Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複報價單說明)) & vbCrLf2
                        End If
                        If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複銷售單說明)) <> "" Then
                            aC1 &= Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複銷售單說明)) & vbCrLf2
                        End If

                        Fun_Days.MsgBox_fw(aC1, MsgBoxStyle.OkOnly, "")
                    End If
            End Select

        End With

    End Sub

    ''' <summary>
    ''' Clicking the DL column toggles the row's mark between "V" (navy text) and empty (black
    ''' text).
    ''' </summary>
    Private Sub gvOrder_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellClick
        If e.ColumnIndex = dtOColDL AndAlso e.RowIndex >= 0 Then
            If dtO.Rows(e.RowIndex)("DL") = "V" Then
                dtO.Rows(e.RowIndex)("DL") = ""
                gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Black
            Else
                dtO.Rows(e.RowIndex)("DL") = "V"
                gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Navy
            End If

        End If

        ' The Case Else runs for every column, including DL, so any cell click also reloads the
        ' product grid for that order.
        Select Case e.ColumnIndex
            Case Else
                If gvOrder.RowCount > 0 AndAlso e.RowIndex >= 0 Then
                    Try
                        ' DoEvents before and after loading lets pending UI messages run around
                        ' the reload. Errors are shown instead of being raised.
                        Application.DoEvents()
                        Call ShowgvP(gvOrder.Item("編號", e.RowIndex).Value & "", e.RowIndex, False)
                    Catch ex As Exception
                        Call Fun_Days.ShowMsg(Me, ex, Err, "", False)
                    Finally
                        Application.DoEvents()
                    End Try

                End If
        End Select

    End Sub


    Private Sub gvOrder_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles gvOrder.DataBindingComplete
    End Sub

    ''' <summary>
    ''' Because DataError is handled with an empty body, cell conversion errors are dropped instead
    ''' of the grid showing its default error dialog.
    ''' </summary>
    Private Sub gvOrder_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvOrder.DataError
    End Sub

    Private Sub gvP_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellClick

    End Sub

    Private Sub gvP_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellContentClick
        ' Guards against an empty product grid and header clicks before any row is touched.
        If gvP.RowCount <= 0 Then Exit Sub
        If gvP.CurrentCell.RowIndex < 0 OrElse e.RowIndex < 0 Then Exit Sub



        Select Case e.ColumnIndex
            ' Column 0 removes the product. The row removed is CurrentRow, which a click moves to
            ' the clicked row.
            Case 0
                '移除此商品
                Try
                    gvP.Rows.RemoveAt(gvP.CurrentRow.Index)
                Catch ex As Exception
                    Call Fun_Days.ShowMsg(Me, ex, Err, "", False)
                    Exit Sub
                End Try

                ' Amounts are recomputed only after the removal, so totals exclude the removed
                ' product. The current order's detail check then runs again.
                Call RestMaoney()
                If gvOrder.CurrentRow IsNot Nothing Then Call CheckDetailData(gvOrder.CurrentRow.Index, False, False)

                Exit Sub
            Case dtPCol蝦皮商品名稱
                ' Builds the seller-portal product page address from the product code in the row,
                ' then opens it.
                Dim aa As String = "https://seller.shopee.tw/portal/product/" & Fun_Days.Trim(gvP.Item(dtPCol蝦皮商品代碼, e.RowIndex).Value) & "/"
                Fun_App.GetWeb(aa, False)
        End Select

    End Sub

End Class
