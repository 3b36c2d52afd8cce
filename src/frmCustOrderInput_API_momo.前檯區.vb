' Holds the click handlers for the order grid gvOrder and the product grid gvP, which write to the
' order table dtO and the product grid rows. Clicking certain order columns opens lookup dialogs
' and copies the chosen codes and names into the clicked row. Clicking the source payment or
' shipping link opens a mapping form, then reloads the mappings for myInfileFlag and applies them
' to every unlinked row. Any click on an order row reloads gvP for that order through ShowgvP. In
' gvP, column 0 deletes a product row and then recalculates; the product-name column opens the
' product's page on the Shopee seller portal.
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Extractor
Imports NPOI.HSSF.Util
Imports NPOI.POIFS.FileSystem
Imports NPOI.HPSF
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HSSF.Record

Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clearing all three RowFilter strings makes the default views of dtO, dtP and dtS show every
    ''' row again.
    ''' </summary>
    Public Sub clsrow()
        dtO.DefaultView.RowFilter = ""
        dtP.DefaultView.RowFilter = ""
        dtS.DefaultView.RowFilter = ""
    End Sub

    Private Sub gvOrder_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellContentClick
        If gvOrder.RowCount > 0 Then
            ' Header-row clicks come in with RowIndex -1 and are ignored.
            If e.RowIndex < 0 Then Exit Sub
            Dim Msgstr1, MsgStr As String
            Msgstr1 = "": MsgStr = ""

            Dim dt As New DataTable

            Dim myCol As Integer = e.ColumnIndex

            If myCol = dtOCol訂購人 Then
                Dim myCaption As String() = Nothing

                '--Help 
                Dim myReturn() As Double = Nothing
                Dim myButtonE() As String = Nothing
                Dim myButtonV() As String = Nothing

                Dim myDt As New DataTable

                Dim myIsExpand As Boolean = False
                Dim myExpandCol As String = ""
                Dim myExpandValue As String = ""
                Dim myExpandffForm As Form = Nothing

                ' The query dialog sends back its results through ByRef arguments, and myIsExpand
                ' stays False unless a customer was picked.
                Fun_Days.cusqryhead(myCaption, myReturn, myButtonE, myButtonV, myIsExpand, myExpandCol, myExpandValue, myExpandffForm, Nothing, Nothing)

                If myIsExpand = False Then Exit Sub

                ' Elements 2, 3 and 4 of myButtonE fill the 訂購人, mobile-phone and phone columns,
                ' so the dialog must return at least five entries when myIsExpand is True.
                dtO.Rows(e.RowIndex).Item(dtOCol訂購人) = myButtonE(2)
                dtO.Rows(e.RowIndex).Item(dt0Col訂購人行動電話) = myButtonE(3)
                dtO.Rows(e.RowIndex).Item(dt0Col訂購人電話) = myButtonE(4)
            ElseIf myCol = dt0Col物流名稱 Then
                Dim S_Help() As String = Nothing

                Dim [MyClass] As New sHelpSEL
                [MyClass].Owner = Me
                ' The TBA103 lookup returns four values: carrier code, method code, and two name
                ' parts. The name column stores them as "part2:part3", for example "X:Y".
                If [MyClass].gHelp("TBA103", Me.Name, S_Help, "", "", "", "") = True Then
                    dtO.Rows(e.RowIndex).Item(dt0Col物流商) = Fun_Days.Trim(S_Help(0))
                    dtO.Rows(e.RowIndex).Item(dt0Col物流方式) = Fun_Days.Trim(S_Help(1))
                    dtO.Rows(e.RowIndex).Item(dt0Col物流名稱) = Fun_Days.Trim(S_Help(2)) & ":" & Fun_Days.Trim(S_Help(3))
                End If
                ' The dialog is closed and disposed whether or not a choice was made.
                [MyClass].Close()
                [MyClass].Dispose()
            ElseIf myCol = dt0Col顧客付款方式名稱 Then
                '用戶付款方式
                Dim S_Help() As String = Nothing

                Dim [MyClass] As New sHelpSEL
                [MyClass].Owner = Me
                If [MyClass].gHelp("TBB009AC", Me.Name, S_Help, "", "", "", "") = True Then
                    dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式) = S_Help(0)
                    dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式名稱) = S_Help(1)
                End If
                [MyClass].Close()
                [MyClass].Dispose()
            ElseIf myCol = dt0Col來源付款方式已關聯 Then
                '來源付款方式
                If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col來源付款方式已關聯)) = "點我設定" Then
                    Dim frm As New frmCustOrderSet2
                    ' Mode "B" with index 0 sets up a payment mapping; the shipping branch below
                    ' passes 1. The mappings are reloaded only after this form returns.
                    frm.gHelp(myInfileFlag, "B", 0, dtO.Rows(e.RowIndex).Item(dt0Col來源付款方式))
                    frm.Close()
                    frm.Dispose()
                    Dim dtN As New DataTable
                    ' TBA138 maps a source payment value (KA02) for this source flag (KA01) to a
                    ' TBB009AC payment code and name.
                    MsgStr = " select a.A01 as KA01,a.A02 as KA02,b.A01,b.C01 from TBA138 as a inner join TBB009AC as b on a.C01=b.A01" & _
                                " where a.A01='" & Replace(myInfileFlag, "'", "''") & "'"
                    dtN = AdoConn1.GetDataTable(AdoConn1, MsgStr, Msgstr1)
                    ' With no mappings for this source, no row is changed.
                    If dtN.Rows.Count = 0 Then Exit Sub
                    ' Every row still showing the placeholder is matched, not just the clicked
                    ' one. One mapping therefore links all orders that share the same source
                    ' payment value.
                    For i = 0 To dtO.Rows.Count - 1
                        If Fun_Days.Trim(dtO.Rows(i).Item(dt0Col來源付款方式已關聯)) = "點我設定" Then
                            ' Single quotes in the source value are doubled so that the RowFilter
                            ' expression still parses.
                            dtN.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & Replace(dtO.Rows(i).Item(dt0Col來源付款方式) & "", "'", "''") & "'"
                            dt = dtN.DefaultView.ToTable
                            ' The filter is cleared so that the next row is matched against the
                            ' full mapping table.
                            dtN.DefaultView.RowFilter = ""
                            If dt.Rows.Count > 0 Then
                                dtO.Rows(i).Item(dt0Col顧客付款方式) = dt.Rows(0).Item("A01") & ""
                                dtO.Rows(i).Item(dt0Col顧客付款方式名稱) = dt.Rows(0).Item("C01") & ""
                                ' The link cell then shows the first five characters of the
                                ' trimmed name. For example, "ABCDEFG" becomes "ABCDE", which
                                ' replaces the placeholder.
                                dtO.Rows(i).Item(dt0Col來源付款方式已關聯) = Microsoft.VisualBasic.Left(Fun_Days.Trim(dt.Rows(0).Item("C01")), 5)
                            Else
                                ' Rows with no matching mapping keep the placeholder so they can
                                ' still be clicked.
                                dtO.Rows(i).Item(dt0Col來源付款方式已關聯) = "點我設定"
                            End If
                            dt.Clear()
                            dt.Reset()
                        End If
                    Next
                End If
            ElseIf myCol = dt0Col來源貨運方式已關聯 Then
                '來源貨運方式(物流商)
                If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col來源貨運方式已關聯)) = "點我設定" Then
                    Dim frm As New frmCustOrderSet2
                    frm.gHelp(myInfileFlag, "B", 1, dtO.Rows(e.RowIndex).Item(dt0Col來源貨運方式))
                    frm.Close()
                    frm.Dispose()
                    Dim dtN As New DataTable
                    ' TBA137 maps a source shipping value to a TBA104 method by A02. TBA103
                    ' supplies the carrier name as C01M, and both names are right-trimmed.
                    MsgStr = " select b.A01 as KA01,b.A02 as KA02,a.A01,a.A02,rtrim(a.C01) as C01,rtrim(c.C01) as C01M from ((TBA104 a " _
                        & " inner join TBA137 b on a.A02=b.C01)" _
                        & " inner join TBA103 c on a.A01=c.A01)" _
                        & " where b.A01='" & Replace(myInfileFlag, "'", "''") & "'"
                    dtN = AdoConn1.GetDataTable(AdoConn1, MsgStr, Msgstr1)
                    If dtN.Rows.Count = 0 Then Exit Sub
                    For i = 0 To dtO.Rows.Count - 1
                        If Fun_Days.Trim(dtO.Rows(i).Item(dt0Col來源貨運方式已關聯)) = "點我設定" Then
                            dtN.DefaultView.RowFilter = " KA01='" & myInfileFlag & "' AND KA02='" & Replace(dtO.Rows(i).Item(dt0Col來源貨運方式) & "", "'", "''") & "'"
                            dt = dtN.DefaultView.ToTable
                            dtN.DefaultView.RowFilter = ""
                            If dt.Rows.Count > 0 Then
                                dtO.Rows(i).Item(dt0Col物流商) = dt.Rows(0).Item("A01") & ""
                                dtO.Rows(i).Item(dt0Col物流方式) = dt.Rows(0).Item("A02") & ""
                                ' The name uses the same "carrier:method" format as the manual
                                ' pick above.
                                dtO.Rows(i).Item(dt0Col物流名稱) = dt.Rows(0).Item("C01M") & ":" & dt.Rows(0).Item("C01")
                                dtO.Rows(i).Item(dt0Col來源貨運方式已關聯) = Microsoft.VisualBasic.Left(Fun_Days.Trim(dt.Rows(0).Item("C01")), 5)
                            Else
                                dtO.Rows(i).Item(dt0Col來源貨運方式已關聯) = "點我設定"
                            End If
                            dt.Clear()
                            dt.Reset()
                        End If
                    Next


                End If
            ElseIf myCol = dt0Col可能重複說明 Then
                ' The message joins whichever of the order, quotation and sales-slip duplicate
                ' explanations are non-empty, each followed by vbCrLf2.
                If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複說明)) <> "" Then
                    Dim MyMsg As String = ""

                    If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dtOCol可能重複訂單說明)) <> "" Then
                        MyMsg = MyMsg & Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dtOCol可能重複訂單說明)) & vbCrLf2
                    End If

                    If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複報價單說明)) <> "" Then
                        MyMsg = MyMsg & Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複報價單說明)) & vbCrLf2
                    End If

                    If Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複銷售單說明)) <> "" Then
                        MyMsg = MyMsg & Fun_Days.Trim(dtO.Rows(e.RowIndex).Item(dt0Col可能重複銷售單說明)) & vbCrLf2
                    End If

                    Fun_Days.MsgBox_fw(MyMsg, vbOKOnly, "")
                End If
            End If
        End If

    End Sub

    Private Sub gvOrder_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gvOrder.CellClick
        ' The DL cell toggles between "V" and blank, and any value other than "V" becomes "V".
        ' Marked rows are drawn in navy.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = dtOColDL Then
            If dtO.Rows(e.RowIndex).Item("DL") = "V" Then
                dtO.Rows(e.RowIndex).Item("DL") = ""
                gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Black
            Else
                dtO.Rows(e.RowIndex).Item("DL") = "V"
                gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Navy
            End If
        End If

        Dim nowCol As Integer
        nowCol = e.ColumnIndex

        ' This runs for every data-row click, including DL toggles, and reloads the product grid
        ' for that row's 編號.
        If gvOrder.RowCount > 0 Then
            If e.RowIndex >= 0 Then
                Try
                    Application.DoEvents()
                    ShowgvP(gvOrder.Item("編號", e.RowIndex).Value & "", e.RowIndex, False)

                Catch ex As Exception
                    ' Errors from loading the details are shown to the user and not passed on.
                    Fun_Days.ShowMsg(Me, ex, Err, "", False)
                Finally
                    Application.DoEvents()
                End Try
            End If
        End If
    End Sub

    Private Sub gvOrder_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles gvOrder.DataBindingComplete

    End Sub

    ''' <summary>
    ''' Because a handler is attached, the grid does not show its default data-error dialog, even
    ''' though this one is empty.
    ''' </summary>
    Private Sub gvOrder_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles gvOrder.DataError

    End Sub

    Private Sub gvP_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gvP.CellClick

    End Sub

    Private Sub gvP_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles gvP.CellContentClick
        If gvP.RowCount > 0 Then
            ' Both the clicked row and the grid's current cell must be on a data row.
            If gvP.CurrentCell.RowIndex < 0 OrElse e.RowIndex < 0 Then Exit Sub
            Select Case e.ColumnIndex
                Case 0
                    Try
                        ' The grid's current row is removed, which after a click is normally the
                        ' clicked row. The totals and the detail check for the selected order are
                        ' then re-run.
                        gvP.Rows.RemoveAt(gvP.CurrentRow.Index)
                    Catch ex As Exception
                        ShowMsg(Me, ex, Err, "", False)
                    End Try
                    RestMaoney()
                    If gvOrder.CurrentRow IsNot Nothing Then CheckDetailData(gvOrder.CurrentRow.Index, False)
                Case dtPCol蝦皮商品名稱
                    Dim url As String = "https://seller.shopee.tw/portal/product/"
                    ' The page address is built from the product code in the same row, with a
                    ' trailing slash.
                    Fun_App.GetWeb(url & Fun_Days.Trim(gvP.Item(dtPCol蝦皮商品代碼, e.RowIndex).Value) & "/", False)

            End Select
        End If
    End Sub

End Class
