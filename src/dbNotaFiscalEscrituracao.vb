' Reads service-invoice (NFS-e), ISS and bookkeeping data from SQL Server through a shared
' connection named conn, and shapes it for lookups, combo boxes, a grid and reports. Scalar
' commands open conn only when it is closed and close it after the read. Data-adapter queries
' leave opening and closing to Fill. Many lookups catch every exception and return Nothing or 0,
' so callers must test the result. ALIMENTA_GRID, AlimentaStatus and AlimentaTipo share the filter
' codes '0', '99' and '10', and the report queries fill pre-built typed tables, while a reflection
' chain maps DataTable rows to typed lists by column name.
Imports System.Reflection
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Holds the data access for this area as instance methods. Only the list-conversion helpers are
''' Shared, so they can be called without creating an instance.
''' </summary>
Public Class dbNotaFiscalEscrituracao

    ''' <summary>
    ''' Returns the razaosocial of the first matching row, or "0" when there is none. The function
    ''' has no declared return type, so callers receive an Object holding a String. A null cpfcnpj
    ''' is sent as an empty string. Convert.ToString turns both a missing row (Nothing) and a
    ''' database NULL into an empty string. VB's = treats that as equal to vbNullString, so both
    ''' cases give "0".
    ''' </summary>
    Public Function BuscaCadastroFiscal(cpfcnpj As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select razaosocial from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        ' The shared connection is opened only when it is closed, and it is closed again right
        ' after the read, so it does not stay open between calls.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cad As String = Convert.ToString(cmd.ExecuteScalar)
        conn.Close()
        If cad = vbNullString Then Return "0" Else Return cad
    End Function

    ''' <summary>
    ''' Computes the next installment number for a contribuinte, sistema and seqsistema in one year
    ''' and month, counting only rows whose cdDivida and cdSubDivida are 0. With no such rows it
    ''' returns 1. Otherwise it returns MAX(parcela) + 1, so stored parcelas 1, 2 and 5 give 6, not
    ''' 4. Exceptions are not caught and reach the caller.
    ''' </summary>
    Friend Function RecuperarParcela(contribuinte As Integer, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer) As Integer

        Dim Num As Integer = 1
        Dim SQL As String = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE 
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
        Dim cmd As New SqlClient.SqlCommand(SQL, conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
        cmd.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' The COUNT decides whether the MAX query runs at all. MAX over no rows returns NULL, and
        ' the Integer Num could not hold that, so the first query keeps the empty case at the
        ' default of 1.
        Dim reg As Integer = cmd.ExecuteScalar
        conn.Close()

        If reg > 0 Then

            Dim SQL2 As String = "SELECT MAX(parcela) FROM tb_cadastro_financeiro WHERE
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
            Dim cmd2 As New SqlClient.SqlCommand(SQL2, conn)
            cmd2.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd2.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd2.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
            cmd2.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0
            If conn.State = ConnectionState.Closed Then conn.Open()
            Num = cmd2.ExecuteScalar
            conn.Close()

            ' Turns the highest stored parcela into the next free one, e.g. a MAX of 3 becomes 4.
            Num += 1

        End If

        Return Num

    End Function

    ''' <summary>
    ''' Rows stored for the requested year and rows with Exercicio 0 both match. Only the first row
    ''' returned, the year's row before the year-0 row, is used, and the default exercicio of 0
    ''' matches only year-0 rows.
    ''' </summary>
    Public Function BUSCAR(chave As String, Optional ByVal exercicio As Integer = 0) As DataRow

        Try

            Dim Sql As String = "SELECT Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave AND ((Exercicio = @exercicio) OR (Exercicio = 0)) ORDER BY Exercicio DESC"

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            da.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)
            ' Rows(0) throws when no row matches the key for either the requested year or year 0.
            ' The Catch turns that, and any database error, into Nothing, so callers cannot tell a
            ' missing key from a failure.
            Return ds.Tables(0).Rows(0)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the first bank row, joined to its collection type, whose agua flag equals the
    ''' argument, reading a NULL flag as 0. If the first query fails for any reason, including an
    ''' empty result, the Catch retries with the join on A.banco instead of A.id. The retry has no
    ''' handler, so its errors, an empty result included, go to the caller instead of Nothing.
    ''' </summary>
    Public Function BuscarBanco(agua As Boolean) As DataRow

        Try

            Dim Sql As String = "SELECT
	                    B.ID,
	                    B.Mensagem,
	                    B.descricao_complementar AS DescricaoComplementar,
	                    A.tipo, 
	                    A.id AS id_tipo_arrecadacao
                    FROM
	                    web_tb_banco B
	                    INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.id
                    WHERE ISNULL(agua, 0) = @agua"

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            da.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim ds As New DataSet
            da.Fill(ds)
            ' Rows(0) raises when the join on A.id finds nothing for this agua value, which moves
            ' control to the alternate join in the Catch.
            Return ds.Tables(0).Rows(0)

        Catch ex As Exception
            Dim Sql As String = "SELECT
	                        B.ID,
	                        B.Mensagem,
	                        B.descricao_complementar AS DescricaoComplementar,
	                        A.tipo, 
	                        A.id AS id_tipo_arrecadacao
                        FROM
	                        web_tb_banco B
	                        INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.banco
                        WHERE ISNULL(agua, 0) = @agua"

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            da.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim ds As New DataSet
            da.Fill(ds)
            ' An empty result here raises out of the method, unlike the other lookups in this
            ' class, which return Nothing.
            Return ds.Tables(0).Rows(0)
        End Try

    End Function

    ''' <summary>
    ''' Returns the row of the key with the highest Exercicio, whatever year that is, or Nothing
    ''' when the key is absent or the query fails. Unlike BUSCAR, it takes no year and does not
    ''' prefer a requested year. With rows stored for Exercicio 0 and 5 it returns the 5 row, and it
    ''' returns the 0 row only when that is the only one.
    ''' </summary>
    Public Function BUSCAR_ULTIMA(chave As String) As DataRow

        Try

            Dim Sql As String = "SELECT TOP 1 Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave ORDER BY Exercicio DESC"

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            da.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            Dim ds As New DataSet
            da.Fill(ds)
            Return ds.Tables(0).Rows(0)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Loads one fiscal registration by CPF/CNPJ, adding the street name, city name and state
    ''' initials from joined tables. The inner joins drop a registration whose cidade, uf,
    ''' contribuinte or logradouro has no match, so such a record returns Nothing just like a
    ''' missing document. TOP 1 without ORDER BY lets the server pick any one of several
    ''' registrations that share the document.
    ''' </summary>
    Public Function CADASTRO_MOBILIARIO(documento As String) As DataRow

        Try

            Dim Sql As String = "SELECT TOP 1 cf.*, log.nome AS LogradouroNome, c.CidNome, e.EstadoSigla FROM tb_cadastro_fiscal cf INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade INNER JOIN tb_estados e ON e.EstadoID = cf.uf INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro WHERE cf.cpfcnpj = @documento"

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            Dim ds As New DataSet
            da.Fill(ds)
            Return ds.Tables(0).Rows(0)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reserves a new control number. It inserts a row stamped with the current local time and
    ''' reads SCOPE_IDENTITY in the same batch, so the value is the identity of this insert, not one
    ''' made by another session. Any failure returns 0, so 0 has to be read as no number.
    ''' </summary>
    Public Function BuscarNossoNumeroControle() As Integer

        Try

            Dim num As Integer = 0
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' SCOPE_IDENTITY comes back as a decimal value, and the assignment converts it to
            ' Integer. A value beyond the Integer range raises and ends in the Catch, returning 0.
            num = cmd.ExecuteScalar
            conn.Close()
            Return num

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Resolves the local host name and returns the first address DNS lists for it, as text.
    ''' Depending on the machine this can be an IPv6 or loopback address. The function has no
    ''' declared return type, so callers get an Object holding a String. An empty address list
    ''' raises to the caller.
    ''' </summary>
    Public Function GetIP()

        Dim strHostName As String = System.Net.Dns.GetHostName()
        Return System.Net.Dns.GetHostEntry(strHostName).AddressList(0).ToString()

    End Function

    ''' <summary>
    ''' Lists a provider's NFS-e rows with one status whose Competencia falls in the given year and
    ''' month. The ISS codes are turned into text in SQL, and the rows are mapped to NfsNotaFiscal
    ''' objects. The inner join to nfs_servicos keeps only notes with at least one service row, and
    ''' DISTINCT removes the identical rows that join repeats per service. Any failure, a mapping
    ''' error included, returns Nothing.
    ''' </summary>
    Public Function BUSCAR_NOTAS(status As Integer, prestadorCpfCnpj As String, anoReferencia As Integer, mesReferencia As Integer) As List(Of NfsNotaFiscal)

        Try

            ' ExigibilidadeIss codes 1 to 7 become text, and any other value, NULL included,
            ' becomes NULL. RegimeEspecialTributacao outside 1 to 6, NULL included, becomes
            ' 'Outros'. OptanteSimplesNacional 1 gives 'S' and anything else, NULL included, gives
            ' 'N'. YEAR and MONTH on Competencia match every day of the requested month.
            Dim Sql As String = " SELECT DISTINCT
                                    n.ID,
	                                n.NumeroNfs,
	                                n.DataEmissaoNfs,
	                                n.ValorIss,
	                                n.Competencia,
	                                CASE
		                                WHEN n.ExigibilidadeIss = 1 THEN
			                                'Exigível'
		                                WHEN n.ExigibilidadeIss = 2 THEN
			                                'Não incidência'
		                                WHEN n.ExigibilidadeIss = 3 THEN
			                                'Isenção'
		                                WHEN n.ExigibilidadeIss = 4 THEN
			                                'Exportação'
		                                WHEN n.ExigibilidadeIss = 5 THEN
			                                'Imunidade'
		                                WHEN n.ExigibilidadeIss = 6 THEN
			                                'Exigibilidade Suspensa por Decisão Judicial'
		                                WHEN n.ExigibilidadeIss = 7 THEN
			                                'Exigibilidade Suspensa por Processo Administrativo'
	                                END AS ExigibilidadeIssString,
	                                CASE
		                                WHEN n.RegimeEspecialTributacao = 1 THEN
		                                 'Microempresa Municipal'
		                                WHEN n.RegimeEspecialTributacao = 2 THEN
		                                 'Estimativa'
		                                WHEN n.RegimeEspecialTributacao = 3 THEN
		                                 'Sociedade de Profissionais'
		                                WHEN n.RegimeEspecialTributacao = 4 THEN
		                                 'Cooperativa'
		                                WHEN n.RegimeEspecialTributacao = 5 THEN
		                                 'Microempresário Individual (MEI)'
		                                WHEN n.RegimeEspecialTributacao = 6 THEN
		                                 'Microempresário e Empresa de Pequeno Porte (ME EPP)'
                                        ELSE
                                         'Outros'
	                                END AS RegimeEspecialTributacaoString,
	                                CASE
										WHEN n.OptanteSimplesNacional = 1 THEN 
											'S'
										ELSE 'N'
									END AS SimplesNacional,
	                                n.ValorServicos,
	                                n.ItemListaServico,
	                                n.TomadorCpfCnpj,
                                    n.TomadorRazaoSocial,
	                                n.PrestadorCpfCnpj,
	                                n.ValorLiquidoNfs,
	                                n.IssRetido,
	                                n.ValorRecolher,
	                                n.MunicipioIncidenciaCod,
	                                n.MunicipioPrestacaoServicoCod,
                                    n.DataVencimento,
	                                sv.DescItemLista AS ItemListaServicoDescricao
                                FROM
	                                [dbo].[nfs_nota] n
                                INNER JOIN [dbo].[nfs_servicos] s ON n.ID = s.IdNfs
                                LEFT JOIN [dbo].[web_tb_Servico] sv ON n.ItemListaServico = sv.SubItemLista
                               WHERE
	                                n.Status = @status
                                AND n.PrestadorCpfCnpj = @prestadorCpfCnpj
                                AND YEAR(n.Competencia) = @anoReferencia
                                AND MONTH(n.Competencia) = @mesReferencia
                               "

            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            da.SelectCommand.Parameters.Add("@status", SqlDbType.Int).Value = status
            da.SelectCommand.Parameters.Add("@prestadorCpfCnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            da.SelectCommand.Parameters.Add("@anoReferencia", SqlDbType.Int).Value = anoReferencia
            da.SelectCommand.Parameters.Add("@mesReferencia", SqlDbType.Int).Value = mesReferencia
            Dim ds As New DataSet
            da.Fill(ds)
            ' Each column alias must match an NfsNotaFiscal property name exactly, because
            ' CriaItem looks every column up by name. The helper returns an IList that is a List
            ' underneath, so the implicit conversion to the declared List type succeeds.
            Return ConverteDataTableParaLista(Of NfsNotaFiscal)(ds.Tables(0))

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Copies the table's rows into a List(Of DataRow) and passes it to ConvertDataRowParaLista. A
    ''' Nothing table gives Nothing, and a table with no rows gives an empty list.
    ''' </summary>
    Public Shared Function ConverteDataTableParaLista(Of T)(tabela As DataTable) As IList(Of T)
        If tabela Is Nothing Then
            Return Nothing
        Else
            Dim Linhas As New List(Of DataRow)

            For Each Linha As DataRow In tabela.Rows
                Linhas.Add(Linha)
            Next
            Return ConvertDataRowParaLista(Of T)(Linhas)
        End If
    End Function

    ''' <summary>
    ''' Builds one T per row through CriaItem and keeps the rows in order. Nothing input yields
    ''' Nothing rather than an empty list. An exception from CriaItem leaves this method, so no
    ''' partial list is returned.
    ''' </summary>
    Public Shared Function ConvertDataRowParaLista(Of T)(linhas As IList(Of DataRow)) As IList(Of T)

        Dim Lista As IList(Of T) = Nothing
        If linhas IsNot Nothing Then
            Lista = New List(Of T)()
            For Each linha As DataRow In linhas
                Dim item As T = CriaItem(Of T)(linha)
                Lista.Add(item)
            Next
        End If
        Return Lista
    End Function

    ''' <summary>
    ''' Creates a T through its public parameterless constructor and copies each column into the
    ''' public property of the same name. Activator raises when T has no such constructor. The
    ''' property lookup is case-sensitive, so a column ID needs a property ID, not Id. An unknown
    ''' name makes GetProperty return Nothing, and the SetValue call then throws, which the Catch
    ''' rethrows. A column whose value the property type cannot hold also throws. A Nothing row
    ''' returns the default of T.
    ''' </summary>
    Public Shared Function CriaItem(Of T)(row As DataRow) As T
        Dim NomePropriedade As String
        Dim item As T

        item = Nothing

        If row IsNot Nothing Then
            item = Activator.CreateInstance(Of T)()
            For Each coluna As DataColumn In row.Table.Columns
                NomePropriedade = coluna.ColumnName

                Dim prop As PropertyInfo = item.GetType().GetProperty(NomePropriedade)

                Try
                    ' DBNull is replaced by Nothing, so reference-type and Nullable properties
                    ' receive null instead of a DBNull object. A non-nullable value-type property
                    ' given Nothing gets its default, such as 0 or False.
                    Dim value As Object = If(row(NomePropriedade).[GetType]() Is GetType(DBNull), Nothing, row(NomePropriedade))
                    prop.SetValue(item, value, Nothing)
                Catch
                    Throw
                End Try
            Next
        End If
        Return item
    End Function

    ''' <summary>
    ''' Kinds of certificates and documents, with Nenhuma (0) meaning none. Each member has an
    ''' explicit number, so reordering the members keeps the values they stand for.
    ''' </summary>
    Enum CertidaoTipo
        Nenhuma = 0
        ValorVenal_CVV = 1
        NegativaDebitos_CND = 2
        PositivaDebitos_CPD = 3
        PositivaEfeitoNegativaDebitos_CPND = 4
        DocumentoArecadaçãoMunicipal_DAM = 5
        SegundaVia_IPTU = 6
        ITBI = 7
        Cadastro_Municipal_Pessoa_Juridica = 8
        Negativa_Contribuinte = 9
        Livro_Fiscal = 10
    End Enum


    ''' <summary>
    ''' Runs the bookkeeping search for a date range, an optional origin document, a type and a
    ''' status, and binds the result to the grid. It then sets up each column by position and writes
    ''' the row count and the ISS total into the two labels. Any failure shows a generic message box
    ''' and returns, leaving the grid as far as it got. status is compared with the number 10, so it
    ''' must hold numeric text, as every value AlimentaStatus offers does.
    ''' </summary>
    Public Sub ALIMENTA_GRID(consultaGridControl As GridControl,
                             consultaGridView As GridView,
                             data_inicial As Date,
                             data_final As Date,
                             label1 As Label,
                             label2 As Label,
                             cpfcnpj As String,
                             tipo As String,
                             status As String)

        Try

            ' Clearing the data source and the columns first lets the view build its columns again
            ' from the new table. The setup by position below relies on that.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()

            Dim sql As String
            Dim da As New SqlClient.SqlDataAdapter
            ' Paid (10) is not read from NFStatus. A record counts as paid when any boleto number
            ' in its logs matches a financial record with sistema 8 and a payment date, so this
            ' branch sends no status filter.
            If status = 10 Then
                sql = "SELECT
	                        e.ID,
	                        e.CPFCNPJOrigem,
	                        e.CPFCNPJDestino,
	                        e.Tipo,
	                        e.Nome,
	                        e.NFNumero,
	                        e.NFSerie,
	                        e.NFDataEmissao,
	                        e.DataEscrituracao,
	                        e.DataCancelamento,
		                    ei.Valor,
	                        ei.ValorISS,
							CASE e.NFStatus WHEN 0 THEN 'Escriturado' WHEN 1 THEN 'Cancelado' WHEN 3 THEN 'Faturado' WHEN 10 THEN 'Pago' END AS NFStatus,
							ei.Retido
                        FROM
	                        web_tb_Escrituracao e
                        INNER JOIN web_tb_EscrituracaoItens ei ON ei.IDEscrituracao = e.ID

                        WHERE
	                         e.ID > 0"
                sql += " AND EXISTS (SELECT 1 FROM web_tb_EscrituracaoLogs log inner join tb_cadastro_financeiro as finan on log.BoletoNossoNumero=finan.nossonumero WHERE log.IDEscrituracao = e.ID AND finan.sistema=8 and not finan.pagamento is null)"
                ' The document filter and its parameter are added together, only when a document
                ' is given. An empty string keeps every origin.
                If cpfcnpj <> "" Then sql += " AND e.CPFCNPJOrigem = @documento"
                ' Both bounds are inclusive: a DataEscrituracao equal to dataInicial or to
                ' dataFinal is kept.
                sql += " AND ((e.DataEscrituracao >= @dataInicial)AND (e.DataEscrituracao <= @dataFinal))"
                ' Tipo '0' turns the type filter off by comparing the column with itself. Any
                ' other value, such as 'T' or 'P' from AlimentaTipo, must match exactly. A row
                ' whose Tipo is NULL never passes, because NULL compared with NULL is not true.
                sql += " AND e.Tipo = (CASE @tipo WHEN '0' THEN e.Tipo ELSE @tipo END)"

                da = New SqlClient.SqlDataAdapter(sql, conn)
                If cpfcnpj <> "" Then da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cpfcnpj
                da.SelectCommand.Parameters.Add("@dataInicial", SqlDbType.Date).Value = data_inicial
                da.SelectCommand.Parameters.Add("@dataFinal", SqlDbType.Date).Value = data_final
                da.SelectCommand.Parameters.Add("@tipo", SqlDbType.VarChar).Value = tipo

            Else
                sql = "SELECT
	                        e.ID,
	                        e.CPFCNPJOrigem,
	                        e.CPFCNPJDestino,
	                        e.Tipo,
	                        e.Nome,
	                        e.NFNumero,
	                        e.NFSerie,
	                        e.NFDataEmissao,
	                        e.DataEscrituracao,
	                        e.DataCancelamento,
                            ei.Valor,
	                        ei.ValorISS,
							CASE e.NFStatus WHEN 0 THEN 'Escriturado' WHEN 1 THEN 'Cancelado' WHEN 3 THEN 'Faturado' WHEN 10 THEN 'Pago' END AS NFStatus,
							ei.Retido
                        FROM
	                        web_tb_Escrituracao e
                        INNER JOIN web_tb_EscrituracaoItens ei ON ei.IDEscrituracao = e.ID
                        WHERE
	                        e.ID > 0"
                If cpfcnpj <> "" Then sql += " AND e.CPFCNPJOrigem = @documento"
                sql += " AND ((e.DataEscrituracao >= @dataInicial)AND (e.DataEscrituracao <= @dataFinal))"
                sql += " AND e.Tipo = (CASE @tipo WHEN '0' THEN e.Tipo ELSE @tipo END)"
                sql += " AND e.NFStatus = (CASE @status WHEN '99' THEN e.NFStatus ELSE @status END)"

                da = New SqlClient.SqlDataAdapter(sql, conn)
                If cpfcnpj <> "" Then da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cpfcnpj
                da.SelectCommand.Parameters.Add("@dataInicial", SqlDbType.Date).Value = data_inicial
                da.SelectCommand.Parameters.Add("@dataFinal", SqlDbType.Date).Value = data_final
                da.SelectCommand.Parameters.Add("@tipo", SqlDbType.VarChar).Value = tipo
                da.SelectCommand.Parameters.Add("@status", SqlDbType.VarChar).Value = status

            End If

            ' The table is built ahead of time so the Imprimir image column comes first and every
            ' column has a fixed type. Fill's default mapping sends the result set named Table
            ' into this existing table and matches columns by name. Imprimir stays empty until the
            ' loop below. NFStatus arrives as the text produced by the CASE.
            Dim ds As New DataSet
            ds.Tables.Add("Table")
            ds.Tables("Table").Columns.Add("Imprimir", GetType(Image))
            ds.Tables("Table").Columns.Add("ID", GetType(Integer))
            ds.Tables("Table").Columns.Add("CPFCNPJOrigem", GetType(String))
            ds.Tables("Table").Columns.Add("CPFCNPJDestino", GetType(String))
            ds.Tables("Table").Columns.Add("Tipo", GetType(String))
            ds.Tables("Table").Columns.Add("Nome", GetType(String))
            ds.Tables("Table").Columns.Add("NFNumero", GetType(String))
            ds.Tables("Table").Columns.Add("NFSerie", GetType(String))
            ds.Tables("Table").Columns.Add("NFDataEmissao", GetType(Date))
            ds.Tables("Table").Columns.Add("DataEscrituracao", GetType(Date))
            ds.Tables("Table").Columns.Add("DataCancelamento", GetType(Date))
            ds.Tables("Table").Columns.Add("Valor", GetType(Decimal))
            ds.Tables("Table").Columns.Add("ValorISS", GetType(Decimal))
            ds.Tables("Table").Columns.Add("NFStatus", GetType(String))
            ds.Tables("Table").Columns.Add("Retido", GetType(String))

            ' The string is converted to an Integer timeout in seconds and copied to the adapter's
            ' own select command, which is the command Fill runs.
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            cmd.CommandTimeout = "999999999"
            da.SelectCommand.CommandTimeout = cmd.CommandTimeout
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Constraint checking is turned off before loading, so Fill does not stop on
                ' constraint checks of the pre-built table.
                ds.EnforceConstraints = False
                ' DoEvents lets the window handle pending messages just before and after the
                ' blocking Fill. It runs on the UI thread, so user input can be processed while
                ' this method is still running.
                Application.DoEvents()
                da.Fill(ds)
                Application.DoEvents()

                ' Every row gets the same print icon resource in its Imprimir cell. The count test
                ' only skips the loop when the result is empty.
                If ds.Tables(0).Rows.Count > 0 Then
                    For Each notas As DataRow In ds.Tables(0).Rows
                        notas("Imprimir") = My.Resources.ico_imprimir
                    Next
                End If

            Finally
                ' The connection is closed even when Fill throws, before the outer Catch shows its
                ' message.
                conn.Close()
            End Try

            consultaGridControl.DataSource = ds
            ' DataMember is the table's name, 'Table', taken from DataTable.ToString. It chooses
            ' which table of the DataSet the grid shows.
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = False

            ' Columns are set up by index in the order of the pre-built table, so adding, removing
            ' or reordering a column there means changing this sequence too. Index 0 is Imprimir,
            ' 2 and 3 are the two documents, 9 is DataEscrituracao, and 13 is the status text.
            Dim col_pos As Integer = -1

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Imprimir"
            consultaGridView.Columns(col_pos).Width = 60
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            ' Index 1 is ID. It stays in the table for row lookups but is hidden.
            consultaGridView.Columns(col_pos).Visible = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Doc. Origem"
            consultaGridView.Columns(col_pos).Width = 100
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Doc. Destino"
            consultaGridView.Columns(col_pos).Width = 100
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Tipo"
            consultaGridView.Columns(col_pos).Width = 50
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Nome"
            consultaGridView.Columns(col_pos).Width = 300
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Nº NFS-e"
            consultaGridView.Columns(col_pos).Width = 100
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Série"
            consultaGridView.Columns(col_pos).Width = 100
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            ' Index 8, NFDataEmissao, is hidden.
            consultaGridView.Columns(col_pos).Visible = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Data escrituração"
            consultaGridView.Columns(col_pos).Width = 100
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            ' Index 10, DataCancelamento, is hidden.
            consultaGridView.Columns(col_pos).Visible = False

            col_pos += 1
            ' Index 11, the item's Valor, is hidden, and only the ISS value is shown.
            consultaGridView.Columns(col_pos).Visible = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            ' Index 12 holds each row's own ValorISS, and the labels below add these up.
            consultaGridView.Columns(col_pos).Caption = "Total ISS (R$)"
            consultaGridView.Columns(col_pos).Width = 100
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            consultaGridView.Columns(col_pos).Visible = True
            consultaGridView.Columns(col_pos).Caption = "Status"
            consultaGridView.Columns(col_pos).Width = 80
            consultaGridView.Columns(col_pos).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(col_pos).OptionsColumn.AllowMove = False

            col_pos += 1
            ' Index 14, Retido, is hidden.
            consultaGridView.Columns(col_pos).Visible = False

            Dim num As Integer = 0
            Dim vlr_total As Decimal = 0
            ' The count is of result rows, and the query returns one row per item, so an invoice
            ' with two items counts as 2.
            For Each row As DataRow In ds.Tables(0).Rows
                num += 1
                ' Each row must have a ValorISS. A DBNull value raises here and ends in the error
                ' message, after the grid is already bound.
                vlr_total += row("ValorISS")
            Next

            label1.Text = "Total de notas emitidas: " & num
            ' The pattern groups thousands and keeps two decimals, so 1234.5 shows as 1,234.50
            ' under a culture that uses comma grouping and a dot for decimals.
            label2.Text = "Total ISS: R$" & Format(vlr_total, "#,###0.00")

        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fills the status combo with text/value pairs. The values are the codes the searches expect:
    ''' '99' for all, '10' for the path through payment logs, and the others compared with NFStatus.
    ''' DisplayMember and ValueMember name the Text and Value members of ComboItem that binding
    ''' reads.
    ''' </summary>
    Public Sub AlimentaStatus(cmb As ComboBox)

        cmb.DisplayMember = "Text"
        cmb.ValueMember = "Value"

        Dim Status() As ComboItem(Of String, String) = New ComboItem(Of String, String)() {
            New ComboItem(Of String, String)("Todos", "99"),
            New ComboItem(Of String, String)("Escriturado", "0"),
            New ComboItem(Of String, String)("Cancelado", "1"),
            New ComboItem(Of String, String)("Faturado", "3"),
            New ComboItem(Of String, String)("Pago", "10")
        }

        cmb.DataSource = Status

    End Sub

    ''' <summary>
    ''' Same binding for the type filter: '0' means all types, while 'T' and 'P' must equal e.Tipo
    ''' exactly in the searches.
    ''' </summary>
    Public Sub AlimentaTipo(cmb As ComboBox)

        cmb.DisplayMember = "Text"
        cmb.ValueMember = "Value"

        Dim Status() As ComboItem(Of String, String) = New ComboItem(Of String, String)() {
            New ComboItem(Of String, String)("Todos", "0"),
            New ComboItem(Of String, String)("Tomador", "T"),
            New ComboItem(Of String, String)("Prestador", "P")
        }

        cmb.DataSource = Status

    End Sub

    ''' <summary>
    ''' Loads the header of one bookkeeping record for a report. It combines the record's own
    ''' fields, the origin's fiscal registration, and the city and state of the record's IDCidade.
    ''' The left joins keep the record when a lookup is missing and leave those fields null. Several
    ''' registrations for the origin document each give a row, because DISTINCT removes only
    ''' identical rows. Any error returns Nothing.
    ''' </summary>
    Public Function BuscarEscrituracaoRel(idEscrituracao As Integer) As DataTable

        Try

            Dim ds As New DataSet
            ds.Tables.Add("Table")
            ds.Tables("Table").Columns.Add("ID", GetType(Integer))
            ds.Tables("Table").Columns.Add("DataEscrituracao", GetType(Date))
            ds.Tables("Table").Columns.Add("CPFCNPJDestino", GetType(String))
            ds.Tables("Table").Columns.Add("CPFCNPJOrigem", GetType(String))
            ds.Tables("Table").Columns.Add("OrigemRazaoNome", GetType(String))
            ds.Tables("Table").Columns.Add("OrigemEndereco", GetType(String))
            ds.Tables("Table").Columns.Add("OrigemEndNumero", GetType(String))
            ds.Tables("Table").Columns.Add("OrigemEndBairro", GetType(String))
            ds.Tables("Table").Columns.Add("OrigemEndComplemento", GetType(String))
            ds.Tables("Table").Columns.Add("OrigemEndCep", GetType(String))
            ds.Tables("Table").Columns.Add("OrigemEndCidade", GetType(Integer))
            ds.Tables("Table").Columns.Add("OrigemEndUf", GetType(Integer))
            ds.Tables("Table").Columns.Add("OrigemTel", GetType(String))
            ds.Tables("Table").Columns.Add("Tipo", GetType(String))
            ds.Tables("Table").Columns.Add("Nome", GetType(String))
            ds.Tables("Table").Columns.Add("Endereco", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoNumero", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoBairro", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoComplemento", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoCep", GetType(String))
            ds.Tables("Table").Columns.Add("CidNome", GetType(String))
            ds.Tables("Table").Columns.Add("EstadoSigla", GetType(String))
            ds.Tables("Table").Columns.Add("Telefone", GetType(String))
            ds.Tables("Table").Columns.Add("NFNumero", GetType(String))
            ds.Tables("Table").Columns.Add("NFSerie", GetType(String))
            ds.Tables("Table").Columns.Add("NFDataEmissao", GetType(String))
            ds.Tables("Table").Columns.Add("Observacao", GetType(String))
            ds.Tables("Table").Columns.Add("NFStatus", GetType(String))
            ds.Tables("Table").Columns.Add("ValorSugerido", GetType(Decimal))
            ds.Tables("Table").Columns.Add("TotalISS", GetType(Decimal))

            ' SUM over a record without items is NULL, so ValorSugerido and TotalISS stay null for
            ' that record. The CAST rounds each sum to two decimals, so 10.005 becomes 10.01.
            Dim sql As String = "SELECT DISTINCT
	                        e.ID,
                            e.DataEscrituracao,
	                        e.CPFCNPJDestino,
	                        e.CPFCNPJOrigem,
	                        cf.nomefantasia AS OrigemRazaoNome,
	                        cf.logradouro AS OrigemEndereco,
	                        cf.numero As OrigemEndNumero,
	                        cf.bairro AS OrigemEndBairro,
	                        cf.complemento AS OrigemEndComplemento,
	                        cf.cep AS OrigemEndCep,
	                        cf.cidade AS OrigemEndCidade, 
	                        cf.uf AS OrigemEndUf,
	                        cf.tel_comercial AS OrigemTel,
	                        e.Tipo,
	                        e.Nome,
	                        e.Endereco,
	                        e.EnderecoNumero,
	                        e.EnderecoBairro,
	                        e.EnderecoComplemento,
                            e.EnderecoCep,
	                        c.CidNome,
	                        uf.EstadoSigla,
	                        e.Telefone,
	                        e.NFNumero,
	                        e.NFSerie,
	                        e.NFDataEmissao,
	                        e.Observacao,
                            e.NFStatus,
                            (SELECT CAST((SELECT SUM (Valor) FROM web_tb_EscrituracaoItens WHERE IDEScrituracao = e.ID) AS DECIMAL(18,2))) AS ValorSugerido,
	                        (SELECT CAST((SELECT SUM (ValorISS) FROM web_tb_EscrituracaoItens WHERE IDEScrituracao = e.ID) AS DECIMAL(18,2))) AS TotalISS
                        FROM
	                        web_tb_Escrituracao e
                        LEFT JOIN tb_cidades c ON c.CidadeID = e.IDCidade
                        LEFT JOIN tb_estados uf ON uf.EstadoID = c.EstadoID
                        LEFT JOIN tb_cadastro_fiscal cf ON cf.cpfcnpj = e.CPFCNPJOrigem
                        WHERE
	                        ID = @idEscrituracao"

            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@idEscrituracao", SqlDbType.Int).Value = idEscrituracao
            da.Fill(ds)

            Return ds.Tables(0)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the items of one record with description, value, rate, ISS and Retido. The WHERE
    ''' tests e.ID, so the LEFT JOIN acts like an inner join: items whose record no longer exists
    ''' are not returned. Fill converts Retido into the Decimal column declared here, so a value
    ''' that is not numeric fails the load and the method returns Nothing.
    ''' </summary>
    Public Function BuscarItens(idEscrituracao As Integer) As DataTable

        Try

            Dim ds As New DataSet
            ds.Tables.Add("Table")
            ds.Tables("Table").Columns.Add("Descricao", GetType(String))
            ds.Tables("Table").Columns.Add("Valor", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Aliquota", GetType(Decimal))
            ds.Tables("Table").Columns.Add("ValorISS", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Retido", GetType(Decimal))

            Dim sql As String = "SELECT
	                        ei.Descricao,
	                        ei.Valor,
	                        ei.Aliquota,
	                        ei.ValorISS,
	                        ei.Retido
                        FROM
	                        web_tb_EscrituracaoItens ei
                        LEFT JOIN web_tb_Escrituracao e ON e.ID = ei.IDEscrituracao
                        WHERE
	                        e.ID = @ID"

            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@ID", SqlDbType.Int).Value = idEscrituracao
            da.Fill(ds)

            Return ds.Tables(0)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Report version of the ALIMENTA_GRID search, with the same date, document, type and status
    ''' rules and one row per item. Each row also carries the origin's full fiscal registration,
    ''' with street, city and state names. NFStatus here is the raw code, not the text the grid
    ''' shows. Any error returns Nothing.
    ''' </summary>
    Public Function BuscarExtratoEscrituracaoRel(cpfCnpj As String, dataInicial As Date, dataFinal As Date, tipo As String, status As String) As DataTable

        Try

            ' The schema lists the registration columns that cf.* is expected to bring, so report
            ' fields have fixed types. Fill adds any column the query returns that is not listed
            ' here, the rn column included.
            Dim ds As New DataSet
            ds.Tables.Add("Table")
            ds.Tables("Table").Columns.Add("ID", GetType(Integer))
            ds.Tables("Table").Columns.Add("CPFCNPJOrigem", GetType(String))
            ds.Tables("Table").Columns.Add("CPFCNPJDestino", GetType(String))
            ds.Tables("Table").Columns.Add("Tipo", GetType(String))
            ds.Tables("Table").Columns.Add("Nome", GetType(String))
            ds.Tables("Table").Columns.Add("NFNumero", GetType(String))
            ds.Tables("Table").Columns.Add("NFSerie", GetType(String))
            ds.Tables("Table").Columns.Add("NFDataEmissao", GetType(Date))
            ds.Tables("Table").Columns.Add("DataEscrituracao", GetType(Date))
            ds.Tables("Table").Columns.Add("DataCancelamento", GetType(Date))
            ds.Tables("Table").Columns.Add("Valor", GetType(Decimal))
            ds.Tables("Table").Columns.Add("ValorISS", GetType(Decimal))
            ds.Tables("Table").Columns.Add("NFStatus", GetType(String))
            ds.Tables("Table").Columns.Add("Retido", GetType(String))
            ds.Tables("Table").Columns.Add("cadastro", GetType(String))
            ds.Tables("Table").Columns.Add("contribuinte", GetType(Integer))
            ds.Tables("Table").Columns.Add("razaosocial", GetType(String))
            ds.Tables("Table").Columns.Add("nomefantasia", GetType(String))
            ds.Tables("Table").Columns.Add("pessoa", GetType(String))
            ds.Tables("Table").Columns.Add("data_abertura", GetType(Date))
            ds.Tables("Table").Columns.Add("cpfcnpj", GetType(String))
            ds.Tables("Table").Columns.Add("rg", GetType(String))
            ds.Tables("Table").Columns.Add("inscr_estadual", GetType(String))
            ds.Tables("Table").Columns.Add("logradouro", GetType(Integer))
            ds.Tables("Table").Columns.Add("numero", GetType(String))
            ds.Tables("Table").Columns.Add("bairro", GetType(String))
            ds.Tables("Table").Columns.Add("complemento", GetType(String))
            ds.Tables("Table").Columns.Add("cidade", GetType(Integer))
            ds.Tables("Table").Columns.Add("uf", GetType(Integer))
            ds.Tables("Table").Columns.Add("cep", GetType(String))
            ds.Tables("Table").Columns.Add("tel_residencial", GetType(String))
            ds.Tables("Table").Columns.Add("tel_comercial", GetType(String))
            ds.Tables("Table").Columns.Add("celular", GetType(String))
            ds.Tables("Table").Columns.Add("inscr_municipal", GetType(String))
            ds.Tables("Table").Columns.Add("atividade_principal", GetType(String))
            ds.Tables("Table").Columns.Add("data_cancelamento", GetType(Date))
            ds.Tables("Table").Columns.Add("qtd_funcionario", GetType(String))
            ds.Tables("Table").Columns.Add("area_predio", GetType(Decimal))
            ds.Tables("Table").Columns.Add("codigo_isencao", GetType(String))
            ds.Tables("Table").Columns.Add("codigo_mensagem", GetType(String))
            ds.Tables("Table").Columns.Add("endereco_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("numero_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("bairro_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("complemento_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("uf_entrega", GetType(Integer))
            ds.Tables("Table").Columns.Add("cidade_entrega", GetType(Integer))
            ds.Tables("Table").Columns.Add("cep_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("codigo_escritorio", GetType(String))
            ds.Tables("Table").Columns.Add("codigo_cnae_principal", GetType(String))
            ds.Tables("Table").Columns.Add("codigo_cnae_secundario", GetType(String))
            ds.Tables("Table").Columns.Add("regime", GetType(String))
            ds.Tables("Table").Columns.Add("notaeletronica", GetType(String))
            ds.Tables("Table").Columns.Add("data_mei_simples", GetType(String))
            ds.Tables("Table").Columns.Add("horario_func_ini", GetType(String))
            ds.Tables("Table").Columns.Add("horario_func_fin", GetType(String))
            ds.Tables("Table").Columns.Add("cod_tipocadastro", GetType(String))
            ds.Tables("Table").Columns.Add("HoraSabIni", GetType(String))
            ds.Tables("Table").Columns.Add("HoraSabFin", GetType(String))
            ds.Tables("Table").Columns.Add("HoraDomIni", GetType(String))
            ds.Tables("Table").Columns.Add("HoraDomFin", GetType(String))
            ds.Tables("Table").Columns.Add("HoraFerIni", GetType(String))
            ds.Tables("Table").Columns.Add("HoraFerFin", GetType(String))
            ds.Tables("Table").Columns.Add("optante_simples", GetType(String))
            ds.Tables("Table").Columns.Add("fora_municipio", GetType(String))
            ds.Tables("Table").Columns.Add("sociedade_simples", GetType(String))
            ds.Tables("Table").Columns.Add("viarapida_dataimportacao", GetType(String))
            ds.Tables("Table").Columns.Add("viarapida_usuarioimportacao", GetType(String))
            ds.Tables("Table").Columns.Add("viarapida_dataatualizacao", GetType(String))
            ds.Tables("Table").Columns.Add("viarapida_usuarioatualizacao", GetType(String))
            ds.Tables("Table").Columns.Add("anexo_simples", GetType(String))
            ds.Tables("Table").Columns.Add("exigibilidade_iss", GetType(String))
            ds.Tables("Table").Columns.Add("LogradouroNome", GetType(String))
            ds.Tables("Table").Columns.Add("CidNome", GetType(String))
            ds.Tables("Table").Columns.Add("EstadoSigla", GetType(String))

            Dim sql As String
            Dim da As New SqlClient.SqlDataAdapter
            ' status is compared with the number 10 as in ALIMENTA_GRID, so it must hold numeric
            ' text.
            If status = 10 Then
                ' The inner joins to the registration and its city, state, contribuinte and street
                ' leave out items whose origin has no complete registration. The grid search has
                ' no such joins, so the two can show different counts for the same filters.
                sql = "SELECT
                        e.ID,
                        e.CPFCNPJOrigem,
                        e.CPFCNPJDestino,
                        e.Tipo,
                        e.Nome,
                        e.NFNumero,
                        e.NFSerie,
                        e.NFDataEmissao,
                        e.DataEscrituracao,
                        e.DataCancelamento,
                        ei.Valor,
                        ei.ValorISS,
                        e.NFStatus,
                        ei.Retido,
                        cf.*,
                        lgr.nome AS LogradouroNome,
                        c.CidNome,
                        uf.EstadoSigla
                        FROM
                        web_tb_Escrituracao e
                        INNER JOIN web_tb_EscrituracaoItens ei ON ei.IDEscrituracao = e.ID
                        INNER JOIN (SELECT *, ROW_NUMBER() OVER (PARTITION BY cpfcnpj ORDER BY cpfcnpj) AS rn FROM tb_cadastro_fiscal) cf ON cf.cpfcnpj = e.CPFCNPJOrigem AND cf.rn = 1
                        INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade
                        INNER JOIN tb_estados uf ON uf.EstadoID = cf.uf
                        INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte
                        INNER JOIN tb_logradouro lgr ON lgr.codigo = cf.logradouro
                        WHERE
	                         e.ID > 0"
                ' The paid branch keeps one fiscal record per cpfcnpj (rn = 1), as the other
                ' branch does, and finds the payment through EXISTS, so items are not repeated
                ' per fiscal record, log or financial row.
                sql += " AND EXISTS (SELECT 1 FROM web_tb_EscrituracaoLogs log inner join tb_cadastro_financeiro as finan on log.BoletoNossoNumero=finan.nossonumero WHERE log.IDEscrituracao = e.ID AND finan.sistema=8 and not finan.pagamento is null)"
                If cpfCnpj <> "" Then sql += " AND e.CPFCNPJOrigem = @documento"
                sql += " AND ((e.DataEscrituracao >= @dataInicial)AND (e.DataEscrituracao <= @dataFinal))"
                sql += " AND e.Tipo = (CASE @tipo WHEN '0' THEN e.Tipo ELSE @tipo END)"

                da = New SqlClient.SqlDataAdapter(sql, conn)
                If cpfCnpj <> "" Then da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cpfCnpj
                da.SelectCommand.Parameters.Add("@dataInicial", SqlDbType.Date).Value = dataInicial
                da.SelectCommand.Parameters.Add("@dataFinal", SqlDbType.Date).Value = dataFinal
                da.SelectCommand.Parameters.Add("@tipo", SqlDbType.VarChar).Value = tipo
            Else
                ' ROW_NUMBER is partitioned by cpfcnpj and ordered by that same column, so it
                ' keeps one registration per document without fixing which one. When duplicates
                ' differ, the data chosen can vary from run to run.
                sql = "WITH CadastroFiscalUnico AS (
    SELECT *,
           ROW_NUMBER() OVER (PARTITION BY cpfcnpj ORDER BY cpfcnpj) AS rn
    FROM tb_cadastro_fiscal
)   SELECT
                        e.ID,
                        e.CPFCNPJOrigem,
                        e.CPFCNPJDestino,
                        e.Tipo,
                        e.Nome,
                        e.NFNumero,
                        e.NFSerie,
                        e.NFDataEmissao,
                        e.DataEscrituracao,
                        e.DataCancelamento,
                        ei.Valor,
                        ei.ValorISS,
                        e.NFStatus,
                        ei.Retido,
                        cf.*,
                        log.nome AS LogradouroNome,
                        c.CidNome,
                        uf.EstadoSigla
                        FROM
                        web_tb_Escrituracao e
                        INNER JOIN web_tb_EscrituracaoItens ei ON ei.IDEscrituracao = e.ID
                        inner join CadastroFiscalUnico cf ON cf.cpfcnpj = e.CPFCNPJOrigem AND cf.rn = 1
                        INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade
                        INNER JOIN tb_estados uf ON uf.EstadoID = cf.uf
                        INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte
                        INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro
                        WHERE
	                        e.ID > 0"
                ' Filters and parameters follow the non-paid branch of ALIMENTA_GRID, including
                ' '0' for all types and '99' for all statuses.
                If cpfCnpj <> "" Then sql += " AND e.CPFCNPJOrigem = @documento"
                sql += " AND ((e.DataEscrituracao >= @dataInicial)AND (e.DataEscrituracao <= @dataFinal))"
                sql += " AND e.Tipo = (CASE @tipo WHEN '0' THEN e.Tipo ELSE @tipo END)"
                sql += " AND e.NFStatus = (CASE @status WHEN '99' THEN e.NFStatus ELSE @status END)"

                da = New SqlClient.SqlDataAdapter(sql, conn)
                If cpfCnpj <> "" Then da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cpfCnpj
                da.SelectCommand.Parameters.Add("@dataInicial", SqlDbType.Date).Value = dataInicial
                da.SelectCommand.Parameters.Add("@dataFinal", SqlDbType.Date).Value = dataFinal
                da.SelectCommand.Parameters.Add("@tipo", SqlDbType.VarChar).Value = tipo
                da.SelectCommand.Parameters.Add("@status", SqlDbType.VarChar).Value = status
            End If

            ' Fill loads into the pre-built 'Table' through the default table mapping, converting
            ' values to the declared column types.
            da.Fill(ds)

            Return ds.Tables(0)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns one fiscal registration for the origin document, with street, city and state names,
    ''' in the same fixed schema as the extract's registration columns. The inner joins and TOP 1
    ''' work as in CADASTRO_MOBILIARIO. A missing or incomplete registration gives an empty table,
    ''' not Nothing, because no row is indexed, while errors give Nothing.
    ''' </summary>
    Public Function BuscarDadosOrigem(cnpjOrigem As String) As DataTable

        Try

            Dim ds As New DataSet
            ds.Tables.Add("Table")
            ds.Tables("Table").Columns.Add("cadastro", GetType(String))
            ds.Tables("Table").Columns.Add("contribuinte", GetType(Integer))
            ds.Tables("Table").Columns.Add("razaosocial", GetType(String))
            ds.Tables("Table").Columns.Add("nomefantasia", GetType(String))
            ds.Tables("Table").Columns.Add("pessoa", GetType(String))
            ds.Tables("Table").Columns.Add("data_abertura", GetType(Date))
            ds.Tables("Table").Columns.Add("cpfcnpj", GetType(String))
            ds.Tables("Table").Columns.Add("rg", GetType(String))
            ds.Tables("Table").Columns.Add("inscr_estadual", GetType(String))
            ds.Tables("Table").Columns.Add("logradouro", GetType(Integer))
            ds.Tables("Table").Columns.Add("numero", GetType(String))
            ds.Tables("Table").Columns.Add("bairro", GetType(String))
            ds.Tables("Table").Columns.Add("complemento", GetType(String))
            ds.Tables("Table").Columns.Add("cidade", GetType(Integer))
            ds.Tables("Table").Columns.Add("uf", GetType(Integer))
            ds.Tables("Table").Columns.Add("cep", GetType(String))
            ds.Tables("Table").Columns.Add("tel_residencial", GetType(String))
            ds.Tables("Table").Columns.Add("tel_comercial", GetType(String))
            ds.Tables("Table").Columns.Add("celular", GetType(String))
            ds.Tables("Table").Columns.Add("inscr_municipal", GetType(String))
            ds.Tables("Table").Columns.Add("atividade_principal", GetType(String))
            ds.Tables("Table").Columns.Add("data_cancelamento", GetType(Date))
            ds.Tables("Table").Columns.Add("qtd_funcionario", GetType(String))
            ds.Tables("Table").Columns.Add("area_predio", GetType(Decimal))
            ds.Tables("Table").Columns.Add("codigo_isencao", GetType(String))
            ds.Tables("Table").Columns.Add("codigo_mensagem", GetType(String))
            ds.Tables("Table").Columns.Add("endereco_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("numero_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("bairro_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("complemento_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("uf_entrega", GetType(Integer))
            ds.Tables("Table").Columns.Add("cidade_entrega", GetType(Integer))
            ds.Tables("Table").Columns.Add("cep_entrega", GetType(String))
            ds.Tables("Table").Columns.Add("codigo_escritorio", GetType(String))
            ds.Tables("Table").Columns.Add("codigo_cnae_principal", GetType(String))
            ds.Tables("Table").Columns.Add("codigo_cnae_secundario", GetType(String))
            ds.Tables("Table").Columns.Add("regime", GetType(String))
            ds.Tables("Table").Columns.Add("notaeletronica", GetType(String))
            ds.Tables("Table").Columns.Add("data_mei_simples", GetType(String))
            ds.Tables("Table").Columns.Add("horario_func_ini", GetType(String))
            ds.Tables("Table").Columns.Add("horario_func_fin", GetType(String))
            ds.Tables("Table").Columns.Add("cod_tipocadastro", GetType(String))
            ds.Tables("Table").Columns.Add("HoraSabIni", GetType(String))
            ds.Tables("Table").Columns.Add("HoraSabFin", GetType(String))
            ds.Tables("Table").Columns.Add("HoraDomIni", GetType(String))
            ds.Tables("Table").Columns.Add("HoraDomFin", GetType(String))
            ds.Tables("Table").Columns.Add("HoraFerIni", GetType(String))
            ds.Tables("Table").Columns.Add("HoraFerFin", GetType(String))
            ds.Tables("Table").Columns.Add("optante_simples", GetType(String))
            ds.Tables("Table").Columns.Add("fora_municipio", GetType(String))
            ds.Tables("Table").Columns.Add("sociedade_simples", GetType(String))
            ds.Tables("Table").Columns.Add("viarapida_dataimportacao", GetType(String))
            ds.Tables("Table").Columns.Add("viarapida_usuarioimportacao", GetType(String))
            ds.Tables("Table").Columns.Add("viarapida_dataatualizacao", GetType(String))
            ds.Tables("Table").Columns.Add("viarapida_usuarioatualizacao", GetType(String))
            ds.Tables("Table").Columns.Add("anexo_simples", GetType(String))
            ds.Tables("Table").Columns.Add("exigibilidade_iss", GetType(String))
            ds.Tables("Table").Columns.Add("LogradouroNome", GetType(String))
            ds.Tables("Table").Columns.Add("CidNome", GetType(String))
            ds.Tables("Table").Columns.Add("EstadoSigla", GetType(String))

            Dim sql As String = "SELECT TOP 1 
                            cf.*,
                            log.nome AS LogradouroNome,
                            c.CidNome,
	                        e.EstadoSigla
                        FROM
	                        tb_cadastro_fiscal cf
                        INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade
                        INNER JOIN tb_estados e ON e.EstadoID = cf.uf
                        INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte
                        INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro
                        WHERE
                            cf.cpfcnpj = @documento"

            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cnpjOrigem
            da.Fill(ds)

            Return ds.Tables(0)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class
