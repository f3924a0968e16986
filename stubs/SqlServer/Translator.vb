' Stands in for SQL Server's T-SQL dialect: splits a batch into statements and turns each
' T-SQL statement into SQLite's dialect (functions, TOP, dates, names, '+' on strings, text columns compared with numbers).

Public Class Tok
    ' W word, Q quoted name, S string, N number, P @parameter, O operator, X hex blob,
    ' G parenthesized group (Kids), C CASE ... END (Kids)
    Public Kind As Char, Text As String, Kids As List(Of Tok)
    Sub New(k As Char, t As String, Optional kids As List(Of Tok) = Nothing)
        Kind = k : Text = t : Me.Kids = kids
    End Sub
    Function IsW(ParamArray words() As String) As Boolean
        If Kind <> "W"c Then Return False
        For Each w In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
    Function IsO(s As String) As Boolean
        Return Kind = "O"c AndAlso Text = s
    End Function
    ''' <summary>The name of a word or quoted name.</summary>
    ReadOnly Property Name As String
        Get
            Return If(Kind = "W"c OrElse Kind = "Q"c, Text, Nothing)
        End Get
    End Property
End Class

Public Module Translator
    ' Words that end an operand of '+' (keywords and the like).
    Private ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "AS", "ON", "WHEN", "THEN", "ELSE", "CASE", "IN", "IS", "LIKE",
        "BETWEEN", "ORDER", "BY", "GROUP", "HAVING", "UNION", "ALL", "DISTINCT", "SET", "VALUES", "INTO", "JOIN", "LEFT",
        "RIGHT", "INNER", "OUTER", "CROSS", "FULL", "LIMIT", "OFFSET", "ESCAPE", "COLLATE", "DESC", "ASC", "EXISTS",
        "UPDATE", "DELETE", "INSERT", "TOP", "WITH", "EXCEPT", "INTERSECT", "USING", "RETURNING", "GLOB", "REGEXP", "MATCH"}
    Private ReadOnly SetOptions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "FMTONLY", "NO_BROWSETABLE", "NOCOUNT", "IDENTITY_INSERT", "DATEFORMAT", "LANGUAGE", "ANSI_NULLS", "ANSI_PADDING",
        "ANSI_WARNINGS", "ANSI_NULL_DFLT_ON", "QUOTED_IDENTIFIER", "ARITHABORT", "CONCAT_NULL_YIELDS_NULL", "TEXTSIZE",
        "TRANSACTION", "LOCK_TIMEOUT", "XACT_ABORT", "IMPLICIT_TRANSACTIONS", "DEADLOCK_PRIORITY", "ROWCOUNT",
        "NUMERIC_ROUNDABORT", "CURSOR_CLOSE_ON_COMMIT", "DATEFIRST", "STATISTICS", "SHOWPLAN_ALL", "SHOWPLAN_TEXT"}
    Private ReadOnly StatementStart As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "TRUNCATE", "DECLARE", "EXEC", "EXECUTE", "PRINT", "IF", "BEGIN", "COMMIT", "ROLLBACK"}

    ' ---------- tokens ----------
    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            Dim nx = If(i + 1 < n, sql(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1
                r.Add(New Tok("S"c, Quoted(sql, i, "'"c)))
            ElseIf c = "["c Then
                r.Add(New Tok("Q"c, Quoted(sql, i, "]"c)))
            ElseIf c = """"c Then
                r.Add(New Tok("Q"c, Quoted(sql, i, """"c)))
            ElseIf c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                Dim j = i + 2
                While j < n AndAlso Uri.IsHexDigit(sql(j)) : j += 1 : End While
                r.Add(New Tok("X"c, sql.Substring(i + 2, j - i - 2))) : i = j
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                Dim j = i
                While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : End While
                If j < n AndAlso (sql(j) = "e"c OrElse sql(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(sql(j + 1)) OrElse sql(j + 1) = "-"c OrElse sql(j + 1) = "+"c) Then
                    j += 2
                    While j < n AndAlso Char.IsDigit(sql(j)) : j += 1 : End While
                End If
                r.Add(New Tok("N"c, sql.Substring(i, j - i))) : i = j
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim j = i + 1
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_#$@".IndexOf(sql(j)) >= 0) : j += 1 : End While
                Dim w = sql.Substring(i, j - i)
                If c = "@"c Then r.Add(New Tok("P"c, w.ToLowerInvariant())) Else If c = "#"c Then r.Add(New Tok("Q"c, w)) Else r.Add(New Tok("W"c, w))
                i = j
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "||" OrElse two = "!<" OrElse two = "!>" Then
                    r.Add(New Tok("O"c, two)) : i += 2
                Else
                    r.Add(New Tok("O"c, c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    Private Function Quoted(sql As String, ByRef i As Integer, close As Char) As String
        Dim sb As New StringBuilder
        i += 1
        While i < sql.Length
            If sql(i) = close Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                    sb.Append(close) : i += 2
                Else
                    i += 1 : Exit While
                End If
            Else
                sb.Append(sql(i)) : i += 1
            End If
        End While
        Return sb.ToString()
    End Function

    ''' <summary>Nests parenthesized groups and CASE ... END into G and C tokens.</summary>
    Public Function Tree(toks As List(Of Tok)) As List(Of Tok)
        Dim stack As New Stack(Of List(Of Tok)), cur As New List(Of Tok)
        For Each t In toks
            If t.IsO("(") Then
                stack.Push(cur) : cur = New List(Of Tok)
            ElseIf t.IsO(")") AndAlso stack.Count > 0 Then
                Dim g As New Tok("G"c, "", Cases(cur))
                cur = stack.Pop() : cur.Add(g)
            Else
                cur.Add(t)
            End If
        Next
        While stack.Count > 0
            Dim g As New Tok("G"c, "", Cases(cur))
            cur = stack.Pop() : cur.Add(g)
        End While
        Return Cases(cur)
    End Function

    Private Function Cases(l As List(Of Tok)) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0
        While i < l.Count
            If l(i).IsW("CASE") Then
                Dim depth = 0, j = i
                While j < l.Count
                    If l(j).IsW("CASE") Then depth += 1
                    If l(j).IsW("END") Then depth -= 1 : If depth = 0 Then Exit While
                    j += 1
                End While
                r.Add(New Tok("C"c, "", Cases(l.GetRange(i + 1, Math.Min(j, l.Count) - i - 1))))
                i = j + 1
            Else
                r.Add(l(i)) : i += 1
            End If
        End While
        Return r
    End Function

    Public Function Emit(l As List(Of Tok)) As String
        Dim sb As New StringBuilder
        For k = 0 To l.Count - 1
            Dim t = l(k)
            If k > 0 AndAlso Not t.IsO(".") AndAlso Not l(k - 1).IsO(".") AndAlso Not t.IsO(",") Then sb.Append(" "c)
            Select Case t.Kind
                Case "S"c : sb.Append("'"c).Append(t.Text.Replace("'", "''")).Append("'"c)
                Case "Q"c : sb.Append(""""c).Append(t.Text.Replace("""", """""")).Append(""""c)
                Case "X"c : sb.Append("X'").Append(If(t.Text.Length Mod 2 = 1, "0", "")).Append(t.Text).Append("'"c)
                Case "G"c : sb.Append("("c).Append(Emit(t.Kids)).Append(")"c)
                Case "C"c : sb.Append("CASE ").Append(Emit(t.Kids)).Append(" END")
                Case Else : sb.Append(t.Text)
            End Select
        Next
        Return sb.ToString()
    End Function

    ' ---------- statements ----------
    ''' <summary>Splits a batch (already a tree) into statements at ';' and where a new statement plainly begins.</summary>
    Public Function Split(sql As String) As List(Of List(Of Tok))
        Dim all = Tree(Tokenize(sql))
        Dim res As New List(Of List(Of Tok)), cur As New List(Of Tok)
        For i = 0 To all.Count - 1
            Dim t = all(i)
            If t.IsO(";") Then
                If cur.Count > 0 Then res.Add(cur)
                cur = New List(Of Tok) : Continue For
            End If
            If cur.Count > 0 AndAlso StartsStatement(cur, t, If(i + 1 < all.Count, all(i + 1), Nothing)) Then
                res.Add(cur) : cur = New List(Of Tok)
            End If
            cur.Add(t)
        Next
        If cur.Count > 0 Then res.Add(cur)
        Return res
    End Function

    Private Function StartsStatement(cur As List(Of Tok), t As Tok, nx As Tok) As Boolean
        If t.Kind <> "W"c Then Return False
        Dim prev = cur(cur.Count - 1), first = cur(0)
        If t.IsW("SET") Then Return Not first.IsW("UPDATE") AndAlso nx IsNot Nothing AndAlso nx.Kind = "W"c AndAlso SetOptions.Contains(nx.Text)
        If first.IsW("SET") AndAlso cur.Count > 1 AndAlso SetOptions.Contains(cur(1).Text) AndAlso (t.IsW("SELECT", "WITH") OrElse StatementStart.Contains(t.Text)) Then Return True
        If first.IsW("CREATE", "ALTER") AndAlso cur.Exists(Function(x) x.IsW("PROCEDURE", "PROC", "TRIGGER", "FUNCTION")) Then Return False
        If first.IsW("IF") Then Return False
        If StatementStart.Contains(t.Text) Then
            If prev.IsW("OR", "TABLE", "VIEW", "INDEX") Then Return False
            If t.IsW("BEGIN") AndAlso (nx Is Nothing OrElse Not nx.IsW("TRAN", "TRANSACTION")) Then Return False
            Return True
        End If
        If t.IsW("SELECT") Then
            If prev.IsW("UNION", "ALL", "EXCEPT", "INTERSECT", "AS") Then Return False
            If first.IsW("SELECT", "UPDATE", "DELETE") Then Return True
            If first.IsW("INSERT") Then Return cur.Exists(Function(x) x.IsW("VALUES"))
        End If
        Return False
    End Function

    ' ---------- translation ----------
    ''' <summary>The declared type of a column of the statement's tables (set by the session before Translate).</summary>
    <ThreadStatic> Public ColumnType As Func(Of String, String)

    ''' <summary>Turns one T-SQL statement into SQLite's dialect (in place) and returns it.</summary>
    Public Function Translate(st As List(Of Tok)) As List(Of Tok)
        If st.Count = 0 Then Return st
        ' TRUNCATE becomes DELETE FROM, so the AUTOINCREMENT counter of an IDENTITY column keeps
        ' counting. SQL Server's TRUNCATE TABLE resets the identity to its seed.
        If st(0).IsW("TRUNCATE") AndAlso st.Count > 2 Then st.RemoveAt(1) : st(0) = New Tok("W"c, "DELETE") : st.Insert(1, New Tok("W"c, "FROM"))
        If st(0).IsW("DELETE") AndAlso st.Count > 1 AndAlso Not st(1).IsW("FROM") Then st.Insert(1, New Tok("W"c, "FROM"))
        If st(0).IsW("INSERT") AndAlso st.Count > 1 AndAlso Not st(1).IsW("INTO") Then st.Insert(1, New Tok("W"c, "INTO"))
        If st(0).IsW("CREATE") Then
            Dim k = 1
            While k < st.Count AndAlso st(k).IsW("UNIQUE", "CLUSTERED", "NONCLUSTERED")
                If st(k).IsW("UNIQUE") Then k += 1 Else st.RemoveAt(k)
            End While
            If k < st.Count AndAlso st(k).IsW("TABLE") Then Return CreateTable(st, k)
        End If
        If st(0).IsW("SELECT") Then
            Dim into = st.FindIndex(Function(x) x.IsW("INTO")), from = st.FindIndex(Function(x) x.IsW("FROM"))
            If into > 0 AndAlso (from < 0 OrElse into < from) AndAlso into + 1 < st.Count Then
                Dim name = st(into + 1)
                st.RemoveRange(into, 2)
                ' SELECT ... INTO becomes CREATE TABLE ... AS SELECT. SQLite gives that table no
                ' primary key or IDENTITY column, and takes its column types from expression
                ' affinity, whereas SQL Server copies the column types and the identity property.
                st.InsertRange(0, {New Tok("W"c, "CREATE"), New Tok("W"c, "TABLE"), name, New Tok("W"c, "AS")})
            End If
        End If
        Rewrite(st)
        Return st
    End Function

    Private Sub Rewrite(l As List(Of Tok))
        Dim i = 0
        While i < l.Count
            Dim t = l(i)
            Dim nx = If(i + 1 < l.Count, l(i + 1), Nothing)
            Dim prev = If(i > 0, l(i - 1), Nothing)
            If t.Kind = "G"c OrElse t.Kind = "C"c Then Rewrite(t.Kids)
            Select Case t.Kind
                Case "W"c, "Q"c
                    If t.IsW("dbo") OrElse (t.Kind = "Q"c AndAlso t.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase)) Then
                        If nx IsNot Nothing AndAlso nx.IsO(".") Then
                            l.RemoveRange(i, 2)
                            If i > 0 AndAlso l(i - 1).IsO(".") Then l.RemoveAt(i - 1) : l.RemoveAt(i - 2) : i -= 2 ' db.dbo.table
                            Continue While
                        End If
                    End If
                    If t.IsW("INFORMATION_SCHEMA") AndAlso nx IsNot Nothing AndAlso nx.IsO(".") AndAlso i + 2 < l.Count Then
                        l(i) = New Tok("W"c, "tsql_" & l(i + 2).Text.ToLowerInvariant()) : l.RemoveRange(i + 1, 2)
                    ElseIf t.IsW("CURRENT_TIMESTAMP") Then
                        l(i) = New Tok("W"c, "tsql_getdate()")
                    ElseIf t.IsW("TOP") AndAlso prev IsNot Nothing AndAlso prev.IsW("SELECT", "DISTINCT", "ALL") AndAlso nx IsNot Nothing Then
                        ' TOP n moves to a LIMIT at the end of its list and PERCENT is dropped, so
                        ' TOP 10 PERCENT returns 10 rows here rather than 10 percent of them.
                        l.RemoveRange(i, 2)
                        If i < l.Count AndAlso l(i).IsW("PERCENT") Then l.RemoveAt(i)
                        l.Add(New Tok("W"c, "LIMIT")) : l.Add(nx)
                        Continue While
                    ElseIf t.IsW("COLLATE") AndAlso nx IsNot Nothing Then
                        ' Every collation name becomes CI, or CIAI when it holds _AI, so a
                        ' case-sensitive collation compares case-insensitively here, unlike in SQL
                        ' Server.
                        l(i + 1) = New Tok("W"c, If(nx.Text.ToUpperInvariant().Contains("_AI"), "CIAI", "CI"))
                    ElseIf t.IsW("WITH") AndAlso nx IsNot Nothing AndAlso nx.Kind = "G"c AndAlso nx.Kids.Count > 0 AndAlso nx.Kids(0).IsW("NOLOCK", "ROWLOCK", "UPDLOCK", "READPAST", "HOLDLOCK", "TABLOCK", "TABLOCKX", "READUNCOMMITTED") Then
                        l.RemoveRange(i, 2) : Continue While
                    ElseIf NumberCompared(l, i) Then
                        ' A character column compared with a number: SQL Server converts the column to the number's type.
                        Dim start = If(i >= 2 AndAlso l(i - 1).IsO("."), i - 2, i)
                        Dim col = l.GetRange(start, i + 1 - start)
                        ' Text that is not a number casts to 0 in SQLite, so the comparison
                        ' quietly uses 0 where SQL Server fails with a conversion error.
                        col.AddRange({New Tok("W"c, "AS"), New Tok("W"c, "REAL")})
                        l.RemoveRange(start, i + 1 - start)
                        l.InsertRange(start, {New Tok("W"c, "CAST"), New Tok("G"c, "", col)})
                        i = start + 1
                    ElseIf t.Kind = "W"c AndAlso nx IsNot Nothing AndAlso nx.Kind = "G"c Then
                        FunctionCall(l, i)
                    End If
                Case "P"c
                    Select Case t.Text
                        ' last_insert_rowid gives the rowid of an insert into any table. SQL
                        ' Server's @@IDENTITY follows only values of IDENTITY columns.
                        Case "@@identity" : l(i) = New Tok("W"c, "last_insert_rowid()")
                        Case "@@rowcount" : l(i) = New Tok("W"c, "changes()")
                        ' @@TRANCOUNT is always 0 here, even inside a transaction, and @@SPID is
                        ' 51 for every session. SQL Server reports the real count and a distinct
                        ' id for each session.
                        Case "@@trancount" : l(i) = New Tok("N"c, "0")
                        Case "@@version" : l(i) = New Tok("S"c, "SQL Server stand-in on SQLite")
                        Case "@@spid" : l(i) = New Tok("N"c, "51")
                    End Select
                Case "S"c
                    Dim d = DateLiteral(t.Text)
                    If Not ReferenceEquals(d, t.Text) Then
                        l(i) = New Tok("S"c, d)
                    ElseIf prev IsNot Nothing AndAlso prev.Kind = "O"c AndAlso "=<>!".Contains(prev.Text(0)) AndAlso
                           (t.Text.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse t.Text.Equals("false", StringComparison.OrdinalIgnoreCase)) Then
                        l(i) = New Tok("N"c, If(t.Text.Length = 4, "1", "0"))
                    End If
            End Select
            i += 1
        End While
        Plus(l)
    End Sub

    ''' <summary>l(i) is a column of a character type declared in the statement's tables, in a condition
    ''' (after WHERE, AND, ON... or first in parentheses), compared with a number: col = 092022, t.col &lt;&gt; -1.</summary>
    Private Function NumberCompared(l As List(Of Tok), i As Integer) As Boolean
        If ColumnType Is Nothing OrElse l(i).Name Is Nothing OrElse i + 2 >= l.Count OrElse l(i + 1).Kind <> "O"c Then Return False
        If Not {"=", "<>", "!=", "<", ">", "<=", ">="}.Contains(l(i + 1).Text) Then Return False
        If l(i + 2).Kind <> "N"c AndAlso Not (l(i + 2).IsO("-") AndAlso i + 3 < l.Count AndAlso l(i + 3).Kind = "N"c) Then Return False
        Dim start = If(i >= 2 AndAlso l(i - 1).IsO("."), i - 2, i)
        If start > 0 AndAlso Not l(start - 1).IsW("WHERE", "AND", "OR", "NOT", "ON", "WHEN", "HAVING") Then Return False
        Dim typ = ColType.FromDecl(ColumnType(l(i).Name))
        Return typ IsNot Nothing AndAlso typ.Tds = &HE7
    End Function

    ''' <summary>Rewrites a function call at l(i) (name) + l(i+1) (arguments).</summary>
    Private Sub FunctionCall(l As List(Of Tok), i As Integer)
        Dim args = l(i + 1).Kids
        Select Case l(i).Text.ToUpperInvariant()
            Case "ISNULL"
                l(i) = New Tok("W"c, "IFNULL")
                ' ISNULL(column, '') has the column's type: SQL Server turns '' into 0 or 1900-01-01.
                If ColumnType IsNot Nothing AndAlso (args.Count = 3 OrElse (args.Count = 5 AndAlso args(1).IsO("."))) AndAlso
                   args(args.Count - 2).IsO(",") AndAlso args(args.Count - 1).Kind = "S"c AndAlso args(args.Count - 1).Text = "" AndAlso args(args.Count - 3).Name IsNot Nothing Then
                    Dim typ = ColType.FromDecl(ColumnType(args(args.Count - 3).Name))
                    If typ IsNot Nothing AndAlso typ.Tds = &H6F Then
                        args(args.Count - 1) = New Tok("S"c, "1900-01-01 00:00:00")
                    ElseIf typ IsNot Nothing AndAlso typ.Tds <> &HE7 AndAlso typ.Tds <> &HA5 Then
                        args(args.Count - 1) = New Tok("N"c, "0")
                    End If
                End If
            Case "LEFT", "RIGHT", "LEN", "STR", "CONVERT"
                If l(i).Text.ToUpperInvariant() = "CONVERT" AndAlso args.Count > 0 Then
                    Dim c = args.FindIndex(Function(x) x.IsO(","))
                    If c > 0 Then
                        Dim typ = Emit(args.GetRange(0, c))
                        args.RemoveRange(0, c) : args.Insert(0, New Tok("S"c, typ))
                    End If
                End If
                l(i) = New Tok("W"c, "tsql_" & l(i).Text.ToLowerInvariant())
            ' All four names call one function, so the UTC forms give the same time as GETDATE. In
            ' SQL Server they differ by the server's UTC offset.
            Case "GETDATE", "SYSDATETIME", "GETUTCDATE", "SYSUTCDATETIME" : l(i) = New Tok("W"c, "tsql_getdate")
            ' IDENT_CURRENT loses its table argument and gives this connection's last inserted
            ' rowid. SQL Server gives that table's last identity value from any session.
            Case "SCOPE_IDENTITY", "IDENT_CURRENT" : l(i) = New Tok("W"c, "last_insert_rowid") : args.Clear()
            Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME"
                If args.Count > 0 AndAlso args(0).Kind = "W"c Then args(0) = New Tok("S"c, args(0).Text.ToLowerInvariant())
                ' DATENAME returns whatever DATEPART returns here, while SQL Server gives month
                ' and weekday names as text.
                If l(i).Text.ToUpperInvariant() = "DATENAME" Then l(i) = New Tok("W"c, "DATEPART")
            Case "CAST"
                Dim a = args.FindLastIndex(Function(x) x.IsW("AS"))
                If a > 0 AndAlso a + 1 < args.Count Then
                    Dim typ = args(a + 1).Text.ToLowerInvariant()
                    ' The type's length, precision and scale are dropped, so CAST(x AS varchar(3))
                    ' keeps the whole text and a decimal keeps all its digits. SQL Server
                    ' truncates or rounds such values.
                    args.RemoveRange(a + 1, args.Count - a - 1)
                    If typ.Contains("date") OrElse typ.Contains("time") Then
                        args.RemoveAt(a) : l(i) = New Tok("W"c, "tsql_todate")
                    Else
                        ' bit becomes INTEGER, so CAST(5 AS bit) stays 5 here, while SQL Server
                        ' gives 1.
                        args.Add(New Tok("W"c, If(typ.Contains("int") OrElse typ = "bit", "INTEGER",
                            If(typ.Contains("char") OrElse typ.Contains("text") OrElse typ = "uniqueidentifier", "TEXT", "REAL"))))
                    End If
                End If
        End Select
    End Sub

    ''' <summary>T-SQL's '+' adds numbers and joins strings: a + b becomes tsql_add(a, b).</summary>
    Private Sub Plus(l As List(Of Tok))
        If Not l.Exists(Function(x) x.IsO("+")) Then Return
        Dim res As New List(Of Tok), i = 0
        While i < l.Count
            If Boundary(l(i)) Then res.Add(l(i)) : i += 1 : Continue While
            Dim terms As New List(Of List(Of Tok)), ops As New List(Of String), cur As New List(Of Tok)
            While i < l.Count AndAlso Not Boundary(l(i))
                Dim t = l(i)
                If (t.IsO("+") OrElse t.IsO("-")) AndAlso cur.Count > 0 AndAlso TermEnd(cur(cur.Count - 1)) Then
                    terms.Add(cur) : ops.Add(t.Text) : cur = New List(Of Tok)
                Else
                    cur.Add(t)
                End If
                i += 1
            End While
            terms.Add(cur)
            Dim acc = terms(0)
            For k = 0 To ops.Count - 1
                Dim nextAcc As New List(Of Tok)
                If ops(k) = "+" Then
                    Dim a As New List(Of Tok)(acc)
                    a.Add(New Tok("O"c, ",")) : a.AddRange(terms(k + 1))
                    nextAcc.Add(New Tok("W"c, "tsql_add")) : nextAcc.Add(New Tok("G"c, "", a))
                Else
                    nextAcc.Add(New Tok("G"c, "", acc)) : nextAcc.Add(New Tok("O"c, "-")) : nextAcc.AddRange(terms(k + 1))
                End If
                acc = nextAcc
            Next
            res.AddRange(acc)
        End While
        l.Clear() : l.AddRange(res)
    End Sub

    Private Function Boundary(t As Tok) As Boolean
        If t.Kind = "O"c Then Return "+-*/%.".IndexOf(t.Text) < 0 OrElse t.Text.Length > 1
        Return t.Kind = "W"c AndAlso Keywords.Contains(t.Text)
    End Function

    Private Function TermEnd(t As Tok) As Boolean
        Return t.Kind <> "O"c
    End Function

    ''' <summary>A date written dd/MM/yyyy (the program's order) or yyyy-MM-dd becomes 'yyyy-MM-dd HH:mm:ss'; other text is returned as it is.</summary>
    Public Function DateLiteral(s As String) As String
        ' Every string literal shaped like a date is rewritten, even one inserted into a text
        ' column, and d/M/yyyy is read day first whatever SET DATEFORMAT says. SQL Server keeps
        ' the literal as written.
        If s.Length < 8 OrElse s.Length > 26 OrElse Not Char.IsDigit(s(0)) Then Return s
        Dim m = Regex.Match(s, "^(\d{1,2})[/.-](\d{1,2})[/.-](\d{4})(?:[ T]+(\d{1,2}):(\d\d)(?::(\d\d)(?:\.\d+)?)?\s*([AaPp]\.?\s?[Mm]\.?)?)?$")
        Dim y, mo, d As Integer
        If m.Success Then
            d = CInt(m.Groups(1).Value) : mo = CInt(m.Groups(2).Value) : y = CInt(m.Groups(3).Value)
            If mo > 12 OrElse m.Groups(7).Success Then Dim sw = d : d = mo : mo = sw ' month first (US order, AM/PM)
        Else
            m = Regex.Match(s, "^(\d{4})-(\d{1,2})-(\d{1,2})(?:[ T]+(\d{1,2}):(\d\d)(?::(\d\d)(?:\.\d+)?)?)?$")
            If Not m.Success Then Return s
            y = CInt(m.Groups(1).Value) : mo = CInt(m.Groups(2).Value) : d = CInt(m.Groups(3).Value)
        End If
        If mo < 1 OrElse mo > 12 OrElse d < 1 OrElse d > DateTime.DaysInMonth(y, mo) Then Return s
        Dim h = If(m.Groups(4).Success, CInt(m.Groups(4).Value), 0), mi = If(m.Groups(5).Success, CInt(m.Groups(5).Value), 0)
        Dim sec = If(m.Groups(6).Success, CInt(m.Groups(6).Value), 0)
        If m.Groups.Count > 7 AndAlso m.Groups(7).Success Then h = h Mod 12 + If(Char.ToUpperInvariant(m.Groups(7).Value(0)) = "P"c, 12, 0)
        If h > 23 OrElse mi > 59 OrElse sec > 59 Then Return s
        Return Iso(New DateTime(y, mo, d, h, mi, sec))
    End Function

    ' ---------- schema ----------
    ''' <summary>The table a CREATE TABLE (not AS SELECT) makes, or Nothing.</summary>
    Public Function CreatedTable(tr As List(Of Tok)) As String
        If tr.Count < 4 OrElse Not tr(0).IsW("CREATE") Then Return Nothing
        Dim k = If(tr(1).IsW("TEMP", "TEMPORARY"), 2, 1)
        If Not tr(k).IsW("TABLE") OrElse tr.Exists(Function(t) t.IsW("AS")) Then Return Nothing
        If tr(k + 1).IsW("IF") Then k += 3
        Return If(k + 2 < tr.Count AndAlso tr(k + 2).Kind = "G"c, tr(k + 1).Name, Nothing)
    End Function

    ''' <summary>CREATE TABLE: keeps the T-SQL type names (the stand-in reads them back for result types),
    ''' makes an IDENTITY column SQLite's INTEGER PRIMARY KEY AUTOINCREMENT and gives text columns the CI collation.</summary>
    Private Function CreateTable(st As List(Of Tok), k As Integer) As List(Of Tok)
        Dim gi = st.FindIndex(k, Function(x) x.Kind = "G"c)
        If gi < 0 Then Rewrite(st) : Return st
        Dim defs As New List(Of List(Of Tok)), cur As New List(Of Tok)
        For Each t In st(gi).Kids
            If t.IsO(",") Then defs.Add(cur) : cur = New List(Of Tok) Else cur.Add(t)
        Next
        defs.Add(cur)
        Dim hasIdentity = defs.Exists(Function(d) d.Exists(Function(x) x.IsW("IDENTITY")))
        Dim outDefs As New List(Of Tok)
        For Each d In defs
            If d.Count = 0 Then Continue For
            Dim o As New List(Of Tok)
            If d(0).IsW("CONSTRAINT") AndAlso d.Count > 2 Then d.RemoveRange(0, 2)
            If d(0).IsW("PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then
                d.RemoveAll(Function(x) x.IsW("CLUSTERED", "NONCLUSTERED"))
                If d(0).IsW("PRIMARY") AndAlso hasIdentity Then d.RemoveAt(0) : d(0) = New Tok("W"c, "UNIQUE")
                ' FOREIGN KEY and CHECK constraints are dropped, so neither is enforced here,
                ' unlike in SQL Server.
                If d(0).IsW("FOREIGN", "CHECK") Then Continue For
                o.AddRange(d)
            Else
                Dim identity = d.Exists(Function(x) x.IsW("IDENTITY"))
                o.Add(d(0))
                Dim j = 1
                Dim typ = If(j < d.Count, d(j).Text, "")
                j += 1
                Dim typArgs As Tok = Nothing
                If j < d.Count AndAlso d(j).Kind = "G"c Then typArgs = d(j) : j += 1
                If typArgs IsNot Nothing AndAlso typArgs.Kids.Count = 1 AndAlso typArgs.Kids(0).IsW("max") Then typ &= "_max" : typArgs = Nothing
                ' decimal and money get REAL affinity (a name holding "real"), so that 15.00 * 21 / 100 is 3.15 as in T-SQL, not 3.
                If {"decimal", "numeric", "money", "smallmoney"}.Contains(typ.ToLowerInvariant()) Then typ &= "_real"
                If identity Then
                    ' IDENTITY(seed, increment) is skipped below, so numbering starts at 1 and
                    ' steps by 1, and the type becomes INTEGER whatever was declared. SQL Server
                    ' keeps the declared seed, increment and type.
                    o.Add(New Tok("W"c, "INTEGER PRIMARY KEY AUTOINCREMENT"))
                Else
                    o.Add(New Tok("W"c, If(typ.Equals("integer", StringComparison.OrdinalIgnoreCase), "int", typ) & If(typArgs Is Nothing, "", "(" & Emit(typArgs.Kids) & ")")))
                    Dim lt = typ.ToLowerInvariant()
                    If lt.Contains("char") OrElse lt.Contains("text") OrElse lt = "uniqueidentifier" OrElse lt = "sysname" Then
                        o.Add(New Tok("W"c, "COLLATE")) : o.Add(New Tok("W"c, "CI"))
                    End If
                End If
                While j < d.Count
                    Dim t = d(j)
                    If t.IsW("IDENTITY") Then
                        j += If(j + 1 < d.Count AndAlso d(j + 1).Kind = "G"c, 2, 1) : Continue While
                    ElseIf t.IsW("CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "SPARSE") Then
                        j += 1 : Continue While
                    ElseIf t.IsW("CONSTRAINT") Then
                        j += 2 : Continue While
                    ElseIf t.IsW("PRIMARY") AndAlso identity Then
                        j += 2 : Continue While
                    ElseIf t.IsW("PRIMARY") AndAlso hasIdentity Then
                        o.Add(New Tok("W"c, "UNIQUE")) : j += 2 : Continue While
                    ElseIf t.IsW("COLLATE") Then
                        j += 2 : Continue While
                    ElseIf t.IsW("REFERENCES") Then
                        ' A REFERENCES clause and everything after it in the column, such as a
                        ' later NOT NULL or DEFAULT, are dropped, so none of them is enforced
                        ' here.
                        Exit While
                    ElseIf t.IsW("DEFAULT") AndAlso j + 1 < d.Count Then
                        o.Add(t) : j += 1
                        Dim v As New List(Of Tok) From {d(j)}
                        If j + 1 < d.Count AndAlso ((d(j).Kind = "W"c AndAlso d(j + 1).Kind = "G"c) OrElse d(j).IsO("-")) Then j += 1 : v.Add(d(j))
                        j += 1
                        Rewrite(v)
                        o.Add(If(v.Count = 1 AndAlso v(0).Kind <> "W"c, v(0), New Tok("G"c, "", v)))
                        Continue While
                    End If
                    o.Add(t) : j += 1
                End While
            End If
            If outDefs.Count > 0 Then outDefs.Add(New Tok("O"c, ","))
            outDefs.AddRange(o)
        Next
        Dim res = st.GetRange(0, gi)
        Rewrite(res)
        res.Add(New Tok("G"c, "", outDefs))
        Return res
    End Function
End Module
