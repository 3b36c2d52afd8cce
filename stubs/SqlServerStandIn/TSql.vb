' SqlServerStandIn: a stand-in for Microsoft SQL Server used on machines that have none. It speaks the part of
' TDS that Mono's SqlClient uses and runs the statements on SQLite.
' This file: the T-SQL side. A tokenizer, a splitter for batches whose statements have no ';' between them, and
' the rewrite of one T-SQL statement into SQLite SQL (TOP, isnull, left/right, string +, SELECT INTO, UPDATE FROM,
' three-part names, #temp tables, CREATE TABLE types, ...).
Imports System.Globalization
Imports System.Text.RegularExpressions

Public Class TSqlException
    Inherits Exception
    Public ReadOnly Number As Integer
    Public Sub New(message As String, Optional number As Integer = 102)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Public Enum TK
    Word    ' identifier or keyword, also #temp names
    QWord   ' [bracketed] or "quoted" identifier
    Str     ' string literal, Text holds the value
    Num
    Hex     ' 0x literal, Text holds the hex digits
    Var     ' @name
    Op
    Raw     ' text that is already SQLite
End Enum

Public Class Tok
    Public ReadOnly Kind As TK
    Public ReadOnly Text As String
    Public Sub New(kind As TK, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub
    Public Function IsW(word As String) As Boolean
        Return Kind = TK.Word AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
    End Function
    Public Function IsOp(op As String) As Boolean
        Return Kind = TK.Op AndAlso Text = op
    End Function
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.QWord
        End Get
    End Property
    Public Function Render() As String
        Select Case Kind
            Case TK.Str : Return "'" & Text.Replace("'", "''") & "'"
            Case TK.QWord : Return "[" & Text & "]"
            Case TK.Hex : Return "X'" & If(Text.Length Mod 2 = 1, "0", "") & Text & "'"
            Case Else : Return Text
        End Select
    End Function
End Class

Public Enum StmtKind
    Query
    Dml
    Ddl
    SelectInto
    Ignore
    BeginTran
    CommitTran
    RollbackTran
    IfCond
    ElseBranch
End Enum

Public Class StmtPlan
    Public Kind As StmtKind
    Public Sql As String
    Public CurCmd As Integer
    Public IntoSchema As String
    Public IntoTable As String
    Public Vars As New List(Of String)
End Class

Public Module TSql
    ReadOnly StartWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "DROP", "CREATE", "ALTER", "TRUNCATE", "DECLARE", "SET", "USE", "IF",
        "ELSE", "BEGIN", "END", "COMMIT", "ROLLBACK", "SAVE", "EXEC", "EXECUTE", "PRINT", "WHILE", "RETURN"}
    ReadOnly ReservedWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "WHERE", "ON", "INNER", "LEFT", "RIGHT", "FULL", "CROSS", "JOIN", "OUTER", "GROUP", "ORDER", "UNION", "SET",
        "VALUES", "SELECT", "HAVING", "LIMIT", "AS", "WITH", "EXCEPT", "INTERSECT", "INTO", "FROM", "AND", "OR", "NOT",
        "IS", "NULL", "END", "CASE", "WHEN", "THEN", "ELSE", "ASC", "DESC", "IN", "LIKE", "BETWEEN", "EXISTS", "BY",
        "DISTINCT", "TOP", "ALL", "USING", "NATURAL"}

    Public Function Reserved(k As Tok) As Boolean
        Return k.Kind = TK.Word AndAlso ReservedWords.Contains(k.Text)
    End Function

    Public Function W(text As String) As Tok
        Return New Tok(TK.Word, text)
    End Function
    Public Function QW(text As String) As Tok
        Return New Tok(TK.QWord, text)
    End Function
    Public Function OpT(text As String) As Tok
        Return New Tok(TK.Op, text)
    End Function

    ' "t" text, "n" number, "d" date, "" unknown, from a declared column type (T-SQL name, with or without our T_ prefix)
    Public Function Category(decl As String) As String
        Dim d = If(decl, "").ToUpperInvariant()
        If d.StartsWith("T_") Then d = d.Substring(2)
        If d = "" Then Return ""
        If d.Contains("CHAR") OrElse d.Contains("TEXT") OrElse d.Contains("CLOB") OrElse d.StartsWith("SYSNAME") OrElse
           d.StartsWith("UNIQUEIDENTIFIER") OrElse d.StartsWith("XML") Then Return "t"
        If d.StartsWith("DATE") OrElse d.StartsWith("SMALLDATE") OrElse d.StartsWith("TIME") Then Return "d"
        If d.Contains("BINARY") OrElse d.StartsWith("IMAGE") OrElse d.StartsWith("BLOB") Then Return ""
        Return "n"
    End Function

    Public Function Tokenize(s As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = s.Length
        While i < n
            Dim c = s(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
                While i < n AndAlso s(i) <> vbLf(0) : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
                Dim depth = 0
                Do
                    If i + 1 < n AndAlso s(i) = "/"c AndAlso s(i + 1) = "*"c Then
                        depth += 1 : i += 2
                    ElseIf i + 1 < n AndAlso s(i) = "*"c AndAlso s(i + 1) = "/"c Then
                        depth -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While depth > 0 AndAlso i < n
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                r.Add(New Tok(TK.Str, Quoted(s, i, "'"c)))
            ElseIf c = "["c OrElse c = """"c Then
                r.Add(New Tok(TK.QWord, Quoted(s, i, If(c = "["c, "]"c, """"c))))
            ElseIf c = "0"c AndAlso i + 1 < n AndAlso (s(i + 1) = "x"c OrElse s(i + 1) = "X"c) Then
                Dim st = i + 2
                i = st
                While i < n AndAlso Uri.IsHexDigit(s(i)) : i += 1 : End While
                r.Add(New Tok(TK.Hex, s.Substring(st, i - st)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(s(i + 1))) Then
                Dim m = Regex.Match(s.Substring(i, Math.Min(64, n - i)), "^\d*\.?\d*([eE][+-]?\d+)?")
                r.Add(New Tok(TK.Num, m.Value))
                i += m.Length
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                Dim st = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_@#$".IndexOf(s(i)) >= 0) : i += 1 : End While
                Dim word = s.Substring(st, i - st)
                r.Add(New Tok(If(c = "@"c, TK.Var, TK.Word), word))
            Else
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" Then
                    r.Add(OpT(two)) : i += 2
                ElseIf two = "!<" OrElse two = "!>" Then
                    r.Add(OpT(If(two = "!<", ">=", "<="))) : i += 2
                Else
                    r.Add(OpT(c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    ' Reads a quoted token starting at s(i) (the opening quote); a doubled closing quote is an escaped one.
    Private Function Quoted(s As String, ByRef i As Integer, close As Char) As String
        Dim sb As New StringBuilder()
        i += 1
        Do
            If i >= s.Length Then Throw New TSqlException("Unclosed quotation mark after the character string '" & sb.ToString() & "'.", 105)
            If s(i) = close Then
                If i + 1 < s.Length AndAlso s(i + 1) = close Then
                    sb.Append(close) : i += 2
                Else
                    i += 1 : Exit Do
                End If
            Else
                sb.Append(s(i)) : i += 1
            End If
        Loop
        Return sb.ToString()
    End Function

    ' Splits a batch into statements: at ';' and at statement keywords outside parentheses.
    Public Function Split(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim parts As New List(Of List(Of Tok)), cur As New List(Of Tok)
        Dim depth = 0, caseDepth = 0, bodySeen = False
        For Each k In toks
            If k.IsOp("(") Then depth += 1
            If k.IsOp(")") Then depth -= 1
            If k.IsOp(";") AndAlso depth = 0 Then
                If cur.Count > 0 Then parts.Add(cur)
                cur = New List(Of Tok) : caseDepth = 0 : bodySeen = False
                Continue For
            End If
            If depth = 0 AndAlso k.Kind = TK.Word Then
                Dim w = k.Text.ToUpperInvariant()
                Dim cut = cur.Count > 0 AndAlso StartWords.Contains(w)
                Dim first = If(cur.Count > 0, cur(0).Text.ToUpperInvariant(), "")
                Dim prev = If(cur.Count > 0, cur(cur.Count - 1), Nothing)
                If w = "CASE" Then caseDepth += 1
                If (w = "END" OrElse w = "ELSE") AndAlso caseDepth > 0 Then
                    cut = False
                    If w = "END" Then caseDepth -= 1
                End If
                If w = "VALUES" Then bodySeen = True
                If w = "SELECT" AndAlso prev IsNot Nothing AndAlso (prev.IsW("UNION") OrElse prev.IsW("ALL") OrElse prev.IsW("EXCEPT") OrElse prev.IsW("INTERSECT")) Then cut = False
                If w = "SELECT" AndAlso first = "INSERT" AndAlso Not bodySeen Then
                    cut = False : bodySeen = True
                End If
                If w = "SET" AndAlso first = "UPDATE" AndAlso Not bodySeen Then
                    cut = False : bodySeen = True
                End If
                If (w = "UPDATE" OrElse w = "DELETE") AndAlso prev IsNot Nothing AndAlso prev.IsW("ON") Then cut = False
                If cut Then
                    parts.Add(cur)
                    cur = New List(Of Tok) : caseDepth = If(w = "CASE", 1, 0) : bodySeen = False
                End If
            End If
            cur.Add(k)
        Next
        If cur.Count > 0 Then parts.Add(cur)
        Return parts
    End Function

    Public Function Render(toks As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder()
        Dim prev As Tok = Nothing
        For Each k In toks
            If prev IsNot Nothing AndAlso Not (k.Kind = TK.Op AndAlso (k.Text = "." OrElse k.Text = "," OrElse k.Text = ")")) AndAlso
               Not (prev.Kind = TK.Op AndAlso (prev.Text = "." OrElse prev.Text = "(")) AndAlso
               Not (k.IsOp("(") AndAlso prev.Kind = TK.Word AndAlso Not Reserved(prev)) Then sb.Append(" "c)
            sb.Append(k.Render())
            prev = k
        Next
        Return sb.ToString()
    End Function

    ' The image-chunk batches: DECLARE @p varbinary(16) SELECT @p = TEXTPTR(col) FROM t WHERE ... UPDATETEXT|READTEXT t.col @p a b [data]
    ReadOnly TextPtrBatch As New Regex("^\s*DECLARE\s+(@\w+)\s+(?:var)?binary\s*\(\s*\d+\s*\)\s*;?\s*SELECT\s+\1\s*=\s*TEXTPTR\s*\(\s*(?<col>[^)\s]+)\s*\)\s*" &
        "FROM\s+(?<tbl>\S+)\s+WHERE\s+(?<where>.+?)\s*;?\s*(?<op>UPDATETEXT|READTEXT)\s+\S+\s+\1\s+(?<a>\S+)\s+(?<b>\S+)(?:\s+(?<data>\S+))?\s*;?\s*$",
        RegexOptions.IgnoreCase Or RegexOptions.Singleline)

    ' Turns such a batch into an ordinary T-SQL statement using the stand-in's blob functions; other text is returned as is.
    Public Function RewriteTextPtr(text As String) As String
        Dim m = TextPtrBatch.Match(text)
        If Not m.Success Then Return text
        Dim col = m.Groups("col").Value, tbl = m.Groups("tbl").Value, where = m.Groups("where").Value
        If m.Groups("op").Value.ToUpperInvariant() = "READTEXT" Then
            Return "SELECT TOP 1 tsql_readtext(" & col & ", " & m.Groups("a").Value & ", " & m.Groups("b").Value & ") AS " & col &
                   " FROM " & tbl & " WHERE " & where
        End If
        Dim data = If(m.Groups("data").Success, m.Groups("data").Value, "NULL")
        Return "UPDATE " & tbl & " SET " & col & " = tsql_updatetext(" & col & ", " & m.Groups("a").Value & ", " & m.Groups("b").Value &
               ", " & data & ") WHERE " & where
    End Function
End Module

' Rewrites the statements of one batch (the ? placeholders are numbered across the whole batch).
Public Class Rewriter
    Private ReadOnly ctx As SqlEngine
    Private ReadOnly params As List(Of SqlParam)
    Private qmarks As Integer
    Private t As List(Of Tok)
    Private refs As List(Of String())
    Private exprNo As Integer

    Public Sub New(ctx As SqlEngine, params As List(Of SqlParam))
        Me.ctx = ctx
        Me.params = params
    End Sub

    Public Function Rewrite(part As List(Of Tok)) As StmtPlan
        t = New List(Of Tok)(part)
        refs = Nothing
        exprNo = 0
        Dim plan As New StmtPlan With {.Kind = StmtKind.Ddl}
        Dim first = If(t(0).Kind = TK.Word, t(0).Text.ToUpperInvariant(), "")
        Select Case first
            ' A SET, USE, PRINT or SAVE statement is dropped without effect here, unlike SQL
            ' Server, which applies the SET option, switches the current database, sends the PRINT
            ' message to the client, or creates a savepoint.
            Case "SET", "USE", "PRINT", "END", "SAVE"
                plan.Kind = StmtKind.Ignore : Return plan
            Case "BEGIN"
                ' BEGIN TRAN starts a transaction, and any other BEGIN is dropped as a block
                ' opener. A BEGIN...END block is therefore not treated as one unit the way SQL
                ' Server treats it.
                plan.Kind = If(t.Count > 1 AndAlso (t(1).IsW("TRAN") OrElse t(1).IsW("TRANSACTION")), StmtKind.BeginTran, StmtKind.Ignore)
                Return plan
            Case "COMMIT"
                plan.Kind = StmtKind.CommitTran : Return plan
            Case "ROLLBACK"
                plan.Kind = StmtKind.RollbackTran : Return plan
            Case "ELSE"
                plan.Kind = StmtKind.ElseBranch : Return plan
            Case "IF", "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "TRUNCATE"
            Case Else
                ' DECLARE, EXEC, WHILE, RETURN, ALTER and any other statement not listed above
                ' fail here with error 102. SQL Server runs them.
                Throw New TSqlException("Incorrect syntax near '" & t(0).Text & "' (statement not supported by the SQL Server stand-in).")
        End Select
        Names()
        Functions()
        Concat()
        Select Case first
            Case "IF"
                t.RemoveAt(0)
                plan.Kind = StmtKind.IfCond
            Case "SELECT"
                SelectStmt(plan)
            Case "INSERT"
                If t.Count > 1 AndAlso Not t(1).IsW("INTO") Then t.Insert(1, W("INTO"))
                plan.Kind = StmtKind.Dml : plan.CurCmd = &HC3
            Case "DELETE"
                If t.Count > 1 AndAlso Not t(1).IsW("FROM") Then t.Insert(1, W("FROM"))
                plan.Kind = StmtKind.Dml : plan.CurCmd = &HC4
            Case "UPDATE"
                UpdateStmt()
                plan.Kind = StmtKind.Dml : plan.CurCmd = &HC5
            Case "TRUNCATE"
                ' TRUNCATE TABLE becomes a plain DELETE FROM. The identity counter is therefore
                ' not reset, unlike SQL Server, where TRUNCATE TABLE restarts the identity at its
                ' seed.
                t.RemoveRange(0, Math.Min(2, t.Count))
                t.InsertRange(0, {W("DELETE"), W("FROM")})
            Case "CREATE"
                CreateStmt()
        End Select
        Tops()
        plan.Sql = Render(t)
        If plan.Kind = StmtKind.IfCond Then plan.Sql = "SELECT CASE WHEN " & plan.Sql & " THEN 1 ELSE 0 END"
        plan.Vars = t.Where(Function(k) k.Kind = TK.Var).Select(Function(k) k.Text).Distinct().ToList()
        Return plan
    End Function

    ' ---- token helpers
    Private Function Close(i As Integer) As Integer
        Dim lvl = 0
        For j = i To t.Count - 1
            If t(j).IsOp("(") Then lvl += 1
            If t(j).IsOp(")") Then
                lvl -= 1
                If lvl = 0 Then Return j
            End If
        Next
        Throw New TSqlException("Incorrect syntax: missing ')'.")
    End Function

    Private Function Open(j As Integer) As Integer
        Dim lvl = 0
        For i = j To 0 Step -1
            If t(i).IsOp(")") Then lvl += 1
            If t(i).IsOp("(") Then
                lvl -= 1
                If lvl = 0 Then Return i
            End If
        Next
        Return -1
    End Function

    ' Comma-separated ranges [start, end) at the outer level of t(a .. e-1).
    Private Function Ranges(a As Integer, e As Integer) As List(Of Integer())
        Dim r As New List(Of Integer()), lvl = 0, st = a
        If a >= e Then Return r
        For i = a To e - 1
            If t(i).IsOp("(") Then lvl += 1
            If t(i).IsOp(")") Then lvl -= 1
            If lvl = 0 AndAlso t(i).IsOp(",") Then
                r.Add({st, i}) : st = i + 1
            End If
        Next
        r.Add({st, e})
        Return r
    End Function

    ' First index >= from, outside parentheses, whose token is one of the words.
    Private Function FindTop(from As Integer, ParamArray words As String()) As Integer
        Dim lvl = 0
        For i = 0 To t.Count - 1
            If t(i).IsOp("(") Then lvl += 1
            If t(i).IsOp(")") Then lvl -= 1
            If i >= from AndAlso lvl = 0 AndAlso words.Any(AddressOf t(i).IsW) Then Return i
        Next
        Return -1
    End Function

    Private Function SkipName(p As Integer) As Integer
        p += 1
        While p + 1 < t.Count AndAlso t(p).IsOp(".") AndAlso t(p + 1).IsName
            p += 2
        End While
        Return p
    End Function

    ' ---- names: db.dbo.t, dbo.t, #temp, ?, @vars, OBJECT_ID('...')
    Private Sub Names()
        Dim r As New List(Of Tok), i = 0
        While i < t.Count
            Dim k = t(i)
            Dim afterDot = r.Count > 0 AndAlso r(r.Count - 1).IsOp(".")
            If k.IsName AndAlso Not afterDot AndAlso i + 3 < t.Count AndAlso t(i + 1).IsOp(".") Then
                Dim tbl = If(t(i + 2).IsOp("."), i + 3, If(IsDbo(t(i + 2)) AndAlso i + 4 < t.Count AndAlso t(i + 3).IsOp("."), i + 4, -1))
                Dim dbAlias = If(tbl > 0, ctx.DatabaseAlias(k.Text), Nothing)
                If dbAlias IsNot Nothing Then
                    r.Add(QW(dbAlias)) : r.Add(OpT(".")) : i = tbl
                    Continue While
                End If
            End If
            If IsDbo(k) AndAlso Not afterDot AndAlso i + 1 < t.Count AndAlso t(i + 1).IsOp(".") Then
                i += 2
                Continue While
            End If
            If k.Kind = TK.Word AndAlso k.Text.StartsWith("#") Then
                If Not afterDot Then r.Add(W("temp")) : r.Add(OpT("."))
                r.Add(QW(k.Text))
            ElseIf k.IsOp("?") Then
                r.Add(New Tok(TK.Var, "@__p" & qmarks)) : qmarks += 1
            ElseIf k.Kind = TK.Var Then
                r.Add(New Tok(TK.Var, k.Text.ToLowerInvariant()))
            ElseIf k.IsW("OBJECT_ID") AndAlso i + 3 < t.Count AndAlso t(i + 2).Kind = TK.Str AndAlso t(i + 3).IsOp(")") Then
                r.Add(New Tok(TK.Raw, ObjectId(t(i + 2).Text)))
                i += 4
                Continue While
            Else
                r.Add(k)
            End If
            i += 1
        End While
        t = r
    End Sub

    Private Shared Function IsDbo(k As Tok) As Boolean
        Return k.IsName AndAlso String.Equals(k.Text, "dbo", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function ObjectId(name As String) As String
        Dim parts = name.Replace("[", "").Replace("]", "").Split("."c)
        Dim table = parts(parts.Length - 1)
        Dim schema = If(table.StartsWith("#"), "temp", If(parts.Length >= 3, ctx.DatabaseAlias(parts(0)), "main"))
        ' OBJECT_ID('name') gives 1 when a table or view of that name exists and NULL otherwise.
        ' SQL Server instead returns the object's integer id, so only tests such as IS NULL or IS
        ' NOT NULL behave the same.
        Return "(SELECT 1 FROM [" & If(schema, "main") & "].sqlite_master WHERE type IN ('table','view') AND name = '" &
               table.Replace("'", "''") & "' COLLATE NOCASE)"
    End Function

    ' ---- functions: isnull, len, left, right, substring, getdate, dateadd/datediff, convert, cast, ...
    Private Sub Functions()
        For i = t.Count - 1 To 0 Step -1
            If t(i).IsW("CURRENT_TIMESTAMP") Then t(i) = New Tok(TK.Raw, "getdate()")
            If t(i).Kind <> TK.Word OrElse i + 1 >= t.Count OrElse Not t(i + 1).IsOp("(") Then Continue For
            Dim nm = t(i).Text.ToUpperInvariant()
            Select Case nm
                Case "ISNULL" : t(i) = W("ifnull")
                Case "LEN" : t(i) = W("tsql_len")
                Case "LEFT" : t(i) = W("tsql_left")
                Case "RIGHT" : t(i) = W("tsql_right")
                Case "SUBSTRING" : t(i) = W("substr")
                Case "GETDATE", "SYSDATETIME" : t(i) = W("getdate")
                Case "YEAR", "MONTH", "DAY", "ISNUMERIC", "DATALENGTH", "CHARINDEX", "SPACE" : t(i) = W(nm.ToLowerInvariant())
                Case "DATEADD", "DATEDIFF"
                    t(i) = W(nm.ToLowerInvariant())
                    If i + 2 < t.Count AndAlso t(i + 2).Kind = TK.Word Then t(i + 2) = New Tok(TK.Str, t(i + 2).Text.ToLowerInvariant())
                Case "CONVERT"
                    Dim arg = Ranges(i + 2, Close(i + 1))(0)
                    Dim ty = New Tok(TK.Str, Render(t.GetRange(arg(0), arg(1) - arg(0))).Replace(" ", ""))
                    t.RemoveRange(arg(0), arg(1) - arg(0))
                    t.Insert(arg(0), ty)
                    t(i) = W("tsql_convert")
                Case "CAST"
                    Dim c = Close(i + 1), asAt = -1, lvl = 0
                    For j = i + 2 To c - 1
                        If t(j).IsOp("(") Then lvl += 1
                        If t(j).IsOp(")") Then lvl -= 1
                        If lvl = 0 AndAlso t(j).IsW("AS") Then asAt = j
                    Next
                    If asAt < 0 Then Throw New TSqlException("Incorrect syntax near 'CAST'.")
                    Dim nt As New List(Of Tok) From {W("tsql_convert"), OpT("("), New Tok(TK.Str, Render(t.GetRange(asAt + 1, c - asAt - 1)).Replace(" ", "")), OpT(",")}
                    nt.AddRange(t.GetRange(i + 2, asAt - i - 2))
                    nt.Add(OpT(")"))
                    t.RemoveRange(i, c - i + 1)
                    t.InsertRange(i, nt)
            End Select
        Next
    End Sub

    ' ---- string +: becomes || when an operand is text (literal, text column, text function)
    Private Sub Concat()
        For i = 1 To t.Count - 2
            If t(i).IsOp("+") AndAlso OperandEnd(t(i - 1)) Then
                ' When neither operand can be typed as text, '+' is left as it is, and SQLite then
                ' adds the operands as numbers. SQL Server would concatenate two string operands,
                ' for example an untyped column or an expression of unknown type.
                If LeftType(i - 1) = "t" OrElse RightType(i + 1) = "t" Then t(i) = OpT("||")
            End If
        Next
    End Sub

    Private Function OperandEnd(k As Tok) As Boolean
        Return k.IsOp(")") OrElse (k.Kind <> TK.Op AndAlso Not (Reserved(k) AndAlso Not k.IsW("END")))
    End Function

    Private Function LeftType(j As Integer) As String
        Dim k = t(j)
        Select Case k.Kind
            Case TK.Str : Return "t"
            Case TK.Num, TK.Hex : Return "n"
            Case TK.Var : Return VarType(k.Text)
            Case TK.Op
                If Not k.IsOp(")") Then Return ""
                Dim o = Open(j)
                If o > 0 AndAlso t(o - 1).Kind = TK.Word AndAlso Not Reserved(t(o - 1)) Then Return FuncType(o - 1)
                Return If(o >= 0, ExprType(o + 1, j), "")
            Case TK.Word, TK.QWord
                If k.IsW("END") Then
                    Dim lvl = 0
                    For c = j To 0 Step -1
                        If t(c).IsW("END") Then lvl += 1
                        If t(c).IsW("CASE") Then
                            lvl -= 1
                            If lvl = 0 Then Return CaseType(c, j)
                        End If
                    Next
                    Return ""
                End If
                If j >= 2 AndAlso t(j - 1).IsOp(".") Then Return ColType(t(j - 2).Text, k.Text)
                Return ColType(Nothing, k.Text)
        End Select
        Return ""
    End Function

    Private Function RightType(j As Integer) As String
        If j >= t.Count Then Return ""
        Dim k = t(j)
        Select Case k.Kind
            Case TK.Str : Return "t"
            Case TK.Num, TK.Hex : Return "n"
            Case TK.Var : Return VarType(k.Text)
            Case TK.Op
                If k.IsOp("(") Then Return ExprType(j + 1, Close(j))
                If k.IsOp("-") OrElse k.IsOp("+") Then Return "n"
            Case TK.Word, TK.QWord
                If k.IsW("CASE") Then
                    Dim lvl = 0
                    For e = j To t.Count - 1
                        If t(e).IsW("CASE") Then lvl += 1
                        If t(e).IsW("END") Then
                            lvl -= 1
                            If lvl = 0 Then Return CaseType(j, e)
                        End If
                    Next
                    Return ""
                End If
                If j + 1 < t.Count AndAlso t(j + 1).IsOp("(") Then Return FuncType(j)
                If j + 2 < t.Count AndAlso t(j + 1).IsOp(".") Then
                    If j + 4 < t.Count AndAlso t(j + 3).IsOp(".") Then Return ColType(t(j + 2).Text, t(j + 4).Text)
                    Return ColType(k.Text, t(j + 2).Text)
                End If
                Return ColType(Nothing, k.Text)
        End Select
        Return ""
    End Function

    ' Type of the expression t(a .. e-1): text if any operand is text.
    Private Function ExprType(a As Integer, e As Integer) As String
        If a < e AndAlso t(a).IsW("SELECT") Then
            a += 1
            Dim lvl0 = 0
            For i = a To e - 1
                If t(i).IsOp("(") Then lvl0 += 1
                If t(i).IsOp(")") Then lvl0 -= 1
                If lvl0 = 0 AndAlso (t(i).IsOp(",") OrElse t(i).IsW("FROM")) Then
                    e = i : Exit For
                End If
            Next
        End If
        Dim res = "", lvl = 0, start = True
        For i = a To e - 1
            If lvl = 0 AndAlso start Then
                Dim ty = RightType(i)
                If ty = "t" Then Return "t"
                If ty <> "" Then res = ty
                start = False
            End If
            If t(i).IsOp("(") Then
                lvl += 1
            ElseIf t(i).IsOp(")") Then
                lvl -= 1
            ElseIf lvl = 0 AndAlso t(i).Kind = TK.Op AndAlso "+-*/%||".Contains(t(i).Text) Then
                start = True
            End If
        Next
        Return res
    End Function

    Private Function CaseType(c As Integer, e As Integer) As String
        Dim res = "", lvl = 0
        For i = c + 1 To e - 1
            If t(i).IsOp("(") OrElse t(i).IsW("CASE") Then lvl += 1
            If t(i).IsOp(")") OrElse t(i).IsW("END") Then lvl -= 1
            If lvl = 0 AndAlso (t(i).IsW("THEN") OrElse t(i).IsW("ELSE")) Then
                Dim ty = RightType(i + 1)
                If ty = "t" Then Return "t"
                If ty <> "" Then res = ty
            End If
        Next
        Return res
    End Function

    Private Function FuncType(f As Integer) As String
        Select Case t(f).Text.ToLowerInvariant()
            Case "rtrim", "ltrim", "trim", "upper", "lower", "substr", "tsql_left", "tsql_right", "replace", "char", "nchar",
                 "space", "str", "replicate", "reverse", "stuff", "concat", "quotename", "format"
                Return "t"
            Case "tsql_convert"
                Return Category(t(f + 2).Text)
            Case "ifnull", "coalesce", "nullif", "min", "max", "iif"
                Dim res = ""
                For Each r In Ranges(f + 2, Close(f + 1))
                    Dim ty = ExprType(r(0), r(1))
                    If ty = "t" Then Return "t"
                    If ty <> "" Then res = ty
                Next
                Return res
            Case "getdate", "dateadd"
                Return "d"
            Case "tsql_len", "count", "sum", "avg", "abs", "round", "charindex", "datalength", "year", "month", "day",
                 "datediff", "isnumeric", "floor", "ceiling", "power", "sign", "length", "instr"
                Return "n"
        End Select
        Return ""
    End Function

    Private Function VarType(name As String) As String
        If params Is Nothing Then Return ""
        Dim v As Object = Nothing
        If name.StartsWith("@__p") Then
            Dim n = Integer.Parse(name.Substring(4))
            If n < params.Count Then v = params(n).Value
        Else
            v = params.Where(Function(p) SqlEngine.ParamKey(p.Name) = name).Select(Function(p) p.Value).FirstOrDefault()
        End If
        Return If(TypeOf v Is String, "t", If(TypeOf v Is Long OrElse TypeOf v Is Double, "n", ""))
    End Function

    ' Tables named in the statement: {schema or Nothing, table, alias}.
    Private Function TableRefs() As List(Of String())
        If refs IsNot Nothing Then Return refs
        refs = New List(Of String())
        For i = 0 To t.Count - 2
            If Not (t(i).IsW("FROM") OrElse t(i).IsW("JOIN") OrElse t(i).IsW("UPDATE") OrElse t(i).IsW("INTO")) OrElse Not t(i + 1).IsName Then Continue For
            Dim p = i + 1, schema As String = Nothing, table = t(p).Text
            If p + 2 < t.Count AndAlso t(p + 1).IsOp(".") AndAlso t(p + 2).IsName Then
                schema = table : table = t(p + 2).Text : p += 2
            End If
            p += 1
            If p < t.Count AndAlso t(p).IsW("AS") Then p += 1
            refs.Add({schema, table, If(p < t.Count AndAlso t(p).IsName AndAlso Not Reserved(t(p)), t(p).Text, table)})
        Next
        Return refs
    End Function

    Private Function ColType(qual As String, col As String) As String
        For Each r In TableRefs()
            If qual Is Nothing OrElse String.Equals(qual, r(2), StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(qual, r(1), StringComparison.OrdinalIgnoreCase) Then
                Dim decl As String = Nothing
                If ctx.ColumnTypes(r(0), r(1)).TryGetValue(col, decl) Then Return Category(decl)
            End If
        Next
        Return ""
    End Function

    ' ---- SELECT: INTO target, names for the result columns
    Private Sub SelectStmt(plan As StmtPlan)
        plan.Kind = StmtKind.Query : plan.CurCmd = &HC1
        Dim a = 1
        If a < t.Count AndAlso (t(a).IsW("DISTINCT") OrElse t(a).IsW("ALL")) Then a += 1
        If a + 1 < t.Count AndAlso t(a).IsW("TOP") Then
            a = If(t(a + 1).IsOp("("), Close(a + 1) + 1, a + 2)
            If a < t.Count AndAlso t(a).IsW("PERCENT") Then a += 1
            If a + 1 < t.Count AndAlso t(a).IsW("WITH") AndAlso t(a + 1).IsW("TIES") Then a += 2
        End If
        Dim b = FindTop(a, "FROM", "INTO", "WHERE", "GROUP", "ORDER", "UNION", "EXCEPT", "INTERSECT", "HAVING")
        If b < 0 Then b = t.Count
        If b < t.Count AndAlso t(b).IsW("INTO") Then
            Dim e = SkipName(b + 1)
            Dim target = t.GetRange(b + 1, e - b - 1).Where(Function(k) k.IsName).ToList()
            plan.Kind = StmtKind.SelectInto : plan.CurCmd = &HC3
            plan.IntoTable = target.Last().Text
            plan.IntoSchema = If(target.Count >= 2, target(0).Text, "main")
            t.RemoveRange(b, e - b)
        End If
        Dim items = Ranges(a, b)
        For n = items.Count - 1 To 0 Step -1
            NameItem(items(n)(0), items(n)(1))
        Next
    End Sub

    ' Gives a select-list item an explicit name: its alias, the bare column name, or __eN (sent as an empty name).
    Private Sub NameItem(a As Integer, e As Integer)
        Dim n = e - a
        If n <= 0 OrElse t(e - 1).IsOp("*") Then Return
        Dim last = t(e - 1)
        If n >= 3 AndAlso t(a).IsName AndAlso t(a + 1).IsOp("=") Then
            Dim nm = t(a).Text
            t.RemoveRange(a, 2)
            t.InsertRange(e - 2, {W("AS"), QW(nm)})
            Return
        End If
        If n >= 2 AndAlso Not t(e - 2).IsOp(".") Then
            If last.Kind = TK.Str AndAlso t(e - 2).IsW("AS") Then
                t(e - 1) = QW(last.Text) : Return
            End If
            If last.Kind = TK.QWord OrElse (last.Kind = TK.Word AndAlso Not Reserved(last)) Then
                If t(e - 2).IsW("AS") OrElse OperandEnd(t(e - 2)) Then Return
            End If
        End If
        Dim isRef = n Mod 2 = 1
        For i = a To e - 1
            isRef = isRef AndAlso If((i - a) Mod 2 = 0, t(i).IsName AndAlso Not Reserved(t(i)), t(i).IsOp("."))
        Next
        Dim name = If(isRef, last.Text, "__e" & exprNo)
        If Not isRef Then exprNo += 1
        t.InsertRange(e, {W("AS"), QW(name)})
    End Sub

    ' ---- TOP n -> LIMIT n (a TOP inside a UNION branch wraps the branch in a subquery)
    Private Sub Tops()
        For s = t.Count - 1 To 0 Step -1
            If Not t(s).IsW("SELECT") Then Continue For
            Dim p = s + 1
            If p < t.Count AndAlso (t(p).IsW("DISTINCT") OrElse t(p).IsW("ALL")) Then p += 1
            If p + 1 >= t.Count OrElse Not t(p).IsW("TOP") Then Continue For
            Dim q = p + 1, count As List(Of Tok)
            If t(q).IsOp("(") Then
                Dim c = Close(q)
                count = t.GetRange(q, c - q + 1) : q = c + 1
            Else
                count = New List(Of Tok) From {t(q)} : q += 1
            End If
            ' TOP ... PERCENT is rejected here, though SQL Server supports it.
            If q < t.Count AndAlso t(q).IsW("PERCENT") Then Throw New TSqlException("TOP ... PERCENT is not supported by the SQL Server stand-in.", 50000)
            ' WITH TIES is dropped, so the statement becomes a plain LIMIT and returns no extra
            ' tied rows. SQL Server returns every row that ties with the last one on the ORDER BY.
            If q + 1 < t.Count AndAlso t(q).IsW("WITH") AndAlso t(q + 1).IsW("TIES") Then q += 2
            t.RemoveRange(p, q - p)
            Dim st = 0, en = t.Count, lvl = 0
            For j = s - 1 To 0 Step -1
                If t(j).IsOp(")") Then lvl += 1
                If t(j).IsOp("(") Then
                    If lvl = 0 Then st = j + 1 : Exit For
                    lvl -= 1
                End If
            Next
            lvl = 0
            Dim ops As New List(Of Integer), orderAt = -1
            For j = st To t.Count - 1
                If t(j).IsOp("(") Then lvl += 1
                If t(j).IsOp(")") Then
                    If lvl = 0 Then en = j : Exit For
                    lvl -= 1
                End If
                If lvl = 0 AndAlso (t(j).IsW("UNION") OrElse t(j).IsW("EXCEPT") OrElse t(j).IsW("INTERSECT")) Then ops.Add(j)
                If lvl = 0 AndAlso j > s AndAlso orderAt < 0 AndAlso t(j).IsW("ORDER") Then orderAt = j
            Next
            Dim lim As New List(Of Tok) From {W("LIMIT")}
            lim.AddRange(count)
            If ops.Count = 0 Then
                t.InsertRange(en, lim)
            Else
                Dim sel = s
                Dim be = ops.Where(Function(o) o > sel).DefaultIfEmpty(If(orderAt > 0, orderAt, en)).First()
                lim.Add(OpT(")"))
                t.InsertRange(be, lim)
                t.InsertRange(s, {W("SELECT"), OpT("*"), W("FROM"), OpT("(")})
            End If
        Next
    End Sub

    ' ---- UPDATE: a.x = ... -> x = ...; UPDATE a SET ... FROM T a JOIN U b ON c -> UPDATE T AS a SET ... FROM U b WHERE c
    Private Sub UpdateStmt()
        Dim setAt = FindTop(0, "SET")
        If setAt < 0 Then Return
        Dim assignEnd = FindTop(setAt, "FROM", "WHERE")
        For Each r In Ranges(setAt + 1, If(assignEnd < 0, t.Count, assignEnd)).AsEnumerable().Reverse()
            Dim a = r(0)
            While a + 3 < t.Count AndAlso t(a).IsName AndAlso t(a + 1).IsOp(".") AndAlso t(a + 2).IsName AndAlso (t(a + 3).IsOp("=") OrElse t(a + 3).IsOp("."))
                t.RemoveRange(a, 2)
            End While
        Next
        Dim fromAt = FindTop(setAt, "FROM")
        If fromAt < 0 Then Return
        Dim whereAt = FindTop(fromAt, "WHERE")
        Dim srcEnd = If(whereAt >= 0, whereAt, t.Count)
        Dim target = t(1).Text
        Dim p = SkipName(fromAt + 1)
        Dim nameToks = t.GetRange(fromAt + 1, p - fromAt - 1)
        If p < srcEnd AndAlso t(p).IsW("AS") Then p += 1
        Dim aliasTok As Tok = Nothing
        If p < srcEnd AndAlso t(p).IsName AndAlso Not Reserved(t(p)) Then
            aliasTok = t(p) : p += 1
        End If
        Dim table = nameToks.Last().Text
        If Not (String.Equals(target, table, StringComparison.OrdinalIgnoreCase) OrElse
                (aliasTok IsNot Nothing AndAlso String.Equals(target, aliasTok.Text, StringComparison.OrdinalIgnoreCase))) Then Return
        Dim rest = t.GetRange(p, srcEnd - p)
        Dim cond As List(Of Tok) = Nothing
        Dim k = 0
        While k < rest.Count AndAlso (rest(k).IsW("INNER") OrElse rest(k).IsW("LEFT") OrElse rest(k).IsW("OUTER") OrElse rest(k).IsW("CROSS"))
            k += 1
        End While
        If k < rest.Count AndAlso rest(k).IsW("JOIN") Then
            rest.RemoveRange(0, k + 1)
            Dim lvl = 0, onAt = -1, condEnd = rest.Count
            For j = 0 To rest.Count - 1
                If rest(j).IsOp("(") Then lvl += 1
                If rest(j).IsOp(")") Then lvl -= 1
                If lvl = 0 AndAlso onAt < 0 AndAlso rest(j).IsW("ON") Then onAt = j
                If lvl = 0 AndAlso onAt >= 0 AndAlso j > onAt AndAlso {"INNER", "LEFT", "RIGHT", "FULL", "CROSS", "JOIN"}.Any(AddressOf rest(j).IsW) Then
                    condEnd = j : Exit For
                End If
            Next
            If onAt >= 0 Then
                cond = rest.GetRange(onAt + 1, condEnd - onAt - 1)
                rest.RemoveRange(onAt, condEnd - onAt)
            End If
        ElseIf rest.Count > 0 AndAlso rest(0).IsOp(",") Then
            rest.RemoveAt(0)
        End If
        Dim where = If(whereAt >= 0, t.GetRange(whereAt + 1, t.Count - whereAt - 1), Nothing)
        Dim nt As New List(Of Tok) From {W("UPDATE")}
        nt.AddRange(nameToks)
        nt.Add(W("AS"))
        nt.Add(If(aliasTok, QW(table)))
        nt.AddRange(t.GetRange(setAt, fromAt - setAt))
        If rest.Count > 0 Then
            nt.Add(W("FROM")) : nt.AddRange(rest)
        End If
        If cond IsNot Nothing OrElse where IsNot Nothing Then nt.Add(W("WHERE"))
        If cond IsNot Nothing Then
            nt.Add(OpT("(")) : nt.AddRange(cond) : nt.Add(OpT(")"))
            If where IsNot Nothing Then nt.Add(W("AND"))
        End If
        If where IsNot Nothing Then
            nt.Add(OpT("(")) : nt.AddRange(where) : nt.Add(OpT(")"))
        End If
        t = nt
    End Sub

    ' ---- CREATE TABLE with T-SQL types (kept as T_type_args so results can be typed)
    Private Sub CreateStmt()
        t.RemoveAll(Function(k) k.IsW("CLUSTERED") OrElse k.IsW("NONCLUSTERED"))
        Dim open = t.FindIndex(Function(k) k.IsOp("("))
        ' Only CREATE TABLE is accepted. CREATE INDEX, VIEW, PROCEDURE and the other CREATE forms
        ' that SQL Server supports fail here with error 50000.
        If Not t(1).IsW("TABLE") OrElse open < 0 Then Throw New TSqlException("Only CREATE TABLE is supported by the SQL Server stand-in.", 50000)
        Dim close = Me.Close(open)
        Dim defs As New List(Of String), pks As New List(Of Integer), identity As String = Nothing
        For Each r In Ranges(open + 1, close)
            Dim seg = t.GetRange(r(0), r(1) - r(0))
            If seg.Count = 0 Then Continue For
            If {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX"}.Any(Function(w) seg(0).IsW(w)) Then
                Dim c = seg.FindIndex(Function(x) x.IsOp(")"))
                If c > 0 Then seg.RemoveRange(c + 1, seg.Count - c - 1)
                If seg.Any(Function(x) x.IsW("PRIMARY")) Then pks.Add(defs.Count)
                defs.Add(Render(seg))
                Continue For
            End If
            Dim p = 2, args As New List(Of String)
            If seg.Count > 2 AndAlso seg(2).IsOp("(") Then
                p = seg.FindIndex(Function(x) x.IsOp(")")) + 1
                args = seg.GetRange(3, p - 4).Where(Function(x) Not x.IsOp(",")).Select(Function(x) x.Text.ToLowerInvariant()).ToList()
            End If
            Dim rest = seg.GetRange(p, seg.Count - p)
            Dim decl = "T_" & seg(1).Text.ToLowerInvariant() & String.Concat(args.Select(Function(x) "_" & x))
            Dim idAt = rest.FindIndex(Function(x) x.IsW("IDENTITY"))
            If idAt >= 0 Then
                ' IDENTITY(seed, increment) loses both arguments: the column becomes SQLite's
                ' INTEGER PRIMARY KEY AUTOINCREMENT, which counts from 1 by 1. SQL Server honours
                ' the declared seed and increment.
                Dim idEnd = If(idAt + 1 < rest.Count AndAlso rest(idAt + 1).IsOp("("), rest.FindIndex(idAt, Function(x) x.IsOp(")")), idAt)
                rest.RemoveRange(idAt, idEnd - idAt + 1)
                Dim pk = rest.FindIndex(Function(x) x.IsW("PRIMARY"))
                If pk >= 0 Then rest.RemoveRange(pk, 2)
                decl = "INTEGER PRIMARY KEY AUTOINCREMENT"
                identity = seg(0).Text
            End If
            ' An explicit COLLATE clause is discarded. Text columns instead get NOCASE on the line
            ' that builds the column definition, so they always compare case-insensitively,
            ' whereas SQL Server uses the collation the column names.
            Dim co = rest.FindIndex(Function(x) x.IsW("COLLATE"))
            If co >= 0 Then rest.RemoveRange(co, 2)
            rest.RemoveAll(Function(x) x.IsW("ROWGUIDCOL"))
            ' SQLite takes a function call as DEFAULT only in parentheses: DEFAULT getdate() -> DEFAULT (getdate())
            Dim df = rest.FindIndex(Function(x) x.IsW("DEFAULT"))
            If df >= 0 AndAlso df + 1 < rest.Count AndAlso (rest(df + 1).Kind = TK.Raw OrElse (df + 2 < rest.Count AndAlso rest(df + 1).Kind = TK.Word AndAlso rest(df + 2).IsOp("("))) Then
                Dim de = If(rest(df + 1).Kind = TK.Raw, df + 1, rest.FindIndex(df + 2, Function(x) x.IsOp(")")))
                rest.Insert(de + 1, New Tok(TK.Raw, ")"))
                rest.Insert(df + 1, New Tok(TK.Raw, "("))
            End If
            defs.Add(seg(0).Render() & " " & decl & If(rest.Count > 0, " " & Render(rest), "") & If(Category(decl) = "t", " COLLATE NOCASE", ""))
        Next
        If identity IsNot Nothing Then
            For Each i In pks.AsEnumerable().Reverse()
                Dim onlyId = Regex.IsMatch(defs(i), "PRIMARY\s+KEY\s*\(\s*\[?" & Regex.Escape(identity) & "\]?(\s+(ASC|DESC))?\s*\)", RegexOptions.IgnoreCase)
                ' In a table with an identity column, a table-level PRIMARY KEY on other columns
                ' is turned into UNIQUE. In SQL Server those columns would stay the primary key
                ' and could not hold NULL; under SQLite's UNIQUE they can.
                If onlyId Then defs.RemoveAt(i) Else defs(i) = Regex.Replace(defs(i), "PRIMARY\s+KEY", "UNIQUE", RegexOptions.IgnoreCase)
            Next
        End If
        Dim head = t.GetRange(0, open)
        t = head
        t.Add(New Tok(TK.Raw, "(" & String.Join(", ", defs) & ")"))
    End Sub
End Class
