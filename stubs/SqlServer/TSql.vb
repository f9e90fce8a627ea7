' SQL Server stand-in: reads the T-SQL that the program sends, splits a batch into statements and
' rewrites each one into PostgreSQL, changing only what PostgreSQL does not take (TOP, [brackets],
' #temp tables, CONVERT and CAST to T-SQL types, date parts, @@IDENTITY, OUTPUT INSERTED, UPDATE and
' DELETE with a FROM join, also after a WITH list, T-SQL types in CREATE TABLE, the identity column left
' out of an INSERT with no column list), and gives a one-table SELECT without ORDER BY the order of
' the table's key, as SQL Server reads it. The functions and operators that PostgreSQL can be given
' (ISNULL, LEN, string +, ...) live in compat.sql instead.

Public Enum TK
    Word
    Str
    Num
    Param
    Var
    Temp
    Op
    Raw
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Public Space As Boolean
    Public Quoted As Boolean

    Public Sub New(kind As TK, text As String, Optional space As Boolean = True)
        Me.Kind = kind : Me.Text = text : Me.Space = space
    End Sub

    ''' <summary>True when this is an unquoted word equal to one of the given keywords.</summary>
    Public Function IsWord(ParamArray words As String()) As Boolean
        If Kind <> TK.Word OrElse Quoted Then Return False
        For Each w In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

''' <summary>One statement ready for PostgreSQL.</summary>
Public Class PgStatement
    Public Sql As String
    ''' <summary>Upper-case first word of the T-SQL statement (SELECT, INSERT, SET, ...); after a WITH list, that of the statement using it.</summary>
    Public Kind As String
    Public Tokens As List(Of Tok)
    ''' <summary>T-SQL parameter names in the order of $1, $2, ...</summary>
    Public Params As New List(Of String)
    ''' <summary>Result column names as the T-SQL wrote them, by lower-case name.</summary>
    Public Names As New Dictionary(Of String, String)
    ''' <summary>Columns of a CREATE TABLE or ALTER TABLE ADD, as written.</summary>
    Public NewColumns As New List(Of String)
End Class

Public Module TSql

    Private ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "GROUP", "ORDER", "BY", "HAVING", "UNION", "ALL", "EXCEPT", "INTERSECT", "INTO",
        "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS", "JOIN", "ON", "AND", "OR", "NOT", "AS", "SET", "VALUES",
        "WITH", "END", "CASE", "WHEN", "THEN", "ELSE", "IS", "NULL", "IN", "LIKE", "BETWEEN", "EXISTS", "LIMIT",
        "OUTPUT", "DISTINCT", "TOP", "ASC", "DESC", "OFFSET", "FOR", "USING", "RETURNING", "APPLY", "OVER"}

    Private ReadOnly StatementStarts As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "TRUNCATE", "DECLARE", "EXEC", "EXECUTE", "BEGIN",
        "COMMIT", "ROLLBACK", "IF", "PRINT", "USE", "GRANT", "MERGE", "WHILE", "RETURN", "SAVE"}

    '-------------------------------------------------------------------------------------------------
    ' Tokens
    '-------------------------------------------------------------------------------------------------
    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i As Integer = 0, n As Integer = sql.Length, sp As Boolean = False
        While i < n
            Dim c As Char = sql(i)
            If Char.IsWhiteSpace(c) Then
                sp = True : i += 1 : Continue While
            End If
            If c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
                sp = True : Continue While
            End If
            If c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim level As Integer = 0
                Do
                    If i + 1 < n AndAlso sql(i) = "/"c AndAlso sql(i + 1) = "*"c Then
                        level += 1 : i += 2
                    ElseIf i + 1 < n AndAlso sql(i) = "*"c AndAlso sql(i + 1) = "/"c Then
                        level -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While level > 0 AndAlso i < n
                sp = True : Continue While
            End If
            Dim start As Integer = i
            Dim t As Tok
            If c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1 : start = i
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then i += 2 : Continue While
                        Exit While
                    End If
                    i += 1
                End While
                i += 1
                t = New Tok(TK.Str, sql.Substring(start, Math.Min(i, n) - start))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close As Char = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If sql(i) = close Then
                        If i + 1 < n AndAlso sql(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                i += 1
                t = New Tok(TK.Word, sb.ToString) With {.Quoted = True}
            ElseIf c = "@"c OrElse c = "#"c Then
                i += 1
                While i < n AndAlso (sql(i) = "@"c OrElse sql(i) = "#"c) : i += 1 : End While
                While i < n AndAlso IsWordChar(sql(i)) : i += 1 : End While
                Dim s = sql.Substring(start, i - start)
                t = New Tok(If(c = "#"c, TK.Temp, If(s.StartsWith("@@"), TK.Var, TK.Param)), s)
            ElseIf c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                i += 2
                While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                t = New Tok(TK.Raw, "'\x" & sql.Substring(start + 2, i - start - 2) & "'::bytea")
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c) Then
                    i += 2
                    While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                End If
                t = New Tok(TK.Num, sql.Substring(start, i - start))
            ElseIf IsWordChar(c) Then
                While i < n AndAlso (IsWordChar(sql(i)) OrElse sql(i) = "$"c OrElse sql(i) = "#"c OrElse sql(i) = "@"c) : i += 1 : End While
                t = New Tok(TK.Word, sql.Substring(start, i - start))
            Else
                Dim two As String = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "!<" OrElse two = "!>" OrElse two = "::" OrElse two = "||" Then
                    i += 2
                Else
                    i += 1
                End If
                t = New Tok(TK.Op, sql.Substring(start, i - start))
                If t.Text = "!<" Then t.Text = ">="
                If t.Text = "!>" Then t.Text = "<="
            End If
            t.Space = sp
            sp = False
            r.Add(t)
        End While
        Return r
    End Function

    Private Function IsWordChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c
    End Function

    Public Function Render(toks As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder
        Dim prev As Tok = Nothing
        For Each t In toks
            ' T-SQL takes a number run into a keyword ("0and"); PostgreSQL needs the space.
            If sb.Length > 0 AndAlso (t.Space OrElse (prev IsNot Nothing AndAlso prev.Kind = TK.Num AndAlso t.Kind = TK.Word)) Then sb.Append(" "c)
            prev = t
            Select Case t.Kind
                Case TK.Word
                    If t.Quoted OrElse t.Text.Any(Function(ch) AscW(ch) > 127) Then
                        sb.Append(""""c).Append(t.Text.ToLowerInvariant.Replace("""", """""")).Append(""""c)
                    Else
                        sb.Append(t.Text)
                    End If
                Case TK.Temp
                    sb.Append(""""c).Append(t.Text.ToLowerInvariant).Append(""""c)
                Case Else
                    sb.Append(t.Text)
            End Select
        Next
        Return sb.ToString
    End Function

    '-------------------------------------------------------------------------------------------------
    ' Statements: T-SQL needs no semicolons, so a new statement starts at a statement keyword.
    '-------------------------------------------------------------------------------------------------
    Public Function SplitStatements(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim all As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth As Integer = 0, sawValues As Boolean = False, sawSelect As Boolean = False, sawSet As Boolean = False
        ' The statement that follows a WITH list of common table expressions (WITH x AS (...) UPDATE ...).
        Dim main As String = Nothing
        For Each t In toks
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If depth = 0 Then
                If t.IsOp(";") Then
                    If cur.Count > 0 Then all.Add(cur)
                    cur = New List(Of Tok) : sawValues = False : sawSelect = False : sawSet = False : main = Nothing
                    Continue For
                End If
                If cur.Count > 0 AndAlso t.Kind = TK.Word AndAlso Not t.Quoted Then
                    Dim first = If(main, cur(0).Text.ToUpperInvariant)
                    Dim prev = cur(cur.Count - 1)
                    Dim split As Boolean = False
                    If first = "WITH" AndAlso t.IsWord("SELECT", "INSERT", "UPDATE", "DELETE", "MERGE") Then
                        ' A common table expression (WITH x AS (...)) goes on into the one statement that uses it.
                        main = t.Text.ToUpperInvariant
                    ElseIf StatementStarts.Contains(t.Text) Then
                        split = Not prev.IsWord("ON", "FOR", "INSTEAD", "AFTER", "OR") AndAlso
                            Not (first = "BEGIN" AndAlso cur.Count = 1) AndAlso
                            Not (t.IsWord("IF") AndAlso prev.IsWord("DROP", "TABLE")) AndAlso
                            Not (first = "IF" OrElse (first = "CREATE" AndAlso cur.Any(Function(x) x.IsWord("PROCEDURE", "PROC", "FUNCTION", "TRIGGER"))))
                    ElseIf t.IsWord("SELECT") Then
                        split = Not prev.IsWord("UNION", "ALL", "EXCEPT", "INTERSECT", "AS", "FOR", "DISTINCT") AndAlso
                            Not (first = "INSERT" AndAlso Not sawValues AndAlso Not sawSelect) AndAlso first <> "IF"
                        If first = "INSERT" Then sawSelect = True
                    ElseIf t.IsWord("SET") Then
                        split = Not (first = "UPDATE" AndAlso Not sawSet) AndAlso Not prev.IsWord("ON", "DELETE", "UPDATE") AndAlso first <> "IF"
                        If first = "UPDATE" Then sawSet = True
                    ElseIf t.IsWord("VALUES") Then
                        sawValues = True
                    End If
                    If split Then
                        all.Add(cur)
                        cur = New List(Of Tok) : sawValues = False : sawSelect = False : sawSet = False : main = Nothing
                    End If
                End If
            End If
            cur.Add(t)
        Next
        If cur.Count > 0 Then all.Add(cur)
        Return all
    End Function

    '-------------------------------------------------------------------------------------------------
    ' Helpers over a token list
    '-------------------------------------------------------------------------------------------------
    ''' <summary>Index of the ")" that closes the "(" at open.</summary>
    Public Function CloseOf(t As List(Of Tok), open As Integer) As Integer
        Dim d As Integer = 0
        For i = open To t.Count - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then
                d -= 1
                If d = 0 Then Return i
            End If
        Next
        Return t.Count - 1
    End Function

    ''' <summary>The arguments between open and close, split at top-level commas, as [start, end) ranges.</summary>
    Private Function Args(t As List(Of Tok), open As Integer, close As Integer) As List(Of Integer())
        Dim r As New List(Of Integer())
        Dim d As Integer = 0, s As Integer = open + 1
        For i = open + 1 To close - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(i).IsOp(",") Then r.Add({s, i}) : s = i + 1
        Next
        If close > open + 1 Then r.Add({s, close})
        Return r
    End Function

    Private Function Part(t As List(Of Tok), range As Integer()) As List(Of Tok)
        Return t.GetRange(range(0), range(1) - range(0))
    End Function

    Private Function Raw(text As String, Optional space As Boolean = True) As Tok
        Return New Tok(TK.Raw, text, space)
    End Function

    ''' <summary>First index from start on at depth 0 (relative to start) holding one of the words; -1 if none before the scope ends.</summary>
    Private Function FindWord(t As List(Of Tok), start As Integer, ParamArray words As String()) As Integer
        Dim d As Integer = 0
        For i = start To t.Count - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then
                d -= 1
                If d < 0 Then Return -1
            End If
            If d = 0 AndAlso t(i).IsWord(words) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>End (exclusive) of the query scope that starts at start: its closing ")" or the end.</summary>
    Private Function ScopeEnd(t As List(Of Tok), start As Integer) As Integer
        Dim d As Integer = 0
        For i = start To t.Count - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then
                d -= 1
                If d < 0 Then Return i
            End If
        Next
        Return t.Count
    End Function

    '-------------------------------------------------------------------------------------------------
    ' Types
    '-------------------------------------------------------------------------------------------------
    ''' <summary>PostgreSQL type for a T-SQL type name and its arguments; inTable gives citext for text columns.</summary>
    Public Function MapType(name As String, targs As String, inTable As Boolean) As String
        Dim a = targs.Replace(" ", "")
        Dim nums = a.Split(","c)
        Select Case name.ToLowerInvariant
            Case "int", "integer" : Return "integer"
            Case "bigint" : Return "bigint"
            ' SQL Server's tinyint takes only 0 to 255. Smallint also takes negatives and values
            ' up to 32767, so a value outside the tinyint range is stored without the error SQL
            ' Server raises.
            Case "smallint", "tinyint" : Return "smallint"
            Case "bit" : Return "boolean"
            Case "decimal", "numeric", "dec"
                If a = "" Then Return "numeric(18,0)"
                If nums.Length = 1 Then Return "numeric(" & nums(0) & ",0)"
                Return "numeric(" & a & ")"
            Case "money" : Return "numeric(19,4)"
            Case "smallmoney" : Return "numeric(10,4)"
            Case "float" : Return If(a <> "" AndAlso Val(a) <= 24, "real", "double precision")
            Case "real" : Return "real"
            ' SQL Server's datetime rounds to .000, .003 or .007 seconds, and smalldatetime to the
            ' minute. Timestamp(3) keeps any millisecond, so stored values can differ from SQL
            ' Server's in their last digits.
            Case "datetime", "smalldatetime" : Return "timestamp(3)"
            ' SQL Server's datetime2 takes up to 7 fractional digits, but PostgreSQL stops at 6.
            ' Datetime2(7) becomes timestamp(6), so the seventh digit (100 ns) is lost.
            Case "datetime2" : Return "timestamp(" & If(a = "", "6", Math.Min(6, CInt(Val(a))).ToString) & ")"
            ' SQL Server's datetimeoffset keeps the offset it was given. Timestamptz stores only
            ' the instant, so the original offset cannot be read back.
            Case "datetimeoffset" : Return "timestamptz"
            Case "date" : Return "date"
            Case "time" : Return "time"
            Case "char", "varchar", "nchar", "nvarchar", "character", "sysname"
                ' Inside a table, every char, varchar, nchar and nvarchar column becomes unbounded
                ' citext. A string longer than the declared length is stored, where SQL Server
                ' rejects it with a truncation error. Char(n) values are not padded with spaces to
                ' n as SQL Server pads them.
                If inTable Then Return "citext"
                If a = "" Then Return "varchar(30)"
                If a.Equals("max", StringComparison.OrdinalIgnoreCase) Then Return "text"
                Return "varchar(" & a & ")"
            ' SQL Server checks that an xml value is well formed and keeps the base type of an
            ' sql_variant value. Here both are plain text, with neither check nor type.
            Case "text", "ntext", "xml", "sql_variant" : Return If(inTable, "citext", "text")
            ' SQL Server fills a rowversion (timestamp) column by itself and changes it on every
            ' update of the row. Here it is a plain bytea column that nothing fills.
            Case "binary", "varbinary", "image", "rowversion", "timestamp" : Return "bytea"
            Case "uniqueidentifier" : Return "uuid"
        End Select
        Return name & If(a = "", "", "(" & a & ")")
    End Function

    ''' <summary>Reads a type at t(i) (word plus optional "(args)") and returns its PostgreSQL spelling; last gets the index after it.</summary>
    Private Function ReadType(t As List(Of Tok), i As Integer, inTable As Boolean, ByRef last As Integer) As String
        Dim name = t(i).Text
        last = i + 1
        ' dbo.typename or [dbo].[int]
        If last + 1 < t.Count AndAlso t(last).IsOp(".") Then name = t(last + 1).Text : last += 2
        If name.Equals("double", StringComparison.OrdinalIgnoreCase) AndAlso last < t.Count AndAlso t(last).IsWord("precision") Then name = "float" : last += 1
        Dim targs As String = ""
        If last < t.Count AndAlso t(last).IsOp("(") Then
            Dim c = CloseOf(t, last)
            targs = String.Join("", t.GetRange(last + 1, c - last - 1).Select(Function(x) x.Text))
            last = c + 1
        End If
        Return MapType(name, targs, inTable)
    End Function

    '-------------------------------------------------------------------------------------------------
    ' The rewrite
    '-------------------------------------------------------------------------------------------------
    ''' <summary>The T-SQL statement as PostgreSQL takes it; keyOf names a table's primary key columns (Nothing for none).</summary>
    Public Function Rewrite(stmt As List(Of Tok), Optional keyOf As Func(Of String, String) = Nothing, Optional columnsOf As Func(Of String, String) = Nothing) As PgStatement
        Dim t As New List(Of Tok)(stmt)
        Dim r As New PgStatement With {.Kind = If(t.Count > 0 AndAlso t(0).Kind = TK.Word, t(0).Text.ToUpperInvariant, "")}
        If r.Kind = "CREATE" AndAlso t.Count > 2 AndAlso t(1).IsWord("TABLE") Then
            CreateTable(t, r)
        ElseIf r.Kind = "ALTER" AndAlso t.Count > 3 AndAlso t(1).IsWord("TABLE") Then
            AlterTable(t, r)
        End If
        Functions(t)
        TableHints(t)
        Apply(t)
        Top(t)
        ' WITH x AS (...) ahead of a statement: the list stays in front, the statement is rewritten as its kind.
        Dim ctes As New List(Of Tok)
        Dim main = If(r.Kind = "WITH", FindWord(t, 1, "SELECT", "INSERT", "UPDATE", "DELETE", "MERGE"), -1)
        If main > 0 Then
            ctes = t.GetRange(0, main) : t.RemoveRange(0, main)
            r.Kind = t(0).Text.ToUpperInvariant
        End If
        If r.Kind = "UPDATE" OrElse r.Kind = "DELETE" Then UpdateDelete(t, r.Kind)
        If r.Kind = "INSERT" Then InsertColumns(t, columnsOf)
        If r.Kind = "INSERT" OrElse r.Kind = "UPDATE" OrElse r.Kind = "DELETE" Then Output(t)
        If r.Kind = "SELECT" Then SelectList(t, r)
        If r.Kind = "SELECT" Then
            Dim into = FindWord(t, 0, "INTO")
            If into > 0 AndAlso into + 1 < t.Count AndAlso t(into + 1).Kind = TK.Temp Then t.Insert(into + 1, Raw("TEMP"))
        End If
        t.InsertRange(0, ctes)
        OrderBy(t)
        If r.Kind = "SELECT" AndAlso ctes.Count = 0 AndAlso keyOf IsNot Nothing Then KeyOrder(t, keyOf)
        ' Variables and parameters last, once the tokens have settled.
        For i = 0 To t.Count - 1
            Dim x = t(i)
            If x.Kind = TK.Param Then
                Dim k = r.Params.FindIndex(Function(p) String.Equals(p, x.Text, StringComparison.OrdinalIgnoreCase))
                ' A parameter standing alone as a CASE result gets a number of its own, so PostgreSQL types it
                ' from the other results (text '2' beside an int column is an int), as SQL Server's precedence does.
                Dim caseResult = i > 0 AndAlso t(i - 1).IsWord("THEN", "ELSE") AndAlso i + 1 < t.Count AndAlso t(i + 1).IsWord("END", "WHEN", "ELSE")
                If k < 0 OrElse caseResult Then r.Params.Add(x.Text) : k = r.Params.Count - 1
                t(i) = New Tok(TK.Raw, "$" & (k + 1).ToString, x.Space)
            ElseIf x.Kind = TK.Var Then
                Dim v As String
                Select Case x.Text.ToUpperInvariant
                    Case "@@IDENTITY" : v = "scope_identity()"
                    Case "@@SPID" : v = "pg_backend_pid()"
                    ' SQL Server's @@ERROR gives the number of the error raised by the last
                    ' statement. In this stub it is always the constant 0.
                    Case "@@ERROR" : v = "0"
                    ' SQL Server's @@VERSION and @@SERVERNAME report the real build and the
                    ' instance's own name. Here both are fixed strings, whatever server answers.
                    Case "@@VERSION" : v = "'Microsoft SQL Server 2019 (stand-in on PostgreSQL)'"
                    Case "@@SERVERNAME" : v = "'127.0.0.1'"
                    Case Else : v = "coalesce(nullif(current_setting('compat." & x.Text.Substring(2).ToLowerInvariant & "', true), ''), '0')::integer"
                End Select
                t(i) = New Tok(TK.Raw, v, x.Space)
            End If
        Next
        r.Tokens = t
        r.Sql = Render(t)
        Return r
    End Function

    ''' <summary>OUTER APPLY (...) x is LEFT JOIN LATERAL (...) x ON TRUE; CROSS APPLY is CROSS JOIN LATERAL.</summary>
    Private Sub Apply(t As List(Of Tok))
        For i = t.Count - 3 To 0 Step -1
            If t(i).IsWord("OUTER", "CROSS") AndAlso t(i + 1).IsWord("APPLY") AndAlso t(i + 2).IsOp("(") Then
                Dim outer = t(i).IsWord("OUTER")
                Dim close = CloseOf(t, i + 2), after = close + 1
                If after < t.Count AndAlso t(after).IsWord("AS") Then after += 1
                If after < t.Count AndAlso t(after).Kind = TK.Word AndAlso Not Keywords.Contains(t(after).Text) Then after += 1
                If outer Then t.Insert(after, Raw("ON TRUE"))
                t.RemoveRange(i, 2)
                t.Insert(i, Raw(If(outer, "LEFT JOIN LATERAL", "CROSS JOIN LATERAL"), True))
            End If
        Next
    End Sub

    ''' <summary>CONVERT, CAST, date parts, ISNULL, IIF and COUNT.</summary>
    Private Sub Functions(t As List(Of Tok))
        Dim i As Integer = 0
        While i < t.Count - 1
            Dim w = t(i)
            If w.Kind = TK.Word AndAlso Not w.Quoted AndAlso t(i + 1).IsOp("(") AndAlso Not (i > 0 AndAlso t(i - 1).IsOp(".")) Then
                Dim open = i + 1, close = CloseOf(t, i + 1)
                Dim a = Args(t, open, close)
                Select Case w.Text.ToUpperInvariant
                    ' TRY_CONVERT becomes a plain CAST. A value that cannot convert therefore
                    ' raises a PostgreSQL error, where SQL Server's TRY_CONVERT yields NULL.
                    Case "CONVERT", "TRY_CONVERT"
                        If a.Count >= 2 Then
                            Dim last As Integer
                            Dim pgType = ReadType(t, a(0)(0), False, last)
                            Dim expr = Part(t, a(1))
                            Dim repl As New List(Of Tok) From {Raw("CAST(", w.Space)}
                            If a.Count >= 3 AndAlso (pgType.StartsWith("varchar") OrElse pgType = "text") Then
                                repl.Add(Raw("compat.convert_text(", False)) : repl.AddRange(expr) : repl.Add(Raw(",", False)) : repl.AddRange(Part(t, a(2))) : repl.Add(Raw(")", False))
                            ElseIf a.Count >= 3 AndAlso (pgType.StartsWith("timestamp") OrElse pgType = "date") Then
                                repl.Add(Raw("compat.convert_date(", False)) : repl.AddRange(expr) : repl.Add(Raw(",", False)) : repl.AddRange(Part(t, a(2))) : repl.Add(Raw(")", False))
                            Else
                                repl.AddRange(expr)
                            End If
                            repl.Add(Raw("AS " & pgType & ")"))
                            t.RemoveRange(i, close - i + 1)
                            t.InsertRange(i, repl)
                            i += 1
                            Continue While
                        End If
                    ' TRY_CAST becomes plain CAST, so a failed conversion raises an error instead
                    ' of giving NULL as in SQL Server.
                    Case "CAST", "TRY_CAST"
                        If a.Count = 0 Then Exit Select
                        Dim asAt = -1
                        For k = a(a.Count - 1)(0) To close - 1
                            If t(k).IsWord("AS") AndAlso k + 1 < close Then asAt = k
                        Next
                        If asAt > 0 Then
                            Dim last As Integer
                            Dim pgType = ReadType(t, asAt + 1, False, last)
                            t.RemoveRange(asAt + 1, close - asAt - 1)
                            t.Insert(asAt + 1, Raw(pgType))
                            w.Text = "CAST"
                        End If
                    Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME"
                        If a.Count >= 2 AndAlso a(0)(1) - a(0)(0) = 1 AndAlso t(a(0)(0)).Kind = TK.Word Then
                            t(a(0)(0)) = New Tok(TK.Str, "'" & t(a(0)(0)).Text.ToLowerInvariant & "'", t(a(0)(0)).Space)
                        End If
                        ' A number where a date goes counts days from 1900-01-01, as in SQL Server.
                        For k = If(w.Text.ToUpperInvariant = "DATEADD", 2, 1) To a.Count - 1
                            If a(k)(1) - a(k)(0) = 1 AndAlso t(a(k)(0)).Kind = TK.Num Then
                                t(a(k)(0)) = Raw("(timestamp '1900-01-01' + " & t(a(k)(0)).Text & " * interval '1 day')", t(a(k)(0)).Space)
                            End If
                        Next
                    Case "ISNULL"
                        w.Text = "COALESCE"
                    Case "IIF"
                        If a.Count = 3 Then
                            Dim repl As New List(Of Tok) From {Raw("(CASE WHEN", w.Space)}
                            repl.AddRange(Part(t, a(0))) : repl.Add(Raw("THEN"))
                            repl.AddRange(Part(t, a(1))) : repl.Add(Raw("ELSE"))
                            repl.AddRange(Part(t, a(2))) : repl.Add(Raw("END)"))
                            t.RemoveRange(i, close - i + 1)
                            t.InsertRange(i, repl)
                            Continue While
                        End If
                    Case "COUNT"
                        ' COUNT is int in SQL Server, bigint in PostgreSQL.
                        If Not (close + 1 < t.Count AndAlso t(close + 1).IsWord("OVER")) Then
                            t.Insert(close + 1, Raw("AS integer)"))
                            t.Insert(i, Raw("CAST(", w.Space))
                            w.Space = False
                            i += 2
                            Continue While
                        End If
                End Select
            End If
            i += 1
        End While
    End Sub

    ''' <summary>Drops table hints such as WITH (NOLOCK), and an expression's COLLATE name (the catalog's own comparison stands in).</summary>
    Private Sub TableHints(t As List(Of Tok))
        For i = t.Count - 2 To 0 Step -1
            If t(i).IsWord("COLLATE") AndAlso t(i + 1).Kind = TK.Word Then t.RemoveRange(i, 2)
        Next
        For i = t.Count - 2 To 1 Step -1
            If t(i).IsWord("WITH") AndAlso t(i + 1).IsOp("(") AndAlso i + 2 < t.Count AndAlso
               t(i + 2).IsWord("NOLOCK", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "TABLOCKX", "XLOCK", "PAGLOCK", "INDEX", "READUNCOMMITTED", "NOWAIT", "READCOMMITTED", "SERIALIZABLE") Then
                t.RemoveRange(i, CloseOf(t, i + 1) - i + 1)
            End If
        Next
    End Sub

    ''' <summary>SELECT TOP n becomes LIMIT n at the end of that query.</summary>
    Private Sub Top(t As List(Of Tok))
        For i = t.Count - 2 To 0 Step -1
            If Not t(i).IsWord("TOP") Then Continue For
            Dim j = i - 1
            If j >= 0 AndAlso t(j).IsWord("DISTINCT", "ALL") Then j -= 1
            If j < 0 OrElse Not t(j).IsWord("SELECT") Then Continue For
            Dim count As List(Of Tok), last As Integer
            If t(i + 1).IsOp("(") Then
                last = CloseOf(t, i + 1)
                count = t.GetRange(i + 2, last - i - 2)
            Else
                last = i + 1
                count = t.GetRange(i + 1, 1)
            End If
            Dim percent = last + 1 < t.Count AndAlso t(last + 1).IsWord("PERCENT")
            If percent Then last += 1
            ' WITH TIES is dropped. SQL Server then also returns every further row that ties with
            ' the last row on the ORDER BY values. LIMIT stops at exactly the count, so tied rows
            ' beyond it are cut off.
            If last + 2 < t.Count AndAlso t(last + 1).IsWord("WITH") AndAlso t(last + 2).IsWord("TIES") Then last += 2
            t.RemoveRange(i, last - i + 1)
            Dim e = ScopeEnd(t, i)
            Dim u = FindWord(t, i, "UNION", "EXCEPT", "INTERSECT")
            If u >= 0 AndAlso u < e Then e = u
            ' TOP n PERCENT is not used by the program and reads as a plain count.
            count(0).Space = True
            t.InsertRange(e, count)
            t.Insert(e, New Tok(TK.Word, "LIMIT"))
        Next
    End Sub

    ''' <summary>One item of a FROM list: its tokens, how it is joined and its ON condition.</summary>
    Private Class FromItem
        Public Start, [End], OnStart, OnEnd As Integer
        Public Join As String = ""
        Public Name, [Alias] As String
    End Class

    Private Function LastName(s As String) As String
        Dim k = s.LastIndexOf("."c)
        Return If(k >= 0, s.Substring(k + 1), s).Trim(""""c).ToLowerInvariant
    End Function

    Private Function IsJoinWord(x As Tok) As Boolean
        Return x.IsWord("INNER", "LEFT", "RIGHT", "FULL", "CROSS", "OUTER", "JOIN")
    End Function

    ''' <summary>The items of the FROM list between s and e.</summary>
    Private Function FromItems(t As List(Of Tok), s As Integer, e As Integer) As List(Of FromItem)
        Dim r As New List(Of FromItem)
        Dim i = s, join = ""
        While i < e
            Dim it As New FromItem With {.Start = i, .Join = join, .OnStart = -1, .OnEnd = -1}
            If t(i).IsOp("(") Then
                i = CloseOf(t, i) + 1
            Else
                While i + 2 < e AndAlso t(i + 1).IsOp(".") : i += 2 : End While
                it.Name = Render(t.GetRange(it.Start, i - it.Start + 1))
                i += 1
            End If
            If i < e AndAlso t(i).IsWord("AS") Then i += 1
            If i < e AndAlso t(i).Kind = TK.Word AndAlso (t(i).Quoted OrElse Not (Keywords.Contains(t(i).Text) OrElse IsJoinWord(t(i)))) Then
                it.Alias = Render({t(i)}) : i += 1
            End If
            it.End = i
            If i < e AndAlso t(i).IsWord("ON") Then
                it.OnStart = i + 1
                i += 1
                Dim d = 0
                While i < e
                    If t(i).IsOp("(") Then d += 1
                    If t(i).IsOp(")") Then d -= 1
                    If d = 0 AndAlso (IsJoinWord(t(i)) OrElse t(i).IsOp(",")) Then Exit While
                    i += 1
                End While
                it.OnEnd = i
            End If
            r.Add(it)
            If i >= e Then Exit While
            If t(i).IsOp(",") Then
                join = "," : i += 1
            Else
                join = If(t(i).IsWord("JOIN"), "INNER", t(i).Text.ToUpperInvariant)
                While i < e AndAlso Not t(i).IsWord("JOIN") : i += 1 : End While
                i += 1
            End If
        End While
        Return r
    End Function

    ''' <summary>
    ''' UPDATE/DELETE with TOP, or with a FROM list that names the target again (T-SQL's join form),
    ''' and SET t.col = ... with a qualified column.
    ''' </summary>
    Private Sub UpdateDelete(t As List(Of Tok), kind As String)
        Dim p = 1
        Dim topN As List(Of Tok) = Nothing
        If p < t.Count AndAlso t(p).IsWord("TOP") Then
            Dim c = CloseOf(t, p + 1)
            topN = t.GetRange(p + 2, c - p - 2)
            topN(0).Space = True
            t.RemoveRange(p, c - p + 1)
        End If
        If kind = "DELETE" AndAlso p < t.Count AndAlso t(p).IsWord("FROM") Then p += 1
        Dim ts = p
        While p + 2 < t.Count AndAlso t(p + 1).IsOp(".") : p += 2 : End While
        Dim target = Render(t.GetRange(ts, p - ts + 1))
        Dim te = p + 1
        Dim setAt = If(kind = "UPDATE", FindWord(t, te, "SET"), -1)
        If setAt > 0 Then
            ' SET t.col = ... : PostgreSQL takes the bare column.
            Dim s = setAt + 1, d = 0, k = setAt + 1
            While k <= t.Count
                Dim atEnd = k = t.Count OrElse (d = 0 AndAlso t(k).IsWord("FROM", "WHERE", "OUTPUT"))
                If Not atEnd Then
                    If t(k).IsOp("(") Then d += 1
                    If t(k).IsOp(")") Then d -= 1
                End If
                If atEnd OrElse (d = 0 AndAlso t(k).IsOp(",")) Then
                    Dim eq = s
                    While eq < k AndAlso Not t(eq).IsOp("=") : eq += 1 : End While
                    If eq - s > 1 AndAlso eq < k Then
                        t(eq - 1).Space = True
                        t.RemoveRange(s, eq - 1 - s)
                        k -= eq - 1 - s
                    End If
                    s = k + 1
                    If atEnd Then Exit While
                End If
                k += 1
            End While
        End If
        Dim fromAt = FindWord(t, If(setAt > 0, setAt, te), "FROM")
        Dim whereAt = FindWord(t, If(fromAt > 0, fromAt, te), "WHERE")
        If kind = "DELETE" AndAlso fromAt < 0 AndAlso Not t(1).IsWord("FROM") Then
            t.Insert(1, Raw("FROM")) : ts += 1 : te += 1
            If whereAt > 0 Then whereAt += 1
        End If
        Dim items As List(Of FromItem) = Nothing, tgt As FromItem = Nothing
        If fromAt > 0 Then
            items = FromItems(t, fromAt + 1, If(whereAt > 0, whereAt, ScopeEnd(t, fromAt)))
            tgt = items.FirstOrDefault(Function(x) x.Alias IsNot Nothing AndAlso LastName(x.Alias) = LastName(target))
            If tgt Is Nothing Then tgt = items.FirstOrDefault(Function(x) x.Name IsNot Nothing AndAlso LastName(x.Name) = LastName(target))
        End If
        Dim whereEnd = If(whereAt > 0, ScopeEnd(t, whereAt), -1)
        Dim cond As New List(Of Tok)
        If tgt IsNot Nothing AndAlso items.All(Function(x) x.Join = "" OrElse x.Join = "," OrElse x.Join = "INNER") Then
            ' The target stands in the FROM list with inner joins: it leaves the list, the ON
            ' conditions join the WHERE.
            For Each x In items.Where(Function(y) y.OnStart >= 0)
                If cond.Count > 0 Then cond.Add(Raw("AND"))
                cond.Add(Raw("(")) : cond.AddRange(t.GetRange(x.OnStart, x.OnEnd - x.OnStart)) : cond.Add(Raw(")", False))
            Next
            If whereAt > 0 Then
                If cond.Count > 0 Then cond.Add(Raw("AND"))
                cond.Add(Raw("(")) : cond.AddRange(t.GetRange(whereAt + 1, whereEnd - whereAt - 1)) : cond.Add(Raw(")", False))
            End If
            Dim others As New List(Of Tok)
            For Each x In items.Where(Function(y) y IsNot tgt)
                If others.Count > 0 Then others.Add(Raw(",", False))
                others.AddRange(t.GetRange(x.Start, x.End - x.Start))
            Next
            Dim tail = If(whereAt > 0, whereEnd, ScopeEnd(t, fromAt))
            Dim repl As New List(Of Tok)
            If others.Count > 0 Then repl.Add(Raw(If(kind = "DELETE", "USING", "FROM"))) : repl.AddRange(others)
            If cond.Count > 0 Then repl.Add(Raw("WHERE")) : repl.AddRange(cond)
            t.RemoveRange(fromAt, tail - fromAt)
            t.InsertRange(fromAt, repl)
            t.RemoveRange(ts, te - ts)
            t.Insert(ts, Raw(tgt.Name & If(tgt.Alias IsNot Nothing, " AS " & tgt.Alias, "")))
            If kind = "DELETE" AndAlso Not t(1).IsWord("FROM") Then t.Insert(1, Raw("FROM"))
        ElseIf tgt IsNot Nothing Then
            ' With outer joins the target is joined to its own row in the FROM list.
            cond.Add(Raw("WHERE __t.ctid = " & If(tgt.Alias, tgt.Name) & ".ctid"))
            If whereAt > 0 Then
                cond.Add(Raw("AND (")) : cond.AddRange(t.GetRange(whereAt + 1, whereEnd - whereAt - 1)) : cond.Add(Raw(")", False))
                t.RemoveRange(whereAt, whereEnd - whereAt)
                t.InsertRange(whereAt, cond)
            Else
                t.InsertRange(ScopeEnd(t, fromAt), cond)
            End If
            If kind = "DELETE" Then t(fromAt) = Raw("USING", t(fromAt).Space)
            t.RemoveRange(ts, te - ts)
            t.Insert(ts, Raw(tgt.Name & " AS __t"))
        ElseIf topN IsNot Nothing Then
            cond.Add(Raw("WHERE ctid = ANY(ARRAY(SELECT ctid FROM " & target))
            If whereAt > 0 Then
                cond.AddRange(t.GetRange(whereAt, whereEnd - whereAt))
                t.RemoveRange(whereAt, whereEnd - whereAt)
            Else
                whereAt = t.Count
            End If
            cond.Add(New Tok(TK.Word, "LIMIT")) : cond.AddRange(topN) : cond.Add(Raw("))", False))
            t.InsertRange(whereAt, cond)
        End If
    End Sub

    ''' <summary>
    ''' INSERT INTO t (t.col, ...): PostgreSQL takes the bare columns. With no column list, columnsOf
    ''' names the columns of a table that has an identity column but that one, as SQL Server leaves it out.
    ''' </summary>
    Private Sub InsertColumns(t As List(Of Tok), columnsOf As Func(Of String, String))
        Dim first = If(t.Count > 1 AndAlso t(1).IsWord("INTO"), 2, 1), at = first
        While at + 2 < t.Count AndAlso t(at + 1).IsOp(".") : at += 2 : End While
        If columnsOf IsNot Nothing AndAlso at + 1 < t.Count AndAlso t(at).Kind = TK.Word AndAlso t(at + 1).IsWord("VALUES", "SELECT", "OUTPUT") Then
            Dim cols = columnsOf(Render(t.GetRange(first, at - first + 1)))
            If cols IsNot Nothing Then t.Insert(at + 1, Raw("(" & cols & ")"))
        End If
        Dim open = t.FindIndex(Function(x) x.IsOp("("))
        If open < 0 OrElse (open > 0 AndAlso t(open - 1).IsWord("VALUES", "SELECT")) Then Return
        Dim close = CloseOf(t, open)
        For k = close - 1 To open + 1 Step -1
            If t(k).IsOp(".") AndAlso k + 1 < close AndAlso t(k - 1).Kind = TK.Word Then
                t(k + 1).Space = t(k - 1).Space
                t.RemoveRange(k - 1, 2)
            End If
        Next
    End Sub

    ''' <summary>OUTPUT INSERTED.x becomes RETURNING x.</summary>
    Private Sub Output(t As List(Of Tok))
        Dim o = FindWord(t, 0, "OUTPUT")
        If o < 0 Then Return
        Dim e = FindWord(t, o + 1, "VALUES", "SELECT", "DEFAULT", "FROM", "WHERE", "EXEC", "EXECUTE")
        If e < 0 Then e = t.Count
        Dim list = t.GetRange(o + 1, e - o - 1)
        t.RemoveRange(o, e - o)
        Dim ret As New List(Of Tok)
        For k = 0 To list.Count - 1
            If list(k).IsWord("INSERTED", "DELETED") AndAlso k + 1 < list.Count AndAlso list(k + 1).IsOp(".") Then
                list(k + 2).Space = list(k).Space
                k += 1
                Continue For
            End If
            ret.Add(list(k))
        Next
        t.Add(New Tok(TK.Word, "RETURNING"))
        t.AddRange(ret)
    End Sub

    ''' <summary>
    ''' The select list of a query: T-SQL "alias = expr" items, names as written for the result, and an
    ''' empty name for an expression without an alias, as SQL Server gives it.
    ''' </summary>
    Private Sub SelectList(t As List(Of Tok), r As PgStatement)
        Dim s = 1
        If s < t.Count AndAlso t(s).IsWord("DISTINCT", "ALL") Then s += 1
        Dim e = FindWord(t, s, "FROM", "INTO", "WHERE", "GROUP", "ORDER", "UNION", "EXCEPT", "INTERSECT", "HAVING", "LIMIT")
        If e < 0 Then e = t.Count
        Dim items As New List(Of Integer())
        Dim d = 0, st = s
        For k = s To e
            If k < e AndAlso t(k).IsOp("(") Then d += 1
            If k < e AndAlso t(k).IsOp(")") Then d -= 1
            If k = e OrElse (d = 0 AndAlso t(k).IsOp(",")) Then items.Add({st, k}) : st = k + 1
        Next
        For n = items.Count - 1 To 0 Step -1
            Dim a = items(n)(0), b = items(n)(1)
            If b <= a Then Continue For
            Dim lastTok = t(b - 1)
            If b - a >= 3 AndAlso t(a).Kind = TK.Word AndAlso t(a + 1).IsOp("=") Then
                ' alias = expression
                Dim al = t(a)
                t.RemoveRange(a, 2)
                t(a).Space = al.Space
                t.Insert(b - 2, New Tok(TK.Word, al.Text) With {.Quoted = al.Quoted})
                t.Insert(b - 2, Raw("AS"))
                r.Names(al.Text.ToLowerInvariant) = al.Text
                Continue For
            End If
            Dim plain = True
            For k = a To b - 1
                If Not (t(k).Kind = TK.Word OrElse t(k).Kind = TK.Temp OrElse t(k).IsOp(".") OrElse t(k).IsOp("*")) Then plain = False
            Next
            If plain AndAlso (b - a = 1 OrElse t(a + 1).IsOp(".")) Then
                If lastTok.Kind = TK.Word Then r.Names(lastTok.Text.ToLowerInvariant) = lastTok.Text
                Continue For
            End If
            If lastTok.Kind = TK.Word AndAlso b - a >= 2 AndAlso (lastTok.Quoted OrElse Not Keywords.Contains(lastTok.Text)) AndAlso Not t(b - 2).IsOp(".") Then
                r.Names(lastTok.Text.ToLowerInvariant) = lastTok.Text
                Continue For
            End If
            If lastTok.Kind = TK.Str AndAlso b - a >= 2 AndAlso (t(b - 2).IsWord("AS") OrElse Not (t(b - 2).Kind = TK.Op OrElse t(b - 2).Kind = TK.Raw) OrElse t(b - 2).Text.EndsWith(")")) Then
                ' [AS] 'alias'
                Dim nm = lastTok.Text.Substring(1, lastTok.Text.Length - 2).Replace("''", "'")
                t(b - 1) = New Tok(TK.Word, nm, lastTok.Space) With {.Quoted = True}
                r.Names(nm.ToLowerInvariant) = nm
                Continue For
            End If
            t.Insert(b, Raw("AS ""?column?"""))
        Next
    End Sub

    ''' <summary>SQL Server sorts NULLs first in ascending order; PostgreSQL last.</summary>
    Private Sub OrderBy(t As List(Of Tok))
        For i = t.Count - 2 To 0 Step -1
            If Not (t(i).IsWord("ORDER") AndAlso t(i + 1).IsWord("BY")) Then Continue For
            Dim e = ScopeEnd(t, i)
            Dim l = FindWord(t, i, "LIMIT", "OFFSET", "FOR", "RETURNING")
            If l >= 0 AndAlso l < e Then e = l
            Dim d = 0
            For k = e To i + 2 Step -1
                Dim atEnd = (k = e)
                If Not atEnd Then
                    If t(k).IsOp(")") Then d += 1
                    If t(k).IsOp("(") Then d -= 1
                End If
                If atEnd OrElse (d = 0 AndAlso t(k).IsOp(",")) Then
                    Dim prev = t(k - 1)
                    If prev.IsWord("FIRST", "LAST") Then Continue For
                    t.Insert(k, Raw(If(prev.IsWord("DESC"), "NULLS LAST", "NULLS FIRST")))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' A query of one table without ORDER BY reads in the order of the table's primary key, as SQL
    ''' Server reads a clustered key (PostgreSQL puts an updated row at the end of the table). A query
    ''' that joins, groups, aggregates or takes DISTINCT stays as it is, as does one of a table without a key.
    ''' </summary>
    Private Sub KeyOrder(t As List(Of Tok), keyOf As Func(Of String, String))
        Dim fromAt = FindWord(t, 1, "FROM")
        If fromAt < 0 OrElse t(1).IsWord("DISTINCT") OrElse FindWord(t, 1, "ORDER", "GROUP", "HAVING", "UNION", "EXCEPT", "INTERSECT") >= 0 Then Return
        For k = 1 To fromAt - 1
            If t(k).IsWord("COUNT", "SUM", "MIN", "MAX", "AVG", "STRING_AGG") AndAlso t(k + 1).IsOp("(") Then Return
        Next
        ' FROM name [[AS] alias], then WHERE, LIMIT or the end.
        Dim whereAt = FindWord(t, fromAt, "WHERE"), limitAt = FindWord(t, fromAt, "LIMIT")
        Dim fromEnd = If(whereAt > 0, whereAt, If(limitAt > 0, limitAt, ScopeEnd(t, fromAt)))
        Dim items = FromItems(t, fromAt + 1, fromEnd)
        If items.Count <> 1 OrElse items(0).Name Is Nothing OrElse items(0).End <> fromEnd Then Return
        Dim key = keyOf(items(0).Name)
        If key Is Nothing Then Return
        Dim qualifier = If(items(0).Alias, items(0).Name)
        t.Insert(If(limitAt < 0, t.Count, limitAt), Raw("ORDER BY " & String.Join(", ", key.Split(","c).Select(Function(c) qualifier & "." & c))))
    End Sub

    ''' <summary>CREATE TABLE with T-SQL types, IDENTITY, CLUSTERED keys and filegroups.</summary>
    Private Sub CreateTable(t As List(Of Tok), r As PgStatement)
        If t(2).Kind = TK.Temp Then t.Insert(1, Raw("TEMP"))
        Dim open = t.FindIndex(Function(x) x.IsOp("("))
        If open < 0 Then Return
        Dim close = CloseOf(t, open)
        ' ON [PRIMARY], TEXTIMAGE_ON, WITH (...) after the column list.
        If close + 1 < t.Count Then t.RemoveRange(close + 1, t.Count - close - 1)
        Dim defs = Args(t, open, close)
        For n = defs.Count - 1 To 0 Step -1
            ColumnDef(t, defs(n)(0), defs(n)(1), r)
        Next
        r.NewColumns.Reverse()
    End Sub

    Private Sub AlterTable(t As List(Of Tok), r As PgStatement)
        Dim addAt = t.FindIndex(Function(x) x.IsWord("ADD"))
        Dim k = t.FindIndex(2, Function(x) x.IsWord("ALTER"))
        If k > 0 AndAlso k + 2 < t.Count AndAlso t(k + 1).IsWord("COLUMN") Then
            ' ALTER COLUMN x type [NULL|NOT NULL]
            Dim last As Integer
            Dim pgType = ReadType(t, k + 3, True, last)
            Dim tail = t.GetRange(last, t.Count - last)
            t.RemoveRange(k + 3, t.Count - k - 3)
            t.Add(Raw("TYPE " & pgType))
            If tail.Any(Function(x) x.IsWord("NOT")) Then t.Add(Raw(", ALTER COLUMN " & Render({t(k + 2)}) & " SET NOT NULL"))
            Return
        End If
        If addAt < 0 OrElse addAt + 1 >= t.Count OrElse t(addAt + 1).IsWord("CONSTRAINT", "PRIMARY", "FOREIGN", "UNIQUE", "CHECK") Then Return
        ' ADD a int, b int -> ADD a int, ADD b int
        Dim defs = Args(t, addAt, t.Count)
        For n = defs.Count - 1 To 0 Step -1
            ColumnDef(t, defs(n)(0), defs(n)(1), r)
            If n > 0 Then t.Insert(defs(n)(0), Raw("ADD"))
        Next
        r.NewColumns.Reverse()
    End Sub

    ''' <summary>Rewrites one column definition or table constraint between s and e (exclusive).</summary>
    Private Sub ColumnDef(t As List(Of Tok), s As Integer, e As Integer, r As PgStatement)
        If t(s).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX") Then
            For k = e - 1 To s Step -1
                If t(k).IsWord("CLUSTERED", "NONCLUSTERED") Then t.RemoveAt(k) : Continue For
                If t(k).IsWord("ASC", "DESC") Then t.RemoveAt(k) : Continue For
                If t(k).IsWord("WITH") AndAlso k + 1 < t.Count AndAlso t(k + 1).IsOp("(") Then t.RemoveRange(k, CloseOf(t, k + 1) - k + 1) : Continue For
                If t(k).IsWord("ON") AndAlso k + 1 < t.Count AndAlso (t(k + 1).IsWord("PRIMARY") OrElse t(k + 1).Quoted) Then t.RemoveRange(k, 2)
            Next
            Return
        End If
        If e - s < 2 Then Return
        r.NewColumns.Add(t(s).Text)
        Dim last As Integer
        Dim pgType = ReadType(t, s + 1, True, last)
        Dim rest As New List(Of Tok)
        Dim k2 = last
        While k2 < e
            Dim x = t(k2)
            If x.IsWord("IDENTITY") Then
                Dim seed = "1", inc = "1"
                If k2 + 1 < e AndAlso t(k2 + 1).IsOp("(") Then
                    Dim c = CloseOf(t, k2 + 1)
                    Dim a = Args(t, k2 + 1, c)
                    If a.Count = 2 Then seed = Render(Part(t, a(0))) : inc = Render(Part(t, a(1)))
                    k2 = c
                End If
                ' GENERATED BY DEFAULT accepts an explicit value for the column in any INSERT,
                ' while SQL Server rejects one unless IDENTITY_INSERT is ON for the table. An
                ' explicit value above the current one does not move the generator on here,
                ' although SQL Server continues numbering from it, so later generated values can
                ' collide with it.
                rest.Add(Raw("GENERATED BY DEFAULT AS IDENTITY (START WITH " & seed & " INCREMENT BY " & inc & ")"))
            ElseIf x.IsWord("CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "SPARSE", "FILESTREAM", "ASC", "DESC") Then
            ElseIf x.IsWord("COLLATE") Then
                k2 += 1
            ElseIf x.IsWord("ON") AndAlso k2 + 1 < e AndAlso t(k2 + 1).IsWord("PRIMARY") Then
                k2 += 1
            ElseIf x.IsWord("WITH") AndAlso k2 + 1 < e AndAlso t(k2 + 1).IsOp("(") Then
                k2 = CloseOf(t, k2 + 1)
            Else
                rest.Add(x)
            End If
            k2 += 1
        End While
        t.RemoveRange(s + 1, e - s - 1)
        rest.Insert(0, Raw(pgType))
        t.InsertRange(s + 1, rest)
    End Sub

End Module
