Imports SeltaLor

''' <summary>
''' 資料庫：程式的 ClassDB(主資料庫)與 ClassMSDB(中央資料庫)經 SQL Server 替身開啟、交易確認與還原。
''' </summary>
<Collection("StandIn")>
Public Class DatabaseTests

    ''' <summary>
    ''' TBA001.C21 serves as the scratch value for the transaction checks.
    ''' </summary>
    Private Shared Function C21() As String
        Return Fun_Days.Fun_GetData(Fun_Days.AdoConn1, "select C21 from TBA001")
    End Function

    <Fact>
    Public Sub 主資料庫交易確認後保留_還原後不變()
        Dim db As ClassDB = Fun_Days.AdoConn1
        Dim before As String = C21()

        ' The transaction is attached to the shared command. The test relies on UpTBA001 running
        ' through AdoConn1, so its update joins this transaction.
        db.objCmd.Transaction = db.Cn.BeginTransaction
        Fun_App2.UpTBA001("C21", "T1", False)
        db.objCmd.Transaction.Rollback()
        ' After the rollback the column reads as it did before the update.
        Assert.Equal(before, C21())

        db.objCmd.Transaction = db.Cn.BeginTransaction
        Fun_App2.UpTBA001("C21", "T2", False)
        db.objCmd.Transaction.Commit()
        Assert.Equal("T2", C21())
        ' The commit made "T2" permanent, so the original value is written back.
        Fun_App2.UpTBA001("C21", before, False)
    End Sub

    <Fact>
    Public Sub 中央資料庫讀取教學網址()
        Dim db As ClassMSDB = Nothing
        Dim msg As String = ""
        ' OpenDB reports failure through msg, which is used as the assertion text.
        Assert.True(Fun_Days.OpenDB(db, msg), msg)
        Dim dt As New DataTable
        Fun_App.open_teach_load(db, dt)
        db.Close()
        ' The teaching list is expected to include a row with ID N19.
        Assert.Contains(dt.Rows.Cast(Of DataRow), Function(r) r("ID").ToString = "N19")
    End Sub

End Class
