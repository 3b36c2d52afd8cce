' Creates "other" documents for the current store. sub_OtherMather inserts a header row into
' TBB012 under a newly obtained number. sub_OtherInData appends numbered detail rows to TBB013
' under that number, and sub_OtherMatherUpSum has Bislogic recompute the header total.
' fun_Other_商品出庫新增 drives header creation for a goods issue and hands the new number back, while
' fun_DelTBB012 passes deletion to Bislogic. Every statement runs on the caller's ClassDB command
' object, so any transaction around these calls belongs to the caller.
Imports EZTSlogic

Module Fun_App7

    ''' <summary>
    ''' 其他單據維護建立
    ''' </summary>
    Public Sub sub_OtherMather(ByRef DB As ClassDB _
                             , ByRef byA01 As String _
                             , ByVal byC01 As String _
                             , ByVal byC02 As String _
                             , ByVal byC03 As String _
                             , ByVal byC04 As String _
                             , ByVal byC08 As String _
                             , ByVal byC10 As String _
                             , ByVal byC11 As String _
                             , ByVal byC19 As String)

        ' Only an empty number creates a header; if the caller passes an existing number, nothing
        ' is written and byA01 is left unchanged.
        If byA01.Trim = "" And byA01.Trim = "" Then
            '取費用單號
            byA01 = Fun_Days.NumberMY(DB, "TBB012", "A01", byC01)
            Dim tmpField As String
            ' The values below must stay in this column order: C05-C07, C09 and C13-C16 are empty,
            ' C17 and C18 are 0, C12 takes Fun_Days.Ctime, C20 and C21 take Fun_App10.dayHms, and
            ' C22 and C23 take the login ID.
            tmpField = " A01,A02,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10,"
            tmpField = tmpField & "C11,C12,C13,C14,C15,C16,C17,C18,C19,C20,C21,C22,C23"
            Dim tmpsql As String
            tmpsql = " insert into TBB012 (" & tmpField & ") values ("
            tmpsql = tmpsql & Fun_Days.SqlInsert(byA01) & ","   '單號
            tmpsql = tmpsql & Fun_Days.SqlInsert(Fun_Days.PubstrSalon) & ","   '店別
            tmpsql = tmpsql & Fun_Days.SqlInsert(byC01) & ","   '日期
            tmpsql = tmpsql & Fun_Days.SqlInsert(byC02) & ","   '類別
            tmpsql = tmpsql & Fun_Days.SqlInsert(byC03, True) & ","   '數量
            tmpsql = tmpsql & Fun_Days.SqlInsert(byC04, True) & ","   '單價
            tmpsql = tmpsql & Fun_Days.SqlInsert("") & ","
            tmpsql = tmpsql & Fun_Days.SqlInsert("") & ","
            tmpsql = tmpsql & Fun_Days.SqlInsert("") & ","
            tmpsql = tmpsql & Fun_Days.SqlInsert(byC08) & ","   '說明
            tmpsql = tmpsql & Fun_Days.SqlInsert("") & ","
            tmpsql = tmpsql & Fun_Days.SqlInsert(byC10) & ","   '月
            tmpsql = tmpsql & Fun_Days.SqlInsert(byC11) & ","   '年
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert(Fun_Days.Ctime)) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert("")) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert("")) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert("")) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert("")) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert("0", True)) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert("0", True)) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert(byC19)) & ""   '倉庫
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert(Fun_App10.dayHms)) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert(Fun_App10.dayHms)) & ""
            tmpsql = tmpsql & String.Format("{0},", Fun_Days.SqlInsert(Fun_Days.PubLoginID)) & ""
            tmpsql = tmpsql & String.Format("{0})", Fun_Days.SqlInsert(Fun_Days.PubLoginID)) & ""
            DB.objCmd.CommandText = tmpsql
            DB.objCmd.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>
    ''' 其他收入單資料表單身
    ''' </summary>
    Public Sub sub_OtherInData(ByRef DB As ClassDB _
                             , ByVal byACNo As String _
                             , ByVal byACCode As String _
                             , ByVal byACMSG As String _
                             , ByVal byACAmt As String, Optional ByVal le現金 As Boolean = False)


        ' Takes the highest existing line number A03 for this document and store, so the new line
        ' gets the next number.
        Dim tmpsql As String = " select top 1 A03 from TBB013 where A01={0} and A02={1} order by A03 desc"
        tmpsql = String.Format(tmpsql, Fun_Days.SqlInsert(byACNo), Fun_Days.SqlInsert(Fun_Days.PubstrSalon))
        Dim tmpNumber As String = Fun_Days.Fun_GetData(DB, tmpsql).Trim
        Dim strA03 As String
        ' An empty or non-numeric result means there are no lines yet, so numbering starts at 1;
        ' otherwise, for example, a highest A03 of 3 gives 4.
        If IsNumeric(tmpNumber) = False Then
            strA03 = "1"
        Else
            strA03 = CType(tmpNumber, Double) + 1
        End If
        Dim tmpField As String
        tmpField = " A01,A02,A03,C01,C02,C03,C04,C05,C06,C07,C08,C09"
        tmpsql = " insert into TBB013 (" & tmpField & ") values ("
        tmpsql = tmpsql & Fun_Days.SqlInsert(byACNo) & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert(Fun_Days.PubstrSalon) & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert(strA03, True) & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert(byACCode) & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert(byACMSG) & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert(byACAmt, True) & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert("") & ","
        ' le現金 sets column C05 to Y when true and N otherwise; C04 and C06-C09 are stored empty.
        If le現金 = False Then
            tmpsql = tmpsql & Fun_Days.SqlInsert("N") & ","
        Else
            tmpsql = tmpsql & Fun_Days.SqlInsert("Y") & ","
        End If '回存現金
        tmpsql = tmpsql & Fun_Days.SqlInsert("") & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert("") & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert("") & ","
        tmpsql = tmpsql & Fun_Days.SqlInsert("") & ")"
        DB.objCmd.CommandText = tmpsql
        DB.objCmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' 其他收入更新總表金額
    ''' </summary>
    Public Sub sub_OtherMatherUpSum(ByRef DB As ClassDB, ByVal byTB12_A01 As String)
        Dim errText As String = ""
        ' A False result from Bislogic is raised as a run-time error carrying errText, so callers
        ' must trap it.
        If (New Bislogic).fun_tbb012UpSum(DB, byTB12_A01, errText) = False Then
            Err.Description = errText
            Err.Raise(1)
        End If
    End Sub

    ''' <summary>
    ''' 刪除其他資料單號  出退貨用
    ''' </summary>
    Public Function fun_DelTBB012(ByRef DB As ClassDB, ByVal by類型 As String, ByVal by單號 As String, ByVal by店號 As String, ByRef ErrMsg As String) As Boolean
        ' Deletion is delegated to Bislogic, and its ErrMsg reaches the caller through the ByRef
        ' parameter.
        If (New Bislogic).fun_tbb012DEL(DB, by類型, by單號, by店號, ErrMsg) = False Then
            ErrMsg = ErrMsg
            Return (False)
        End If
        Return (True)
    End Function


    ''' <summary>
    ''' 維護其他收入出庫單號及其它資料
    ''' </summary>
    Public Function fun_Other_商品出庫新增(ByRef DB As ClassDB, ByVal by出庫單號 As String, ByVal by倉庫代號 As String, ByVal by費用日期 As String, ByRef by費用單號 As String, ByRef ErrMsg As String) As Boolean
        ' Starting empty makes sub_OtherMather take its create branch and write a new header.
        Dim strOrderNO As String = ""
        Try
            ' Errors raised here are caught below and come back as False with ErrMsg set.
            If by倉庫代號.Trim = "" Or by出庫單號.Trim = "" Then Err.Description = "參數送入錯誤。" : Err.Raise(1)
            ' Any non-empty result from ChackDay rejects the date before anything is written.
            If ChackDay(by費用日期, "費用日期", True) <> "" Then Err.Description = "參數送入 費用日期錯誤!!" : Err.Raise(1)
            ' Passes 0 for type, quantity and price, strUserName as C08, PuTBB012領料 as C10, the
            ' issue number as C11 and the warehouse as C19.
            sub_OtherMather(DB, strOrderNO, by費用日期, "0", "0", "0", strUserName, PuTBB012領料, by出庫單號, by倉庫代號)
            by費用單號 = strOrderNO
        Catch ex As Exception
            ErrMsg = ex.Message
            Return (False)
        End Try
        Return (True)
    End Function


End Module
