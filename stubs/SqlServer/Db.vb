' Stands in for SQL Server's databases: one SQLite file per database, created from the T-SQL
' schema files, with the T-SQL functions, collations and INFORMATION_SCHEMA views SQLite lacks.

Public Module Db
    Public SchemaDir As String, DataDir As String
    Private ReadOnly CreateLock As New Object
    Private ReadOnly LikeCache As New Concurrent.ConcurrentDictionary(Of String, Regex)

    ''' <summary>Opens the database named at login, creating its file from schema/NAME.sql the first time.</summary>
    Public Function Open(name As String) As SqliteConnection
        Dim safe = Regex.Replace(name.ToLowerInvariant(), "[^a-z0-9_]", "_")
        Dim file = Path.Combine(DataDir, safe & ".sqlite")
        SyncLock CreateLock
            If Not IO.File.Exists(file) Then
                Dim tmp = file & ".new"
                IO.File.Delete(tmp)
                Using c = Connect(tmp)
                    Dim script = Path.Combine(SchemaDir, safe & ".sql")
                    If IO.File.Exists(script) Then RunScript(c, IO.File.ReadAllText(script), script)
                    Exec(c, "PRAGMA journal_mode=DELETE")
                End Using
                IO.File.Move(tmp, file)
            End If
        End SyncLock
        Dim conn = Connect(file)
        Exec(conn, "PRAGMA journal_mode=WAL")
        Return conn
    End Function

    ''' <summary>Runs a T-SQL script: batches separated by GO lines, each statement translated.</summary>
    Private Sub RunScript(c As SqliteConnection, text As String, file As String)
        Exec(c, "BEGIN")
        For Each batch In Regex.Split(text, "^\s*GO\s*;?\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            For Each st In Translator.Split(batch)
                If st(0).IsW("SET", "USE", "PRINT") Then Continue For
                Dim tr = Translator.Translate(st)
                Dim sql = Translator.Emit(tr)
                Try
                    Exec(c, sql)
                    If Translator.CreatedTable(tr) IsNot Nothing Then AddDomainTriggers(c, Translator.CreatedTable(tr))
                Catch ex As Exception
                    Console.Error.WriteLine(Path.GetFileName(file) & ": " & ex.Message & vbLf & "   in: " & Left(sql, 300))
                End Try
            Next
        Next
        Exec(c, "COMMIT")
    End Sub

    ''' <summary>After CREATE TABLE: triggers that keep values as SQL Server stores them (decimal and money
    ''' rounded to their scale, bit as 0/1, dates as 'yyyy-MM-dd HH:mm:ss', '' in an int column as 0),
    ''' whatever SQL wrote them.</summary>
    Public Sub AddDomainTriggers(c As SqliteConnection, table As String)
        Dim sets As New List(Of String), cols As New List(Of String)
        Using cmd = c.CreateCommand()
            cmd.CommandText = "SELECT name, type FROM pragma_table_info(@t)"
            cmd.Parameters.AddWithValue("@t", table)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    Dim n = Quote(rd.GetString(0)), ct = ColType.FromDecl(rd.GetString(1)), e As String = Nothing
                    If ct Is Nothing Then Continue While
                    Select Case ct.Tds
                        Case &H6A : e = "round(" & n & ", " & ct.Scale & ")"
                        Case &H6E : e = "round(" & n & ", 4)"
                        Case &H26 : e = "CASE WHEN typeof(" & n & ") = 'text' AND trim(" & n & ") = '' THEN 0 ELSE " & n & " END"
                        ' Text such as 'abc' is stored as 0 here, where SQL Server rejects the
                        ' value with a conversion error.
                        Case &H68 : e = "CASE WHEN typeof(" & n & ") = 'text' THEN lower(trim(" & n & ")) IN ('true', '1', '-1') ELSE " & n & " END"
                        Case &H6F : e = "CASE WHEN typeof(" & n & ") = 'text' THEN ifnull(tsql_todate(" & n & "), " & n & ") ELSE " & n & " END"
                    End Select
                    If ct.Tds = &H6A OrElse ct.Tds = &H6E Then e = "CASE WHEN typeof(" & n & ") = 'real' THEN " & e & " ELSE " & n & " END"
                    If e IsNot Nothing Then sets.Add(n & " = " & e) : cols.Add(n)
                End While
            End Using
        End Using
        If sets.Count = 0 Then Return
        Dim body = " BEGIN UPDATE " & Quote(table) & " SET " & String.Join(", ", sets) & " WHERE rowid = NEW.rowid; END"
        Exec(c, "CREATE TRIGGER " & Quote(table & "_domain_i") & " AFTER INSERT ON " & Quote(table) & body)
        Exec(c, "CREATE TRIGGER " & Quote(table & "_domain_u") & " AFTER UPDATE OF " & String.Join(", ", cols) & " ON " & Quote(table) & body)
    End Sub

    Public Function Quote(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Public Sub Exec(c As SqliteConnection, sql As String)
        Using cmd = c.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Connect(file As String) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & file & ";Pooling=False;Default Timeout=30")
        c.Open()
        c.CreateCollation("CI", Function(a As String, b As String) CompareCI(a, b))
        c.CreateCollation("CIAI", Function(a As String, b As String) String.CompareOrdinal(Fold(a), Fold(b)))
        c.CreateFunction(Of Object, Object, Object)("tsql_add", AddressOf Add, True)
        c.CreateFunction(Of Object)("tsql_getdate", Function() Iso(DateTime.Now), False)
        c.CreateFunction(Of Object, Object)("year", Function(a) DatePart("year", a), True)
        c.CreateFunction(Of Object, Object)("month", Function(a) DatePart("month", a), True)
        c.CreateFunction(Of Object, Object)("day", Function(a) DatePart("day", a), True)
        c.CreateFunction(Of String, Object, Object)("datepart", Function(p, a) DatePart(p, a), True)
        c.CreateFunction(Of String, Object, Object, Object)("dateadd", AddressOf DateAdd, True)
        c.CreateFunction(Of String, Object, Object, Object)("datediff", AddressOf DateDiff, True)
        c.CreateFunction(Of Object, Object)("tsql_todate", Function(a) ToDateText(a), True)
        c.CreateFunction(Of Object, Object)("tsql_len", Function(a) If(IsNull(a), Nothing, CObj(CLng(Str(a).TrimEnd().Length))), True)
        c.CreateFunction(Of Object, Object, Object)("tsql_left", Function(a, n) If(IsNull(a) OrElse IsNull(n), Nothing, CObj(Strings.Left(Str(a), CInt(n)))), True)
        c.CreateFunction(Of Object, Object, Object)("tsql_right", Function(a, n) If(IsNull(a) OrElse IsNull(n), Nothing, CObj(Strings.Right(Str(a), CInt(n)))), True)
        ' A number too wide for the length comes back whole and only padded, where SQL Server's
        ' STR gives asterisks instead, e.g. STR(123456, 3) is '***' there.
        c.CreateFunction(Of Object, Object)("tsql_str", Function(a) If(IsNull(a), Nothing, CObj(Math.Round(CDbl(a)).ToString(Inv).PadLeft(10))), True)
        c.CreateFunction(Of Object, Object, Object)("tsql_str", Function(a, n) If(IsNull(a), Nothing, CObj(Math.Round(CDbl(a)).ToString(Inv).PadLeft(CInt(n)))), True)
        c.CreateFunction(Of Object, Object, Object, Object)("tsql_str", Function(a, n, d) If(IsNull(a), Nothing, CObj(CDbl(a).ToString("F" & CInt(d), Inv).PadLeft(CInt(n)))), True)
        c.CreateFunction(Of String, Object, Object)("tsql_convert", Function(t, a) ConvertTo(t, a, Nothing), True)
        c.CreateFunction(Of String, Object, Object, Object)("tsql_convert", AddressOf ConvertTo, True)
        c.CreateFunction(Of Object, Object, Object)("charindex", Function(a, b) If(IsNull(a) OrElse IsNull(b), Nothing, CObj(CLng(Str(b).IndexOf(Str(a), StringComparison.OrdinalIgnoreCase) + 1))), True)
        c.CreateFunction(Of Object, Object, Object)("replicate", Function(a, n) If(IsNull(a), Nothing, CObj(String.Concat(Enumerable.Repeat(Str(a), Math.Max(0, CInt(n)))))), True)
        c.CreateFunction(Of Object, Object)("space", Function(n) New String(" "c, Math.Max(0, CInt(n))), True)
        c.CreateFunction(Of Object, Object)("upper", Function(a) If(IsNull(a), Nothing, CObj(Str(a).ToUpperInvariant())), True)
        c.CreateFunction(Of Object, Object)("lower", Function(a) If(IsNull(a), Nothing, CObj(Str(a).ToLowerInvariant())), True)
        c.CreateFunction(Of Object)("newid", Function() Guid.NewGuid().ToString().ToUpperInvariant(), False)
        ' Only what Double.TryParse accepts counts, so '$' gives 0 here, while SQL Server's
        ' ISNUMERIC gives 1 for it.
        c.CreateFunction(Of Object, Object)("isnumeric", Function(a) If(Not IsNull(a) AndAlso Double.TryParse(Str(a), NumberStyles.Float, Inv, Nothing), 1L, 0L), True)
        c.CreateFunction(Of Object, Object, Object)("like", Function(p, v) [Like](p, v, Nothing), True)
        c.CreateFunction(Of Object, Object, Object, Object)("like", AddressOf [Like], True)
        Exec(c, "PRAGMA busy_timeout=20000")
        ' TABLE_CATALOG is always 'db' and TABLE_SCHEMA always 'dbo' here, where SQL Server gives
        ' the database's name and each table's own schema.
        Exec(c, "CREATE TEMP VIEW tsql_tables AS SELECT 'db' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name COLLATE CI AS TABLE_NAME, " &
                "CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM main.sqlite_master " &
                "WHERE type IN ('table','view') AND name NOT IN ('sqlite_sequence','sqlite_stat1')")
        Exec(c, "CREATE TEMP VIEW tsql_columns AS SELECT 'db' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE CI AS TABLE_NAME, " &
                "p.name COLLATE CI AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, p.dflt_value AS COLUMN_DEFAULT, " &
                "CASE WHEN p.""notnull"" THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, " &
                "lower(replace(replace(CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END, '_max', ''), '_real', '')) AS DATA_TYPE, " &
                "CASE WHEN lower(p.type) GLOB '*char_max*' THEN -1 WHEN lower(p.type) GLOB '*char*(*' THEN CAST(substr(p.type, instr(p.type, '(') + 1) AS INTEGER) END AS CHARACTER_MAXIMUM_LENGTH " &
                "FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND m.name <> 'sqlite_sequence'")
        Return c
    End Function

    Private Function Str(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
        Return Convert.ToString(v, Inv)
    End Function

    ' ---- text comparison: case-insensitive, trailing spaces ignored, as SQL Server's CI collations ----
    Private Const Accented As String = "ÁÀÂÄÃÅÉÈÊËÍÌÎÏÓÒÔÖÕÚÙÛÜÇÝ"
    Private Const Plain As String = "AAAAAAEEEEIIIIOOOOOUUUUCY"

    Public Function Fold(s As String) As String
        s = s.TrimEnd().ToUpperInvariant()
        Dim chars = s.ToCharArray()
        For i = 0 To chars.Length - 1
            If chars(i) > ChrW(127) Then
                Dim k = Accented.IndexOf(chars(i))
                If k >= 0 Then chars(i) = Plain(k)
            End If
        Next
        Return New String(chars)
    End Function

    Private Function CompareCI(a As String, b As String) As Integer
        Dim c = String.CompareOrdinal(Fold(a), Fold(b))
        If c <> 0 Then Return c
        Return String.Compare(a.TrimEnd(), b.TrimEnd(), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>LIKE as SQL Server has it: % _ [set], case- and accent-insensitive.</summary>
    Private Function [Like](p As Object, v As Object, esc As Object) As Object
        If IsNull(p) OrElse IsNull(v) Then Return Nothing
        Dim pat = Str(p), e = If(IsNull(esc), "", Str(esc))
        ' Matching is always case-insensitive, and accent-insensitive for Fold's letters, whatever
        ' the column's collation, where SQL Server's LIKE follows the collation.
        Dim rx = LikeCache.GetOrAdd(e & ChrW(1) & pat, Function(key)
                                                          Dim sb As New StringBuilder("^")
                                                          Dim f = Fold(pat & "x")
                                                          f = f.Substring(0, f.Length - 1)
                                                          Dim i = 0
                                                          While i < f.Length
                                                              Dim ch = f(i)
                                                              If e <> "" AndAlso ch = e(0) AndAlso i + 1 < f.Length Then
                                                                  i += 1 : sb.Append(Regex.Escape(f(i)))
                                                              ElseIf ch = "%"c Then
                                                                  sb.Append(".*")
                                                              ElseIf ch = "_"c Then
                                                                  sb.Append("."c)
                                                              ElseIf ch = "["c AndAlso f.IndexOf("]"c, i + 1) > i + 1 Then
                                                                  Dim j = f.IndexOf("]"c, i + 1)
                                                                  Dim body = f.Substring(i + 1, j - i - 1)
                                                                  sb.Append("["c).Append(If(body.StartsWith("^"), "^" & body.Substring(1).Replace("\", "\\"), body.Replace("\", "\\"))).Append("]"c)
                                                                  i = j
                                                              Else
                                                                  sb.Append(Regex.Escape(ch))
                                                              End If
                                                              i += 1
                                                          End While
                                                          Return New Regex(sb.Append("$").ToString(), RegexOptions.Singleline)
                                                      End Function)
        Return If(rx.IsMatch(Fold(Str(v))), 1L, 0L)
    End Function

    ''' <summary>T-SQL '+': strings are joined, numbers added, a number added to a date adds days.</summary>
    Private Function Add(a As Object, b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return Nothing
        Dim sa = TypeOf a Is String, sb = TypeOf b Is String
        If sa AndAlso sb Then Return CStr(a) & CStr(b)
        If sa OrElse sb Then
            Dim s = CStr(If(sa, a, b)), other = If(sa, b, a), d As DateTime, x As Double
            If TypeOf other Is Byte() Then Return Str(a) & Str(b)
            If s.Length >= 10 AndAlso Char.IsDigit(s(0)) AndAlso s(4) = "-"c AndAlso ToDate(s, d) Then Return Iso(d.AddDays(CDbl(other)))
            ' Text that is no number is joined instead, so 'a' + 1 gives 'a1' here, where SQL
            ' Server raises a conversion error.
            If Not Double.TryParse(s, NumberStyles.Float, Inv, x) Then Return Str(a) & Str(b)
            If sa Then a = x Else b = x
        End If
        If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) + CLng(b)
        If TypeOf a Is Byte() Then Return CType(a, Byte()).Concat(CType(b, Byte())).ToArray()
        Return Convert.ToDouble(a, Inv) + Convert.ToDouble(b, Inv)
    End Function

    ' ---- dates (kept as 'yyyy-MM-dd HH:mm:ss' text) ----
    Private Function ToDateText(a As Object) As Object
        Dim d As DateTime
        If TypeOf a Is String AndAlso CStr(a).Trim() = "" Then Return "1900-01-01 00:00:00" ' as SQL Server converts ''
        If TypeOf a Is String AndAlso ToDate(Translator.DateLiteral(CStr(a)), d) Then Return Iso(d)
        If ToDate(a, d) Then Return Iso(d)
        If TypeOf a Is Long OrElse TypeOf a Is Double Then Return Iso(New DateTime(1900, 1, 1).AddDays(CDbl(a)))
        Return Nothing
    End Function

    Private Function Part(p As String) As String
        Select Case p.ToLowerInvariant().Trim("'"c)
            Case "year", "yy", "yyyy" : Return "y"
            Case "quarter", "qq", "q" : Return "q"
            Case "month", "mm", "m" : Return "m"
            Case "dayofyear", "dy", "y" : Return "dy"
            Case "day", "dd", "d" : Return "d"
            Case "week", "wk", "ww" : Return "w"
            Case "weekday", "dw", "w" : Return "dw"
            Case "hour", "hh" : Return "h"
            Case "minute", "mi", "n" : Return "n"
            Case "second", "ss", "s" : Return "s"
            ' An unknown datepart name counts as milliseconds here rather than raising SQL
            ' Server's error.
            Case Else : Return "ms"
        End Select
    End Function

    Private Function DatePart(p As String, a As Object) As Object
        Dim d As DateTime
        If Not ToDate(ToDateText(a), d) Then Return Nothing
        Select Case Part(p)
            Case "y" : Return CLng(d.Year)
            Case "q" : Return CLng((d.Month - 1) \ 3 + 1)
            Case "m" : Return CLng(d.Month)
            Case "dy" : Return CLng(d.DayOfYear)
            Case "d" : Return CLng(d.Day)
            ' Weeks, and weekday 1, always start on Monday here, where SQL Server follows SET
            ' DATEFIRST; RunScript skips SET statements.
            Case "w" : Return CLng(Inv.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Monday))
            Case "dw" : Return CLng((CInt(d.DayOfWeek) + 6) Mod 7 + 1)
            Case "h" : Return CLng(d.Hour)
            Case "n" : Return CLng(d.Minute)
            Case "s" : Return CLng(d.Second)
            Case Else : Return CLng(d.Millisecond)
        End Select
    End Function

    Private Function DateAdd(p As String, n As Object, a As Object) As Object
        Dim d As DateTime
        If IsNull(n) OrElse Not ToDate(ToDateText(a), d) Then Return Nothing
        ' A fraction is kept for weeks, days and smaller parts and rounded by CInt for years,
        ' quarters and months, where SQL Server's DATEADD truncates it: DATEADD(day, 1.5, d) adds
        ' 36 hours here and one day there.
        Dim k = Convert.ToDouble(n, Inv)
        Select Case Part(p)
            Case "y" : d = d.AddYears(CInt(k))
            Case "q" : d = d.AddMonths(CInt(k) * 3)
            Case "m" : d = d.AddMonths(CInt(k))
            Case "w" : d = d.AddDays(k * 7)
            Case "h" : d = d.AddHours(k)
            Case "n" : d = d.AddMinutes(k)
            Case "s" : d = d.AddSeconds(k)
            Case "ms" : d = d.AddMilliseconds(k)
            Case Else : d = d.AddDays(k)
        End Select
        Return Iso(d)
    End Function

    ''' <summary>DATEDIFF counts the boundaries crossed between two dates.</summary>
    Private Function DateDiff(p As String, a As Object, b As Object) As Object
        Dim x, y As DateTime
        If Not ToDate(ToDateText(a), x) OrElse Not ToDate(ToDateText(b), y) Then Return Nothing
        Select Case Part(p)
            Case "y" : Return CLng(y.Year - x.Year)
            Case "q" : Return CLng((y.Year - x.Year) * 4 + (y.Month - 1) \ 3 - (x.Month - 1) \ 3)
            Case "m" : Return CLng((y.Year - x.Year) * 12 + y.Month - x.Month)
            ' Whole weeks elapsed, not Sunday boundaries crossed as SQL Server counts them:
            ' Saturday to the next Sunday gives 0 here and 1 there.
            Case "w" : Return CLng(Math.Floor((y.Date - x.Date).TotalDays / 7))
            Case "h" : Return CLng((y.Date.AddHours(y.Hour) - x.Date.AddHours(x.Hour)).TotalHours)
            ' Elapsed minutes and seconds are floored, so 10:00:59 to 10:01:00 gives 0 minutes
            ' here, where SQL Server, counting boundaries, gives 1.
            Case "n" : Return CLng(Math.Floor((y - x).TotalMinutes))
            Case "s" : Return CLng(Math.Floor((y - x).TotalSeconds))
            Case "ms" : Return CLng((y - x).TotalMilliseconds)
            Case Else : Return CLng((y.Date - x.Date).TotalDays)
        End Select
    End Function

    ''' <summary>CONVERT(type, value[, style]); the styles the program may use for dates.</summary>
    Private Function ConvertTo(t As String, a As Object, style As Object) As Object
        If IsNull(a) Then Return Nothing
        t = t.ToLowerInvariant()
        If t.Contains("date") OrElse t.Contains("time") Then Return ToDateText(a)
        If t.Contains("int") OrElse t = "bit" Then
            Dim x As Double
            ' '1.9' becomes 1 and 'abc' becomes NULL here, where SQL Server fails the conversion
            ' for both.
            Return If(Double.TryParse(Str(a), NumberStyles.Float, Inv, x), CObj(CLng(Math.Truncate(x))), Nothing)
        End If
        If t.Contains("char") OrElse t.Contains("text") Then
            Dim d As DateTime, s = Str(a)
            If Not IsNull(style) AndAlso TypeOf a Is String AndAlso s.Length >= 10 AndAlso s(4) = "-"c AndAlso ToDate(s, d) Then
                Select Case CInt(style)
                    Case 103 : s = d.ToString("dd/MM/yyyy", Inv)
                    Case 3 : s = d.ToString("dd/MM/yy", Inv)
                    Case 101 : s = d.ToString("MM/dd/yyyy", Inv)
                    Case 104 : s = d.ToString("dd.MM.yyyy", Inv)
                    Case 105 : s = d.ToString("dd-MM-yyyy", Inv)
                    Case 108 : s = d.ToString("HH:mm:ss", Inv)
                    Case 112 : s = d.ToString("yyyyMMdd", Inv)
                    Case 120, 121 : s = Iso(d)
                End Select
            End If
            ' Only a written length cuts the text, so CONVERT(varchar, x) keeps it whole here,
            ' where SQL Server cuts it to 30 characters.
            Dim m = Regex.Match(t, "\((\d+)\)")
            If m.Success AndAlso s.Length > CInt(m.Groups(1).Value) Then s = s.Substring(0, CInt(m.Groups(1).Value))
            Return s
        End If
        Dim v As Double
        Return If(Double.TryParse(Str(a), NumberStyles.Float, Inv, v), CObj(v), Nothing)
    End Function
End Module
