Imports System.Data.SqlClient
Imports Arrecadacao

''' <summary>
''' The program's data jobs through its own SqlClient use (CadSis.conn as busca_parametros_inicial
''' builds it) against the SQL Server stand-in: writing and reading back, identity values,
''' parameters, transactions, errors and the types of a filled DataTable.
''' </summary>
<Collection("Database")>
Public Class SqlServerTests

    ''' <summary>
    ''' Returns the default form instances, where dbCadBanc and dbObservacoes leave what they saved
    ''' or loaded, so the asserts can read those text boxes.
    ''' </summary>
    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            ' Qualified from Global so that My binds to the Arrecadacao project's forms rather
            ' than to any My in the test project.
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    ' dbCadBanc.Gravar inserts, takes the affected-row count and then the new id from @@IDENTITY;
    ' Carregar reads the row back by that id.
    <Fact>
    Public Sub BankIsSavedWithItsIdentityAndLoadedBack()
        Dim db As New dbCadBanc
        ' TxtId receives the new id after the save, and the next line reads it back as the first
        ' id.
        db.Gravar("", "001", "1234-5", "98765-4", "Banco do Brasil", "Rua Um", "10", "Centro", "Sala 2", 3550308, 35, "01001-000", "1133334444", "Ana")
        Dim first = CInt(Forms.FrmCadBanc.TxtId.Text)
        ' Blank strings and zeros in the optional fields must still insert, and the new id must be
        ' exactly one above the last, which holds only if nothing else inserts into tb_cadbanc
        ' between the two saves.
        db.Gravar("", "237", "1", "2", "Bradesco", "", "", "", "", 0, 0, "", "", "")
        Assert.Equal(first + 1, CInt(Forms.FrmCadBanc.TxtId.Text))
        ' Loading the first id overwrites what the second save left in the form, so each assert
        ' below shows the first row's stored values.
        db.Carregar(first)
        Assert.Equal(first.ToString, Forms.FrmCadBanc.TxtId.Text)
        Assert.Equal("Banco do Brasil", Forms.FrmCadBanc.TxtDescricao.Text)
        Assert.Equal("1234-5", Forms.FrmCadBanc.TxtAgencia.Text)
        Assert.Equal("01001-000", Forms.FrmCadBanc.TxtCep.Text)
    End Sub

    ' dbObservacoes.Gravar counts the key's rows: none inserts (no column list), one updates.
    <Fact>
    Public Sub NoteIsInsertedOnceThenUpdated()
        Dim db As New dbObservacoes
        ' No row exists yet for system 3 and key 4711, so this call inserts one. The next call
        ' finds that row and updates it.
        db.Gravar(3, 4711, "primeira")
        ' The accented text checks that non-ASCII characters survive the write and the reload.
        db.Gravar(3, 4711, "segunda ção")
        db.Carregar(3, 4711)
        Assert.Equal("segunda ção", Forms.FrmObservacoes.TxtObservacoes.Text)
        ' Exactly one row must remain. An insert on the second save would leave two.
        Assert.Equal(1, DatabaseFixture.Scalar("select count(*) from tb_observacoes where sistema = 3 and cadastro = 4711"))
    End Sub

    ' dbLogradouroBairro.Listar: a parameterized query filled into a DataTable, ordered by bairro
    ' with accented letters beside their plain ones.
    <Fact>
    Public Sub NeighbourhoodsOfAStreetComeBackTypedAndOrdered()
        ' The row under street 72 must be kept out by Listar's filter, and Centro's cep is left
        ' NULL on purpose.
        DatabaseFixture.Scalar("insert into tb_logradouro_bairro (codigo_logradouro, bairro, cep, codigo) values (71, 'Vila Nova', '13000-000', 2); " &
                               "insert into tb_logradouro_bairro (codigo_logradouro, bairro, cep, codigo) values (71, 'Centro', NULL, 1); " &
                               "insert into tb_logradouro_bairro (codigo_logradouro, bairro, cep, codigo) values (71, 'Água Branca', NULL, 4); " &
                               "insert into tb_logradouro_bairro (codigo_logradouro, bairro, cep, codigo) values (72, 'Outro', NULL, 3)")
        Dim dt = New dbLogradouroBairro().Listar(71)
        ' Água Branca must sort before Centro. In a plain code-point order 'Á' (U+00C1) comes
        ' after 'V' (U+0056), so it would sort last.
        Assert.Equal({"Água Branca", "Centro", "Vila Nova"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("bairro"))).ToArray)
        Assert.Equal(GetType(Integer), dt.Columns("codigo").DataType)
        Assert.Equal(GetType(String), dt.Columns("cep").DataType)
        ' Rows(1) is Centro, so its NULL cep comes back as DBNull while the column stays typed
        ' String.
        Assert.True(IsDBNull(dt.Rows(1)("cep")))
    End Sub

    ''' <summary>
    ''' Inserts one row through explicitly typed parameters, then checks how SqlDataAdapter maps
    ''' each SQL type: bigint to Long, int to Integer, datetime and date both to DateTime, decimal
    ''' to Decimal, varchar to String, bit to Boolean, float to Double and varbinary to Byte().
    ''' </summary>
    <Fact>
    Public Sub FilledColumnsHaveTheTypesOfTheirSqlServerColumns()
        CadSis.conn.Open()
        Try
            Dim cmd As New SqlCommand("insert into tb_controle_debito_credito (id_header_importa, seq_arquivo, data_operacao, valor_pago, vencimento, observacao) " &
                                      "values (@id, @seq, @data, @valor, @venc, @obs)", CadSis.conn)
            ' 9000000001 is above Int32.MaxValue (2147483647), so only a bigint column can hold it
            ' and the literal needs the L suffix.
            cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = 9000000001L
            cmd.Parameters.Add("@seq", SqlDbType.Int).Value = 5
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = #2024-03-05 14:30:15#
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = 1234.56D
            cmd.Parameters.Add("@venc", SqlDbType.Date).Value = #2024-04-10#
            cmd.Parameters.Add("@obs", SqlDbType.VarChar).Value = "ok"
            Assert.Equal(1, cmd.ExecuteNonQuery())
            Dim dt As New DataTable
            ' The bit and float columns are computed in the select itself, so their types come
            ' from the conversions and not from the table.
            Call New SqlDataAdapter("select id_header_importa, seq_arquivo, data_operacao, valor_pago, vencimento, observacao, convert(bit, 1) as selecao, " &
                                    "cast(valor_pago as float) as f from tb_controle_debito_credito where id_header_importa = 9000000001", CadSis.conn).Fill(dt)
            Dim types = dt.Columns.Cast(Of DataColumn).Select(Function(c) c.DataType).ToArray
            Assert.Equal({GetType(Long), GetType(Integer), GetType(DateTime), GetType(Decimal), GetType(DateTime), GetType(String), GetType(Boolean), GetType(Double)}, types)
            Dim r = dt.Rows(0)
            Assert.Equal(#2024-03-05 14:30:15#, r("data_operacao"))
            Assert.Equal(1234.56D, r("valor_pago"))
            ' The date column comes back as a DateTime at midnight, so it equals a date literal
            ' with no time part.
            Assert.Equal(#2024-04-10#, r("vencimento"))
            Dim bin As New DataTable
            Call New SqlDataAdapter("select cast('ok' as varbinary(max)) as b", CadSis.conn).Fill(bin)
            ' Casting varchar text to varbinary gives one byte per character, equal to each
            ' letter's character code.
            Assert.Equal({CByte(AscW("o"c)), CByte(AscW("k"c))}, CType(bin.Rows(0)(0), Byte()))
        Finally
            CadSis.conn.Close()
        End Try
    End Sub

    ' A rolled-back transaction leaves nothing; a failed statement inside one is undone alone and
    ' the transaction goes on, as in SQL Server.
    <Fact>
    Public Sub RolledBackTransactionLeavesNothingAndAFailedStatementDoesNotEndIt()
        CadSis.conn.Open()
        Try
            ' While this local transaction is pending, every command on the connection must be
            ' given tr. SqlClient refuses to execute one that isn't.
            Dim tr = CadSis.conn.BeginTransaction()
            Assert.Equal(1, New SqlCommand("insert into tb_observacoes values (4, 1, 'desfeita')", CadSis.conn, tr).ExecuteNonQuery())
            tr.Rollback()
            ' After Rollback the connection has no pending transaction, so this command can run
            ' without one, and it counts 0 rows.
            Assert.Equal(0, New SqlCommand("select count(*) from tb_observacoes where sistema = 4", CadSis.conn).ExecuteScalar())
            tr = CadSis.conn.BeginTransaction()
            Call New SqlCommand("insert into tb_observacoes values (4, 2, 'antes')", CadSis.conn, tr).ExecuteNonQuery()
            ' 'x' goes into the second column, which the other inserts fill with numbers. Only
            ' this statement fails, and tr stays usable.
            Assert.Throws(Of SqlException)(Sub() Call New SqlCommand("insert into tb_observacoes values (4, 'x', 'errada')", CadSis.conn, tr).ExecuteNonQuery())
            Call New SqlCommand("insert into tb_observacoes values (4, 3, 'depois')", CadSis.conn, tr).ExecuteNonQuery()
            tr.Commit()
            ' The count of 2 is the 'antes' and 'depois' rows. The failed insert added nothing,
            ' and the commit kept the row from before the error.
            Assert.Equal(2, New SqlCommand("select count(*) from tb_observacoes where sistema = 4", CadSis.conn).ExecuteScalar())
        Finally
            CadSis.conn.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ErrorsSurfaceAsSqlExceptionsWithSqlServerNumbers()
        ' 208 is SQL Server's number for an unknown object, and the message text must match its
        ' wording exactly.
        Dim ex = Assert.Throws(Of SqlException)(Sub() DatabaseFixture.Scalar("select * from tb_nao_existe"))
        Assert.Equal(208, ex.Number)
        Assert.Equal("Invalid object name 'tb_nao_existe'.", ex.Errors(0).Message)
        DatabaseFixture.Scalar("insert into tb_cadbanc (banco) values ('999')")
        Dim id = DatabaseFixture.Scalar("select max(id) from tb_cadbanc")
        ' IDENTITY_INSERT allows an explicit id, and reusing the current maximum breaks the key.
        ' 2627 is SQL Server's number for a duplicate key.
        ex = Assert.Throws(Of SqlException)(Sub() DatabaseFixture.Scalar("set identity_insert tb_cadbanc on; insert into tb_cadbanc (id, banco) values (" & id.ToString & ", '998')"))
        Assert.Equal(2627, ex.Number)
        ' The maximum id is unchanged, so the failed insert wrote no row.
        Assert.Equal(CInt(id), CInt(DatabaseFixture.Scalar("select max(id) from tb_cadbanc")))
    End Sub
End Class

''' <summary>
''' The T-SQL forms that the program's queries use, sent through CadSis.conn, give SQL Server's
''' results: the strings, dates, result shapes, temporary tables, joined updates and bulk copy.
''' </summary>
<Collection("Database")>
Public Class SqlServerDialectTests

    ''' <summary>
    ''' SqlDataAdapter.Fill opens CadSis.conn when it is closed and closes it again, so callers use
    ''' this helper while the connection is closed. A SqlParameter can belong to only one parameter
    ''' collection, so each call needs fresh parameter objects.
    ''' </summary>
    Private Shared Function Table(sql As String, ParamArray params As SqlParameter()) As DataTable
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter(sql, CadSis.conn)
        da.SelectCommand.Parameters.AddRange(params)
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' Takes the first column of the first row. An empty result makes Rows(0) throw.
    ''' </summary>
    Private Shared Function Value(sql As String, ParamArray params As SqlParameter()) As Object
        Return Table(sql, params).Rows(0)(0)
    End Function

    <Fact>
    Public Sub StringsCompareWithoutCaseOrTrailingSpacesAndJoinWithPlus()
        ' The stored name has a trailing space and cep is text, so the queries below exercise
        ' padding and implicit conversion.
        DatabaseFixture.Scalar("insert into tb_logradouro_bairro (codigo_logradouro, bairro, cep, codigo) values (80, 'São José ', '5', 800)")
        ' The default collation ignores case, and = ignores trailing spaces, so the uppercase
        ' parameter matches 'São José '.
        Assert.Equal(800, Value("select codigo from tb_logradouro_bairro where bairro = @b", New SqlParameter("@b", "SÃO JOSÉ")))
        ' Latin1_General_CI_AI also ignores accents, so both sides compare equal once the
        ' collation is applied.
        Assert.Equal(800, Value("select codigo from tb_logradouro_bairro where bairro COLLATE Latin1_General_CI_AI = UPPER(@b) COLLATE Latin1_General_CI_AI", New SqlParameter("@b", "são josé")))
        Assert.Equal(800, Value("SELECT [dbo].[tb_logradouro_bairro].[codigo] FROM [dbo].[tb_logradouro_bairro] WHERE [dbo].[tb_logradouro_bairro].[bairro] LIKE '%' + @b + '%'", New SqlParameter("@b", "josé")))
        ' Comparing the text column cep with the integer 5 converts cep to int, and '800' converts
        ' to int to match codigo.
        Assert.Equal(800, Value("select codigo from tb_logradouro_bairro where cep = 5 and codigo = '800'"))
        ' T-SQL reads '5and' as the number 5 followed by the keyword AND.
        Assert.Equal(800, Value("select codigo from tb_logradouro_bairro where cep = 5and codigo = 800"))
        Assert.Equal(800, Value("DECLARE @c INT = 800;" & vbCrLf & "select codigo from tb_logradouro_bairro where codigo = @c"))
        ' OUTER APPLY keeps the outer row even when the subquery finds nothing, so street 81 gives
        ' a NULL bairro.
        Const apply As String = " l OUTER APPLY (select top 1 bairro from tb_logradouro_bairro where codigo_logradouro = l.codigo order by codigo) b"
        ' rtrim drops the stored trailing space.
        Assert.Equal("São José", Value("select rtrim(b.bairro) from (select 80 as codigo)" & apply))
        Assert.Equal(DBNull.Value, Value("select b.bairro from (select 81 as codigo)" & apply))
        ' CAST to varchar without a length gives 30 characters, enough for codigo. isnull replaces
        ' the NULL with 'x', so the '+' chain does not go NULL.
        Assert.Equal("800 - São José - x", Value("SELECT (cast(codigo as varchar) + ' - ' + rtrim(bairro) + ' - ' + isnull(null, N'x')) as coluna12 FROM tb_logradouro_bairro where codigo = 800"))
        ' convert(char, ...) without a length yields char(30), and len ignores trailing blanks, so
        ' len is 3. That gives 14 − 3 = 11 zeros before "123", and TrimEnd removes the char
        ' padding.
        Assert.Equal("00000000000123", Value("select replicate('0', 14 - len(convert(char, @cpf))) + convert(char, @cpf)", New SqlParameter("@cpf", 123L)).ToString.TrimEnd)
        ' len ignores the two trailing spaces and gives 8, and charindex finds 'jo' at 5 despite
        ' the case, so 8 + 5 − 5 = 8.
        Assert.Equal(8, Value("select len('São José  ') + charindex('jo', 'SÃO JOSÉ') - 5"))
        ' '00' + '5' is '005', and RIGHT(…, 2) keeps '05'.
        Assert.Equal("05", Value("select RIGHT(REPLICATE('0', 2) + '5', 2)"))
        Assert.Equal(DBNull.Value, Value("select 'a' + null"))
        ' Untyped text parameters: an empty string read as a number, a NULL test.
        Assert.Equal(0, Value("select @c + 0", New SqlParameter("@c", "")))
        Assert.Equal(1, Value("select case when @p is null then 1 else 0 end", New SqlParameter("@p", DBNull.Value)))
        ' A text parameter as a CASE result beside an int column is an int (the declaration consultation's status filter).
        Const caso As String = "select case @s when '99' then codigo else @s end from tb_logradouro_bairro where codigo = 800"
        Assert.Equal(7, Value(caso, New SqlParameter("@s", "7")))
        Assert.Equal(800, Value(caso, New SqlParameter("@s", "99")))
    End Sub

    <Fact>
    Public Sub DatesConvertAndCompareAsInSqlServer()
        ' Typed DateTime, so the conversion styles below work on a datetime and not on text.
        Dim d As New SqlParameter("@d", SqlDbType.DateTime) With {.Value = #2024-02-29 13:45:10#}
        ' Styles 103, 23 and 112 give day/month/year, ISO and compact digits. dateadd(dd,
        ' datediff(dd, 0, @d), 0) counts whole days from datetime zero and adds them back, which
        ' drops the time. datediff(month) counts month boundaries crossed, which is 2 from
        ' December to February.
        Dim r = Table("select convert(varchar, @d, 103) a, CONVERT(CHAR(10), @d, 23) b, convert(varchar(8), @d, 112) c, year(@d) y, month(@d) m, day(@d) dd, " &
                      "DATEADD(DAY, 1, @d) n, dateadd(dd, datediff(dd, 0, @d), 0) z, datediff(month, '2023-12-31', @d) dm, CONVERT(DATE, '31/12/2024', 103) p", d).Rows(0)
        Assert.Equal({"29/02/2024", "2024-02-29", "20240229"}, {r("a"), r("b"), r("c")})
        Assert.Equal({2024, 2, 29, 2}, {r("y"), r("m"), r("dd"), r("dm")})
        ' A converted value named by a quoted alias (the conversion's excluded IPTU calculations).
        Assert.Equal("2024-02-29 13:45:10.000", Table("select CONVERT(VARCHAR(23), cast('2024-02-29 13:45:10' as datetime), 121) 'yyyy-MM-dd HH:mm:ss.fff'").Rows(0)("yyyy-MM-dd HH:mm:ss.fff"))
        ' Adding a day to the last day of February rolls into March and keeps the time.
        Assert.Equal(#2024-03-01 13:45:10#, r("n"))
        Assert.Equal(#2024-02-29#, r("z"))
        ' Style 103 reads the text day first.
        Assert.Equal(#2024-12-31#, r("p"))
        ' A new parameter is built because d already belongs to the earlier command. '02/29/2024'
        ' is read month first under the default us_english date format, and BETWEEN includes both
        ' ends.
        Assert.Equal(1, Value("select count(*) where @d between '02/29/2024' and '2024-03-01' and getdate() > '01/01/2000'", New SqlParameter("@d", SqlDbType.DateTime) With {.Value = #2024-02-29 13:45:10#}))
        ' SET LANGUAGE Portuguese makes datename return the Portuguese month name in the same
        ' batch.
        Assert.Equal("fevereiro/2024", Value("SET LANGUAGE Portuguese SELECT TOP 1 datename(MONTH, CAST(CONVERT(datetime, CONVERT(VARCHAR (10), 2024) + '-' + CONVERT(VARCHAR (10), 2) + '-' + CONVERT(VARCHAR (10), 1), 101) AS DATE)) + '/' + CAST(2024 AS VARCHAR (4)) AS descricao"))
    End Sub

    <Fact>
    Public Sub ResultsKeepSqlServerShapes()
        ' One row has a NULL cadastro, and NULLs sort before numbers in ascending order.
        DatabaseFixture.Scalar("insert into tb_observacoes values (81, 3, 'c'); insert into tb_observacoes values (81, 1, 'a'); insert into tb_observacoes values (81, NULL, 'n')")
        ' TOP with ORDER BY, NULLs first; several result sets in one batch; unnamed columns.
        Dim ds As New DataSet
        ' Two SELECTs in one batch fill two tables in the DataSet.
        Call New SqlDataAdapter("select top 2 cadastro, observacoes AS Texto from tb_observacoes where sistema = 81 order by cadastro; select count(*), max(cadastro) from tb_observacoes where sistema = 81", CadSis.conn).Fill(ds)
        Assert.Equal(2, ds.Tables.Count)
        ' TOP 2 after ascending ORDER BY keeps the NULL row and then cadastro 1, which gives 'n'
        ' and 'a'.
        Assert.Equal({"n", "a"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(x) CStr(x("Texto"))).ToArray)
        Assert.Equal("Texto", ds.Tables(0).Columns(1).ColumnName)
        ' Columns without an alias get the adapter's default names Column1 and Column2.
        Assert.Equal({"Column1", "Column2"}, ds.Tables(1).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray)
        Assert.IsType(Of Integer)(ds.Tables(1).Rows(0)(0))
        Assert.Equal(6, Value("select sum(valor) from (select 1 as valor union all select 5) v"))
        ' SUM over int stays int and does not widen to bigint or decimal.
        Assert.IsType(Of Integer)(Value("select sum(valor) from (select 1 as valor union all select 5) v"))
        ' A batch may open with ";WITH" common table expressions that the next SELECT uses (dbEstatistica).
        Assert.Equal(6, Value(";WITH a AS (select 1 as v), b AS (select 5 as v) SELECT a.v + b.v FROM a, b"))
        ' SELECT * returns the table's columns in their defined order.
        Assert.Equal({"EstadoID", "EstadoSigla"}, Table("select top 1 * from tb_estados").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray)
        ' Descending order puts cadastro 3 first.
        Assert.Equal("c", DatabaseFixture.Scalar("select top 1 observacoes from tb_observacoes where sistema = 81 order by cadastro desc"))
        ' Row counts of a batch add up for ExecuteNonQuery.
        CadSis.conn.Open()
        Try
            ' The first update touches all three rows and the second touches the NULL-cadastro
            ' row, and ExecuteNonQuery returns the total of 4.
            Assert.Equal(4, New SqlCommand("update tb_observacoes set observacoes = observacoes + '!' where sistema = 81; update tb_observacoes set cadastro = 9 where sistema = 81 and cadastro is null", CadSis.conn).ExecuteNonQuery())
        Finally
            CadSis.conn.Close()
        End Try
    End Sub

    ' #temp tables live as long as the session (dbParcelamento, FrmAtualizacao); the pool's reset
    ' of a reopened connection drops them.
    <Fact>
    Public Sub TemporaryTablesLastForTheSession()
        ' A separate connection, so the temporary tables stay out of CadSis.conn's session.
        Dim conn_temp = CadSis.conn_temp
        conn_temp.Open()
        Try
            Call New SqlCommand("create table #temp_tributos(tributo int,valor decimal(18,2))", conn_temp).ExecuteNonQuery()
            Dim ins As New SqlCommand("insert into #temp_tributos(tributo,valor) values (@tributo,@valor)", conn_temp)
            ins.Parameters.Add("@tributo", SqlDbType.Int).Value = 7
            ins.Parameters.Add("@valor", SqlDbType.Decimal).Value = 10.5D
            ins.ExecuteNonQuery()
            Call New SqlCommand("update #temp_tributos set valor = valor + 1.25 where tributo = 7", conn_temp).ExecuteNonQuery()
            ' SELECT INTO creates #temp_copia from the updated row: (10.5 + 1.25) × 2 = 23.5.
            Call New SqlCommand("select tributo, valor * 2 as dobro into #temp_copia from #temp_tributos", conn_temp).ExecuteNonQuery()
            Assert.Equal(23.5D, CDec(New SqlCommand("Select dobro from #temp_copia where tributo = 7", conn_temp).ExecuteScalar()))
        Finally
            conn_temp.Close()
        End Try
        conn_temp.Open()
        Try
            ' The table created before the Close is gone, so the select fails.
            Assert.Throws(Of SqlException)(Sub() Call New SqlCommand("Select * from #temp_tributos", conn_temp).ExecuteScalar())
        Finally
            conn_temp.Close()
        End Try
    End Sub

    ' UPDATE ... FROM with a join, DELETE t FROM t AS alias INNER JOIN, UPDATE TOP(1) and OUTPUT
    ' INSERTED, in the forms the program writes them.
    <Fact>
    Public Sub JoinedUpdatesDeletesAndOutputWork()
        ' Observations 820 and 821 have matching neighbourhoods, and 822 has none.
        DatabaseFixture.Scalar("insert into tb_observacoes values (82, 820, 'a'); insert into tb_observacoes values (82, 821, 'b'); insert into tb_observacoes values (82, 822, 'c'); " &
                               "insert into tb_logradouro_bairro (codigo_logradouro, bairro, codigo) values (82, 'Norte', 820); insert into tb_logradouro_bairro (codigo_logradouro, bairro, codigo) values (82, 'Sul', 821)")
        CadSis.conn.Open()
        Try
            ' The inner join matches only 820 and 821, so 2 rows change, each taking its
            ' neighbourhood's name.
            Assert.Equal(2, New SqlCommand("update tb_observacoes set tb_observacoes.observacoes = tb_logradouro_bairro.bairro from tb_observacoes inner join tb_logradouro_bairro on tb_observacoes.cadastro = tb_logradouro_bairro.codigo where tb_observacoes.sistema = 82", CadSis.conn).ExecuteNonQuery())
            ' The DELETE names the table while the FROM aliases it. Only 820 ('Norte') goes.
            Assert.Equal(1, New SqlCommand("DELETE tb_observacoes FROM tb_observacoes as obs INNER JOIN tb_logradouro_bairro as lb ON(lb.codigo = obs.cadastro) WHERE lb.bairro = 'Norte'", CadSis.conn).ExecuteNonQuery())
            Assert.Equal(1, New SqlCommand("Update top(1) tb_observacoes set observacoes = 'topo' where sistema = 82", CadSis.conn).ExecuteNonQuery())
            ' OUTPUT Inserted.id returns the new identity as a result row, which ExecuteScalar
            ' reads. The column list also accepts a fully qualified column name.
            Dim id = New SqlCommand("INSERT INTO [dbo].[tb_cadbanc] ([dbo].[tb_cadbanc].[banco]) OUTPUT Inserted.id VALUES ('341')", CadSis.conn).ExecuteScalar()
            Assert.Equal("341", New SqlCommand("select banco from tb_cadbanc where id = " & id.ToString, CadSis.conn).ExecuteScalar())
        Finally
            CadSis.conn.Close()
        End Try
        Assert.Equal("Sul", Table("select observacoes from tb_observacoes where sistema = 82 and cadastro = 821").Rows(0)(0))
        Assert.Equal(1, Value("select count(*) from tb_observacoes where sistema = 82 and observacoes = 'topo'"))
    End Sub

    ' A common table expression ahead of UPDATE ... FROM ... JOIN (Validação de Imóveis' Load,
    ' AtualizarCibsExistentes: each register takes its latest non-blank CIB), DELETE and INSERT
    ' goes through whole, and the batch goes on after it.
    <Fact>
    Public Sub CommonTableExpressionGoesWithTheStatementAfterIt()
        ' The deletes clear rows from earlier runs of this test. Register 930001 has a NULL cib
        ' and three log entries ending in a blank one, and 930002 has 'X' and no log.
        DatabaseFixture.Scalar("delete from tb_log_sinter_imovel where exercicio = 2093; delete from tb_cadastro_iptu where exercicio = 2093; delete from tb_observacoes where sistema = 84; " &
                               "insert into tb_cadastro_iptu (exercicio, cadastro, cib) values (2093, 930001, NULL); insert into tb_cadastro_iptu (exercicio, cadastro, cib) values (2093, 930002, 'X'); " &
                               "insert into tb_log_sinter_imovel (exercicio, cadastro, cib) values (2093, 930001, 'ANTIGO'); insert into tb_log_sinter_imovel (exercicio, cadastro, cib) values (2093, 930001, 'NOVO'); " &
                               "insert into tb_log_sinter_imovel (exercicio, cadastro, cib) values (2093, 930001, ' ')")
        Try
            ' Closing in Finally leaves the shared connection closed for the Table call below and
            ' the later tests, whatever state the method leaves it in.
            Call New dbValidacaoImovel().AtualizarCibsExistentes()
        Finally
            CadSis.conn.Close()
        End Try
        ' 930001 takes 'NOVO', skipping the blank entry, and 930002 keeps 'X' because it has no
        ' log rows.
        Assert.Equal({"NOVO", "X"}, Table("select cib from tb_cadastro_iptu where exercicio = 2093 order by cadastro").Rows.Cast(Of DataRow).Select(Function(x) CStr(x(0))).ToArray)
        CadSis.conn.Open()
        Try
            ' The first statement inserts both registers (2 rows) and the second deletes the 'X'
            ' one (1 row), for 3. The second WITH needs no leading semicolon because the statement
            ' before it ends with one.
            Assert.Equal(3, New SqlCommand(";WITH c AS (select cadastro from tb_cadastro_iptu where exercicio = 2093) INSERT INTO tb_observacoes (sistema, cadastro, observacoes) SELECT 84, cadastro, 'o' FROM c; " &
                                           "WITH d AS (select cadastro from tb_cadastro_iptu where cib = 'X') DELETE FROM tb_observacoes WHERE sistema = 84 AND cadastro IN (SELECT cadastro FROM d)", CadSis.conn).ExecuteNonQuery())
        Finally
            CadSis.conn.Close()
        End Try
        ' Only 930001 remains, and it comes back as Long.
        Assert.Equal(930001L, Value("select cadastro from tb_observacoes where sistema = 84"))
    End Sub

    ' dbFiscalWeb copies a reader into a table with SqlBulkCopy, columns by position.
    <Fact>
    Public Sub BulkCopyWritesEveryRowOfAReader()
        Dim src As New DataTable
        ' The columns follow tb_observacoes' order, because the copy maps columns by position.
        src.Columns.Add("sistema", GetType(Integer)) : src.Columns.Add("cadastro", GetType(Long)) : src.Columns.Add("observacoes", GetType(String))
        ' The DBNull observation is stored as NULL.
        src.Rows.Add(83, 1L, "um") : src.Rows.Add(83, 2L, DBNull.Value)
        CadSis.conn.Open()
        Try
            Dim bulkData As New SqlBulkCopy(CadSis.conn)
            bulkData.DestinationTableName = "tb_observacoes"
            bulkData.WriteToServer(src.CreateDataReader)
            bulkData.Close()
        Finally
            CadSis.conn.Close()
        End Try
        Assert.Equal(2, Value("select count(*) from tb_observacoes where sistema = 83"))
        Assert.Equal("um", Value("select observacoes from tb_observacoes where sistema = 83 and cadastro = 1"))
    End Sub

    ' BACKUP DATABASE (BackupAutomatico) writes a dump of the catalog to the file named, whose folder
    ' must exist, as SQL Server's must.
    <Fact>
    Public Sub BackupDatabaseWritesADumpAndRefusesAMissingFolder()
        ' A unique folder name under the temp path that does not exist yet.
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath(), "sys_bak_" & Guid.NewGuid.ToString("N"))
        Dim banco = Value("select db_name()")
        ' 3201 is SQL Server's number for a backup device it cannot open.
        Dim ex = Assert.Throws(Of SqlException)(Sub() DatabaseFixture.Scalar("BACKUP DATABASE [" & banco.ToString & "] TO DISK = N'" & pasta & "\x.bak'"))
        Assert.Equal(3201, ex.Number)
        IO.Directory.CreateDirectory(pasta)
        Try
            DatabaseFixture.Scalar("BACKUP DATABASE [" & banco.ToString & "] TO DISK = N'" & pasta & "\x.bak'")
            ' The dump must hold the tables' definitions as text.
            Assert.Contains("CREATE TABLE dbo.tb_cadbanc", IO.File.ReadAllText(IO.Path.Combine(pasta, "x.bak")))
        Finally
            ' Deletes the folder and the dump inside it, even when the assert fails.
            IO.Directory.Delete(pasta, True)
        End Try
    End Sub
End Class
