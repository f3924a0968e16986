' Stands in for one SQL Server connection: pre-login, login, SQL batches, sp_executesql RPCs,
' transactions and attention, every answer read from the database's SQLite file.

Public Class Session
    Private ReadOnly Client As Net.Sockets.TcpClient
    Private S As Stream
    Private PacketSize As Integer = 4096
    Private Conn As SqliteConnection
    Private TxId As Long
    Private BrowseMode, FmtOnly As Boolean
    Private BulkTable As String, BulkCols As List(Of String)
    Private ReadOnly Out As New TdsOut
    Private ReadOnly Tables As New Dictionary(Of String, Dictionary(Of String, ColDecl))(StringComparer.OrdinalIgnoreCase)

    Private Class ColDecl
        Public Type As String, Pk As Boolean
    End Class

    Private Class Col
        Public Name, BaseTable, BaseCol As String, Type As ColType
        Public Key, Identity, Hidden As Boolean
    End Class

    Sub New(c As Net.Sockets.TcpClient)
        Client = c
    End Sub

    Sub Run()
        Try
            S = Client.GetStream()
            Do
                Dim type, status As Byte
                Dim msg = TdsIn.ReadMessage(S, type, status)
                If msg Is Nothing Then Exit Do
                ' On a reset-connection request only the browse and format-only flags are cleared,
                ' and an open SQLite transaction is kept. SQL Server resets the session's state,
                ' such as its SET options and temporary tables.
                If (status And 8) <> 0 Then BrowseMode = False : FmtOnly = False
                Select Case type
                    Case &H12 : PreLogin()
                    Case &H10 : Login(msg)
                    Case &H1 : Batch(msg)
                    Case &H3 : Rpc(msg)
                    Case &HE : TransactionRequest(msg)
                    Case &H6 : Out.Done(&HFD, &H20, 0, 0)
                    Case &H7 : BulkLoad(msg)
                    Case Else : Out.Error(4002, "Unexpected TDS message type " & type, 16) : Out.Done(&HFD, 2, 0, 0)
                End Select
                If Out.Buf.Length > 0 Then Out.Send(S, PacketSize)
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("session: " & ex.ToString())
        Finally
            If Conn IsNot Nothing Then Conn.Dispose()
            Client.Close()
        End Try
    End Sub

    ' ---------- pre-login and login ----------
    Private Sub PreLogin()
        ' The pre-login answer is built from fixed values and ignores the options the client sent.
        ' SQL Server's answer depends on them, for example on the encryption the client asks for.
        Dim opts = {New Byte() {13, 0, &HF, &HA0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim off = opts.Length * 5 + 1
        For i = 0 To opts.Length - 1
            Out.B(i) : Out.B(off >> 8) : Out.B(off) : Out.B(0) : Out.B(opts(i).Length)
            off += opts(i).Length
        Next
        Out.B(&HFF)
        For Each o In opts : Out.Bytes(o) : Next
    End Sub

    Private Sub Login(msg As Byte())
        ' No user name or password is read, so every login succeeds here. SQL Server checks them
        ' and refuses a failed login with error 18456.
        Dim pkt = BitConverter.ToInt32(msg, 8)
        Dim ib = BitConverter.ToUInt16(msg, 68), cch = BitConverter.ToUInt16(msg, 70)
        Dim dbName = Encoding.Unicode.GetString(msg, ib, cch * 2)
        ' An empty database name opens master here, whereas SQL Server opens the login's default
        ' database.
        If dbName = "" Then dbName = "master"
        Try
            Conn = Db.Open(dbName)
        Catch ex As Exception
            Out.Error(4060, "Cannot open database """ & dbName & """ requested by the login. " & ex.Message, 11)
            Out.Done(&HFD, 2, 0, 0)
            Return
        End Try
        Out.EnvChange(1, dbName, "master")
        Out.EnvChangeBin(7, TdsOut.Collation, New Byte() {})
        Out.Token(&HAD, Sub(t)
                            t.B(1) : t.Bytes({&H74, 0, 0, 4}) : t.BStr("Microsoft SQL Server") : t.Bytes({13, 0, &HF, &HA0})
                        End Sub)
        If pkt >= 512 AndAlso pkt <= 32767 Then Out.EnvChange(4, pkt.ToString(), PacketSize.ToString())
        Out.Done(&HFD, 0, 0, 0)
        Out.Send(S, PacketSize)
        If pkt >= 512 AndAlso pkt <= 32767 Then PacketSize = pkt
    End Sub

    Private Shared Function AfterHeaders(msg As Byte()) As Integer
        If msg.Length < 4 Then Return 0
        Dim total = BitConverter.ToInt32(msg, 0)
        Return If(total >= 4 AndAlso total <= msg.Length, total, 0)
    End Function

    ' ---------- requests ----------
    Private Sub Batch(msg As Byte())
        Dim off = AfterHeaders(msg)
        Run(Encoding.Unicode.GetString(msg, off, msg.Length - off), New Dictionary(Of String, Object), False)
    End Sub

    Private Sub Rpc(msg As Byte())
        Dim r As New BinaryReader(New MemoryStream(msg))
        Dim proc As String = "", values As New List(Of KeyValuePair(Of String, Object))
        Try
            r.BaseStream.Position = AfterHeaders(msg)
            Dim nameLen = r.ReadUInt16()
            proc = If(nameLen = &HFFFF, "#" & r.ReadUInt16(), Encoding.Unicode.GetString(r.ReadBytes(nameLen * 2)))
            r.ReadUInt16()
            While r.BaseStream.Position < msg.Length AndAlso msg(CInt(r.BaseStream.Position)) < &H80
                Dim name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2)).ToLowerInvariant()
                r.ReadByte()
                values.Add(New KeyValuePair(Of String, Object)(name, ReadValue(r)))
            End While
        Catch ex As Exception
            RpcError(8000, "Malformed RPC request: " & ex.Message) : Return
        End Try
        ' Only sp_executesql, by name or by procedure id, is run. Every other procedure gets error
        ' 2812 here, even one that SQL Server would find and run.
        If proc = "#10" OrElse proc.ToLowerInvariant().EndsWith("sp_executesql") Then
            Dim params As New Dictionary(Of String, Object)
            ' The first two values are the statement text and the parameter declaration. The
            ' declaration is never parsed, so values keep the types they were sent with, while SQL
            ' Server converts them to the declared types.
            For Each kv In values.Skip(2)
                params(kv.Key) = ForSqlite(kv.Value)
            Next
            ' As in SQL Server, SET options made inside sp_executesql end with it.
            Dim browse = BrowseMode, fmt = FmtOnly
            Run(CStr(values(0).Value), params, True)
            BrowseMode = browse : FmtOnly = fmt
        Else
            RpcError(2812, "Could not find stored procedure '" & proc & "'.")
        End If
    End Sub

    Private Sub RpcError(number As Integer, text As String)
        Out.Error(number, text, 16)
        Out.B(&H79) : Out.I32(0)
        Out.Done(&HFE, 2, 0, 0)
    End Sub

    ''' <summary>Transaction manager requests: begin, commit, rollback (SqlConnection.BeginTransaction).</summary>
    Private Sub TransactionRequest(msg As Byte())
        Dim kind = BitConverter.ToUInt16(msg, AfterHeaders(msg))
        Try
            ' Only begin, commit and rollback act. Any other request kind gets a plain DONE and
            ' changes nothing, and the isolation level or name that a begin request carries is not
            ' read.
            Select Case kind
                Case 5
                    Db.Exec(Conn, "BEGIN") : TxId += 1
                    Out.EnvChangeBin(8, BitConverter.GetBytes(TxId), New Byte() {})
                Case 7, 8
                    Db.Exec(Conn, If(kind = 7, "COMMIT", "ROLLBACK"))
                    Out.EnvChangeBin(If(kind = 7, 9, 10), New Byte() {}, BitConverter.GetBytes(TxId))
            End Select
            Out.Done(&HFD, 0, 0, 0)
        Catch ex As Exception
            Out.Error(3902, ex.Message, 16) : Out.Done(&HFD, 2, 0, 0)
        End Try
    End Sub

    ''' <summary>Runs the statements of a batch (or of sp_executesql) and writes their results.</summary>
    Private Sub Run(sql As String, params As Dictionary(Of String, Object), rpc As Boolean)
        If Environment.GetEnvironmentVariable("SQLSTUB_TRACE") = "1" Then Console.Error.WriteLine("SQL " & sql & " | " & String.Join(", ", params.Keys))
        Dim doneTok = If(rpc, &HFF, &HFD)
        Dim pending As Integer() = Nothing ' status, curCmd, count
        Dim failed = False
        Dim flush = Sub(more As Boolean)
                        If pending IsNot Nothing Then Out.Done(doneTok, pending(0) Or If(more, 1, 0), pending(1), pending(2))
                        pending = Nothing
                    End Sub
        Try
            ' The first failing statement ends the whole batch here. For many errors, such as a
            ' duplicate key, SQL Server ends only that statement and runs the rest of the batch.
            For Each st In Translator.Split(sql)
                Dim w As New TdsOut
                Dim res = Statement(st, params, w)
                If res Is Nothing Then Continue For
                flush(True)
                Out.Bytes(w.Buf.ToArray())
                pending = res
            Next
        Catch ex As Exception
            flush(True)
            Dim m = ex.Message
            ' Error numbers are guessed from the SQLite message text, and every other failure is
            ' 50000; SQL Server's own numbers and message texts differ.
            Dim num = If(m.Contains("UNIQUE constraint"), 2627, If(m.Contains("no such table"), 208, If(m.Contains("no such column"), 207, If(m.Contains("syntax error"), 102, 50000))))
            Out.Error(num, m, 16)
            pending = {2, 0, 0}
            failed = True
        End Try
        If rpc Then
            flush(True)
            Out.B(&H79) : Out.I32(0)
            Out.Done(&HFE, If(failed, 2, 0), 0, 0)
        ElseIf pending Is Nothing Then
            Out.Done(&HFD, 0, 0, 0)
        Else
            flush(False)
        End If
    End Sub

    ''' <summary>One statement; returns the DONE it ends with (status, curCmd, count), or Nothing for none.</summary>
    Private Function Statement(st As List(Of Tok), params As Dictionary(Of String, Object), w As TdsOut) As Integer()
        Dim first = st(0)
        If first.IsW("SET") Then
            If st.Count >= 3 AndAlso st(1).IsW("FMTONLY") Then FmtOnly = st(2).IsW("ON")
            If st.Count >= 3 AndAlso st(1).IsW("NO_BROWSETABLE") Then BrowseMode = st(2).IsW("ON")
            Return Nothing
        End If
        ' These are skipped: USE keeps the login's database, PRINT sends no message and DECLARE
        ' makes no variable, while SQL Server acts on each of them.
        If first.IsW("USE", "PRINT", "DECLARE") Then Return Nothing
        If first.IsW("BEGIN", "COMMIT", "ROLLBACK") Then
            ' BEGIN TRAN, COMMIT and ROLLBACK reach the SQLite connection as bare keywords, so
            ' transaction names and SQL Server's nesting count play no part here.
            If Not FmtOnly Then Db.Exec(Conn, first.Text.ToUpperInvariant())
            Return {0, 0, 0}
        End If
        If first.IsW("INSERT") AndAlso st.Count > 2 AndAlso st(1).IsW("BULK") Then ' SqlBulkCopy: the rows follow in a bulk load message
            Dim gi = st.FindIndex(Function(t) t.Kind = "G"c)
            ' Bulk options given after WITH are never read, so none of them takes effect here as
            ' it would in SQL Server.
            If gi > 0 AndAlso st(gi - 1).IsW("WITH") Then gi -= 1
            BulkTable = st(If(gi > 0, gi - 1, st.Count - 1)).Name
            BulkCols = New List(Of String)
            If gi > 0 AndAlso st(gi).Kind = "G"c Then
                Dim atStart = True
                For Each t In st(gi).Kids
                    If atStart Then BulkCols.Add(t.Name)
                    atStart = t.IsO(",")
                Next
            End If
            Return {0, 0, 0}
        End If
        If first.IsW("EXEC", "EXECUTE") AndAlso st.Exists(Function(t) t.IsW("sp_tablecollations_100")) Then ' SqlBulkCopy asks the collations
            Dim table = st.Last().Text.Split("."c).Last().Trim("["c, "]"c)
            Dim ccols As New List(Of Col) From {
                New Col With {.Name = "colid", .Type = New ColType(&H26, 4)}, New Col With {.Name = "name", .Type = New ColType(&HE7, 128)},
                New Col With {.Name = "tds_collation", .Type = New ColType(&HA5, 5)}, New Col With {.Name = "collation", .Type = New ColType(&HE7, 128)}}
            Dim crows = Decls(table).Keys.Select(Function(k, i) New Object() {CLng(i + 1), k, DBNull.Value, DBNull.Value}).ToList()
            WriteResult(w, ccols, crows)
            Return {&H10, &HC1, crows.Count}
        End If
        ' Control-of-flow statements and procedure calls are refused here, whereas SQL Server runs
        ' them.
        If first.IsW("IF", "EXEC", "EXECUTE", "WHILE", "GOTO") Then Throw New NotSupportedException("The stand-in does not run '" & first.Text & "' statements.")
        Translator.ColumnType = Function(c) DeclaredType(st, c)
        Dim tr = Translator.Translate(st)
        If first.IsW("CREATE", "ALTER", "DROP") Then Tables.Clear()
        Dim isSelect = first.IsW("SELECT") AndAlso Not tr(0).IsW("CREATE")
        If FmtOnly AndAlso Not isSelect Then Return Nothing
        Dim cols As List(Of Col) = Nothing, rows As New List(Of Object())
        Dim affected = Query(tr, params, cols, rows)
        If Translator.CreatedTable(tr) IsNot Nothing Then Db.AddDomainTriggers(Conn, Translator.CreatedTable(tr))
        If cols Is Nothing Then
            Dim cmd = If(first.IsW("INSERT"), &HC3, If(first.IsW("UPDATE"), &HC5, If(first.IsW("DELETE"), &HC4, 0)))
            Return {If(cmd = 0, 0, &H10), cmd, Math.Max(0, affected)}
        End If
        If BrowseMode Then
            Dim bases = cols.Where(Function(c) c.BaseTable IsNot Nothing).Select(Function(c) c.BaseTable).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
            If bases.Count = 1 Then
                Dim missing = Decls(bases(0)).Where(Function(kv) kv.Value.Pk AndAlso Not cols.Exists(Function(c) String.Equals(c.BaseCol, kv.Key, StringComparison.OrdinalIgnoreCase))).Select(Function(kv) kv.Key).ToList()
                If missing.Count > 0 AndAlso AddKeyColumns(tr, missing) Then
                    rows.Clear()
                    Query(tr, params, cols, rows)
                    For k = cols.Count - missing.Count To cols.Count - 1 : cols(k).Hidden = True : Next
                End If
            End If
        End If
        WriteResult(w, cols, rows)
        Return {&H10, &HC1, rows.Count}
    End Function

    ''' <summary>The rows of SqlBulkCopy (after INSERT BULK): COLMETADATA, ROW tokens, DONE.</summary>
    Private Sub BulkLoad(msg As Byte())
        Dim r As New BinaryReader(New MemoryStream(msg))
        Dim count = 0
        Try
            If BulkTable Is Nothing OrElse r.ReadByte() <> &H81 Then Throw New InvalidDataException("bulk load without INSERT BULK")
            Dim types As New List(Of TypeInfo), names As New List(Of String)
            For i = 1 To r.ReadUInt16()
                r.ReadUInt32() : r.ReadUInt16()
                Dim ti = ReadTypeInfo(r)
                If ti.T = &H63 OrElse ti.T = &H23 OrElse ti.T = &H22 Then
                    For p = 1 To r.ReadByte() : r.ReadBytes(r.ReadUInt16() * 2) : Next
                End If
                types.Add(ti)
                names.Add(Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2)))
            Next
            If BulkCols.Count = names.Count Then names = BulkCols
            Dim rows As New List(Of Object())
            While r.BaseStream.Position < msg.Length AndAlso r.ReadByte() = &HD1
                rows.Add(types.Select(Function(ti) ForSqlite(ReadData(r, ti))).ToArray())
            End While
            Using cmd = Conn.CreateCommand()
                cmd.CommandText = "SAVEPOINT bulk"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO """ & BulkTable & """ (" & String.Join(", ", names.Select(Function(n) """" & n & """")) & ") VALUES (" &
                                  String.Join(", ", names.Select(Function(n, i) "@b" & i)) & ")"
                Try
                    For Each row In rows
                        cmd.Parameters.Clear()
                        For i = 0 To row.Length - 1 : cmd.Parameters.AddWithValue("@b" & i, row(i)) : Next
                        cmd.ExecuteNonQuery()
                        count += 1
                    Next
                    Db.Exec(Conn, "RELEASE bulk")
                Catch
                    Db.Exec(Conn, "ROLLBACK TO bulk")
                    Db.Exec(Conn, "RELEASE bulk")
                    Throw
                End Try
            End Using
            Out.Done(&HFD, &H10, 0, count)
        Catch ex As Exception
            Out.Error(4866, "Bulk load failed: " & ex.Message, 16)
            Out.Done(&HFD, 2, 0, 0)
        End Try
        BulkTable = Nothing
    End Sub

    ''' <summary>Inserts the missing key columns before the top-level FROM (for CommandBehavior.KeyInfo).</summary>
    Private Function AddKeyColumns(tr As List(Of Tok), keys As List(Of String)) As Boolean
        Dim f = tr.FindIndex(Function(t) t.IsW("FROM"))
        If f < 0 OrElse f + 1 >= tr.Count Then Return False
        Dim qual = tr(f + 1).Name
        If f + 2 < tr.Count AndAlso tr(f + 2).IsW("AS") AndAlso f + 3 < tr.Count Then
            qual = tr(f + 3).Name
        ElseIf f + 2 < tr.Count AndAlso tr(f + 2).Kind = "W"c AndAlso Not tr(f + 2).IsW("WHERE", "ORDER", "GROUP", "LEFT", "RIGHT", "INNER", "JOIN", "CROSS", "LIMIT", "UNION", "HAVING", "FULL", "OUTER") Then
            qual = tr(f + 2).Name
        End If
        If qual Is Nothing Then Return False
        Dim add As New List(Of Tok)
        For Each k In keys
            add.AddRange({New Tok("O"c, ","), New Tok("Q"c, qual), New Tok("O"c, "."), New Tok("Q"c, k)})
        Next
        tr.InsertRange(f, add)
        Return True
    End Function

    ''' <summary>Runs translated SQL; for a result set fills cols and rows and returns -1, else returns the rows changed.</summary>
    Private Function Query(tr As List(Of Tok), params As Dictionary(Of String, Object), ByRef cols As List(Of Col), rows As List(Of Object())) As Integer
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = Translator.Emit(tr)
            For Each kv In params
                If cmd.CommandText.IndexOf(kv.Key, StringComparison.Ordinal) >= 0 Then cmd.Parameters.AddWithValue(kv.Key, kv.Value)
            Next
            Using rd = cmd.ExecuteReader()
                If rd.FieldCount = 0 Then Return rd.RecordsAffected
                Dim schema = rd.GetSchemaTable()
                cols = New List(Of Col)
                For i = 0 To rd.FieldCount - 1
                    Dim c As New Col With {.Name = rd.GetName(i)}
                    Dim sr = schema.Rows(i)
                    If Not IsNull(sr("BaseTableName")) AndAlso Not IsNull(sr("BaseColumnName")) Then
                        c.BaseTable = CStr(sr("BaseTableName")) : c.BaseCol = CStr(sr("BaseColumnName"))
                        Dim d As ColDecl = Nothing
                        If Decls(c.BaseTable).TryGetValue(c.BaseCol, d) Then
                            c.Type = ColType.FromDecl(d.Type)
                            c.Key = d.Pk
                            c.Identity = d.Pk AndAlso d.Type = "INTEGER"
                        End If
                    End If
                    If c.BaseCol IsNot Nothing AndAlso String.Equals(c.Name, c.BaseCol, StringComparison.OrdinalIgnoreCase) Then c.Name = SpeltAsSelected(tr, c.Name)
                    If c.BaseTable Is Nothing AndAlso Not Regex.IsMatch(c.Name, "^[\p{L}_#][\p{L}\p{N}_#@$]*$") AndAlso
                       Not tr.Exists(Function(t) t.Kind = "Q"c AndAlso t.Text = c.Name) Then c.Name = "" ' SQL Server leaves an expression without alias unnamed
                    cols.Add(c)
                Next
                If Not FmtOnly Then
                    While rd.Read()
                        Dim v(rd.FieldCount - 1) As Object
                        For i = 0 To v.Length - 1 : v(i) = rd.GetValue(i) : Next
                        rows.Add(v)
                    End While
                End If
                For i = 0 To cols.Count - 1
                    Dim c = cols(i)
                    If c.Type Is Nothing Then c.Type = ColType.FromValues(rows, i)
                    If c.Type.Tds = &HE7 AndAlso Not c.Type.Max Then
                        Dim longest = 0
                        For Each r In rows
                            If Not IsNull(r(i)) Then longest = Math.Max(longest, Convert.ToString(r(i), Inv).Length)
                        Next
                        If longest > c.Type.Size Then c.Type.Size = longest
                        If c.Type.Size > 4000 Then c.Type.Max = True
                    End If
                Next
                Return -1
            End Using
        End Using
    End Function

    ''' <summary>
    ''' SQL Server names a column selected without alias as the select list spells it (SELECT TClave
    ''' gives "TClave"); SQLite gives the declared name. The spelling of the first SELECT's list, if there.
    ''' </summary>
    Private Function SpeltAsSelected(tr As List(Of Tok), name As String) As String
        Dim s = tr.FindIndex(Function(t) t.IsW("SELECT"))
        If s < 0 Then Return name
        For k = s + 1 To tr.Count - 1
            If tr(k).IsW("FROM") Then Exit For
            If tr(k).Name IsNot Nothing AndAlso String.Equals(tr(k).Text, name, StringComparison.OrdinalIgnoreCase) AndAlso
               Not tr(k - 1).IsW("AS") AndAlso (k + 1 = tr.Count OrElse tr(k + 1).IsO(",") OrElse tr(k + 1).IsW("FROM")) Then Return tr(k).Text
        Next
        Return name
    End Function

    ''' <summary>The declared type of a column in the tables named after FROM, JOIN or UPDATE in a statement.</summary>
    Private Function DeclaredType(st As List(Of Tok), column As String) As String
        For k = 1 To st.Count - 1
            Dim table = st(k).Name
            If table Is Nothing OrElse Not st(k - 1).IsW("FROM", "JOIN", "UPDATE") Then Continue For
            Dim d As ColDecl = Nothing
            If Decls(table).TryGetValue(column, d) Then Return d.Type
        Next
        Return Nothing
    End Function

    ''' <summary>The declared columns of a table: SQLite keeps the T-SQL type names the schema gave.</summary>
    Private Function Decls(table As String) As Dictionary(Of String, ColDecl)
        Dim d As Dictionary(Of String, ColDecl) = Nothing
        If Tables.TryGetValue(table, d) Then Return d
        d = New Dictionary(Of String, ColDecl)(StringComparer.OrdinalIgnoreCase)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT name, type, pk FROM pragma_table_info(@t)"
            cmd.Parameters.AddWithValue("@t", table)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    d(rd.GetString(0)) = New ColDecl With {.Type = rd.GetString(1), .Pk = rd.GetInt64(2) > 0}
                End While
            End Using
        End Using
        Tables(table) = d
        Return d
    End Function

    ''' <summary>COLMETADATA, in browse mode TABNAME and COLINFO, then the rows.</summary>
    Private Sub WriteResult(w As TdsOut, cols As List(Of Col), rows As List(Of Object()))
        w.B(&H81) : w.U16(cols.Count)
        For Each c In cols
            w.I32(0)
            ' Always "nullable": the client reads values of a NOT NULL column as the fixed-length types.
            Dim flags = 1 Or If(c.Identity, &H10, 0) Or If(c.BaseTable IsNot Nothing AndAlso Not c.Identity, 8, 0) ' the client reads updatability through the mask 0x0B
            w.U16(flags)
            c.Type.WriteInfo(w)
            w.BStr(c.Name)
        Next
        If BrowseMode Then
            Dim tables = cols.Where(Function(c) c.BaseTable IsNot Nothing).Select(Function(c) c.BaseTable).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
            w.Token(&HA4, Sub(t)
                              For Each tb In tables : t.B(1) : t.UStr(tb) : Next
                          End Sub)
            w.Token(&HA5, Sub(t)
                              For i = 0 To cols.Count - 1
                                  Dim c = cols(i)
                                  Dim tn = If(c.BaseTable Is Nothing, 0, tables.FindIndex(Function(x) x.Equals(c.BaseTable, StringComparison.OrdinalIgnoreCase)) + 1)
                                  Dim diff = c.BaseCol IsNot Nothing AndAlso Not c.BaseCol.Equals(c.Name, StringComparison.Ordinal)
                                  t.B(i + 1) : t.B(tn)
                                  t.B(If(tn = 0, 4, 0) Or If(c.Key, 8, 0) Or If(c.Hidden, &H10, 0) Or If(diff, &H20, 0))
                                  If diff Then t.BStr(c.BaseCol)
                              Next
                          End Sub)
        End If
        For Each r In rows
            w.B(&HD1)
            For i = 0 To cols.Count - 1 : cols(i).Type.WriteValue(w, r(i)) : Next
        Next
    End Sub
End Class
