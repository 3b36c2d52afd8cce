''' <summary>
''' SQL 語法片段：依資料庫類型 PubDBType("MSSQL" 或 "File")產生不同寫法。
''' </summary>
Module MLogin

    ''' <summary>暫存資料表名稱：MSSQL 為 #名稱，File 為一般資料表。</summary>
    Public Function Ft_TableTemp(ByVal rName As String) As String
        ' The "#" prefix makes SQL Server create a session-local temp table; the other engine gets
        ' a plain table name.
        If PubDBType = "MSSQL" Then Return "#" & rName
        Return rName
    End Function

    ''' <summary>程式自建的暫存(備份)資料表名稱，與 Ft_TableTemp 相同。</summary>
    Public Function Ft_Tb(ByVal rName As String) As String
        Return Ft_TableTemp(rName)
    End Function

    ''' <summary>rPre 欄位 like '%值%'</summary>
    Public Function Ft_Like(ByVal rPre As String, ByVal rField As String, ByVal rValue As String) As String
        ' Brackets are escaped first, so the brackets added for % and _ are not escaped again. For
        ' example, "5%_a" becomes "5[%][_]a", so the wildcards match literally.
        Dim s As String = rValue.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
        ' The other engine starts again from rValue: "*" and "?" are removed, and "*" becomes the
        ' wrapping wildcard.
        If PubDBType <> "MSSQL" Then s = rValue.Replace("*", "").Replace("?", "")
        ' For example, with MSSQL, Ft_Like("and","C02","ab") gives " and C02 like '%ab%' ", quoted
        ' by SqlInsert.
        Return String.Format(" {0} {1} like {2} ", rPre, rField, SqlInsert(If(PubDBType = "MSSQL", "%", "*") & s & If(PubDBType = "MSSQL", "%", "*"), False))
    End Function

    Public Function Ft_IIF(ByVal rCond As String, ByVal rTrue As String, ByVal rFalse As String) As String
        If PubDBType = "MSSQL" Then Return String.Format("(case when {0} then {1} else {2} end)", rCond, rTrue, rFalse)
        Return String.Format("iif({0},{1},{2})", rCond, rTrue, rFalse)
    End Function

    Public Function Ft_IIF_Isnull(ByVal rField As String, ByVal rDefault As String) As String
        If PubDBType = "MSSQL" Then Return String.Format("isnull({0},{1})", rField, rDefault)
        ' The iif(isnull()) form returns the field itself when it is not null.
        Return String.Format("iif(isnull({0}),{1},{0})", rField, rDefault)
    End Function

    ''' <summary>sum(欄位)，沒有資料時為 0。</summary>
    Public Function Ft_IIF_ISnull_Sum(ByVal rField As String) As String
        ' sum over no rows is NULL, so the wrapper turns it into 0.
        Return Ft_IIF_Isnull("sum(" & rField & ")", "0")
    End Function

    ''' <summary>欄位是數字；leInt 為 True 時不可有小數點。</summary>
    Public Function Ft_Isnumeric(ByVal rField As String, Optional ByVal leInt As Boolean = False) As String
        Dim s As String = String.Format("isnumeric({0})=1", rField)
        If PubDBType <> "MSSQL" Then s = String.Format("isnumeric({0})", rField)
        ' The leInt check rejects values containing a point, so "12.0" fails while "12" passes.
        If leInt Then s &= String.Format(" and {0} not like '%.%'", rField)
        Return " " & s & " "
    End Function

    Public Function Ft_Cdbl(ByVal rField As String) As String
        If PubDBType = "MSSQL" Then Return String.Format("convert(float,{0})", rField)
        Return String.Format("cdbl({0})", rField)
    End Function

    Public Function Ft_getdate() As String
        If PubDBType = "MSSQL" Then Return "getdate()"
        Return "now()"
    End Function

    ''' <summary>以 rTable2(別名 b)的資料更新 rTable(別名 a)：rSet 為 a.x=b.y,...，rOn 為關聯條件。</summary>
    Public Function Ft_Update_Join(ByVal rTable As String, ByVal rTable2 As String, ByVal rSet As String, ByVal rOn As String) As String
        ' MSSQL puts the join in an update ... from clause; the other syntax joins before set.
        If PubDBType = "MSSQL" Then Return String.Format(" update a set {2} from {0} a inner join {1} b on {3}", rTable, rTable2, rSet, rOn)
        Return String.Format(" update {0} a inner join {1} b on {3} set {2}", rTable, rTable2, rSet, rOn)
    End Function

    ''' <summary>各商品庫存、訂購量、採購量合計(TBB005)，作為 left join 的子查詢。</summary>
    Public Function Ft_TBB5Sum(ByVal leAll As Boolean) As String
        ' The sums are grouped per A01, and each is 0 instead of NULL. The parentheses let callers
        ' alias the result as a derived table.
        Return "(select A01," & Ft_IIF_ISnull_Sum("C01") & " as C01," & Ft_IIF_ISnull_Sum("C03") & " as C03," & Ft_IIF_ISnull_Sum("C04") & " as C04 from TBB005 group by A01)"
    End Function

End Module
