Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Runtime.Serialization

''' <summary>
''' Supplies the tax desk's data lookups and one screen routine, all through the connection conn.
''' Methods that run a SqlCommand open conn only when it is closed and close it after their query,
''' while SqlDataAdapter.Fill manages the connection itself. Lookups return a DataRow, or Nothing
''' when a query fails or finds nothing. BUSCAR_NOTAS passes its table through
''' ConverteDataTableParaLista, then ConvertDataRowParaLista, then CriaItem, which copy each column
''' into the NfsNotaFiscal property of the same name. ALIMENTA_GRID binds a GridControl to a
''' date-range query, styles the generated columns by position and writes the note count and total
''' to two labels.
''' </summary>
Public Class dbFiscalNotasEmitidas

    ''' <summary>
    ''' Returns the razaosocial of the fiscal registration whose cpfcnpj matches, or the string "0"
    ''' when there is none; with no As clause the result is typed Object.
    ''' </summary>
    Function BuscaCadastroFiscal(cpfcnpj As String)
        Dim cmm As New SqlCommand("", conn)
        cmm.CommandText = "Select razaosocial from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A null cpfcnpj is sent as an empty string, because ADO.NET treats a parameter whose
        ' Value is Nothing as not supplied and the command would fail.
        cmm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' No matching row, or a null name, leaves razaosocial empty.
        Dim razaosocial As String = Convert.ToString(cmm.ExecuteScalar)
        conn.Close()
        ' VB string comparison treats Nothing and "" as equal, so both a missing row and an empty
        ' name return "0".
        If razaosocial = Nothing Then Return "0"

        Return razaosocial
    End Function

#Region "PREVISÃO EMISSÃO IPTU 2017"


    ''' <summary>
    ''' Gives the next installment number for a contributor, system, sequence, year and month: 1
    ''' when no matching entry exists, otherwise the highest stored parcela plus one.
    ''' </summary>
    Friend Function RecuperarParcela(contribuinte As Integer, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer) As Integer
        Dim parcela As Integer = 1

        'If tem lançamento, retorna a parcela++
        Dim qry As String = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE 
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
        Dim cmdfin As New SqlClient.SqlCommand(qry, conn)
        cmdfin.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmdfin.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmdfin.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
        cmdfin.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmdfin.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        ' Both debt codes are fixed at 0, so only entries with cdDivida = 0 and cdSubDivida = 0
        ' are counted and numbered here.
        cmdfin.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
        cmdfin.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim flag_tem_lancamento As Integer = cmdfin.ExecuteScalar
        conn.Close()

        ' The COUNT is checked first so that MAX only runs when at least one row matches. For
        ' example, existing parcels 1, 2 and 3 give a count of 3, MAX returns 3 and the method
        ' returns 4.
        If flag_tem_lancamento > 0 Then

            Dim qry_max As String = "SELECT MAX(parcela) FROM tb_cadastro_financeiro WHERE
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"
            Dim cmdmax As New SqlClient.SqlCommand(qry_max, conn)
            cmdmax.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmdmax.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdmax.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmdmax.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmdmax.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmdmax.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
            cmdmax.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' This command repeats the COUNT's filter exactly, so MAX reads the same set of rows
            ' that was counted.
            parcela = cmdmax.ExecuteScalar
            conn.Close()

            parcela += 1
        End If

        Return parcela
    End Function

#End Region

#Region "CONSIGNAÇÃO"

    ''' <summary>
    ''' Reads a setting from web_tb_Configs by key, accepting either a row for the given exercicio
    ''' or a row with Exercicio 0. With the default exercicio of 0, both conditions are the same and
    ''' only the 0 row can match.
    ''' </summary>
    Function BUSCAR(chave As String, Optional exercicio As Integer = 0) As DataRow
        Try
            ' The query orders by Exercicio descending. When both a year row and a 0 row exist,
            ' the year row becomes Rows(0).
            Dim cmd As New SqlDataAdapter("SELECT Chave, Exercicio, Valor FROM web_tb_Configs WHERE " & _
                                          "Chave = @chave AND ((Exercicio = @exercicio) OR (Exercicio = 0)) ORDER BY Exercicio DESC", conn)
            cmd.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            cmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            cmd.Fill(ds)

            ' When nothing matches, Rows(0) throws IndexOutOfRangeException, and the Catch turns
            ' that into Nothing.
            Return ds.Tables(0).Rows(0)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first bank row for the given agua flag. It first joins on
    ''' tb_tipo_arrecadacao.id; if that attempt throws for any reason, including finding no rows, it
    ''' retries with the join on tb_tipo_arrecadacao.banco.
    ''' </summary>
    Function BuscarBanco(agua As Boolean) As DataRow
        Try

            '1º Tenta pelo banco da Arrecadação
            Dim cmd As New SqlDataAdapter("SELECT
	                    B.ID,
	                    B.Mensagem,
	                    B.descricao_complementar AS DescricaoComplementar,
	                    A.tipo, 
	                    A.id AS id_tipo_arrecadacao
                    FROM
	                    web_tb_banco B
	                    INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.id
                    WHERE ISNULL(agua, 0) = @agua", conn)

            ' The flag goes in as a bit, and ISNULL in the query makes a NULL agua column count as
            ' False.
            cmd.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim ds As New DataSet
            cmd.Fill(ds)

            ' An empty result throws here, which is what sends control to the fallback query in
            ' the Catch.
            Return ds.Tables(0).Rows(0)

        Catch ex As Exception
            ' The fallback sits outside any Try, so if it also fails or finds no rows, the
            ' exception reaches the caller instead of becoming Nothing.
            Dim cmd As New SqlDataAdapter("SELECT
	                        B.ID,
	                        B.Mensagem,
	                        B.descricao_complementar AS DescricaoComplementar,
	                        A.tipo, 
	                        A.id AS id_tipo_arrecadacao
                        FROM
	                        web_tb_banco B
	                        INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.banco
                        WHERE ISNULL(agua, 0) = @agua", conn)

            cmd.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim ds As New DataSet
            cmd.Fill(ds)
            Return ds.Tables(0).Rows(0)
        End Try

    End Function

    ''' <summary>
    ''' Returns the setting row for a key with the highest Exercicio, or Nothing if the key has no
    ''' rows or the query fails.
    ''' </summary>
    Function BUSCAR_ULTIMA(chave As String) As DataRow
        Try
            Dim cmd As New SqlDataAdapter("SELECT TOP 1 Chave, Exercicio, Valor FROM web_tb_Configs WHERE " & _
                                          "Chave = @chave ORDER BY Exercicio DESC", conn)
            cmd.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            Dim ds As New DataSet
            cmd.Fill(ds)

            Return ds.Tables(0).Rows(0)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads one fiscal registration by document, together with its street name, city name and
    ''' state abbreviation. It returns Nothing when the query fails or finds no row.
    ''' </summary>
    Function CADASTRO_MOBILIARIO(documento As String) As DataRow
        Try
            ' All four joins are INNER. A registration with no matching city, state, contributor
            ' or street row is therefore not returned at all, and the method gives Nothing.
            Dim cmd As New SqlDataAdapter("SELECT TOP 1 cf.*, log.nome AS LogradouroNome, c.CidNome, e.EstadoSigla" & _
                                          " FROM tb_cadastro_fiscal cf INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade" & _
                                          " INNER JOIN tb_estados e ON e.EstadoID = cf.uf" & _
                                          " INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte" & _
                                          " INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro" & _
                                          " WHERE cf.cpfcnpj = @documento", conn)
            cmd.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            Dim ds As New DataSet
            cmd.Fill(ds)
            Return ds.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Issues a new control number by inserting a row stamped with the current time and returning
    ''' the identity the insert generated. Every call uses up a number, and 0 signals failure.
    ''' </summary>
    Function BuscarNossoNumeroControle() As Integer
        Try
            Dim nossonumero As Integer = 0
            ' SCOPE_IDENTITY returns the identity made by this INSERT in this batch, so rows
            ' inserted at the same moment by other sessions do not affect the result.
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' SCOPE_IDENTITY comes back as a decimal and is narrowed to Integer by the assignment.
            nossonumero = cmd.ExecuteScalar
            conn.Close()
            Return nossonumero
        Catch ex As Exception
            ' Any failure, whether in opening the connection, inserting or converting, returns 0
            ' instead of throwing, so callers must treat 0 as "no number".
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Resolves the local host name through DNS and returns the first address in the list as text.
    ''' Depending on the order DNS returns, that address may be IPv4 or IPv6.
    ''' </summary>
    Function GetIP()
        Dim Hostname As String = System.Net.Dns.GetHostName()
        Dim iphe As System.Net.IPHostEntry = _
          System.Net.Dns.GetHostEntry(Hostname)

        Return iphe.AddressList(0).ToString()
    End Function

#Region "NOTAS DE SERVIÇOS"

    ''' <summary>
    ''' Lists a provider's service invoices for one status and one competency month. Codes are
    ''' translated to text in SQL, and each row is mapped into an NfsNotaFiscal by matching column
    ''' names to property names.
    ''' </summary>
    Function BUSCAR_NOTAS(status As Integer, prestadorCpfCnpj As String, ByVal anoReferencia As Integer, ByVal mesReferencia As Integer) As List(Of NfsNotaFiscal)
        Try
            ' DISTINCT folds together the repeated rows that the inner join with nfs_servicos
            ' produces when a note has several services. The LEFT JOIN keeps notes with no
            ' catalogue entry, and their description arrives as NULL. An ExigibilidadeIss value
            ' outside 1 to 7 yields NULL, while an unknown regime yields 'Outros'.
            Dim cmd As New SqlDataAdapter(" SELECT DISTINCT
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

            ' Every column alias in the SELECT has to exist as a property on NfsNotaFiscal,
            ' because CriaItem throws on any column it cannot place.
            cmd.SelectCommand.Parameters.Add("@status", SqlDbType.Int).Value = status
            cmd.SelectCommand.Parameters.Add("@prestadorCpfCnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            cmd.SelectCommand.Parameters.Add("@anoReferencia", SqlDbType.Int).Value = anoReferencia
            cmd.SelectCommand.Parameters.Add("@mesReferencia", SqlDbType.Int).Value = mesReferencia
            Dim ds As New DataSet
            cmd.Fill(ds)

            ' The helper returns an IList(Of T) that is a List at runtime, so the implicit
            ' conversion to List(Of NfsNotaFiscal) succeeds. Any mapping error is caught below and
            ' returns Nothing.
            Return ConverteDataTableParaLista(Of NfsNotaFiscal)(ds.Tables(0))

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies the table's rows into a list and hands them to ConvertDataRowParaLista. A null table
    ''' gives Nothing, and a table with no rows gives an empty list.
    ''' </summary>
    Public Shared Function ConverteDataTableParaLista(Of T)(ByVal tabela As DataTable) As IList(Of T)

        If tabela Is Nothing Then Return Nothing

        Dim linhas = New List(Of DataRow)
        For Each datatableRow As DataRow In tabela.Rows
            linhas.Add(datatableRow)
        Next

        Return ConvertDataRowParaLista(Of T)(linhas)
    End Function

    ''' <summary>
    ''' Builds one T per row in input order. A null row list gives Nothing, not an empty list.
    ''' </summary>
    Public Shared Function ConvertDataRowParaLista(Of T)(ByVal linhas As IList(Of DataRow)) As IList(Of T)
        Dim Listaa As IList(Of T) = Nothing

        If linhas IsNot Nothing Then
            Listaa = New List(Of T)

            For Each linha As DataRow In linhas
                Dim item As T = CriaItem(Of T)(linha)
                Listaa.Add(item)
            Next

        End If

        Return Listaa
    End Function

    ''' <summary>
    ''' Creates a T and copies each column value of the row into the property with the same name. It
    ''' returns the default of T when the row is null.
    ''' </summary>
    Public Shared Function CriaItem(Of T)(ByVal row As DataRow) As T
        Dim nomePropriedade As String
        Dim item As T = Nothing

        If row IsNot Nothing Then
            ' Activator.CreateInstance(Of T) needs a public parameterless constructor on T.
            item = Activator.CreateInstance(Of T)()

            For Each column As DataColumn In row.Table.Columns
                nomePropriedade = column.ColumnName
                ' GetProperty matches names case-sensitively and only among public properties. If
                ' nothing matches, propertyInfo is Nothing and the SetValue below throws.
                Dim propertyInfo = item.GetType().GetProperty(nomePropriedade)

                Try
                    ' DBNull becomes Nothing, which a nullable or reference property accepts. Any
                    ' other value must already have the property's type, or SetValue throws
                    ' ArgumentException.
                    Dim valor = If(row(nomePropriedade).GetType() = GetType(System.DBNull), Nothing, row(nomePropriedade))
                    propertyInfo.SetValue(item, valor, Nothing)
                Catch
                    Throw
                End Try
            Next

        End If

        Return item
    End Function

#End Region

#End Region


#Region "METODOS TELA DE LISTAGEM DE NOTAS"
    ''' <summary>
    ''' Fills the invoice grid for an emission-date range, optionally for one provider, then shows
    ''' the row count and the sum of ValorRecolher in the two labels. On any error it shows a
    ''' message box instead of throwing.
    ''' </summary>
    Sub ALIMENTA_GRID(ByVal consultaGridControl As GridControl, _
                      ByVal consultaGridView As GridView, _
                      ByVal data_inicial As Date, ByVal data_final As Date, _
                      ByVal label1 As Label, label2 As Label, cpfcnpj As String)
        Try

            ' The grid, its columns and both labels are reset first, so a query that fails
            ' afterwards leaves an empty grid and zero totals on screen.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            ' With no columns left, the view creates one column per table column when the new
            ' source is bound; the index-based styling below depends on that.
            consultaGridView.Columns.Clear()
            label1.Text = "Total de notas emitidas: 0"
            label2.Text = "Total a recolher: R$ 0,00"
            Dim qry As String = "SELECT dbo.nfs_nota.PrestadorCpfCnpj, dbo.nfs_nota.PrestadorRazaoSocial, dbo.nfs_nota.NumeroNfs, dbo.nfs_nota.CodigoVerificacao, dbo.nfs_nota.DataEmissaoNfs, dbo.nfs_nota.Competencia, dbo.nfs_nota.ValorServicos, dbo.nfs_nota.ValorDeducoes, dbo.nfs_nota.AliquotaServicos, dbo.nfs_nota.IssRetido, dbo.nfs_nota.ItemListaServico, dbo.nfs_nota.MunicipioIncidenciaCod, dbo.tb_cidades.CidNome, dbo.nfs_nota.OptanteSimplesNacional, dbo.nfs_nota.ValorRecolher, dbo.nfs_nota.TomadorCpfCnpj, dbo.nfs_nota.TomadorRazaoSocial, dbo.nfs_nota.TomadorEndereco, dbo.nfs_nota.TomadorEnderecoNumero, dbo.nfs_nota.TomadorEnderecoCidade, dbo.nfs_nota.TomadorTelefone, dbo.nfs_nota.Status FROM dbo.nfs_nota INNER JOIN dbo.tb_cidades ON dbo.nfs_nota.MunicipioIncidenciaCod = dbo.tb_cidades.CidadeID"

            ' Both bounds are sent as SqlDbType.Date. The upper bound is the day after data_final,
            ' so the whole final day is included.
            qry &= " where nfs_nota.DataEmissaoNfs >= @dataini and nfs_nota.DataEmissaoNfs < @datafin"
            ' An empty cpfcnpj leaves out the provider filter and lists every provider, and the
            ' @cpfcnpj parameter is then not added.
            If cpfcnpj <> "" Then
                qry &= " and nfs_nota.PrestadorCpfCnpj = @cpfcnpj"
            End If
            qry &= " order by nfs_nota.PrestadorCpfCnpj,nfs_nota.NumeroNfs"

            Dim cmm As New SqlDataAdapter(qry, conn)
            cmm.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_inicial
            cmm.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_final.Date.AddDays(1)
            If cpfcnpj <> "" Then
                cmm.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            End If

            Dim ds As New DataSet
            cmm.Fill(ds)
            consultaGridControl.DataSource = ds
            ' DataMember takes the name of the filled table, so the grid shows that table inside
            ' the DataSet.
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True


            ' With auto width turned off, the Width values set below are kept as given and the
            ' grid scrolls horizontally.
            consultaGridView.OptionsView.ColumnAutoWidth = False


            ' Columns are addressed by position, so each block matches the same position in the
            ' SELECT list, 0 to 21. Adding, removing or reordering a selected column moves every
            ' caption after it.
            Dim c As Integer = -1
            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Prestador"
            consultaGridView.Columns(c).Width = 100
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Nome\Razão Social"
            consultaGridView.Columns(c).Width = 150
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Nota N.º"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Cod. Verific."
            consultaGridView.Columns(c).Width = 80
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Data Emissão"
            consultaGridView.Columns(c).Width = 80
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Competência"
            consultaGridView.Columns(c).Width = 80
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Vlr. Serviços"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Vlr. Deduçoes"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Alíquota"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Retido"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Item"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Incidência"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            ' Position 12 is CidNome. Its blank caption leaves the city name unlabelled beside the
            ' Incidência code column.
            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = " "
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Simples Nacional"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Vlr. Recolher"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Tomador"
            consultaGridView.Columns(c).Width = 100
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Nome\Razão Social"
            consultaGridView.Columns(c).Width = 150
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Endereço"
            consultaGridView.Columns(c).Width = 150
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "N.º"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Cidade"
            consultaGridView.Columns(c).Width = 80
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Telefone"
            consultaGridView.Columns(c).Width = 80
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False

            c += 1
            consultaGridView.Columns(c).Visible = True
            consultaGridView.Columns(c).Caption = "Status"
            consultaGridView.Columns(c).Width = 60
            consultaGridView.Columns(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(c).OptionsColumn.AllowMove = False


            ' The loop visits every returned row, so count equals the table's row count, and total
            ' sums ValorRecolher over those same rows.
            Dim count As Integer = 0
            Dim total As Decimal = 0.0
            For Each row As DataRow In ds.Tables(0).Rows
                count += 1
                total += row!ValorRecolher
            Next

            label1.Text = "Total de notas emitidas: " & count
            ' The format groups thousands and keeps two decimals under the current culture; for
            ' example, 1234.5 appears as 1.234,50 under pt-BR.
            label2.Text = "Total a recolher: R$" & Format(total, "#,###0.00")
        Catch
            ' This Catch covers the query, the binding and the column styling. Anything already
            ' applied before the error stays on screen.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Certificate and document kinds. Nenhuma is 0 and each following member is one higher, so
    ''' ITBI is 7 and Livro_Fiscal is 10. Inserting a member in the middle renumbers every member
    ''' after it.
    ''' </summary>
    Enum CertidaoTipo
        Nenhuma = 0
        ValorVenal_CVV
        NegativaDebitos_CND
        PositivaDebitos_CPD
        PositivaEfeitoNegativaDebitos_CPND
        DocumentoArecadaçãoMunicipal_DAM
        SegundaVia_IPTU
        ITBI
        Cadastro_Municipal_Pessoa_Juridica
        Negativa_Contribuinte
        Livro_Fiscal
    End Enum


End Class
