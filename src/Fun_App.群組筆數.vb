' Collapses detail rows of a DataTable into grouped rows and binds them to a grid, and trims
' marker suffixes from product names. It also rewrites a form's title with the date range and
' record counts read from a table, and holds small UI helpers. Read_DataCount relies on CINT_X for
' tolerant integer parsing of query results. setComboC05Value picks an employee in a combo box
' from the lock settings, and Label_imp toggles bold on labels listed by name.
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Partial Module Fun_App

    Public Sub subGroupDTCode(ByRef mydt2 As DataTable, ByRef DataGridView1 As DataGridView)
        '创建一个新的DataTable，用于存储分组后的数据
        Dim mydtNew = New DataTable
        ' Copy followed by Rows.Clear keeps mydt2's columns and types but no rows, so NewRow below
        ' matches the source schema.
        mydtNew = mydt2.Copy
        mydtNew.Rows.Clear()

        '使用 Linq 按 G1D[訂單別]+C01[產品品號]+C01Name[產品名稱]+C02[數量]+C07[售價]+C15[客戶]+C15Name[客戶單位]+C17[客戶採購序號]+C04[員工]+C04Name[員工姓名]+C18[備註]+C19[單據日期] 分组
        Dim groupedData As Object = From row As DataRow In mydt2.Rows
                          Group row By
                       G1D = row("G1D").ToString.Trim,
                       C01 = row("C01").ToString.Trim,
                       C01Name = row("C01Name").ToString.Trim,
                       C02 = Convert.ToDouble(row("C02")).ToString.Trim,
                       C07 = Convert.ToDouble(row("C07")).ToString.Trim,
                       C09 = row("C09").ToString.Trim,
                       C10 = row("C10").ToString.Trim,
                       C15 = row("C15").ToString.Trim,
                       C15Name = row("C15Name").ToString.Trim,
                       C17 = row("C17").ToString.Trim,
                       C04 = row("C04").ToString.Trim,
                       C04Name = row("C04Name").ToString.Trim,
                       C18 = row("C18").ToString.Trim,
                       C19 = row("C19").ToString.Trim,
                       C23 = Convert.ToDouble(row("C23")).ToString.Trim,
                       G1Flag = row("G1Flag").ToString.Trim,
                       DefAmt = row("DefAmt").ToString.Trim & ""
                   Into g = Group,
                       C22 = Sum(Convert.ToDouble(row("C22"))),
                       C03 = Sum(Convert.ToDouble(row("C03"))),
                       C20 = Max(Convert.ToInt64(row("C20").ToString.Replace("@", ""))),
                       C21 = Max(Convert.ToDouble(row("C21"))),
                       A03 = Min(CDBL_X(row("A03") & ""))
                          Select G1D, C01, C01Name, C02, C03, C07, C09, C10, C15, C15Name, C17, C04, C04Name, C18, C19, C20, C21, C22, C23, G1Flag, A03, DefAmt
                          Order By C20


        '将分组后的数据添加到新的DataTable中
        For Each row In groupedData
            '创建新的DataRow，并将分组后的值也赋值到新的column中
            Dim tmpDT = mydtNew.NewRow()
            ' groupedData is declared Object, so these members are resolved late at run time; the
            ' values are written back into the source columns.
            tmpDT("G1D") = row.G1D
            tmpDT("C01") = row.C01
            tmpDT("C01Name") = row.C01Name
            tmpDT("C02") = row.C02
            ' C03 here is the group's sum, not a single row's quantity.
            tmpDT("C03") = row.C03
            tmpDT("C07") = row.C07
            tmpDT("C09") = row.C09
            tmpDT("C10") = row.C10
            tmpDT("C15") = row.C15
            tmpDT("C15Name") = row.C15Name
            tmpDT("C17") = row.C17
            tmpDT("C04") = row.C04
            tmpDT("C04Name") = row.C04Name
            tmpDT("C18") = row.C18
            tmpDT("C19") = row.C19
            ' C20 is the largest Int64 in the group, so the stored value no longer carries any
            ' "@".
            tmpDT("C20") = row.C20
            tmpDT("C21") = row.C21
            tmpDT("C22") = row.C22
            tmpDT("C23") = row.C23
            ' A03 is the smallest value CDBL_X returned for the group.
            tmpDT("A03") = row.A03
            tmpDT("G1Flag") = row.G1Flag
            tmpDT("DefAmt") = row.DefAmt
            '将新的DataRow添加到DataTable中
            mydtNew.Rows.Add(tmpDT)
        Next
        ' 按照 C20 进行排序
        mydtNew.DefaultView.Sort = "C20,C19 DESC"
        ' The view sorts by C20 ascending, then C19 descending. ToTable materialises that order,
        ' and because mydt2 is ByRef the caller's variable now points at the new table.
        mydt2 = mydtNew.DefaultView.ToTable.Copy
        ' 将DataGridView1的数据源设置为排序后的数据
        DataGridView1.DataSource = mydt2



        DataGridView1.Refresh()
    End Sub
    ''' <summary>
    ''' Cuts C01Name at the first pub_缺 marker or, if none is found, at pub_缺def. A nonzero result
    ''' is used as a 1-based position, so a marker at 5 keeps the first 4 characters.
    ''' </summary>
    Private Sub cls_c01name(ByRef mydt3 As DataTable)
        Dim nn2 = 0
        For I = 0 To mydt3.Rows.Count - 1
            nn2 = InStr_fw(mydt3.Rows(I).Item("C01Name"), pub_缺)
            If nn2 = 0 Then
                nn2 = InStr_fw(mydt3.Rows(I).Item("C01Name"), pub_缺def)
            End If
            If nn2 <> 0 Then
                mydt3.Rows(I).Item("C01Name") = Left(mydt3.Rows(I).Item("C01Name"), nn2 - 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' When query1 is False, bdate, edate and count1 are filled from a min/max/count query;
    ''' otherwise the caller's values are used. The function then rebuilds formx.Text and always
    ''' returns True.
    ''' </summary>
    Public Function Read_DataCount(strTBName As String, ByRef bdate As String, ByRef edate As String, ByRef count1 As Integer, ByRef formx As Form, ByRef tbrow As DataTable, query1 As Boolean, Optional bolbase As Boolean = False, Optional PS1 As String = "") As Boolean
        Dim ngls = ""
        Dim ngls1 = ""
        If query1 = False Then
            Dim sql = ""
            If bolbase = True Then
                Select Case strTBName
                    Case "TBA037"
                        sql = "select min(C27) as bdate,max(C27) as edate,count(A01) as count1 from " & strTBName
                    Case "TBA011"
                        sql = "select min(C23) as bdate,max(C23) as edate,count(A01) as count1 from " & strTBName
                End Select
            Else
                Select Case PS1
                    Case pub_報價單Type
                        ' The quotation type counts only rows with C45 = '0', and the order type
                        ' only rows with C45 <> '0'.
                        sql = "select min(C53) as bdate,max(C53) as edate,count(A01) as count1 from " & strTBName & " where C45='0'"
                    Case pub_訂單Type
                        sql = "select min(C01) as bdate,max(C01) as edate,count(A01) as count1 from " & strTBName & " where C45<>'0'"
                    Case Else
                        sql = "select min(C01) as bdate,max(C01) as edate,count(A01) as count1 from " & strTBName
                End Select
            End If

            '20240130----定位唯一性-取得單號日期
            Dim tmp_dt1 = New DataTable
            ' On a failed read, the ByRef arguments keep whatever the caller passed in.
            If Fun_GetData(AdoConn1, sql, tmp_dt1) = True Then
                bdate = tmp_dt1.Rows(0).Item("bdate").ToString
                edate = tmp_dt1.Rows(0).Item("edate").ToString
                count1 = CINT_X(tmp_dt1.Rows(0).Item("count1").ToString)
            End If
        End If
        ' Strips any suffix from an earlier call, for example "X 【...】" becomes "X", so repeated
        ' calls don't stack titles.
        Dim js1 As Integer = InStr_fw(formx.Text, " 【")
        If js1 <> 0 Then
            formx.Text = Left(formx.Text, js1 - 1)
        End If
        If PS1 = pub_報價單Type Then
            ngls = fw("報價中")
            Dim tmpsql1 = ""
            ' Rows with C45 = '5' are counted separately. The "，N 筆報價失效" text is added only when N
            ' is nonzero.
            tmpsql1 = "select count(A01) as count1 from " & strTBName & " where C45='5'"
            '改-抓筆數-因為bdate-如果是17000-會抓不到只抓開置檔17000日期-倒減一個月的
            Dim count5 As String = "0"
            count5 = Fun_GetData(AdoConn1, tmpsql1)
            If CDBL_X(count5) <> 0 Then
                ngls1 = "，" & count5 & fw(" 筆報價失效")
            Else
                ngls1 = ""
            End If
        End If
        ' bolbase shows only the first and last change dates. Otherwise the title also shows the
        ' table total (count1) and the grid's current row count (tbrow).
        If bdate.Trim <> "" Or edate.Trim <> "" Or CINT_X(count1) <> 0 Then
            If bolbase = True Then
                formx.Text = fw(formx.Text & fw(" 【最初異動: ") & bdate & fw(" 最後異動: ") & edate & "】")
            Else
                formx.Text = fw(formx.Text & fw(" 【起始單據: ") & bdate & fw(" 最新單據: ") & edate & fw(" 共 ") & count1.ToString & fw(" 筆") & fw(ngls) & ngls1 & fw("，目前查詢 ") & tbrow.Rows.Count.ToString & fw(" 筆】"))
            End If
        End If
        ' This is independent of the branch above, so nonblank dates with a zero count get both
        ' suffixes.
        If CINT_X(count1) = 0 Then
            formx.Text = fw(formx.Text & fw(" 【目前0筆資料】"))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Appending "" turns Nothing into an empty string. IsNumeric accepts "3.5", but
    ''' Convert.ToInt64 rejects it, and a value beyond Int32 makes CInt overflow. Both are caught
    ''' and give 0, while "  42 " gives 42.
    ''' </summary>
    Public Function CINT_X(INSER) As Integer
        Try
            INSER = INSER & ""
            If IsNumeric(INSER.Trim) Then
                Return CInt(Convert.ToInt64(INSER.Trim))
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' In lock mode (Pub不鎖定員工 False and a lock code set), the locked employee is selected and the
    ''' combo is disabled. Any failed selection falls back to the first item.
    ''' </summary>
    Public Sub setComboC05Value(ByRef combo As ComboBox, Optional first_load As Boolean = True)
        '20230727 鎖定使用
        If Pub不鎖定員工 = False And Pub鎖定員工碼.Trim <> "" Then
            If Pub鎖定員工碼.Trim <> "" Then
                Try
                    combo.SelectedValue = Pub鎖定員工碼.Trim
                Catch ex As Exception
                    combo.SelectedIndex = 0
                End Try
            End If
            combo.Enabled = Pub不鎖定員工
        Else
            ' Outside lock mode, a lock code is still preselected, but Enabled is left untouched.
            If Pub鎖定員工碼.Trim <> "" Then
                Try
                    combo.SelectedValue = Pub鎖定員工碼.Trim
                Catch ex As Exception
                    combo.SelectedIndex = 0
                End Try
            Else
                ' On a first load with PuC123 = "B", nothing is preselected. Otherwise the
                ' previous employee is tried, and a value that matched nothing (SelectedValue
                ' Nothing) falls back to index 0.
                If first_load = False OrElse PuC123 <> "B" Then
                    If pubPreEmp.Trim <> "" Then
                        Try
                            combo.SelectedValue = pubPreEmp.Trim
                        Catch ex As Exception
                            combo.SelectedIndex = 0
                        End Try
                    Else
                        combo.SelectedIndex = 0
                    End If
                    Try
                        If combo.SelectedValue Is Nothing Then
                            combo.SelectedIndex = 0
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only direct child Labels of Ctl are checked, with no recursion. Names are compared
    ''' case-insensitively but not trimmed, so "a, b" does not match label "b". An empty first entry
    ''' stops the scan.
    ''' </summary>
    Public Sub Label_imp(ByVal Ctl As Control, ByVal ctrlnameno As String, imp As Boolean)
        If (Ctl.Controls.Count > 0) Then
            For Each subCtl As Control In Ctl.Controls

                If TypeOf subCtl Is Label Then
                    Dim ngl = ctrlnameno.Split(","c)
                    Dim i1 = 0
                    For i1 = 0 To UBound(ngl)
                        If ngl(0) = "" Then Exit For
                        If ngl(i1).ToLower = subCtl.Name.ToLower Then
                            If imp = True Then
                                ' Building the Font from the existing one keeps its family and
                                ' size and changes only the style.
                                subCtl.Font = New System.Drawing.Font(subCtl.Font, FontStyle.Bold)
                            Else
                                subCtl.Font = New System.Drawing.Font(subCtl.Font, FontStyle.Regular)
                            End If
                        End If
                    Next
                End If

            Next
        End If
    End Sub
End Module
