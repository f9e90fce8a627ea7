' Queries issued debt notifications from SQL Server, shows them in two DataGridViews, and feeds
' the summary rows into a Stimulsoft report that can be previewed or exported to PDF. Consultar
' returns one summary row per notification group for a date range. ConsultarDetalhe returns the
' debt items of one chosen notification, keyed by values taken from a Consultar row. The
' ConfigurarGrid methods bind a table and set column titles through SetCol and OcultarSeExiste.
' ExportarPdf and VisualizarRelatorio find the .mrt template with CaminhoRelatorio and register a
' dataset built by MontarDataSetRelatorio from a Consultar-shaped table. The class uses conn,
' wk_caminho_rel, rel_caminho, WkCodUsuario and WkUsuario but declares none of them.
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Export
Imports System.IO

Public Class dbConsultaNotificacaoEmitida

    ''' <summary>
    ''' Returns one row per notification, contributor and debt system, leaving out reversed
    ''' notifications (data_estorno set). Both dates are inclusive whole days.
    ''' </summary>
    Public Function Consultar(ByVal dataInicial As Date, _
                              ByVal dataFinal As Date) As DataTable

        Dim dt As New DataTable()

        ' A debt counts as paid only when its financial record has valor_pago > 0 and a pagamento
        ' date, and a debt with no matching record counts as unpaid. Example: 3 debts of which 1
        ' is paid gives qtd_pagos = 1, neither 0 nor COUNT(*), so situacao_pagamento is 'Parcial'.
        ' valor_notificado uses valor_sugerido and falls back to valor, then 0. Debts of one
        ' notification from two systems produce two rows, because s.descricao and d.sistema are in
        ' the GROUP BY.
        Dim sql As String _
            = "SELECT " _
            & "  d.ano_notificacao, " _
            & "  d.numero_notificacao, " _
            & "  d.contribuinte, " _
            & "  ISNULL(c.nome,'') AS nome_contribuinte, " _
            & "  ISNULL(s.descricao, CAST(d.sistema AS VARCHAR(20))) AS origem_debito, " _
            & "  MAX(n.data_geracao) AS data_geracao, " _
            & "  COUNT(*) AS qtd_debitos, " _
            & "  SUM(CASE WHEN ISNULL(f.valor_pago,0) > 0 AND f.pagamento IS NOT NULL THEN 1 ELSE 0 END) AS qtd_pagos, " _
            & "  SUM(CASE WHEN f.data_parcelamento IS NOT NULL THEN 1 ELSE 0 END) AS qtd_parcelados, " _
            & "  SUM(ISNULL(d.valor_sugerido, ISNULL(d.valor,0))) AS valor_notificado, " _
            & "  SUM(ISNULL(f.valor_pago,0)) AS valor_pago, " _
            & "  CASE " _
            & "    WHEN SUM(CASE WHEN ISNULL(f.valor_pago,0) > 0 AND f.pagamento IS NOT NULL THEN 1 ELSE 0 END) = 0 THEN 'Não' " _
            & "    WHEN SUM(CASE WHEN ISNULL(f.valor_pago,0) > 0 AND f.pagamento IS NOT NULL THEN 1 ELSE 0 END) = COUNT(*) THEN 'Pago' " _
            & "    ELSE 'Parcial' " _
            & "  END AS situacao_pagamento, " _
            & "  CASE " _
            & "    WHEN SUM(CASE WHEN f.data_parcelamento IS NOT NULL THEN 1 ELSE 0 END) = 0 THEN 'Não' " _
            & "    WHEN SUM(CASE WHEN f.data_parcelamento IS NOT NULL THEN 1 ELSE 0 END) = COUNT(*) THEN 'Parcelado' " _
            & "    ELSE 'Parcial' " _
            & "  END AS situacao_parcelamento, " _
            & "  MAX(CASE WHEN ISNULL(f.valor_pago,0) > 0 AND f.pagamento IS NOT NULL THEN f.pagamento END) AS data_pagamento, " _
            & "  MAX(f.data_parcelamento) AS data_parcelamento, " _
            & "  MAX(d.id_notificacao) AS id_notificacao " _
            & "FROM tb_notificacao n " _
            & "INNER JOIN tb_notificacao_debitos_det d " _
            & "ON d.id_notificacao = n.id " _
            & "LEFT JOIN tb_cadastro_financeiro f ON " _
            & "  f.sistema = d.sistema " _
            & "AND f.seqsistema = d.seqsistema " _
            & "AND f.ano = d.ano AND " _
            & "  f.mes = d.mes " _
            & "AND f.parcela = d.parcela " _
            & "AND f.cddivida = d.cddivida " _
            & "AND f.cdsubdivida = d.cdsubdivida " _
            & "LEFT JOIN tb_contribuinte c ON " _
            & "c.codigo = d.contribuinte " _
            & "LEFT JOIN tb_sistemas s ON " _
            & "s.codigo = d.sistema " _
            & "WHERE n.data_estorno IS NULL " _
            & "  AND n.data_geracao >= @data_ini " _
            & "  AND n.data_geracao < DATEADD(DAY, 1, @data_fin) " _
            & "GROUP BY " _
            & "d.ano_notificacao, " _
            & "d.numero_notificacao, " _
            & "d.contribuinte, " _
            & "c.nome, " _
            & "s.descricao, " _
            & "d.sistema " _
            & "ORDER BY d.ano_notificacao DESC, d.numero_notificacao DESC"

        ' SqlDataAdapter.Fill opens conn if it is closed and returns it to that state afterwards.
        Dim objcmd As New SqlCommand(sql, conn)
        objcmd.CommandTimeout = 180
        ' .Date drops the time part. With dataInicial 01/03 14:00 and dataFinal 31/03, the filter
        ' takes data_geracao from 01/03 00:00 up to, but not including, 01/04 00:00.
        objcmd.Parameters.Add("@data_ini", SqlDbType.Date).Value = dataInicial.Date
        objcmd.Parameters.Add("@data_fin", SqlDbType.Date).Value = dataFinal.Date

        Dim da As New SqlDataAdapter(objcmd)
        da.Fill(dt)

        Return dt
    End Function

    ''' <summary>
    ''' All three keys must match, so pass the id_notificacao, ano_notificacao and
    ''' numero_notificacao of the selected Consultar row. Unlike Consultar, this query filters
    ''' neither by system nor by data_estorno, so it returns every item of the notification.
    ''' </summary>
    Public Function ConsultarDetalhe(ByVal idNotificacao As Long, _
                                     ByVal anoNotificacao As Integer, _
                                     ByVal numeroNotificacao As Long) As DataTable

        Dim dt As New DataTable()

        ' Here valor_sugerido becomes 0 when null and does not fall back to valor. A debt with
        ' valor 100 and no suggested value therefore adds 100 to the summary's valor_notificado
        ' but shows 0 in this column.
        Dim sql As String _
            = "SELECT " _
            & "  d.sistema, " _
            & "  ISNULL(s.descricao, CAST(d.sistema AS VARCHAR(20))) AS origem_debito, " _
            & "  d.seqsistema, " _
            & "  d.ano, " _
            & "  d.mes, " _
            & "  d.parcela, " _
            & "  d.cddivida, " _
            & "  d.cdsubdivida, " _
            & "  d.vencimento, " _
            & "  ISNULL(d.valor,0) AS valor_original, " _
            & "  ISNULL(d.valor_sugerido,0) AS valor_sugerido, " _
            & "  ISNULL(f.valor_pago,0) AS valor_pago, " _
            & "  f.pagamento AS data_pagamento, " _
            & "  f.data_parcelamento, " _
            & "  CASE WHEN ISNULL(f.valor_pago,0) > 0 AND f.pagamento IS NOT NULL THEN 'Sim' ELSE 'Não' END AS pago, " _
            & "  CASE WHEN f.data_parcelamento IS NOT NULL THEN 'Sim' ELSE 'Não' END AS parcelado " _
            & "FROM tb_notificacao_debitos_det d " _
            & "LEFT JOIN tb_cadastro_financeiro f ON " _
            & "  f.sistema = d.sistema " _
            & "AND f.seqsistema = d.seqsistema " _
            & "AND f.ano = d.ano AND " _
            & "  f.mes = d.mes " _
            & "AND f.parcela = d.parcela " _
            & "AND f.cddivida = d.cddivida " _
            & "AND f.cdsubdivida = d.cdsubdivida " _
            & "LEFT JOIN tb_sistemas s ON " _
            & "s.codigo = d.sistema " _
            & "WHERE d.id_notificacao = @id_notificacao " _
            & "  AND d.ano_notificacao = @ano_notificacao " _
            & "  AND d.numero_notificacao = @numero_notificacao " _
            & "ORDER BY d.ano, d.mes, d.parcela, d.cddivida, d.cdsubdivida"

        Dim objcmd As New SqlCommand(sql, conn)
        objcmd.CommandTimeout = 120
        objcmd.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = idNotificacao
        objcmd.Parameters.Add("@ano_notificacao", SqlDbType.Int).Value = anoNotificacao
        objcmd.Parameters.Add("@numero_notificacao", SqlDbType.BigInt).Value = numeroNotificacao

        Dim da As New SqlDataAdapter(objcmd)
        da.Fill(dt)

        Return dt
    End Function

    ''' <summary>
    ''' Binds the Consultar table and gives its columns fixed titles and widths. The grid is
    ''' read-only and allows a single full-row selection.
    ''' </summary>
    Public Sub ConfigurarGridPrincipal(ByVal grid As DataGridView, _
                                       ByVal dt As DataTable)

        grid.DataSource = Nothing
        grid.Columns.Clear()
        grid.DataSource = dt

        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.ReadOnly = True
        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grid.MultiSelect = False
        grid.RowHeadersVisible = False
        ' With None, the widths that SetCol assigns are kept instead of being recalculated.
        grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

        Call SetCol(grid, "ano_notificacao", "Ano", 60)
        Call SetCol(grid, "numero_notificacao", "Número", 80)
        Call SetCol(grid, "contribuinte", "Contribuinte", 90)
        Call SetCol(grid, "nome_contribuinte", "Nome", 220)
        Call SetCol(grid, "origem_debito", "Origem do Débito", 120)
        Call SetCol(grid, "data_geracao", "Data Geração", 110)
        Call SetCol(grid, "qtd_debitos", "Qtd Débitos", 80)
        Call SetCol(grid, "situacao_pagamento", "Pagamento", 90)
        Call SetCol(grid, "situacao_parcelamento", "Parcelamento", 100)
        Call SetCol(grid, "valor_notificado", "Valor Notificado", 110, "n2")
        Call SetCol(grid, "valor_pago", "Valor Pago", 100, "n2")
        Call SetCol(grid, "data_pagamento", "Data Pagamento", 110)
        Call SetCol(grid, "data_parcelamento", "Data Parcelamento", 120)

        ' The counts and the id stay in the bound table and are only hidden. id_notificacao is
        ' still readable from the row for ConsultarDetalhe.
        Call OcultarSeExiste(grid, "qtd_pagos")
        Call OcultarSeExiste(grid, "qtd_parcelados")
        Call OcultarSeExiste(grid, "id_notificacao")

    End Sub

    ''' <summary>
    ''' Same binding steps as the main grid, but AutoSizeColumnsMode is left as the grid already has
    ''' it.
    ''' </summary>
    Public Sub ConfigurarGridDetalhe(ByVal grid As DataGridView, _
                                     ByVal dt As DataTable)

        grid.DataSource = Nothing
        grid.Columns.Clear()
        grid.DataSource = dt

        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.ReadOnly = True
        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grid.MultiSelect = False
        grid.RowHeadersVisible = False

        Call SetCol(grid, "sistema", "Sist.", 45)
        Call SetCol(grid, "origem_debito", "Origem", 100)
        Call SetCol(grid, "seqsistema", "Cadastro", 110)
        Call SetCol(grid, "ano", "Ano", 50)
        Call SetCol(grid, "mes", "Mês", 45)
        Call SetCol(grid, "parcela", "Parc.", 45)
        Call SetCol(grid, "cddivida", "Dívida", 55)
        Call SetCol(grid, "cdsubdivida", "Sub", 45)
        Call SetCol(grid, "vencimento", "Vencimento", 90)
        Call SetCol(grid, "valor_original", "Valor Orig.", 90, "n2")
        Call SetCol(grid, "valor_sugerido", "Valor Sugerido", 100, "n2")
        Call SetCol(grid, "valor_pago", "Valor Pago", 90, "n2")
        Call SetCol(grid, "data_pagamento", "Pagamento", 90)
        Call SetCol(grid, "data_parcelamento", "Parcelamento", 90)
        Call SetCol(grid, "pago", "Pago?", 55)
        Call SetCol(grid, "parcelado", "Parcelado?", 75)

    End Sub

    ''' <summary>
    ''' Any column not in the grid is skipped silently, so a renamed SQL alias just leaves that
    ''' column with its default header. A non-empty formato such as "n2" sets that format and
    ''' right-aligns the cells.
    ''' </summary>
    Private Sub SetCol(ByVal grid As DataGridView, _
                       ByVal nome As String, _
                       ByVal titulo As String, _
                       ByVal largura As Integer, _
                       Optional ByVal formato As String = "")

        If Not grid.Columns.Contains(nome) Then Exit Sub

        With grid.Columns(nome)
            .HeaderText = titulo
            .Width = largura
            .Visible = True

            If formato <> "" Then
                .DefaultCellStyle.Format = formato
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End With

    End Sub

    ''' <summary>
    ''' Missing columns are ignored, as in SetCol.
    ''' </summary>
    Private Sub OcultarSeExiste(ByVal grid As DataGridView, _
                                ByVal nome As String)

        If grid.Columns.Contains(nome) Then
            grid.Columns(nome).Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Copies the Consultar table into a fixed, typed shape for the report. The source must contain
    ''' every column read below. ano_notificacao, numero_notificacao and contribuinte must not be
    ''' DBNull, because Convert.ToInt32 and Convert.ToInt64 throw on it, while Convert.ToString
    ''' turns DBNull into "".
    ''' </summary>
    Public Function MontarDataSetRelatorio(ByVal dtOrigem As DataTable) As DataSet

        Dim ds As New DataSet("consulta")
        Dim dtRel As DataTable = ds.Tables.Add("tabela")

        dtRel.Columns.Add("Ano", GetType(Integer))
        dtRel.Columns.Add("Numero", GetType(Long))
        dtRel.Columns.Add("Contribuinte", GetType(Long))
        dtRel.Columns.Add("Nome", GetType(String))
        dtRel.Columns.Add("Origem", GetType(String))
        dtRel.Columns.Add("DataGeracao", GetType(String))
        dtRel.Columns.Add("Pagamento", GetType(String))
        dtRel.Columns.Add("Parcelamento", GetType(String))
        dtRel.Columns.Add("ValorNotificado", GetType(Decimal))
        dtRel.Columns.Add("ValorPago", GetType(Decimal))

        For Each dr As DataRow In dtOrigem.Rows
            Dim newDr As DataRow = dtRel.NewRow()
            newDr("Ano") = Convert.ToInt32(dr("ano_notificacao"))
            newDr("Numero") = Convert.ToInt64(dr("numero_notificacao"))
            newDr("Contribuinte") = Convert.ToInt64(dr("contribuinte"))
            newDr("Nome") = Convert.ToString(dr("nome_contribuinte"))
            newDr("Origem") = Convert.ToString(dr("origem_debito"))

            ' The date becomes text in dd/MM/yyyy, or "" when null, so the report receives it
            ' already formatted.
            If IsDBNull(dr("data_geracao")) Then
                newDr("DataGeracao") = ""
            Else
                newDr("DataGeracao") = Convert.ToDateTime(dr("data_geracao")).ToString("dd/MM/yyyy")
            End If

            newDr("Pagamento") = Convert.ToString(dr("situacao_pagamento"))
            newDr("Parcelamento") = Convert.ToString(dr("situacao_parcelamento"))

            ' Null totals become 0 so the Decimal columns always hold a number.
            newDr("ValorNotificado") = If(IsDBNull(dr("valor_notificado")), 0D, Convert.ToDecimal(dr("valor_notificado")))
            newDr("ValorPago") = If(IsDBNull(dr("valor_pago")), 0D, Convert.ToDecimal(dr("valor_pago")))

            dtRel.Rows.Add(newDr)
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Returns the first candidate path that exists, checked in this order: the folder in
    ''' wk_caminho_rel (when it is set), a relatorios subfolder of the startup folder, then the
    ''' startup folder itself. Returns "" when none exists, and both report methods treat that as an
    ''' error.
    ''' </summary>
    Public Function CaminhoRelatorio() As String
        Dim relName As String = "rel_consulta_notificacao_emitida.mrt"
        Dim candidatos As New List(Of String)

        If Not String.IsNullOrEmpty(wk_caminho_rel) Then
            candidatos.Add(Path.Combine(wk_caminho_rel, relName))
        End If

        candidatos.Add(Path.Combine(Application.StartupPath, "relatorios", relName))
        candidatos.Add(Path.Combine(Application.StartupPath, relName))

        For Each item As String In candidatos
            If File.Exists(item) Then
                Return item
            End If
        Next

        Return ""
    End Function


    ''' <summary>
    ''' Builds the report from the template and writes it as a PDF to caminhoPdf. The Using block
    ''' disposes the report after the export.
    ''' </summary>
    Public Sub ExportarPdf(ByVal dtOrigem As DataTable, _
                           ByVal dataIni As String, _
                           ByVal dataFin As String, _
                           ByVal total As String, _
                           ByVal valorPago As String, _
                           ByVal caminhoPdf As String)

        Dim reportFile As String = CaminhoRelatorio()
        If reportFile = "" Then
            Throw New Exception("Arquivo de relatório não encontrado: rel_consulta_notificacao_emitida.mrt")
        End If

        Using rel As New StiReport()
        rel.Load(reportFile)
        ' Removes the connections stored in the template. A connection named fonte_dados is added
        ' back only when rel_caminho holds a connection string.
        rel.Dictionary.Databases.Clear()

        If Not String.IsNullOrEmpty(rel_caminho) Then
            rel.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        End If

        ' The variable values come in as already formatted strings, and usuario is built as
        ' code-hyphen-name.
        rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        rel.Dictionary.Variables("dtini").Value = dataIni
        rel.Dictionary.Variables("dtfin").Value = dataFin
        rel.Dictionary.Variables("total").Value = total
        rel.Dictionary.Variables("valor_pago").Value = valorPago

        Dim dsRel As DataSet = MontarDataSetRelatorio(dtOrigem)
        ' RegData registers the dataset under fonte_dados_consulta. Synchronize then updates the
        ' report dictionary to match it, and this must happen before Compile.
        rel.RegData("fonte_dados_consulta", dsRel)
        rel.Dictionary.Synchronize()
        rel.Compile()
        ' Render(False) renders without showing a progress window, which the export needs before
        ' it can write the file.
        rel.Render(False)

        Dim exportService As New StiPdfExportService()
        exportService.ExportPdf(rel, caminhoPdf)

        End Using
    End Sub

    ''' <summary>
    ''' Prepares the report exactly as ExportarPdf does, but opens it in the viewer with Show
    ''' instead of writing a file.
    ''' </summary>
    Public Sub VisualizarRelatorio(ByVal dtOrigem As DataTable, _
                                   ByVal dataIni As String, _
                                   ByVal dataFin As String, _
                                   ByVal total As String, _
                                   ByVal valorPago As String)

        Dim reportFile As String = CaminhoRelatorio()
        If reportFile = "" Then
            Throw New Exception("Arquivo de relatório não encontrado: rel_consulta_notificacao_emitida.mrt")
        End If

        Dim rel As New StiReport()
        rel.Load(reportFile)
        rel.Dictionary.Databases.Clear()

        If Not String.IsNullOrEmpty(rel_caminho) Then
            rel.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        End If

        rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        rel.Dictionary.Variables("dtini").Value = dataIni
        rel.Dictionary.Variables("dtfin").Value = dataFin
        rel.Dictionary.Variables("total").Value = total
        rel.Dictionary.Variables("valor_pago").Value = valorPago

        Dim dsRel As DataSet = MontarDataSetRelatorio(dtOrigem)
        rel.RegData("fonte_dados_consulta", dsRel)
        rel.Dictionary.Synchronize()
        rel.Compile()
        ' Show renders the report itself, so no separate Render call comes before it.
        rel.Show()
    End Sub

End Class
