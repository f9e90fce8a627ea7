Imports System.Data.SqlClient
''' <summary>
''' Backs the slip screen by reading and writing the controls of FrmNfseBoletos through its default
''' instance, using the shared connection conn. AlimentaCadastroFiscal fills the issuer combo, whose
''' value is the issuer's cpfcnpj. BuscarEmissores gets that issuer's slips from BuscarEmissoresNota
''' and copies them into a table laid out by SetDataTable. CarregaDetalheBoleto lists the invoices
''' or bookkeeping entries linked to one slip's nosso numero. Most methods swallow database errors,
''' so a failure leaves the form unchanged or yields an empty table.
''' </summary>
Public Class dbNfseBoletos

    Sub Limpar()

        FrmNfseBoletos.TxtCpfCnpj.Text = ""
        FrmNfseBoletos.CmbCadFiscal.SelectedValue = -1
        FrmNfseBoletos.TxtDataIni.Text = ""
        FrmNfseBoletos.TxtDataFin.Text = ""

    End Sub
    Sub AlimentaCadastroFiscal()

        Try
            ' Only issuers flagged notaeletronica = 'Sim' are listed, sorted by company name;
            ' SelectedValue then holds the cpfcnpj string.
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet

            da.Fill(ds)
            FrmNfseBoletos.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNfseBoletos.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNfseBoletos.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' tipo must match one of the two literals exactly, accents included; any other value leaves
    ''' sql empty, so Fill throws, the catch swallows it and the grid keeps its old contents.
    ''' </summary>
    Sub CarregaDetalheBoleto(ByVal grid As DataGridView, ByVal nosso_numero As Integer, ByVal tipo As String)
        Try
            Dim sql = ""
            If tipo = "ESCRITURAÇÃO" Then
                ' Only entries with a log row carrying this nosso numero come back; DISTINCT keeps
                ' one row per entry when several log rows match.
                sql = "SELECT DISTINCT e.ID, e.NFNumero, e.NFSerie, e.NFDataEmissao, e.DataEscrituracao, e.DataVencimento, e.Tipo FROM web_tb_Escrituracao e LEFT JOIN web_tb_EscrituracaoLogs el ON el.IDEscrituracao = e.ID WHERE el.BoletoNossoNumero = @nosso_numero"
            End If
            If tipo = "NOTA FISCAL" Then
                ' Only log rows with status 3 that also match the note's current status count.
                ' DISTINCT collapses the repeats caused by one note having several nfs_servicos
                ' rows. The service description is taken from the year of the note's Competencia.
                sql = "SELECT DISTINCT n.ID, n.NumeroNfs, n.CodigoVerificacao, n.DataEmissaoNfs, n.OutrasInformacoes, n.ValorIss, n.Competencia, n.ValorServicos, n.IssRetido, n.ItemListaServico, sv.DescItemLista AS ItemListaServicoDescricao, n.CodigoTributacaoMunicipio, n.MunicipioPrestacaoServico, n.MunicipioPrestacaoServicoCod, n.PaisPrestacaoServico, n.ExigibilidadeISS, CASE WHEN n.ExigibilidadeIss = 1 THEN 'Exigível' WHEN n.ExigibilidadeIss = 2 THEN 'Não incidência' WHEN n.ExigibilidadeIss = 3 THEN 'Isenção' WHEN n.ExigibilidadeIss = 4 THEN 'Exportação' WHEN n.ExigibilidadeIss = 5 THEN 'Imunidade' WHEN n.ExigibilidadeIss = 6 THEN 'Exigibilidade Suspensa por Decisão Judicial' WHEN n.ExigibilidadeIss = 7 THEN 'Exigibilidade Suspensa por Processo Administrativo' END AS ExigibilidadeIssString, n.MunicipioIncidencia, n.MunicipioIncidenciaCod, n.NumeroProcesso, n.RegimeEspecialTributacao, CASE WHEN n.RegimeEspecialTributacao = 1 THEN 'Microempresa Municipal' WHEN n.RegimeEspecialTributacao = 2 THEN 'Estimativa' WHEN n.RegimeEspecialTributacao = 3 THEN 'Sociedade de Profissionais' WHEN n.RegimeEspecialTributacao = 4 THEN 'Cooperativa' WHEN n.RegimeEspecialTributacao = 5 THEN 'Microempresário Individual (MEI)' WHEN n.RegimeEspecialTributacao = 6 THEN 'Microempresário e Empresa de Pequeno Porte (ME EPP)' ELSE 'Outros' END AS RegimeEspecialTributacaoString, CASE WHEN n.OptanteSimplesNacional = 1 THEN 'S' ELSE 'N' END AS SimplesNacional, n.IncentivoFiscal, n.PrestadorCpfCnpj, n.PrestadorInscricaoMunicipal, n.TomadorCpfCnpj, n.TomadorRazaoSocial, n.PrestadorInscricaoEstadual, n.ValorLiquidoNfs, n.Status, n.ValorRecolher, n.ValorIssRetido FROM [dbo].[nfs_nota] n INNER JOIN [dbo].[nfs_servicos] s ON n.ID = s.IdNfs INNER JOIN [dbo].[nfs_log] log ON n.Status = log.NfsStatus AND n.ID = log.NfsID LEFT JOIN [dbo].[web_tb_Servico] sv ON n.ItemListaServico = sv.SubItemLista AND sv.Exercicio = YEAR (n.Competencia) WHERE log.BoletoNossoNumero = @nosso_numero AND log.NfsStatus = 3 "
            End If

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@nosso_numero", SqlDbType.Int).Value = nosso_numero
            da.Fill(ds)

            ' Widths are set by column position, so they follow each query's SELECT order; columns
            ' 3 and 4 exist only in the invoice query's width rule.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.RowHeadersVisible = False
            grid.Columns(0).Width = 100
            grid.Columns(1).Width = 220
            grid.Columns(2).Width = 90
            If tipo = "NOTA FISCAL" Then
                grid.Columns(3).Width = 90
                grid.Columns(4).Width = 90
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Returns the text "Erro" when no tb_cadastro_fiscal row has this cpfcnpj and an empty string
    ''' otherwise; a Nothing argument is searched as an empty string. The connection is closed
    ''' afterwards even if it was already open on entry.
    ''' </summary>
    Function BuscaCadastroFiscal(cpfcnpj As String)

        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim retorno As Integer
        Try
            retorno = cmd.ExecuteScalar
        Finally
            conn.Close()
        End Try
        If retorno = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Column order matters: BuscarEmissores adds rows by position, so a new column must be added
    ''' here and in its Rows.Add call in the same place. Calling this twice on one table throws on
    ''' the duplicate names.
    ''' </summary>
    Function SetDataTable(dataTable As DataTable)
        dataTable.Columns.Add("CpfCnpj", GetType(String))
        dataTable.Columns.Add("RazaoSocial", GetType(String))
        dataTable.Columns.Add("id", GetType(Integer))
        dataTable.Columns.Add("data_geracao", GetType(Date))
        dataTable.Columns.Add("vencimento_guia", GetType(Date))
        dataTable.Columns.Add("valor", GetType(Decimal))
        dataTable.Columns.Add("nossonumero", GetType(String))
        dataTable.Columns.Add("tipo", GetType(String))
        dataTable.Columns.Add("ano_competencia", GetType(Integer))
        dataTable.Columns.Add("mes_competencia", GetType(Integer))
        dataTable.Columns.Add("data_estorno", GetType(Date))
        Return dataTable
    End Function

    ''' <summary>
    ''' DoEvents lets pending UI messages run before the blocking query. Values are passed as text
    ''' and converted back to each column's type when the row is added.
    ''' </summary>
    Function BuscarEmissores(ByVal prestadorCpfCnpj As String, ByVal VenctoInicial As String, ByVal VenctoFinal As String)


        Application.DoEvents()
        Dim _dataTable = CType(BuscarEmissoresNota(prestadorCpfCnpj, VenctoInicial, VenctoFinal), DataTable)

        Dim dtr As New DataTable
        dtr = CType(SetDataTable(dtr), DataTable)
        If _dataTable.Rows.Count > 0 Then
            Dim data_estorno As Date?
            For Each row As DataRow In _dataTable.Rows
                ' The source column is spelled data_extorno; DBNull becomes Nothing so the
                ' reversal date stays empty.
                If IsDBNull(row("data_extorno")) = False Then
                    data_estorno = row("data_extorno")
                Else
                    data_estorno = Nothing
                End If

                dtr.Rows.Add(row("cpfcnpj").ToString(), row("RazaoSocial").ToString(), row("id").ToString, row("data_geracao").ToString, row("vencimento_guia").ToString, row("valor").ToString, row("nossonumero").ToString, row("tipo").ToString, row("ano_competencia").ToString, row("mes_competencia").ToString, data_estorno)
            Next
        End If
        ' Only the default view is sorted by due date; dtr.Rows keeps query order.
        dtr.DefaultView.Sort = "vencimento_guia"
        Return dtr
    End Function

    Function BuscarEmissoresNota(ByVal prestadorCpfCnpj As String, ByVal VenctoInicial As String, ByVal VenctoFinal As String)

        Dim dtr As New DataTable

        Try
            Dim sql As New SqlClient.SqlDataAdapter("", conn)
            Dim sql_texto As String
            sql_texto = "select boleto.cpfcnpj,fiscal.razaosocial,boleto.id,boleto.data_geracao,boleto.vencimento_guia,boleto.valor,boleto.nossonumero,boleto.tipo,boleto.ano_competencia,boleto.mes_competencia,boleto.data_extorno from nfs_boleto as boleto inner join tb_cadastro_fiscal as fiscal on boleto.cpfcnpj = fiscal.cpfcnpj where boleto.cpfcnpj = @cpfcnpj"

            ' The date range applies only when both bounds are filled; with one bound empty, all
            ' of the issuer's slips are returned even though that bound's parameter is still
            ' added.
            If VenctoInicial <> "" And VenctoFinal <> "" Then
                sql_texto = sql_texto & " and boleto.vencimento_guia BETWEEN @data_inicial and @data_final"
            End If


            sql.SelectCommand.CommandText = sql_texto
            sql.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            If VenctoInicial <> "" Then
                ' The text is converted to a date when the command runs; text that can't be
                ' converted throws, and the catch returns an empty table.
                sql.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = VenctoInicial
            End If
            If VenctoFinal <> "" Then
                sql.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = VenctoFinal
            End If

            sql.Fill(dtr)
            ' Closed on both paths so the shared connection is left closed for the next caller.
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try

        Return dtr

    End Function


End Class
