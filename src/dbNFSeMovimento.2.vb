' Reads and writes SQL Server data for NFS-e notes, fiscal registrations, installments,
' configuration values, banks and control numbers, all through the class's conn connection, and
' fills a DevExpress grid with a note report. The shared generic helpers turn a DataTable into
' typed objects: ConverteDataTableParaLista gathers the rows, ConvertDataRowParaLista walks them,
' and CriaItem copies each column into the property of the same name. BUSCAR_NOTAS uses that chain
' to return NfsNotaFiscal lists. Methods built on SqlCommand open conn only when it is closed and
' close it when done, so a caller's open connection ends up closed. Adapter-based lookups leave
' opening to SqlDataAdapter.Fill, and several of them turn any error, including "no row found",
' into Nothing.
Imports System.Data.SqlClient
Imports System.Reflection

Public Class dbNFSeMovimento

    ''' <summary>
    ''' Copies the table's rows into a List(Of DataRow) and hands them to ConvertDataRowParaLista. A
    ''' Nothing table gives Nothing, not an empty list, while a table with zero rows gives an empty
    ''' list, so callers must handle both results.
    ''' </summary>
    Public Shared Function ConverteDataTableParaLista(Of T)(ByVal tabela As DataTable) As IList(Of T)
        If tabela Is Nothing Then
            Return Nothing
        End If

        Dim linhas As New List(Of DataRow)

        For Each linha As DataRow In tabela.Rows
            linhas.Add(linha)
        Next

        Return ConvertDataRowParaLista(Of T)(linhas)
    End Function

    ''' <summary>
    ''' Builds one T per row through CriaItem, keeping the row order. A Nothing input gives Nothing
    ''' and an empty input gives an empty list. Any exception from CriaItem stops the whole
    ''' conversion and propagates, so no partial list is returned.
    ''' </summary>
    Public Shared Function ConvertDataRowParaLista(Of T)(ByVal linhas As IList(Of DataRow)) As IList(Of T)
        Dim lista As IList(Of T) = Nothing

        If linhas IsNot Nothing Then
            lista = New List(Of T)()

            For Each linha As DataRow In linhas
                Dim item As T = CriaItem(Of T)(linha)
                lista.Add(item)
            Next
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Creates T with its parameterless constructor, then for every column of the row's table looks
    ''' up a property whose name matches the column name exactly and assigns the cell value to it.
    ''' Each column must have a matching writable property with an assignable type. A missing
    ''' property leaves info as Nothing, and a type mismatch (for example an Int32 column into a
    ''' String property) makes SetValue throw. Either error is rethrown unchanged to the caller. A
    ''' Nothing row returns the default of T without creating anything.
    ''' </summary>
    Public Shared Function CriaItem(Of T)(ByVal row As DataRow) As T
        Dim item As T = Nothing

        If row IsNot Nothing Then
            item = Activator.CreateInstance(Of T)()

            Dim info As PropertyInfo
            For Each coluna As DataColumn In row.Table.Columns
                Dim nome As String = coluna.ColumnName
                info = item.[GetType]().GetProperty(nome)
                Try
                    ' Database NULLs arrive as DBNull, which no ordinary property type accepts, so
                    ' they are passed to SetValue as Nothing instead.
                    Dim valor As Object = If(row(nome).[GetType]() = GetType(DBNull), Nothing, row(nome))
                    info.SetValue(item, valor, Nothing)
                Catch
                    Throw
                End Try
            Next
        End If

        Return item
    End Function
    ''' <summary>
    ''' Returns the razaosocial of the fiscal registration whose cpfcnpj matches, or the string "0"
    ''' when nothing usable is found. A Nothing cpfcnpj is sent as an empty string. Convert.ToString
    ''' maps both a missing row (Nothing) and a NULL column (DBNull) to an empty string. VB's =
    ''' treats Nothing and "" as equal, so an empty name also yields "0". The connection is opened
    ''' only if closed and is closed after the scalar is read.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim consulta As New SqlCommand("", conn)
        consulta.CommandText = "Select razaosocial from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        consulta.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, String.Empty)
        consulta.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim razaoSocial As String = Convert.ToString(consulta.ExecuteScalar())
        conn.Close()
        If razaoSocial = Nothing Then
            Return "0"
        Else : Return razaoSocial
        End If
    End Function

    ''' <summary>
    ''' Certificate kinds with explicit numeric values, so adding or reordering members does not
    ''' change the number of an existing one.
    ''' </summary>
    Public Enum CertidaoTipo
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
    ''' Computes the next installment number for one contribuinte, sistema, seqsistema, ano and mes,
    ''' with cdDivida and cdSubDivida always fixed to 0. It first counts matching financial rows and
    ''' returns 1 when there are none. Otherwise it reads MAX(parcela) and adds one: with
    ''' installments 1, 2 and 3 on file, the count is 3, the maximum is 3 and the result is 4. The
    ''' two queries run as separate round trips, each opening and closing conn.
    ''' </summary>
    Friend Function RecuperarParcela(contribuinte As Integer, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer) As Integer
        Dim parcela As Integer = 1

        Dim sqlExists As String = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE 
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"

        Dim cmdExists As New SqlCommand(sqlExists, conn)
        cmdExists.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmdExists.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmdExists.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
        cmdExists.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmdExists.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmdExists.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
        cmdExists.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Dim existeCadastro As Integer
        Try
            ' ExecuteScalar returns an Object, which is converted implicitly to Integer here;
            ' COUNT(*) always yields one value, even when zero rows match.
            existeCadastro = cmdExists.ExecuteScalar()
        Finally
            ' Finally closes the connection even when the count query throws, and the exception
            ' still propagates to the caller.
            conn.Close()
        End Try

        ' The maximum is read only when at least one row exists, so the MAX query never runs
        ' against an empty match set.
        If existeCadastro > 0 Then
            Dim sqlMaxParcela As String = "SELECT MAX(parcela) FROM tb_cadastro_financeiro WHERE
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"

            Dim cmdMaxParcela As New SqlCommand(sqlMaxParcela, conn)
            cmdMaxParcela.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmdMaxParcela.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdMaxParcela.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmdMaxParcela.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmdMaxParcela.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmdMaxParcela.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
            cmdMaxParcela.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Try
                ' MAX(parcela) comes back as an Object and is converted implicitly to Integer
                ' before the increment below.
                parcela = cmdMaxParcela.ExecuteScalar()
            Finally
                conn.Close()
            End Try

            parcela = parcela + 1
        End If

        Return parcela
    End Function

#Region " Busca Configuracoes "
    ''' <summary>
    ''' Returns the web_tb_Configs row for chave that applies to exercicio, falling back to the
    ''' general row stored with Exercicio 0. ORDER BY Exercicio DESC puts the year-specific row
    ''' before the general one when both exist. Calling with the default exercicio of 0 can only
    ''' match the general row. When no row exists, Rows(0) throws, and that error, like any SQL
    ''' error, is caught and returned as Nothing. Callers cannot tell "missing" from "failed".
    ''' </summary>
    Public Function BUSCAR(chave As String, Optional exercicio As Integer = 0) As DataRow
        Try
            Dim sdt As New SqlDataAdapter("SELECT Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave AND ((Exercicio = @exercicio) OR (Exercicio = 0)) ORDER BY Exercicio DESC", conn)
            sdt.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            sdt.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim valorConfiguracao As New DataSet
            sdt.Fill(valorConfiguracao)

            Return valorConfiguracao.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "Retorna o Banco de dados e o Tipo de arrecadação dependendo do aplicauvo"

    ''' <summary>
    ''' Returns the first bank / collection-type row whose agua flag matches, with NULL flags
    ''' counted as False by ISNULL. The first query joins tb_tipo_arrecadacao on its id. If that
    ''' query fails for any reason, including finding no row (Rows(0) then throws), a second query
    ''' joining on the banco column is tried. Errors from the second query are not caught and reach
    ''' the caller. Neither query has an ORDER BY, so when several rows match, which one comes first
    ''' is left to the database.
    ''' </summary>
    Public Function BuscarBanco(agua As Boolean) As DataRow
        Try
            Dim sdt As New SqlDataAdapter("SELECT
	                    B.ID,
	                    B.Mensagem,
	                    B.descricao_complementar AS DescricaoComplementar,
	                    A.tipo, 
	                    A.id AS id_tipo_arrecadacao
                    FROM
	                    web_tb_banco B
	                    INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.id
                    WHERE ISNULL(agua, 0) = @agua", conn)
            sdt.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim datas As New DataSet
            sdt.Fill(datas)

            Return datas.Tables(0).Rows(0)
        Catch ex As Exception
            Dim sdt As New SqlDataAdapter("SELECT
	                        B.ID,
	                        B.Mensagem,
	                        B.descricao_complementar AS DescricaoComplementar,
	                        A.tipo, 
	                        A.id AS id_tipo_arrecadacao
                        FROM
	                        web_tb_banco B
	                        INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.banco
                        WHERE ISNULL(agua, 0) = @agua", conn)
            sdt.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim datas As New DataSet
            sdt.Fill(datas)

            Return datas.Tables(0).Rows(0)
        End Try
    End Function
#End Region

#Region " BUSCA ÚLTIMA CONFIGURACAO "
    ''' <summary>
    ''' Unlike BUSCAR, ignores the year and returns the row for chave with the highest Exercicio.
    ''' For example, if rows exist for 0 and for any later exercicio, the later one wins. It returns
    ''' Nothing when no row exists or the query fails.
    ''' </summary>
    Public Function BUSCAR_ULTIMA(chave As String) As DataRow
        Try
            Dim sdt As New SqlDataAdapter("SELECT TOP 1 Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave ORDER BY Exercicio DESC", conn)
            sdt.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            Dim valorConfiguracao As New DataSet
            sdt.Fill(valorConfiguracao)

            Return valorConfiguracao.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns the first fiscal registration with the given cpfcnpj, together with its street name,
    ''' city name and state abbreviation. Because all four joins are inner joins, a registration
    ''' lacking a matching city, state, contribuinte or logradouro row is not returned. In that
    ''' case, and on any error, the result is Nothing. TOP 1 without ORDER BY leaves the choice
    ''' among duplicates to the database.
    ''' </summary>
    Public Function CADASTRO_MOBILIARIO(documento As String) As DataRow
        Try
            Dim adp As New SqlDataAdapter("SELECT TOP 1 cf.*, log.nome AS LogradouroNome, c.CidNome, e.EstadoSigla " &
                                          "FROM tb_cadastro_fiscal cf INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade INNER JOIN tb_estados e ON e.EstadoID = cf.uf " &
                                          "INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte " &
                                          "INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro " &
                                          "WHERE cf.cpfcnpj = @documento", conn)
            adp.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            Dim datas As New DataSet
            adp.Fill(datas)

            Return datas.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Obtains a new control number by inserting a row stamped with the current time into
    ''' tb_nossonumero_controle and reading back SCOPE_IDENTITY() from the same batch. Every call
    ''' consumes a number, even if the caller never uses it. SCOPE_IDENTITY returns a numeric value
    ''' that is converted to Integer. On any failure the connection is closed and 0 is returned, so
    ''' 0 means no number was obtained.
    ''' </summary>
    Public Function BuscarNossoNumeroControle() As Integer
        Try
            Dim ultimoNossoNumero As Integer = 0

            Dim cmdControle As New SqlCommand("INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)
            cmdControle.Parameters.Add("@data", SqlDbType.DateTime).Value = Now()
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ultimoNossoNumero = cmdControle.ExecuteScalar()
            conn.Close()

            Return ultimoNossoNumero
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Resolves the local host name through DNS and returns the first address in the list as text,
    ''' whatever its address family. The function has no As clause, so callers receive it as Object.
    ''' A failed lookup or an empty address list throws, because there is no handler.
    ''' </summary>
    Function GetIP()
        Dim hostname As String
        hostname = System.Net.Dns.GetHostName
        Dim ipentry As System.Net.IPHostEntry
        ipentry = System.Net.Dns.GetHostEntry(hostname)
        Return ipentry.AddressList(0).ToString
    End Function

    ''' <summary>
    ''' Lists the notes of one provider with the given status whose competence falls in the given
    ''' year and month, with the ISS exigibility and special tax regime codes rendered as text. The
    ''' inner join with nfs_servicos drops notes that have no service rows. DISTINCT collapses the
    ''' duplicates a note with several service rows would otherwise produce.
    ''' </summary>
    Public Function BUSCAR_NOTAS(status As Integer, prestadorCpfCnpj As String, anoReferencia As Integer, mesReferencia As Integer) As List(Of NfsNotaFiscal)
        Try
            Dim sdt As New SqlDataAdapter(" SELECT DISTINCT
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
                               ", conn)
            sdt.SelectCommand.Parameters.Add("@status", SqlDbType.Int).Value = status
            sdt.SelectCommand.Parameters.Add("@prestadorCpfCnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            sdt.SelectCommand.Parameters.Add("@anoReferencia", SqlDbType.Int).Value = anoReferencia
            sdt.SelectCommand.Parameters.Add("@mesReferencia", SqlDbType.Int).Value = mesReferencia

            Dim nfs As New DataSet
            sdt.Fill(nfs)

            ' CriaItem maps every selected column alias onto an NfsNotaFiscal property, so an
            ' alias without a matching property, or with an incompatible type, throws. That error
            ' is caught below and turned into Nothing.
            Return ConverteDataTableParaLista(Of NfsNotaFiscal)(nfs.Tables(0))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills the grid with notes issued between data_inicial and data_final, optionally filtered by
    ''' provider and Simples Nacional option, then sets the column captions and shows the note count
    ''' and the total to recolher in the two labels. The grid, its columns and both labels are reset
    ''' first, so a query that fails early leaves an empty grid showing zero totals. Any error only
    ''' shows a message box, and nothing is returned or rethrown.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, data_inicial As Date, data_final As Date, label1 As Label, label2 As Label, cpfcnpj As String, simples_nacional As String)
        Try
            Dim sql As String
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()
            label1.Text = "Total de notas emitidas: 0"
            label2.Text = "Total a recolher: R$ 0,00"
            sql = "SELECT dbo.nfs_nota.PrestadorCpfCnpj, dbo.nfs_nota.PrestadorRazaoSocial, dbo.nfs_nota.NumeroNfs, dbo.nfs_nota.CodigoVerificacao, dbo.nfs_nota.DataEmissaoNfs, dbo.nfs_nota.Competencia, dbo.nfs_nota.ValorServicos, dbo.nfs_nota.ValorDeducoes, dbo.nfs_nota.AliquotaServicos, dbo.nfs_nota.IssRetido, dbo.nfs_nota.ItemListaServico, dbo.nfs_nota.MunicipioIncidenciaCod, dbo.tb_cidades.CidNome, dbo.nfs_nota.OptanteSimplesNacional, dbo.nfs_nota.ValorRecolher, dbo.nfs_nota.TomadorCpfCnpj, dbo.nfs_nota.TomadorRazaoSocial, dbo.nfs_nota.TomadorEndereco, dbo.nfs_nota.TomadorEnderecoNumero, dbo.nfs_nota.TomadorEnderecoCidade, dbo.nfs_nota.TomadorTelefone, dbo.nfs_nota.Status FROM dbo.nfs_nota INNER JOIN dbo.tb_cidades ON dbo.nfs_nota.MunicipioIncidenciaCod = dbo.tb_cidades.CidadeID"

            ' The upper bound is the day after data_final, so the whole final day is included.
            sql += " where nfs_nota.DataEmissaoNfs >= @dataini and nfs_nota.DataEmissaoNfs < @datafin"
            ' An empty cpfcnpj (Nothing also compares equal to "" here) means all providers, and
            ' the @cpfcnpj parameter is added below under the same test.
            If cpfcnpj <> "" Then
                sql += " and nfs_nota.PrestadorCpfCnpj = @cpfcnpj"
            End If
            ' Only the exact strings "Sim" and "Nao" filter, as option 1 and option 2. Any other
            ' value leaves the Simples Nacional option unfiltered.
            If simples_nacional = "Sim" Then
                sql += " and nfs_nota.OptanteSimplesNacional = 1"
            End If
            If simples_nacional = "Nao" Then
                sql += " and nfs_nota.OptanteSimplesNacional = 2"
            End If
            sql += " order by nfs_nota.PrestadorCpfCnpj,nfs_nota.NumeroNfs"
            Dim adp As New SqlDataAdapter(sql, conn)
            adp.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_inicial
            adp.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_final.Date.AddDays(1)
            ' This parameter must stay paired with the clause added above; adding one without the
            ' other makes the query fail.
            If cpfcnpj <> "" Then
                adp.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            End If
            Dim datas As New DataSet
            adp.Fill(datas)

            consultaGridControl.DataSource = datas
            ' DataMember takes the table name that DataTable.ToString returns, binding the view to
            ' the single table Fill produced.
            consultaGridControl.DataMember = datas.Tables(0).ToString
            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = False

            ' Captions are set by column index in the SELECT list order, 0 through 21, so adding,
            ' removing or reordering a selected column shifts every caption after it. Each column
            ' is shown read-only and fixed in place.
            Dim cont_colum As Integer = -1
            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Prestador"
            consultaGridView.Columns(cont_colum).Width = 100
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Nome\Razão Social"
            consultaGridView.Columns(cont_colum).Width = 150
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Nota N.º"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Cod. Verific."
            consultaGridView.Columns(cont_colum).Width = 80
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Data Emissão"
            consultaGridView.Columns(cont_colum).Width = 80
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Competência"
            consultaGridView.Columns(cont_colum).Width = 80
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Vlr. Serviços"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Vlr. Deduçoes"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Alíquota"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Retido"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Item"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Incidência"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            ' Index 12 is tb_cidades.CidNome, shown untitled next to the Incidência code at index
            ' 11.
            consultaGridView.Columns(cont_colum).Caption = " "
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Simples Nacional"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Vlr. Recolher"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Tomador"
            consultaGridView.Columns(cont_colum).Width = 100
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Nome\Razão Social"
            consultaGridView.Columns(cont_colum).Width = 150
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Endereço"
            consultaGridView.Columns(cont_colum).Width = 150
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "N.º"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Cidade"
            consultaGridView.Columns(cont_colum).Width = 80
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Telefone"
            consultaGridView.Columns(cont_colum).Width = 80
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            cont_colum += 1
            consultaGridView.Columns(cont_colum).Visible = True
            consultaGridView.Columns(cont_colum).Caption = "Status"
            consultaGridView.Columns(cont_colum).Width = 60
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont_colum).OptionsColumn.AllowMove = False

            ' Counts the returned rows and sums ValorRecolher. For example, three notes with 100,
            ' 250.5 and 0 give "3" and a total formatted with thousands grouping and two decimals.
            ' The separators follow the current culture.
            Dim i As Integer = 0
            Dim total As Decimal = 0
            For Each dr As DataRow In datas.Tables(0).Rows
                i = i + 1
                total = total + dr("ValorRecolher")
            Next
            label1.Text = "Total de notas emitidas: " & i
            label2.Text = "Total a recolher: R$" & Format(total, "#,###0.00")
        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", vbCritical)
        End Try
    End Sub
End Class
