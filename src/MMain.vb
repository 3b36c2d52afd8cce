''' <summary>
''' 程式進入點：顯示啟動畫面，讀取設定檔、開啟資料庫並載入登入人員與系統參數，再開啟主選單。
''' </summary>
Module MMain

    ''' <summary>
    ''' The splash form stays up through login and the tutorial-table load, and it closes on both
    ''' outcomes before the error message or the menu appears.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim fLog As New frmLogImage
        fLog.Show()
        ' DoEvents lets the splash paint before the blocking login work starts.
        Application.DoEvents()

        Dim msg As String = ""
        Dim leOK As Boolean = fun_登入(msg)
        If leOK Then
            '教學網址(中央資料庫 cardhome)
            Dim db As ClassMSDB = Nothing
            pub_teach = New DataTable
            If OpenDB(db, msg) Then
                open_teach_load(db, pub_teach)
                db.Close()
            End If
        End If
        fLog.Close()
        fLog.Dispose()

        If Not leOK Then
            MsgBox_fw(msg, MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Application.Run(New frmMenu)
    End Sub

End Module
