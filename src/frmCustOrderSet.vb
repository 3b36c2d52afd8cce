' Lets the user map each field code of one import type to an Excel column letter, stored in TBA129
' keyed by A01 (import type) and A02 (field code). gHelp stores the import type and caption, then
' shows the form modally. Load calls ShowGrid, which fills mydt1 from TBA129 in C04 order and
' binds it to the grid with only the Excel column editable. Button1 validates the letters and
' writes every row's C03 back inside one transaction. Button2 blanks the letters in the grid only,
' without saving.
Imports System.Data.SqlClient
Imports System.Text

Public Class frmCustOrderSet
    '-- 單頭欄位代碼 begin
    Dim myInfileFlag As String = ""	 '-- 轉入代碼
    Dim myFromName As String = "" '-- 轉入代碼
    '-- 單頭欄位代碼 end

    '-- gridview欄位索引 begin
    Dim mydt1 As New DataTable
    ''' <summary>
    ''' These indexes follow the column order of the SELECT in ShowGrid (A02, C02, C03, C01);
    ''' reordering that query would point them at the wrong columns.
    ''' </summary>
    Const ColA02 As Integer = 0
    Const ColC02 As Integer = 1
    Const ColC03 As Integer = 2
    Const ColC01 As Integer = 3
    '-- gridview欄位索引 end

    '-- 填入參數後 彈出視窗
    Public Function gHelp(ByVal by轉入類型 As String, ByVal byFromName As String, ByVal by平台名稱 As String) As Boolean
        Try
            myInfileFlag = by轉入類型
            myFromName = byFromName
            Label1.Text = by平台名稱
            Me.ShowDialog()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Private Sub frmCustOrderSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ""
        ' When titletype is true the caption is prefixed with the form name in brackets.
        Me.Text = IIf(titletype, "[" & Me.Name & "]", "") & "自定格式"
        Me.Icon = AppFromIcon()
        SetFontSize(Me)
        Try
            ms_ttf(Me, "微軟正黑體")

            Call ShowGrid()
        Catch ex As Exception
            MsgBox_fw(Err.Description)
        End Try
    End Sub

    Private Sub ShowGrid()
        Dim i As Int16 = 0
        Dim strSql As String = ""

        strSql = "select A02,C02,rtrim(C03) as C03,C01 "
        strSql = strSql & " from TBA129 "
        ' Doubling apostrophes keeps an import type containing a quote inside the SQL literal.
        strSql = strSql & " Where A01='" & Replace(myInfileFlag, "'", "''") & "' "
        strSql = strSql & " order by C04"
        ' Clearing first makes a repeat call replace the rows instead of appending them.
        mydt1.Clear()
        AdoConn1.objCmd.CommandText = strSql
        AdoConn1.objAdapt.SelectCommand = AdoConn1.objCmd
        AdoConn1.objAdapt.Fill(mydt1)


        For i2 As Integer = 0 To mydt1.Rows.Count - 1
            ' A trimmed, case-insensitive match on A02 replaces only the displayed name of that
            ' row; Button1 writes back C03 alone, so the replaced C02 never reaches the database.
            If Trim(mydt1.Rows(i2).Item("A02")).ToLower = "MaxColMsgErr".ToLower Then
                mydt1.Rows(i2).Item("C02") = fw("尾欄後的第一空白欄")
            End If

        Next

        DataGridView1.DataSource = mydt1
        DataGridView1.ReadOnly = False
        With DataGridView1

            .RowHeadersWidth = 25 '--控制顯示筆數的那一欄寬度

            ' The header and colour setup runs only when the grid's Tag is an empty string.
            Select Case .Tag
                Case ""

                    .Columns(ColA02).HeaderText = "欄位代碼"
                    .Columns(ColC02).HeaderText = "欄位名稱"	'--名稱
                    .Columns(ColC03).HeaderText = "Excel欄位"	'--名稱
                    .Columns(ColC03).DefaultCellStyle.SelectionBackColor = UnLockColor
                    .Columns(ColC03).DefaultCellStyle.BackColor = UnLockColor
                    .Columns(ColC01).HeaderText = "必須有資料"	'--名稱
                    .Columns(ColC01).ReadOnly = True

                    fw_gridhand(DataGridView1) '20100220增

            End Select

            .RowHeadersWidth = 25

            Dim j As Int16 = CInt(Int(DataGridView1.Width / 4))
            .Columns(ColC02).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells             '20100208
            .Columns(ColC03).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells             '20100208
            .Columns(ColC01).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells             '20100208

            ' Sorting is disabled so rows keep the C04 order from the query.
            For i = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i

            ' A02 is hidden but stays in mydt1, where Button1 uses it as the update key.
            .Columns(ColA02).Visible = False
            .Columns(ColC01).Visible = True
            .Columns(ColC02).ReadOnly = True
            'Mono 解除表格唯讀時不會解除設計工具設為唯讀的欄位，Excel欄位要自己解除才能輸入
            .Columns(ColC03).ReadOnly = False
            .Columns(ColC03).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(ColC01).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With


    End Sub


    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim i As Int16 = 0
        i = e.RowIndex

    End Sub

    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter

        With DataGridView1
            Select Case e.ColumnIndex
                Case ColC03
                    ' BeginEdit(True) opens the Excel cell with its text selected, so typing
                    ' replaces the old letter.
                    DataGridView1.BeginEdit(True)
            End Select
        End With
    End Sub

    Private Sub DataGridView1_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellLeave
        With DataGridView1
            Select Case e.ColumnIndex
                Case ColC03
                    'Mono 在 CellLeave 前已結束編輯，這裡再 BeginEdit 會讓離開的格子留在編輯中(畫成空白)，編輯框也不跟到下一格
            End Select
        End With
    End Sub

    Private Sub DataGridView1_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValidated
        ' Clears any error mark left on the row once the cell passes validation.
        Me.DataGridView1.Rows(e.RowIndex).ErrorText = Nothing
    End Sub

    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        With Me.DataGridView1
            If e.FormattedValue.ToString.Length = 0 Then
            Else

                Select Case e.ColumnIndex
                    Case ColC03
                End Select
            End If
        End With
    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

        If e.RowIndex < 0 Then
            Return
        End If
        With DataGridView1

            Select Case e.ColumnIndex
                Case ColC03

            End Select
        End With
    End Sub

    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress

        If DataGridView1.CurrentCell Is Nothing Then
            Return
        End If
        With DataGridView1
            Select Case DataGridView1.CurrentCell.ColumnIndex
                Case ColC03
            End Select
        End With
    End Sub


    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        With DataGridView1
            If .RowCount = 0 Then
                Exit Sub
            End If
            Dim i As Int16 = .CurrentCell.RowIndex
        End With

    End Sub

    ''' <summary>
    ''' Validates the mapping, then saves C03 for every row; any Err.Raise below jumps to Catch,
    ''' which rolls back and shows the message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim myBuilder As New System.Text.StringBuilder()
        Dim myCall As String = ""
        Dim myErr As String = ""
        Try
            ' The transaction starts before validation, so a rejected entry rolls back with
            ' nothing written; with no grid rows an empty transaction is committed.
            AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction()

            If DataGridView1.Rows.Count > 0 Then


                ' Non-blank letters are trimmed and uppercased before grouping, so "b" and " B"
                ' count as a duplicate.
                Dim EndCS = (From Rows1 In mydt1
                             Where Rows1("C03").ToString.Trim <> "").GroupBy(Function(r) r("C03").ToString.Trim.ToUpper).Where(Function(g) g.Count > 1)

                If EndCS.Count > 0 Then
                    Err.Description = "Excel欄位重覆"
                    Err.Raise(1)
                End If


                Dim S1 = From Rows1 In mydt1
                         Where Rows1("C03").ToString.Trim <> ""

                ' The checks below run only if at least one letter is set; when all are blank,
                ' saving goes ahead and stores empty values, clearing the mapping.
                If S1.Count > 0 Then
                    Dim S2 = From Rows1 In mydt1
                             Where Rows1("C03").ToString.Trim = "" And Rows1("C01").ToString.Trim = "Y"

                    ' Every required row (C01 = "Y") without a letter adds its name on its own
                    ' line, so all missing fields are reported together.
                    For Each Rows1 In S2
                        myCall = myCall & Rows1("C02").ToString.Trim & " 所對應的Excel欄位需填入資料" & vbCrLf
                    Next
                    If myCall <> "" Then

                        Err.Description = myCall : Err.Raise(1)
                    End If

                    ' myCall is still empty here, since any missing required field raised above;
                    ' messages from every invalid letter are collected before raising.
                    For Each Rows1 In S1
                        If Rows1("C03").ToString.Trim <> "" Then
                            If pri_chackCol(Rows1("C03").ToString.ToUpper.Trim, myErr) = False Then
                                myCall = myCall & myErr
                            End If
                        End If
                    Next
                    If myCall <> "" Then

                        Err.Description = myCall : Err.Raise(1)
                    End If

                End If


                ' Every row is updated, including blank ones, so cleared letters are stored as
                ' empty; letters are saved uppercased, keyed by import type plus A02.
                For Each rows1 As DataRow In mydt1.Rows


                    myBuilder.Clear()
                    myBuilder.AppendLine("Update TBA129 set")
                    myBuilder.AppendLine(String.Format("C03={0}", SqlInsert(Trim(rows1("C03") & "").ToUpper)))
                    myBuilder.AppendLine(String.Format("where A01={0}", SqlInsert(myInfileFlag)))
                    myBuilder.AppendLine(String.Format("and A02={0}", SqlInsert(rows1("A02").ToString.Trim)))


                    ' A failed statement raises, reaching the rollback in Catch instead of
                    ' continuing with the remaining rows.
                    If Exec_Sql(AdoConn1, "" & myBuilder.ToString) = False Then
                        Err.Description = "資料設定失敗" : Err.Raise(1)
                    End If
                Next
                ' The success message is shown before Commit, which runs after it is dismissed.
                MsgBox_fw("設定完成")

            End If

            AdoConn1.objCmd.Transaction.Commit()

        Catch ex As Exception
            AdoConn1.objCmd.Transaction.Rollback()
            ShowMsg(Me, ex, Err)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Only grid cells change; nothing reaches TBA129 until Button1 saves.
        For i2 As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i2).Cells(ColC03).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' Accepts one or two characters, each A to Z; the caller passes the trimmed, uppercased
    ''' letter. "AB" passes, "A1" fails on the right character, "ABC" fails on length. For one
    ''' character Left and Right give the same letter. Err.Raise is used to jump to Catch, which
    ''' copies the message to errMessage and returns False.
    ''' </summary>
    Private Function pri_chackCol(ByVal byCol As String, ByRef errMessage As String) As Boolean
        Try
            Dim myLeft As String
            Dim myRight As String


            If byCol.Length > 2 Or byCol.Length <= 0 Then
                Err.Description = "Excel欄位，請輸入" & vbCrLf2 & "A~ZZ" : Err.Raise(1)

            Else
                myLeft = Microsoft.VisualBasic.Left(byCol, 1)
                myRight = Microsoft.VisualBasic.Right(byCol, 1)

                Select Case myLeft
                    Case "A" To "Z"
                    Case Else
                        Err.Description = "Excel欄位，請輸入" & vbCrLf2 & "A~ZZ" : Err.Raise(1)
                End Select

                Select Case myRight
                    Case "A" To "Z"
                    Case Else
                        Err.Description = "Excel欄位，請輸入" & vbCrLf2 & "A~ZZ" : Err.Raise(1)
                End Select

            End If

        Catch ex As Exception
            errMessage = Err.Description
            Return False
        End Try

        Return True
    End Function

    Private Sub LinkLabOption_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabOption.LinkClicked
        get_teach("N19")
    End Sub


End Class
