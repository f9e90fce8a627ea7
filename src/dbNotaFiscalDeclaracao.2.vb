' Data-access helpers that read and write SQL Server tables for fiscal registrations, financial
' installments, configuration keys, bank settings, service invoices and monthly financial
' bookkeeping records, and that feed a DevExpress grid, labels and a combo box. Every method goes
' through the class-level connection conn. Command-based methods open it only when it is closed
' and close it afterwards, while adapter-based methods leave opening and closing to
' SqlDataAdapter.Fill. BUSCAR_NOTAS hands its rows to a reflection mapper chain,
' ConverteDataTableParaLista → ConvertDataRowParaLista → CriaItem, which builds typed objects by
' matching column names to property names. The bookkeeping grid and report queries share two
' things: the status sentinel '99' offered by AlimentaStatus, and pre-built DataTable schemas that
' fix column order before Fill adds data.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports System.Reflection

''' <summary>
''' Holds no state of its own beyond the shared conn, so calls can run in any order, but not
''' concurrently on the same connection.
''' </summary>
Public Class dbNotaFiscalDeclaracao

    ''' <summary>
    ''' Numeric certificate and document codes from 0 to 10, with Nenhuma = 0 as the no-certificate
    ''' value.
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


    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String) As Object
        Dim sqlCom As New SqlCommand("", conn)
        sqlCom.CommandText = "Select razaosocial from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A Nothing document is sent as an empty string rather than DBNull, so the query still
        ' runs and simply matches no row.
        sqlCom.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        sqlCom.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' Convert.ToString turns both a missing row (Nothing) and a NULL column (DBNull) into an
        ' empty string.
        Dim razaosocial As String = Convert.ToString(sqlCom.ExecuteScalar)
        conn.Close()
        ' In Visual Basic an empty string compares equal to Nothing, so "0" is returned for no
        ' match, a NULL name or a blank name alike, and callers test for "0" rather than for
        ' Nothing.
        If razaosocial = Nothing Then
            Return "0"
        Else
            Return razaosocial
        End If
    End Function

#Region "RECUPERAR PARCELA"
    ''' <summary>
    ''' Returns the next installment number for a contribuinte/sistema/seqsistema/year/month key,
    ''' looking only at rows whose cdDivida and cdSubDivida are both 0.
    ''' </summary>
    Friend Function RecuperarParcela(contribuinte As Integer,
                                     sistema As Integer,
                                     seqsistema As Long,
                                     ano As Integer,
                                     mes As Integer) As Integer
        ' Defaults to 1 so that a key with no matching rows starts its installments at 1.
        Dim result As Integer = 1
        Dim sql As String = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE 
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
        Dim com As New SqlClient.SqlCommand(sql, conn)
        com.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        com.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        com.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
        com.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        com.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        com.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
        com.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' The count runs first because MAX(parcela) over zero rows returns NULL, and CInt of
        ' DBNull would throw; the second query runs only when rows exist.
        Dim count As Integer = com.ExecuteScalar()
        conn.Close()

        If count > 0 Then
            Dim sql2 As String = "SELECT MAX(parcela) FROM tb_cadastro_financeiro WHERE
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
            Dim com2 As New SqlClient.SqlCommand(sql2, conn)
            com2.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            com2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            com2.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            com2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            com2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            com2.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
            com2.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' Example: matching rows with parcela 1, 2 and 3 give MAX = 3, and the method returns
            ' 4. Gaps are not filled, so rows 1 and 5 give 6.
            result = CInt(com2.ExecuteScalar())
            conn.Close()
            result = result + 1
        End If
        Return result
    End Function
#End Region

    ''' <summary>
    ''' Matches the given exercise or the exercise-0 default. When both exist, the given
    ''' exercise's row is returned. Returns Nothing when nothing matches or on any error.
    ''' </summary>
    Public Function BUSCAR(ByVal chave As String, Optional ByVal exercicio As Integer = 0) As DataRow
        Try
            ' Because of ORDER BY Exercicio DESC, a call with exercicio 7 that matches rows 7 and
            ' 0 returns row 7 first. When exercicio is 0, both conditions pick the same rows.
            Dim Adp As New SqlClient.SqlDataAdapter("SELECT Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave AND ((Exercicio = @exercicio) OR (Exercicio = 0)) ORDER BY Exercicio DESC", conn)
            Adp.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            Adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            Return Ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first bank and collection-type row whose agua flag matches, with a NULL flag
    ''' counted as False.
    ''' </summary>
    Public Function BuscarBanco(ByVal agua As Boolean) As DataRow
        Try
            ' First attempt joins tb_tipo_arrecadacao on A.id. Any exception, including
            ' IndexOutOfRange when no row comes back, falls through to the second query.
            Dim Adp As New SqlClient.SqlDataAdapter("SELECT
	                    B.ID,
	                    B.Mensagem,
	                    B.descricao_complementar AS DescricaoComplementar,
	                    A.tipo, 
	                    A.id AS id_tipo_arrecadacao
                    FROM
	                    web_tb_banco B
	                    INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.id
                    WHERE ISNULL(agua, 0) = @agua", conn)
            Adp.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            Return Ds.Tables(0).Rows(0)
        Catch ex As Exception
            ' Second attempt joins on A.banco instead. Exceptions here are not caught and reach
            ' the caller, including the case where this query also returns no row.
            Dim Adp As New SqlClient.SqlDataAdapter("SELECT
	                        B.ID,
	                        B.Mensagem,
	                        B.descricao_complementar AS DescricaoComplementar,
	                        A.tipo, 
	                        A.id AS id_tipo_arrecadacao
                        FROM
	                        web_tb_banco B
	                        INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.banco
                        WHERE ISNULL(agua, 0) = @agua", conn)
            Adp.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            Return Ds.Tables(0).Rows(0)
        End Try
    End Function

    Public Function BUSCAR_ULTIMA(ByVal chave As String) As DataRow
        Try
            ' Unlike BUSCAR, there is no exercise filter: TOP 1 with descending Exercicio returns
            ' the row with the highest exercise stored for the key. If none exists, Rows(0) throws
            ' and the Catch returns Nothing.
            Dim Adp As New SqlClient.SqlDataAdapter("SELECT TOP 1 Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave ORDER BY Exercicio DESC", conn)
            Adp.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            Return Ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function CADASTRO_MOBILIARIO(ByVal documento As String) As DataRow
        Try
            ' The inner joins require matching city, state, contribuinte and logradouro rows, so a
            ' registration missing any of them yields Nothing. TOP 1 has no ORDER BY, so when
            ' several registrations share the document, any one of them may be returned.
            Dim Adp As New SqlClient.SqlDataAdapter("SELECT TOP 1 cf.*, log.nome AS LogradouroNome, c.CidNome, e.EstadoSigla FROM tb_cadastro_fiscal cf INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade INNER JOIN tb_estados e ON e.EstadoID = cf.uf INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro WHERE cf.cpfcnpj = @documento", conn)
            Adp.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            Return Ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Produces a new sequential control number by inserting a timestamped row and reading back its
    ''' identity, so each successful call uses up one number.
    ''' </summary>
    Public Function BuscarNossoNumeroControle() As Integer
        Try
            Dim controle As Integer = 0
            ' SCOPE_IDENTITY returns the identity created by this INSERT in the same batch,
            ' unaffected by inserts made in other sessions.
            Dim c = New SqlClient.SqlCommand("INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)
            c.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteScalar returns SCOPE_IDENTITY as a numeric value that is converted implicitly
            ' to Integer here.
            controle = c.ExecuteScalar()
            conn.Close()
            Return controle
        Catch ex As Exception
            conn.Close()
            ' 0 signals failure to callers; the connection is closed in this path as well.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns, as an untyped Object, the text of the first address that DNS reports for the local
    ''' host name. Depending on resolver order, that address can be IPv4 or IPv6.
    ''' </summary>
    Public Function GetIP()
        Dim strHostName As String
        strHostName = System.Net.Dns.GetHostName()

        Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strHostName)

        ' Throws IndexOutOfRange if the host entry has no addresses.
        Return ipEntry.AddressList(0).ToString
    End Function

    ''' <summary>
    ''' Loads invoices for one provider, status and competence month, already mapped to
    ''' NfsNotaFiscal objects. On any error, including a mapping error, it returns Nothing.
    ''' </summary>
    Public Function BUSCAR_NOTAS(ByVal status As Integer, ByVal prestadorCpfCnpj As String, ByVal anoReferencia As Integer, ByVal mesReferencia As Integer) As List(Of NfsNotaFiscal)
        Try
            ' The inner join with nfs_servicos keeps only invoices that have at least one service
            ' row, and DISTINCT collapses the duplicates produced when an invoice has several. An
            ' ExigibilidadeIss outside 1..7 gives a NULL description, while a regime outside 1..6
            ' gives 'Outros'.
            Dim Adp As New SqlClient.SqlDataAdapter(" SELECT DISTINCT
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
            ' Year and month are compared separately against YEAR/MONTH of Competencia, so the day
            ' part of the competence date is ignored.
            Adp.SelectCommand.Parameters.Add("@status", SqlDbType.Int).Value = status
            Adp.SelectCommand.Parameters.Add("@prestadorCpfCnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            Adp.SelectCommand.Parameters.Add("@anoReferencia", SqlDbType.Int).Value = anoReferencia
            Adp.SelectCommand.Parameters.Add("@mesReferencia", SqlDbType.Int).Value = mesReferencia
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            ' Every selected column alias must match a property name of NfsNotaFiscal. Otherwise
            ' CriaItem throws and this method returns Nothing.
            Return ConverteDataTableParaLista(Of NfsNotaFiscal)(Ds.Tables(0))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A Nothing table gives Nothing, and an empty table gives an empty list. The rows are copied
    ''' into a list so the row-list overload can be reused.
    ''' </summary>
    Public Shared Function ConverteDataTableParaLista(Of T)(tabela As DataTable) As IList(Of T)
        If tabela Is Nothing Then
            Return Nothing
        End If

        Dim linhas As New List(Of DataRow)()
        For Each it As DataRow In tabela.Rows
            linhas.Add(it)
        Next

        Return ConvertDataRowParaLista(Of T)(linhas)
    End Function

    ''' <summary>
    ''' Converts each row in order, so the list has the same count and order as the input. Nothing
    ''' rows become default items because of CriaItem.
    ''' </summary>
    Public Shared Function ConvertDataRowParaLista(Of T)(linhas As IList(Of DataRow)) As IList(Of T)
        Dim listaConvertida As IList(Of T) = Nothing

        If linhas IsNot Nothing Then
            listaConvertida = New List(Of T)()
            For Each linha As DataRow In linhas
                Dim item As T = CriaItem(Of T)(linha)
                listaConvertida.Add(item)
            Next
        End If

        Return listaConvertida
    End Function

    ''' <summary>
    ''' T needs a public parameterless constructor for Activator.CreateInstance. Each column of the
    ''' row's table is written to the public property with exactly the same name.
    ''' </summary>
    Public Shared Function CriaItem(Of T)(row As DataRow) As T
        Dim item As T = Nothing
        If row IsNot Nothing Then
            item = Activator.CreateInstance(Of T)()
            Dim coluna As String
            For Each column As DataColumn In row.Table.Columns
                coluna = column.ColumnName
                ' GetProperty is case-sensitive and returns Nothing for an unknown name. SetValue
                ' then throws, so a single extra column makes the whole conversion fail.
                Dim pro As PropertyInfo = item.[GetType]().GetProperty(coluna)
                Try
                    ' DBNull is turned into Nothing before assignment. Non-null values are
                    ' assigned as they are, without conversion, so a property type that differs
                    ' from the column's data type makes SetValue throw.
                    Dim valor = If(row(coluna).[GetType]() Is GetType(DBNull), Nothing, row(coluna))
                    pro.SetValue(item, valor, Nothing)
                Catch
                    Throw
                End Try
            Next
        End If

        Return item
    End Function

    ''' <summary>
    ''' Fills the bookkeeping grid for a date range, optional document and status, styles its
    ''' columns by position, and writes count and totals into the three labels. Errors are reported
    ''' with a message box, not thrown.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As GridControl,
                             ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView,
                             ByVal data_inicial As Date,
                             ByVal data_final As Date,
                             ByVal label1 As Label,
                             ByVal label2 As Label,
                             ByVal label3 As Label,
                             ByVal cpfcnpj As String,
                             ByVal status As String)
        Try
            ' The old data source and columns are cleared first so the grid regenerates its
            ' columns from the new table. The positional styling below relies on that.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()

            Dim cols As Integer = -1

            Dim SQL As String = "SELECT DISTINCT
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
            ' The document filter and its parameter are added only for a non-empty cpfcnpj, so a
            ' blank value lists every document.
            If cpfcnpj <> "" Then
                SQL += " AND e.CpfCnpj = @documento"
            End If
            ' Both date bounds are inclusive and are sent as SqlDbType.Date.
            SQL += " AND ((e.DataEscrituracao >= @dataInicial)AND (e.DataEscrituracao <= @dataFinal))"
            ' The status '99' makes the CASE return e.Status itself, so every row with a non-null
            ' status matches. Any other value must equal the stored status, e.g. '2' selects
            ' Faturado rows.
            SQL += " AND e.Status = (CASE @status WHEN '99' THEN e.Status ELSE @status END)"

            Dim Adp As New SqlClient.SqlDataAdapter(SQL, conn)
            If cpfcnpj <> "" Then
                Adp.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cpfcnpj
            End If
            Adp.SelectCommand.Parameters.Add("@dataInicial", SqlDbType.Date).Value = data_inicial
            Adp.SelectCommand.Parameters.Add("@dataFinal", SqlDbType.Date).Value = data_final
            Adp.SelectCommand.Parameters.Add("@status", SqlDbType.VarChar).Value = status


            Dim Ds As New DataSet
            ' The table is named "Table", which is the name Fill uses for the first result table,
            ' so Fill loads rows into this pre-built schema instead of creating a new one.
            Ds.Tables.Add("Table")

            'INCLUI COLUNA DE IMAGEM NO DATATABLE
            '----------------------------------------------------------------------------------------------------------
            Ds.Tables("Table").Columns.Add("Imprimir", GetType(System.Drawing.Image))

            'INCLUI COLUNAS NO DATATABLE     
            '----------------------------------------------------------------------------------------------------------
            Ds.Tables("Table").Columns.Add("ID", GetType(Integer))
            ' This schema fixes column order: Imprimir at 0, ID at 1, then the query columns, with
            ' EstadoSigla last at 20. The index-based styling below depends on this order.
            Ds.Tables("Table").Columns.Add("CpfCnpj", GetType(String))
            Ds.Tables("Table").Columns.Add("Nome", GetType(String))
            Ds.Tables("Table").Columns.Add("AnoCompetencia", GetType(Integer))
            Ds.Tables("Table").Columns.Add("MesCompetencia", GetType(Integer))
            Ds.Tables("Table").Columns.Add("DataEscrituracao", GetType(Date))
            Ds.Tables("Table").Columns.Add("DataCancelamento", GetType(Date))
            Ds.Tables("Table").Columns.Add("Total", GetType(Decimal))
            Ds.Tables("Table").Columns.Add("TotalISS", GetType(Decimal))
            Ds.Tables("Table").Columns.Add("Status", GetType(String))
            Ds.Tables("Table").Columns.Add("DataVencimento", GetType(Date))
            Ds.Tables("Table").Columns.Add("Endereco", GetType(String))
            Ds.Tables("Table").Columns.Add("EnderecoNumero", GetType(String))
            Ds.Tables("Table").Columns.Add("EnderecoBairro", GetType(String))
            Ds.Tables("Table").Columns.Add("EnderecoComplemento", GetType(String))
            Ds.Tables("Table").Columns.Add("EnderecoCep", GetType(String))
            Ds.Tables("Table").Columns.Add("Telefone", GetType(String))
            Ds.Tables("Table").Columns.Add("CidNome", GetType(String))
            Ds.Tables("Table").Columns.Add("EstadoSigla", GetType(String))
            '----------------------------------------------------------------------------------------------------------


            Dim com As New SqlCommand(SQL, conn)
            ' Only the adapter's command runs. The large timeout is copied onto it so that long
            ' date ranges are not cut off.
            com.CommandTimeout = "999999999"
            Adp.SelectCommand.CommandTimeout = com.CommandTimeout
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()

                'Carrega o DataSet
                '----------------------------------------------------------------------------------------------------------
                Ds.EnforceConstraints = False
                ' DoEvents before and after Fill lets the form repaint while the query runs on the
                ' UI thread.
                Application.DoEvents()
                ' EnforceConstraints is turned off just before this call, so loading rows into the
                ' pre-typed table does not stop on constraint checks.
                Adp.Fill(Ds)
                Application.DoEvents()

                If Ds.Tables(0).Rows.Count > 0 Then
                    For Each Dr As DataRow In Ds.Tables(0).Rows
                        ' Every loaded row gets the print icon in the image column, which is the
                        ' column users see in position 0.
                        Dr.Item("Imprimir") = My.Resources.ico_imprimir
                    Next
                End If
                '----------------------------------------------------------------------------------------------------------
            Catch ex As Exception
                ' The connection is closed before rethrowing. The outer Catch then shows the error
                ' message and the grid stays empty.
                conn.Close()
                Throw
            End Try

            conn.Close()

            consultaGridControl.DataSource = Ds
            ' ToString on a DataTable returns its TableName, so this binds to "Table".
            consultaGridControl.DataMember = Ds.Tables(0).ToString
            consultaGridView.OptionsFind.ClearFindOnClose = True

            consultaGridView.OptionsView.ColumnAutoWidth = False

            ' Columns are addressed by index in schema order: 0 Imprimir, 1 ID (hidden), 2 CpfCnpj
            ' through 11 Status. Inserting a column into the schema shifts every index after it.
            cols = -1
            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Imprimir"
            consultaGridView.Columns(cols).Width = 60
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            ' Index 1 is ID. It stays in the data but is hidden.
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "CPF/CNPJ"
            consultaGridView.Columns(cols).Width = 100
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Nome"
            consultaGridView.Columns(cols).Width = 300
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Ano"
            consultaGridView.Columns(cols).Width = 40
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Mês"
            consultaGridView.Columns(cols).Width = 40
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Data Escrituração"
            consultaGridView.Columns(cols).Width = 110
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Data Cancelamento"
            consultaGridView.Columns(cols).Width = 110
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Total(R$)"
            consultaGridView.Columns(cols).Width = 100
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Total ISS(R$)"
            consultaGridView.Columns(cols).Width = 100
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            cols += 1
            consultaGridView.Columns(cols).Visible = True
            consultaGridView.Columns(cols).Caption = "Status"
            consultaGridView.Columns(cols).Width = 80
            consultaGridView.Columns(cols).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cols).OptionsColumn.AllowMove = False

            ' Indexes 12 to 20 run from DataVencimento to EstadoSigla. They are hidden in the grid
            ' but remain in the data source.
            cols += 1
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = False

            cols += 1
            consultaGridView.Columns(cols).Visible = False


            'Popula os Labels
            '----------------------------------------------------------------------------------------------------------
            Dim total_os As Integer = 0
            Dim vl_total_os As Decimal = 0
            Dim vl_total_iss As Decimal = 0
            ' Counts rows and adds the totals. Total and TotalISS are NULL when a record has no
            ' items with Recolhe = 'S', so those rows add to the count but not to the sums.
            For Each Dr As DataRow In Ds.Tables(0).Rows
                total_os += 1
                If Not IsDBNull(Dr.Item("Total")) Then vl_total_os += Dr.Item("Total")
                If Not IsDBNull(Dr.Item("TotalISS")) Then vl_total_iss += Dr.Item("TotalISS")
            Next
            ' The count is of bookkeeping records in the grid. For example, rows with Total
            ' 100.50, NULL and 200 give a count of 3 and a sum of 300.50.
            label1.Text = "Total de notas emitidas: " & total_os
            label2.Text = "Total Escriturado: R$" & Format(vl_total_os, "#,###0.00")
            label3.Text = "Total ISS: R$" & Format(vl_total_iss, "#,###0.00")
            '----------------------------------------------------------------------------------------------------------

        Catch ex As Exception
            ' Any failure in loading or styling ends here. The exception is not passed on to the
            ' caller.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub AlimentaStatus(ByVal cmb As ComboBox)

        cmb.DisplayMember = "Text"
        cmb.ValueMember = "Value"

        Dim items = {
            New With {.Text = "Todos", .Value = "99"},
            New With {.Text = "Escriturado", .Value = "0"},
            New With {.Text = "Cancelado", .Value = "1"},
            New With {.Text = "Faturado", .Value = "2"},
            New With {.Text = "Pago", .Value = "3"}
        }

        ' Anonymous-type items expose Text and Value as properties, which is what DisplayMember
        ' and ValueMember refer to.
        cmb.DataSource = items

    End Sub

    ''' <summary>
    ''' Returns the header row of one bookkeeping record for a report, with the month written out in
    ''' words and the ISS total. On any error it returns Nothing.
    ''' </summary>
    Public Function BuscarEscrituracaoRel(ByVal idEscrituracao As Integer) As DataTable
        Try
            Dim ds As New DataSet

            ' The schema is pre-built under the name "Table" so Fill merges into it and the report
            ' sees a fixed column order and fixed types, with Status as Integer here.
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
            
            ' MesExtenso gives NULL for a month outside 1..12, and TotalISS is NULL when no item
            ' has Recolhe = 'S'. The OR join on cpf/cnpj can match several contribuinte rows, and
            ' DISTINCT collapses identical results.
            Dim sql As String = "SELECT DISTINCT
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

            Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
            adp.SelectCommand.Parameters.Add("@ID", SqlDbType.Int).Value = idEscrituracao
            adp.Fill(ds)

            ' With no matching ID, this returns the pre-built table with zero rows, not Nothing.
            Return ds.Tables(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the line items of one bookkeeping record, with accounting title and service
    ''' description, for report detail. On any error it returns Nothing.
    ''' </summary>
    Public Function BuscarItens(ByVal idEscrituracao As Integer) As DataTable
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

            ' The joins are inner, so an item is left out when its COSIF code has no title or when
            ' its service code has no web_tb_Servico row for the year of the record's
            ' DataEscrituracao. ValorISS is rounded to two decimals by the CAST.
            Dim sql As String = "SELECT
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

            Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
            adp.SelectCommand.Parameters.Add("@IDEscrituracaoFinanceira", SqlDbType.Int).Value = idEscrituracao
            adp.Fill(ds)

            ' Items are returned in whatever order the server produces, because there is no ORDER
            ' BY.
            Return ds.Tables(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the statement table for a date range, an optional document and a status. It uses the
    ''' same filters as ALIMENTA_GRID, without the image column or the grid styling.
    ''' </summary>
    Public Function BuscarExtratoEscrituracaoRel(ByVal cpfCnpj As String,
                                                 ByVal dataInicial As Date,
                                                 ByVal dataFinal As Date,
                                                 ByVal status As Integer) As DataTable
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
            ' Recolhe, VlrLancamento and Aliquota are part of the schema, but the query below does
            ' not select them, so they stay DBNull in every row.
            ds.Tables("Table").Columns.Add("Recolhe", GetType(String))
            ds.Tables("Table").Columns.Add("VlrLancamento", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Aliquota", GetType(Decimal))
            ds.Tables("Table").Columns.Add("Total", GetType(Decimal))
            ds.Tables("Table").Columns.Add("TotalISS", GetType(Decimal))

            Dim sql As String = "SELECT DISTINCT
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

            ' As in ALIMENTA_GRID, an empty document removes the document filter instead of
            ' matching empty values.
            If cpfCnpj <> "" Then
                sql += " AND e.CpfCnpj = @documento"
            End If
            sql += " AND ((e.DataEscrituracao >= @dataInicial)AND (e.DataEscrituracao <= @dataFinal))"
            sql += " AND e.Status = (CASE @status WHEN '99' THEN e.Status ELSE @status END)"

            Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
            If cpfCnpj <> "" Then
                adp.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = cpfCnpj
            End If
            adp.SelectCommand.Parameters.Add("@dataInicial", SqlDbType.Date).Value = dataInicial
            adp.SelectCommand.Parameters.Add("@dataFinal", SqlDbType.Date).Value = dataFinal
            ' The Integer status is sent as VarChar, so passing 99 becomes '99' and selects every
            ' status, while 0 to 3 select a single status.
            adp.SelectCommand.Parameters.Add("@status", SqlDbType.VarChar).Value = status
            adp.Fill(ds)

            ' Returns the pre-built table, which has zero rows when nothing matches.
            Return ds.Tables(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
