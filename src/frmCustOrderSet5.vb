Imports System.Text
Public Class frmCustOrderSet5
    ''' <summary>
    ''' Platform and shop IDs are the keys for reading and updating the TBA142 row, and gHelp sets
    ''' them before the form loads; s是否開啟輔助 carries the saved on/off value back to the caller.
    ''' </summary>
    Private s平台ID, s商店ID, s是否開啟輔助 As String
    Private s據點 As String = ""
    ''' <summary>
    ''' This flag becomes True only after the update commits, so gHelp returns False when the dialog
    ''' is closed without a successful save.
    ''' </summary>
    Private b更新成功 As Boolean = False
    Private my_ShopID As String = ""
    Private my_ShopName As String = ""

    Public Function gHelp(ByVal sID As String, ByVal sShopID As String,
                          ByVal by_s_ShopName As String,
                          ByRef sYN As String, ByRef s據點中文 As String) As Boolean
        ' The keys are stored before ShowDialog because Load and subShowData read them; the
        ' outputs are copied back only after the modal dialog closes.
        Try
            s平台ID = sID : s商店ID = sShopID
            my_ShopID = sShopID : my_ShopName = by_s_ShopName
            s是否開啟輔助 = ""
            Me.ShowDialog()
            sYN = s是否開啟輔助 : s據點中文 = s據點
            Return b更新成功
        Catch ex As Exception
            ' Any exception while showing the dialog is reported to the caller only as a False
            ' result, leaving the ByRef outputs unchanged.
            Return False
        End Try
    End Function
    Private Sub frmCustOrderSet4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = IIf(titletype, "[" & Me.Name & "]", "") & Me.Text
        Me.Icon = AppFromIcon() : Call SetFontSize(Me) : TxtA02.Text = my_ShopID
        TxtC02.Text = my_ShopName
        Call ComboLists(ComboC20, fun_ComboWarehouseTSQL(), "", Nothing, Nothing)
        Call ComboListsNotDB(ComboC19, New String() {"", "Y"}, New String() {fw("關閉"), fw("開啟")})
        Call ComboListsNotDB(ComboC21, New String() {"B", "A"}, New String() {fw("現有庫存量"), fw("庫存量減預計出貨量")})
        ' The combos are filled before subShowData so that assigning SelectedValue from the stored
        ' row can match an existing item.
        Call subShowData() : Dim s取得安全值 As String = ""
        ' When no row exists or its warehouse is blank, the value read through ini_rw under this
        ' key is used as the default.
        If Trim(ComboC20.SelectedValue) = "" Then
            ini_rw("EZTooL_RpWork", "frmItemAddshopee3V2_ComboC63", s取得安全值, False) : ComboC20.SelectedValue = s取得安全值
        End If
        If Trim(ComboC21.SelectedValue) = "" Then
            ComboC21.SelectedValue = "B"
        End If
        ' A non-numeric percentage is replaced by an integer of the value read through ini_rw
        ' under a second key; for example, an empty result becomes whatever CINT_X gives for "".
        If Not IsNumeric_X(TxtC22.Text) Then
            Call ini_rw("EZTooL_RpWork", "frmItemAddshopee3V2_TextBox1", s取得安全值, False)
            TxtC22.Text = CINT_X(s取得安全值)
        End If
    End Sub
    Public Sub subShowData(Optional ByVal OpBoolShowGrid As Boolean = True)
        Dim sql As New StringBuilder : Dim DT As New DataTable
        ' The left join supplies C16N from TBA037, and only the first matching row is used.
        sql.AppendLine("select a.*,b.C02 as C16N from (TBA142 as a left join TBA037 as b on a.C16=b.A01)")
        sql.AppendLine(String.Format("where a.A01={0}", SqlInsert(s平台ID, False)))
        sql.AppendLine(String.Format("and a.A02={0}", SqlInsert(s商店ID, False)))
        AdoConn1.objCmd.CommandText = sql.ToString() : AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
        AdoConn1.objAdapt.Fill(DT)
        If DT.Rows().Count > 0 Then
            ComboC19.SelectedValue = DT.Rows(0).Item("C19") & "" : ComboC20.SelectedValue = DT.Rows(0).Item("C20") & "" : ComboC21.SelectedValue = DT.Rows(0).Item("C21") & ""

            TxtC22.Text = RoundS(DT.Rows(0).Item("C22") & "", 0)
            ' Column C24 is read only when pub_decDBNo is above 10784; the same threshold hides
            ' panKey below and leaves C24 out of the update.
            If pub_decDBNo > 10784 Then
                TxtNotLike.Text = Trim(DT.Rows(0).Item("C24") & "")
            End If
        End If : DT.Clear()
        TxtA02.ReadOnly = True : TxtC02.ReadOnly = True
        TxtA02.BackColor = LockColor : TxtC02.BackColor = LockColor
        ComboC20.BackColor = UnLockColor : ComboC19.BackColor = UnLockColor : ComboC21.BackColor = UnLockColor : TxtC22.BackColor = UnLockColor
        If pub_decDBNo <= 10784 Then
            Me.panKey.Visible = False
        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 抄自 frmCustOrderSet4(換據點重載店員)。本畫面沒有店員，ComboC21 是依據的數量(B/A)，
    ''' 所以不接 ComboC20 的選取事件，以免換倉庫後 ComboC21 變成員工清單而無法存檔。
    ''' </summary>
    Private Sub ComboC01_SelectionChangeCommitted(sender As Object, e As EventArgs)
        Dim sSql As String
        sSql = funEmpSql(PubstrSalon, ComboC20, True, "", 0)
        Call ComboLists(ComboC21, sSql, "TextClear", Nothing, Nothing)  '清空

        Try
            Call setComboC05Value(ComboC21, True)
        Catch ex As Exception
            ComboC21.SelectedValue = ""
        End Try
    End Sub
    Private Sub btnsave_Click(sender As Object, e As EventArgs) Handles btnsave.Click
        Dim sql As New StringBuilder  'SQL指令產生器
        Try
            ' The transaction begins before validation, so each Err.Raise lands in the Catch,
            ' which rolls back and shows Err.Description.
            AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction() 'Transaction開始 
            If Trim(ComboC20.SelectedValue) = "" Then
                Err.Description = "依據那個據點的庫存!!必須選擇!!" : Err.Raise(1)
            End If
            If Trim(ComboC21.SelectedValue) = "" Then
                Err.Description = "依據的數量!!必須選擇!!" : Err.Raise(1)
            End If
            If Not IsNumeric_X(TxtC22.Text) Then
                Err.Description = "百分比!! %數必須輸入數字!!" : Err.Raise(1)
            Else
                ' The percentage is rounded to zero decimals before the range check, so 0 is
                ' rejected while 1 and 100 are accepted.
                TxtC22.Text = RoundS(TxtC22.Text, 0)
                If CDBL_X(TxtC22.Text) >= 1 And CDBL_X(TxtC22.Text) <= 100 Then
                Else
                    Err.Description = "百分比!! %數請輸入 1-100之間的數字。" : Err.Raise(1)
                End If
            End If
            ' The keyword list is trimmed, and then CR-LF pairs, null characters and U+0001 are
            ' each stripped in turn.
            TxtNotLike.Text = Trim(TxtNotLike.Text.Trim()) '回車 和 換行替換掉
            If TxtNotLike.Text.Trim() <> "" Then
                TxtNotLike.Text = TxtNotLike.Text.Replace(vbCrLf, "")
            End If
            If TxtNotLike.Text.Trim() <> "" Then
                TxtNotLike.Text = TxtNotLike.Text.Replace(vbNullChar, "")
            End If
            If TxtNotLike.Text.Trim() <> "" Then
                ' This removes the control character U+0001; the digit 1 stays in the keywords.
                TxtNotLike.Text = TxtNotLike.Text.Replace(ChrW(1), "")
            End If

            ' The 1000-character limit is checked after stripping, so removed characters do not
            ' count.
            If TxtNotLike.Text.Length > 1000 Then
                Err.Description = "錯誤!!" & vbCrLf2 & "蝦皮商品名稱內,有以下關鍵字不上傳" & vbCrLf2 &
                    "最多1000各字。"
                Err.Raise(1)
            End If
            ' The update targets the same A01 and A02 keys that subShowData read.
            sql.Clear() : sql.AppendLine("Update TBA142 set")
            sql.AppendLine(String.Format("C19={0}", SqlInsert(ComboC19.SelectedValue, False)))
            sql.AppendLine(String.Format(",C20={0}", SqlInsert(ComboC20.SelectedValue, False)))
            sql.AppendLine(String.Format(",C21={0}", SqlInsert(ComboC21.SelectedValue, False)))
            sql.AppendLine(String.Format(",C22={0}", SqlInsert(TxtC22.Text, True)))
            If pub_decDBNo > 10784 Then
                sql.AppendLine(String.Format(",C24={0}", SqlInsert(TxtNotLike.Text, False)))
            End If
            sql.AppendLine(String.Format("where A01={0}", SqlInsert(s平台ID, False)))
            sql.AppendLine(String.Format("and A02={0}", SqlInsert(s商店ID, False)))

            AdoConn1.objCmd.CommandText = sql.ToString() : AdoConn1.objCmd.ExecuteNonQuery()
            AdoConn1.objCmd.Transaction.Commit() 'Commit Transaction
            ' The outputs are set only after the commit, and s據點 takes the warehouse display text
            ' rather than its value.
            s是否開啟輔助 = ComboC19.SelectedValue : s據點 = ComboC20.Text : b更新成功 = True
            MsgBox_fw("庫存輔助更新完成", MsgBoxStyle.OkOnly, "")

        Catch ex As Exception
            ' The rollback undoes the open transaction whether the failure came from validation or
            ' from the update.
            AdoConn1.objCmd.Transaction.Rollback()
            MsgBox(Err.Description)
        End Try

    End Sub
End Class
