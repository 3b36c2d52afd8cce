' Handles clicks in the order grid gvOrder and the detail grid gvP, writing the results back into
' the dtO order table that the grids show. Content clicks on order cells open pickers, edit the
' source-to-local payment or shipping mappings, or show duplicate warnings. A plain click on an
' order row toggles its DL mark and loads that order's detail through ShowgvP. Deleting a detail
' row in gvP is followed by RestMaoney and CheckDetailData so the current order is checked again.
' clsrow clears the row filters on dtO, dtP and dtS so each default view shows every row again.
Partial Public Class frmCustOrderInput_API
    Inherits System.Windows.Forms.Form

    Sub clsrow()
        dtO.DefaultView.RowFilter = ""
        dtP.DefaultView.RowFilter = ""
        dtS.DefaultView.RowFilter = ""
    End Sub
    Private Sub gvOrder_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellContentClick
        ' Exits when the grid has no rows or the current cell is in the header row.
        If gvOrder.RowCount <= 0 OrElse gvOrder.CurrentCell.RowIndex < 0 Then Exit Sub

        Dim Str_SQL As String = ""
        Dim merrmsg As String = ""
        Dim dt As New DataTable
        Dim X As Integer = e.ColumnIndex
        ' The dtOCol/dt0Col constants serve both as grid column indexes and as dtO column indexes,
        ' so the grid's column order must match dtO's; columns not listed here do nothing.
        Select Case X
            Case dtOCol訂購人
                Dim qFieldName() As String = Nothing
                Dim DefaultValue() As Double = Nothing
                Dim outValue() As String = Nothing
                Dim outValue2() As String = Nothing
                Dim dt1 As New DataTable
                Dim retcheck As Boolean = False
                Dim inputtitlestring As String = ""
                Dim inputsourcestring As String = ""
                Dim targetForm As Windows.Forms.Form = Nothing
                ' cusqryhead fills outValue by reference; when retcheck comes back False the pick
                ' was cancelled and the row is left unchanged, otherwise elements 2, 3 and 4 go to
                ' dtOCol訂購人, dt0Col訂購人行動電話 and dt0Col訂購人電話.
                Call Fun_Days.cusqryhead(qFieldName, DefaultValue, outValue, outValue2, retcheck, _
                                         inputtitlestring, inputsourcestring, targetForm, Nothing, Nothing)
                If retcheck = False Then Exit Sub
                dtO.Rows(e.RowIndex)(dtOCol訂購人) = outValue(2)
                dtO.Rows(e.RowIndex)(dt0Col訂購人行動電話) = outValue(3)
                dtO.Rows(e.RowIndex)(dt0Col訂購人電話) = outValue(4)

            Case dt0Col物流名稱
                Dim DefaultValue() As String = Nothing
                Dim objsHelp As New sHelpSEL
                objsHelp.Owner = Me
                ' On a pick, DefaultValue carries four values: the first two are stored as codes
                ' and the name is built as element 2 & ":" & element 3, so "A" and "B" become
                ' "A:B"; the picker is closed and disposed whether or not a value was picked.
                Dim retSName As Boolean = objsHelp.gHelp("TBA103", Me.Name, DefaultValue, "", "", "", "")
                If retSName = True Then
                    dtO.Rows(e.RowIndex)(dt0Col物流商) = Fun_Days.Trim(DefaultValue(0))
                    dtO.Rows(e.RowIndex)(dt0Col物流方式) = Fun_Days.Trim(DefaultValue(1))
                    dtO.Rows(e.RowIndex)(dt0Col物流名稱) = Fun_Days.Trim(DefaultValue(2)) & ":" & Fun_Days.Trim(DefaultValue(3))
                End If
                objsHelp.Close()
                objsHelp.Dispose()

            Case dt0Col顧客付款方式名稱
                Dim DefaultValue() As String = Nothing
                Dim objsHelp As New sHelpSEL
                objsHelp.Owner = Me
                Dim retSName As Boolean = objsHelp.gHelp("TBB009AC", Me.Name, DefaultValue, "", "", "", "")
                If retSName = True Then
                    dtO.Rows(e.RowIndex)(dt0Col顧客付款方式) = DefaultValue(0)
                    dtO.Rows(e.RowIndex)(dt0Col顧客付款方式名稱) = DefaultValue(1)
                End If
                objsHelp.Close()
                objsHelp.Dispose()


            Case dt0Col來源付款方式已關聯
                ' Only the placeholder "點我設定" opens the mapping form; once a row is mapped the
                ' cell holds a shortened name instead, and clicking it does nothing.
                If Fun_Days.Trim(dtO.Rows(e.RowIndex)(dt0Col來源付款方式已關聯)) <> "點我設定" Then
                    Exit Sub
                End If

                Dim mySet As New frmCustOrderSet1
                ' After the mapping form closes, the saved mappings are read back from the
                ' database instead of being taken from the form.
                mySet.gHelp(myInfileFlag, "B", 0, dtO.Rows(e.RowIndex)(dt0Col來源付款方式))
                mySet.Close()
                mySet.Dispose()
                Dim dtp1 As New DataTable
                ' The KA01/KA02 aliases keep the mapping keys apart from b.A01, so the filter
                ' below can match on the keys while A01 and C01 supply the local payment code and
                ' name; quotes in myInfileFlag are doubled.
                Str_SQL = " select a.A01 as KA01,a.A02 as KA02,b.A01,b.C01"
                Str_SQL &= " from TBA138 as a inner join TBB009AC as b on a.C01=b.A01"
                Str_SQL &= " where a.A01='" & Replace(myInfileFlag, "'", "''") & "'"
                dtp1 = Fun_Days.AdoConn1.GetDataTable(Fun_Days.AdoConn1, Str_SQL, merrmsg)
                If dtp1.Rows.Count <= 0 Then Exit Sub
                Dim intXm As Integer
                ' Every row still showing the placeholder is checked, not just the clicked one, so
                ' a single mapping fills all orders that share the same source payment value.
                For intXm = 0 To dtO.Rows.Count - 1 Step 1
                    If Fun_Days.Trim(dtO.Rows(intXm)(dt0Col來源付款方式已關聯)) = "點我設定" Then
                        With dtp1.DefaultView
                            ' The filter is cleared straight after ToTable copies the matches, so
                            ' the next row starts from the unfiltered view; & "" turns a null
                            ' source value into an empty string.
                            .RowFilter = " KA01='" & Replace(myInfileFlag, "'", "''") & "' AND KA02='" & Replace(dtO.Rows(intXm)(dt0Col來源付款方式) & "", "'", "''") & "'"
                            dt = dtp1.DefaultView.ToTable
                            dtp1.DefaultView.RowFilter = ""
                            If dt.Rows.Count > 0 Then
                                dtO.Rows(intXm)(dt0Col顧客付款方式) = dt.Rows(0)("A01") & ""
                                dtO.Rows(intXm)(dt0Col顧客付款方式名稱) = dt.Rows(0)("C01") & ""
                                ' The cell shows only the first five characters of the trimmed
                                ' name, so "ABCDEFG" becomes "ABCDE"; rows with no match keep the
                                ' placeholder.
                                dtO.Rows(intXm)(dt0Col來源付款方式已關聯) = Strings.Left(Fun_Days.Trim(dt.Rows(0)("C01")), 5)
                            Else
                                dtO.Rows(intXm)(dt0Col來源付款方式已關聯) = "點我設定"
                            End If

                            dt.Clear() : dt.Reset()
                        End With
                    End If
                Next

            Case dt0Col來源貨運方式已關聯
                If Fun_Days.Trim(dtO.Rows(e.RowIndex)(dt0Col來源貨運方式已關聯)) <> "點我設定" Then
                    Exit Sub
                End If

                Dim mySet As New frmCustOrderSet1
                mySet.gHelp(myInfileFlag, "B", 1, dtO.Rows(e.RowIndex)(dt0Col來源貨運方式))
                mySet.Close()
                mySet.Dispose()
                Dim dtp1 As New DataTable
                ' TBA137 maps source keys to TBA104 shipping methods, and TBA103 supplies the
                ' carrier name as C01M; rtrim removes padding so the joined name below has no
                ' inner spaces.
                Str_SQL = " select b.A01 as KA01,b.A02 as KA02,a.A01,a.A02,rtrim(a.C01) as C01,rtrim(c.C01) as C01M"
                Str_SQL &= " from ((TBA104 a "
                Str_SQL &= " inner join TBA137 b on a.A02=b.C01)"
                Str_SQL &= " inner join TBA103 c on a.A01=c.A01)"
                Str_SQL &= " where b.A01='" & Replace(myInfileFlag, "'", "''") & "'"
                dtp1 = Fun_Days.AdoConn1.GetDataTable(Fun_Days.AdoConn1, Str_SQL, merrmsg)
                If dtp1.Rows.Count <= 0 Then Exit Sub
                Dim intX As Integer
                For intX = 0 To dtO.Rows.Count - 1 Step 1
                    If Fun_Days.Trim(dtO.Rows(intX)(dt0Col來源貨運方式已關聯)) = "點我設定" Then
                        With dtp1.DefaultView
                            .RowFilter = " KA01='" & Replace(myInfileFlag, "'", "''") & "' AND KA02='" & Replace(dtO.Rows(intX)(dt0Col來源貨運方式) & "", "'", "''") & "'"
                            dt = dtp1.DefaultView.ToTable
                            dtp1.DefaultView.RowFilter = ""
                            If dt.Rows.Count > 0 Then
                                dtO.Rows(intX)(dt0Col物流商) = dt.Rows(0)("A01") & ""
                                dtO.Rows(intX)(dt0Col物流方式) = dt.Rows(0)("A02") & ""
                                ' The name is built in the same "carrier:method" shape as the
                                ' TBA103 picker above, so both paths give matching text.
                                dtO.Rows(intX)(dt0Col物流名稱) = dt.Rows(0)("C01M") & ":" & dt.Rows(0)("C01")
                                dtO.Rows(intX)(dt0Col來源貨運方式已關聯) = Strings.Left(Fun_Days.Trim(dt.Rows(0)("C01")), 5)
                            Else
                                dtO.Rows(intX)(dt0Col來源貨運方式已關聯) = "點我設定"
                            End If

                            dt.Clear() : dt.Reset()
                        End With
                    End If
                Next

            Case dt0Col可能重複說明
                ' Up to three non-empty explanations are joined into one message, each followed by
                ' Fun_Days.vbCrLf2; empty ones are skipped.
                If Fun_Days.Trim(dtO.Rows(e.RowIndex)(dt0Col可能重複說明)) = "" Then Exit Sub
                Dim mstr As String = ""
                If Fun_Days.Trim(dtO.Rows(e.RowIndex)(dtOCol可能重複訂單說明)) <> "" Then mstr &= Fun_Days.Trim(dtO.Rows(e.RowIndex)(dtOCol可能重複訂單說明)) & Fun_Days.vbCrLf2
                If Fun_Days.Trim(dtO.Rows(e.RowIndex)(dt0Col可能重複報價單說明)) <> "" Then mstr &= Fun_Days.Trim(dtO.Rows(e.RowIndex)(dt0Col可能重複報價單說明)) & Fun_Days.vbCrLf2
                If Fun_Days.Trim(dtO.Rows(e.RowIndex)(dt0Col可能重複銷售單說明)) <> "" Then mstr &= Fun_Days.Trim(dtO.Rows(e.RowIndex)(dt0Col可能重複銷售單說明)) & Fun_Days.vbCrLf2
                Fun_Days.MsgBox_fw(mstr, MsgBoxStyle.OkOnly, "")
        End Select
    End Sub

    Private Sub gvOrder_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvOrder.CellClick
        ' The DL toggle switches between "V" with navy text and "" with black text, and the click
        ' still goes on to load the row's detail below.
        If e.ColumnIndex = dtOColDL AndAlso e.RowIndex >= 0 Then
            If dtO.Rows(e.RowIndex)("DL") = "V" Then
                dtO.Rows(e.RowIndex)("DL") = ""
                gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Black
            Else
                dtO.Rows(e.RowIndex)("DL") = "V"
                gvOrder.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Navy
            End If
        End If

        Dim x As Integer = e.ColumnIndex
        ' Header-row clicks stop here, so ShowgvP only gets real rows.
        If gvOrder.RowCount <= 0 OrElse e.RowIndex < 0 Then Exit Sub

        Try
            ' Lets pending painting run before ShowgvP receives the row's 編號 value, with null read
            ' as empty, plus the row index.
            Application.DoEvents()
            ShowgvP(gvOrder("編號", e.RowIndex).Value & "", e.RowIndex, False)

        Catch ex As Exception
            ' Errors from loading the detail are shown through ShowMsg so they do not escape the
            ' event handler.
            Call Fun_Days.ShowMsg(Me, ex, Err, "", False)
        Finally
            Application.DoEvents()
        End Try
    End Sub

    Private Sub gvOrder_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles gvOrder.DataBindingComplete
    End Sub

    ''' <summary>
    ''' Because a handler is attached, the grid does not show its default dialog for cell data
    ''' errors.
    ''' </summary>
    Private Sub gvOrder_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gvOrder.DataError
    End Sub


    Private Sub gvP_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellClick

    End Sub

    Private Sub gvP_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvP.CellContentClick
        If gvP.RowCount <= 0 OrElse gvP.CurrentCell.RowIndex < 0 OrElse e.RowIndex < 0 Then Exit Sub

        Dim x As Integer = e.ColumnIndex
        Select Case x
            Case 0
                Try
                    ' Column 0 removes the current detail row; if removal throws, the message is
                    ' shown and the recalculation below is skipped.
                    gvP.Rows.RemoveAt(gvP.CurrentRow.Index)
                Catch ex As Exception
                    Call Fun_Days.ShowMsg(Me, ex, Err, "", False)
                    Exit Sub
                End Try

                ' After a removal RestMaoney is called, and CheckDetailData re-runs for the
                ' selected order row, which is skipped when no order row is current.
                RestMaoney()

                If gvOrder.CurrentRow IsNot Nothing Then Call CheckDetailData(gvOrder.CurrentRow.Index, False)

            Case dtPCol蝦皮商品名稱
                Dim url As String = "https://seller.shopee.tw/portal/product/"
                ' Opens a seller-portal product page, with the address built from a fixed base,
                ' the trimmed code from dtPCol蝦皮商品代碼 in the same row, and a trailing slash.
                Call Fun_App.GetWeb(url & Fun_Days.Trim(gvP.Item(dtPCol蝦皮商品代碼, e.RowIndex).Value) & "/", False)

        End Select

    End Sub

End Class
