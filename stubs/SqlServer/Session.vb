' SQL Server stand-in: one client connection. Answers pre-login and login, then runs each SQL batch,
' RPC (sp_executesql with its typed parameters), transaction request and bulk load on its own
' PostgreSQL connection (one PostgreSQL database per catalog, schema dbo first on the search path),
' and sends back the results as SQL Server would: typed columns, row counts, errors.
Imports System.Net.Sockets
Imports System.Collections.Concurrent

Public Class Session
    ''' <summary>PostgreSQL server and role; SQLSERVER_PG overrides it.</summary>
    Public Shared PgServer As String = If(Environment.GetEnvironmentVariable("SQLSERVER_PG"), "Host=127.0.0.1;Port=5432;Username=arrecadacao;Password=arrecadacao")
    Public Shared Trace As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") = "1"
    Private Shared ReadOnly Written As New ConcurrentDictionary(Of String, ConcurrentDictionary(Of String, String))

    Private ReadOnly client As TcpClient
    Private wire As TdsWire
    Private pg As NpgsqlConnection
    Private db As String = ""
    Private out As New TdsOut
    Private noCount As Boolean
    Private fmtOnly As Boolean
    Private inTran As Boolean
    Private tranId As Long
    Public ReadOnly Errors As New List(Of String)

    Public Sub New(c As TcpClient)
        client = c
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' The connection
    '-------------------------------------------------------------------------------------------------
    Public Sub Run()
        Try
            client.NoDelay = True
            wire = New TdsWire(client.GetStream)
            Do
                Dim m = wire.Read()
                If m Is Nothing Then Exit Do
                out = New TdsOut
                If (m.Status And &H18) <> 0 AndAlso pg IsNot Nothing Then ResetConnection((m.Status And &H10) <> 0)
                Select Case m.Type
                    Case PRELOGIN : AnswerPreLogin()
                    Case LOGIN7 : If Not Login(m.Data) Then Send() : Exit Do
                    Case SQLBATCH
                        Dim r As New TdsIn(m.Data)
                        r.SkipAllHeaders()
                        RunBatch(Encoding.Unicode.GetString(m.Data, r.P, m.Data.Length - r.P), Nothing, False)
                    Case RPC : RunRpc(m.Data)
                    Case TRANSMGR : TransactionRequest(m.Data)
                    Case BULKLOAD : RunBulkLoad(m.Data)
                    ' Each request runs to its end before the next message is read, so an
                    ' attention cancels nothing and only gets a DONE with the attention flag. SQL
                    ' Server would stop the request still running.
                    Case ATTENTION : out.Done(TOK_DONE, DONE_ATTN, 0, 0)
                    Case Else : Exit Do
                End Select
                Send()
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException
        Catch ex As Exception
            Console.Error.WriteLine("stand-in: " & ex.ToString)
        Finally
            If pg IsNot Nothing Then pg.Dispose()
            client.Close()
        End Try
    End Sub

    Private Sub Send()
        If out.Buf.Length = 0 Then Return
        wire.Write(REPLY, out.ToArray)
    End Sub

    Private Sub AnswerPreLogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, MARS, terminator.
        Dim opts As Byte()() = {New Byte() {15, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim ids As Byte() = {0, 1, 2, 4}
        Dim offset = ids.Length * 5 + 1
        For k = 0 To ids.Length - 1
            out.B(ids(k)) : out.B(offset >> 8) : out.B(offset) : out.B(0) : out.B(opts(k).Length)
            offset += opts(k).Length
        Next
        out.B(&HFF)
        For Each o In opts : out.Bytes(o) : Next
    End Sub

    ''' <summary>
    ''' Only the catalog is read from the login record. User name and password are never checked, so
    ''' any login succeeds when its database opens, whereas SQL Server authenticates the login
    ''' first.
    ''' </summary>
    Private Function Login(data As Byte()) As Boolean
        Dim r As New TdsIn(data)
        Dim size = BitConverter.ToInt32(data, 8)
        r.P = BitConverter.ToUInt16(data, 68)
        Dim catalog = r.Ucs2(BitConverter.ToUInt16(data, 70))
        ' An empty catalog falls to arrecadacao, where SQL Server would use the login's default
        ' database.
        If catalog = "" Then catalog = "arrecadacao"
        Try
            Open(catalog)
        Catch ex As Exception
            out.Message(True, 4060, 11, "Cannot open database """ & catalog & """ requested by the login. The login failed.")
            out.Done(TOK_DONE, DONE_ERROR, 0, 0)
            Console.Error.WriteLine("stand-in: login to " & catalog & ": " & ex.Message)
            Return False
        End Try
        out.EnvString(1, catalog, "master")
        out.EnvBinary(7, Collation, {})
        out.EnvString(2, "us_english", "")
        Dim ack As New TdsOut
        ack.B(1) : ack.Bytes({&H74, 0, 0, 4}) : ack.BVarchar("Microsoft SQL Server") : ack.Bytes({15, 0, 7, &HD0})
        out.B(&HAD) : out.U16(CInt(ack.Buf.Length)) : out.Bytes(ack.ToArray)
        If size < 512 OrElse size > 32767 Then size = 4096
        out.EnvString(4, size.ToString, "4096")
        out.Done(TOK_DONE, 0, 0, 0)
        Send()
        wire.PacketSize = size
        out = New TdsOut
        Return True
    End Function

    ''' <summary>Opens the PostgreSQL database of a catalog and, once per run, gives it the compat script.</summary>
    Public Sub Open(catalog As String)
        db = catalog.ToLowerInvariant
        ' No hash aggregation: a GROUP BY without ORDER BY comes back in the order of its keys, as SQL
        ' Server's stream aggregate gives it (FrmGerarExecucaoDivida numbers certificates in that order).
        pg = New NpgsqlConnection(PgServer & ";Database=" & db & ";Pooling=false;Command Timeout=0;Include Error Detail=true;Options=-c search_path=dbo,compat,pg_catalog,public -c DateStyle=ISO,MDY -c enable_hashagg=off")
        pg.Open()
        If Not Written.ContainsKey(db) Then
            SyncLock Written
                If Not Written.ContainsKey(db) Then
                    Dim path = IO.Path.Combine(AppContext.BaseDirectory, "compat.sql")
                    Dim sb As New StringBuilder
                    For Each line In File.ReadAllLines(path)
                        sb.AppendLine(line)
                        Dim text = sb.ToString
                        If line.TrimEnd.EndsWith(";") AndAlso (text.Length - text.Replace("$$", "").Length) Mod 4 = 0 Then
                            Exec(text) : sb.Clear()
                        End If
                    Next
                    Exec("RESET search_path")
                    Dim names As New ConcurrentDictionary(Of String, String)
                    Using cmd As New NpgsqlCommand("SELECT name, written FROM compat.colnames", pg), rd = cmd.ExecuteReader
                        While rd.Read : names(rd.GetString(0)) = rd.GetString(1) : End While
                    End Using
                    Written(db) = names
                End If
            End SyncLock
        End If
    End Sub

    Private Sub Exec(sql As String)
        Using cmd As New NpgsqlCommand(sql, pg)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub ResetConnection(keepTran As Boolean)
        If inTran AndAlso Not keepTran Then
            Exec("ROLLBACK") : inTran = False
        End If
        If Not inTran Then Exec("DISCARD TEMP")
        Exec("RESET DateStyle")
        Exec("SELECT set_config('compat.language', '', false)")
        noCount = False : fmtOnly = False
        out.EnvBinary(18, {}, {})
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' Requests
    '-------------------------------------------------------------------------------------------------
    Private Sub RunRpc(data As Byte())
        Dim r As New TdsIn(data)
        r.SkipAllHeaders()
        Dim nameLen = r.U16()
        Dim proc As String
        If nameLen = &HFFFF Then
            Dim id = r.U16()
            ' Of the procedure numbers, only 10 is taken as sp_executesql. Others that SQL Server
            ' runs, such as sp_prepare (11), sp_execute (12) or sp_prepexec (13), become "#11" and
            ' so on and end in error 2812 below.
            proc = If(id = 10, "sp_executesql", "#" & id)
        Else
            proc = r.Ucs2(nameLen)
        End If
        r.U16() ' option flags
        Dim ps As New List(Of TdsValue)
        Try
            While Not r.AtEnd AndAlso r.D(r.P) <> &H80 AndAlso r.D(r.P) <> &HFF
                Dim name = r.BVarchar()
                r.B() ' status flags
                Dim c = r.TypeInfo()
                Dim v = r.Value(c)
                v.Name = name
                ps.Add(v)
            End While
        Catch ex As Exception
            Fail(8180, ex.Message, "")
            out.Done(TOK_DONEPROC, DONE_ERROR, 0, 0)
            Return
        End Try
        If proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso ps.Count > 0 Then
            Dim sql = CStr(ps(0).Value)
            ' ps(1) declares the parameters; their values follow, each with its own type.
            Dim ok = RunBatch(sql, ps.Skip(2).ToList, True)
            out.B(&H79) : out.I32(If(ok, 0, -6))
            out.Done(TOK_DONEPROC, If(ok, 0, DONE_ERROR), 0, 0)
        Else
            ' Named procedures other than sp_executesql, including any stored procedure of the
            ' database, are refused with 2812, where SQL Server would run them.
            Fail(2812, "Could not find stored procedure '" & proc & "'.", "")
            out.Done(TOK_DONEPROC, DONE_ERROR, 0, 0)
        End If
    End Sub

    Private Sub TransactionRequest(data As Byte())
        Dim r As New TdsIn(data)
        r.SkipAllHeaders()
        Dim kind = r.U16()
        Try
            Select Case kind
                Case 5 ' begin
                    Dim iso = r.B()
                    BeginTran(iso)
                Case 7, 8 ' commit, rollback
                    Dim name = r.BVarchar()
                    If kind = 8 AndAlso name <> "" Then
                        Exec("ROLLBACK TO SAVEPOINT " & Quote(name))
                    Else
                        EndTran(kind = 7)
                    End If
                Case 9 ' save
                    Exec("SAVEPOINT " & Quote(r.BVarchar()))
                Case Else
                    Fail(8509, "Distributed transactions are not supported by this server.", "")
                    out.Done(TOK_DONE, DONE_ERROR, 0, 0)
                    Return
            End Select
            out.Done(TOK_DONE, 0, 0, 0)
        Catch ex As PostgresException
            Fail(ex, "")
            out.Done(TOK_DONE, DONE_ERROR, 0, 0)
        End Try
    End Sub

    Private Shared Function Quote(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Private Sub BeginTran(Optional iso As Integer = 0)
        ' A nested BEGIN does nothing, so the first COMMIT ends the whole transaction. SQL Server
        ' counts nesting in @@TRANCOUNT and commits only when the outermost COMMIT brings it to
        ' zero.
        If inTran Then Return
        ' Levels 1 and 2 open a transaction at PostgreSQL's default level, so read uncommitted
        ' gives no dirty reads. Level 5 (snapshot) becomes serializable, not SQL Server's
        ' row-versioned snapshot.
        Exec("BEGIN" & If(iso = 3, " ISOLATION LEVEL REPEATABLE READ", If(iso >= 4, " ISOLATION LEVEL SERIALIZABLE", "")))
        Exec("SELECT set_config('compat.trancount', '1', true)")
        inTran = True
        tranId += 1
        out.EnvBinary(8, BitConverter.GetBytes(tranId), {})
    End Sub

    Private Sub EndTran(commit As Boolean)
        If Not inTran Then Return
        inTran = False
        Exec(If(commit, "COMMIT", "ROLLBACK"))
        out.EnvBinary(If(commit, 9, 10), {}, BitConverter.GetBytes(tranId))
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' Batches and statements
    '-------------------------------------------------------------------------------------------------
    ''' <summary>Runs the statements of a batch; False after the first error (which it has sent).</summary>
    Public Function RunBatch(sql As String, params As List(Of TdsValue), inProc As Boolean, Optional skip As Func(Of List(Of Tok), Boolean) = Nothing) As Boolean
        Dim stmts As List(Of List(Of Tok))
        Try
            stmts = SplitStatements(Tokenize(sql))
        Catch ex As Exception
            Fail(102, "Incorrect syntax: " & ex.Message, sql)
            If Not inProc Then out.Done(TOK_DONE, DONE_ERROR, 0, 0)
            Return False
        End Try
        ' DECLARE @v type [= value]: the batch's later statements read the value in the variable's place.
        Dim vars As New Dictionary(Of String, List(Of Tok))(StringComparer.OrdinalIgnoreCase)
        For Each s In stmts.ToList()
            If s.Count > 1 AndAlso s(0).IsWord("DECLARE") AndAlso s(1).Kind = TK.Param Then
                Dim eq = s.FindIndex(Function(x) x.IsOp("="))
                vars(s(1).Text) = If(eq > 0, s.GetRange(eq + 1, s.Count - eq - 1), New List(Of Tok) From {New Tok(TK.Word, "NULL")})
                stmts.Remove(s)
            Else
                For k = s.Count - 1 To 0 Step -1
                    If s(k).Kind = TK.Param AndAlso vars.ContainsKey(s(k).Text) Then
                        Dim value = vars(s(k).Text)
                        s.RemoveAt(k)
                        ' Each use of a declared variable becomes its initial expression in
                        ' parentheses, so that expression is evaluated again at every use and can
                        ' never be changed. In SQL Server the variable holds one value that SET or
                        ' SELECT can change later.
                        s.InsertRange(k, {New Tok(TK.Op, "(")}.Concat(value).Concat({New Tok(TK.Op, ")")}))
                    End If
                Next
            End If
        Next
        Dim tok = If(inProc, TOK_DONEINPROC, TOK_DONE)
        For i = 0 To stmts.Count - 1
            Dim more = inProc OrElse i < stmts.Count - 1
            If skip IsNot Nothing AndAlso skip(stmts(i)) Then Continue For
            Dim ok As Boolean
            Try
                ok = RunStatement(stmts(i), params, tok, more)
            Catch ex As PostgresException
                Fail(ex, Render(stmts(i)))
                ok = False
            Catch ex As Exception When Not TypeOf ex Is IOException
                Fail(50000, ex.Message, Render(stmts(i)))
                ok = False
            End Try
            ' Any failed statement ends the batch here. After most statement-level errors, such as
            ' a duplicate key, SQL Server goes on with the next statement unless XACT_ABORT is on.
            If Not ok Then
                If Not inProc Then out.Done(TOK_DONE, DONE_ERROR, 0, 0)
                Return False
            End If
        Next
        If stmts.Count = 0 AndAlso Not inProc Then out.Done(TOK_DONE, 0, 0, 0)
        Return True
    End Function

    Private Function RunStatement(stmt As List(Of Tok), params As List(Of TdsValue), tok As Byte, more As Boolean) As Boolean
        Dim w = Function(k As Integer) If(k < stmt.Count AndAlso stmt(k).Kind = TK.Word, stmt(k).Text.ToUpperInvariant, "")
        Dim doneFlag = If(more, DONE_MORE, 0)
        Select Case w(0)
            Case "SET"
                Dim arg = If(stmt.Count > 2, stmt(2).Text.Trim("'"c), "")
                Select Case w(1)
                    Case "NOCOUNT" : noCount = arg.Equals("ON", StringComparison.OrdinalIgnoreCase)
                    Case "FMTONLY" : fmtOnly = arg.Equals("ON", StringComparison.OrdinalIgnoreCase)
                    Case "LANGUAGE"
                        Using cmd As New NpgsqlCommand("SELECT set_config('compat.language', $1, false)", pg)
                            cmd.Parameters.Add(New NpgsqlParameter With {.Value = arg})
                            cmd.ExecuteNonQuery()
                        End Using
                    Case "DATEFORMAT" : If arg.Length = 3 Then Exec("SET DateStyle = 'ISO, " & arg.ToUpperInvariant & "'")
                    Case "IDENTITY_INSERT"
                        ' Identity columns take given values here; OFF moves the counter past them.
                        If w(stmt.Count - 1) = "OFF" Then
                            Using cmd As New NpgsqlCommand("SELECT compat.identity_sync($1::regclass)", pg)
                                cmd.Parameters.Add(New NpgsqlParameter With {.Value = Render(stmt.GetRange(2, stmt.Count - 3))})
                                cmd.ExecuteNonQuery()
                            End Using
                        End If
                    Case ""
                        If stmt.Count > 1 AndAlso stmt(1).Kind = TK.Param Then
                            Fail(137, "Variables are not supported by this server: " & stmt(1).Text, Render(stmt)) : Return False
                        End If
                End Select
                out.Done(tok, doneFlag, &HC2, 0)
                Return True
            Case "BEGIN", "COMMIT", "ROLLBACK"
                If w(0) = "BEGIN" AndAlso Not (w(1) = "TRAN" OrElse w(1) = "TRANSACTION") Then Exit Select
                If w(0) = "BEGIN" Then
                    BeginTran()
                ElseIf Not inTran Then
                    Fail(If(w(0) = "COMMIT", 3902, 3903), "The " & w(0) & " TRANSACTION request has no corresponding BEGIN TRANSACTION.", "")
                    Return False
                Else
                    EndTran(w(0) = "COMMIT")
                End If
                out.Done(tok, doneFlag, 0, 0)
                Return True
            Case "EXEC", "EXECUTE"
                Return ExecProc(stmt, tok, doneFlag)
            Case "INSERT"
                If w(1) = "BULK" Then
                    ' SqlBulkCopy names its table here; the rows follow as a bulk-load message.
                    Dim open = stmt.FindIndex(Function(x) x.IsOp("("))
                    ' Only the table name is kept. The column list and the WITH options that
                    ' SqlBulkCopy puts after it (such as KEEP_NULLS or FIRE_TRIGGERS), which SQL
                    ' Server obeys, are dropped.
                    bulkTable = Render(stmt.GetRange(2, If(open > 2, open, stmt.Count) - 2))
                    out.Done(tok, doneFlag, 0, 0)
                    Return True
                End If
            ' USE leaves the session on the catalog it logged in to and sends no database change,
            ' and PRINT sends no informational message, though SQL Server does both.
            Case "USE", "PRINT"
                out.Done(tok, doneFlag, 0, 0)
                Return True
            Case "BACKUP"
                If w(1) = "DATABASE" Then Return BackupDatabase(stmt, params, tok, doneFlag)
        End Select
        Return RunPg(Rewrite(stmt, AddressOf KeyOf, AddressOf ColumnsOf), params, tok, doneFlag)
    End Function

    ''' <summary>Primary key columns of the tables, by catalog and name as written ("" for none), read once from PostgreSQL's catalog.</summary>
    Private Shared ReadOnly Keys As New ConcurrentDictionary(Of String, String)

    ''' <summary>The primary key columns of a table (quoted, joined by commas), or Nothing when it has none.</summary>
    Private Function KeyOf(table As String) As String
        Dim key = Keys.GetOrAdd(db & "|" & table,
            Function(k)
                Using cmd As New NpgsqlCommand("SELECT string_agg(quote_ident(a.attname), ',' ORDER BY c.n) FROM pg_index i, unnest(i.indkey) WITH ORDINALITY c(att, n), pg_attribute a " &
                                               "WHERE i.indrelid = to_regclass($1) AND i.indisprimary AND a.attrelid = i.indrelid AND a.attnum = c.att", pg)
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = table})
                    Return If(TryCast(cmd.ExecuteScalar(), String), "")
                End Using
            End Function)
        Return If(key = "", Nothing, key)
    End Function

    ''' <summary>The columns but the identity of the tables that have one, by catalog and name as written ("" for none), read once.</summary>
    Private Shared ReadOnly Columns As New ConcurrentDictionary(Of String, String)

    ''' <summary>A table's columns but its identity column (quoted, in order, joined by commas), or Nothing when it has none.</summary>
    Private Function ColumnsOf(table As String) As String
        Dim cols = Columns.GetOrAdd(db & "|" & table,
            Function(k)
                Using cmd As New NpgsqlCommand("SELECT CASE WHEN bool_or(attidentity <> '') THEN string_agg(quote_ident(attname), ',' ORDER BY attnum) FILTER (WHERE attidentity = '') END " &
                                               "FROM pg_attribute WHERE attrelid = to_regclass($1) AND attnum > 0 AND NOT attisdropped", pg)
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = table})
                    Return If(TryCast(cmd.ExecuteScalar(), String), "")
                End Using
            End Function)
        Return If(cols = "", Nothing, cols)
    End Function

    ''' <summary>
    ''' BACKUP DATABASE name TO DISK = 'file' (name and file may be parameters): a real dump of the
    ''' catalog (pg_dump, plain SQL) written to the file, which must be in a folder that exists, as
    ''' SQL Server's must.
    ''' </summary>
    Private Function BackupDatabase(stmt As List(Of Tok), params As List(Of TdsValue), tok As Byte, doneFlag As Integer) As Boolean
        Dim valor = Function(t As Tok) As String
                        If t.Kind = TK.Param Then
                            Dim p = If(params, New List(Of TdsValue)).FirstOrDefault(Function(x) String.Equals(x.Name, t.Text, StringComparison.OrdinalIgnoreCase))
                            Return If(p Is Nothing, "", CStr(p.Value))
                        End If
                        If t.Kind = TK.Str Then Return t.Text.Substring(t.Text.IndexOf("'"c) + 1).TrimEnd("'"c).Replace("''", "'")
                        Return t.Text
                    End Function
        Dim igual = stmt.FindIndex(Function(x) x.IsOp("="))
        If stmt.Count < 3 OrElse igual < 0 OrElse igual = stmt.Count - 1 Then
            Fail(102, "Incorrect syntax near 'BACKUP'.", Render(stmt)) : Return False
        End If
        Dim catalog = valor(stmt(2)).ToLowerInvariant
        Dim arquivo = valor(stmt(igual + 1))
        If Path.DirectorySeparatorChar = "/"c Then arquivo = arquivo.Replace("\"c, "/"c)
        Dim pasta = Path.GetDirectoryName(Path.GetFullPath(arquivo))
        If Not Directory.Exists(pasta) Then
            Fail(3201, "Cannot open backup device '" & arquivo & "'. Operating system error 3(The system cannot find the path specified.).", Render(stmt))
            Return False
        End If
        Dim cs As New NpgsqlConnectionStringBuilder(PgServer)
        Dim psi As New Diagnostics.ProcessStartInfo("pg_dump") With {.RedirectStandardError = True, .UseShellExecute = False}
        For Each a In {"-h", cs.Host, "-p", cs.Port.ToString, "-U", cs.Username, "-f", arquivo, "-d", catalog}
            psi.ArgumentList.Add(a)
        Next
        psi.Environment("PGPASSWORD") = cs.Password
        Using pr = Diagnostics.Process.Start(psi)
            Dim erro = pr.StandardError.ReadToEnd()
            pr.WaitForExit()
            If pr.ExitCode <> 0 Then
                Fail(3013, "BACKUP DATABASE is terminating abnormally. " & erro.Trim, Render(stmt))
                Return False
            End If
        End Using
        out.Done(tok, doneFlag, 0, 0)
        Return True
    End Function

    ''' <summary>The system procedures that the client library itself calls.</summary>
    Private Function ExecProc(stmt As List(Of Tok), tok As Byte, doneFlag As Integer) As Boolean
        Dim nameAt = stmt.FindLastIndex(Function(x) x.Kind = TK.Word AndAlso Not x.Quoted)
        Dim proc = If(nameAt > 0, stmt(nameAt).Text.ToLowerInvariant, "")
        If proc.StartsWith("sp_tablecollations") Then
            ' SqlBulkCopy asks for the collation of each column of its destination table.
            Dim arg = stmt.Last.Text.Trim("'"c).Replace("[", "").Replace("]", "")
            Dim table = arg.Substring(arg.LastIndexOf("."c) + 1).ToLowerInvariant
            If table.StartsWith("#") Then table = """" & table & """"
            ' The collation columns come back NULL for every column, where SQL Server gives each
            ' character column its collation.
            Dim sql = "SELECT attnum::integer AS colid, attname::text AS name, NULL::bytea AS tds_collation_100, NULL::text AS collation_name " &
                      "FROM pg_attribute WHERE attrelid = to_regclass($1) AND attnum > 0 AND NOT attisdropped ORDER BY attnum"
            Dim st As New PgStatement With {.Sql = sql, .Kind = "SELECT"}
            st.Params.Add("@t")
            Return RunPg(st, New List(Of TdsValue) From {New TdsValue With {.Name = "@t", .Value = table, .Kind = "text"}}, tok, doneFlag)
        End If
        Fail(2812, "Could not find stored procedure '" & proc & "'.", Render(stmt))
        Return False
    End Function

    ''' <summary>Runs one rewritten statement and sends its result set or row count.</summary>
    Private Function RunPg(st As PgStatement, params As List(Of TdsValue), tok As Byte, doneFlag As Integer) As Boolean
        If Trace Then Console.WriteLine("[" & db & "] " & st.Sql)
        Dim textTyped = False, blanksDone = False
        For attempt = 0 To 2
            Using cmd As New NpgsqlCommand(st.Sql, pg)
                For Each name In st.Params
                    Dim v = If(params, New List(Of TdsValue)).FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
                    If v Is Nothing Then
                        Fail(137, "Must declare the scalar variable """ & name & """.", st.Sql)
                        Return False
                    End If
                    cmd.Parameters.Add(ToPg(v, textTyped))
                Next
                If inTran Then Exec("SAVEPOINT stand_in")
                Try
                    Dim count As Long = -1, rows = False
                    ' With FMTONLY on, only a SELECT is limited to its schema; INSERT, UPDATE and
                    ' DELETE still run and change rows, while SQL Server executes none of them in
                    ' that mode.
                    Dim behavior = If(fmtOnly AndAlso st.Kind = "SELECT", CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo, CommandBehavior.Default)
                    Using rd = cmd.ExecuteReader(behavior)
                        Do
                            If rd.FieldCount > 0 Then count = SendRows(rd, st, fmtOnly AndAlso st.Kind = "SELECT") : rows = True
                        Loop While rd.NextResult()
                        If Not rows Then count = rd.RecordsAffected
                    End Using
                    If inTran Then Exec("RELEASE SAVEPOINT stand_in")
                    If st.NewColumns.Count > 0 Then RememberNames(st.NewColumns)
                    If st.Kind = "CREATE" OrElse st.Kind = "ALTER" OrElse st.Kind = "DROP" Then Keys.Clear()
                    Dim dml = st.Kind = "INSERT" OrElse st.Kind = "UPDATE" OrElse st.Kind = "DELETE" OrElse st.Kind = "MERGE" OrElse
                              (st.Kind = "SELECT" AndAlso Not rows)
                    Dim curcmd = If(st.Kind = "INSERT" OrElse (st.Kind = "SELECT" AndAlso Not rows), &HC3, If(st.Kind = "DELETE", &HC4, If(st.Kind = "UPDATE", &HC5, If(rows, &HC1, 0))))
                    Dim status = doneFlag
                    If (rows OrElse dml) AndAlso count >= 0 AndAlso Not noCount Then status = status Or DONE_COUNT
                    out.Done(tok, status, curcmd, Math.Max(count, 0))
                    Return True
                Catch ex As PostgresException
                    If inTran Then Exec("ROLLBACK TO SAVEPOINT stand_in") : Exec("RELEASE SAVEPOINT stand_in")
                    ' A text parameter whose type PostgreSQL cannot infer from where it stands goes again as text.
                    If ex.SqlState = "42P18" AndAlso Not textTyped Then textTyped = True : Continue For
                    ' SQL Server reads an empty string as 0 for a number and 1900-01-01 for a date.
                    If (ex.SqlState = "22P02" OrElse ex.SqlState = "22007") AndAlso Not blanksDone AndAlso Not textTyped Then
                        blanksDone = True
                        Dim fixedParams = BlankParams(st, params)
                        If fixedParams IsNot Nothing Then params = fixedParams : Continue For
                    End If
                    Fail(ex, st.Sql)
                    Return False
                End Try
            End Using
        Next
        Return False
    End Function

    ''' <summary>The parameters again with each empty string that goes into a number or a date as SQL Server converts it; Nothing if none.</summary>
    Private Function BlankParams(st As PgStatement, params As List(Of TdsValue)) As List(Of TdsValue)
        If Not params.Any(Function(p) p.Kind = "string" AndAlso TypeOf p.Value Is String AndAlso CStr(p.Value).Trim = "") Then Return Nothing
        Dim types As String()
        If inTran Then Exec("SAVEPOINT stand_in")
        Try
            Exec("PREPARE stand_in_probe AS " & st.Sql)
            Using cmd As New NpgsqlCommand("SELECT parameter_types::text[] FROM pg_prepared_statements WHERE name = 'stand_in_probe'", pg)
                types = CType(cmd.ExecuteScalar(), String())
            End Using
            Exec("DEALLOCATE stand_in_probe")
        Catch ex As PostgresException
            If inTran Then Exec("ROLLBACK TO SAVEPOINT stand_in")
            Return Nothing
        Finally
            If inTran Then Exec("RELEASE SAVEPOINT stand_in")
        End Try
        Dim result As New List(Of TdsValue)(params)
        Dim changed = False
        For i = 0 To st.Params.Count - 1
            Dim k = result.FindIndex(Function(p) String.Equals(p.Name, st.Params(i), StringComparison.OrdinalIgnoreCase))
            Dim v = result(k)
            If v.Kind <> "string" OrElse Not TypeOf v.Value Is String OrElse CStr(v.Value).Trim <> "" Then Continue For
            Dim given As String
            Select Case types(i)
                Case "integer", "bigint", "smallint", "real", "double precision", "boolean" : given = "0"
                Case "timestamp without time zone", "date" : given = "1900-01-01"
                Case Else : Continue For
            End Select
            result(k) = New TdsValue With {.Name = v.Name, .Kind = v.Kind, .Value = given}
            changed = True
        Next
        Return If(changed, result, Nothing)
    End Function

    ''' <summary>A client value as a PostgreSQL parameter. Strings go untyped, as SQL Server literals do.</summary>
    Private Shared Function ToPg(v As TdsValue, textTyped As Boolean) As NpgsqlParameter
        Dim p As New NpgsqlParameter With {.Value = If(v.Value, DBNull.Value)}
        Select Case v.Kind
            Case "int" : p.NpgsqlDbType = NpgsqlDbType.Integer
            Case "bigint" : p.NpgsqlDbType = NpgsqlDbType.Bigint
            Case "smallint" : p.NpgsqlDbType = NpgsqlDbType.Smallint
            Case "bit" : p.NpgsqlDbType = NpgsqlDbType.Boolean
            Case "decimal" : p.NpgsqlDbType = NpgsqlDbType.Numeric
            Case "float" : p.NpgsqlDbType = NpgsqlDbType.Double
            Case "real" : p.NpgsqlDbType = NpgsqlDbType.Double
            Case "datetime" : p.NpgsqlDbType = NpgsqlDbType.Timestamp
            Case "date" : p.NpgsqlDbType = NpgsqlDbType.Date
            Case "time" : p.NpgsqlDbType = NpgsqlDbType.Time
            Case "binary" : p.NpgsqlDbType = NpgsqlDbType.Bytea
            Case "guid" : p.NpgsqlDbType = NpgsqlDbType.Uuid
            Case "text" : p.NpgsqlDbType = NpgsqlDbType.Text
            Case Else : p.NpgsqlDbType = If(textTyped, NpgsqlDbType.Text, NpgsqlDbType.Unknown)
        End Select
        Return p
    End Function

    ''' <summary>Sends COLMETADATA and the rows of the current result; returns the row count.</summary>
    Private Function SendRows(rd As NpgsqlDataReader, st As PgStatement, schemaOnly As Boolean) As Long
        Dim n = rd.FieldCount
        Dim rows As New List(Of Object())
        While Not schemaOnly AndAlso rd.Read()
            Dim vals(n - 1) As Object
            For i = 0 To n - 1
                Try
                    vals(i) = rd.GetValue(i)
                    If TypeOf vals(i) Is DateOnly Then vals(i) = CType(vals(i), DateOnly).ToDateTime(TimeOnly.MinValue)
                    If TypeOf vals(i) Is TimeOnly Then vals(i) = CType(vals(i), TimeOnly).ToTimeSpan
                Catch ex As InvalidCastException
                    vals(i) = rd.GetFieldValue(Of String)(i)
                Catch ex As OverflowException
                    vals(i) = rd.GetFieldValue(Of String)(i)
                End Try
            Next
            rows.Add(vals)
        End While
        Dim schema = If(schemaOnly, rd.GetColumnSchema(), Nothing)
        Dim names = Written.GetOrAdd(db, Function(k) New ConcurrentDictionary(Of String, String))
        Dim cols(n - 1) As TdsColumn
        For i = 0 To n - 1
            Dim c As New TdsColumn
            Dim name = rd.GetName(i)
            Dim shown As String = Nothing
            If name = "?column?" Then
                name = ""
            ElseIf st.Names.TryGetValue(name.ToLowerInvariant, shown) OrElse names.TryGetValue(name.ToLowerInvariant, shown) Then
                name = shown
            End If
            c.Name = name
            Dim ft = rd.GetFieldType(i)
            If ft Is GetType(DateOnly) Then ft = GetType(DateTime)
            If ft Is GetType(TimeOnly) Then ft = GetType(TimeSpan)
            Dim tn = rd.GetDataTypeName(i)
            Dim col = i
            Dim vals = rows.Select(Function(r) r(col)).Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull).ToList
            If vals.Any(Function(v) v.GetType IsNot ft) Then ft = GetType(String)
            If ft Is GetType(Short) OrElse ft Is GetType(Byte) Then
                c.Type = &H26 : c.Size = 2
            ElseIf ft Is GetType(Integer) Then
                c.Type = &H26 : c.Size = 4
            ElseIf ft Is GetType(Long) Then
                c.Type = &H26 : c.Size = 8
            ElseIf ft Is GetType(Boolean) Then
                c.Type = &H68 : c.Size = 1
            ElseIf ft Is GetType(Double) Then
                c.Type = &H6D : c.Size = 8
            ElseIf ft Is GetType(Single) Then
                c.Type = &H6D : c.Size = 4
            ElseIf ft Is GetType(Decimal) Then
                c.Type = &H6C : c.Precision = 38
                Dim m = System.Text.RegularExpressions.Regex.Match(tn, "\((\d+),(\d+)\)")
                If m.Success Then
                    c.Precision = Math.Min(38, CInt(m.Groups(1).Value)) : c.Scale = CInt(m.Groups(2).Value)
                Else
                    c.Scale = If(vals.Count = 0, 0, vals.Max(Function(v) (Decimal.GetBits(CDec(v))(3) >> 16) And &HFF))
                End If
                c.Size = If(c.Precision <= 9, 5, If(c.Precision <= 19, 9, If(c.Precision <= 28, 13, 17)))
            ElseIf ft Is GetType(DateTime) Then
                For k = 0 To rows.Count - 1
                    If TypeOf rows(k)(i) Is DateTime AndAlso CDate(rows(k)(i)).Kind = DateTimeKind.Utc Then rows(k)(i) = CDate(rows(k)(i)).ToLocalTime
                Next
                If tn = "date" Then
                    c.Type = &H28
                ElseIf vals.Any(Function(v) CDate(v).Year < 1753) Then
                    c.Type = &H2A : c.Scale = 7
                Else
                    c.Type = &H6F : c.Size = 8
                End If
            ElseIf ft Is GetType(TimeSpan) Then
                c.Type = &H29 : c.Scale = 7
            ElseIf ft Is GetType(Guid) Then
                c.Type = &H24 : c.Size = 16
            ElseIf ft Is GetType(Byte()) Then
                c.Type = &HA5 : c.Size = If(vals.Any(Function(v) CType(v, Byte()).Length > 8000), &HFFFF, 8000)
            Else
                ' Every text column goes out as nvarchar, and so does any column whose values
                ' don't all match the reader's type. The client sees nvarchar, or nvarchar(max)
                ' past 4000 characters, where SQL Server might report varchar, char or text.
                c.Type = &HE7 : c.Size = If(vals.Any(Function(v) TdsColumn.TextOf(v).Length > 4000), &HFFFF, 8000)
            End If
            If schema IsNot Nothing AndAlso (schema(i).IsIdentity.GetValueOrDefault OrElse schema(i).IsAutoIncrement.GetValueOrDefault) Then c.Flags = c.Flags Or &H10
            cols(i) = c
        Next
        out.B(&H81) : out.U16(n)
        For Each c In cols : c.WriteMeta(out) : Next
        For Each r In rows
            out.B(&HD1)
            For i = 0 To n - 1 : cols(i).WriteValue(out, r(i)) : Next
        Next
        Return rows.Count
    End Function

    ''' <summary>Keeps the names of new columns as written, for the column names of results.</summary>
    Private Sub RememberNames(cols As List(Of String))
        Dim names = Written.GetOrAdd(db, Function(k) New ConcurrentDictionary(Of String, String))
        For Each c In cols
            If c = c.ToLowerInvariant Then Continue For
            names(c.ToLowerInvariant) = c
            Using cmd As New NpgsqlCommand("INSERT INTO compat.colnames (name, written) VALUES ($1, $2) ON CONFLICT (name) DO UPDATE SET written = EXCLUDED.written", pg)
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = c.ToLowerInvariant})
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = c})
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' Bulk load (SqlBulkCopy): COLMETADATA, rows, DONE.
    '-------------------------------------------------------------------------------------------------
    Private Sub RunBulkLoad(data As Byte())
        Dim r As New TdsIn(data)
        Dim cols As New List(Of TdsColumn)
        Dim count As Long = 0
        Try
            If r.B() <> &H81 Then Throw New InvalidDataException("bulk load without COLMETADATA")
            Dim n = r.U16()
            For i = 1 To n
                r.I32() : r.U16()
                Dim c = r.TypeInfo()
                c.Name = r.BVarchar()
                cols.Add(c)
            Next
            Dim table = bulkTable
            Dim sql = "INSERT INTO " & table & " (" & String.Join(", ", cols.Select(Function(c) Quote(c.Name.ToLowerInvariant))) & ") VALUES (" &
                      String.Join(", ", Enumerable.Range(1, n).Select(Function(k) "$" & k)) & ")"
            ' Rows are inserted one statement at a time, in a transaction of their own unless one
            ' is already open, so a single failing row undoes every row of the load.
            If Not inTran Then Exec("BEGIN")
            Try
                While r.B() = &HD1
                    Using cmd As New NpgsqlCommand(sql, pg)
                        For Each c In cols : cmd.Parameters.Add(ToPg(r.Value(c), False)) : Next
                        cmd.ExecuteNonQuery()
                    End Using
                    count += 1
                End While
                If Not inTran Then Exec("COMMIT")
            Catch ex As Exception
                If Not inTran Then Exec("ROLLBACK")
                Throw
            End Try
            out.Done(TOK_DONE, DONE_COUNT, &HC3, count)
        Catch ex As PostgresException
            Fail(ex, "insert bulk")
            out.Done(TOK_DONE, DONE_ERROR, 0, 0)
        Catch ex As Exception When Not TypeOf ex Is IOException
            Fail(4866, "The bulk load failed: " & ex.Message, "insert bulk")
            out.Done(TOK_DONE, DONE_ERROR, 0, 0)
        End Try
    End Sub

    Private bulkTable As String

    '-------------------------------------------------------------------------------------------------
    ' Errors
    '-------------------------------------------------------------------------------------------------
    Private Sub Fail(number As Integer, message As String, sql As String)
        ' Every error goes out at severity 16, while SQL Server gives some of the numbers used
        ' here other severities, such as 14 for 2627 and 13 for 1205.
        out.Message(True, number, 16, message)
        Errors.Add(message)
        Console.Error.WriteLine("stand-in [" & db & "] error " & number & ": " & message & If(sql = "", "", vbLf & "  in: " & sql))
    End Sub

    ''' <summary>A PostgreSQL error as SQL Server numbers and words it, where the program may look.</summary>
    Private Sub Fail(ex As PostgresException, sql As String)
        Dim name = If(ex.ConstraintName, If(ex.ColumnName, ""))
        Dim quoted = System.Text.RegularExpressions.Regex.Match(ex.MessageText, """([^""]+)""").Groups(1).Value
        Dim number = 50000, text = ex.MessageText
        Select Case ex.SqlState
            Case "23505"
                number = 2627
                ' The text always names a PRIMARY KEY constraint, even for a unique constraint,
                ' which SQL Server words as UNIQUE KEY. The detail is PostgreSQL's, not SQL
                ' Server's "The duplicate key value is (...)".
                text = "Violation of PRIMARY KEY constraint '" & name & "'. Cannot insert duplicate key in object 'dbo." & ex.TableName & "'. " & ex.Detail
            Case "42P01" : number = 208 : text = "Invalid object name '" & quoted & "'."
            Case "42703" : number = 207 : text = "Invalid column name '" & quoted & "'."
            Case "23502" : number = 515 : text = "Cannot insert the value NULL into column '" & ex.ColumnName & "', table '" & db & ".dbo." & ex.TableName & "'; column does not allow nulls. INSERT fails."
            Case "23503" : number = 547 : text = "The statement conflicted with the FOREIGN KEY constraint """ & name & """. " & ex.Detail
            Case "22012" : number = 8134 : text = "Divide by zero error encountered."
            Case "22001" : number = 8152 : text = "String or binary data would be truncated."
            Case "22P02", "22007", "22008" : number = 245 : text = "Conversion failed: " & ex.MessageText
            Case "22003" : number = 8115 : text = "Arithmetic overflow error: " & ex.MessageText
            Case "42P07" : number = 2714 : text = "There is already an object named '" & quoted & "' in the database."
            Case "42601" : number = 102 : text = "Incorrect syntax near '" & quoted & "'. (" & ex.MessageText & ")"
            Case "42883" : number = 195 : text = ex.MessageText
            Case "40P01" : number = 1205 : text = "Transaction was deadlocked on lock resources with another process and has been chosen as the deadlock victim. Rerun the transaction."
        End Select
        Fail(number, text, sql)
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' Script mode: runs a T-SQL file (GO between batches) on a catalog, as sqlcmd would. It can run
    ' again on a catalog that has data: the tables already there, and the rows the script puts into
    ' them, are left as they are.
    '-------------------------------------------------------------------------------------------------
    Public Shared Function RunScript(catalog As String, path As String) As Integer
        Dim s As New Session(Nothing)
        s.Open(catalog)
        Dim existing As New HashSet(Of String)
        Using cmd As New NpgsqlCommand("SELECT tablename::text FROM pg_tables WHERE schemaname = 'dbo'", s.pg), rd = cmd.ExecuteReader
            While rd.Read : existing.Add(rd.GetString(0)) : End While
        End Using
        Dim kept = Function(stmt As List(Of Tok)) As Boolean
                       Dim at = -1
                       If stmt.Count > 2 AndAlso stmt(0).IsWord("CREATE") AndAlso stmt(1).IsWord("TABLE") Then at = 2
                       If stmt.Count > 2 AndAlso stmt(0).IsWord("INSERT") AndAlso stmt(1).IsWord("INTO") Then at = 2
                       If at < 0 Then Return False
                       While at + 2 < stmt.Count AndAlso stmt(at + 1).IsOp(".") : at += 2 : End While
                       Return existing.Contains(stmt(at).Text.ToLowerInvariant)
                   End Function
        Dim batch As New StringBuilder
        Dim failed = 0
        Dim lines = File.ReadAllLines(path).ToList
        lines.Add("GO")
        For Each line In lines
            ' Only a line that is GO alone splits batches. A GO with a repeat count, which sqlcmd
            ' runs that many times, stays inside the batch as text.
            If line.Trim.Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                If batch.ToString.Trim <> "" AndAlso Not s.RunBatch(batch.ToString, Nothing, False, kept) Then failed += 1
                s.out = New TdsOut
                batch.Clear()
            Else
                batch.AppendLine(line)
            End If
        Next
        s.pg.Dispose()
        Return If(failed = 0, 0, 1)
    End Function

End Class
