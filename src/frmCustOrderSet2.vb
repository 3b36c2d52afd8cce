''' <summary>
''' momo 平台來源文字與系統代碼的對應設定(momo 訂單匯入畫面呼叫)：
''' 0 = 來源付款方式 → 付款方式(TBA138.C01 = TBB009AC.A01)
''' 1 = 來源貨運方式 → 貨運方式(TBA137.C01 = TBA104.A02)
''' </summary>
Public Class frmCustOrderSet2
    ''' <summary>
    ''' Only btnsave_Click sets this to True, just before closing. Any other way of closing makes
    ''' gHelp return False.
    ''' </summary>
    Dim lReturn As Boolean = False
    Dim myInfileFlag As String = ""   '轉入類型(TBA137、TBA138 的 A01)
    Dim myType As String = ""         '呼叫方式："B" = 由訂單畫面帶入來源文字，不可修改
    Dim myKind As Integer = 0         '設定項目 0 付款、1 貨運
    Dim mySource As String = ""       '來源文字

    ''' <summary>
    ''' 開啟對應設定視窗；存檔成功時傳回 True(呼叫端存檔後重新讀取 TBA137/TBA138)。
    ''' by來源文字可為 DBNull(當作 "")。
    ''' </summary>
    Public Function gHelp(ByVal by轉入類型 As String, ByVal by呼叫方式 As String, ByVal by設定項目 As Integer,
                          ByVal by來源文字 As Object) As Boolean
        ' Reset so a reused instance does not return the result of an earlier save.
        lReturn = False
        myInfileFlag = Fun_Days.Trim(by轉入類型)
        myType = Fun_Days.Trim(by呼叫方式).ToUpper
        myKind = by設定項目
        ' Only seeds TxtA02. Lookups and the saved key later read TxtA02.Text.
        mySource = Fun_Days.Trim(by來源文字)
        Try
            If myInfileFlag = "" Then
                ' Raising jumps to the Catch, which shows the message. ShowDialog is skipped and
                ' False is returned.
                Err.Description = "開發人員注意，轉入類型不可空白!!" : Err.Raise(1)
            End If
            ' Only payment (0) and shipping (1) exist in this dialog; there is no shop kind.
            If myKind < 0 OrElse myKind > 1 Then
                Err.Description = "開發人員注意，參數送錯!!" : Err.Raise(1)
            End If
            ' Blocks until Close; Load and the save handler run meanwhile and set lReturn.
            ShowDialog()
        Catch ex As Exception
            Fun_Days.MsgBox_fw(Err.Description)
            lReturn = False
        End Try
        Return lReturn
    End Function

    Private Sub frmCustOrderSet2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MBastIn.AppFromIcon()
        ' Any kind other than 0 is shipping, and the range check in gHelp guarantees that is 1.
        Me.Text = IIf(myKind = 0, "付款方式對應", "貨運方式對應")
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Fun_frmAuto.fw(Me.Text)
        Fun_frmAuto.SetFontSize(Me)
        Try
            LabFlag.Text = myInfileFlag
            ' Must come before the Show calls, which look up existing mappings by TxtA02.Text.
            TxtA02.Text = mySource
            If myKind = 0 Then
                Label2.Text = Fun_frmAuto.fw("來源付款方式")
                Label3.Text = Fun_frmAuto.fw("付款方式")
                pri_付款方式Show()
            Else
                Label2.Text = Fun_frmAuto.fw("來源貨運方式")
                Label3.Text = Fun_frmAuto.fw("物流商")
                Label4.Text = Fun_frmAuto.fw("貨運方式")
                Label4.Visible = True : ComboC01B.Visible = True
                pri_貨運方式Show()
            End If
            ' 由訂單畫面帶入的來源文字(呼叫方式 "B")是對應的鍵值，不可修改
            If myType = "B" Then
                ' With "B" every kind here locks the source text, and focus moves to the code
                ' choice.
                TxtA02.ReadOnly = True : TxtA02.BackColor = Fun_Days.LockColor
                Me.ActiveControl = ComboC01
            Else
                TxtA02.BackColor = Fun_Days.UnLockColor
            End If
            ComboC01.BackColor = Fun_Days.UnLockColor : ComboC01B.BackColor = Fun_Days.UnLockColor
        Catch ex As Exception
            Fun_Days.ShowMsg(Me, ex, Err)
        End Try
    End Sub

    '付款方式：排除多種支付、儲值抵扣(與訂單畫面選收款方式相同)；預設為已存在的對應，沒有時找名稱相同的付款方式
    Private Sub pri_付款方式Show()
        Dim strSql As String = "select A01 as cNo,rtrim(A01)+' '+rtrim(C01) as cText from TBB009AC"
        strSql &= " where A01 not in(@A01,@A02) order by A01"
        ' Parameters on AdoConn1's shared command are cleared before binding and after the fill so
        ' they do not carry into the next query.
        Fun_Days.AdoConn1.objCmd.Parameters.Clear()
        Fun_Days.AdoConn1.objCmd.Parameters.AddWithValue("@A01", Fun_Days.Trim(Fun_Days.PubAR多種支付))
        Fun_Days.AdoConn1.objCmd.Parameters.AddWithValue("@A02", Fun_Days.Trim(Fun_Days.PubAR儲值抵扣))
        Fun_Days.ComboLists(ComboC01, strSql, "請選擇", Nothing, Nothing)
        Fun_Days.AdoConn1.objCmd.Parameters.Clear()

        ' The stored mapping is tried first. If it is blank, a payment method whose C01 equals the
        ' source text is used instead, e.g. source "貨到付款" matches the TBB009AC row named "貨到付款".
        Dim sCode As String = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select C01 from TBA138 where A01=@A01 and A02=@A02",
                                                   {myInfileFlag, Fun_Days.Trim(TxtA02.Text)})
        If Fun_Days.Trim(sCode) = "" AndAlso TxtA02.Text.Trim <> "" Then
            sCode = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select A01 from TBB009AC where C01=@A01", {Fun_Days.Trim(TxtA02.Text)})
        End If
        ComboC01.SelectedValue = Fun_Days.Trim(sCode)
        ' A code missing from the list leaves the index at -1, so the first entry is picked.
        If ComboC01.SelectedIndex < 0 AndAlso ComboC01.Items.Count > 0 Then ComboC01.SelectedIndex = 0
    End Sub

    '貨運方式：物流商(TBA103 使用中)＋該物流商的貨運方式(TBA104 未停用)
    Private Sub pri_貨運方式Show()
        Fun_Days.ComboLists(ComboC01, "select A01 as cNo,rtrim(A01)+' '+rtrim(C01) as cText from TBA103 where C10='' order by A01", "請選擇", Nothing, Nothing)

        ' TBA137.C01 只存貨運方式碼(TBA104.A02)，物流商由 TBA104 反查
        Dim sCode As String = Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select C01 from TBA137 where A01=@A01 and A02=@A02",
                                                   {myInfileFlag, Fun_Days.Trim(TxtA02.Text)})
        Dim dt As New DataTable
        ' A stored code finds its carrier through TBA104.A02 without a C06 filter. Otherwise
        ' active methods named like the source text are searched, and the first row after ordering
        ' wins.
        If Fun_Days.Trim(sCode) <> "" Then
            Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select A01,A02 from TBA104 where A02=@A01", dt, True, {Fun_Days.Trim(sCode)})
        ElseIf TxtA02.Text.Trim <> "" Then
            Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select A01,A02 from TBA104 where C06<>'Y' and C01=@A01 order by A01,A02", dt, True, {Fun_Days.Trim(TxtA02.Text)})
        End If
        If dt.Rows.Count > 0 Then
            ' The carrier is set before the list rebuild, and the shipping code after it, since
            ' the rebuild refills and resets ComboC01B.
            ComboC01.SelectedValue = Fun_Days.Trim(dt.Rows(0)("A01"))
            pri_貨運方式List()
            ComboC01B.SelectedValue = Fun_Days.Trim(dt.Rows(0)("A02"))
        Else
            ComboC01.SelectedIndex = 0
            pri_貨運方式List()
        End If
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds ComboC01B from the active methods of the carrier in ComboC01 and selects the first
    ''' entry.
    ''' </summary>
    Private Sub pri_貨運方式List()
        Dim strSql As String = "select A02 as cNo,rtrim(A02)+' '+rtrim(C01) as cText from TBA104"
        strSql &= " where A01=@A01 and C06<>'Y' order by A02"
        Fun_Days.AdoConn1.objCmd.Parameters.Clear()
        Fun_Days.AdoConn1.objCmd.Parameters.AddWithValue("@A01", Fun_Days.Trim(ComboC01.SelectedValue & ""))
        Fun_Days.ComboLists(ComboC01B, strSql, "請選擇", Nothing, Nothing)
        Fun_Days.AdoConn1.objCmd.Parameters.Clear()
        If ComboC01B.Items.Count > 0 Then ComboC01B.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Runs only on a user's choice; code that sets SelectedValue does not raise this event.
    ''' </summary>
    Private Sub ComboC01_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboC01.SelectionChangeCommitted
        If myKind = 1 Then pri_貨運方式List()
    End Sub

    Private Sub btnsave_Click(sender As Object, e As EventArgs) Handles btnsave.Click
        Dim strSql As String = ""
        ' TBA138 holds payment mappings and TBA137 holds shipping mappings. Both take the same
        ' column list used below.
        Dim sTable As String = IIf(myKind = 0, "TBA138", "TBA137")
        Dim sWhere As String = " where A01=@A01 and A02=@A02"
        Dim sCode As String = ""
        Try
            If myKind = 0 Then
                sCode = Fun_Days.Trim(ComboC01.SelectedValue)
                If sCode = "" Then
                    Err.Description = "付款方式!!必須選擇!!" : Err.Raise(1)
                End If
            Else
                ' Only the shipping method code is saved; the carrier is checked but is recovered
                ' from TBA104 when the form next opens.
                sCode = Fun_Days.Trim(ComboC01B.SelectedValue)
                If Fun_Days.Trim(ComboC01.SelectedValue) = "" OrElse sCode = "" Then
                    Err.Description = "物流商、貨運方式!!必須選擇!!" : Err.Raise(1)
                End If
            End If
            ' 已有對應(例如匯入時先建立的空白對應)就更新，否則新增
            If Val(Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select count(*) from " & sTable & sWhere, {myInfileFlag, Fun_Days.Trim(TxtA02.Text)})) > 0 Then
                ' An update touches only C01, so the other columns keep their values. An insert
                ' gives '' to C02 and C03 and 0 to C04 and C05.
                strSql = String.Format("update {0} set C01=@A03", sTable) & sWhere
            Else
                strSql = String.Format("insert into {0} (A01,A02,C01,C02,C03,C04,C05) values (@A01,@A02,@A03,'','',0,0)", sTable)
            End If
            ' The three values are given in the order @A01, @A02, @A03. A False result keeps the
            ' form open with lReturn still False.
            If Fun_Days.Exec_Sql(Fun_Days.AdoConn1, strSql, 0, True, Me.Text, {myInfileFlag, Fun_Days.Trim(TxtA02.Text), sCode}) = False Then Exit Sub
            lReturn = True
            Me.Close()
        Catch ex As Exception
            ' Validation messages raised above are shown here, and the dialog stays open.
            Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Closing without saving leaves lReturn False.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
