''' <summary>
''' A modal dialog that loads one TBA142 row, keyed by a platform ID and shop ID, into its controls
''' and writes the edited values back. gHelp stores the keys and shows the form. Load binds the
''' combo boxes, calls subShowData to copy the stored row into them, and then fills any combo that
''' is still empty from ini settings or fixed defaults. btnsave_Click validates the selections and
''' updates the row inside a transaction on the shared Fun_Days.AdoConn1 connection. After the form
''' closes, gHelp hands the saved results back to its caller.
''' </summary>
Public Class frmCustOrderSet4
    '回傳參數
    Dim s平台ID As String
    Dim s商店ID As String
    ''' <summary>
    ''' These three fields are what gHelp returns. Only btnsave_Click changes them, and only after a
    ''' committed update, so closing without saving returns "" for sYN and False for success.
    ''' </summary>
    Dim s是否開啟輔助 As String
    Dim s據點 As String = ""
    Dim b更新成功 As Boolean = False
    Dim my_ShopID As String = ""
    Dim my_ShopName As String = ""

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the ByRef outputs are assigned only after the
    ''' user has finished. Any exception makes the function return False.
    ''' </summary>
    Public Function gHelp(ByVal sID As String, ByVal sShopID As String,
                          ByVal by_s_ShopName As String,
                          ByRef sYN As String,
                          ByRef s據點中文 As String) As Boolean
        ' The keys must be set before ShowDialog, because the Load handler and subShowData read
        ' s平台ID and s商店ID to find the row.
        Try
            s平台ID = sID
            s商店ID = sShopID
            my_ShopID = sShopID
            my_ShopName = by_s_ShopName
            s是否開啟輔助 = ""
            Me.ShowDialog()
            sYN = s是否開啟輔助
            s據點中文 = s據點
            Return b更新成功
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Order matters here. The combos must be bound before subShowData sets their SelectedValue,
    ''' and the defaults below apply only where subShowData left a combo blank, either because no
    ''' row exists or because the stored value was empty.
    ''' </summary>
    Private Sub frmCustOrderSet4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Me.Text
        Me.Icon = MBastIn.AppFromIcon()
        Fun_frmAuto.SetFontSize(Me)

        TxtA02.Text = my_ShopID
        TxtC02.Text = my_ShopName

        Fun_Days.ComboLists(Me.ComboC01, fun_ComboTSQL.fun_ComboWarehouseTSQL, "", Nothing, Nothing)
        ' xa holds the codes that are stored in TBA142 and xb the matching display text, paired by
        ' index.
        Dim xa(2), xb(2) As String
        xa(0) = "B"
        xb(0) = Fun_frmAuto.fw("不列入訂單折扣")
        xa(1) = "A"
        xb(1) = Fun_frmAuto.fw("列入訂單折扣")
        xa(2) = "C"
        xb(2) = Fun_frmAuto.fw("列入訂單折扣(蝦幣、蝦皮折價券除外)")
        Fun_Days.ComboListsNotDB(Me.ComboC12, xa, xb)

        ReDim xa(2), xb(2)
        xa(0) = "B"
        xa(1) = "A"
        xa(2) = "C"
        xb(0) = Fun_frmAuto.fw("正常匯入")
        xb(1) = Fun_frmAuto.fw("匯入顧客作廢資料")
        xb(2) = Fun_frmAuto.fw("一律代入某一顧客")
        Fun_Days.ComboListsNotDB(Me.ComboC14, xa, xb)

        ReDim xa(1), xb(1)
        xa(0) = "B"
        xa(1) = "A"
        xb(0) = Fun_frmAuto.fw("使用蝦皮的訂單日期")
        xb(1) = Fun_frmAuto.fw("訂單日期一律代今日")
        Fun_Days.ComboListsNotDB(Me.ComboC13, xa, xb)

        ReDim xa(1), xb(1)
        xa(0) = "" : xa(1) = "Y"
        xb(0) = Fun_frmAuto.fw("關閉") : xb(1) = Fun_frmAuto.fw("開啟")
        Fun_Days.ComboListsNotDB(Me.ComboC11, xa, xb)

        ReDim xa(1), xb(1)
        xa(0) = "" : xa(1) = "Y"
        xb(0) = Fun_frmAuto.fw("不加入") : xb(1) = Fun_frmAuto.fw("加入")
        Fun_Days.ComboListsNotDB(Me.ComboC15, xa, xb)

        Dim myg As Graphics = Me.CreateGraphics
        Dim bolRtnA As Boolean = Fun_frmAuto.fun_comboAutoWith(myg, Me.ComboC12)
        myg.Dispose()
        subShowData()

        Dim s As String = ""
        ' Both C15 and C12 being empty is taken to mean that no stored settings were loaded. In
        ' that case an ini value of "1" selects "Y" and anything else selects "".
        If Fun_Days.Trim(ComboC15.SelectedValue) = "" And Fun_Days.Trim(ComboC12.SelectedValue) = "" Then
            s = ""
            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_Cknote", s, False)
            If s = "1" Then
                ComboC15.SelectedValue = "Y"
            Else
                ComboC15.SelectedValue = ""
            End If
        End If

        If Fun_Days.Trim(ComboC12.SelectedValue) = "" Then
            s = ""
            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboDown", s, False)
            ' The ini value is mapped onto the three codes the combo offers. For example, "D"
            ' selects "C", "A" selects "A", and a blank or unknown value selects "B".
            Select Case s.Trim
                Case "A", "C", "D"
                    If s.Trim = "D" Then
                        ComboC12.SelectedValue = "C"
                    Else
                        ComboC12.SelectedValue = s.Trim
                    End If
                Case Else
                    ComboC12.SelectedValue = "B"
            End Select
        End If

        ' C13 has no ini fallback and defaults straight to "B".
        If Fun_Days.Trim(ComboC13.SelectedValue) = "" Then ComboC13.SelectedValue = "B"

        If Fun_Days.Trim(ComboC14.SelectedValue) = "" Then
            s = ""
            Fun_Days.ini_rw("EZTooL_RpWork", "frmCustOrderInput_API_ComboCUS", s, False)
            ' An ini value outside A, B and C falls back to "B", the first entry in the list.
            Select Case s.Trim
                Case "A", "B", "C"
                    ComboC14.SelectedValue = s.Trim
                Case Else
                    ComboC14.SelectedValue = "B"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The query joins TBA037 to fetch the C02 of the customer that C16 refers to, returned as
    ''' C16N. Only the first row is used. If no row is found, the combos are left untouched, but the
    ''' lock and colour settings below still apply.
    ''' </summary>
    Sub subShowData(Optional OpBoolShowGrid As Boolean = True)
        Dim s As Text.StringBuilder = New Text.StringBuilder
        Dim tt As DataTable = New DataTable
        s.AppendLine("select a.*,b.C02 as C16N from (TBA142 as a left join TBA037 as b on a.C16=b.A01)")
        s.AppendLine(String.Format("where a.A01={0}", Fun_Days.SqlInsert(s平台ID, False)))
        s.AppendLine(String.Format("and a.A02={0}", Fun_Days.SqlInsert(s商店ID, False)))
        Fun_Days.AdoConn1.objCmd.CommandText = s.ToString
        Fun_Days.AdoConn1.objAdapt.SelectCommand = Fun_Days.AdoConn1.objCmd
        Fun_Days.AdoConn1.objAdapt.Fill(tt)

        If tt.Rows.Count > 0 Then
            ' C01 must be set before ComboC17 is filled, because funEmpSql builds its list from
            ' ComboC01.
            ComboC01.SelectedValue = tt.Rows(0).Item("C01")
            Fun_Days.ComboLists(Me.ComboC17, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, ComboC01, True, "", 0), "", Nothing, Nothing)
            ' If setComboC05Value fails, ComboC17 is left with no selection instead of the error
            ' propagating out of Load.
            Try
                Fun_App.setComboC05Value(ComboC17, True)
            Catch ex As Exception
                ComboC17.SelectedValue = ""
            End Try
            ComboC11.SelectedValue = tt.Rows(0).Item("C11") & ""
            ComboC12.SelectedValue = tt.Rows(0).Item("C12") & ""
            ComboC13.SelectedValue = tt.Rows(0).Item("C13") & ""
            ComboC14.SelectedValue = tt.Rows(0).Item("C14") & ""
            ComboC15.SelectedValue = tt.Rows(0).Item("C15") & ""
            ' The customer box and its label are shown only for mode "C". C16 is still loaded in
            ' every case, so a stored code stays in the hidden box.
            If ComboC14.SelectedValue = "C" Then
                TxtC16.Visible = True : LabelCUS.Visible = True
                LabC.Text = tt.Rows(0).Item("C16N") & ""
            End If
            TxtC16.Text = Fun_Days.Trim(tt.Rows(0).Item("C16") & "")
        End If
        tt.Dispose()

        TxtA02.ReadOnly = True : TxtC02.ReadOnly = True
        TxtA02.BackColor = Fun_Days.LockColor
        TxtC02.BackColor = Fun_Days.LockColor
        TxtC16.BackColor = Fun_Days.SelectColor : ComboC01.BackColor = Fun_Days.UnLockColor : ComboC11.BackColor = Fun_Days.UnLockColor : ComboC12.BackColor = Fun_Days.UnLockColor : ComboC13.BackColor = Fun_Days.UnLockColor
        ComboC14.BackColor = Fun_Days.UnLockColor : ComboC15.BackColor = Fun_Days.UnLockColor : ComboC17.BackColor = Fun_Days.UnLockColor
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any committed change clears the customer code and name, even when "C" is chosen again, so
    ''' the customer must be picked anew.
    ''' </summary>
    Private Sub ComboC14_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboC14.SelectionChangeCommitted
        If ComboC14.SelectedValue = "C" Then
            TxtC16.Visible = True : LabelCUS.Visible = True
        Else
            TxtC16.Visible = False : LabelCUS.Visible = False
        End If
        TxtC16.Text = "" : LabC.Text = ""
    End Sub

    ''' <summary>
    ''' When cusqryhead reports success, aHeadData(1) is used as the customer code and aHeadData(2)
    ''' as its name. Otherwise both fields are cleared.
    ''' </summary>
    Private Sub TxtC16_DoubleClick(sender As Object, e As EventArgs) Handles TxtC16.DoubleClick
        Dim aHead() As String = Nothing, aHeadW() As Double = Nothing, aHeadData() As String = Nothing,
            aHeadF() As String = Nothing
        Dim tWarning As DataTable = New DataTable
        Dim bolrtn As Boolean = False
        Dim csql As String = ""
        Dim csql1 As String = ""
        Dim qryForm As Form = Nothing
        Fun_Days.cusqryhead(aHead, aHeadW, aHeadData, aHeadF, bolrtn, csql, csql1, qryForm, Nothing, Nothing)
        If bolrtn = True Then
            TxtC16.Text = aHeadData(1)
            LabC.Text = aHeadData(2)
        Else
            TxtC16.Text = ""
            LabC.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Changing the location rebuilds the ComboC17 list for that location. Here "TextClear" is
    ''' passed, whereas Load passes "".
    ''' </summary>
    Private Sub ComboC01_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboC01.SelectionChangeCommitted
        Fun_Days.ComboLists(Me.ComboC17, Fun_Days.funEmpSql(Fun_Days.PubstrSalon, ComboC01, True, "", 0), "TextClear", Nothing, Nothing)
        Try
            Fun_App.setComboC05Value(ComboC17, True)
        Catch ex As Exception
            ComboC17.SelectedValue = ""
        End Try
    End Sub

    ''' <summary>
    ''' Each validation failure sets Err.Description and raises, so the Catch block rolls back and
    ''' shows that text. For example, an empty location shows "據點!!必須選擇!!" and leaves the returned
    ''' fields unchanged. Saving does not close the form.
    ''' </summary>
    Private Sub btnsave_Click(sender As Object, e As EventArgs) Handles btnsave.Click
        Dim ss As New Text.StringBuilder
        Try
            ' The transaction starts before validation so that every failure path, including the
            ' checks, goes through the Rollback in Catch.
            Fun_Days.AdoConn1.objCmd.Transaction = Fun_Days.AdoConn1.Cn.BeginTransaction
            Dim st As String = ""

            ' In mode "C", TxtC16 must match an existing TBA037.A01. An empty result from GetData
            ' is treated as "not found".
            If ComboC14.SelectedValue & "" = "C" Then
                st = String.Format(" select A01 from TBA037 where A01={0}", Fun_Days.SqlInsert(TxtC16.Text & "", False))
                If Fun_Days.AdoConn1.GetData(Fun_Days.AdoConn1, st, False) = "" Then
                    Err.Description = "顧客資料處理:一律代入某一顧客" & Fun_Days.vbCrLf2 & "顧客必須存在資料中，請重新點選輸入!!"
                    Err.Raise(1)
                End If
            End If

            If Fun_Days.Trim(ComboC01.SelectedValue) = "" Then
                Err.Description = "據點!!必須選擇!!"
                Err.Raise(1)
            End If

            If Fun_Days.Trim(ComboC12.SelectedValue) = "" Then
                Err.Description = "蝦皮折扣!!必須選擇!!"
                Err.Raise(1)
            End If

            If Fun_Days.Trim(ComboC13.SelectedValue) = "" Then
                Err.Description = "訂單日期!!必須選擇!!"
                Err.Raise(1)
            End If

            If Fun_Days.Trim(ComboC14.SelectedValue) = "" Then
                Err.Description = "顧客資料處理!!必須選擇!!"
                Err.Raise(1)
            End If

            ss.Clear()
            ss.AppendLine("Update TBA142 set")
            ss.AppendLine(String.Format("C01={0},", Fun_Days.SqlInsert(CStr(ComboC01.SelectedValue), False)))
            ss.AppendLine(String.Format("C11={0},", Fun_Days.SqlInsert(CStr(ComboC11.SelectedValue), False)))
            ss.AppendLine(String.Format("C12={0},", Fun_Days.SqlInsert(CStr(ComboC12.SelectedValue), False)))
            ss.AppendLine(String.Format("C13={0},", Fun_Days.SqlInsert(CStr(ComboC13.SelectedValue), False)))
            ss.AppendLine(String.Format("C14={0},", Fun_Days.SqlInsert(CStr(ComboC14.SelectedValue), False)))
            ss.AppendLine(String.Format("C15={0},", Fun_Days.SqlInsert(CStr(ComboC15.SelectedValue), False)))
            ' C16 is written only in mode "C". In the other modes the stored C16 is left as it
            ' was.
            If ComboC14.SelectedValue & "" = "C" Then
                ss.AppendLine(String.Format("C16={0},", Fun_Days.SqlInsert(TxtC16.Text.Trim, False)))
            End If
            ' C17 is the last column in the SET list, so its line carries no trailing comma. Any
            ' column added after it must add one.
            ss.AppendLine(String.Format("C17={0}", Fun_Days.SqlInsert(CStr(ComboC17.SelectedValue), False)))
            ss.AppendLine(String.Format("where A01={0}", Fun_Days.SqlInsert(s平台ID, False)))
            ss.AppendLine(String.Format("and A02={0}", Fun_Days.SqlInsert(s商店ID, False)))
            Fun_Days.AdoConn1.objCmd.CommandText = ss.ToString
            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
            Fun_Days.AdoConn1.objCmd.Transaction.Commit()
            ' The values returned to the caller are set only after the UPDATE has been committed
            ' without an exception.
            s是否開啟輔助 = ComboC11.SelectedValue
            ' The location is returned as the combo's display text, not its SelectedValue.
            s據點 = ComboC01.Text
            b更新成功 = True
            Fun_Days.MsgBox_fw("訂單輔助更新完成", MsgBoxStyle.OkOnly, "")
        Catch ex As Exception
            Fun_Days.AdoConn1.objCmd.Transaction.Rollback()
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
