' Data-access helpers for a tax office's records: taxpayer registry lookups, configuration keys,
' bank data, installment numbering, control numbers, and NFS-e note queries, plus a DevExpress
' grid loader. Each lookup builds a parameterized SQL command on conn, or on CadSis.conn in
' BuscaCadastroFiscal. Direct ExecuteScalar calls open the connection only when it is closed and
' close it afterwards, while SqlDataAdapter.Fill opens and closes a closed connection by itself.
' Several methods catch every exception and return Nothing or 0, so callers must test for those
' values. BUSCAR_NOTAS passes its DataTable through ConverteDataTableParaLista, then
' ConvertDataRowParaLista, then CriaItem, which map each row onto an object's properties by column
' name.
Imports Arrecadacao.GeralCertidao.modCertidao
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Reflection

Public Class dbFiscalNotasEmitidas
    ''' <summary>
    ''' Each member has an explicit number from 0 to 10, and Nenhuma = 0 is also the value a
    ''' variable of this type holds before it is assigned.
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
    ''' Returns the razaosocial of the first fiscal record whose cpfcnpj matches exactly, or the
    ''' string "0" when there is no match. It uses CadSis.conn rather than conn and has no Try, so
    ''' database errors reach the caller.
    ''' </summary>
    Public Function BuscaCadastroFiscal(cpfcnpj As String)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

        cmd.CommandText = "Select razaosocial from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A Nothing document is sent as an empty string, so the query runs and simply finds no
        ' match instead of failing on a null parameter.
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim nome As String = Convert.ToString(cmd.ExecuteScalar)
        CadSis.conn.Close()

        ' Convert.ToString turns both a missing row (Nothing) and a DBNull razaosocial into an
        ' empty string. VB compares an empty string as equal to Nothing, so all of these cases
        ' return "0".
        If nome = Nothing Then
            Return "0"
        Else
            Return nome
        End If
    End Function


    ''' <summary>
    ''' Works out the next installment number for one contribuinte/sistema/seqsistema/ano/mes key,
    ''' always with cdDivida and cdSubDivida of 0. If no row exists it returns 1. Otherwise it
    ''' returns MAX(parcela) + 1: existing parcelas 1, 2 and 5 give 6. Both queries close the
    ''' connection afterwards, even if the caller had it open.
    ''' </summary>
    Friend Function RecuperarParcela(contribuinte As Integer, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer) As Integer
        Dim parcela As Integer = 1

        Dim sqlVerificacao As String = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE 
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"

        'Verificando se o contribuinte / parcela já existe
        Dim cmdVerificacao As New SqlClient.SqlCommand(sqlVerificacao, conn)
        cmdVerificacao.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmdVerificacao.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmdVerificacao.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
        cmdVerificacao.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmdVerificacao.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        ' The debt and sub-debt codes are fixed at 0, so rows carrying any other codes are neither
        ' counted here nor considered for the maximum below.
        cmdVerificacao.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
        cmdVerificacao.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0

        If conn.State = ConnectionState.Closed Then conn.Open()
        ' Runs COUNT(*) first, so MAX is only queried when at least one matching row exists.
        Dim existeParcela As Integer = cmdVerificacao.ExecuteScalar()
        conn.Close()

        If existeParcela > 0 Then
            'Se a parcela existir, será recuperada a última alterada pelo usuário, que é igual a parcela + 1
            Dim sqlMaxParcela As String = "SELECT MAX(parcela) FROM tb_cadastro_financeiro WHERE
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"

            Dim cmdMaxParcela As New SqlClient.SqlCommand(sqlMaxParcela, conn)
            cmdMaxParcela.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmdMaxParcela.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdMaxParcela.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmdMaxParcela.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmdMaxParcela.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmdMaxParcela.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
            cmdMaxParcela.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' The MAX query repeats the same key filter as the count, so it reads the highest
            ' parcela among exactly the rows that were counted.
            parcela = cmdMaxParcela.ExecuteScalar()
            conn.Close()

            'Acrescenta 1 ao valor da parcela retornado
            parcela += 1
        End If
        Return parcela
    End Function

    ''' <summary>
    ''' Any exception returns Nothing. That includes the case where no row matches, because Rows(0)
    ''' then throws on an empty table. Callers cannot tell "key missing" from "database error".
    ''' </summary>
    Public Function BUSCAR(chave As String, Optional exercicio As Integer = 0) As DataRow

        Try
            ' Rows for the requested year and the generic Exercicio = 0 row both match. The
            ' ORDER BY puts the year-specific row first, so it is Rows(0) when both exist.
            ' With the default exercicio of 0, only the generic row qualifies.
            Dim sda As New SqlClient.SqlDataAdapter("SELECT Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave AND ((Exercicio = @exercicio) OR (Exercicio = 0)) ORDER BY Exercicio DESC", conn)
            sda.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            sda.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            sda.Fill(ds)
            ' Only the first row is used, which per the ORDER BY is the year-specific value when
            ' one exists.
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the first bank row whose agua flag matches; a NULL agua counts as 0, so it matches a
    ''' False argument. If the first query throws for any reason, including returning no rows, the
    ''' same query is tried again with a different join column.
    ''' </summary>
    Public Function BuscarBanco(agua As Boolean) As DataRow
        Try
            Dim sda As New SqlClient.SqlDataAdapter("SELECT
	                    B.ID,
	                    B.Mensagem,
	                    B.descricao_complementar AS DescricaoComplementar,
	                    A.tipo, 
	                    A.id AS id_tipo_arrecadacao
                    FROM
	                    web_tb_banco B
	                    INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.id
                    WHERE ISNULL(agua, 0) = @agua", conn)
            ' The flag is sent as a bit, so True compares equal to 1 and False to 0 against
            ' ISNULL(agua, 0).
            sda.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim ds As New DataSet
            sda.Fill(ds)
            ' An empty result throws here and falls through to the second query in the Catch.
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            ' This query differs only in its join: the bank ID is matched to
            ' tb_tipo_arrecadacao.banco instead of tb_tipo_arrecadacao.id. There is no Try around
            ' it, so a failure or an empty result here propagates to the caller.
            Dim sda As New SqlClient.SqlDataAdapter("SELECT
	                        B.ID,
	                        B.Mensagem,
	                        B.descricao_complementar AS DescricaoComplementar,
	                        A.tipo, 
	                        A.id AS id_tipo_arrecadacao
                        FROM
	                        web_tb_banco B
	                        INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.banco
                        WHERE ISNULL(agua, 0) = @agua", conn)
            sda.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim ds As New DataSet
            sda.Fill(ds)
            Return ds.Tables(0).Rows(0)
        End Try
    End Function

    ''' <summary>
    ''' Returns the row with the highest Exercicio for the key, whatever its year, including the
    ''' generic 0 row when it is the only one. Returns Nothing when the key has no rows or the query
    ''' fails.
    ''' </summary>
    Public Function BUSCAR_ULTIMA(chave As String) As DataRow

        Try
            Dim sda As New SqlClient.SqlDataAdapter("SELECT TOP 1 Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave ORDER BY Exercicio DESC", conn)
            sda.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            Dim ds As New DataSet
            sda.Fill(ds)
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Loads one fiscal record by cpfcnpj together with its street name, city name and state
    ''' abbreviation.
    ''' </summary>
    Public Function CADASTRO_MOBILIARIO(documento As String) As DataRow

        Try
            ' Every join is INNER, so a record whose city, state, contribuinte or logradouro has
            ' no matching row yields an empty result, and the method returns Nothing just as if
            ' the document were not registered.
            Dim sda As New SqlClient.SqlDataAdapter("SELECT TOP 1 cf.*, log.nome AS LogradouroNome, c.CidNome, e.EstadoSigla FROM tb_cadastro_fiscal cf INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade INNER JOIN tb_estados e ON e.EstadoID = cf.uf INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro WHERE cf.cpfcnpj = @documento", conn)
            sda.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            Dim ds As New DataSet
            sda.Fill(ds)
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Produces a new control number by inserting a timestamped row and reading back its identity
    ''' value. Each successful call consumes one new number.
    ''' </summary>
    Public Function BuscarNossoNumeroControle() As Integer
        Try
            Dim nossoNumero As Integer = 0

            ' Insere uma nova linha na tabela de controle, que a retorna com o próximo nosso número.
            Dim cmdNossoNumero As New SqlClient.SqlCommand("INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)
            cmdNossoNumero.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' SCOPE_IDENTITY returns a numeric value that is converted to Integer on assignment.
            ' It identifies only the row inserted by this same command batch.
            nossoNumero = cmdNossoNumero.ExecuteScalar()
            conn.Close()

            Return nossoNumero
        Catch ex As Exception
            ' Any failure, including an identity too large for Integer, returns 0, so 0 must be
            ' treated as "no number issued".
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Resolves the host name of the machine running this code and returns the first address DNS
    ''' lists for it. That address is the local machine's own and may be IPv4 or IPv6 depending on
    ''' list order. An empty list throws.
    ''' </summary>
    Function GetIP()  'Obter ip do cliente

        Dim hostName As String = Net.Dns.GetHostName
        Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(hostName)

        ' Without Try, a DNS failure or an empty AddressList raises an exception to the caller.
        Return ipEntry.AddressList(0).ToString
    End Function

    ''' <summary>
    ''' Lists a provider's notes with a given status whose Competencia falls in the given year and
    ''' month, mapped onto NfsNotaFiscal objects. Returns Nothing when the query or the mapping
    ''' fails.
    ''' </summary>
    Public Function BUSCAR_NOTAS(status As Integer, prestadorCpfCnpj As String, anoReferencia As Integer, mesReferencia As Integer) As List(Of NfsNotaFiscal)

        Try

            ' The INNER JOIN on nfs_servicos drops notes with no service rows, and it would repeat
            ' a note once per service, which DISTINCT collapses. The LEFT JOIN keeps notes whose
            ' item has no description, leaving ItemListaServicoDescricao NULL. An ExigibilidadeIss
            ' outside 1 to 7 gives a NULL text, while a regime outside 1 to 6 gives "Outros".
            Dim sda As New SqlClient.SqlDataAdapter(" SELECT DISTINCT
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
            sda.SelectCommand.Parameters.Add("@status", SqlDbType.Int).Value = status
            sda.SelectCommand.Parameters.Add("@prestadorCpfCnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            sda.SelectCommand.Parameters.Add("@anoReferencia", SqlDbType.Int).Value = anoReferencia
            sda.SelectCommand.Parameters.Add("@mesReferencia", SqlDbType.Int).Value = mesReferencia
            Dim ds As New DataSet
            sda.Fill(ds)
            ' Every selected column name must match a public property of NfsNotaFiscal with a
            ' compatible type. Otherwise CriaItem throws, and the Catch above turns that into
            ' Nothing.
            Return ConverteDataTableParaLista(Of NfsNotaFiscal)(ds.Tables(0))
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#Region "Utilidades"

    ''' <summary>
    ''' A Nothing table gives Nothing, and a table with no rows gives an empty list. Rows are copied
    ''' into a List so the row-based overload can do the mapping.
    ''' </summary>
    Public Shared Function ConverteDataTableParaLista(Of T)(tabela As DataTable) As IList(Of T)
        If tabela Is Nothing Then Return Nothing

        Dim linhas As New List(Of DataRow)
        For Each linha As DataRow In tabela.Rows
            linhas.Add(linha)
        Next

        Return ConvertDataRowParaLista(Of T)(linhas)

    End Function

    ''' <summary>
    ''' Builds one T per row, in row order. A Nothing input gives Nothing rather than an empty list.
    ''' </summary>
    Public Shared Function ConvertDataRowParaLista(Of T)(linhas As IList(Of DataRow)) As IList(Of T)
        Dim lista As IList(Of T) = Nothing
        If (linhas IsNot Nothing) Then
            lista = New List(Of T)()
            For Each linha As DataRow In linhas
                Dim item = CriaItem(Of T)(linha)
                lista.Add(item)
            Next
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Creates a T with its parameterless constructor and, for each column, sets the property of
    ''' the same name to the cell value. A Nothing row returns the default of T without creating
    ''' anything.
    ''' </summary>
    Public Shared Function CriaItem(Of T)(row As DataRow) As T
        Dim obj As T = Nothing
        Dim nomeColuna As String
        If (row IsNot Nothing) Then
            ' T must have a public parameterless constructor, or this call throws.
            obj = Activator.CreateInstance(Of T)()
            For Each column As DataColumn In row.Table.Columns
                nomeColuna = column.ColumnName

                ' GetProperty looks up a public property by exact, case-sensitive name. A column
                ' with no matching property leaves prop as Nothing, so SetValue below throws.
                Dim prop As PropertyInfo = obj.[GetType]().GetProperty(nomeColuna)
                Try
                    ' DBNull cells are turned into Nothing so the property receives its default
                    ' instead of a DBNull object. Any other value is passed as is, so its runtime
                    ' type must be assignable to the property type; SetValue does not convert it.
                    Dim value = (If(row(nomeColuna).[GetType]() Is GetType(DBNull), Nothing, row(nomeColuna)))
                    prop.SetValue(obj, value, Nothing)
                Catch
                    ' The exception is rethrown unchanged, so one unmappable column aborts the
                    ' whole list.
                    Throw
                End Try
            Next
        End If

        Return obj
    End Function
#End Region

    ''' <summary>
    ''' Fills the grid with notes issued in an inclusive date range, optionally for one provider,
    ''' sets captions and widths for all 22 columns, and writes the note count and amount-to-collect
    ''' totals into the two labels. Any error shows one generic message box.
    ''' </summary>
    Public Sub ALIMENTA_GRID(consultaGridControl As DevExpress.XtraGrid.GridControl, consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, data_inicial As Date, data_final As Date, label1 As Label, label2 As Label, cpfcnpj As String)
        Try
            ' The grid and labels are reset first, so if the query fails the user sees an empty
            ' grid and zero totals rather than the previous results.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()

            label1.Text = "Total de notas emitidas: 0"
            label2.Text = "Total a recolher: R$ 0,00"

            Dim sql As String = "SELECT dbo.nfs_nota.PrestadorCpfCnpj, dbo.nfs_nota.PrestadorRazaoSocial, dbo.nfs_nota.NumeroNfs, dbo.nfs_nota.CodigoVerificacao, dbo.nfs_nota.DataEmissaoNfs, dbo.nfs_nota.Competencia, dbo.nfs_nota.ValorServicos, dbo.nfs_nota.ValorDeducoes, dbo.nfs_nota.AliquotaServicos, dbo.nfs_nota.IssRetido, dbo.nfs_nota.ItemListaServico, dbo.nfs_nota.MunicipioIncidenciaCod, dbo.tb_cidades.CidNome, dbo.nfs_nota.OptanteSimplesNacional, dbo.nfs_nota.ValorRecolher, dbo.nfs_nota.TomadorCpfCnpj, dbo.nfs_nota.TomadorRazaoSocial, dbo.nfs_nota.TomadorEndereco, dbo.nfs_nota.TomadorEnderecoNumero, dbo.nfs_nota.TomadorEnderecoCidade, dbo.nfs_nota.TomadorTelefone, dbo.nfs_nota.Status FROM dbo.nfs_nota INNER JOIN dbo.tb_cidades ON dbo.nfs_nota.MunicipioIncidenciaCod = dbo.tb_cidades.CidadeID"
            ' The upper bound is exclusive and is set to the day after data_final, so notes
            ' emitted at any time on the final day are included. A final date of the 10th becomes
            ' "< the 11th at midnight".
            sql += " where nfs_nota.DataEmissaoNfs >= @dataini and nfs_nota.DataEmissaoNfs < @datafin"
            ' An empty cpfcnpj leaves out the provider filter and lists all providers. VB also
            ' treats Nothing as equal to "", so Nothing does the same.
            If cpfcnpj <> "" Then
                sql += " and nfs_nota.PrestadorCpfCnpj = @cpfcnpj"
            End If
            sql += " order by nfs_nota.PrestadorCpfCnpj,nfs_nota.NumeroNfs"
            Dim sda As New SqlClient.SqlDataAdapter(sql, conn)

            sda.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_inicial
            sda.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_final.Date.AddDays(1)
            If cpfcnpj <> "" Then
                sda.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            End If

            Dim dsConsulta As New DataSet
            sda.Fill(dsConsulta)

            ' Binding to the DataSet with DataMember set to the table's name shows the first
            ' table. The view builds one column per field, in SELECT order, because its columns
            ' were cleared above.
            consultaGridControl.DataSource = dsConsulta
            consultaGridControl.DataMember = dsConsulta.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = False
            ' Columns are addressed by index, so each caption block must follow the SELECT field
            ' order. Adding, removing or reordering a selected field shifts every caption after
            ' it.
            Dim xColuna = -1

            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Prestador"
            consultaGridView.Columns(xColuna).Width = 100
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Nome\Razão Social"
            consultaGridView.Columns(xColuna).Width = 150
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Nota N.º"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Cod. Verific."
            consultaGridView.Columns(xColuna).Width = 80
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Data Emissão"
            consultaGridView.Columns(xColuna).Width = 80
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Competência"
            consultaGridView.Columns(xColuna).Width = 80
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Vlr. Serviços"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Vlr. Deduçoes"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Alíquota"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Retido"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Item"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Incidência"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            ' Index 12 is CidNome, the incidence city's name shown beside its code, and it gets a
            ' blank caption.
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = " "
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Simples Nacional"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Vlr. Recolher"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Tomador"
            consultaGridView.Columns(xColuna).Width = 100
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Nome\Razão Social"
            consultaGridView.Columns(xColuna).Width = 150
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Endereço"
            consultaGridView.Columns(xColuna).Width = 150
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "N.º"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Cidade"
            consultaGridView.Columns(xColuna).Width = 80
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Telefone"
            consultaGridView.Columns(xColuna).Width = 80
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False
            xColuna = xColuna + 1
            consultaGridView.Columns(xColuna).Visible = True
            consultaGridView.Columns(xColuna).Caption = "Status"
            consultaGridView.Columns(xColuna).Width = 60
            consultaGridView.Columns(xColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(xColuna).OptionsColumn.AllowMove = False

            ' Totals are computed from the filled table rather than from the grid, so search
            ' filtering in the grid does not change them.
            Dim notas As Integer = 0
            Dim valorRecolher As Decimal = 0
            For Each item As DataRow In dsConsulta.Tables(0).Rows
                notas = notas + 1
                ' ValorRecolher is added through late binding. A NULL value makes the addition
                ' throw, which lands in the Catch with the grid already bound and the labels still
                ' showing zero.
                valorRecolher = valorRecolher + item("ValorRecolher")
            Next

            label1.Text = "Total de notas emitidas: " & notas
            ' Format uses the current culture's separators, so 1234.5 shows as 1.234,50 under a
            ' Brazilian culture and as 1,234.50 under an invariant one.
            label2.Text = "Total a recolher: R$" & Format(valorRecolher, "#,###0.00")

        Catch ex As Exception
            ' The exception detail is discarded, and the user gets only this fixed message.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try

    End Sub
End Class
