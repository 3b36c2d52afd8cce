' Records an order's deposit as a journal entry and updates single columns of the TBA001 settings
' tables. The deposit routine first deletes the order's earlier TBB012 rows, then builds a fresh
' master and detail only when the deposit amount is nonzero, and recomputes the master total last.
' Each update routine runs one UPDATE through AdoConn1.objCmd, assigning one column the value
' produced by SqlInsert.
Imports EZTSlogic
Imports Microsoft.VisualBasic

Partial Module Fun_App2

    ''' <summary>
    ''' strTxtC46 is read through CDBL_X as the deposit amount; strOtherNo starts blank and is
    ''' handed to sub_OtherMather, and the routine later tests whether it is still blank.
    ''' </summary>
    Private Sub tax1_訂單訂金(ByRef DB As ClassDB, ByRef strTxtA01 As String, ByRef strTxtC01 As String, ByRef strTxttax2 As String, ByRef strTxtC46 As String, ByRef strTxtC49 As String, ByRef strComboA02 As String, ByRef strComboC63 As String, ByRef title1 As String)
        Dim sb As New System.Text.StringBuilder()
        Dim strOtherNo As String = ""
        Dim dt As New DataTable()
        Dim strNote As String
        Dim strErrMsg As String = ""

        ' Clearing the order's earlier rows first lets the routine be rerun for the same order; a
        ' failed delete raises error 1 carrying the message from fun_DelTBB012.
        If Not fun_DelTBB012(AdoConn1, PuTBB012訂單, strTxtA01, PubstrSalon, strErrMsg) Then
            Err.Description = strErrMsg
            Err.Raise(1)
        End If

        If CDBL_X(strTxtC46) <> 0 Then
            ' The master is created before the detail line, since sub_OtherInData is given the
            ' same strOtherNo.
            sub_OtherMather(DB, strOtherNo, strTxtC01, "1", strTxttax2, strTxttax2, "SysTem", PuTBB012訂單, strTxtA01, strComboC63)
            If CDBL_X(strTxtC46) <> 0 Then
                strNote = title1 & ":" & Space(1) & strTxtA01 & Space(1) & fw("訂購人:") & strTxtC49 & Space(1) & fw("日期:") & strTxtC01 & Space(1) & fw(" 支付") & Pub_訂金
                sub_OtherInData(DB, strOtherNo, PuCodeAc2005, strNote, strTxtC46, True)
            End If
        End If

        ' The sum update runs only when strOtherNo is non-blank, so a zero deposit that built no
        ' master skips it.
        If strOtherNo.Trim() <> "" Then
            sub_OtherMatherUpSum(DB, strOtherNo)
        End If
    End Sub

#Region "更新欄位"

    ''' <summary>
    ''' A blank hw1 falls back to PuWarehouse. Single quotes are doubled, so O'K becomes A01='O''K'.
    ''' all_u=True updates every row.
    ''' </summary>
    Sub UpTBA001WH(StrN As String, strV As String, bol As Boolean, Optional hw1 As String = "", Optional all_u As Boolean = False)
        Dim strSQL As String
        If hw1 = "" Then
            hw1 = PuWarehouse
        End If

        strSQL = " Update TBA001WH Set "
        strSQL = strSQL & String.Format(StrN & "={0}", SqlInsert(strV, bol))

        If all_u = True Then
            strSQL = strSQL & " where 1=1"
        Else
            strSQL = strSQL & " where A01='" & Replace(hw1, "'", "''") & "'"
        End If

        AdoConn1.objCmd.CommandText = strSQL
        AdoConn1.objCmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Works like UpTBA001WH, but on TBA001WHM.
    ''' </summary>
    Sub UpTBA001WHM(StrN As String, strV As String, bol As Boolean, Optional hw1 As String = "", Optional all_u As Boolean = False)
        Dim strSQL As String
        If hw1 = "" Then
            hw1 = PuWarehouse
        End If

        strSQL = " Update TBA001WHM Set "
        strSQL = strSQL & String.Format(StrN & "={0}", SqlInsert(strV, bol))

        If all_u = True Then
            strSQL = strSQL & " where 1=1"
        Else
            strSQL = strSQL & " where A01='" & Replace(hw1, "'", "''") & "'"
        End If

        AdoConn1.objCmd.CommandText = strSQL
        AdoConn1.objCmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Has no key filter, so every row of TBA001 receives the value.
    ''' </summary>
    Sub UpTBA001(StrN As String, strV As String, bol As Boolean)
        Dim strSQL As String
        strSQL = " Update TBA001 Set "
        strSQL = strSQL & String.Format(StrN & "={0}", SqlInsert(strV, bol))
        strSQL = strSQL & " where 1=1"

        AdoConn1.objCmd.CommandText = strSQL
        AdoConn1.objCmd.ExecuteNonQuery()
    End Sub

    Sub UpTBA001M(StrN As String, strV As String, bol As Boolean)
        Dim strSQL As String
        strSQL = " Update TBA001M Set "
        strSQL = strSQL & String.Format(StrN & "={0}", SqlInsert(strV, bol))
        strSQL = strSQL & " where 1=1"

        AdoConn1.objCmd.CommandText = strSQL
        AdoConn1.objCmd.ExecuteNonQuery()
    End Sub
#End Region


End Module
