' Loads tax-registry and boleto data from SQL Server into the FrmNfseBoletos form through the
' shared connection conn. The combo lists registrants flagged notaeletronica = 'Sim' and uses
' cpfcnpj as its value. BuscarEmissores calls BuscarEmissoresNota, which queries nfs_boleto joined
' with tb_cadastro_fiscal, then copies each row into a table shaped by SetDataTable.
' CarregaDetalheBoleto loads the escrituração or nota fiscal rows tied to one nosso número into a
' grid. BuscaCadastroFiscal and BuscarEmissoresNota close conn when they finish, even if it was
' already open.
Imports System.Data.SqlClient

Public Class dbNfseBoletos
    ''' <summary>
    ''' Clears the filter controls on the form's default instance.
    ''' </summary>
    Public Sub Limpar()

        FrmNfseBoletos.TxtCpfCnpj.Text = ""
        FrmNfseBoletos.CmbCadFiscal.SelectedValue = -1
        FrmNfseBoletos.TxtDataIni.Text = ""
        FrmNfseBoletos.TxtDataFin.Text = ""

    End Sub
    ''' <summary>
    ''' Because ValueMember is cpfcnpj, the combo's SelectedValue is the CPF/CNPJ text and
    ''' DisplayMember shows razaosocial. If anything fails, the exception is swallowed and the combo
    ''' keeps its previous binding.
    ''' </summary>
    Public Sub AlimentaCadastroFiscal()
        Try
            Dim cmd As SqlDataAdapter
            ' Fill opens conn itself when it is closed and returns it to closed afterwards, so no
            ' explicit Open or Close is needed here.
            cmd = New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            cmd.Fill(ds)
            FrmNfseBoletos.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNfseBoletos.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNfseBoletos.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The value of tipo chooses the query. For any other value strSQL stays empty, the adapter
    ''' fails, the catch swallows the error, and the grid is left unchanged.
    ''' </summary>
    Public Sub CarregaDetalheBoleto(ByVal grid As DataGridView, ByVal nosso_numero As Integer, ByVal tipo As String)
        Try

            Dim strSQL As String = ""
            ' The WHERE clause on el discards rows with no matching log, so the LEFT JOIN behaves
            ' like an inner join. DISTINCT collapses the duplicates produced when several log rows
            ' carry the same nosso número.
            If tipo = "ESCRITURAÇÃO" Then
                strSQL = "SELECT DISTINCT e.ID, e.NFNumero, e.NFSerie, e.NFDataEmissao, e.DataEscrituracao, e.DataVencimento, e.Tipo " + _
                        "FROM web_tb_Escrituracao e " + _
                        "LEFT JOIN web_tb_EscrituracaoLogs el ON el.IDEscrituracao = e.ID " + _
                        "WHERE el.BoletoNossoNumero = @nosso_numero"
            End If

            If tipo = "NOTA FISCAL" Then
                ' Joining nfs_servicos can yield one row per service, and DISTINCT folds these
                ' back into one row per note. Only log entries with NfsStatus 3 that also equal
                ' the note's current Status qualify. Unlisted ExigibilidadeIss codes give NULL,
                ' while unlisted regime codes give 'Outros'. The service description matches only
                ' when sv.Exercicio equals the year of Competencia.
                strSQL = "SELECT DISTINCT n.ID, " + _
                        "n.NumeroNfs, " + _
                        "n.CodigoVerificacao, " + _
                        "n.DataEmissaoNfs, " + _
                        "n.OutrasInformacoes, " + _
                        "n.ValorIss, " + _
                        "n.Competencia, " + _
                        "n.ValorServicos, " + _
                        "n.IssRetido, " + _
                        "n.ItemListaServico, " + _
                        "sv.DescItemLista AS ItemListaServicoDescricao, " + _
                        "n.CodigoTributacaoMunicipio, " + _
                        "n.MunicipioPrestacaoServico, " + _
                        "n.MunicipioPrestacaoServicoCod, " + _
                        "n.PaisPrestacaoServico, " + _
                        "n.ExigibilidadeISS, " + _
                        "CASE " + _
                        "	WHEN n.ExigibilidadeIss = 1 THEN 'Exigível'  " + _
                        "	WHEN n.ExigibilidadeIss = 2 THEN 'Não incidência'  " + _
                        "	WHEN n.ExigibilidadeIss = 3 THEN 'Isenção'  " + _
                        "	WHEN n.ExigibilidadeIss = 4 THEN 'Exportação'  " + _
                        "	WHEN n.ExigibilidadeIss = 5 THEN 'Imunidade'  " + _
                        "	WHEN n.ExigibilidadeIss = 6 THEN 'Exigibilidade Suspensa por Decisão Judicial'  " + _
                        "	WHEN n.ExigibilidadeIss = 7 THEN 'Exigibilidade Suspensa por Processo Administrativo' " + _
                        "END AS ExigibilidadeIssString, " + _
                        "n.MunicipioIncidencia, " + _
                        "n.MunicipioIncidenciaCod, " + _
                        "n.NumeroProcesso, " + _
                        "n.RegimeEspecialTributacao, " + _
                        "CASE " + _
                        "	WHEN n.RegimeEspecialTributacao = 1 THEN 'Microempresa Municipal'  " + _
                        "	WHEN n.RegimeEspecialTributacao = 2 THEN 'Estimativa'  " + _
                        "	WHEN n.RegimeEspecialTributacao = 3 THEN 'Sociedade de Profissionais'  " + _
                        "	WHEN n.RegimeEspecialTributacao = 4 THEN 'Cooperativa'   " + _
                        "	WHEN n.RegimeEspecialTributacao = 5 THEN 'Microempresário Individual (MEI)'  " + _
                        "	WHEN n.RegimeEspecialTributacao = 6 THEN 'Microempresário e Empresa de Pequeno Porte (ME EPP)' " + _
                        "ELSE 'Outros' " + _
                        "END AS RegimeEspecialTributacaoString, " + _
                        "CASE " + _
                        "   WHEN n.OptanteSimplesNacional = 1 THEN 'S' " + _
                        "   ELSE 'N' " + _
                        "END AS SimplesNacional, " + _
                        "n.IncentivoFiscal, " + _
                        "n.PrestadorCpfCnpj, " + _
                        "n.PrestadorInscricaoMunicipal, " + _
                        "n.TomadorCpfCnpj, " + _
                        "n.TomadorRazaoSocial, " + _
                        "n.PrestadorInscricaoEstadual, " + _
                        "n.ValorLiquidoNfs, " + _
                        "n.Status, " + _
                        "n.ValorRecolher, " + _
                        "n.ValorIssRetido " + _
                         "FROM [dbo].[nfs_nota] n " + _
                        "INNER JOIN [dbo].[nfs_servicos] s ON n.ID = s.IdNfs " + _
                        "INNER JOIN [dbo].[nfs_log] log ON n.Status = log.NfsStatus AND n.ID = log.NfsID " + _
                        "LEFT JOIN [dbo].[web_tb_Servico] sv ON n.ItemListaServico = sv.SubItemLista AND sv.Exercicio = YEAR (n.Competencia) " + _
                        "WHERE log.BoletoNossoNumero = @nosso_numero " + _
                                  "AND log.NfsStatus = 3 "
            End If

            Dim dt As New DataSet
            Dim cmd As New SqlDataAdapter(strSQL, conn)
            ' nosso_numero is bound as an Int parameter and shared by both queries.
            cmd.SelectCommand.Parameters.Add("@nosso_numero", SqlDbType.Int).Value = nosso_numero
            cmd.Fill(dt)
            grid.DataSource = dt
            ' A DataTable's ToString returns its TableName, which Fill sets to "Table", so the
            ' grid binds to the first result set.
            grid.DataMember = dt.Tables(0).ToString
            grid.RowHeadersVisible = False

            ' Widths are assigned by position, following the SELECT order. For escrituração these
            ' are ID, NFNumero and NFSerie.
            grid.Columns(0).Width = 100
            grid.Columns(1).Width = 220
            grid.Columns(2).Width = 90


            ' Only the nota fiscal query has these wider columns here: DataEmissaoNfs at 3 and
            ' OutrasInformacoes at 4.
            If tipo = "NOTA FISCAL" Then
                grid.Columns(3).Width = 90
                grid.Columns(4).Width = 90

            End If


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no row has the given cpfcnpj and "" otherwise. A Nothing argument is
    ''' searched as the empty string.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        ' conn is opened only if closed, but the Finally always closes it, so a caller that had it
        ' open loses that state.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim vlr As Integer
        Try
            ' ExecuteScalar returns the count as Object, and the assignment converts it to Integer
            ' implicitly.
            vlr = cmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try
        If vlr = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Adds eleven columns to the passed table in the exact order BuscarEmissores supplies values
    ''' to Rows.Add, then returns the same table. Calling it twice on one table fails on duplicate
    ''' column names.
    ''' </summary>
    Public Function SetDataTable(ByVal dataTable As DataTable)
        dataTable.Columns.Add("CpfCnpj", GetType(System.String))
        dataTable.Columns.Add("RazaoSocial", GetType(System.String))
        dataTable.Columns.Add("id", GetType(System.Int32))
        dataTable.Columns.Add("data_geracao", GetType(System.DateTime))
        dataTable.Columns.Add("vencimento_guia", GetType(System.DateTime))
        dataTable.Columns.Add("valor", GetType(System.Decimal))
        dataTable.Columns.Add("nossonumero", GetType(System.String))
        dataTable.Columns.Add("tipo", GetType(System.String))
        dataTable.Columns.Add("ano_competencia", GetType(System.Int32))
        dataTable.Columns.Add("mes_competencia", GetType(System.Int32))
        dataTable.Columns.Add("data_estorno", GetType(System.DateTime))
        Return dataTable
    End Function

    Public Function BuscarEmissores(ByVal prestadorCpfCnpj As String, VenctoInicial As String, VenctoFinal As String)
        ' Lets the form process pending UI messages before the blocking query runs.
        Application.DoEvents()
        'Busca de notas
        Dim retorno As DataTable = BuscarEmissoresNota(prestadorCpfCnpj, VenctoInicial, VenctoFinal)

        Dim data_estorno As Date?
        Dim result As New DataTable
        result = SetDataTable(result)
        If (retorno.Rows.Count > 0) Then

            For Each registro As DataRow In retorno.Rows
                ' The source column is spelled data_extorno. A DBNull becomes Nothing so the row
                ' gets an empty estorno date.
                If Not IsDBNull(registro("data_extorno")) Then
                    data_estorno = registro("data_extorno")
                Else
                    data_estorno = Nothing
                End If

                ' Values go in as text, and the DataTable converts them to the types set in
                ' SetDataTable, for example the id text "15" becomes Int32 15. Text that does not
                ' convert throws here, uncaught.
                result.Rows.Add(registro("cpfcnpj").ToString(), registro("RazaoSocial").ToString(), registro("id").ToString(), _
                        registro("data_geracao").ToString(), registro("vencimento_guia").ToString(), registro("valor").ToString(), _
                        registro("nossonumero").ToString(), registro("tipo").ToString(), registro("ano_competencia").ToString(), registro("mes_competencia").ToString(), _
                        data_estorno)
            Next

        End If

        ' Only the DefaultView is sorted, so Rows keeps query order. Controls bound to the table
        ' read the view and show ascending due dates.
        result.DefaultView.Sort = "vencimento_guia"
        Return result
    End Function

    ''' <summary>
    ''' Returns the rows for one CPF/CNPJ. On any error it returns the empty table silently.
    ''' </summary>
    Public Function BuscarEmissoresNota(ByVal prestadorCpfCnpj As String, VenctoInicial As String, VenctoFinal As String)
        Dim retorno As New DataTable

        Try
            Dim cmd As New SqlDataAdapter("", conn)
            Dim strQuery As String = "select boleto.cpfcnpj,fiscal.razaosocial,boleto.id,boleto.data_geracao,boleto.vencimento_guia," +
                                     "boleto.valor,boleto.nossonumero,boleto.tipo,boleto.ano_competencia,boleto.mes_competencia,boleto.data_extorno from nfs_boleto as boleto " +
                                     "inner join tb_cadastro_fiscal as fiscal on boleto.cpfcnpj = fiscal.cpfcnpj " +
                                     "where boleto.cpfcnpj = @cpfcnpj"

            ' The range filter is added only when both bounds are given. With a single bound its
            ' parameter is still added below but is not referenced, so no date filter applies.
            If VenctoInicial <> "" And VenctoFinal <> "" Then
                strQuery += " and boleto.vencimento_guia BETWEEN @data_inicial and @data_final"
            End If

            cmd.SelectCommand.CommandText = strQuery
            cmd.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            If VenctoInicial <> "" Then
                ' The text is converted to a date when the command runs. Unparseable text raises
                ' an error that the catch turns into an empty result.
                cmd.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = VenctoInicial
            End If

            If VenctoFinal <> "" Then
                cmd.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = VenctoFinal
            End If

            cmd.Fill(retorno)
            ' Closes conn after the fill regardless of its earlier state, on both the success and
            ' the error path.
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try

        Return retorno
    End Function
End Class
