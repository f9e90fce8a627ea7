' Lets the user list bank import batches for a date range and print a Stimulsoft report for the
' batch selected in the grid. The search button fills DtGrid through dbConsultaImportacao and
' records which kind of import was listed in w_tipo_grid. The print button reads that field rather
' than the radio button to choose the SQL query and report template. It then adds the optional
' filters from the two combo boxes to the query and sets the report variables before showing it.
' The Delete key on either combo box clears its filter.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System.Data.OleDb

Public Class FrmConsultaImportacao
    ''' <summary>
    ''' Data helper that fills the grid and supplies the per-batch totals used by the print button.
    ''' </summary>
    Protected objConsultaImportacao As New dbConsultaImportacao
    ''' <summary>
    ''' Holds the type ("A" for automatic debit, "" otherwise) used by the last search, so printing
    ''' matches what the grid shows even if the radio button changed afterwards; it stays "" until
    ''' the first search.
    ''' </summary>
    Private w_tipo_grid As String = ""

    ''' <summary>
    ''' Loads DtGrid with imports between the two dates, passing "A" when the debit radio is checked
    ''' and "" otherwise.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim w_tipo As String = ""
        If RaDebito.Checked Then
            w_tipo = "A"
        Else
            w_tipo = ""
        End If

        ' The dates are converted with CStr, so their text follows the current culture's date
        ' format.
        objConsultaImportacao.AlimentaGrid(DtGrid, CStr(Me.TxtDataInicial.Value.Date), CStr(Me.TxtDataFinal.Value.Date), w_tipo)
        w_tipo_grid = w_tipo

    End Sub

    ''' <summary>
    ''' Builds and shows a report for the grid's current row, using the debit-return query and
    ''' template or the payment-import query and template.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim wImportacao As Double = 0
        Dim w_tipo As String = ""
        Dim wtotalarquivo, wnaoimportado, wduplicado, wimportado As Decimal
        wtotalarquivo = 0
        wnaoimportado = 0
        wduplicado = 0
        wimportado = 0

        If w_tipo_grid = "A" Then
            w_tipo = "A"
        Else
            w_tipo = ""
        End If

        If DtGrid.Rows.Count > 0 Then
            ' The first cell of the current row is taken as the import header id that every query
            ' below filters on.
            wImportacao = DtGrid.CurrentRow.Cells(0).Value
            wtotalarquivo = objConsultaImportacao.SomaTotal(wImportacao)
            wnaoimportado = objConsultaImportacao.SomaNaoIportado(wImportacao)
            wduplicado = objConsultaImportacao.SomaDuplicado(wImportacao)

            ' Rows counted as imported are the file total minus rejected and duplicated rows; for
            ' example 100 total, 7 not imported and 3 duplicated gives 90.
            wimportado = wtotalarquivo - (wnaoimportado + wduplicado)

            Dim d As New StiReport
            Dim comando As String
            comando = ""
            ' An empty type means a payment import, which joins header, details, user and
            ' rejected-item tables.
            If w_tipo = "" Then
                comando = "SELECT tb_importa_baixa_header.id, tb_importa_baixa_header.tipo_arquivo, " &
                             "tb_importa_baixa_header.convenio, tb_importa_baixa_header.nome_arquivo, " &
                             "tb_importa_baixa_header.data_importacao, tb_importa_baixa_header.usuario, " &
                             "tb_importa_baixa_detalhes.id_header, tb_importa_baixa_detalhes.codigo_banco, tb_importa_baixa_detalhes.tipo_registro, " &
                             "tb_importa_baixa_detalhes.agencia_arrecadadora, tb_importa_baixa_detalhes.sequencia_registro, " &
                             "tb_importa_baixa_detalhes.data_pagamento, tb_importa_baixa_detalhes.data_credito, " &
                             "tb_importa_baixa_detalhes.valor_recebido, tb_importa_baixa_detalhes.valor_tarifa, " &
                             "tb_importa_baixa_detalhes.retorno_barra, tb_importa_baixa_detalhes.importado, " &
                             "tb_importa_baixa_detalhes.observacoes, tb_usuario.usuario AS wuser, tb_importa_baixa_detalhes.id AS id_detalhes, " &
                             "tb_importa_naoimportado.sistema, tb_importa_naoimportado.seqsistema, tb_importa_naoimportado.ano, tb_importa_naoimportado.mes, tb_importa_naoimportado.parcela, " &
                             "tb_importa_naoimportado.cddivida, tb_importa_naoimportado.cdsubdivida, tb_importa_naoimportado.valor, tb_importa_naoimportado.valor_pago " &
                             "FROM tb_importa_baixa_header " &
                             "INNER JOIN tb_importa_baixa_detalhes ON tb_importa_baixa_header.id = tb_importa_baixa_detalhes.id_header " &
                             "LEFT JOIN tb_usuario ON tb_importa_baixa_header.usuario = tb_usuario.id " &
                             "LEFT JOIN tb_importa_naoimportado ON tb_importa_baixa_detalhes.id_header = tb_importa_naoimportado.id_header AND tb_importa_baixa_detalhes.id = tb_importa_naoimportado.id_detalhes" &
                             " WHERE tb_importa_baixa_header.id = " & wImportacao
                d.Load(wk_caminho_rel & "\rel_importacoes_baixa.mrt")

                ' Filters are appended after the WHERE clause with "and", so they only narrow the
                ' single batch selected above.
                If CmbImportado.Text <> "" Then
                    comando = comando & " and tb_importa_baixa_detalhes.importado = '" & CmbImportado.Text & "'"
                End If
                ' Only the first seven characters of the chosen text are compared; for example
                ' "ABCDEFGHIJ" matches observations starting with "ABCDEFG".
                If CmbObservacoes.Text <> "" Then
                    comando = comando & " and SUBSTRING(tb_importa_baixa_detalhes.observacoes,1,7) = '" & (Mid(CmbObservacoes.Text, 1, 7)) & "'"
                End If
            Else

                ' Automatic-debit returns use their own header and return tables, and the combo
                ' filters are not applied here.
                comando = "SELECT tb_debitoautomatico_header_retorno.id, tb_debitoautomatico_header_retorno.codigo_convenio, " &
                               "tb_debitoautomatico_header_retorno.codigo_banco, tb_debitoautomatico_header_retorno.data_geracao, " &
                               "tb_debitoautomatico_header_retorno.nome_arquivo, tb_debitoautomatico_header_retorno.usuario, " &
                               "tb_debitoautomatico_header_retorno.data_importacao, tb_debitoautomatico_header_retorno.sequencial, " &
                               "tb_debitoautomatico_retorno.sequencia, tb_debitoautomatico_retorno.codigo_registro, " &
                               "tb_debitoautomatico_retorno.cliente, tb_debitoautomatico_retorno.ag_debito, tb_debitoautomatico_retorno.cliente_banco, " &
                               "tb_debitoautomatico_retorno.dt_debito, tb_debitoautomatico_retorno.valor, tb_debitoautomatico_retorno.retorno, " &
                               "tb_debitoautomatico_retorno.uso_empresa, tb_debitoautomatico_retorno.observacao, tb_debitoautomatico_header_retorno.versao_layout, tb_debitoautomatico_retorno.valor_pago " &
                               "FROM tb_debitoautomatico_header_retorno " &
                               "LEFT JOIN tb_debitoautomatico_retorno ON tb_debitoautomatico_header_retorno.id = tb_debitoautomatico_retorno.id_header_retorno" &
                               " WHERE tb_debitoautomatico_header_retorno.id = " & wImportacao
                d.Load(wk_caminho_rel & "\rel_importacoes_debitoauto.mrt")

            End If

            ' The SQL source of DataBand1 is taken from the template so its query text can be
            ' replaced below.
            Dim db As Stimulsoft.Report.Components.StiDataBand = d.GetComponentByName("DataBand1")
            Dim ds As StiSqlSource = db.DataSource
            d.Dictionary.Databases.Clear()
            ' Replaces the template's stored databases with one named fonte_dados, built from
            ' rel_caminho.
            d.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

            d.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            ' The four count variables are only set for the payment-import template.
            If w_tipo = "" Then
                d.Dictionary.Variables("wtotalarquivo").Value = wtotalarquivo
                d.Dictionary.Variables("wnaoimportado").Value = wnaoimportado
                d.Dictionary.Variables("wduplicado").Value = wduplicado
                d.Dictionary.Variables("wimportado").Value = wimportado

            End If


            ' The query is assigned only after all filters are appended, so the report runs the
            ' complete text.
            ds.SqlCommand = comando

            ' Compile comes before Show, after the dictionary and query changes have been made.
            d.Compile()
            d.Show()

        Else
            ' Reached when the grid has no rows, for example before any search.
            MsgBox("Nenhum Arquivo Encontrado para Impressão!")
        End If

    End Sub

    ''' <summary>
    ''' The parameter group holds filters that only the payment-import query uses, so it is disabled
    ''' in debit mode.
    ''' </summary>
    Private Sub RaDebito_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaDebito.CheckedChanged
        If RaDebito.Checked Then
            GrParametros.Enabled = False
        Else
            GrParametros.Enabled = True
        End If
    End Sub

    Private Sub CmbImportado_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbImportado.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete clears the selection so the user can drop the imported-status filter.
    ''' </summary>
    Private Sub CmbImportado_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbImportado.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbImportado.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbObservacoes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbObservacoes.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete clears the selection so the user can drop the observations filter.
    ''' </summary>
    Private Sub CmbObservacoes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbObservacoes.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbObservacoes.SelectedIndex = -1
        End If
    End Sub
End Class
