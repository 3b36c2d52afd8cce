' Sets button visibility after an import check from END1, intErr and the intRowY/intRowchack
' counters, emptying dtO, dtP and dtS on failure; messages appear only while CheckAuto is
' unchecked.
Partial Public Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    '資料匯入檢查有無錯誤

    Private Sub endshow1()
        If END1 Then
            ' With no errors counted, the preview is shown, and the cmdItemAdd buttons appear only
            ' when my蝦皮商品轉入 is set.
            If intErr = 0 Then
                If Me.CheckAuto.Checked = False Then Fun_Days.MsgBox_fw("匯入完畢，預覽如沒問題請接著按【匯入訂單】", MsgBoxStyle.OkOnly, "")
                ShowgvO()
                Me.btnAgain.Visible = True
                Me.btnAdd.Visible = True
                If my蝦皮商品轉入 Then
                    Me.cmdItemAdd.Visible = True
                    Me.cmdItemAdd2.Visible = True
                End If
            Else
                If Me.CheckAuto.Checked = False Then Fun_Days.MsgBox_fw("資料來源有誤，請先更正後，再重新匯入!!", MsgBoxStyle.OkOnly, "")
                Me.btnIn.Visible = False
                Me.btnAgain.Visible = True
                Me.btnAdd.Visible = False
                Me.cmdItemAdd.Visible = False
                Me.cmdItemAdd2.Visible = False
                ' The partial import is discarded, and only btnAgain remains to rerun.
                dtO.Clear()
                dtP.Clear()
                dtS.Clear()

            End If
        Else
            ' When the counters differ, only a message is shown and button states stay as they
            ' were.
            If intRowY <> intRowchack Then
                If Me.CheckAuto.Checked = False Then Fun_Days.MsgBox_fw("EXCEL A欄 " + intRowY.ToString + "行 為空白，匯入檢查中止!!", MsgBoxStyle.OkOnly, "")
            Else
                ' When the counters match, the form returns to its pre-import state with only
                ' btnIn visible.
                Me.btnIn.Visible = True
                Me.btnAgain.Visible = False
                Me.btnAdd.Visible = False
                Me.cmdItemAdd.Visible = False
                Me.cmdItemAdd2.Visible = False
                dtO.Clear()
                dtP.Clear()
                dtS.Clear()
            End If

        End If
    End Sub

End Class
