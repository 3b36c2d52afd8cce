' Event handlers for the order header grid (gvOrder, backed by the dtO table) and the order detail
' grid (gvP). Clicking a header cell can open a lookup dialog that fills customer, logistics or
' payment fields in the matching dtO row. Any click on a header row also toggles its DL mark when
' on that column and loads that order's details into gvP through ShowgvP. In gvP, rows can be
' deleted or given a product through frmItemQuest, after which CheckDetailData is re-run for the
' order row selected in gvOrder. The handlers write through e.RowIndex into dtO, and the logistics
' case also reads the form-level myInfileFlag.
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form


#Region "前檯區"
#Region "前檯區_單頭"
    Private Sub gvOrder_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellContentClick

        If Me.gvOrder.RowCount <= 0 Then Exit Sub
        If Me.gvOrder.CurrentCell.RowIndex < 0 Then Exit Sub

        Select Case e.ColumnIndex
            Case dtOCol訂購人
                Dim str扣庫() As String = Nothing
                Dim dbl扣庫() As Double = Nothing
                Dim tmpstrM() As String = Nothing
                Dim strCoCond() As String = Nothing
                Dim dt As New DataTable
                Dim bfoundRow As Boolean = False
                Dim mystr As String = ""
                Dim strthisid As String = ""
                ' cusqryhead fills its ByRef arguments; bfoundRow stays False when nothing is
                ' chosen, so the row is left untouched.
                Fun_Days.cusqryhead(str扣庫, dbl扣庫, tmpstrM, strCoCond, bfoundRow, mystr, strthisid, Nothing, Nothing, Nothing)

                If bfoundRow = False Then Exit Sub
                ' Items 1 to 4 of the returned array go to customer number, orderer, mobile phone
                ' and phone; item 0 is not used here.
                dtO.Rows(e.RowIndex).Item(dt0ColEZ顧客編號) = tmpstrM(1)
                dtO.Rows(e.RowIndex).Item(dtOCol訂購人) = tmpstrM(2)
                dtO.Rows(e.RowIndex).Item(dt0Col訂購人行動電話) = tmpstrM(3)
                dtO.Rows(e.RowIndex).Item(dt0Col訂購人電話) = tmpstrM(4)
            Case dt0Col物流名稱
                Dim mystr As String = ""
                Dim mystr2 As String = ""
                Dim mystr3 As String = ""
                Dim strthistbl As String = ""

                Dim strCoCond() As String = Nothing
                Dim objHelpSel As New sHelpSEL
                objHelpSel.Owner = Me
                ' On success strCoCond holds at least four items: carrier, logistics method, and
                ' two name parts that are joined into the display name.
                If objHelpSel.gHelp("TBA103", Me.Name, strCoCond, "", "", "", "") = True Then
                    dtO.Rows(e.RowIndex).Item(dt0Col物流商) = Fun_Days.Trim(strCoCond(0))
                    dtO.Rows(e.RowIndex).Item(dt0Col物流方式) = Fun_Days.Trim(strCoCond(1))
                    ' The display name joins the two parts with ":" while mystr2, used only for
                    ' keyword matching below, joins them with a space.
                    dtO.Rows(e.RowIndex).Item(dt0Col物流名稱) = Fun_Days.Trim(strCoCond(2)) & ":" & Fun_Days.Trim(strCoCond(3))
                    mystr2 = Fun_Days.Trim(strCoCond(2)) & " " & Fun_Days.Trim(strCoCond(3))
                    If mystr.Trim = "" Then
                        ' Only the two import flags listed build the check string; any other
                        ' import source leaves the CkFlag column as it was.
                        Select Case myInfileFlag
                            Case "bidyahoo", "ruten"
                                strthistbl = mystr2
                                ' Each keyword test that matches sets a bracketed store tag and
                                ' jumps to lyFO; if none match, execution falls through to lyFO
                                ' with an empty tag.
                                If strthistbl.IndexOf("全家") >= 0 Then
                                    mystr = "(FamilyMart)"
                                    GoTo lyFO
                                End If
                                If strthistbl.IndexOf("萊爾富") >= 0 Then
                                    mystr = "(Hi-Life)"
                                    GoTo lyFO
                                End If
                                If strthistbl.IndexOf("7-ELEVEN") >= 0 Then
                                    mystr = "(7-11)"

                                    GoTo lyFO
                                End If
                                If strthistbl.IndexOf("7-11") >= 0 Then
                                    mystr = "(7-11)"

                                    GoTo lyFO
                                End If
' Builds six "€"-separated fields: platform order number, empty, store tag, store-paid amount,
' empty, and the import flag in brackets. With order 123, tag "(X)", amount 300 and flag "f" the
' value is "123€€(X)€300€€(f)".
lyFO:                           mystr3 = dtO.Rows(e.RowIndex).Item(dtOCol平台單號)
                                mystr3 = mystr3 & "€"
                                mystr3 = mystr3 & "€" & mystr
                                mystr3 = mystr3 & "€" & dtO.Rows(e.RowIndex).Item(dtOCol超商收付金額)
                                mystr3 = mystr3 & "€"
                                mystr3 = mystr3 & "€" & "(" & myInfileFlag & ")"
                                Me.dtO.Rows(e.RowIndex).Item(dtOColCkFlag) = mystr3
                            Case Else

                        End Select
                    End If
                End If
                ' The lookup dialog is closed and disposed whether or not a choice was made.
                objHelpSel.Close()
                objHelpSel.Dispose()
            Case dt0Col顧客付款方式名稱
                Dim strCoCond() As String = Nothing
                Dim objHelpSel As New sHelpSEL
                objHelpSel.Owner = Me
                ' The first two returned items are the payment method code and its display name.
                If objHelpSel.gHelp("TBB009AC", Me.Name, strCoCond, "", "", "", "") = True Then
                    dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式) = strCoCond(0)
                    dtO.Rows(e.RowIndex).Item(dt0Col顧客付款方式名稱) = strCoCond(1)
                End If
                objHelpSel.Close()
                objHelpSel.Dispose()
        End Select

    End Sub

    Private Sub gvOrder_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellClick
        ' The DL column acts as a toggle between "V" and empty, and the row's text colour follows
        ' it: navy when marked, black when not.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = dtOColDL Then
            If dtO.Rows(e.RowIndex).Item("DL") = "V" Then
                dtO.Rows(e.RowIndex).Item("DL") = ""
                Me.gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Black
            Else
                dtO.Rows(e.RowIndex).Item("DL") = "V"
                Me.gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Navy
            End If
        End If

        ' Every column, DL included, then reloads the detail grid for the clicked row, keyed by
        ' its "編號" cell.
        Select Case e.ColumnIndex
            Case Else
                If Me.gvOrder.RowCount > 0 Then
                    If e.RowIndex >= 0 Then
                        Try
                            ' DoEvents before and after the reload lets pending UI messages, such
                            ' as the colour change above, be processed around ShowgvP.
                            Application.DoEvents()
                            ShowgvP(gvOrder.Item("編號", e.RowIndex).Value & "", e.RowIndex, False)

                        Catch ex As Exception
                            ShowMsg(Me, ex, Err, "", False)

                        Finally
                            Application.DoEvents()

                        End Try
                    End If
                End If
        End Select
    End Sub
    Private Sub gvOrder_DataBindingComplete(sender As System.Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles gvOrder.DataBindingComplete

    End Sub
    ''' <summary>
    ''' Handling this event, even with an empty body, stops the grid from showing its default
    ''' data-error dialog.
    ''' </summary>
    Private Sub gvOrder_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvOrder.DataError

    End Sub
#End Region

#Region "前檯區_明細"

    Private Sub gvP_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellClick

    End Sub
    Private Sub gvP_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellContentClick
        If Me.gvP.RowCount <= 0 Then Exit Sub
        If Me.gvP.CurrentCell.RowIndex < 0 OrElse e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            ' Column 0 of gvP is treated as the delete button.
            Case 0

                Try
                    ' If the current row cannot be removed, the error is shown to the user,
                    ' and the totals and detail check are redone either way.
                    Me.gvP.Rows.RemoveAt(Me.gvP.CurrentRow.Index)

                Catch ex As Exception
                    ShowMsg(Me, ex, Err, "", False)
                End Try
                RestMaoney()
                ' The detail check runs only when an order row is selected, so a click with no
                ' current header row does not throw.
                If gvOrder.CurrentRow IsNot Nothing Then CheckDetailData(gvOrder.CurrentRow.Index, False)
        End Select
    End Sub
    Private Sub gvP_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellDoubleClick
        If Me.gvP.RowCount <= 0 Then Exit Sub
        If Me.gvP.CurrentCell.RowIndex < 0 Then Exit Sub
        Dim tmpstrM() As String = Nothing
        Dim strCoCond() As String = Nothing
        Dim dt As New DataTable
        Dim strMtitle As String = ""
        Dim strCondtitle As String = ""
        Select Case e.ColumnIndex
            Case dtPCol商品名稱
                Try
                    ' The arrays are sized for the lookup to fill; only items 1 and 2, code and
                    ' name, are read afterwards.
                    tmpstrM = New String(6) {}
                    strCoCond = New String(4) {}
                    Dim myStr商品代碼 As String = ""
                    '取出目前資料格的內容。
                    Dim IntI As Integer = InStr(gvP.Item(dtPCol商品名稱, e.RowIndex).Value, "→→")
                    If IntI <> 0 Then
                        Try
                            ' Remove(0, IntI + 1) drops everything up to and including both
                            ' arrows. For "Cup→→A01" InStr gives 4, five characters are removed,
                            ' and "A01" is left as the search hint.
                            myStr商品代碼 = gvP.Item(dtPCol商品名稱, e.RowIndex).Value.ToString.Trim.Remove(0, IntI + 1)
                        Catch ex As Exception
                            myStr商品代碼 = ""
                        End Try
                    Else
                        myStr商品代碼 = ""
                    End If
                    Dim objGetBarCono As New frmItemQuest
                    ' The sixth argument is False here and True in the combination case below,
                    ' which is the only difference between the two lookups.
                    If objGetBarCono.gHelp(tmpstrM, strCoCond, dt, strMtitle, strCondtitle, False, myStr商品代碼, False, False) = True Then
                        gvP.Item(dtPCol商品代碼, e.RowIndex).Value = tmpstrM(1)
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = tmpstrM(2)
                        ' A plain product pick clears any earlier combination mark on the row.
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = ""
                        CheckDetailData(gvOrder.CurrentRow.Index, False)
                    End If
                Catch ex As Exception
                    ShowMsg(Me, ex, Err, "", False)
                End Try
            Case dtPCol組合商品
                Try
                    tmpstrM = New String(6) {}
                    strCoCond = New String(4) {}
                    Dim myStr商品代碼 As String = ""
                    '取出目前資料格的內容。
                    Dim IntI As Integer = InStr(gvP.Item(dtPCol商品名稱, e.RowIndex).Value, "→→")
                    If IntI <> 0 Then
                        Try
                            myStr商品代碼 = gvP.Item(dtPCol商品名稱, e.RowIndex).Value.ToString.Trim.Remove(0, IntI + 1)
                        Catch ex As Exception
                            myStr商品代碼 = ""
                        End Try
                    Else
                        myStr商品代碼 = ""
                    End If
                    Dim objGetBarCono As New frmItemQuest
                    ' Reads the hint from the product-name column, the same as the plain pick, but
                    ' runs the lookup with the combination flag set.
                    If objGetBarCono.gHelp(tmpstrM, strCoCond, dt, strMtitle, strCondtitle, True, myStr商品代碼, False, False) = True Then
                        gvP.Item(dtPCol商品代碼, e.RowIndex).Value = tmpstrM(1)
                        gvP.Item(dtPCol商品名稱, e.RowIndex).Value = tmpstrM(2)
                        ' Marks the row with the text that Fun_frmAuto.fw returns for "組合品", so
                        ' the row shows it was picked as a combination.
                        gvP.Item(dtPCol組合商品, e.RowIndex).Value = Fun_frmAuto.fw("組合品")
                        CheckDetailData(gvOrder.CurrentRow.Index, False)
                    End If
                Catch ex As Exception
                    ShowMsg(Me, ex, Err, "", False)
                End Try
        End Select
    End Sub

#End Region

#End Region

End Class
