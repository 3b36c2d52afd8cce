' Groups order lines into combination deals and prices the grouped lines. start_bingo_mydt2
' matches mydt2 lines against comptb rows of type "D", and start_bingo_mydt3 matches mydt3 lines
' against type "B" rows. Each matched line adds one to its rule row's bingo1 counter. When every
' rule row of one combination id (A01) reaches its required count C04, up_bingo writes that id
' into the matched lines, and cls_tb clears the remaining marks and counters. comp_set3 repeats
' the two scans until nothing more completes, comp_set5 prices lines that carry an id, and
' comp_set0_1 puts such lines back to their default price.
Imports System.IO.StringWriter
Imports System.Data.SqlClient
Imports EZTSlogic.Mod_Public
Imports EZTSlogic.Mod_procedure
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Partial Module Fun_App


    ''' <summary>
    ''' Finds every combination the current lines can complete, then sends the per-combination
    ''' totals collected in tbadd to comp_add_set. Returns False with the error text in msgx if
    ''' anything throws.
    ''' </summary>
    Private Function comp_set3(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef comptb As DataTable, ByRef tbadd As DataTable, _
            ByRef msgx As String, ByRef ComboC05 As ComboBox, _
             ByRef DataGridView1 As DataGridView, _
          ByRef DataGridView2 As DataGridView, _
          ByRef ItemColImage As Integer, ByVal by倉庫代號 As String, Optional ByVal bydec匯率 As Decimal = 1) As Boolean
        Dim mybol1, mybol2 As Boolean
        mybol2 = True
        Try
            ' A completed combination resets all counters, so the two passes must run again. The
            ' loop stops only when neither pass completes a combination in the same round.
            Do
                mybol1 = start_bingo_mydt2(mydt2, mydt3, comptb, tbadd)
                mybol2 = start_bingo_mydt3(mydt2, mydt3, comptb, tbadd)
            Loop Until mybol1 = False And mybol2 = False
            ' Clears marks and counters left by partial matches that never reached a full
            ' combination, so unassigned lines are free again.
            cls_tb(mydt2, mydt3, comptb)


            If tbadd.Rows.Count > 0 Then
                ' Copies tbadd and then empties the copy, which gives an empty table with tbadd's
                ' schema to hold the grouped totals.
                Dim tbres As New DataTable
                tbres = tbadd.Copy
                tbres.Rows.Clear()


                ' Collapses repeated ids. For example, three rows for the same id with times1 = 1
                ' each become one row with times1 = 3.
                Dim groupSum = From c As DataRow In tbadd.Rows _
                             Group c By prono1 = c.Item("prono1").ToString().Trim() _
                             Into g = Group, times1 = Sum(Convert.ToDouble(c.Item("times1"))) Select prono1, times1


                Dim newrow As DataRow
                For Each row As Object In groupSum
                    newrow = tbres.NewRow()
                    newrow.Item("prono1") = row.prono1
                    newrow.Item("times1") = row.times1
                    tbres.Rows.Add(newrow)
                Next

                ' tbadd is passed ByRef, so the caller also receives the grouped table.
                tbadd = tbres.Copy
                comp_add_set(mydt2, mydt3, tbadd, ComboC05, DataGridView1, DataGridView2, ItemColImage, msgx, _
                              by倉庫代號, bydec匯率)
            End If
            comp_set3 = True
        Catch ex As Exception
            Err.Description = Err.Description
            ' Inside the Catch block, Err describes the caught exception, so msgx gets its
            ' message.
            msgx = Err.Description
            comp_set3 = False
        End Try
    End Function
    ''' <summary>
    ''' Regroups both line tables through subGroupDT and subGroupDTCode. Reports any exception
    ''' through msgx and a False result.
    ''' </summary>
    Private Function comp_set4(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, _
         ByRef DataGridView1 As DataGridView, _
          ByRef DataGridView2 As DataGridView, _
          ByVal ItemColImage As Integer, _
             ByRef msgx As String) As Boolean
        Try
            subGroupDT(mydt3, DataGridView2, ItemColImage)
            subGroupDTCode(mydt2, DataGridView1)
            comp_set4 = True
        Catch ex As Exception
            Err.Description = Err.Description
            msgx = Err.Description
            comp_set4 = False
        End Try
    End Function
    ''' <summary>
    ''' Applies the price of the matching rule row to each line whose combination id (C19 in mydt2,
    ''' C12 in mydt3) is set. It also writes a readable note naming the combination into C18 or C11.
    ''' </summary>
    Function comp_set5(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, _
                             ByRef comptb As DataTable, _
             ByRef msgx As String) As Boolean
        Dim jj As Integer = 0
        Dim jj1 As Integer = 0
        Dim compRate As String = ""
        Try
            For jj = 0 To mydt2.Rows.Count - 1
                If mydt2.Rows(jj).Item("C19").ToString.Trim <> "" Then
                    ' Selects the rule row for this line's combination id and product code among
                    ' the "D" rows. The filter is cleared again after each line.
                    comptb.DefaultView.RowFilter = "A01='" & mydt2.Rows(jj).Item("C19").ToString.Trim & _
                     "' and A03='D' and A02='" & mydt2.Rows(jj).Item("C01").ToString.Trim & "'"
                    comptb.DefaultView.Sort = "A01 desc "
                    If Not (comptb.DefaultView.Count = 0) Then
                        compRate = mydt2.Rows(jj).Item("C01Name").ToString.Trim
                        ' A C03 of "A" means C01 holds a percentage. Any other value means C01
                        ' holds a fixed unit price.
                        If comptb.DefaultView(0)("C03").ToString = "A" Then
                            ' The discount is applied only while the percentage is still 100, so a
                            ' line that already has a discount is not discounted again.
                            If mydt2.Rows(jj).Item("C07").ToString.Trim = "100" Then

                                ' For example, an amount C03 of 200 with a rule C01 of 80 gives
                                ' C07 = 80 and C03 = 200 * 80 / 100 = 160.
                                mydt2.Rows(jj).Item("C07") = comptb.DefaultView(0)("C01").ToString
                                mydt2.Rows(jj).Item("C03") = mydt2.Rows(jj).Item("C03") * mydt2.Rows(jj).Item("C07") / 100
                                mydt2.Rows(jj).Item("C18") = compRate & " [" & pub_配對折扣 & ":" & comptb.DefaultView(0)("name").ToString & _
                                    fw("] 原單價: ") & FormatRound(mydt2.Rows(jj).Item("DefAmt").ToString, False) & _
                                    fw(" 折扣: ") & FormatRound(comptb.DefaultView(0)("C01").ToString, False) & "%"
                            End If
                        Else
                            ' Fixed-price case: the unit price becomes C01 and the amount becomes
                            ' unit price times quantity C22, for example 50 * 3 = 150.
                            mydt2.Rows(jj).Item("C02") = comptb.DefaultView(0)("C01").ToString
                            mydt2.Rows(jj).Item("C03") = Convert.ToDouble(mydt2.Rows(jj).Item("C02")) * Convert.ToDouble(mydt2.Rows(jj).Item("C22"))
                            mydt2.Rows(jj).Item("C18") = compRate & " [" & pub_配對折扣 & ":" & comptb.DefaultView(0)("name").ToString & _
                                fw("] 原單價: ") & FormatRound(mydt2.Rows(jj).Item("DefAmt").ToString, False) & _
                                fw(" 優惠價: ") & FormatRound(comptb.DefaultView(0)("C01").ToString, False)
                            ' The percentage goes back to 100 because the fixed price replaces any
                            ' discount.
                            mydt2.Rows(jj).Item("C07") = "100"
                        End If
                    End If
                    comptb.DefaultView.RowFilter = ""
                End If
            Next
            For jj = 0 To mydt3.Rows.Count - 1
                If mydt3.Rows(jj).Item("C12").ToString.Trim <> "" Then
                    comptb.DefaultView.RowFilter = "A01='" & mydt3.Rows(jj).Item("C12").ToString.Trim & _
                     "' and A03='B' and A02='" & mydt3.Rows(jj).Item("C01").ToString.Trim & "'"
                    comptb.DefaultView.Sort = "A01 desc "
                    If Not (comptb.DefaultView.Count = 0) Then
                        ' Keeps only the part of the name before the pub_缺 or pub_缺def marker,
                        ' when either is present, so the note does not repeat it.
                        jj1 = InStr_fw(mydt3.Rows(jj).Item("C01Name"), pub_缺)
                        If jj1 = 0 Then
                            jj1 = InStr_fw(mydt3.Rows(jj).Item("C01Name"), pub_缺def)
                        End If
                        If jj1 <> 0 Then
                            compRate = Left(mydt3.Rows(jj).Item("C01Name"), jj1 - 1)
                        Else
                            compRate = mydt3.Rows(jj).Item("C01Name").ToString.Trim
                        End If
                        If comptb.DefaultView(0)("C03").ToString = "A" Then
                            If mydt3.Rows(jj).Item("C06").ToString.Trim = "100" Then

                                mydt3.Rows(jj).Item("C06") = comptb.DefaultView(0)("C01").ToString
                                ' Same percentage rule as mydt2, but with the mydt3 columns: C06
                                ' holds the percentage and C04 the amount.
                                mydt3.Rows(jj).Item("C04") = CDbl(mydt3.Rows(jj).Item("C04")) * CDbl(mydt3.Rows(jj).Item("C06")) / 100
                                mydt3.Rows(jj).Item("C11") = compRate & " [" & pub_配對折扣 & ":" & comptb.DefaultView(0)("name").ToString & _
                                    fw("] 原單價: ") & FormatRound(mydt3.Rows(jj).Item("DefAmt").ToString, False) & _
                                    fw(" 折扣: ") & FormatRound(comptb.DefaultView(0)("C01").ToString, False) & "%"
                            End If
                        Else
                            mydt3.Rows(jj).Item("C03") = comptb.DefaultView(0)("C01").ToString
                            ' Fixed-price case for mydt3: amount C04 = rule price times quantity
                            ' C02.
                            mydt3.Rows(jj).Item("C04") = Convert.ToDouble(comptb.DefaultView(0)("C01").ToString) * Convert.ToDouble(mydt3.Rows(jj).Item("C02"))
                            mydt3.Rows(jj).Item("C11") = compRate & " [" & pub_配對折扣 & ":" & comptb.DefaultView(0)("name").ToString & _
                                fw("] 原單價: ") & FormatRound(mydt3.Rows(jj).Item("DefAmt").ToString, False) & _
                                fw(" 優惠價: ") & FormatRound(comptb.DefaultView(0)("C01").ToString, False)
                            mydt3.Rows(jj).Item("C06") = "100"
                        End If

                    End If
                    comptb.DefaultView.RowFilter = ""
                End If
            Next
            comp_set5 = True
        Catch ex As Exception
            Err.Description = Err.Description
            msgx = Err.Description
            comp_set5 = False
        End Try
    End Function

    ''' <summary>
    ''' Runs one counting pass over mydt3. It returns True as soon as a combination completes, and
    ''' False if the pass ends without completing one.
    ''' </summary>
    Public Function start_bingo_mydt3(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef comptb As DataTable, ByRef tbadd As DataTable) As Boolean
        Dim jj As Integer = 0
        Dim kk As Integer = 0
        Dim mybol As Boolean = False
        For jj = 0 To mydt3.Rows.Count - 1
            ' Only unassigned lines count: C02 is positive, no C12 id, no C11 note, empty C10 and
            ' C17, and not already counted in this round (C16 = 0).
            If mydt3.Rows(jj).Item("C17").ToString.Trim = "" And mydt3.Rows(jj).Item("C02") > 0 And mydt3.Rows(jj).Item("C16") = 0 And _
                mydt3.Rows(jj).Item("C12").ToString.Trim = "" And mydt3.Rows(jj).Item("C11").ToString.Trim = "" And _
                mydt3.Rows(jj).Item("C10").ToString.Trim = "" Then
                For kk = 0 To comptb.Rows.Count - 1
                    ' A rule row accepts the line only while its counter bingo1 is below the
                    ' required count C04.
                    If comptb.Rows(kk).Item("A03").ToString.Trim = "B" And comptb.Rows(kk).Item("A02").ToString.Trim = mydt3.Rows(jj).Item("C01").ToString.Trim _
                        AndAlso CDbl(comptb.Rows(kk).Item("bingo1")) < CDbl(comptb.Rows(kk).Item("C04")) Then
                        ' Each accepted line adds exactly 1 to bingo1, whatever its quantity C02.
                        ' C16 = 1 marks it for find_row to locate later.
                        mydt3.Rows(jj).Item("C16") = 1
                        comptb.Rows(kk).Item("bingo1") = CDbl(comptb.Rows(kk).Item("bingo1")) + 1
                        ' The combination is complete only when this rule row has just reached its
                        ' count and ck_bingo confirms that every other row with the same A01 has
                        ' reached its count too.
                        If CDbl(comptb.Rows(kk).Item("C04")) = CDbl(comptb.Rows(kk).Item("bingo1")) AndAlso ck_bingo(comptb, comptb.Rows(kk).Item("A01").ToString) Then
                            ck_bingo_add(tbadd, comptb.Rows(kk).Item("A01").ToString)
                            up_bingo(comptb, comptb.Rows(kk).Item("A01").ToString, mydt2, mydt3)
                            mybol = True
                            ' The pass returns right away because up_bingo has reset every
                            ' counter. Any counts still pending in this pass would be stale.
                            start_bingo_mydt3 = mybol
                            Exit Function
                        End If
                    End If
                Next
            End If
        Next
        start_bingo_mydt3 = mybol
    End Function
    ''' <summary>
    ''' Same counting pass as start_bingo_mydt3, but for mydt2 lines against "D" rules. Here C23 is
    ''' the per-round mark and C22 the quantity.
    ''' </summary>
    Public Function start_bingo_mydt2(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef comptb As DataTable, ByRef tbadd As DataTable) As Boolean
        Dim jj As Integer = 0
        Dim kk As Integer = 0
        Dim mybol As Boolean = False
        For jj = 0 To mydt2.Rows.Count - 1
            ' A line counts only if its quantity C22 is positive, it is unmarked, and it has no
            ' C19 id, C18 note or C15 value.
            If mydt2.Rows(jj).Item("C22") > 0 And mydt2.Rows(jj).Item("C23") = 0 And mydt2.Rows(jj).Item("C19").ToString.Trim = "" And _
                mydt2.Rows(jj).Item("C18").ToString.Trim = "" And mydt2.Rows(jj).Item("C15").ToString.Trim = "" Then
                For kk = 0 To comptb.Rows.Count - 1
                    If comptb.Rows(kk).Item("A03").ToString.Trim = "D" And comptb.Rows(kk).Item("A02").ToString.Trim = mydt2.Rows(jj).Item("C01").ToString.Trim _
                        AndAlso CDbl(comptb.Rows(kk).Item("bingo1")) < CDbl(comptb.Rows(kk).Item("C04")) Then
                        mydt2.Rows(jj).Item("C23") = 1
                        comptb.Rows(kk).Item("bingo1") = CDbl(comptb.Rows(kk).Item("bingo1")) + 1
                        If CDbl(comptb.Rows(kk).Item("C04")) = CDbl(comptb.Rows(kk).Item("bingo1")) AndAlso ck_bingo(comptb, comptb.Rows(kk).Item("A01").ToString) Then
                            ck_bingo_add(tbadd, comptb.Rows(kk).Item("A01").ToString)
                            up_bingo(comptb, comptb.Rows(kk).Item("A01").ToString, mydt2, mydt3)
                            mybol = True
                            start_bingo_mydt2 = mybol
                            Exit Function
                        End If
                    End If
                Next
            End If
        Next
        start_bingo_mydt2 = mybol
    End Function
    ''' <summary>
    ''' Returns True when no row of combination compid still has bingo1 different from C04, meaning
    ''' all its requirements are met. The filter is cleared on both paths.
    ''' </summary>
    Private Function ck_bingo(ByRef comptb As DataTable, ByVal compid As String) As Boolean
        comptb.DefaultView.RowFilter = "A01='" & compid & "' and ( C04 <> bingo1)"
        If comptb.DefaultView.Count = 0 Then
            comptb.DefaultView.RowFilter = ""
            ck_bingo = True
        Else
            comptb.DefaultView.RowFilter = ""
            ck_bingo = False
        End If
    End Function
    ''' <summary>
    ''' Clears per-round marks only on lines that received no combination id, and sets every counter
    ''' in comptb to 0.
    ''' </summary>
    Private Sub cls_tb(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef comptb As DataTable)
        Dim jj As Integer = 0
        For jj = 0 To mydt2.Rows.Count - 1
            If mydt2.Rows(jj).Item("C19").ToString.Trim = "" Then
                mydt2.Rows(jj).Item("C23") = 0
            End If
        Next
        For jj = 0 To mydt3.Rows.Count - 1
            If mydt3.Rows(jj).Item("C12").ToString.Trim = "" Then
                mydt3.Rows(jj).Item("C16") = 0
            End If
        Next
        For jj = 0 To comptb.Rows.Count - 1
            comptb.Rows(jj).Item("bingo1") = 0
        Next
    End Sub
    ''' <summary>
    ''' Records one completed combination: id in the first column, count 1 in the second. comp_set3
    ''' later adds up these rows by id.
    ''' </summary>
    Private Sub ck_bingo_add(ByRef tbadd As DataTable, ByVal compid As String)
        Dim newrow As DataRow = tbadd.NewRow
        newrow.Item(0) = compid & ""
        newrow.Item(1) = "1"
        tbadd.Rows.Add(newrow)
    End Sub
    ''' <summary>
    ''' Writes combination compid into as many marked lines as each rule row counted. For example,
    ''' if product P requires 2 and product Q requires 1, two marked P lines in mydt2 get C19 =
    ''' compid and one marked Q line in mydt3 gets C12 = compid. It then calls cls_tb so the next
    ''' round starts from zero.
    ''' </summary>
    Private Sub up_bingo(ByRef comptb As DataTable, ByVal compid As String, ByRef mydt2 As DataTable, ByRef mydt3 As DataTable)
        Dim jj As Integer = 0
        Dim kk As Integer = 0
        Dim rowidx As Integer = 0
        comptb.DefaultView.RowFilter = "A01='" & compid & "' and (C04 = bingo1)"
        ' ToTable takes a copy of the filtered rows, so the work below does not depend on the
        ' shared view.
        Dim tbtmp As DataTable = comptb.DefaultView.ToTable
        For jj = 0 To tbtmp.Rows.Count - 1
            ' Each find_row call skips lines whose id is already set. Because of this, repeated
            ' calls for the same product return different lines.
            For kk = 1 To CInt(CDbl(tbtmp.Rows(jj).Item("bingo1")))
                If tbtmp.Rows(jj).Item("A03").ToString.Trim = "D" Then
                    rowidx = find_row("A", mydt2, tbtmp.Rows(jj).Item("A02").ToString.Trim)
                    mydt2.Rows(rowidx).Item("C19") = tbtmp.Rows(jj).Item("A01").ToString.Trim
                Else
                    rowidx = find_row("B", mydt3, tbtmp.Rows(jj).Item("A02").ToString.Trim)
                    mydt3.Rows(rowidx).Item("C12") = tbtmp.Rows(jj).Item("A01").ToString.Trim
                End If
            Next
        Next
        comptb.DefaultView.RowFilter = ""
        cls_tb(mydt2, mydt3, comptb)
    End Sub
    ''' <summary>
    ''' Returns the index of the first line for product proid that is marked in the current round
    ''' and still unassigned. Type "A" checks the mydt2 columns; any other type checks the mydt3
    ''' columns. Returns 0 when no line matches.
    ''' </summary>
    Private Function find_row(ByVal type1 As String, ByRef tbd As DataTable, ByVal proid As String) As Integer
        Dim jj As Integer = 0
        Dim rowidx As Integer = 0
        If type1 = "A" Then
            For jj = 0 To tbd.Rows.Count - 1
                If tbd.Rows(jj).Item("C01").ToString.Trim = proid And tbd.Rows(jj).Item("C19").ToString.Trim = "" And _
                    tbd.Rows(jj).Item("C18").ToString.Trim = "" And tbd.Rows(jj).Item("C15").ToString.Trim = "" And _
                    CDbl(tbd.Rows(jj).Item("C23")) = 1 Then
                    rowidx = jj
                    Exit For
                End If
            Next
        Else
            For jj = 0 To tbd.Rows.Count - 1
                If tbd.Rows(jj).Item("C01").ToString.Trim = proid And tbd.Rows(jj).Item("C12").ToString.Trim = "" And _
                    tbd.Rows(jj).Item("C11").ToString.Trim = "" And tbd.Rows(jj).Item("C10").ToString.Trim = "" And _
                    CDbl(tbd.Rows(jj).Item("C16")) = 1 Then
                    rowidx = jj
                    Exit For
                End If
            Next
        End If
        find_row = rowidx
    End Function

    ''' <summary>
    ''' Adds one default mydt3 row, only when the table is empty. String columns start blank,
    ''' numbers start at 0, and the percentage C06 starts at 100.
    ''' </summary>
    Public Sub mydt3_new(ByRef mydt3 As DataTable)
        Dim mydr As DataRow
        If mydt3.Rows.Count <= 0 Then
            mydr = mydt3.NewRow
            mydr.Item("G2D") = "DL"
            mydr.Item("G2Image") = Nothing
            mydr.Item("C01") = ""
            mydr.Item("C01Name") = ""
            mydr.Item("C02") = 0
            mydr.Item("Unit") = ""
            mydr.Item("C03") = 0
            mydr.Item("C04") = 0
            mydr.Item("C06") = 100
            mydr.Item("C07") = ""
            mydr.Item("C08") = ""
            mydr.Item("C10") = ""
            mydr.Item("C05") = ""
            mydr.Item("C05Name") = ""
            mydr.Item("kindid") = ""
            mydr.Item("staffp") = 0
            mydr.Item("C11") = ""
            mydr.Item("C12") = ""
            mydr.Item("C13") = ctime4(Nothing)
            mydr.Item("C14") = 0
            mydr.Item("C15") = 0
            mydr.Item("C16") = 0
            mydr.Item("A03") = 0
            mydr.Item("G2Flag") = ""
            mydr.Item("C17") = ""
            mydr.Item("C17List") = ""
            mydr.Item("inv") = 0
            mydr.Item("ord") = 0
            mydr.Item("pur") = 0
            mydr.Item("DefAmt") = 0
            mydr.Item("C19") = ""
            mydr.Item("C20") = ""
            mydr.Item("C21") = ""
            mydr.Item("C22") = ""
            mydr.Item("C23") = ""
            mydr.Item("C24") = 0
            mydr.Item("C25") = 0
            mydt3.Rows.Add(mydr)
        End If
    End Sub
    ''' <summary>
    ''' Undoes combination pricing so matching can run again. Lines whose note contains the pub_配對折扣
    ''' marker and that carry an id get the DefAmt price back, have their amount recomputed and
    ''' their percentage reset to 100, and lose their mark, id and note.
    ''' </summary>
    Private Function comp_set0_1(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable) As Boolean
        Dim jj As Integer
        comp_set0_1 = True
        Try
            For jj = 0 To mydt3.Rows.Count - 1
                ' In mydt3, lines with a non-empty C17 keep their combination pricing.
                If InStr_fw(mydt3.Rows(jj).Item("C11").ToString, pub_配對折扣) <> 0 And mydt3.Rows(jj).Item("C12").ToString.Trim <> "" And mydt3.Rows(jj).Item("C17").ToString.Trim = "" Then

                    mydt3.Rows(jj).Item("C03") = mydt3.Rows(jj).Item("DefAmt")
                    ' For example, a DefAmt of 120 with a quantity C02 of 2 restores C04 to 240.
                    mydt3.Rows(jj).Item("C04") = Convert.ToDouble(mydt3.Rows(jj).Item("C03")) * Convert.ToDouble(mydt3.Rows(jj).Item("C02"))
                    mydt3.Rows(jj).Item("C06") = "100"
                    mydt3.Rows(jj).Item("C16") = 0
                    mydt3.Rows(jj).Item("C12") = ""
                    mydt3.Rows(jj).Item("C11") = ""
                End If
            Next
            For jj = 0 To mydt2.Rows.Count - 1
                If InStr_fw(mydt2.Rows(jj).Item("C18").ToString, pub_配對折扣) <> 0 And mydt2.Rows(jj).Item("C19") <> "" Then

                    mydt2.Rows(jj).Item("C02") = mydt2.Rows(jj).Item("DefAmt")
                    ' Amount = default unit price times quantity C22.
                    mydt2.Rows(jj).Item("C03") = Convert.ToDouble(mydt2.Rows(jj).Item("C02")) * Convert.ToDouble(mydt2.Rows(jj).Item("C22"))
                    mydt2.Rows(jj).Item("C07") = "100"
                    mydt2.Rows(jj).Item("C23") = 0
                    mydt2.Rows(jj).Item("C19") = ""
                    mydt2.Rows(jj).Item("C18") = ""
                End If
            Next
            comp_set0_1 = True
        Catch ex As Exception
            ' Failure is reported only through the False result; no message is set.
            comp_set0_1 = False
        End Try
    End Function
End Module
