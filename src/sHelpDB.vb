' Shows a modal dialog listing error records for the current database's shop account, either from
' shopdata_tb51 (type "A") or shopdata_tb52 (any other type). gHelp finds the account keyid, runs
' the grouped query, binds the grid and opens the form. gHelp stores the type, store number and
' keyid in fields before calling ShowDialog, because the Load handler and the link handler read
' them. The link handler reuses those fields and AdoSer to export the last 7 days of records as
' text through fun_sbTxtopen.
Imports System.Text

Public Class sHelpDB
    Dim lReturn As Boolean = False
    Dim aReturn() As String '傳出的回傳值
    Dim mydt As New DataTable
    Dim AdoSer As ClassMSDB = Nothing
    ''' <summary>
    ''' Saved by gHelp so that sHelp_Load and LinksppoeList_LinkClicked, which run after gHelp, can
    ''' pick the title and rebuild the same filter.
    ''' </summary>
    Dim my_dbType As String = ""
    Dim my_sppoe商店號碼 As String = ""
    Dim my_int_keyid As Integer = 0
    ''' <summary>
    ''' DB supplies the command and adapter used by both queries. If s_sppoe商店號碼 is blank, the list
    ''' is limited to rows whose err_code is not empty. Otherwise it is limited to that store.
    ''' </summary>
    Public Function gHelp(ByRef DB As ClassMSDB, ByVal s_dbType As String, ByVal s_sppoe商店號碼 As String) As Boolean
        '庫存訂單讀取異常紀錄
        lReturn = False
        Try
            Dim str As String = ""
            Dim int_Keyid As Integer = 0
            Dim mydt50 As New DataTable
            AdoSer = DB
            ' Clears the table so that rows from an earlier fill are not kept alongside the new
            ' ones.
            mydt.Clear()
            my_sppoe商店號碼 = s_sppoe商店號碼
            my_dbType = s_dbType
            ' Only the first matching row's keyid is used. If no row matches DBNAME, int_Keyid
            ' stays 0 and the log query filters on keyid=0.
            str = "select a.申裝編號,b.keyid from cardhome.dbo.EZ申裝資料 a "
            str &= " inner join cardhome.dbo.shopdata_tb50 b on a.申裝帳號=b.申裝帳號 "
            str &= String.Format(" where a.DBNAME={0}", SqlInsert(PuSQL_DBSER, False))

            AdoSer.objCmd.CommandText = str
            AdoSer.objAdapt.SelectCommand = AdoSer.objCmd
            AdoSer.objAdapt.Fill(mydt50)
            If mydt50.Rows.Count > 0 Then
                int_Keyid = CINT_X(mydt50.Rows(0).Item("keyid"))
                my_int_keyid = int_Keyid
            End If
            mydt50.Clear()
            mydt50.Reset()

            ' The two branches differ only in the source table, shopdata_tb51 or shopdata_tb52.
            If s_dbType = "A" Then
                '订单
                str = " Select Top 100 "
                str &= " keyid As A01"
                str &= ",rtrim(商店號碼) as A02"
                str &= ",note1 as C01"
                str &= ",max(start_time) as start_time"
                str &= " from cardhome.dbo.shopdata_tb51"
                str &= String.Format(String.Format(" where keyid={0}", SqlInsert(int_Keyid.ToString, True)))

                If s_sppoe商店號碼.Trim <> "" Then
                    str &= String.Format(String.Format(" and 商店號碼={0}", SqlInsert(s_sppoe商店號碼, False)))
                Else
                    str &= " and err_code<>''"
                End If
                str &= " group by keyid,商店號碼,note1"
                ' Column 4 is max(start_time), so each (keyid, store, note1) group appears once
                ' and the newest come first. Top 100 keeps the 100 latest groups.
                str &= " order by 4 desc"
            Else
                '库存
                str = " Select Top 100 "
                str &= " keyid As A01"
                str &= ",rtrim(商店號碼) as A02"
                str &= ",note1 as C01"
                str &= ",max(start_time) as start_time"
                str &= " from cardhome.dbo.shopdata_tb52"
                str &= String.Format(String.Format(" where keyid={0}", SqlInsert(int_Keyid.ToString, True)))

                If s_sppoe商店號碼.Trim <> "" Then
                    str &= String.Format(String.Format(" and 商店號碼={0}", SqlInsert(s_sppoe商店號碼, False)))
                Else
                    str &= " and err_code<>''"
                End If
                str &= " group by keyid,商店號碼,note1"
                str &= " order by 4 desc"
            End If


            AdoSer.objCmd.CommandText = str
            AdoSer.objAdapt.SelectCommand = AdoSer.objCmd
            AdoSer.objAdapt.Fill(mydt)


            myRS.DataSource = mydt
            myRS.ResetBindings(False)


            DataGridView1.DefaultCellStyle.SelectionBackColor = SelectColor
            ' Sizes the grid from the current form size, leaving a 20-pixel margin at the side and
            ' 40 at the bottom.
            DataGridView1.Width = Me.Width - 20
            DataGridView1.Height = Me.Height - DataGridView1.Top - 40

            DataGridView1.DataSource = myRS.DataSource
            With Me.DataGridView1
                .RowHeadersWidth = 25
                ' Column indexes follow the select order: 0 is keyid (A01, hidden), 1 is the store
                ' (A02), 2 is note1 (C01) and 3 is start_time. Reordering the select columns would
                ' mislabel the grid.
                .Columns(0).Visible = False
                .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                .Columns(1).HeaderText = "商店號碼"

                If s_sppoe商店號碼.Trim <> "" Then
                    .Columns(2).HeaderText = "問題訊息"
                Else
                    .Columns(2).HeaderText = "訊息"
                End If
                .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                .Columns(3).HeaderText = "時間"
            End With
            ' Blocks until the user closes the form. The Load event fires here and reads
            ' my_dbType.
            Me.ShowDialog()
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, LanguageText("1298"))
        Finally
            ' Disposes the table and the form whether or not the query succeeded, so each instance
            ' serves one gHelp call.
            mydt.Dispose()
            MyBase.Dispose()
        End Try
        Return lReturn
    End Function

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

    End Sub

    ''' <summary>
    ''' Sets the link text and window title from the type saved by gHelp. When titletype is set, the
    ''' form name is prefixed in brackets.
    ''' </summary>
    Private Sub sHelp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call SetFontSize(Me)
        If my_dbType = "A" Then
            '订单
            LinksppoeList.Text = "訂單輔助讀取7天內處理紀錄轉出"
            Me.Text = "訂單輔助讀取異常紀錄"
        Else
            '库存
            LinksppoeList.Text = "庫存輔助上傳7天內處理紀錄轉出"
            Me.Text = "庫存輔助上傳異常紀錄"
        End If
        Me.Icon = AppFromIcon()
        Me.Text = IIf(titletype, "[" & Me.Name & "]", "") & Me.Text
    End Sub

    ''' <summary>
    ''' Uses the same grouping as gHelp but without Top 100. When the store number is blank it adds
    ''' no err_code filter, and it limits rows to start_time within 7 days of the server's
    ''' getdate().
    ''' </summary>
    Private Sub LinksppoeList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinksppoeList.LinkClicked
        Dim str As String = ""
        If my_dbType = "A" Then
            '订单
            str = " Select "
            str &= " keyid As A01"
            str &= ",rtrim(商店號碼) as A02"
            str &= ",note1 as C01"
            str &= ",max(start_time) as start_time"
            str &= " from cardhome.dbo.shopdata_tb51"
            str &= String.Format(String.Format(" where keyid={0}", SqlInsert(my_int_keyid.ToString, True)))
            If my_sppoe商店號碼.Trim <> "" Then
                str &= String.Format(String.Format(" and 商店號碼={0}", SqlInsert(my_sppoe商店號碼, False)))
            End If
            str &= " and start_time >=  dateadd(day,-7, getdate()) "
            str &= " group by keyid,商店號碼,note1"
            str &= " order by 4 desc"
        Else
            '库存
            str = " Select "
            str &= " keyid As A01"
            str &= ",rtrim(商店號碼) as A02"
            str &= ",note1 as C01"
            str &= ",max(start_time) as start_time"
            str &= " from cardhome.dbo.shopdata_tb52"
            str &= String.Format(String.Format(" where keyid={0}", SqlInsert(my_int_keyid.ToString, True)))
            If my_sppoe商店號碼.Trim <> "" Then
                str &= String.Format(String.Format(" and 商店號碼={0}", SqlInsert(my_sppoe商店號碼, False)))
            End If
            str &= " and start_time >=  dateadd(day,-7, getdate()) "
            str &= " group by keyid,商店號碼,note1"
            str &= " order by 4 desc"
        End If
        Try
            Dim MySb As New System.Text.StringBuilder
            ' This local table is separate from the mydt field, which gHelp has already disposed.
            Dim mydt As New DataTable
            AdoSer.objCmd.CommandText = str
            AdoSer.objAdapt.SelectCommand = AdoSer.objCmd
            AdoSer.objAdapt.Fill(mydt)

            ' Each group becomes one line: the time, the store number in 【】, then the note with
            ' CRLF removed so that a multi-line note stays on its own line.
            For Each row As Object In mydt.Rows
                Dim s_t As String = ""
                s_t = "事件:" & Trim(row("start_time"))
                s_t &= "商店號碼:" & "【" & Trim(row("A02")) & "】"
                If Trim(row("C01")) <> "" Then
                    s_t &= Trim(row("C01")).Replace(vbCrLf, "")
                End If
                MySb.AppendLine(s_t)
            Next
            ' An empty builder means the 7-day query returned no rows, so a notice is shown
            ' instead of opening the text.
            If MySb.Length > 0 Then
                If fun_sbTxtopen(LinksppoeList.Text, MySb) Then
                Else
                End If
            Else
                MsgBox("7天之內無任何紀錄!!可供查看。")
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub
End Class
