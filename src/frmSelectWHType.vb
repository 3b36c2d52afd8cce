''' <summary>
''' 蝦皮商店多選視窗(Fun_App.gWHAll_Prnfrom 呼叫)：列出 TBA142 中 A01='shopee_API' 的商店。
''' </summary>
Public Class frmSelectWHType
    Dim lReturn As Boolean = False
    Dim myCode As New List(Of String)   '商店代碼 TBA142.A02，與清單項目同索引
    Dim myName As New List(Of String)   '商店名稱 TBA142.C02，與清單項目同索引
    Dim myRet As New List(Of String)

    ''' <summary>
    ''' 確定：傳回 True，arrstr 每個勾選的商店一筆「代碼|@|名稱」(全未勾選時為空陣列)。
    ''' 取消或關閉視窗：傳回 False，arrstr 不變。
    ''' </summary>
    Public Function gHelp(ByRef arrstr() As String) As Boolean
        ' Resets the outcome and the selection list so a previous call's result cannot leak into
        ' this one.
        lReturn = False
        myRet.Clear()
        Try
            Dim dt As New DataTable
            Dim strSql As String = "select rtrim(A02) as A02,rtrim(C02) as C02 from TBA142"
            strSql &= " where A01='shopee_API'"
            strSql &= " order by A02"
            ' The lookup's return value is not checked. An empty table simply leaves the list
            ' empty, and the Load handler then shows "尚無蝦皮商店資料".
            Fun_Days.Fun_GetData(Fun_Days.AdoConn1, strSql, dt)

            myCode.Clear() : myName.Clear()
            CheckedListBox1.Items.Clear()
            ' myCode, myName and the list items are filled in the same loop, so index i refers to
            ' the same shop in all three.
            For Each dr As DataRow In dt.Rows
                myCode.Add(Fun_Days.Trim(dr("A02")))
                myName.Add(Fun_Days.Trim(dr("C02")))
                ' 顯示方式與畫面上的商店下拉選單相同：名稱 + 空白 + 代碼
                CheckedListBox1.Items.Add(Fun_Days.Trim(dr("C02")) & " " & Fun_Days.Trim(dr("A02")), False)
            Next
            dt.Dispose()

            ' Load runs inside ShowDialog after the items were added, so its empty-list check sees
            ' the query result.
            ShowDialog()

            If lReturn Then
                ' arrstr is replaced only after OK. Cancel or closing the window leaves the
                ' caller's array as it was.
                arrstr = myRet.ToArray()
            End If
        Catch ex As Exception
            Fun_Days.ShowMsg(Me, ex, Err)
            lReturn = False
        End Try
        Return lReturn
    End Function

    Private Sub frmSelectWHType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MBastIn.AppFromIcon()
        Me.Text = IIf(Fun_Days.titletype, "[" & Me.Name & "]", "") & Fun_frmAuto.fw("選擇蝦皮商店")
        Fun_frmAuto.SetFontSize(Me)
        If CheckedListBox1.Items.Count = 0 Then
            LabMsg1.Text = Fun_frmAuto.fw("尚無蝦皮商店資料")
        End If
    End Sub

    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        myRet.Clear()
        ' CheckedIndices are in ascending order, so the output follows A02 order. Each entry is
        ' built from the same index, for example "001|@|ShopA".
        For Each i As Integer In CheckedListBox1.CheckedIndices
            myRet.Add(myCode(i) & "|@|" & myName(i))
        Next
        lReturn = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        lReturn = False
        Me.Close()
    End Sub
End Class
