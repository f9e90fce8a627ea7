Imports System.Data.SqlClient

''' <summary>
''' Groups the database reads and writes behind the tax screens, all over the same connection conn.
''' Methods built on SqlCommand open conn only when it is closed and close it after reading. Methods
''' built on SqlDataAdapter leave opening and closing to Fill. Most failures are swallowed and
''' turned into Nothing, 0 or "0", so callers must check for those results instead of catching
''' exceptions.
''' </summary>
Public Class dbNotaFiscalDeclaracao

#Region " CADASTRO "

    ''' <summary>
    ''' Every member has an explicit number, so adding or reordering members leaves the existing
    ''' numeric values unchanged.
    ''' </summary>
    Public Enum CertidaoTipo
        Nenhuma = 0
        ValorVenal_CVV = 1
        NegativaDebitos_CND = 2
        PositivaDebitos_CPD = 3
        PositivaEfeitoNegativaDebitos_CPND = 4
        DocumentoArecadaçãoMunicipal_DAM = 5
        SegundaVia_IPTU = 6
        ITBI = 7    'GUIA ITBI
        Cadastro_Municipal_Pessoa_Juridica = 8  'GUIA LIVRO FISCAL, DEVIDO A EXISTIR UM CONJUNTO DE INFORMAÇÕES AFINS.
        Negativa_Contribuinte = 9
        Livro_Fiscal = 10
    End Enum

    ''' <summary>
    ''' Returns the razaosocial registered for a CPF/CNPJ, or the text "0" when none is found. The
    ''' return type is undeclared, so callers receive it as Object and must convert it themselves.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select razaosocial from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' Nothing is replaced by an empty string because a parameter whose Value is Nothing is not
        ' sent and the command would fail. An empty document simply matches no row and ends as
        ' "0".
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' ExecuteScalar reads the first column of the first row only. If several registry rows
        ' share the document, whichever the server lists first is used. No row and a null name
        ' both read as an empty string.
        Dim nome As String = Convert.ToString(cmd.ExecuteScalar)
        conn.Close()
        ' In Visual Basic a String compared with Nothing is also equal when it is empty, so both a
        ' missing row and a blank razaosocial return "0".
        If nome = Nothing Then
            Return "0"
        Else
            Return nome
        End If

    End Function

    ''' <summary>
    ''' Computes the next installment number for a taxpayer, system, sequence and month. It returns
    ''' 1 when no matching financial row exists, otherwise MAX(parcela) + 1. For example, with
    ''' installments 1 and 2 already stored for that month it returns 3.
    ''' </summary>
    Friend Function RecuperarParcela(contribuinte As Integer, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer) As Integer

        Dim parcela As Integer = 1
        Dim sqlex As String
        Dim cmd As SqlCommand

        'verificar se existe cadastro de parcelas
        sqlex = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE 
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
        cmd = New SqlClient.SqlCommand(sqlex, conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        ' seqsistema arrives as Long but is sent as an Int parameter, so its value must fit in a
        ' 32-bit integer.
        cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        ' cdDivida and cdSubDivida are fixed at zero in both queries, so only rows with both codes
        ' zero take part in the numbering. Rows with other debt codes for the same period never
        ' change the result.
        cmd.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
        cmd.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0

        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim c As Integer = cmd.ExecuteScalar
        conn.Close()

        ' The MAX query runs only when the count is positive. With no matching rows parcela keeps
        ' its initial value of 1.
        If c > 0 Then

            'buscar qual parcela
            sqlex = "SELECT MAX(parcela) FROM tb_cadastro_financeiro WHERE
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"

            ' A fresh command is built because the parameters belong to the previous command
            ' object. The values are repeated so the MAX covers exactly the rows that were
            ' counted.
            cmd = New SqlClient.SqlCommand(sqlex, conn)
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0

            If conn.State = ConnectionState.Closed Then conn.Open()
            parcela = cmd.ExecuteScalar
            conn.Close()

            ' Turns the highest stored installment into the next free one, for example 4 becomes
            ' 5.
            parcela += 1

        End If

        Return parcela

    End Function

#End Region

#Region " CONFIGURAÇÕES "

    ''' <summary>
    ''' Reads a configuration row by key. It accepts either the row for the given exercicio or the
    ''' general row stored with Exercicio 0. With the default exercicio of 0 only the general row
    ''' can match. When both a year row and a general row exist, the year row is taken.
    ''' </summary>
    Function BUSCAR(chave As String, Optional exercicio As Integer = 0) As DataRow
        Try
            Dim da As New SqlClient.SqlDataAdapter(
            "SELECT Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave AND ((Exercicio = @exercicio) OR (Exercicio = 0)) ORDER BY Exercicio DESC", conn)
            da.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            Dim ds As New DataSet
            da.Fill(ds)

            ' An empty result makes Rows(0) throw. The handler below turns that, and any query
            ' error, into Nothing.
            Return ds.Tables(0).Rows(0)
        Catch
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the collection bank row for water or non-water billing. It first tries joining the
    ''' bank ID to tb_tipo_arrecadacao.id, and falls back to joining on tb_tipo_arrecadacao.banco.
    ''' </summary>
    Function BuscarBanco(agua As Boolean) As DataRow
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT
	                    B.ID,
	                    B.Mensagem,
	                    B.descricao_complementar AS DescricaoComplementar,
	                    A.tipo, 
	                    A.id AS id_tipo_arrecadacao
                    FROM
	                    web_tb_banco B
	                    INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.id
                    WHERE ISNULL(agua, 0) = @agua", conn)
            ' The filter uses ISNULL(agua, 0), so banks with a null agua flag count as non-water
            ' and are found when agua is False.
            da.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua

            Dim ds As New DataSet
            da.Fill(ds)

            ' When the first join finds nothing, Rows(0) throws and control moves to the handler,
            ' which runs the alternative join.
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            ' The second query runs outside any handler. If it also finds no row or fails, the
            ' exception reaches the caller instead of becoming Nothing.
            Dim da As New SqlClient.SqlDataAdapter("SELECT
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
    ''' Returns the configuration row for a key with the highest Exercicio. A general row stored
    ''' with Exercicio 0 is chosen only when no yearly row exists. Returns Nothing when the key is
    ''' absent or the query fails.
    ''' </summary>
    Function BUSCAR_ULTIMA(chave As String) As DataRow
        Try
            Dim da As New SqlClient.SqlDataAdapter(
            "SELECT TOP 1 Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave ORDER BY Exercicio DESC", conn)
            da.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave

            Dim ds As New DataSet
            da.Fill(ds)

            Return ds.Tables(0).Rows(0)
        Catch
            Return Nothing
        End Try
    End Function

#End Region

#Region " NOTAS FISCAIS "

    ''' <summary>
    ''' Loads the first fiscal registry row for a document, together with the street name, city name
    ''' and state abbreviation. Returns Nothing when nothing matches or the query fails.
    ''' </summary>
    Function CADASTRO_MOBILIARIO(documento As String) As DataRow

        Try
            ' All joins are inner. A registry row whose city, state, taxpayer or street has no
            ' matching record is left out, and the caller gets Nothing exactly as if the document
            ' were unknown.
            Dim da As New SqlClient.SqlDataAdapter(
"SELECT TOP 1 cf.*, log.nome AS LogradouroNome, c.CidNome, e.EstadoSigla FROM tb_cadastro_fiscal cf INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade INNER JOIN tb_estados e ON e.EstadoID = cf.uf INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro WHERE cf.cpfcnpj = @documento", conn)
            da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento

            Dim ds As New DataSet
            da.Fill(ds)

            Return ds.Tables(0).Rows(0)
        Catch
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reserves a control number by inserting a timestamped row and returning its identity. Every
    ''' call consumes a new number, even if the caller never uses it.
    ''' </summary>
    Function BuscarNossoNumeroControle() As Integer
        Try
            Dim id As Integer = Nothing

            ' SCOPE_IDENTITY runs in the same batch as the INSERT. It therefore returns the
            ' identity generated by this insert, not one produced by another session at the same
            ' moment.
            Dim myCommand As New SqlClient.SqlCommand(
                "INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)

            myCommand.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' SCOPE_IDENTITY yields a decimal, which is narrowed to Integer here, so identities
            ' beyond the Integer range cannot be returned.
            id = myCommand.ExecuteScalar
            conn.Close()

            Return id
        Catch ex As Exception
            ' Any failure returns 0, so callers must treat 0 as "no number reserved."
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the first address that DNS resolution lists for the local host name. The result
    ''' depends on the order the host reports, so it may be IPv4 or IPv6.
    ''' </summary>
    Function GetIP() 'FUNÇÃO PARA RECUPERAR IP
        Dim sHostName As String
        Dim ipE As System.Net.IPHostEntry
        Dim ip As String

        sHostName = System.Net.Dns.GetHostName()
        ipE = System.Net.Dns.GetHostEntry(sHostName)
        ' With an empty address list, AddressList(0) throws and, with no handler here, the
        ' exception reaches the caller.
        ip = ipE.AddressList(0).ToString()

        Return ip
    End Function

    ''' <summary>
    ''' Lists the service invoices of one provider with a given status whose competence falls in the
    ''' given year and month. Each row is converted into an NfsNotaFiscal through reflection.
    ''' Returns Nothing on any query or mapping error.
    ''' </summary>
    Function BUSCAR_NOTAS( _
        status As Integer, _
        prestadorCpfCnpj As String, _
        anoReferencia As Integer, _
        mesReferencia As Integer _
        ) As List(Of NfsNotaFiscal)

        Try
            ' The inner join with nfs_servicos yields one row per service line and drops invoices
            ' without service lines, and DISTINCT collapses the repeated invoice rows again.
            ' ExigibilidadeIss codes outside 1–7 give a null text, while any
            ' RegimeEspecialTributacao outside 1–6 becomes "Outros". A missing service description
            ' stays null because of the left join.
            Dim da As New SqlClient.SqlDataAdapter(" SELECT DISTINCT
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
            ' Year and month are compared through YEAR() and MONTH() of Competencia. For example,
            ' 2 and a given year select every invoice whose competence falls anywhere in February
            ' of that year.
            da.SelectCommand.Parameters.Add("@anoReferencia", SqlDbType.Int).Value = anoReferencia
            da.SelectCommand.Parameters.Add("@mesReferencia", SqlDbType.Int).Value = mesReferencia

            Dim ds As New DataSet
            da.Fill(ds)

            ' Every selected column name must match a public property of NfsNotaFiscal with a
            ' compatible type. Otherwise CriaItem throws, and this method returns Nothing instead
            ' of a partial list.
            Return ConverteDataTableParaLista(Of NfsNotaFiscal)(ds.Tables(0))
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Copies the table's rows into a list and delegates to ConvertDataRowParaLista. A null table
    ''' gives Nothing, and an empty table gives an empty list.
    ''' </summary>
    Public Shared Function ConverteDataTableParaLista(Of T)(ByVal tabela As DataTable) As IList(Of T)
        Dim lista As IList(Of T) = Nothing

        If Not tabela Is Nothing Then
            Dim linhas As New List(Of DataRow)

            For Each row As DataRow In tabela.Rows
                linhas.Add(row)
            Next

            lista = ConvertDataRowParaLista(Of T)(linhas)
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Builds one item per row in the order of the input list. A null list gives Nothing, never an
    ''' empty list.
    ''' </summary>
    Public Shared Function ConvertDataRowParaLista(Of T)( _
        ByVal linhas As IList(Of DataRow)) As IList(Of T)

        Dim lista As IList(Of T) = Nothing

        If Not linhas Is Nothing Then
            lista = New List(Of T)
            Dim item As T

            For Each row As DataRow In linhas
                item = CriaItem(Of T)(row)
                lista.Add(item)
            Next
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Creates a T through its public parameterless constructor. It then assigns every column of
    ''' the row to the property with the exact same name, and returns Nothing for a null row.
    ''' </summary>
    Public Shared Function CriaItem(Of T)(ByVal row As DataRow) As T
        Dim nomeColuna As String
        Dim item As T = Nothing

        If Not row Is Nothing Then
            item = Activator.CreateInstance(Of T)()

            For Each column As DataColumn In row.Table.Columns
                nomeColuna = column.ColumnName
                ' GetProperty matches the column name case-sensitively against public properties
                ' only. A column with no such property leaves prop as Nothing, and the SetValue
                ' below then throws.
                Dim prop As Reflection.PropertyInfo = item.GetType().GetProperty(nomeColuna)

                Try
                    ' Database nulls are passed to SetValue as Nothing. Other values go through
                    ' without conversion, so the column's runtime type must be assignable to the
                    ' property type.
                    Dim value = If(row(nomeColuna).GetType() = GetType(DBNull), Nothing, row(nomeColuna))
                    prop.SetValue(item, value, Nothing)
                Catch
                    Throw
                End Try

            Next
        End If

        Return item
    End Function

#End Region


#Region " ESCRITURAÇÃO FISCAL "

    ''' <summary>
    ''' Fills the bookkeeping grid with the entries recorded between two dates, optionally for one
    ''' CPF/CNPJ and one status. It lays out the grid columns by position and writes the row count
    ''' and the summed totals into the three labels. Any failure in the layout or totals shows an
    ''' error message.
    ''' </summary>
    Sub ALIMENTA_GRID(consultaGridControl As DevExpress.XtraGrid.GridControl, consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, _
                            data_inicial As Date, data_final As Date, label1 As Label, label2 As Label, label3 As Label, cpfcnpj As String, status As String)
        Try
            ' The old data source and columns are removed first, so that binding below recreates
            ' the grid columns from the new table's schema.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()

            Dim sqlex As String = "SELECT DISTINCT
	                                    e.ID,
	                                    e.CpfCnpj,
	                                    e.Nome,
	                                    e.AnoCompetencia,
	                                    e.MesCompetencia,
	                                    e.DataEscrituracao,
	                                    e.DataCancelamento,
	                                    (SELECT CAST((SELECT SUM (VlrLancamento) FROM web_tb_EscrituracaoFinanceiraItens WHERE IDEscrituracaoFinanceira = e.ID AND Recolhe = 'S') AS DECIMAL(18,2))) AS Total,
	                                    (SELECT CAST((SELECT SUM (ValorISS) FROM web_tb_EscrituracaoFinanceiraItens WHERE IDEscrituracaoFinanceira = e.ID AND Recolhe = 'S') AS DECIMAL(18,2))) AS TotalISS,
	                                    CASE e.Status WHEN 0 THEN 'Escriturado' WHEN 1 THEN 'Cancelado' WHEN 2 THEN 'Faturado' WHEN 3 THEN 'Pago' END AS Status,
	                                    e.DataVencimento,	                                               
	                                    e.Endereco,
	                                    e.EnderecoNumero,
	                                    e.EnderecoBairro,
	                                    e.EnderecoComplemento,
	                                    e.EnderecoCep,
	                                    e.Telefone,
	                                    c.CidNome, 
	                                    uf.EstadoSigla                  
                                    FROM
	                                    web_tb_EscrituracaoFinanceira e	                                    
                                    LEFT JOIN tb_contribuinte ct ON e.CpfCnpj = ct.cpf OR e.CpfCnpj = ct.cnpj
		                                    LEFT JOIN tb_cidades c ON c.CidadeID = ct.cidade
		                                    LEFT JOIN tb_estados uf ON uf.EstadoID = c.EstadoID
                                    WHERE e.ID > 0"

            ' An empty cpfcnpj leaves the document filter out of the SQL, and the matching
            ' parameter is then not added either.
            If cpfcnpj <> "" Then
                sqlex &= " AND e.CpfCnpj = @documento"
            End If

            ' Both ends of the date range are inclusive. The parameters are typed Date, so any
            ' time part of data_inicial and data_final is dropped before comparing.
            sqlex &= " AND ((e.DataEscrituracao >= @dataInicial)AND (e.DataEscrituracao <= @dataFinal))"
            ' The status "99" makes the CASE return e.Status itself, so every status passes. Any
            ' other code, such as "2", keeps only entries with that status ("Faturado").
            sqlex &= " AND e.Status = (CASE @status WHEN '99' THEN e.Status ELSE @status END)"

            Dim da As New SqlClient.SqlDataAdapter(sqlex, conn)

            If cpfcnpj <> "" Then
                da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cpfcnpj
            End If

            da.SelectCommand.Parameters.Add("@dataInicial", SqlDbType.Date).Value = data_inicial
            da.SelectCommand.Parameters.Add("@dataFinal", SqlDbType.Date).Value = data_final
            da.SelectCommand.Parameters.Add("@status", SqlDbType.VarChar).Value = status

            Dim ds As New DataSet()

            ' The table is defined before Fill so that its column order and types are fixed. Fill
            ' fills the table named "Table" by column name. The extra Imprimir column therefore
            ' stays at position 0, which the positional layout below relies on.
            ds.Tables.Add("Table")

            ds.Tables("Table").Columns.Add("Imprimir", GetType(Image))
            ds.Tables("Table").Columns.Add("ID", GetType(Integer))
            ds.Tables("Table").Columns.Add("CpfCnpj", GetType(String))
            ds.Tables("Table").Columns.Add("Nome", GetType(String))
            ds.Tables("Table").Columns.Add("AnoCompetencia", GetType(Integer))
            ds.Tables("Table").Columns.Add("MesCompetencia", GetType(Integer))
            ds.Tables("Table").Columns.Add("DataEscrituracao", GetType(Date))
            ds.Tables("Table").Columns.Add("DataCancelamento", GetType(Date))
            ds.Tables("Table").Columns.Add("Total", GetType(Decimal))
            ds.Tables("Table").Columns.Add("TotalISS", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Status", GetType(String))
            ds.Tables("Table").Columns.Add("DataVencimento", GetType(DateTime))
            ds.Tables("Table").Columns.Add("Endereco", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoNumero", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoBairro", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoComplemento", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoCep", GetType(String))
            ds.Tables("Table").Columns.Add("Telefone", GetType(String))
            ds.Tables("Table").Columns.Add("CidNome", GetType(String))
            ds.Tables("Table").Columns.Add("EstadoSigla", GetType(String))


            Dim command As New SqlCommand(sqlex, conn)
            command.CommandTimeout = "999999999"
            da.SelectCommand.CommandTimeout = command.CommandTimeout

            Try
                ' Because conn is opened here before Fill, Fill leaves it open; Finally closes it.
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Constraints are turned off so that rows loaded into the predefined table are not
                ' rejected during Fill.
                ds.EnforceConstraints = False
                ' DoEvents lets the form process pending window messages before and after the
                ' possibly long Fill.
                Application.DoEvents()
                da.Fill(ds)
                Application.DoEvents()

                If ds.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        ' Every loaded row receives the print icon in the image column, which is
                        ' not part of the query.
                        dr("Imprimir") = My.Resources.ico_imprimir
                    Next
                End If

            Catch ex As Exception
                Throw
            Finally
                conn.Close()
            End Try

            ' A Fill error goes on to the outer handler, which reports it instead of binding
            ' an empty or partial table.
            consultaGridControl.DataSource = ds
            ' DataTable.ToString returns the table name, so the grid binds to "Table".
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = False

            ' Columns are addressed by index, in the order the table was defined above. Adding,
            ' removing or moving a column there requires the matching change in this block.
            Dim i As Int32 = -1

            'IMPRIMIR
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Imprimir"
            consultaGridView.Columns(i).Width = 60
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            'ID
            i += 1
            ' Index 1 is the entry ID. It stays in the data source but is hidden.
            consultaGridView.Columns(i).Visible = False

            'CPFCNPJ
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "CPF/CNPJ"
            consultaGridView.Columns(i).Width = 100
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            'NOME
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Nome"
            consultaGridView.Columns(i).Width = 300
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            'ANO
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Ano"
            consultaGridView.Columns(i).Width = 40
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            'MES
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Mês"
            consultaGridView.Columns(i).Width = 40
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            'Data Escrituração
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Data Escrituração"
            consultaGridView.Columns(i).Width = 110
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Data Cancelamento"
            consultaGridView.Columns(i).Width = 110
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            'Total
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Total(R$)"
            consultaGridView.Columns(i).Width = 100
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            'TotalISS
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Total ISS(R$)"
            consultaGridView.Columns(i).Width = 100
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            'Status
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Status"
            consultaGridView.Columns(i).Width = 80
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            ' Indexes 11 to 19 hide DataVencimento, the address fields, Telefone, CidNome and
            ' EstadoSigla. These values stay in the bound rows for other uses.
            i += 1
            consultaGridView.Columns(i).Visible = False

            i += 1
            consultaGridView.Columns(i).Visible = False

            i += 1
            consultaGridView.Columns(i).Visible = False

            i += 1
            consultaGridView.Columns(i).Visible = False

            i += 1
            consultaGridView.Columns(i).Visible = False

            i += 1
            consultaGridView.Columns(i).Visible = False

            i += 1
            consultaGridView.Columns(i).Visible = False

            i += 1
            consultaGridView.Columns(i).Visible = False

            i += 1
            consultaGridView.Columns(i).Visible = False

            ' The totals come from the bound rows. total_notas counts rows of the result, and the
            ' two sums add the Total and TotalISS columns, which include only items marked Recolhe
            ' = 'S'.
            Dim total_notas As Integer = 0
            Dim total_escriturado As Decimal = 0
            Dim total_iss As Decimal = 0

            For Each dr As DataRow In ds.Tables(0).Rows
                total_notas += 1
                total_escriturado += If(IsDBNull(dr("Total")), 0D, CDec(dr("Total")))
                total_iss += If(IsDBNull(dr("TotalISS")), 0D, CDec(dr("TotalISS")))
            Next

            label1.Text = "Total de notas emitidas: " & total_notas
            ' Format follows the current culture. For example, 1234.5 appears as 1,234.50 with
            ' invariant separators and as 1.234,50 under Brazilian settings.
            label2.Text = "Total Escriturado: R$" & Format(total_escriturado, "#,###0.00")
            label3.Text = "Total ISS: R$" & Format(total_iss, "#,###0.00")

        Catch ex As Exception
            ' Any exception in the steps above, including a column index missing from the grid,
            ' ends here with a generic message and no rethrow.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the status choices used by ALIMENTA_GRID. DisplayMember and ValueMember name the
    ''' properties of the anonymous items, and are set before DataSource.
    ''' </summary>
    Sub AlimentaStatus(cmb As ComboBox)
        cmb.DisplayMember = "Text"
        cmb.ValueMember = "Value"

        ' The values are strings matching the status codes in the grid query. "99" is the sentinel
        ' that makes the query accept every status.
        Dim ds = {
            New With {.Text = "Todos", .Value = "99"},
            New With {.Text = "Escriturado", .Value = "0"},
            New With {.Text = "Cancelado", .Value = "1"},
            New With {.Text = "Faturado", .Value = "2"},
            New With {.Text = "Pago", .Value = "3"}
        }

        cmb.DataSource = ds

    End Sub

    ''' <summary>
    ''' Returns the header of a single bookkeeping entry for a report. It includes the raw numeric
    ''' status, the address, the month name and the ISS total of items marked Recolhe = 'S'. Returns
    ''' Nothing on failure, and an empty table when the ID does not exist.
    ''' </summary>
    Function BuscarEscrituracaoRel(idEscrituracao As Int32) As DataTable
        Try
            Dim ds As New DataSet
            ' The schema is declared first so the report always receives the same columns and
            ' types. This holds even when the query returns no row.
            ds.Tables.Add("Table")
            ds.Tables("Table").Columns.Add("ID", GetType(Integer))
            ds.Tables("Table").Columns.Add("CpfCnpj", GetType(String))
            ds.Tables("Table").Columns.Add("AnoCompetencia", GetType(Integer))
            ds.Tables("Table").Columns.Add("MesCompetencia", GetType(Integer))
            ds.Tables("Table").Columns.Add("DataEscrituracao", GetType(Date))
            ds.Tables("Table").Columns.Add("DataCancelamento", GetType(Date))
            ds.Tables("Table").Columns.Add("DataVencimento", GetType(Date))
            ds.Tables("Table").Columns.Add("Observacao", GetType(String))
            ds.Tables("Table").Columns.Add("Status", GetType(Integer))
            ds.Tables("Table").Columns.Add("Nome", GetType(String))
            ds.Tables("Table").Columns.Add("Endereco", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoNumero", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoBairro", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoComplemento", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoCep", GetType(String))
            ds.Tables("Table").Columns.Add("Telefone", GetType(String))
            ds.Tables("Table").Columns.Add("CidNome", GetType(String))
            ds.Tables("Table").Columns.Add("EstadoSigla", GetType(String))
            ds.Tables("Table").Columns.Add("MesExtenso", GetType(String))
            ds.Tables("Table").Columns.Add("TotalISS", GetType(Decimal))

            ' The left joins keep the entry when no taxpayer, city or state matches. Because the
            ' taxpayer is matched by cpf OR cnpj, several taxpayer records can match. DISTINCT
            ' merges them only when they give the same city and state. MesCompetencia outside 1–12
            ' gives a null MesExtenso, and TotalISS is null when no item is marked 'S'.
            Dim sqlex As String = "SELECT DISTINCT
	                            ef.ID,
	                            ef.CpfCnpj,
	                            ef.AnoCompetencia,
	                            ef.MesCompetencia,
	                            ef.DataEscrituracao,
	                            ef.DataCancelamento,
	                            ef.DataVencimento,
	                            ef.Observacao,
	                            ef.Status,
	                            ef.Nome,
	                            ef.Endereco,
	                            ef.EnderecoNumero,
	                            ef.EnderecoBairro,
	                            ef.EnderecoComplemento,
	                            ef.EnderecoCep,
	                            ef.Telefone,
	                            c.CidNome, 
	                            e.EstadoSigla,
                                CASE ef.MesCompetencia WHEN 1 THEN 'Janeiro' WHEN 2 THEN 'Fevereiro' WHEN 3 THEN 'Março' WHEN 4 THEN 'Abril' WHEN 5 THEN 'Maio' WHEN 6 THEN 'Junho' WHEN 7 THEN 'Julho' WHEN 8 THEN 'Agosto' WHEN 9 THEN 'Setembro' WHEN 10 THEN 'Outubro' WHEN 11 THEN 'Novembro' WHEN 12 THEN 'Dezembro' END AS MesExtenso,
                                (SELECT CAST((SELECT SUM (ValorISS) FROM web_tb_EscrituracaoFinanceiraItens WHERE IDEscrituracaoFinanceira = ef.ID AND Recolhe = 'S') AS DECIMAL(18,2))) AS TotalISS
                            FROM
	                            web_tb_EscrituracaoFinanceira ef
                            LEFT JOIN tb_contribuinte ct ON ct.cpf = ef.CpfCnpj OR ct.cnpj = ef.CpfCnpj
                            LEFT JOIN tb_cidades c ON c.CidadeID = ct.cidade
                            LEFT JOIN tb_estados e ON e.EstadoID = c.EstadoID
                            WHERE
                                ef.ID = @ID"

            Dim da As New SqlClient.SqlDataAdapter(sqlex, conn)

            da.SelectCommand.Parameters.Add("@ID", SqlDbType.Int).Value = idEscrituracao
            ' The adapter opens and closes conn itself when it is closed.
            da.Fill(ds)

            Return ds.Tables(0)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the items of one bookkeeping entry for a report. Each item carries its accounting
    ''' title and service description. Returns Nothing on failure.
    ''' </summary>
    Function BuscarItens(idEscrituracao As Int32) As DataTable
        Try
            Dim ds As New DataSet
            ds.Tables.Add("Table")
            ds.Tables("Table").Columns.Add("COSIF", GetType(String))
            ds.Tables("Table").Columns.Add("CodAtivServico", GetType(String))
            ds.Tables("Table").Columns.Add("Plano", GetType(String))
            ds.Tables("Table").Columns.Add("VlrLancamento", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Aliquota", GetType(Decimal))
            ds.Tables("Table").Columns.Add("ValorISS", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Recolhe", GetType(String))
            ds.Tables("Table").Columns.Add("TituloContabil", GetType(String))
            ds.Tables("Table").Columns.Add("DescItemLista", GetType(String))

            ' All joins are inner, so an item appears only if its COSIF code has a title and its
            ' service code exists in the service catalog. The catalog row must also have Exercicio
            ' equal to the year of the entry's DataEscrituracao: for an entry recorded in year Y,
            ' only catalog rows of year Y match. ValorISS is rounded to two decimals.
            Dim sqlex As String = "SELECT
                            	ei.COSIF,
                            	ei.CodAtivServico,
                            	ei.Plano,
                            	ei.VlrLancamento,
                            	ei.Aliquota,
                            	CAST (ei.ValorISS AS DECIMAL(18, 2)) AS ValorISS,
                            	ei.Recolhe,
                            	ec.TituloContabil,
                            	es.DescItemLista
                            FROM
                            	web_tb_EscrituracaoFinanceiraItens ei
                            INNER JOIN web_tb_EscrituracaoFinanceira ef ON EF.ID = ei.IDEscrituracaoFinanceira
                            INNER JOIN web_tb_Cosif ec ON ei.COSIF = ec.Cod
                            INNER JOIN web_tb_Servico es ON ei.CodAtivServico = es.SubItemLista AND es.Exercicio = YEAR(ef.DataEscrituracao)
                            WHERE
	                            ei.IDEscrituracaoFinanceira = @IDEscrituracaoFinanceira"

            Dim da As New SqlClient.SqlDataAdapter(sqlex, conn)

            da.SelectCommand.Parameters.Add("@IDEscrituracaoFinanceira", SqlDbType.Int).Value = idEscrituracao
            da.Fill(ds)

            Return ds.Tables(0)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the entries of a period for the statement report. It applies the same document,
    ''' inclusive date and status filters as ALIMENTA_GRID, and includes both the launched total and
    ''' the ISS total of items marked 'S'. Returns Nothing on failure.
    ''' </summary>
    Function BuscarExtratoEscrituracaoRel(cpfCnpj As String, dataInicial As Date, dataFinal As Date, status As Int32) As DataTable
        Try
            Dim ds As New DataSet
            ds.Tables.Add("Table")
            ds.Tables("Table").Columns.Add("ID", GetType(Integer))
            ds.Tables("Table").Columns.Add("CpfCnpj", GetType(String))
            ds.Tables("Table").Columns.Add("AnoCompetencia", GetType(Integer))
            ds.Tables("Table").Columns.Add("MesCompetencia", GetType(Integer))
            ds.Tables("Table").Columns.Add("DataCancelamento", GetType(Date))
            ds.Tables("Table").Columns.Add("DataEscrituracao", GetType(Date))
            ds.Tables("Table").Columns.Add("DataVencimento", GetType(Date))
            ds.Tables("Table").Columns.Add("Status", GetType(Integer))
            ds.Tables("Table").Columns.Add("Nome", GetType(String))
            ds.Tables("Table").Columns.Add("Endereco", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoNumero", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoBairro", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoComplemento", GetType(String))
            ds.Tables("Table").Columns.Add("EnderecoCep", GetType(String))
            ds.Tables("Table").Columns.Add("Telefone", GetType(String))
            ds.Tables("Table").Columns.Add("CidNome", GetType(String))
            ds.Tables("Table").Columns.Add("EstadoSigla", GetType(String))
            ds.Tables("Table").Columns.Add("MesExtenso", GetType(String))
            ds.Tables("Table").Columns.Add("Recolhe", GetType(String))
            ds.Tables("Table").Columns.Add("VlrLancamento", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Aliquota", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Total", GetType(Decimal))
            ds.Tables("Table").Columns.Add("TotalISS", GetType(Decimal))

            Dim sqlex As String = "SELECT DISTINCT
	                        e.ID,
	                        e.CpfCnpj,
	                        e.AnoCompetencia,
	                        e.MesCompetencia,
	                        e.DataCancelamento,
	                        e.DataEscrituracao,
	                        e.DataVencimento,
	                        e.Status,
	                        e.Nome,
                            e.Endereco,
	                        e.EnderecoNumero,
	                        e.EnderecoBairro,
	                        e.EnderecoComplemento,
	                        e.EnderecoCep,
	                        e.Telefone,
	                        c.CidNome, 
	                        uf.EstadoSigla,
                            CASE e.MesCompetencia WHEN 1 THEN 'Janeiro' WHEN 2 THEN 'Fevereiro' WHEN 3 THEN 'Março' WHEN 4 THEN 'Abril' WHEN 5 THEN 'Maio' WHEN 6 THEN 'Junho' WHEN 7 THEN 'Julho' WHEN 8 THEN 'Agosto' WHEN 9 THEN 'Setembro' WHEN 10 THEN 'Outubro' WHEN 11 THEN 'Novembro' WHEN 12 THEN 'Dezembro' END AS MesExtenso,
                            (SELECT CAST((SELECT SUM (VlrLancamento) FROM web_tb_EscrituracaoFinanceiraItens WHERE IDEscrituracaoFinanceira = e.ID AND Recolhe = 'S') AS DECIMAL(18,2))) AS Total,
                            (SELECT CAST((SELECT SUM (ValorISS) FROM web_tb_EscrituracaoFinanceiraItens WHERE IDEscrituracaoFinanceira = e.ID AND Recolhe = 'S') AS DECIMAL(18,2))) AS TotalISS
                        FROM
	                        web_tb_EscrituracaoFinanceira e
							LEFT JOIN tb_contribuinte ct ON e.CpfCnpj = ct.cpf OR e.CpfCnpj = ct.cnpj
                            LEFT JOIN tb_cidades c ON c.CidadeID = ct.cidade
                            LEFT JOIN tb_estados uf ON uf.EstadoID = c.EstadoID
                        WHERE e.ID > 0"

            If cpfCnpj <> "" Then
                sqlex &= " AND e.CpfCnpj = @documento"
            End If

            sqlex &= " AND ((e.DataEscrituracao >= @dataInicial)AND (e.DataEscrituracao <= @dataFinal))"
            ' status arrives as an integer and is sent as text, so 99 becomes "99" and selects
            ' every status. Any other value, for example 3, keeps only entries with that status
            ' ("Pago").
            sqlex &= " AND e.Status = (CASE @status WHEN '99' THEN e.Status ELSE @status END)"

            Dim da As New SqlClient.SqlDataAdapter(sqlex, conn)
            If cpfCnpj <> "" Then
                da.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cpfCnpj
            End If
            da.SelectCommand.Parameters.Add("@dataInicial", SqlDbType.Date).Value = dataInicial
            da.SelectCommand.Parameters.Add("@dataFinal", SqlDbType.Date).Value = dataFinal
            da.SelectCommand.Parameters.Add("@status", SqlDbType.VarChar).Value = status
            da.Fill(ds)

            ' Returns the predefined table "Table", with the declared column order, filled by name
            ' from the query.
            Return ds.Tables(0)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

End Class
