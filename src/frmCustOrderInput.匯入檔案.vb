' Drives a form that checks a chosen spreadsheet file (.xlsx, .xls or .csv) of customer orders and
' previews it before the orders are added. btnOpen picks the file and remembers its folder. btnIn
' resets the shared counters intErr and intRight, the END1 flag and the tables dtO, dtP and dtS,
' then runs the check routine chosen by myInfileFlag. endshow1 then reads those counters, END1,
' intRowY and intRowchack to report the outcome and set the buttons. Only when END1 is set and
' intErr is zero does btnIn start BackgroundWorkerBKCk on a copy of dtP. LinkLabel2 opens a web
' page chosen by the same myInfileFlag.
Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closing disposes mydt2 and mydt3 first; neither is recreated anywhere in this class.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        mydt2.Dispose()
        mydt3.Dispose()
        Me.Close()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim strFile1 As String = ""
        ' Reads and writes use the same section and key, with False here and True after a
        ' successful pick, so the folder chosen last time is offered next time.
        ini_rw("EZTooL_RpWorkOpenFile", "frmCustOrderInput", strFile1, False)
        ' A blank stored value falls back to the Excel folder under the startup path; otherwise a
        ' backslash is appended, so a stored C:\Data becomes C:\Data\.
        If strFile1.Trim = "" Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Excel\"
        Else
            OpenFileDialog1.InitialDirectory = strFile1.Trim & "\"
        End If
        OpenFileDialog1.FileName = "*.*"
        OpenFileDialog1.Filter = "excel files (*.xlsx,*.xls,*.csv)|*.xlsx;*.xls;*.csv"
        OpenFileDialog1.FilterIndex = 1
        ' RestoreDirectory puts the process's current directory back after the dialog closes.
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Only the folder is saved; the full path goes to lblFile, which btnIn reads as the
            ' file to check. Cancelling leaves lblFile unchanged.
            strFile1 = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
            ini_rw("EZTooL_RpWorkOpenFile", "frmCustOrderInput", strFile1, True)
            lblFile.Text = OpenFileDialog1.FileName
            lblFile.Refresh()
        End If
    End Sub

    Private Sub btnIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIn.Click
        Dim myIni As String = ""

        If lblFile.Text = "" Then
            MsgBox_fw("請先選檔", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' RunWorkerAsync throws if the worker is still busy, so a new import is refused until the
        ' previous background check ends.
        If BackgroundWorkerBKCk.IsBusy = True Then
            MsgBox_fw("請稍後!!處理資料中........................", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        ' The selected value is joined with an empty string so Nothing becomes empty; a False
        ' result raises an error carrying the returned message before any counter, table or button
        ' is touched.
        If fun_chack_str_LockWh(ComboC63.SelectedValue & "", myIni) = False Then
            Err.Description = myIni
            Err.Raise(1)
        End If

        ' These are reset here because endshow1 reports them after the check returns.
        intErr = 0 : intRight = 0
        END1 = False   '上一次匯入完成的標記不留到這次(檢查中途結束時不可顯示匯入完畢)
        lblRt.Text = "0" : lblErr.Text = "0"
        dtO.Clear() : dtP.Clear() : dtS.Clear()

        ' The action controls are hidden and DoEvents lets that state and the TL2 message paint
        ' before the check runs on the UI thread.
        ComboAPID.Enabled = False
        btnOpen.Visible = False
        CheckBox1.Visible = False
        CheckBox2.Visible = False
        btnIn.Visible = False
        btnAgain.Visible = False
        btnClose.Visible = False
        CheckOPEN.Visible = False
        TL2.Visible = True
        TL2.Text = fw("檢查EXCEL資料中，請稍後‧‧‧")
        Application.DoEvents()

        '檢查EXCEL資料
        Select Case Me.myInfileFlag
            ' Any flag not listed, including an empty one, falls to the generic checkExl;
            ' "Pcone711" and "Pcone" share one routine.
            Case "pcstore"
                checkExl_P2(Me.lblFile.Text)
            Case "Pcone711", "Pcone"
                checkExl_松果711(Me.lblFile.Text)
            Case "myacg"
                checkExl_買動畫(Me.lblFile.Text)
            Case "EasyStore"
                checkExl_EasyStore(Me.lblFile.Text)
            Case "iplusonego"
                checkExl_愛加1(Me.lblFile.Text)
            Case "LiteShop"
                checkExl_LiteShop(Me.lblFile.Text)
            Case "購麻吉"
                checkExl_購麻吉(Me.lblFile.Text)
            Case "Showmore"
                checkExl_ShowMore(Me.lblFile.Text)
            Case "i開店"
                checkExl_i開店(Me.lblFile.Text)
            Case "pinkoiFR"
                checkExl_pinkoiFR(Me.lblFile.Text)
            Case Else
                checkExl(Me.lblFile.Text)
        End Select
        ' The combo selections are saved after every check, whether or not errors were found.
        ini_rw("EZTooL_RpWork", "frmCustOrderInput_ComboDown", ComboDown.SelectedValue & "", True)
        ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboDown", ComboDownSpp.SelectedValue & "", True) '20200817
        ini_rw("EZTooL_RpWork", "frmCustOrderInput_ComboCUS", ComboCUS.SelectedValue & "", True)

        ' dtP.Copy gives the worker its own table, so a later dtP.Clear on this thread cannot
        ' change the rows it is checking.
        endshow1()
        '預覽出來後，背景再檢查明細的商品代碼是否仍在系統中
        If END1 = True AndAlso intErr = 0 Then BackgroundWorkerBKCk.RunWorkerAsync(dtP.Copy)

        ' These four controls come back on every path, while btnOpen, btnIn, btnAgain and btnAdd
        ' keep whatever endshow1 set.
        CheckOPEN.Visible = True
        CheckBox1.Visible = True
        CheckBox2.Visible = True
        btnClose.Visible = True

        TL2.Visible = False
        TL2.Refresh()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim myWebStr As String = ""
        ' Several flags share one site, and an unmatched flag leaves myWebStr empty, which is
        ' still passed to GetWeb.
        Select Case myInfileFlag
            Case "mallyahoo" : myWebStr = "https://tw.mall.yahoo.com/"
            Case "bidyahoo" : myWebStr = "https://tw.bid.yahoo.com/"
            Case "ruten" : myWebStr = "http://www.ruten.com.tw/"
            Case "shopee", "shopee_" : myWebStr = "https://shopee.tw/"
            Case "momoshop" : myWebStr = "https://www.momomall.com.tw/"
            Case "momoshopSB" : myWebStr = "https://www.momomall.com.tw/"
            Case "myacg" : myWebStr = "https://www.myacg.com.tw/"
            Case "pcstore" : myWebStr = "http://www.pcstore.com.tw/"
            Case "citysocial" : myWebStr = "https://www.citiesocial.com/"
            Case "books" : myWebStr = "https://www.books.com.tw/"
            Case "Taobao" : myWebStr = "https://www.taobao.tw/"
            Case "pinkoi", "pinkoiFR" : myWebStr = "https://www.pinkoi.com/"
            Case "shopline" : myWebStr = "https://shopline.tw/"
            Case "udesign" : myWebStr = "https://udesign.udnfunlife.com/mall/Cc1a00.do"
            Case "lolo", "loloNew" : myWebStr = "https://leletobuy.com/index.php"
            Case "EHS" : myWebStr = "https://www.etmall.com.tw/?gclid=EAIaIQobChMI5bez9v6k7gIVVT5gCh3GiAMFEAAYASAAEgIHgfD_BwE"
            Case "7ELEVENeasy" : myWebStr = "https://myship.7-11.com.tw/Home/Main"
            Case "superlihi" : myWebStr = "https://www.superlihi.com/"
            Case "jambo" : myWebStr = "https://jambolive.tv/"
            Case "91App" : myWebStr = "https://www.91app.com/"
            Case "iplusonego" : myWebStr = "https://www.iplusonego.com/seller/sellerlogin"
            Case "JooShop" : myWebStr = "https://jooshop.url.com.tw/demo/"
            Case "iOpenMall" : myWebStr = "https://mall.iopenmall.tw/iopen/" '20200804
            Case "i開店" : myWebStr = "https://ai4.ysdt.com.tw/"
            Case "小樹購" : myWebStr = "https://treebuy.com/"
            Case "WACA" : myWebStr = "https://www.waca.net/"
            Case "SHOP2000" : myWebStr = "https://www.shop2000.com.tw/"
            Case "Mo店宅配", "【Mo店+】", "【Mo店+(非整合)】" : myWebStr = "https://3p.momo.com.tw/"
            Case "shopee_24h(非寄倉)" : myWebStr = "https://shopee.tw/m/topshop"
            Case "天天樂活" : myWebStr = "https://buy.ilive.tw/Index.aspx" '20210630 見 id2229(時間:2021/6/29 09:19-09:35) 
            Case "PCStation" : myWebStr = "https://24h.pchome.com.tw/" '20210811 見 id9778(時間:2021/8/9 08:30)
            Case "Showmore" : myWebStr = "https://www.showmore.cc/" '20220207 見 id14758
        End Select
        GetWeb(myWebStr, False)
    End Sub

    ''' <summary>
    ''' Updates one label per call: step 1 shows intRowY minus one (intRowY 11 shows 10), step 2
    ''' intErr, step 3 intRight; any other value does nothing. Refresh repaints at once instead of
    ''' waiting for the message loop.
    ''' </summary>
    Private Sub showmsg1(ByVal step1 As Integer)
        If step1 = 1 Then
            lblCount.Text = (intRowY - 1).ToString : lblCount.Refresh()
        End If
        If step1 = 2 Then
            lblErr.Text = CStr(intErr) : lblErr.Refresh()
        End If
        If step1 = 3 Then
            lblRt.Text = CStr(intRight) : lblRt.Refresh()
        End If
    End Sub

    Private Sub endshow1()
        ' X1 is left visible and open when errors were counted or CheckOPEN is ticked; only the
        ' last branch closes its workbooks, quits it and releases the COM reference.
        If intErr <> 0 Then
            Try
                X1.Visible = True
            Catch ex As Exception
                MsgBox_fw("Microsoft Office Excel COM 異常!!", MsgBoxStyle.OkOnly, "")
            End Try
        ElseIf CheckOPEN.Checked = True Then
            Try
                X1.Visible = True
            Catch ex As Exception
                MsgBox_fw("Microsoft Office Excel COM 異常!!", MsgBoxStyle.OkOnly, "")
            End Try
        Else
            Try
                X1.Visible = True
                X1.Workbooks.Close()
                X1.Quit()
                ' ReleaseComObject drops the runtime wrapper's reference and GC.Collect lets
                ' leftover wrappers be finalized, so the external process can exit.
                If System.Runtime.InteropServices.Marshal.IsComObject(X1) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(X1)
                GC.Collect()
                X1 = Nothing
            Catch ex As Exception
                ' If any step above throws, every running process named EXCEL is killed, not only
                ' one opened by this form.
                Dim Allproc As Process() = System.Diagnostics.Process.GetProcesses
                For Each varProcess As Process In Allproc
                    If varProcess.ProcessName.ToUpper = "EXCEL" Then
                        varProcess.Kill()
                    End If
                Next
            End Try
        End If
        ' The final counts are written even if the branch above failed.
        lblErr.Text = CStr(intErr)
        lblRt.Text = CStr(intRight)

        ' A clean check shows the preview and enables btnAdd; a check with errors clears all three
        ' tables so nothing partial can be added.
        If END1 = True Then
            If intErr = 0 Then
                MsgBox_fw("匯入完畢，預覽如沒問題請接著按【匯入訂單】", MsgBoxStyle.OkOnly, "")
                ShowgvO()
                btnAgain.Visible = True
                btnAdd.Visible = True
            Else
                MsgBox_fw("資料來源有誤，請先更正後，再重新匯入!!", MsgBoxStyle.OkOnly, "")
                btnOpen.Visible = False
                btnIn.Visible = False
                btnAgain.Visible = True
                btnAdd.Visible = False
                dtO.Clear() : dtP.Clear() : dtS.Clear()
            End If
        Else
            ' If END1 is not set and the row counters differ, the check stopped at a blank cell in
            ' column A. The method exits here, after showing btnOpen, btnIn and btnAgain again.
            If intRowY <> intRowchack Then
                ' This path keeps dtO, dtP and dtS and leaves btnAdd as it was; for example,
                ' intRowY 12 against intRowchack 30 reports row 12 as blank.
                MsgBox_fw("EXCEL A欄 " & intRowY.ToString & "行 為空白，匯入檢查中止!!", MsgBoxStyle.OkOnly, "")
                btnOpen.Visible = True
                btnIn.Visible = True
                btnAgain.Visible = True
                Exit Sub
            Else
                ' Equal counters without END1 mean the check ended without completing; the tables
                ' are cleared and only btnOpen and btnIn are offered.
                btnOpen.Visible = True
                btnIn.Visible = True
                btnAgain.Visible = False
                btnAdd.Visible = False
                dtO.Clear() : dtP.Clear() : dtS.Clear()
            End If
        End If
    End Sub
End Class
