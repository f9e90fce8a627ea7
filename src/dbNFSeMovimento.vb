Imports System.Data.SqlClient
Imports System.Net

Public Class dbNFSeMovimento

    ''' <summary>
    ''' The members carry explicit numbers, so a value stored or passed as an integer keeps meaning
    ''' the same member even if the members are reordered or new ones are inserted between them.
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
    ''' Looks up razaosocial for an exact cpfcnpj match on the shared connection conn and returns it
    ''' as text, or the string "0" when nothing is found. Callers must test for "0" rather than for
    ''' Nothing. The declaration has no return type, so the result comes back as Object.
    ''' </summary>
    Public Function BuscaCadastroFiscal(cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select razaosocial from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A Nothing argument is sent as an empty string, so the parameter always carries a value
        ' and the query simply finds no match.
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        ' conn is shared by every method here, so it is opened only when closed, then closed right
        ' after the scalar is read. Any connection the caller had left open is closed too.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim contribuinte As String = Convert.ToString(cmd.ExecuteScalar)
        conn.Close()
        ' Convert.ToString reads no row (Nothing) and a null razaosocial as "", and in VB a String
        ' compared to Nothing with = is true for "", so these and an empty razaosocial yield "0".
        If contribuinte = Nothing Then
            Return "0"
        Else
            Return contribuinte
        End If
    End Function

    ''' <summary>
    ''' Returns the next instalment number for one contribuinte, sistema, seqsistema, ano and mes.
    ''' It counts the matching rows first and reads MAX(parcela) only when some exist. Example:
    ''' stored parcela values 1, 2 and 3 give a count of 3, then MAX 3, so the result is 4. With no
    ''' rows the default of 1 is returned. Both queries use the same filters and must be kept
    ''' identical.
    ''' </summary>
    Friend Function RecuperarParcela(contribuinte As Integer, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer) As Integer
        Dim Parcela = 1
        Dim sql As String = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE 
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        ' cdDivida and cdSubDivida are fixed at 0, so rows with any other codes are ignored by
        ' both the count and the maximum.
        cmd.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
        cmd.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim existeParcela As Integer = cmd.ExecuteScalar
        conn.Close()
        If existeParcela > 0 Then

            Dim sqlmax = "SELECT MAX(parcela) FROM tb_cadastro_financeiro WHERE
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
            Dim cmdmax As New SqlCommand(sqlmax, conn)
            cmdmax.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmdmax.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdmax.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmdmax.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmdmax.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmdmax.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
            cmdmax.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Parcela = cmdmax.ExecuteScalar
            conn.Close()
            ' The next instalment is one past the highest stored parcela, not one past the row
            ' count, so gaps in the numbering are kept.
            Parcela += 1
        End If
        Return Parcela
    End Function
    ''' <summary>
    ''' Reads a configuration row for chave that belongs either to the given exercicio or to the
    ''' generic exercicio 0. With the default exercicio of 0, both OR branches are the same test, so
    ''' only generic rows match. Any failure returns Nothing, including the case of no matching row.
    ''' </summary>
    Public Function BUSCAR(chave As String, Optional exercicio As Integer = 0) As DataRow
        Try
            Dim da As New SqlDataAdapter("SELECT Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave AND ((Exercicio = @exercicio) OR (Exercicio = 0)) ORDER BY Exercicio DESC", conn)
            da.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            ' Fill opens and closes conn by itself when it is closed, so no explicit Open or Close
            ' is needed here.
            da.Fill(ds)
            ' The exercicio's own row comes before the exercicio-0 row. On an empty result,
            ' Rows(0) throws and the catch turns that into Nothing.
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the first bank row joined to its tb_tipo_arrecadacao entry for the requested agua
    ''' flag. It first joins on A.id. Any exception, including an empty result at Rows(0), retries
    ''' with the join on A.banco instead.
    ''' </summary>
    Public Function BuscarBanco(agua As Boolean) As DataRow
        Try
            Dim da As New SqlDataAdapter("SELECT
	                    B.ID,
	                    B.Mensagem,
	                    B.descricao_complementar AS DescricaoComplementar,
	                    A.tipo, 
	                    A.id AS id_tipo_arrecadacao
                    FROM
	                    web_tb_banco B
	                    INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.id
                    WHERE ISNULL(agua, 0) = @agua", conn)
            da.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim ds As New DataSet
            da.Fill(ds)
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            ' The fallback query sits outside any Try. If it also returns no row or fails, the
            ' exception reaches the caller instead of becoming Nothing.
            Dim da As New SqlDataAdapter("SELECT
	                        B.ID,
	                        B.Mensagem,
	                        B.descricao_complementar AS DescricaoComplementar,
	                        A.tipo, 
	                        A.id AS id_tipo_arrecadacao
                        FROM
	                        web_tb_banco B
	                        INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.banco
                        WHERE ISNULL(agua, 0) = @agua", conn)
            da.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim ds As New DataSet
            da.Fill(ds)
            Return ds.Tables(0).Rows(0)
        End Try
    End Function

    ''' <summary>
    ''' Returns the configuration row for chave with the highest Exercicio. TOP 1 with ORDER BY
    ''' Exercicio DESC picks it, so a year-specific row wins over a generic row with Exercicio 0. It
    ''' returns Nothing when the key is absent or the query fails.
    ''' </summary>
    Public Function BUSCAR_ULTIMA(chave As String) As DataRow
        Try
            Dim da As New SqlDataAdapter("SELECT TOP 1 Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave ORDER BY Exercicio DESC", conn)
            da.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            Dim ds As New DataSet
            da.Fill(ds)
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first tb_cadastro_fiscal row for the document, with every column plus the street
    ''' name, city name and state abbreviation. Every join is INNER, so a record lacking a matching
    ''' city, state, contribuinte or logradouro produces no row, and the method returns Nothing. The
    ''' same happens on any other error.
    ''' </summary>
    Public Function CADASTRO_MOBILIARIO(documento As String) As DataRow
        Try
            ' tb_contribuinte contributes no columns. Its join only requires that cf.contribuinte
            ' exist there.
            Dim da As New SqlDataAdapter("SELECT TOP 1 cf.*, log.nome AS LogradouroNome, c.CidNome, e.EstadoSigla FROM tb_cadastro_fiscal cf INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade INNER JOIN tb_estados e ON e.EstadoID = cf.uf INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro WHERE cf.cpfcnpj = @documento", conn)
            da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            Dim ds As New DataSet
            da.Fill(ds)
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Issues a new control number by inserting a row stamped with the current local time and
    ''' returning the identity value SQL Server generated for it. Every successful call consumes one
    ''' number, even if the caller never uses it. A return of 0 means the insert or read failed.
    ''' </summary>
    Public Function BuscarNossoNumeroControle() As Integer
        Try
            Dim retorno As Integer = 0
            ' Both statements run in one batch on the same command. SCOPE_IDENTITY therefore
            ' returns the identity from this insert, not from inserts made by triggers or other
            ' sessions.
            Dim cmd As New SqlCommand("INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            'Retorna a chave primária gerada
            retorno = cmd.ExecuteScalar

            conn.Close()

            ' SCOPE_IDENTITY returns a numeric value, which the assignment to the Integer retorno
            ' converts implicitly.
            Return retorno
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the first address DNS resolves for the local host name, as text inside an Object,
    ''' since no return type is declared.
    ''' </summary>
    Function GetIP()
        Dim hostName As String = Dns.GetHostName()
        Dim hostEntry As IPHostEntry = Dns.GetHostEntry(hostName)
        ' The order of AddressList comes from name resolution, so the first entry may be an IPv6
        ' address rather than IPv4. A host with no addresses makes the index throw to the caller.
        Return hostEntry.AddressList(0).ToString
    End Function

    ''' <summary>
    ''' Lists the notes with the given status issued by one provider whose Competencia falls in the
    ''' given year and month. For example, anoReferencia 3 is not a valid year, but mesReferencia 3
    ''' matches every Competencia in March of anoReferencia. Each row becomes an NfsNotaFiscal
    ''' through CriaItem. Any failure returns Nothing instead of an empty list.
    ''' </summary>
    Public Function BUSCAR_NOTAS(status As Integer, prestadorCpfCnpj As String, anoReferencia As Integer, mesReferencia As Integer) As List(Of NfsNotaFiscal)
        Try
            ' The INNER JOIN to nfs_servicos drops notes with no service rows and repeats a note
            ' once per service row. DISTINCT folds those repeats back to one row, because no
            ' service column is selected. The LEFT JOIN keeps notes whose ItemListaServico has no
            ' description. ExigibilidadeIss values outside 1 to 7 give a NULL text, and
            ' RegimeEspecialTributacao outside 1 to 6, including NULL, gives 'Outros'.
            ' SimplesNacional is 'S' only when the flag is exactly 1.
            Dim da As New SqlDataAdapter(" SELECT DISTINCT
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
            da.SelectCommand.Parameters.Add("@status", SqlDbType.Int).Value = status
            da.SelectCommand.Parameters.Add("@prestadorCpfCnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            da.SelectCommand.Parameters.Add("@anoReferencia", SqlDbType.Int).Value = anoReferencia
            da.SelectCommand.Parameters.Add("@mesReferencia", SqlDbType.Int).Value = mesReferencia
            Dim ds As New DataSet
            da.Fill(ds)
            ' Every selected column name and alias must match a public property of NfsNotaFiscal
            ' with a compatible type. Otherwise CriaItem throws, and this method returns Nothing.
            Return ConverteDataTableParaLista(Of NfsNotaFiscal)(ds.Tables(0))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies the table's rows into a list and hands them to ConvertDataRowParaLista. A Nothing
    ''' table gives Nothing, while a table with no rows gives an empty list.
    ''' </summary>
    Public Shared Function ConverteDataTableParaLista(Of T)(tabela As DataTable) As IList(Of T)
        If tabela Is Nothing Then
            Return Nothing
        End If

        Dim linhas As New List(Of DataRow)()

        For Each linha As DataRow In tabela.Rows
            linhas.Add(linha)
        Next linha

        Return ConvertDataRowParaLista(Of T)(linhas)
    End Function


    ''' <summary>
    ''' Builds one T per row, in row order, through CriaItem. It returns Nothing only when linhas is
    ''' Nothing.
    ''' </summary>
    Public Shared Function ConvertDataRowParaLista(Of T)(linhas As IList(Of DataRow)) As IList(Of T)
        Dim items As IList(Of T) = Nothing

        If linhas IsNot Nothing Then
            items = New List(Of T)()

            For Each linha In linhas
                Dim item = CriaItem(Of T)(linha)
                items.Add(item)
            Next linha
        End If

        Return items
    End Function

    ''' <summary>
    ''' Creates a T with its public parameterless constructor, which Activator.CreateInstance
    ''' requires. It then copies each column into the property of the same name. A Nothing row
    ''' yields the default of T.
    ''' </summary>
    Public Shared Function CriaItem(Of T)(row As DataRow) As T
        Dim coluna As String

        Dim item As T = Nothing

        If row IsNot Nothing Then
            item = Activator.CreateInstance(Of T)()

            For Each column As DataColumn In row.Table.Columns
                coluna = column.ColumnName

                ' GetProperty matches names case-sensitively and returns Nothing when no public
                ' property has the column's name. SetValue on that Nothing then raises an
                ' exception for the whole conversion.
                Dim pro = item.[GetType]().GetProperty(coluna)

                Try
                    ' DBNull is turned into Nothing so nullable properties receive no value.
                    ' SetValue does no type conversion, so for example an Int32 column cannot fill
                    ' a Long property.
                    Dim value = If(row(coluna).[GetType]() = GetType(DBNull), Nothing, row(coluna))
                    pro.SetValue(item, value, Nothing)
                Catch
                    ' The exception is rethrown unchanged, so the first bad column aborts the
                    ' whole list and the caller's handler decides the outcome.
                    Throw
                End Try
            Next column
        End If

        Return item
    End Function


    ''' <summary>
    ''' Fills the grid with notes issued between data_inicial and data_final and shows their count
    ''' and total ValorRecolher in label1 and label2. It can also filter by provider and by Simples
    ''' Nacional option. Any error shows a message box instead of propagating.
    ''' </summary>
    Public Sub ALIMENTA_GRID(consultaGridControl As DevExpress.XtraGrid.GridControl, consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, data_inicial As Date, data_final As DateTime, label1 As Label, label2 As Label, cpfcnpj As String, simples_nacional As String)
        Try


            ' The grid and labels are reset before querying, so after a failure the totals read
            ' zero instead of showing the previous search.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()
            label1.Text = "Total de notas emitidas: 0"
            label2.Text = "Total a recolher: R$ 0,00"

            Dim sql As String = "SELECT dbo.nfs_nota.PrestadorCpfCnpj, dbo.nfs_nota.PrestadorRazaoSocial, dbo.nfs_nota.NumeroNfs, dbo.nfs_nota.CodigoVerificacao, dbo.nfs_nota.DataEmissaoNfs, dbo.nfs_nota.Competencia, dbo.nfs_nota.ValorServicos, dbo.nfs_nota.ValorDeducoes, dbo.nfs_nota.AliquotaServicos, dbo.nfs_nota.IssRetido, dbo.nfs_nota.ItemListaServico, dbo.nfs_nota.MunicipioIncidenciaCod, dbo.tb_cidades.CidNome, dbo.nfs_nota.OptanteSimplesNacional, dbo.nfs_nota.ValorRecolher, dbo.nfs_nota.TomadorCpfCnpj, dbo.nfs_nota.TomadorRazaoSocial, dbo.nfs_nota.TomadorEndereco, dbo.nfs_nota.TomadorEnderecoNumero, dbo.nfs_nota.TomadorEnderecoCidade, dbo.nfs_nota.TomadorTelefone, dbo.nfs_nota.Status FROM dbo.nfs_nota INNER JOIN dbo.tb_cidades ON dbo.nfs_nota.MunicipioIncidenciaCod = dbo.tb_cidades.CidadeID"

            ' The upper bound is the day after data_final, so the whole final day is included.
            sql += " where nfs_nota.DataEmissaoNfs >= @dataini and nfs_nota.DataEmissaoNfs < @datafin"

            If cpfcnpj <> "" Then
                sql += " and nfs_nota.PrestadorCpfCnpj = @cpfcnpj"
            End If

            ' "Sim" filters on flag 1 and "Nao" on flag 2. The match is exact, so any other
            ' string, including "Não" with a tilde, applies no filter.
            If simples_nacional = "Sim" Then
                sql += " and nfs_nota.OptanteSimplesNacional = 1"
            End If

            If simples_nacional = "Nao" Then
                sql += " and nfs_nota.OptanteSimplesNacional = 2"
            End If

            ' Rows are grouped by provider, then ordered by note number within each provider.
            sql += " order by nfs_nota.PrestadorCpfCnpj,nfs_nota.NumeroNfs"

            Dim da As New SqlDataAdapter(sql, conn)
            ' Both bounds are sent as SqlDbType.Date; @datafin is the day after data_final.
            da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_inicial
            da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_final.Date.AddDays(1)
            If cpfcnpj <> "" Then
                da.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            End If
            Dim ds As New DataSet
            da.Fill(ds)

            consultaGridControl.DataSource = ds
            ' DataMember is set to the table's name as produced by ToString, which is the default
            ' name Fill gave it.
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = False
            ' Columns are configured by position, starting at 0. Adding, removing or reordering a
            ' field in the SELECT shifts every caption after that point.
            Dim num_coluna As Integer = -1

            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Prestador"
            consultaGridView.Columns(num_coluna).Width = 100
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Nome\Razão Social"
            consultaGridView.Columns(num_coluna).Width = 150
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Nota N.º"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Cod. Verific."
            consultaGridView.Columns(num_coluna).Width = 80
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Data Emissão"
            consultaGridView.Columns(num_coluna).Width = 80
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Competência"
            consultaGridView.Columns(num_coluna).Width = 80
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Vlr. Serviços"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Vlr. Deduçoes"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Alíquota"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Retido"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Item"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Incidência"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            ' Index 12 is CidNome, the name of the incidence city, so it gets a blank caption and
            ' sits under the "Incidência" code column.
            consultaGridView.Columns(num_coluna).Caption = " "
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            ' Index 13 shows the raw OptanteSimplesNacional number, the same values the "Sim" and
            ' "Nao" filters test.
            consultaGridView.Columns(num_coluna).Caption = "Simples Nacional"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Vlr. Recolher"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Tomador"
            consultaGridView.Columns(num_coluna).Width = 100
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Nome\Razão Social"
            consultaGridView.Columns(num_coluna).Width = 150
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Endereço"
            consultaGridView.Columns(num_coluna).Width = 150
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '---------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "N.º"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '--------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Cidade"
            consultaGridView.Columns(num_coluna).Width = 80
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '--------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Telefone"
            consultaGridView.Columns(num_coluna).Width = 80
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '--------------------------------'
            num_coluna += 1
            consultaGridView.Columns(num_coluna).Visible = True
            consultaGridView.Columns(num_coluna).Caption = "Status"
            consultaGridView.Columns(num_coluna).Width = 60
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(num_coluna).OptionsColumn.AllowMove = False
            '--------------------------------'

            Dim QtdeRegistro As Integer = 0
            ' Totals are computed from the filled DataSet, not from the grid, so user filtering in
            ' the grid does not change them.
            Dim ValorRecolher As Decimal = 0.0

            For Each drow As DataRow In ds.Tables(0).Rows
                QtdeRegistro += 1
                ' The column comes back as Object, so this addition is late-bound. A value that
                ' cannot be added sends control to the catch, which leaves the labels at their
                ' reset values.
                ValorRecolher += drow("ValorRecolher")
            Next drow

            label1.Text = "Total de notas emitidas: " & QtdeRegistro
            ' Separators follow the current culture. For example, 1234.5 shows as 1,234.50, or as
            ' 1.234,50 under pt-BR.
            label2.Text = "Total a recolher: R$" & Format(ValorRecolher, "#,###0.00")
        Catch ex As Exception
            ' Every failure, from the query to the column indexing, ends here. The exception is
            ' not passed back, so callers cannot tell a failed search from an empty one except
            ' through this message.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub


End Class
