''' <summary>
''' 程式進入點：顯示啟動畫面，讀取設定檔，再開啟主選單。
''' </summary>
Module MMain

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim fLog As New frmLogImage
        fLog.Show()
        Application.DoEvents()

        fLog.Close()
        fLog.Dispose()

        Application.Run(New frmMenu)
    End Sub

End Module
