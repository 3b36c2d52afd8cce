Public Class sHelpSEL
    ''' <summary>
    ''' lReturn starts False on each gHelp call and becomes True only when a data row is
    ''' double-clicked, so closing the window any other way gives a False result and leaves aRet
    ''' untouched.
    ''' </summary>
    Dim lReturn As Boolean, aReturn() As String
    ''' <summary>
    ''' mydt holds the queried rows with a primary key and backs myRS. mydtShow is a copy shown in
    ''' the grid and filtered by the search box, so filtering never changes mydt's row order or the
    ''' positions myRS uses.
    ''' </summary>
    Private mydt As New DataTable, mydtShow As New DataTable
    ''' <summary>
    ''' mycIn keeps the table key from gHelp so that the grid and search-box handlers can branch on
    ''' it after the dialog opens.
    ''' </summary>
    Dim mycIn As String, myInFromName As String '要抓取的資料表
    Dim mycData1 As String, mycData2 As String, mycData3 As String, mycData4 As String   '傳入的參數

    Private Sub sHelp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = AppFromIcon()
        Text = IIf(titletype, "[" & Name & "]", "") & Text
        SetFontSize(Me)
        TxtA01.BackColor = UnLockColor
    End Sub

    ''' <summary>
    ''' Loads the rows for the given key, formats the grid from the loader's column arrays, and
    ''' shows the form modally. If a row was chosen, every column of that row is copied into aRet.
    ''' The form and mydt are disposed in Finally, so each instance serves one call.
    ''' </summary>
    Function gHelp(ByVal cIn As String, ByVal byFromName As String, ByRef aRet() As String, Optional ByVal cData1 As String = "", Optional ByVal cData2 As String = "", Optional ByVal cData3 As String = "", Optional ByVal cData4 As String = "") As Boolean
        'Mono 在視窗顯示時會重建已繫結表格的欄位；先建立表格，欄位標題與隱藏設定才會保留
        Dim hGrid As IntPtr = DataGridView1.Handle
        Dim j As Integer
        Dim myFname() As String = Nothing, myVisible() As Boolean = Nothing
        '----取得要傳入展示的欄位
        Dim myStype() As String = Nothing, myNumeric() As Boolean = Nothing
        Dim nCol As Integer = 0
        ' The passed values are stored before the Try, so the event handlers can read them while
        ' ShowDialog is running.
        lReturn = False : mycIn = cIn : mycData1 = cData1 : mycData2 = cData2 : mycData3 = cData3 : mycData4 = cData4
        Try
            Select Case cIn.ToUpper
                Case "TBB009AC".ToUpper
                    sHelpSelTBB009AC(byFromName, myFname, myStype, myNumeric, myVisible, cData1, cData2, cData3, cData4)
                Case "TBA103"
                    sHelpSelTBA103(byFromName, myFname, myStype, myNumeric, myVisible, cData1, cData2, cData3, cData4)
                Case Else
                    ' An unknown key raises an error that the Catch below reports through ShowMsg.
                    ' The dialog never opens and False is returned.
                    Err.Description = "開發人員注意，參數送錯!!" : Err.Raise(1)
            End Select
            DataGridView1.DefaultCellStyle.SelectionBackColor = SelectColor
            DataGridView1.Width = Width - 10
            DataGridView1.Height = Height - 35
            With DataGridView1
                .RowHeadersWidth = 25
                ' The four arrays are parallel, one entry per query column in SELECT order. Grid
                ' column j is assumed to be query column j, because mydtShow's columns are
                ' generated in that order.
                For j = 0 To myFname.Length - 1
                    .Columns(j).HeaderText = myFname(j)
                    .Columns(j).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    .Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
                    ' A blank alignment code keeps the grid's default alignment, and any code
                    ' other than L, R or C falls back to left.
                    If Trim(myStype(j) & "") <> "" Then
                        Select Case Trim(myStype(j) & "")
                            Case "L"
                                .Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            Case "R"
                                .Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Case "C"
                                .Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                            Case Else
                                .Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        End Select
                    End If
                    If myNumeric(j) = True Then
                        .Columns(j).DefaultCellStyle.Format = PubNumericGrid
                    End If
                    .Columns(j).Visible = myVisible(j)
                    If myVisible(j) = True Then
                        nCol = nCol + 1
                    End If
                Next
                ' For TBB009AC, only entry 1 of myVisible is True, so nCol is 1. Array.IndexOf
                ' returns 1, and that name column is stretched to the grid width minus 50 so it
                ' fills the window.
                If nCol = 1 Then
                    .Columns(Array.IndexOf(myVisible, True)).Width = DataGridView1.Width - 50
                End If
                fw_gridhand(DataGridView1)
            End With
            ' Blocks until the double-click handler or the user closes the form. lReturn then
            ' tells whether a row was picked.
            ShowDialog()
            If lReturn = True Then
                ' aRet gets one slot per mydt column, hidden ones included: three values (A01,
                ' C01, C02) for TBB009AC and six for TBA103. Appending "" turns a DBNull field
                ' into an empty string.
                ReDim aRet(mydt.Columns.Count - 1)
                For j = 0 To UBound(aRet)
                    aRet(j) = myRS.Current(j) & ""
                Next
            End If
        Catch ex As Exception
            ShowMsg(Me, ex, Err)
        Finally
            ' The form disposes itself here, so the caller must create a new sHelpSEL for the next
            ' lookup.
            mydt.Dispose()
            Dispose()
        End Try
        Return lReturn
    End Function

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim xKey1 As String, xKey2 As String
        ' A click on the header row (RowIndex -1) closes the form with no selection.
        If e.RowIndex < 0 Then GoTo aExit
        Select Case mycIn.ToUpper
            Case "TBB009AC".ToUpper
                ' Column 0 is A01 even when hidden. Find looks it up by primary key in mydt, and
                ' IndexOf turns that row into the myRS position. This works whatever filter is
                ' applied to mydtShow, because myRS is bound to mydt itself.
                xKey1 = DataGridView1(0, e.RowIndex).Value & ""
                myRS.Position = mydt.Rows.IndexOf(mydt.Rows.Find(New Object() {xKey1}))
                lReturn = True
            Case "TBA103".ToUpper
                xKey1 = DataGridView1(0, e.RowIndex).Value & ""
                xKey2 = DataGridView1(1, e.RowIndex).Value & ""
                ' The key values are given in the same order as the composite PrimaryKey (A01,
                ' A02) set by sHelpSelTBA103.
                myRS.Position = mydt.Rows.IndexOf(mydt.Rows.Find(New Object() {xKey1, xKey2}))
                lReturn = True
            Case Else
                xKey1 = DataGridView1(0, e.RowIndex).Value & ""
                myRS.Position = mydt.Rows.IndexOf(mydt.Rows.Find(New Object() {xKey1}))
                lReturn = True
        End Select
aExit:
        ' Closing ends ShowDialog in gHelp, which then reads myRS.Current.
        Close()
    End Sub

    Private Sub TxtA01_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtA01.KeyUp
        Try
            Select Case mycIn.ToUpper
                Case "TBB009AC".ToUpper
                    If TxtA01.Text.Trim <> "" Then
                        ' The filter is a prefix match on the name column. Single quotes are
                        ' doubled so that typed text cannot end the quoted literal. For example,
                        ' typing ab gives C01 LIKE'ab%'.
                        mydtShow.DefaultView.RowFilter = "C01 LIKE'" & TxtA01.Text.Replace("'", "''") & "%'"
                    Else
                        mydtShow.DefaultView.RowFilter = ""
                    End If
                Case "TBA103".ToUpper
                    If TxtA01.Text.Trim <> "" Then
                        ' A row is kept if the logistics code, the TBA103 name or the TBA104 name
                        ' (aliased BC01) starts with the typed text.
                        mydtShow.DefaultView.RowFilter = "A01 LIKE'" & TxtA01.Text.Replace("'", "''") & "%'  OR C01 LIKE'" & TxtA01.Text.Replace("'", "''") & "%' OR BC01 LIKE'" & TxtA01.Text.Replace("'", "''") & "%'"
                    Else
                        mydtShow.DefaultView.RowFilter = ""
                    End If
                Case Else
                    MsgBox_fw("開發人員注意，漏寫(條件)處理!!")
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets the window title and hint, then describes three columns: the code (hidden), the name
    ''' (visible) and the third field (hidden). It loads the rows into mydt and binds myRS to mydt
    ''' and the grid to a copy. The return value reports whether loading succeeded.
    ''' </summary>
    Private Function sHelpSelTBB009AC(byFromName As String, ByRef cFname() As String, ByRef cStype() As String, ByRef leNumeric() As Boolean, ByRef leVisible() As Boolean, Optional cData1 As String = "", Optional ByVal cData2 As String = "", Optional ByVal cData3 As String = "", Optional ByVal cData4 As String = "") As Boolean
        Dim strSql As String = ""
        ' Both tables are emptied first so that earlier rows are not kept alongside the new ones.
        mydt.Clear() : mydtShow.Clear()
        Try
            Text = fw("收款方式")
            LabMsg2.Text = fw("(方式名稱)")
            ReDim cFname(2), cStype(2), leNumeric(2), leVisible(2)
            cFname(0) = "方式代號" : cStype(0) = "L" : leNumeric(0) = False : leVisible(0) = False
            cFname(1) = "方式名稱" : cStype(1) = "L" : leNumeric(1) = False : leVisible(1) = True
            cFname(2) = "自動沖帳" : cStype(2) = "L" : leNumeric(2) = False : leVisible(2) = False
            strSql = " select A01,C01,C02 from TBB009AC "
            ' The two payment codes held in PubAR儲值抵扣 and PubAR多種支付 are always left out of the
            ' list.
            strSql &= String.Format(" where A01 not in({0},{1})", SqlInsert(PubAR儲值抵扣), SqlInsert(PubAR多種支付))
            ' A non-empty cData1 excludes one more code, with its quotes doubled for the SQL
            ' literal.
            If cData1.Trim <> "" Then
                strSql &= String.Format(" and A01<>'{0}'", cData1.Replace("'", "''"))
            End If
            strSql &= " order by A01"
            AdoConn1.objCmd.CommandText = strSql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(mydt)
            ' The key on A01 is what lets the double-click handler locate the chosen row with
            ' Rows.Find.
            mydt.PrimaryKey = New DataColumn() {mydt.Columns("A01")}
            ' Copy takes the schema and rows after the key is set, so the shown table has the same
            ' columns and row order as mydt.
            mydtShow = mydt.Copy()
            myRS.DataSource = mydt
            myRS.ResetBindings(False)
            DataGridView1.DataSource = mydtShow
        Catch ex As Exception
            ' On failure, the error text is shown and False is returned, and the grid may be left
            ' without columns.
            MsgBox_fw(Err.Description) : Return False
        End Try
        Return True
    End Function

    Private Function sHelpSelTBA103(byFromName As String, ByRef cFname() As String, ByRef cStype() As String, ByRef leNumeric() As Boolean, ByRef leVisible() As Boolean, Optional cData1 As String = "", Optional ByVal cData2 As String = "", Optional ByVal cData3 As String = "", Optional ByVal cData4 As String = "") As Boolean
        Dim strSql As String = "" : mydt.Clear() : mydtShow.Clear()
        Try
            Text = fw("物流選擇")
            LabMsg2.Text = fw("(物流商碼、物流、貨運)")
            ' Six entries, matching the six selected columns. The last two are centred and use the
            ' numeric grid format.
            ReDim cFname(5), cStype(5), leNumeric(5), leVisible(5)
            cFname(0) = "物流商碼" : cStype(0) = "L" : leNumeric(0) = False : leVisible(0) = True
            cFname(1) = "貨運碼" : cStype(1) = "L" : leNumeric(1) = False : leVisible(1) = True
            cFname(2) = "物流" : cStype(2) = "L" : leNumeric(2) = False : leVisible(2) = True
            cFname(3) = "貨運" : cStype(3) = "L" : leNumeric(3) = False : leVisible(3) = True
            cFname(4) = "收取費用" : cStype(4) = "C" : leNumeric(4) = True : leVisible(4) = True
            cFname(5) = "支付物流商費用" : cStype(5) = "C" : leNumeric(5) = True : leVisible(5) = True
            ' b.C01 is aliased BC01 so that it does not clash with a.C01 in the result columns.
            ' The search filter relies on that alias.
            strSql = "Select b.A01,b.A02,a.C01,b.C01 as BC01,b.C03,b.C02 "
            strSql &= " from TBA103 a "
            strSql &= " inner join TBA104 b on a.A01=b.A01"
            ' Only rows where TBA103.C10 is empty and TBA104.C06 is not Y are offered.
            strSql &= " where a.C10='' and b.C06<>'Y'"
            strSql &= " order by b.A01,b.A02"
            AdoConn1.objCmd.CommandText = strSql
            AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
            AdoConn1.objAdapt.Fill(mydt)
            ' A01 alone is not unique across TBA104 rows here, so A01 and A02 together form the
            ' key used by Rows.Find.
            mydt.PrimaryKey = New DataColumn() {mydt.Columns("A01"), mydt.Columns("A02")}
            mydtShow = mydt.Copy()
            myRS.DataSource = mydt
            myRS.ResetBindings(False)
            DataGridView1.DataSource = mydtShow
        Catch ex As Exception
            MsgBox_fw(Err.Description) : Return False
        End Try
        Return True
    End Function

End Class
