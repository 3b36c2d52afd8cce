' SqlServerStandIn: a stand-in for Microsoft SQL Server used on machines that have none. It speaks the part of
' TDS that Mono's SqlClient uses and runs the statements on SQLite.
' This file: the SQLite side. One SQLite file per database (created from <schemaDir>/<name>.sql when missing),
' one SQLite connection per client session (other databases ATTACHed for three-part names), statement execution,
' transactions, result-column typing, and the T-SQL functions registered into SQLite.
Imports System.Data
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class SqlParam
    Public Name As String
    Public Value As Object
End Class

Public Enum ResultKind
    Rows
    Count
    Done
    TranBegin
    TranCommit
    TranRollback
    Failure
End Enum

Public Class StmtResult
    Public Kind As ResultKind
    Public CurCmd As Integer
    Public Count As Long
    Public Columns As List(Of OutCol)
    Public Rows As List(Of Object())
    Public ErrorNumber As Integer
    Public Message As String
End Class

Public Enum ColKind
    Int
    Bit
    Dec
    Flt
    NVar
    DT
    Bin
End Enum

' A result column as SQL Server would describe it. Size: bytes for Int, chars for NVar, bytes for Bin; -1 = max.
Public Class OutCol
    Public Name As String
    Public Kind As ColKind
    Public Size As Integer
    Public Prec As Byte
    Public Scale As Byte

    Shared ReadOnly DateTextRx As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$")

    ' From the declared type when the column comes straight from a table (T_type_args), else from the values.
    Public Shared Function Describe(name As String, decl As String, rows As List(Of Object()), c As Integer) As OutCol
        Dim col As New OutCol With {.Name = name, .Kind = ColKind.NVar, .Size = 4000}
        Dim d = If(decl, "").ToLowerInvariant()
        Dim parts = If(d.StartsWith("t_"), d.Substring(2).Split("_"c), {""})
        Dim a1 = If(parts.Length > 1, parts(1), ""), a2 = If(parts.Length > 2, parts(2), "")
        Dim known = True
        Select Case parts(0)
            Case "int" : col.Kind = ColKind.Int : col.Size = 4
            Case "bigint" : col.Kind = ColKind.Int : col.Size = 8
            Case "smallint" : col.Kind = ColKind.Int : col.Size = 2
            Case "tinyint" : col.Kind = ColKind.Int : col.Size = 1
            Case "bit" : col.Kind = ColKind.Bit
            Case "decimal", "numeric"
                col.Kind = ColKind.Dec : col.Prec = CByte(If(a1 = "", 18, Integer.Parse(a1))) : col.Scale = CByte(If(a2 = "", 0, Integer.Parse(a2)))
            Case "money", "smallmoney" : col.Kind = ColKind.Dec : col.Prec = 19 : col.Scale = 4
            Case "float", "real" : col.Kind = ColKind.Flt
            Case "datetime", "smalldatetime", "date", "datetime2", "datetimeoffset" : col.Kind = ColKind.DT
            Case "varbinary", "binary", "image", "timestamp", "rowversion"
                col.Kind = ColKind.Bin : col.Size = If(a1 = "" OrElse a1 = "max", -1, Integer.Parse(a1))
            Case "nvarchar", "varchar", "nchar", "char"
                col.Size = If(a1 = "max", -1, If(a1 = "", 1, Integer.Parse(a1)))
            Case "ntext", "text", "xml" : col.Size = -1
            Case "sysname" : col.Size = 128
            Case "uniqueidentifier" : col.Size = 36
            Case Else : known = False
        End Select
        If Not known Then
            Dim hasLong = False, hasDbl = False, hasText = False, hasBlob = False, allDates = True, big = False
            For Each r In rows
                Dim v = r(c)
                If TypeOf v Is Long Then
                    hasLong = True : big = big OrElse CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue
                ElseIf TypeOf v Is Double Then
                    hasDbl = True
                ElseIf TypeOf v Is Byte() Then
                    hasBlob = True
                ElseIf TypeOf v Is String Then
                    hasText = True : allDates = allDates AndAlso DateTextRx.IsMatch(CStr(v))
                End If
            Next
            If hasBlob Then
                col.Kind = ColKind.Bin : col.Size = -1
            ElseIf hasText Then
                If allDates AndAlso Not hasLong AndAlso Not hasDbl Then col.Kind = ColKind.DT
            ElseIf hasDbl Then
                col.Kind = ColKind.Flt
            ElseIf hasLong Then
                col.Kind = ColKind.Int : col.Size = If(big, 8, 4)
            End If
        End If
        If col.Kind = ColKind.Dec Then ' SQLite does not enforce the precision; widen it to what the values need
            Dim m As Decimal
            For Each r In rows
                If Fn.ToDec(r(c), m) Then col.Prec = CByte(Math.Min(38, Math.Max(col.Prec, Decimal.Truncate(Math.Abs(m)).ToString(Fn.Inv).Length + col.Scale)))
            Next
        End If
        If (col.Kind = ColKind.NVar OrElse col.Kind = ColKind.Bin) AndAlso col.Size >= 0 Then
            Dim longest = rows.Select(Function(r) If(col.Kind = ColKind.NVar, Fn.ToText(r(c)).Length, Fn.ToBytes(r(c)).Length)).DefaultIfEmpty(0).Max()
            col.Size = Math.Max(1, Math.Max(col.Size, longest))
            If col.Size > If(col.Kind = ColKind.NVar, 4000, 8000) Then col.Size = -1
        End If
        Return col
    End Function
End Class

' The data folder: <dataDir>/<name lower-case>.db, created from <schemaDir>/<name>.sql on first use.
Public Class DatabaseStore
    Public ReadOnly DataDir As String
    Public ReadOnly SchemaDir As String
    Private Shared ReadOnly gate As New Object()
    Private ReadOnly creating As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(dataDir As String, schemaDir As String)
        Me.DataDir = Path.GetFullPath(dataDir)
        Me.SchemaDir = If(schemaDir Is Nothing, Nothing, Path.GetFullPath(schemaDir))
        Directory.CreateDirectory(Me.DataDir)
    End Sub

    Public Function SchemaFile(name As String) As String
        If SchemaDir Is Nothing OrElse Not Directory.Exists(SchemaDir) Then Return Nothing
        Return Directory.GetFiles(SchemaDir).FirstOrDefault(Function(f) String.Equals(Path.GetFileName(f), name & ".sql", StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function KnownDatabases() As List(Of String)
        Dim names = Directory.GetFiles(DataDir).Where(Function(f) f.EndsWith(".db")).Select(Function(f) Path.GetFileNameWithoutExtension(f))
        If SchemaDir IsNot Nothing AndAlso Directory.Exists(SchemaDir) Then
            names = names.Concat(Directory.GetFiles(SchemaDir).Where(Function(f) f.EndsWith(".sql", StringComparison.OrdinalIgnoreCase)).Select(Function(f) Path.GetFileNameWithoutExtension(f)))
        End If
        Return names.Distinct(StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    Public Function EnsureDatabase(name As String) As String
        Dim file = Path.Combine(DataDir, name.ToLowerInvariant() & ".db")
        SyncLock gate
            If creating.ContainsKey(name) Then Return creating(name)
            If IO.File.Exists(file) Then Return file
            Dim tmp = file & ".creating"
            IO.File.Delete(tmp)
            creating(name) = tmp
            Try
                Using eng As New SqlEngine(Me, name, tmp, False)
                    Dim schema = SchemaFile(name)
                    If schema IsNot Nothing Then eng.RunScript(IO.File.ReadAllText(schema))
                End Using
                IO.File.Move(tmp, file)
            Finally
                creating.Remove(name)
            End Try
            Return file
        End SyncLock
    End Function
End Class

' One client session's SQLite connection.
Public Class SqlEngine
    Implements IDisposable
    Private ReadOnly store As DatabaseStore
    Public ReadOnly DbName As String
    Private ReadOnly conn As SqliteConnection
    Private ReadOnly attached As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly colCache As New Dictionary(Of String, Dictionary(Of String, String))
    Public TranCount As Integer
    ' SQLSTANDIN_TRACE=1 prints every rewritten statement to stderr.
    Private Shared ReadOnly Trace As Boolean = Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE") = "1"

    Public Sub New(store As DatabaseStore, dbName As String, Optional file As String = Nothing, Optional eagerAttach As Boolean = True)
        Me.store = store
        Me.DbName = dbName
        ' Mono.Data.Sqlite sets the journal mode on every open; WAL lets sessions read while another writes.
        conn = New SqliteConnection("Data Source=" & If(file, store.EnsureDatabase(dbName)) & ";Version=3;Journal Mode=" & If(file Is Nothing, "WAL", "Delete"))
        conn.Open()
        Exec("PRAGMA busy_timeout=30000")
        ' Attach the databases that have a schema now (ATTACH is not allowed inside a transaction); others on first use.
        If eagerAttach Then
            For Each other In store.KnownDatabases().Where(Function(x) store.SchemaFile(x) IsNot Nothing AndAlso Not String.Equals(x, dbName, StringComparison.OrdinalIgnoreCase)).Take(9)
                Try
                    Attach(other)
                Catch ex As Exception
                    Console.Error.WriteLine("attach " & other & ": " & ex.Message)
                End Try
            Next
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        conn.Dispose()
    End Sub

    Public Sub Exec(sql As String)
        Using cmd = conn.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Attach(name As String) As String
        Dim al = name.ToLowerInvariant()
        If attached.Contains(al) Then Return al
        ' A database first reached inside an open transaction fails here with error 50000, unlike
        ' SQL Server, which can reach another database at any point of a transaction.
        If TranCount > 0 Then Throw New TSqlException("Database '" & name & "' cannot be attached inside a transaction.", 50000)
        Exec("ATTACH DATABASE '" & store.EnsureDatabase(name).Replace("'", "''") & "' AS [" & al & "]")
        attached.Add(al)
        Return al
    End Function

    ' The SQLite schema name for a T-SQL database name, or Nothing when it is no database.
    Public Function DatabaseAlias(name As String) As String
        If String.Equals(name, DbName, StringComparison.OrdinalIgnoreCase) Then Return "main"
        If String.Equals(name, "tempdb", StringComparison.OrdinalIgnoreCase) Then Return "temp"
        If attached.Contains(name) OrElse store.KnownDatabases().Contains(name, StringComparer.OrdinalIgnoreCase) Then Return Attach(name)
        Return Nothing
    End Function

    ' Column name -> declared type of a table (empty when the table is unknown).
    Public Function ColumnTypes(schema As String, table As String) As Dictionary(Of String, String)
        Dim key = schema & "|" & table.ToLowerInvariant()
        Dim res As Dictionary(Of String, String) = Nothing
        If colCache.TryGetValue(key, res) Then Return res
        res = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Try
            Using cmd = conn.CreateCommand()
                cmd.CommandText = "PRAGMA " & If(schema Is Nothing, "", "[" & schema & "].") & "table_info([" & table & "])"
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        res(CStr(r("name"))) = If(TypeOf r("type") Is DBNull, "", CStr(r("type")))
                    End While
                End Using
            End Using
        Catch ex As SqliteException
        End Try
        colCache(key) = res
        Return res
    End Function

    Public Sub RunScript(text As String)
        For Each batch In Regex.Split(text, "^[ \t]*GO[ \t]*;?[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            Execute(batch, Nothing, True) ' errors are logged to stderr by Failure()
        Next
    End Sub

    ' Runs a T-SQL batch; one result per statement (plus transaction events). Stops at the first error unless told not to.
    Public Function Execute(text As String, params As List(Of SqlParam), Optional continueOnError As Boolean = False) As List(Of StmtResult)
        Dim results As New List(Of StmtResult)
        Dim parts As List(Of List(Of Tok))
        Try
            parts = TSql.Split(TSql.Tokenize(TSql.RewriteTextPtr(text)))
        Catch ex As Exception
            results.Add(Failure(ex, text))
            Return results
        End Try
        Dim rw As New Rewriter(Me, params)
        Dim i = 0
        While i < parts.Count
            Dim plan As StmtPlan = Nothing
            Try
                colCache.Clear()
                plan = rw.Rewrite(parts(i))
                If Trace AndAlso plan.Sql IsNot Nothing Then Console.Error.WriteLine("sql: " & plan.Sql)
                Select Case plan.Kind
                    Case StmtKind.IfCond
                        If CLng(Scalar(plan.Sql)) = 0 Then
                            i += 1 + Span(parts, i + 1)
                            If i < parts.Count AndAlso parts(i)(0).IsW("ELSE") Then i += 1
                            Continue While
                        End If
                    Case StmtKind.ElseBranch
                        i += 1 + Span(parts, i + 1)
                        Continue While
                    Case Else
                        Run(plan, params, results)
                End Select
            Catch ex As Exception
                results.Add(Failure(ex, If(plan IsNot Nothing AndAlso plan.Sql IsNot Nothing, plan.Sql, Render(parts(i)))))
                If Not continueOnError Then Exit While
            End Try
            i += 1
        End While
        Return results
    End Function

    ' How many statements the statement at j covers (IF with its branches, BEGIN ... END blocks).
    Private Function Span(parts As List(Of List(Of Tok)), j As Integer) As Integer
        If j >= parts.Count Then Return 0
        Dim k = parts(j)(0)
        If k.IsW("IF") Then
            Dim n = 1 + Span(parts, j + 1)
            If j + n < parts.Count AndAlso parts(j + n)(0).IsW("ELSE") Then n += 1 + Span(parts, j + n + 1)
            Return n
        End If
        If k.IsW("BEGIN") AndAlso Not (parts(j).Count > 1 AndAlso (parts(j)(1).IsW("TRAN") OrElse parts(j)(1).IsW("TRANSACTION"))) Then
            Dim n = 1
            While j + n < parts.Count AndAlso Not parts(j + n)(0).IsW("END")
                n += Span(parts, j + n)
            End While
            Return n + 1
        End If
        Return 1
    End Function

    Private Sub Run(plan As StmtPlan, params As List(Of SqlParam), results As List(Of StmtResult))
        Select Case plan.Kind
            Case StmtKind.BeginTran
                BeginTran()
                If TranCount = 1 Then results.Add(New StmtResult With {.Kind = ResultKind.TranBegin})
            Case StmtKind.CommitTran
                If CommitTran() Then results.Add(New StmtResult With {.Kind = ResultKind.TranCommit})
            Case StmtKind.RollbackTran
                RollbackTran()
                results.Add(New StmtResult With {.Kind = ResultKind.TranRollback})
            Case StmtKind.Query
                Using cmd = Command(plan.Sql, plan.Vars, params), r = cmd.ExecuteReader()
                    Dim rows As New List(Of Object())
                    While r.Read()
                        Dim vals(r.FieldCount - 1) As Object
                        r.GetValues(vals)
                        rows.Add(vals)
                    End While
                    Dim cols = Enumerable.Range(0, r.FieldCount).Select(Function(c) OutCol.Describe(If(r.GetName(c).StartsWith("__e"), "", r.GetName(c)), r.GetDataTypeName(c), rows, c)).ToList()
                    results.Add(New StmtResult With {.Kind = ResultKind.Rows, .Columns = cols, .Rows = rows, .CurCmd = &HC1, .Count = rows.Count})
                End Using
                Return
            Case StmtKind.Dml
                results.Add(New StmtResult With {.Kind = ResultKind.Count, .CurCmd = plan.CurCmd, .Count = NonQuery(plan.Sql, plan.Vars, params)})
                Return
            Case StmtKind.Ddl
                NonQuery(plan.Sql, plan.Vars, params)
            Case StmtKind.SelectInto
                Dim defs As New List(Of String)
                Using cmd = Command(plan.Sql, plan.Vars, params), r = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                    For c = 0 To r.FieldCount - 1
                        Dim decl = r.GetDataTypeName(c)
                        defs.Add("[" & r.GetName(c) & "] " & decl & If(TSql.Category(decl) = "t", " COLLATE NOCASE", ""))
                    Next
                End Using
                Dim target = "[" & plan.IntoSchema & "].[" & plan.IntoTable & "]"
                Exec("CREATE TABLE " & target & " (" & String.Join(", ", defs) & ")")
                results.Add(New StmtResult With {.Kind = ResultKind.Count, .CurCmd = plan.CurCmd,
                            .Count = NonQuery("INSERT INTO " & target & " " & plan.Sql, plan.Vars, params)})
                Return
        End Select
        results.Add(New StmtResult With {.Kind = ResultKind.Done, .CurCmd = plan.CurCmd})
    End Sub

    Private Function NonQuery(sql As String, vars As List(Of String), params As List(Of SqlParam)) As Integer
        Using cmd = Command(sql, vars, params)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Function Scalar(sql As String) As Object
        Using cmd = conn.CreateCommand()
            cmd.CommandText = sql
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Shared Function ParamKey(name As String) As String
        Return "@" & name.TrimStart("@"c).ToLowerInvariant()
    End Function

    ' @__pN is the N-th parameter (a ? in the text); other @names bind by name.
    Private Function Command(sql As String, vars As List(Of String), params As List(Of SqlParam)) As SqliteCommand
        Dim cmd = conn.CreateCommand()
        cmd.CommandText = sql
        For Each v In vars
            ' A variable with no matching parameter is bound to NULL in this stub, unlike SQL
            ' Server, which rejects a batch that uses a variable it was never given.
            Dim value As Object = DBNull.Value
            If params IsNot Nothing Then
                If v.StartsWith("@__p") Then
                    Dim n = Integer.Parse(v.Substring(4))
                    If n < params.Count Then value = params(n).Value
                Else
                    Dim p = params.FirstOrDefault(Function(x) ParamKey(x.Name) = v)
                    If p IsNot Nothing Then value = p.Value
                End If
            End If
            cmd.Parameters.AddWithValue(v, value)
        Next
        Return cmd
    End Function

    Private Function Failure(ex As Exception, sql As String) As StmtResult
        Dim msg = ex.Message.Replace("SQLite error" & vbCrLf, "").Replace("SQLite error" & vbLf, "").Replace(vbCrLf, " ").Replace(vbLf, " ")
        ' Errors other than duplicate keys come back as 102 when SQLite reports a syntax error and
        ' as 50000 otherwise, unlike SQL Server, which gives each kind of error its own number,
        ' such as 208 for an unknown object.
        Dim number = If(TypeOf ex Is TSqlException, CType(ex, TSqlException).Number, If(msg.Contains("syntax error"), 102, 50000))
        ' A duplicate key is answered as SQL Server (Traditional Chinese) answers it: 2627 for the primary key, 2601 for a unique index.
        Dim dup = Regex.Match(msg, "UNIQUE constraint failed: (\w+)\.\w+(, \1\.\w+)*")
        If dup.Success Then
            Dim table = dup.Groups(1).Value
            Dim cols = Regex.Matches(dup.Value, "\.(\w+)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
            Dim pk As New List(Of String)
            Using cmd = conn.CreateCommand()
                cmd.CommandText = "PRAGMA table_info([" & table & "])"
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        If CLng(r("pk")) > 0 Then pk.Add(CStr(r("name")))
                    End While
                End Using
            End Using
            Dim key = "(" & String.Join(", ", cols) & ")"
            number = If(pk.Count = cols.Count AndAlso pk.All(Function(c) cols.Contains(c, StringComparer.OrdinalIgnoreCase)), 2627, 2601)
            msg = If(number = 2627, "違反 PRIMARY KEY 條件約束 'PK_" & table & "'。無法在物件 'dbo." & table & "' 中插入重複的索引鍵 " & key & "。",
                     "無法在具有唯一索引 'IX_" & table & "_" & String.Join("_", cols) & "' 的物件 'dbo." & table & "' 中插入重複的索引鍵資料列 " & key & "。")
        End If
        Console.Error.WriteLine("error " & number & ": " & msg & "  [" & If(sql.Length > 500, sql.Substring(0, 500) & "...", sql) & "]")
        Return New StmtResult With {.Kind = ResultKind.Failure, .ErrorNumber = number,
                                    .Message = If(dup.Success, msg, "SQL Server stand-in: " & msg & " [" & If(sql.Length > 300, sql.Substring(0, 300) & "...", sql) & "]")}
    End Function

    ' ---- transactions (T-SQL nesting: only the outermost BEGIN/COMMIT reach SQLite)
    Public Sub BeginTran()
        If TranCount = 0 Then Exec("BEGIN")
        TranCount += 1
    End Sub

    Public Function CommitTran() As Boolean
        If TranCount = 0 Then Throw New TSqlException("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3902)
        TranCount -= 1
        If TranCount > 0 Then Return False
        EndTran("COMMIT")
        Return True
    End Function

    Public Sub RollbackTran()
        If TranCount = 0 Then Throw New TSqlException("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3903)
        TranCount = 0
        EndTran("ROLLBACK")
    End Sub

    Private Sub EndTran(sql As String)
        Try
            Exec(sql)
        Catch ex As SqliteException When ex.Message.Contains("no transaction is active")
        End Try
    End Sub

    ' A pooled connection being reused: roll back and drop the temp tables.
    Public Sub Reset()
        If TranCount > 0 Then RollbackTran()
        Dim temps As New List(Of String)
        Using cmd = conn.CreateCommand()
            cmd.CommandText = "SELECT name FROM temp.sqlite_master WHERE type = 'table'"
            Using r = cmd.ExecuteReader()
                While r.Read() : temps.Add(r.GetString(0)) : End While
            End Using
        End Using
        For Each n In temps
            Exec("DROP TABLE temp.[" & n & "]")
        Next
    End Sub
End Class

' Value conversions and the T-SQL functions the rewrite calls (registered into SQLite).
Public Module Fn
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy/MM/dd HH:mm:ss.FFFFFFF",
        "yyyy/MM/dd HH:mm", "yyyy/MM/dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy/M/d H:mm:ss", "yyyy/M/d", "HH:mm:ss.FFFFFFF"}

    Public Sub RegisterAll()
        For Each ty In GetType(Fn).Assembly.GetTypes().Where(Function(x) x.IsSubclassOf(GetType(SqliteFunction)) AndAlso Not x.IsAbstract)
            SqliteFunction.RegisterFunction(ty)
        Next
    End Sub

    Public Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Public Function DateText(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Public Function ParseDate(v As Object, ByRef d As DateTime) As Boolean
        If TypeOf v Is DateTime Then d = CDate(v) : Return True
        If TypeOf v Is Long Then v = CLng(v).ToString(Inv)
        If Not TypeOf v Is String Then Return False
        Dim s = CStr(v).Trim()
        Return DateTime.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) OrElse
               (s.Length >= 6 AndAlso DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d))
    End Function

    Public Function ToDbl(v As Object, ByRef d As Double) As Boolean
        If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Integer Then d = Convert.ToDouble(v, Inv) : Return True
        Return TypeOf v Is String AndAlso Double.TryParse(CStr(v).Trim(), NumberStyles.Float Or NumberStyles.AllowThousands, Inv, d)
    End Function

    Public Function ToDec(v As Object, ByRef d As Decimal) As Boolean
        Try
            If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal Then d = Convert.ToDecimal(v, Inv) : Return True
            Return TypeOf v Is String AndAlso Decimal.TryParse(CStr(v).Trim(), NumberStyles.Float, Inv, d)
        Catch ex As OverflowException
            Return False
        End Try
    End Function

    Public Function ToText(v As Object) As String
        If IsNull(v) Then Return ""
        If TypeOf v Is Double Then Return CDbl(v).ToString("G15", Inv)
        If TypeOf v Is Byte() Then Return Encoding.Unicode.GetString(CType(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function

    Public Function ToBytes(v As Object) As Byte()
        If IsNull(v) Then Return New Byte() {}
        If TypeOf v Is Byte() Then Return CType(v, Byte())
        Return Encoding.Unicode.GetBytes(ToText(v))
    End Function

    Private Function Int(v As Object, fallback As Integer) As Integer
        Dim d As Double
        Return If(ToDbl(v, d), CInt(Math.Truncate(d)), fallback)
    End Function

    Private Function Part(p As Object) As String
        Dim s = ToText(p).ToLowerInvariant()
        Select Case s
            Case "yy", "yyyy" : Return "year"
            Case "qq", "q" : Return "quarter"
            Case "mm", "m" : Return "month"
            Case "dy", "y" : Return "dayofyear"
            Case "dd", "d" : Return "day"
            Case "wk", "ww" : Return "week"
            Case "dw", "w" : Return "weekday"
            Case "hh" : Return "hour"
            Case "mi", "n" : Return "minute"
            Case "ss", "s" : Return "second"
            Case "ms" : Return "millisecond"
        End Select
        Return s
    End Function

    Public Function Call_(name As String, a As Object()) As Object
        Dim d1, d2 As DateTime
        Select Case name
            Case "getdate"
                Return DateText(DateTime.Now)
            Case "isnumeric"
                Dim x As Double
                Return If(TypeOf a(0) Is Long OrElse TypeOf a(0) Is Double OrElse
                          (TypeOf a(0) Is String AndAlso Double.TryParse(CStr(a(0)).Trim(), NumberStyles.Any, Inv, x)), 1L, 0L)
            Case "space"
                ' A negative or NULL count gives an empty string here, unlike SQL Server, where
                ' SPACE returns NULL for both.
                Return New String(" "c, Math.Max(0, Int(a(0), 0)))
        End Select
        If a.Length > 0 AndAlso IsNull(a(0)) AndAlso name <> "tsql_updatetext" Then Return DBNull.Value
        Select Case name
            Case "datalength"
                ' Any value that is neither text nor bytes counts as 8, and text counts two bytes
                ' per character, unlike SQL Server, where an int gives 4 and varchar text gives
                ' one byte per character.
                Return CLng(If(TypeOf a(0) Is Byte(), CType(a(0), Byte()).Length, If(TypeOf a(0) Is String, CStr(a(0)).Length * 2, 8)))
            Case "tsql_len"
                Return CLng(ToText(a(0)).TrimEnd(" "c).Length)
            Case "tsql_left", "tsql_right"
                Dim s = ToText(a(0)), n = Math.Min(s.Length, Int(a(1), 0))
                ' A negative length gives NULL in this stub, unlike SQL Server, where LEFT and
                ' RIGHT raise an invalid length error.
                If n < 0 Then Return DBNull.Value
                Return If(name = "tsql_left", s.Substring(0, n), s.Substring(s.Length - n))
            Case "charindex"
                If IsNull(a(1)) Then Return DBNull.Value
                Dim s = ToText(a(1)), st = Math.Max(0, If(a.Length > 2, Int(a(2), 1), 1) - 1)
                Return CLng(If(st > s.Length, 0, s.IndexOf(ToText(a(0)), st, StringComparison.OrdinalIgnoreCase) + 1))
            Case "year", "month", "day"
                ' Text that is not a date gives NULL here, unlike SQL Server, which raises a
                ' conversion error.
                If Not ParseDate(a(0), d1) Then Return DBNull.Value
                Return CLng(If(name = "year", d1.Year, If(name = "month", d1.Month, d1.Day)))
            Case "dateadd"
                If Not ParseDate(a(2), d1) Then Return DBNull.Value
                Dim n = Int(a(1), 0)
                Select Case Part(a(0))
                    Case "year" : d1 = d1.AddYears(n)
                    Case "quarter" : d1 = d1.AddMonths(3 * n)
                    Case "month" : d1 = d1.AddMonths(n)
                    Case "week" : d1 = d1.AddDays(7 * n)
                    Case "hour" : d1 = d1.AddHours(n)
                    Case "minute" : d1 = d1.AddMinutes(n)
                    Case "second" : d1 = d1.AddSeconds(n)
                    Case "millisecond" : d1 = d1.AddMilliseconds(n)
                    ' An unrecognized date part adds days here, unlike SQL Server, which rejects
                    ' the statement.
                    Case Else : d1 = d1.AddDays(n)
                End Select
                Return DateText(d1)
            Case "datediff"
                If Not ParseDate(a(1), d1) OrElse Not ParseDate(a(2), d2) Then Return DBNull.Value
                Select Case Part(a(0))
                    Case "year" : Return CLng(d2.Year - d1.Year)
                    Case "quarter" : Return CLng((d2.Year * 4 + (d2.Month - 1) \ 3) - (d1.Year * 4 + (d1.Month - 1) \ 3))
                    Case "month" : Return CLng((d2.Year * 12 + d2.Month) - (d1.Year * 12 + d1.Month))
                    Case "week" : Return CLng((d2.Date.AddDays(-d2.DayOfWeek) - d1.Date.AddDays(-d1.DayOfWeek)).Days \ 7)
                    Case "hour" : Return d2.Ticks \ TimeSpan.TicksPerHour - d1.Ticks \ TimeSpan.TicksPerHour
                    Case "minute" : Return d2.Ticks \ TimeSpan.TicksPerMinute - d1.Ticks \ TimeSpan.TicksPerMinute
                    Case "second" : Return d2.Ticks \ TimeSpan.TicksPerSecond - d1.Ticks \ TimeSpan.TicksPerSecond
                    Case "millisecond" : Return d2.Ticks \ TimeSpan.TicksPerMillisecond - d1.Ticks \ TimeSpan.TicksPerMillisecond
                    ' An unrecognized date part counts days here, unlike SQL Server, which rejects
                    ' the statement.
                    Case Else : Return CLng((d2.Date - d1.Date).Days)
                End Select
            Case "tsql_convert"
                Return ConvertTo(ToText(a(0)).ToLowerInvariant(), a(1), If(a.Length > 2 AndAlso Not IsNull(a(2)), Int(a(2), -1), -1))
            Case "tsql_updatetext"
                Dim old = ToBytes(a(0)), data = ToBytes(a(3))
                Dim off = If(IsNull(a(1)), old.Length, Math.Min(old.Length, Int(a(1), 0)))
                Dim del = If(IsNull(a(2)), old.Length - off, Math.Min(old.Length - off, Int(a(2), 0)))
                Return old.Take(off).Concat(data).Concat(old.Skip(off + del)).ToArray()
            Case "tsql_readtext"
                Dim b = ToBytes(a(0)), off = Math.Min(b.Length, Int(a(1), 0)), size = Int(a(2), 0)
                Return b.Skip(off).Take(If(size <= 0, b.Length, size)).ToArray()
        End Select
        Return DBNull.Value
    End Function

    ' CONVERT(type, value [, style]) and CAST(value AS type).
    Private Function ConvertTo(ty As String, v As Object, style As Integer) As Object
        If IsNull(v) Then Return DBNull.Value
        Dim m = Regex.Match(ty, "^(\w+)(?:\((\w+)(?:,(\d+))?\))?")
        Dim baseTy = m.Groups(1).Value, arg = m.Groups(2).Value, scale = If(m.Groups(3).Success, Integer.Parse(m.Groups(3).Value), 0)
        Dim d As DateTime, x As Double
        Select Case baseTy
            Case "varchar", "nvarchar", "char", "nchar", "text", "ntext", "sysname"
                ' With no style, a date held as text passes through unchanged in its yyyy-MM-dd
                ' HH:mm:ss.fff form, unlike SQL Server, whose default style turns a datetime into
                ' a form like mon dd yyyy hh:miAM.
                Dim s = If(style >= 0 AndAlso TypeOf v Is String AndAlso ParseDate(v, d), FormatStyle(d, style), ToText(v))
                Dim size = If(arg = "", If(baseTy.Contains("char"), 30, -1), If(arg = "max", -1, Integer.Parse(arg)))
                Return If(size > 0 AndAlso s.Length > size, s.Substring(0, size), s)
            Case "int", "bigint", "smallint", "tinyint"
                ' Text such as '1.5' is truncated to 1 here, and text that is not a number gives
                ' NULL, unlike SQL Server, which raises a conversion error in both cases.
                Return If(ToDbl(v, x), CObj(CLng(Math.Truncate(x))), DBNull.Value)
            Case "bit"
                ' Text that is not a number, including 'TRUE' and 'FALSE', gives NULL here, unlike
                ' SQL Server, which maps those two words to 1 and 0 and raises an error for other
                ' text.
                Return If(ToDbl(v, x), CObj(If(x <> 0, 1L, 0L)), DBNull.Value)
            Case "decimal", "numeric", "money", "smallmoney"
                ' The value passes through Double, so digits beyond about fifteen are lost, unlike
                ' SQL Server's exact decimal conversion; text that is not a number gives NULL here
                ' rather than an error.
                Return If(ToDbl(v, x), CObj(Math.Round(x, If(baseTy.EndsWith("money"), 4, scale), MidpointRounding.AwayFromZero)), DBNull.Value)
            Case "float", "real"
                Return If(ToDbl(v, x), CObj(x), DBNull.Value)
            Case "datetime", "smalldatetime", "date", "datetime2"
                If Not ParseDate(v, d) Then Return DBNull.Value
                ' A conversion to date keeps a 00:00:00.000 time in the text here, unlike SQL
                ' Server, whose date type has no time part.
                Return DateText(If(baseTy = "date", d.Date, d))
            Case "varbinary", "binary", "image"
                Return ToBytes(v)
        End Select
        Return v
    End Function

    Private Function FormatStyle(d As DateTime, style As Integer) As String
        Dim styles As New Dictionary(Of Integer, String) From {{101, "MM/dd/yyyy"}, {102, "yyyy.MM.dd"}, {103, "dd/MM/yyyy"}, {108, "HH:mm:ss"},
            {111, "yyyy/MM/dd"}, {112, "yyyyMMdd"}, {114, "HH:mm:ss:fff"}, {120, "yyyy-MM-dd HH:mm:ss"}, {23, "yyyy-MM-dd"}, {126, "yyyy-MM-ddTHH:mm:ss.fff"}}
        ' A style below 100 is read as its four-digit-year partner, so 1 behaves as 101 and 3 as
        ' 103, unlike SQL Server, where such styles give a two-digit year. A style in neither list
        ' falls back to yyyy-MM-dd HH:mm:ss.fff here, where SQL Server raises an error.
        Return d.ToString(If(styles.ContainsKey(style Mod 100 + 100), styles(style Mod 100 + 100), If(styles.ContainsKey(style), styles(style), "yyyy-MM-dd HH:mm:ss.fff")), Inv)
    End Function
End Module

Public MustInherit Class TSqlFunction
    Inherits SqliteFunction
    Private ReadOnly fname As String = CType(Attribute.GetCustomAttribute(Me.GetType(), GetType(SqliteFunctionAttribute)), SqliteFunctionAttribute).Name
    Public Overrides Function Invoke(args As Object()) As Object
        Return Fn.Call_(fname, args)
    End Function
End Class

<SqliteFunction(Name:="getdate", Arguments:=0, FuncType:=FunctionType.Scalar)> Public Class FnGetdate : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="isnumeric", Arguments:=1, FuncType:=FunctionType.Scalar)> Public Class FnIsnumeric : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="space", Arguments:=1, FuncType:=FunctionType.Scalar)> Public Class FnSpace : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="datalength", Arguments:=1, FuncType:=FunctionType.Scalar)> Public Class FnDatalength : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="tsql_len", Arguments:=1, FuncType:=FunctionType.Scalar)> Public Class FnLen : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="tsql_left", Arguments:=2, FuncType:=FunctionType.Scalar)> Public Class FnLeft : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="tsql_right", Arguments:=2, FuncType:=FunctionType.Scalar)> Public Class FnRight : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="charindex", Arguments:=-1, FuncType:=FunctionType.Scalar)> Public Class FnCharindex : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="year", Arguments:=1, FuncType:=FunctionType.Scalar)> Public Class FnYear : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="month", Arguments:=1, FuncType:=FunctionType.Scalar)> Public Class FnMonth : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="day", Arguments:=1, FuncType:=FunctionType.Scalar)> Public Class FnDay : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)> Public Class FnDateadd : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="datediff", Arguments:=3, FuncType:=FunctionType.Scalar)> Public Class FnDatediff : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="tsql_convert", Arguments:=-1, FuncType:=FunctionType.Scalar)> Public Class FnConvert : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="tsql_updatetext", Arguments:=4, FuncType:=FunctionType.Scalar)> Public Class FnUpdatetext : Inherits TSqlFunction : End Class
<SqliteFunction(Name:="tsql_readtext", Arguments:=3, FuncType:=FunctionType.Scalar)> Public Class FnReadtext : Inherits TSqlFunction : End Class
