' Recomputes prices, discount percentages and remark texts on two detail DataTables: one laid out
' as type "A" (mydt2) and one as type "B" (mydt3). offtablecard and offtableKind look up the
' customer in TxtC04 and first call offtoTBop with P先回覆原價 set, which returns rows carrying one
' remark tag to DefAmt. offtablecard then applies TBA037OFF discounts through upofftable, while
' offtableKind builds an ID list with Kindoffid and loads price rows with KindofftoTB before
' handing them to Kindofftable. The tags that offtoTBop writes into the remark columns (C18 for
' "A", C11 for "B") are what later passes search with InStr_fw to decide which rows to skip or
' restore. The rest holds numeric conversions that return 0 or False instead of throwing, browser
' launch and page scraping, committing pending row edits, and TBB009L duplicate checks keyed on
' platform number C89.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Xml.Serialization
Partial Module Fun_App
    '清價格
    Public Function offtoTBop(TYPE1 As String, ByRef tbd As DataTable, By倉庫代號 As String, Optional P手動折扣 As Boolean = False,
                                  Optional P異動INDEX As Integer = -1, Optional P強制重算 As Boolean = False, Optional P先回覆原價 As Boolean = False, Optional P回覆原價關鍵 As String = "") As Boolean
        ' Works in two independent phases: an optional restore of every eligible row (P先回覆原價),
        ' then a remark rewrite for the single row P異動INDEX when P手動折扣 is set. Column roles depend
        ' on TYPE1: "A" uses C02 price, C03 amount, C07 percent and C18 remark; any other value
        ' uses C03 price, C04 amount, C06 percent and C11 remark. Returns False on an empty table
        ' or any exception, and True otherwise.
        Dim i As Integer = 0
        If tbd.Rows.Count = 0 Then Return False
        Try
            If P先回覆原價 Then
                If TYPE1 = "A" Then
                    For i = 0 To tbd.Rows.Count - 1
                        ' A row is restored only if C15 is blank, C01 is set and C18 carries none
                        ' of the manual-discount, gift or paired-discount tags, so those
                        ' adjustments survive a reprice.
                        If tbd.Rows(i).Item("C15").ToString.Trim = "" And tbd.Rows(i).Item("C01").ToString.Trim <> "" And InStr_fw(tbd.Rows(i).Item("C18").ToString.Trim, pub_手動折扣) = 0 And InStr_fw(tbd.Rows(i).Item("C18").ToString.Trim, pub_贈品) = 0 And InStr_fw(tbd.Rows(i).Item("C18").ToString.Trim, pub_配對折扣) = 0 Then
                            ' When a key is given, only rows whose remark contains it are
                            ' restored; offtablecard passes pub_持卡, so only card-discounted rows
                            ' revert.
                            If P回覆原價關鍵 = "" OrElse InStr_fw(tbd.Rows(i).Item("C18").ToString.Trim, P回覆原價關鍵) <> 0 Then
                                If tbd.Rows(i).Item("C01Name").ToString.Trim <> "" Then
                                    tbd.Rows(i).Item("C02") = tbd.Rows(i).Item("DefAmt")
                                    tbd.Rows(i).Item("C03") = Convert.ToDouble(tbd.Rows(i).Item("C02")) * Convert.ToDouble(tbd.Rows(i).Item("C22"))
                                    tbd.Rows(i).Item("C07") = "100"
                                    tbd.Rows(i).Item("C18") = ""
                                    tbd.Rows(i).Item("C19") = "" '回到原值 允許再打折
                                    tbd.Rows(i).Item("C23") = 0
                                End If
                            End If
                        End If
                    Next
                Else
                    For i = 0 To tbd.Rows.Count - 1
                        ' Type "B" additionally needs blank C17 and blank C07, and checks the same
                        ' three tags in C11.
                        If tbd.Rows(i).Item("C17").ToString.Trim = "" And tbd.Rows(i).Item("C07").ToString.Trim = "" And tbd.Rows(i).Item("C01").ToString.Trim <> "" And InStr_fw(tbd.Rows(i).Item("C11").ToString.Trim, pub_手動折扣) = 0 And InStr_fw(tbd.Rows(i).Item("C11").ToString.Trim, pub_贈品) = 0 And InStr_fw(tbd.Rows(i).Item("C11").ToString.Trim, pub_配對折扣) = 0 Then
                            If P回覆原價關鍵 = "" OrElse InStr_fw(tbd.Rows(i).Item("C11").ToString.Trim, P回覆原價關鍵) <> 0 Then
                                If tbd.Rows(i).Item("C01Name").ToString.Trim <> "" And tbd.Rows(i).Item("C07").ToString.Trim = "" Then
                                    tbd.Rows(i).Item("C03") = tbd.Rows(i).Item("DefAmt")
                                    ' Amount = price × quantity column C02; for example DefAmt 50
                                    ' and C02 4 give C04 = 200.
                                    tbd.Rows(i).Item("C04") = Convert.ToDouble(tbd.Rows(i).Item("C03")) * Convert.ToDouble(tbd.Rows(i).Item("C02"))
                                    tbd.Rows(i).Item("C06") = "100"
                                    tbd.Rows(i).Item("C11") = ""
                                    tbd.Rows(i).Item("C12") = ""
                                    tbd.Rows(i).Item("C16") = 0  '回到原值 允許再打折
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' Second phase: it touches only the edited row and only its remark column; prices are
            ' not recalculated here.
            If TYPE1 = "B" Then
                If P手動折扣 = True And P異動INDEX >= 0 Then
                    ' Percent 100 and price equal to DefAmt means the manual edit was undone, so
                    ' the remark is cleared and the row becomes eligible for automatic discounts
                    ' again.
                    If tbd.Rows(P異動INDEX).Item("C06").ToString.Trim = "100" And tbd.Rows(P異動INDEX).Item("C03") = tbd.Rows(P異動INDEX).Item("DefAmt") Then
                        tbd.Rows(P異動INDEX).Item("C11") = ""
                    Else
                        Dim xtmpstr As String = ""
                        ' Percent 100 with a changed price means the price itself was overridden,
                        ' so the remark shows that price; otherwise it shows the percentage, for
                        ' example C06 "85" becomes a discount text ending in 85%.
                        If tbd.Rows(P異動INDEX).Item("C06").ToString.Trim = "100" Then
                            xtmpstr = fw(" 優惠價: ") & FormatRound(tbd.Rows(P異動INDEX).Item("C03").ToString, False)
                        Else
                            xtmpstr = fw(" 折扣: ") & FormatRound(tbd.Rows(P異動INDEX).Item("C06").ToString, False) & "%"
                        End If
                        ' The remark is written only when C10 is blank; otherwise it is emptied.
                        If tbd.Rows(P異動INDEX).Item("C10").ToString.Trim = "" Then
                            ' The leading "[" & pub_手動折扣 & "]" is the marker that the restore
                            ' phase and upofftable look for to leave this row alone.
                            tbd.Rows(P異動INDEX).Item("C11") = "[" & pub_手動折扣 & "]" & tbd.Rows(P異動INDEX).Item("C01Name") & fw(" 原單價: ") & FormatRound(CStr(tbd.Rows(P異動INDEX).Item("DefAmt")), False) & xtmpstr
                        Else
                            tbd.Rows(P異動INDEX).Item("C11") = ""
                        End If
                    End If
                End If
            Else
                If P手動折扣 = True And P異動INDEX >= 0 Then
                    ' Same as the type "B" branch, using C07 for the percent, C02 for the price,
                    ' C15 as the gate and C18 for the remark.
                    If tbd.Rows(P異動INDEX).Item("C07").ToString.Trim = "100" And tbd.Rows(P異動INDEX).Item("C02") = tbd.Rows(P異動INDEX).Item("DefAmt") Then
                        tbd.Rows(P異動INDEX).Item("C18") = ""
                    Else
                        Dim xtmpstr As String = ""
                        If tbd.Rows(P異動INDEX).Item("C07").ToString.Trim = "100" Then
                            xtmpstr = fw(" 優惠價: ") & FormatRound(tbd.Rows(P異動INDEX).Item("C03").ToString, False)
                        Else
                            xtmpstr = fw(" 折扣: ") & FormatRound(tbd.Rows(P異動INDEX).Item("C07").ToString, False) & "%"
                        End If
                        If tbd.Rows(P異動INDEX).Item("C15").ToString.Trim = "" Then
                            tbd.Rows(P異動INDEX).Item("C18") = "[" & pub_手動折扣 & "]" & tbd.Rows(P異動INDEX).Item("C01Name").ToString & fw(" 原單價: ") & FormatRound(CStr(tbd.Rows(P異動INDEX).Item("DefAmt")), False) & xtmpstr
                        Else
                            tbd.Rows(P異動INDEX).Item("C18") = ""
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as P異動INDEX beyond the row count, ends here; rows changed before
            ' the failure stay changed.
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Applies card discounts for the customer code in TxtC04. Returns False when the code is blank
    ''' or the customer holds no card types; otherwise returns True, even if no discount rows are
    ''' found.
    ''' </summary>
    Public Function offtablecard(loadtb1 As Boolean, loadtb2 As Boolean, ByRef TxtC04 As TextBox, ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, By倉庫代號 As String) As Boolean
        '讀取A類別{MLRu}
        If TxtC04.Text.Trim = "" Then Return False
        Dim mysql As String = ""
        Dim t_kind As String = ""
        Dim tbx As New DataTable
        Dim tbx2 As New DataTable
        Dim tps1 As String = ""
        ' Builds one string with a '$X$,' fragment for each non-blank column among C36, C37 and
        ' C01 of TBA037; for example, C36 and C01 set yield "$A$,$C$,". Single quotes in the typed
        ' code are doubled.
        mysql = "select " & Ft_IIF("rtrim(a.C36)=''", "''", "'$A$,'") & "+" & _
            Ft_IIF("rtrim(a.C37)=''", "''", "'$B$,'") & " +" & _
            Ft_IIF("rtrim(a.C01)=''", "''", "'$C$,'") & _
            " as card1 from TBA037 a where a.A01 = '" & TxtC04.Text.Replace("'", "''") & "'"
        t_kind = Fun_Days.Fun_GetData(AdoConn1, mysql)
        If t_kind.Trim = "" Then Return False
        ' Dropping the trailing comma and turning $ into quotes gives an IN list, so "$A$,$C$,"
        ' becomes 'A','C'.
        t_kind = Left(t_kind, t_kind.Length - 1).Replace("$", "'")
        If loadtb1 = True Then
            ' Card-tagged rows go back to their original price first, so a new card discount never
            ' stacks on an old one.
            offtoTBop("A", mydt2, By倉庫代號, False, , False, True, pub_持卡) '先回原價
            mysql = String.Format("select a.*,{0} as ps1 ", Fun_Days.SqlInsert(fw("[服務折扣]"), False))
            mysql = mysql & " from TBA037OFF a where a.A01 ='A' and a.A03 in (" & t_kind & ")"
            If Fun_Days.Fun_GetData(AdoConn1, mysql, tbx) Then
                ' The key on A01, A02 and A03 lets the filter in upofftable treat each card-type
                ' row for an item as distinct.
                tbx.PrimaryKey = {tbx.Columns("A01"), tbx.Columns("A02"), tbx.Columns("A03")}
                For i1 As Integer = 0 To tbx.Rows.Count - 1
                    ' A03 picks the card label; any other A03 value keeps the label left from the
                    ' previous row, or "" on the first row.
                    Select Case tbx.Rows(i1).Item("A03").ToString
                        Case "A"
                            tps1 = pub_持卡 & fw("會員卡")
                        Case "B"
                            tps1 = pub_持卡 & fw("貴賓卡")
                        Case "C"
                            tps1 = pub_持卡 & fw("儲值卡")
                    End Select
                    ' Appends the label and percent to ps1; for example C01 "90" adds a bracketed
                    ' card label followed by " 折扣: 90%".
                    tbx.Rows(i1).Item("ps1") = tbx.Rows(i1).Item("ps1").ToString & "[" & tps1 & "] 折扣: " & FormatRound(tbx.Rows(i1).Item("C01").ToString, False) & "%"
                Next
                upofftable("A", tbx, mydt2)
            End If
        End If
        If loadtb2 = True Then
            ' Same flow for type "B" rows in mydt3, reading TBA037OFF rows with A01 = 'B'.
            offtoTBop("B", mydt3, By倉庫代號, False, , False, True, pub_持卡) '先回原價
            mysql = String.Format("select a.*,{0} as ps1 ", Fun_Days.SqlInsert(fw("[商品折扣]"), False))
            mysql = mysql & " from TBA037OFF a where a.A01 ='B' and a.A03 in (" & t_kind & ")"
            If Fun_Days.Fun_GetData(AdoConn1, mysql, tbx2) Then
                tbx2.PrimaryKey = {tbx2.Columns("A01"), tbx2.Columns("A02"), tbx2.Columns("A03")}
                For i2 As Integer = 0 To tbx2.Rows.Count - 1
                    Select Case tbx2.Rows(i2).Item("A03").ToString
                        Case "A"
                            tps1 = pub_持卡 & fw("會員卡")
                        Case "B"
                            tps1 = pub_持卡 & fw("貴賓卡")
                        Case "C"
                            tps1 = pub_持卡 & fw("儲值卡")
                    End Select
                    tbx2.Rows(i2).Item("ps1") = tbx2.Rows(i2).Item("ps1").ToString & "[" & tps1 & "] 折扣: " & FormatRound(tbx2.Rows(i2).Item("C01").ToString, False) & "%"
                Next
                upofftable("B", tbx2, mydt3)
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' For each eligible detail row, filters tboff on A02, sorts by C01 ascending and applies the
    ''' first match's C01 as the percent. Returns True only if at least one row was changed.
    ''' </summary>
    Public Function upofftable(type1 As String, ByRef tboff As DataTable, ByRef tbd As DataTable) As Boolean
        If tbd.Rows.Count = 0 Then Return False
        Dim i1 As Integer
        Dim tmpb = False
        If type1 = "A" Then
            For i1 = 0 To tbd.Rows.Count - 1
                ' Type "A": the row must have blank C15 and a C18 without the add-on, gift or
                ' manual-discount tag; tboff is matched by the row's C01.
                If tbd.Rows(i1).Item("C15").ToString.Trim = "" AndAlso Not (InStr_fw(tbd.Rows(i1).Item("C18").ToString.Trim, pub_加購品) <> 0 _
                 Or InStr_fw(tbd.Rows(i1).Item("C18").ToString.Trim, pub_贈品) <> 0 _
                 Or InStr_fw(tbd.Rows(i1).Item("C18").ToString.Trim, pub_手動折扣) <> 0) Then
                    tboff.DefaultView.RowFilter = "A02='" & tbd.Rows(i1).Item("C01").ToString.Trim & "'"
                    tboff.DefaultView.Sort = "C01 "
                    If tboff.DefaultView.Count <> 0 Then
                        ' Only rows still at 100 are discounted, so a row already discounted by
                        ' another pass is never discounted twice; offtablecard's restore resets
                        ' card rows to 100 first.
                        If tbd.Rows(i1).Item("C07").ToString.Trim = "100" Then
                            tbd.Rows(i1).Item("C07") = tboff.DefaultView(0).Item("C01").ToString
                            ' The amount is scaled by the new percent; for example C03 500 with
                            ' C07 90 becomes 450.
                            tbd.Rows(i1).Item("C03") = tbd.Rows(i1).Item("C03") * tbd.Rows(i1).Item("C07") / 100
                            tbd.Rows(i1).Item("C18") = tbd.Rows(i1).Item("C01Name") & " " & tboff.DefaultView(0).Item("ps1").ToString & " 原單價: " & FormatRound(CStr(tbd.Rows(i1).Item("DefAmt")), False)
                            tmpb = True
                        End If
                    End If
                    ' Clearing the filter leaves tboff.DefaultView unfiltered once the loop
                    ' finishes.
                    tboff.DefaultView.RowFilter = ""
                End If
            Next
        Else
            For i1 = 0 To tbd.Rows.Count - 1
                ' Type "B": requires blank C07 and blank C17 plus the same tag exclusions on C11,
                ' and matches tboff by kindid instead of C01.
                If tbd.Rows(i1).Item("C07").ToString.Trim = "" AndAlso Not (tbd.Rows(i1).Item("C17").ToString.Trim <> "" _
                 Or InStr_fw(tbd.Rows(i1).Item("C11").ToString.Trim, pub_加購品) <> 0 _
                 Or InStr_fw(tbd.Rows(i1).Item("C11").ToString.Trim, pub_贈品) <> 0 _
                 Or InStr_fw(tbd.Rows(i1).Item("C11").ToString.Trim, pub_手動折扣) <> 0) Then
                    tboff.DefaultView.RowFilter = "A02='" & tbd.Rows(i1).Item("kindid").ToString.Trim & "'"
                    tboff.DefaultView.Sort = "C01 "
                    If tboff.DefaultView.Count <> 0 Then
                        If tbd.Rows(i1).Item("C06").ToString.Trim = "100" Then
                            tbd.Rows(i1).Item("C06") = tboff.DefaultView(0).Item("C01").ToString
                            ' For example C04 300 with C06 80 becomes 240.
                            tbd.Rows(i1).Item("C04") = tbd.Rows(i1).Item("C04") * tbd.Rows(i1).Item("C06") / 100
                            tbd.Rows(i1).Item("C11") = tbd.Rows(i1).Item("C01Name") & " " & tboff.DefaultView(0).Item("ps1").ToString & " 原單價: " & FormatRound(tbd.Rows(i1).Item("DefAmt").ToString, False)
                            tmpb = True
                        End If
                    End If
                    tboff.DefaultView.RowFilter = ""
                End If
            Next
        End If
        If tmpb Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Applies the customer's price level (TBA037.C42) to both tables. Type "A" and type "B" rows
    ''' are each turned into a quoted ID list, priced through KindofftoTB and then applied by
    ''' Kindofftable.
    ''' </summary>
    Public Function offtableKind(loadtb1 As Boolean, loadtb2 As Boolean, ByRef TxtC04 As TextBox, ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, By倉庫代號 As String) As Boolean
        '使用者選擇價別處理
        If TxtC04.Text.Trim = "" Then Return False
        Dim mysql As String = ""
        Dim t_kind As String = ""
        Dim tbx As New DataTable
        Dim tbx2 As New DataTable
        Dim tps1 As String = ""
        ' A null C42 is turned into '' by Ft_IIF_Isnull, so a customer without a level and a
        ' missing customer both reach the blank-value branch.
        mysql = "select rtrim(" & Ft_IIF_Isnull("a.C42", "''") & ") as Kind1 from TBA037 a where a.A01 = '" & TxtC04.Text.Replace("'", "''") & "'"
        t_kind = Fun_Days.Fun_GetData(AdoConn1, mysql)
        If t_kind.Trim = "" Then
            ' With no level, only rows tagged pub_價別 are restored; other discounts stay in place.
            offtoTBop("A", mydt2, By倉庫代號, False, , False, True, pub_價別)
            offtoTBop("B", mydt3, By倉庫代號, False, , False, True, pub_價別)
            Return False '找不到使用者 全數回復原定價即可
        End If
        If loadtb1 = True Then
            If Kindoffid(mydt2, tps1) Then
                If tps1 <> "" Then
                    If KindofftoTB("A", t_kind, tbx, tps1) Then
                        Kindofftable("A", tbx, mydt2, By倉庫代號)
                    End If
                End If
            End If
        End If
        ' Kindoffid appends to its ByRef argument, so without this reset the type "B" ID list
        ' would begin with the type "A" IDs.
        tps1 = ""
        If loadtb2 = True Then
            If Kindoffid(mydt3, tps1) Then
                If tps1 <> "" Then
                    If KindofftoTB("B", t_kind, tbx2, tps1) Then
                        Kindofftable("B", tbx2, mydt3, By倉庫代號)
                    End If
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Appends each row's C01 as a quoted, comma-separated item to dimid; for example C01 values P1
    ''' and O'K produce 'P1','O''K'. An empty table returns False before dimid is touched.
    ''' </summary>
    Public Function Kindoffid(ByRef tbd As DataTable, ByRef dimid As String) As Boolean
        If tbd.Rows.Count = 0 Then Return False
        Try
            For i As Integer = 0 To tbd.Rows.Count - 1
                dimid = dimid & "'" & tbd.Rows(i).Item("C01").ToString.Replace("'", "''") & "',"
            Next
            ' Removes the trailing comma; the list is then inserted verbatim into KindofftoTB's IN
            ' clause, which is why the quotes were doubled above.
            dimid = Left(dimid, Len(dimid) - 1)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Loads the price rows for level userkind and items in dimid. Each branch unions two queries:
    ''' one matches TBA011Pr.a02 against b.c04 and brackets d.c01 into ps1, the other matches a02
    ''' against b.a01 directly with an empty ps1.
    ''' </summary>
    Public Function KindofftoTB(TYPE1 As String, userkind As String, ByRef tboff As DataTable, ByRef dimid As String) As Boolean
        Dim mysql As String = ""
        Dim i As Integer = 0
        Try
            ' Type "B" reads TBA011 (original price c09, A03 codes 'A' and 'B', blank C17 only),
            ' while type "A" reads TBA015 (original price c02, A03 codes 'C' and 'D').
            If TYPE1 = "B" Then '商品類別
                mysql = "select b.A01,a.A03,b.c01 as 名稱,a.c01 as 數據,a.c03 as 類別,c.c01 as 價格別,b.c09 as 原價,'['+d.c01+']' as ps1 from ((TBA011Pr a inner join TBA011 b on a.a02 = b.c04) inner join TBA011PrTy c on a.a01 = c.a01) " & _
                    "inner join TBA013 d on b.c04 = d.a01 where a.a01='" & Replace(userkind, "'", "''") & "' and a.a03 ='A' and b.a01 in (" & dimid & ") and rtrim(b.C17) ='' " & _
                    "union select b.A01,a.A03,b.c01 as 名稱,a.c01 as 數據,a.c03 as 類別,c.c01 as 價格別,b.c09 as 原價,'' as ps1 from (TBA011Pr a inner join TBA011 b on a.a02 = b.a01) inner join TBA011PrTy c on a.a01 = c.a01 where a.a01='" & Replace(userkind, "'", "''") & "' and a.a03 ='B' and b.a01 in (" & dimid & ") and rtrim(b.C17) =''"
            Else
                mysql = "select b.A01,a.A03,b.c01 as 名稱,a.c01 as 數據,a.c03 as 類別,c.c01 as 價格別,b.c02 as 原價,'['+d.c01+']' as ps1 from ((TBA011Pr a inner join TBA015 b on a.a02 = b.c04) inner join TBA011PrTy c on a.a01 = c.a01) " & _
                    "inner join TBA014 d on b.c04 = d.a01 where a.a01='" & Replace(userkind, "'", "''") & "' and a.a03 ='C' and b.a01 in (" & dimid & ")" & _
                    " union select b.A01,a.A03,b.c01 as 名稱,a.c01 as 數據,a.c03 as 類別,c.c01 as 價格別,b.c02 as 原價,'' as ps1 from (TBA011Pr a inner join TBA015 b on a.a02 = b.a01) inner join TBA011PrTy c on a.a01 = c.a01 where a.a01='" & Replace(userkind, "'", "''") & "' and a.a03 ='D' and b.a01 in (" & dimid & ")"
            End If
            If Fun_Days.Fun_GetData(AdoConn1, mysql, tboff) Then
                For i = 0 To tboff.Rows.Count - 1
                    ' 類別 "A" means 數據 is a percentage, so the text ends in " 折扣: 80%" for 數據 80;
                    ' any other 類別 treats 數據 as a price and appends " 優惠價: 80".
                    If tboff.Rows(i).Item("類別").ToString = "A" Then
                        tboff.Rows(i).Item("ps1") = tboff.Rows(i).Item("名稱").ToString & " " & tboff.Rows(i).Item("ps1").ToString & "[" & pub_價別 & tboff.Rows(i).Item("價格別").ToString & fw("] 原單價: ") & FormatRound(tboff.Rows(i).Item("原價").ToString, False) & fw(" 折扣: ") & FormatRound(tboff.Rows(i).Item("數據").ToString, False) & "%"
                    Else
                        tboff.Rows(i).Item("ps1") = tboff.Rows(i).Item("名稱").ToString & " " & tboff.Rows(i).Item("ps1").ToString & "[" & pub_價別 & tboff.Rows(i).Item("價格別").ToString & fw("] 原單價: ") & FormatRound(tboff.Rows(i).Item("原價").ToString, False) & fw(" 優惠價: ") & FormatRound(tboff.Rows(i).Item("數據").ToString, False) & ""
                    End If
                Next
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

#Region "數值轉換(可為空值)"
    '數值文字的格式：半形數字，可有前後空白、正負號、千分位(1,234.5)、小數點、科學記號(1E+05)
    Private Const NumStyle_X As Globalization.NumberStyles = Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands

    '是否為數值型別(Integer、Double、Decimal…)
    Private Function IsNumType_X(ByVal INSER As Object) As Boolean
        ' Only boxed numeric types count; Boolean, Char, String and DateTime return False. A
        ' Nothing argument would throw here, so callers test for Nothing first.
        Select Case Type.GetTypeCode(INSER.GetType)
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' 是否為數值：Nothing、DBNull、空白、全形數字、文字都傳回 False。
    ''' 例："12"、" 1,234.5 "、"-3"、"1E+05" 為 True；"１２"、"12元"、"" 為 False。
    ''' </summary>
    Public Function IsNumeric_X(ByVal INSER As Object) As Boolean
        Dim dbl As Double = 0
        Try
            If INSER Is Nothing OrElse IsDBNull(INSER) Then Return False
            If IsNumType_X(INSER) Then Return True
            ' InvariantCulture fixes "," as the thousands separator and "." as the decimal point
            ' whatever the user's locale, so "1,234.5" always reads as 1234.5.
            If Double.TryParse(INSER.ToString, NumStyle_X, Globalization.CultureInfo.InvariantCulture, dbl) Then
                ' Text that parses to NaN or infinity, such as "NaN", is rejected.
                Return Not (Double.IsNaN(dbl) Or Double.IsInfinity(dbl))
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' 轉成 Double：Nothing、DBNull、空白或不是數值時傳回 0(不會發生錯誤)。
    ''' 例：CDBL_X(" 1,234.5 ") = 1234.5，CDBL_X(DBNull.Value) = 0，CDBL_X("abc") = 0。
    ''' </summary>
    Public Function CDBL_X(ByVal INSER As Object) As Double
        Dim dbl As Double = 0
        Try
            If INSER Is Nothing OrElse IsDBNull(INSER) Then Return 0
            ' Numeric inputs skip text parsing; a Decimal converted this way can lose precision
            ' beyond Double's roughly 15 significant digits.
            If IsNumType_X(INSER) Then Return Convert.ToDouble(INSER)
            If IsNumeric_X(INSER) Then
                ' IsNumeric_X has already accepted the text with the same style and culture, so
                ' this parse yields the same value.
                Double.TryParse(INSER.ToString, NumStyle_X, Globalization.CultureInfo.InvariantCulture, dbl)
                Return dbl
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' 轉成 Decimal：Nothing、DBNull、空白、不是數值或超出 Decimal 範圍時傳回 0(不會發生錯誤)。
    ''' 例：DEC_X("1,234.50") = 1234.5D，DEC_X("") = 0D。
    ''' </summary>
    Public Function DEC_X(ByVal INSER As Object) As Decimal
        Dim dec As Decimal = 0
        Try
            If INSER Is Nothing OrElse IsDBNull(INSER) Then Return 0
            ' A numeric type beyond Decimal's range, or a Double NaN, makes Convert.ToDecimal
            ' throw, and the Catch returns 0.
            If IsNumType_X(INSER) Then Return Convert.ToDecimal(INSER)
            If Not IsNumeric_X(INSER) Then Return 0
            ' NumberStyles.Float includes AllowExponent, so "1E+05" parses here; the Double path
            ' below is reached only when Decimal.TryParse fails, and an out-of-range result still
            ' ends as 0 through the Catch.
            If Decimal.TryParse(INSER.ToString, NumStyle_X, Globalization.CultureInfo.InvariantCulture, dec) Then
                Return dec
            End If
            '科學記號等 Decimal 讀不到的寫法，先轉 Double 再轉
            Return Convert.ToDecimal(CDBL_X(INSER))
        Catch ex As Exception
        End Try
        Return 0
    End Function
#End Region

#Region "網頁"
    ''' <summary>
    ''' 用系統預設的瀏覽器開啟網址(http/https；www. 開頭自動加 http://)。
    ''' 網址空白、格式不對或開啟失敗時傳回 False；leMsg 為 True 時才顯示錯誤訊息(目前呼叫者都傳 False，打不開時不打擾使用者)。
    ''' </summary>
    Public Function GetWeb(ByVal strUrl As String, Optional ByVal leMsg As Boolean = False) As Boolean
        Dim strErr As String = ""
        Dim myUri As Uri = Nothing
        Try
            strUrl = Trim(strUrl)
            If strUrl.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then strUrl = "http://" & strUrl
            If strUrl = "" Then
                strErr = fw("沒有網址，無法開啟網頁。")
            ElseIf Not Uri.TryCreate(strUrl, UriKind.Absolute, myUri) OrElse
                   (myUri.Scheme <> Uri.UriSchemeHttp And myUri.Scheme <> Uri.UriSchemeHttps) Then
                strErr = fw("網址格式錯誤，無法開啟網頁:") & strUrl
            Else
                Dim psi As New ProcessStartInfo(myUri.AbsoluteUri)
                ' With UseShellExecute the address is handed to the shell, which opens it in the
                ' default browser; without it, Process.Start would try to run the URL as an
                ' executable and fail.
                psi.UseShellExecute = True
                Process.Start(psi)
                Return True
            End If
        Catch ex As Exception
            strErr = fw("無法開啟網頁:") & strUrl & strNewLine & ex.Message
        End Try
        ' Every path that reaches here has set strErr, so the message box is never empty.
        If leMsg Then MsgBox_fw(strErr, MsgBoxStyle.OkOnly, "")
        Return False
    End Function

    ''' <summary>
    ''' 下載網頁(MyWebClient，逾時 5 秒)，傳回 strStart 與其後第一個 strEnd 之間的文字(不分大小寫，去頭尾空白、HTML 字元解碼)。
    ''' 說明頁(frmHelp)用來取出頁面中的連結：get_webdata(cHttpHelp &amp; "B-02.htm", "&lt;a href=""", """ target=")，
    ''' 取到的相對網址會依網頁位址轉成完整網址。下載失敗、找不到標記時傳回 ""，不會發生錯誤。
    ''' </summary>
    Public Function get_webdata(ByVal strUrl As String, ByVal strStart As String, ByVal strEnd As String) As String
        Dim strHtml As String = ""
        Dim strGet As String = ""
        Dim i As Integer, j As Integer
        Try
            strUrl = Trim(strUrl)
            ' Appending "" turns a Nothing marker into "", so a missing marker returns "" instead
            ' of throwing.
            If strUrl = "" Or (strStart & "") = "" Or (strEnd & "") = "" Then Return ""

            Using wc As New MyWebClient(5000)
                Dim bytData() As Byte = wc.DownloadData(strUrl)
                strHtml = get_webdata_Text(bytData, wc.ResponseHeaders)
            End Using

            ' Both searches ignore case, and the end marker is searched only after the start
            ' marker; with start <a href=" and end " target=, the text between them, such as
            ' teach/B-02.html, is returned.
            i = strHtml.IndexOf(strStart, StringComparison.OrdinalIgnoreCase)
            If i < 0 Then Return ""
            i = i + strStart.Length
            j = strHtml.IndexOf(strEnd, i, StringComparison.OrdinalIgnoreCase)
            If j < 0 Then Return ""
            ' HtmlDecode turns entities like &amp; back into characters before trimming.
            strGet = System.Net.WebUtility.HtmlDecode(strHtml.Substring(i, j - i)).Trim
            If strGet = "" Then Return ""

            '相對網址(例 teach/B-02.html)依網頁位址轉成完整網址
            Dim uriGet As Uri = Nothing
            ' An absolute http or https link is kept as is; anything else is resolved against the
            ' downloaded page's address, so a relative path lands beside that page. If resolution
            ' fails, the text is returned unchanged.
            If Not (Uri.TryCreate(strGet, UriKind.Absolute, uriGet) AndAlso
                    (uriGet.Scheme = Uri.UriSchemeHttp Or uriGet.Scheme = Uri.UriSchemeHttps)) Then
                If Uri.TryCreate(New Uri(strUrl), strGet, uriGet) Then strGet = uriGet.AbsoluteUri
            End If
            Return strGet
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '網頁位元組轉文字：依回應標頭或 meta 的 charset，沒有指定時用 UTF-8
    Private Function get_webdata_Text(ByVal bytData() As Byte, ByVal headers As System.Net.WebHeaderCollection) As String
        Dim strCharset As String = ""
        Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim m As System.Text.RegularExpressions.Match
        If bytData Is Nothing OrElse bytData.Length = 0 Then Return ""
        Try
            If headers IsNot Nothing Then
                ' Appending "" guards against a missing Content-Type header; the regex captures
                ' the charset token, for example utf-8 from "text/html; charset=utf-8".
                m = System.Text.RegularExpressions.Regex.Match(headers("Content-Type") & "", "charset\s*=\s*[""']?([\w\-]+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If m.Success Then strCharset = m.Groups(1).Value
            End If
            If strCharset = "" Then
                ' Only the first 4096 bytes are decoded, as ASCII, to look for a meta charset; the
                ' tag itself is plain ASCII even when the page body is not.
                Dim strHead As String = System.Text.Encoding.ASCII.GetString(bytData, 0, Math.Min(bytData.Length, 4096))
                m = System.Text.RegularExpressions.Regex.Match(strHead, "charset\s*=\s*[""']?([\w\-]+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If m.Success Then strCharset = m.Groups(1).Value
            End If
            ' An unknown charset name makes GetEncoding throw, and the Catch falls back to UTF-8.
            If strCharset <> "" Then enc = System.Text.Encoding.GetEncoding(strCharset)
        Catch ex As Exception
            enc = System.Text.Encoding.UTF8
        End Try
        Return enc.GetString(bytData)
    End Function
#End Region

#Region "明細編輯"
    ''' <summary>
    ''' 結束 mydt2(服務)、mydt3(商品)各列尚未完成的編輯(DataRow.EndEdit)，之後讀到的都是已確定的值。
    ''' </summary>
    Public Sub end_edit_mydt(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable)
        ' Either table may be Nothing; it is skipped.
        For Each tb As DataTable In New DataTable() {mydt2, mydt3}
            If tb Is Nothing Then Continue For
            For Each dr As DataRow In tb.Rows
                ' Deleted and Detached rows are skipped. HasVersion(Proposed) is true only while
                ' an edit is open, so EndEdit commits just those pending values into the Current
                ' version.
                If dr.RowState <> DataRowState.Deleted AndAlso dr.RowState <> DataRowState.Detached Then
                    If dr.HasVersion(DataRowVersion.Proposed) Then dr.EndEdit()
                End If
            Next
        Next
    End Sub
#End Region

#Region "平台單號重複檢查"
    ''' <summary>
    ''' 確認是否已有訂單(只比對平台單號 TBB009L.C89，狀態 C45 為 '1'、'3')。
    ''' 有重複時 msgx 為提示文字，沒有時為 ""；平台單號空白不檢查。傳回 True 表示檢查完成，查詢失敗時 False、msgx 為錯誤訊息。
    ''' </summary>
    Public Function frmGet_doubleTBB009L_訂單S(ByVal by平台單號 As String, ByRef msgx As String) As Boolean
        Dim strExc1 As String = ""
        msgx = ""
        ' A blank platform number counts as a completed check with no duplicate: True with msgx
        ' "".
        If Trim(by平台單號) = "" Then Return True
        strExc1 = " select top 1 A01 from TBB009L"
        strExc1 &= " where C45 in('1','3')"
        strExc1 &= " and C89=@A01"
        strExc1 &= " and C89<>''"
        ' The message text includes the platform number and is passed through Fun_frmAuto.fw
        ' before being handed to the shared checker.
        Return frmGet_doubleTBB009L_S(strExc1, by平台單號, Fun_frmAuto.fw("" &
                "平台單號:" & by平台單號 & " " &
                "已有訂單,重覆匯入."), msgx)
    End Function

    ''' <summary>
    ''' 確認是否已有銷單(只比對平台單號 TBB009L.C89，狀態 C45 = '3')。傳回值與 msgx 同 frmGet_doubleTBB009L_訂單S。
    ''' </summary>
    Public Function frmGet_doubleTBB009L_銷售S(ByVal by平台單號 As String, ByRef msgx As String) As Boolean
        Dim strExc1 As String = ""
        msgx = ""
        ' Unlike the order check, this matches only status C45 = '3'.
        If Trim(by平台單號) = "" Then Return True
        strExc1 = " select top 1 A01 from TBB009L"
        strExc1 &= " where C45='3'"
        strExc1 &= " and C89=@A01"
        Return frmGet_doubleTBB009L_S(strExc1, by平台單號, Fun_frmAuto.fw("" &
                "平台單號:" & by平台單號 & "" &
                "已有銷單,重覆匯入."), msgx)
    End Function

    ''' <summary>
    ''' 確認是否已有報價單(只比對平台單號 TBB009L.C89，報價單 C48 不空白)。傳回值與 msgx 同 frmGet_doubleTBB009L_訂單S。
    ''' </summary>
    Public Function frmGet_doubleTBB009L_報價S(ByVal by平台單號 As String, ByRef msgx As String) As Boolean
        Dim strExc1 As String = ""
        msgx = ""
        ' No status condition here; any row with the same C89 and a non-blank C48 counts.
        If Trim(by平台單號) = "" Then Return True
        strExc1 = " select top 1 A01 from TBB009L"
        strExc1 &= " where C89=@A01"
        strExc1 &= " and C48<>''"
        Return frmGet_doubleTBB009L_S(strExc1, by平台單號, Fun_frmAuto.fw("" &
                "平台單號:" & by平台單號 & "" &
                "已有報價單,重覆匯入."), msgx)
    End Function

    '執行重複檢查的查詢(平台單號為參數 @A01)：有資料時 msgx = msg1
    Private Function frmGet_doubleTBB009L_S(ByVal strExc1 As String, ByVal by平台單號 As String, ByVal msg1 As String, ByRef msgx As String) As Boolean
        Dim strErr As String = ""
        Dim dt As DataTable
        msgx = ""
        Try
            ' The trimmed platform number is the only parameter value for @A01, so it is never
            ' concatenated into the SQL text and needs no quote doubling.
            dt = AdoConn1.GetDataTable(AdoConn1, strExc1, strErr, New Object() {Trim(by平台單號)})
            ' A non-empty strErr signals a failed query; msgx then holds the error text instead of
            ' a duplicate message.
            If strErr <> "" Then
                msgx = Fun_frmAuto.fw(strErr)
                Return False
            End If
            ' top 1 limits the result to one row, and any row at all means a duplicate.
            If dt.Rows.Count > 0 Then msgx = msg1
            Return True
        Catch ex As Exception
            ' Inside the Catch, Err.Description carries the exception's message.
            msgx = Fun_frmAuto.fw(Err.Description)
            Return False
        End Try
    End Function
#End Region
End Module
