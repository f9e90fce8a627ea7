''' <summary>
''' Form for looking up imported bank return files. Button1 fills DtGrid with files imported between
''' the two dates, for the chosen kind of file. Button2 prints the file in the current row: it
''' builds the report's SQL here and gets the record totals from objConsultaImportacao.
''' </summary>
Public Class FrmConsultaImportacao
    ''' <summary>
    ''' Created in the constructor before InitializeComponent runs, so both click handlers can rely
    ''' on it being set.
    ''' </summary>
    Protected objConsultaImportacao As dbConsultaImportacao

    ' Kind of file the grid was last filled with by Button1; Nothing until the first fill.
    Private wopcaoGrid As String = Nothing

    Public Sub New()
        objConsultaImportacao = New dbConsultaImportacao
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim wopcao As String = ""

        ' "A" selects automatic-debit files and an empty string selects cashier payments; Button2
        ' uses the value kept here for the rows now in the grid.
        If RaDebito.Checked = True Then
            wopcao = "A"
        Else
            wopcao = ""
        End If

        ' Both dates are passed as strings built from the Date part only, so the time of day is
        ' dropped and the text follows the current culture's date format.
        objConsultaImportacao.AlimentaGrid(DtGrid, CStr(TxtDataInicial.Value.Date), CStr(TxtDataFinal.Value.Date), wopcao)
        wopcaoGrid = wopcao
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim id As Double = 0
        Dim wopcao As String = ""
        Dim wtotalarquivo As Decimal = 0
        Dim wnaoimportado As Decimal = 0
        Dim wduplicado As Decimal = 0
        Dim wimportado As Decimal = 0

        If RaDebito.Checked = True Then
            wopcao = "A"
        Else
            wopcao = ""
        End If

        If wopcaoGrid IsNot Nothing Then
            wopcao = wopcaoGrid
        End If

        ' AllowUserToAddRows is False, so there is no blank new-row line and the count is of data
        ' rows only.
        If DtGrid.Rows.Count > 0 Then
            ' The first column of the grid row is taken as the header id that keys the totals and
            ' the report query.
            id = DtGrid.CurrentRow.Cells(0).Value

            wtotalarquivo = objConsultaImportacao.SomaTotal(id)
            wnaoimportado = objConsultaImportacao.SomaNaoIportado(id)
            wduplicado = objConsultaImportacao.SomaDuplicado(id)

            ' The imported total is derived rather than queried. For example, a total of 100 with
            ' 7 not imported and 3 duplicated gives 90.
            wimportado = wtotalarquivo - (wnaoimportado + wduplicado)

            Dim report As New Stimulsoft.Report.StiReport
            Dim sql As String = ""

            If wopcao = "" Then

                ' The LEFT JOINs keep every detail row even when it has no user or no non-imported
                ' match. The query ends in the WHERE on id, so the filters below can simply append
                ' "and" clauses.
                sql = "SELECT tb_importa_baixa_header.id, tb_importa_baixa_header.tipo_arquivo, tb_importa_baixa_header.convenio, tb_importa_baixa_header.nome_arquivo, tb_importa_baixa_header.data_importacao, tb_importa_baixa_header.usuario, tb_importa_baixa_detalhes.id_header, tb_importa_baixa_detalhes.codigo_banco, tb_importa_baixa_detalhes.tipo_registro, tb_importa_baixa_detalhes.agencia_arrecadadora, tb_importa_baixa_detalhes.sequencia_registro, tb_importa_baixa_detalhes.data_pagamento, tb_importa_baixa_detalhes.data_credito, tb_importa_baixa_detalhes.valor_recebido, tb_importa_baixa_detalhes.valor_tarifa, tb_importa_baixa_detalhes.retorno_barra, tb_importa_baixa_detalhes.importado, tb_importa_baixa_detalhes.observacoes, tb_usuario.usuario AS wuser, tb_importa_baixa_detalhes.id AS id_detalhes, tb_importa_naoimportado.sistema, tb_importa_naoimportado.seqsistema, tb_importa_naoimportado.ano, tb_importa_naoimportado.mes, tb_importa_naoimportado.parcela, tb_importa_naoimportado.cddivida, tb_importa_naoimportado.cdsubdivida, tb_importa_naoimportado.valor, tb_importa_naoimportado.valor_pago FROM tb_importa_baixa_header INNER JOIN tb_importa_baixa_detalhes ON tb_importa_baixa_header.id = tb_importa_baixa_detalhes.id_header LEFT JOIN tb_usuario ON tb_importa_baixa_header.usuario = tb_usuario.id LEFT JOIN tb_importa_naoimportado ON tb_importa_baixa_detalhes.id_header = tb_importa_naoimportado.id_header AND tb_importa_baixa_detalhes.id = tb_importa_naoimportado.id_detalhes WHERE tb_importa_baixa_header.id = " & id

                report.Load(CadSis.wk_caminho_rel & "\rel_importacoes_baixa.mrt")

                ' After Delete clears the selection the text is empty, so that filter is left out.
                If CmbImportado.Text <> "" Then
                    sql &= " and tb_importa_baixa_detalhes.importado = '" & CmbImportado.Text & "'"
                End If

                If CmbObservacoes.Text <> "" Then
                    ' Only the first 7 characters are compared on both sides. For example, "Consta
                    ' Pagamento no dia" becomes "Consta ", which matches any remark with that
                    ' prefix.
                    sql &= " and SUBSTRING(tb_importa_baixa_detalhes.observacoes,1,7) = '" & Mid(CmbObservacoes.Text, 1, 7) & "'"
                End If
            Else
                ' The debit branch adds no combo filters; RaDebito_CheckedChanged disables
                ' GrParametros to match.
                sql = "SELECT tb_debitoautomatico_header_retorno.id, tb_debitoautomatico_header_retorno.codigo_convenio, tb_debitoautomatico_header_retorno.codigo_banco, tb_debitoautomatico_header_retorno.data_geracao, tb_debitoautomatico_header_retorno.nome_arquivo, tb_debitoautomatico_header_retorno.usuario, tb_debitoautomatico_header_retorno.data_importacao, tb_debitoautomatico_header_retorno.sequencial, tb_debitoautomatico_retorno.sequencia, tb_debitoautomatico_retorno.codigo_registro, tb_debitoautomatico_retorno.cliente, tb_debitoautomatico_retorno.ag_debito, tb_debitoautomatico_retorno.cliente_banco, tb_debitoautomatico_retorno.dt_debito, tb_debitoautomatico_retorno.valor, tb_debitoautomatico_retorno.retorno, tb_debitoautomatico_retorno.uso_empresa, tb_debitoautomatico_retorno.observacao, tb_debitoautomatico_header_retorno.versao_layout, tb_debitoautomatico_retorno.valor_pago FROM tb_debitoautomatico_header_retorno LEFT JOIN tb_debitoautomatico_retorno ON tb_debitoautomatico_header_retorno.id = tb_debitoautomatico_retorno.id_header_retorno WHERE tb_debitoautomatico_header_retorno.id = " & id

                report.Load(CadSis.wk_caminho_rel & "\rel_importacoes_debitoauto.mrt")
            End If

            ' Both templates must contain a band named DataBand1 whose data source is an SQL
            ' source, since its SqlCommand is replaced below.
            Dim databand As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
            Dim sqlsource As Stimulsoft.Report.Dictionary.StiSqlSource = databand.DataSource

            ' Removes the template's own connections and adds a single one named fonte_dados,
            ' using CadSis.rel_caminho as its connection string.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

            ' Only the cashier template receives the four totals; the debit template gets just the
            ' usuario variable.
            If wopcao = "" Then
                report.Dictionary.Variables("wtotalarquivo").Value = CStr(wtotalarquivo)
                report.Dictionary.Variables("wnaoimportado").Value = CStr(wnaoimportado)
                report.Dictionary.Variables("wduplicado").Value = CStr(wduplicado)
                report.Dictionary.Variables("wimportado").Value = CStr(wimportado)
            End If

            ' The query must be set after Load and before Compile so that the compiled report runs
            ' this SQL.
            sqlsource.SqlCommand = sql

            report.Compile()
            report.Show()
        Else
            MsgBox("Nenhum Arquivo Encontrado para Impressão!")
        End If
    End Sub

    Private Sub RaDebito_CheckedChanged(sender As Object, e As EventArgs) Handles RaDebito.CheckedChanged
        If RaDebito.Checked = True Then
            ' Disables the filters while debit mode is chosen, since Button2 does not use them in
            ' that mode.
            GrParametros.Enabled = False
        Else
            GrParametros.Enabled = True
        End If
    End Sub

    Private Sub CmbImportado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbImportado.SelectedIndexChanged

    End Sub

    Private Sub CmbImportado_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbImportado.KeyUp
        ' The combo is a DropDownList, so the Delete key is the only way to clear it back to no
        ' filter.
        If e.KeyCode = Keys.Delete Then
            CmbImportado.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbObservacoes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbObservacoes.SelectedIndexChanged

    End Sub

    Private Sub CmbObservacoes_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbObservacoes.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbObservacoes.SelectedIndex = -1
        End If
    End Sub
End Class
