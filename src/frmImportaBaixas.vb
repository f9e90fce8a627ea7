''' <summary>
''' Imports a payment-return file chosen by the user for the selected collection type, posts the
''' records through the dbImportaBaixas object held in objImportaBaixas, and then opens a Stimulsoft
''' report of the run. The import button drives the flow. It checks the optional release passwords
''' and the required inputs, calls Importar to get a header id, and then posts through either the
''' automatic-debit path or the regular path. The header id is later used to filter the report
''' query. The panel is disabled for the whole run, and every exit path turns it back on.
''' </summary>
Public Class FrmImportaBaixas
    Protected objImportaBaixas As New dbImportaBaixas

    ''' <summary>
    ''' If the dialog is cancelled, the path is cleared, so the later empty-path check stops the
    ''' import instead of reusing an old file.
    ''' </summary>
    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim openSaveDialog As OpenFileDialog = New OpenFileDialog()
        openSaveDialog.Filter = "All files|*.*"
        openSaveDialog.Title = "Abrir"
        If openSaveDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtArquivo.Text = openSaveDialog.FileName
        Else
            TxtArquivo.Text = ""
        End If
    End Sub

    Private Sub FrmImportaBaixas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The collection types are loaded before Limpar resets the fields.
        objImportaBaixas.AlimentaTipoArrecadacao()
        objImportaBaixas.Limpar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objImportaBaixas.Limpar()
        CmbArrecadacao.Focus()
    End Sub

    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click
        ' Every early Exit Sub below turns the panel back on, so an aborted run never leaves the
        ' form locked.
        PainelSimulacao.Enabled = False

        Dim retorno = ""
        Dim ver = 0
        Dim cod_banco = 0
        Dim tipo_arrecadacao = ""
        ' The field is cleared before the import so that a value from an earlier run cannot send
        ' this run down the automatic-debit branch.
        TxtDebitoAutomatico.Text = ""
        Dim convenio As String = ""
        Dim ChReimportarBaixa As String = ""
        Dim id_header As Integer = 0
        If ChMovimento.Checked Then
            Dim senha As String = InputBox("Digite a senha para liberação: ")
            If senha = "" Then
                MsgBox("Senha Inválida!")
                PainelSimulacao.Enabled = True
                ChMovimento.Checked = False
                Exit Sub
            Else
                ' The expected password is the current day of the month times the SenhaLiberacao
                ' setting plus WkCodFirma, converted to text. It therefore changes every day. A
                ' wrong entry also unchecks the box.
                If senha <> CStr(Now.Day * My.Settings.SenhaLiberacao + WkCodFirma) Then
                    MsgBox("Senha Inválida!")
                    ChMovimento.Checked = False
                    PainelSimulacao.Enabled = True
                    Exit Sub
                End If
            End If
        End If

        If ChSobrescrever.Checked Then
            Dim senha As String = InputBox("Digite a senha para liberação: ")
            If senha = "" Then
                MsgBox("Senha Inválida!")
                PainelSimulacao.Enabled = True
                Exit Sub
            Else
                ' The overwrite password uses the same daily product but without WkCodFirma, so it
                ' differs from the movement password. Unlike the movement check, a failure here
                ' leaves the box checked.
                If senha <> CStr(Now.Day * My.Settings.SenhaLiberacao) Then
                    MsgBox("Senha Inválida!")
                    PainelSimulacao.Enabled = True
                    Exit Sub
                End If
            End If
        End If
        If ChSobrescrever.Checked Then
            ' "S" is the flag passed to Importar and to both posting methods to allow a file that
            ' was already imported to be imported again.
            ChReimportarBaixa = "S"
        End If
        If CmbArrecadacao.Text = "" Then
            MsgBox("Tipo de Arrecadação Obrigatório!")
            PainelSimulacao.Enabled = True
            Exit Sub
        End If
        If TxtArquivo.Text = "" Then
            MsgBox("Favor Selecionar um Arquivo para Importação!")
            PainelSimulacao.Enabled = True
            Exit Sub
        End If
        ' WkMovimento is checked only after VerificaMovimento has run. If it is still Nothing, no
        ' movement is open and the import stops.
        VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            PainelSimulacao.Enabled = True
            Exit Sub
        Else
            If IsNothing(WkEncerrado) Then
                ' If no closing date exists, it defaults to 31/12 of the year before the current
                ' fiscal year. For example, a WkExercicio of N gives "31/12/" & N-1. CDate parses
                ' this day-first text using the current culture.
                WkEncerrado = CDate("31/12/" & WkExercicio - 1)
            End If
        End If
        PictureCarregando.Visible = True
        ' Refresh forces the loading image to paint before the long synchronous work blocks the UI
        ' thread.
        PictureCarregando.Refresh()

        cod_banco = objImportaBaixas.BuscaIdBanco(CmbArrecadacao.SelectedValue)
        tipo_arrecadacao = objImportaBaixas.BuscaTipoBaixa(CmbArrecadacao.SelectedValue)
        convenio = objImportaBaixas.BuscaConvenio(CmbArrecadacao.SelectedValue)
        ' A numeric result is the id of the import header that was created. Any other text is an
        ' error message.
        retorno = objImportaBaixas.Importar(TxtArquivo.Text, CmbArrecadacao.SelectedValue, ChReimportarBaixa)

        If IsNumeric(retorno) Then
            ' ver keeps the header id for the error lookup below, because retorno is overwritten
            ' by the posting call.
            ver = retorno
        Else
            ver = 0
        End If

        If IsNumeric(retorno) Then
            id_header = retorno

            If TxtDebitoAutomatico.Text = "S" Then

                retorno = objImportaBaixas.Baixar_debitoautomatico(retorno, WkEncerrado.Value, cod_banco, ChReimportarBaixa, ChMovimento.Checked)

                ' A count above zero means the automatic-debit import recorded errors, so the user
                ' is given the id to report.
                If objImportaBaixas.BuscaErroImportacaoDebitoAutomatico(ver) > 0 Then

                    MsgBox("Ocorreu algum erro na importação do arquivo, entre em contato com o suporte técnico informando o id: " & ver)
                End If
            Else

                ' Mid passes the first three characters of the selected collection text, along
                ' with the values looked up earlier.
                retorno = objImportaBaixas.Baixar(retorno, WkEncerrado.Value, cod_banco, tipo_arrecadacao, Mid(CmbArrecadacao.Text, 1, 3), convenio, ChReimportarBaixa)

            End If
        Else
            ' When the import itself fails, id_header stays 0. The Else branch further down
            ' therefore does not show this message a second time.
            MsgBox(retorno)
        End If

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        PainelSimulacao.Enabled = True
        ' An empty result from the posting call means success. Any other text is a message, which
        ' is shown in the Else branch.
        If retorno = "" Then
            MsgBox("Importação Concluída, tecle <ENTER> para visualizar relatório!")
            Dim select_relatorio As String = ""
            'LINHA  A INSERIR CASO TENHA SOMATOTAL
            Dim somatotal As Decimal = 0
            Dim nao_iportado As Decimal = 0
            Dim duplicado As Decimal = 0
            Dim importado As Decimal = 0

            somatotal = objImportaBaixas.SomaTotal(id_header)
            nao_iportado = objImportaBaixas.SomaNaoIportado(id_header)
            duplicado = objImportaBaixas.SomaDuplicado(id_header)

            ' This is the count actually imported. For example, a total of 100 with 5 not imported
            ' and 3 duplicates gives 100 - (5 + 3) = 92.
            importado = somatotal - (nao_iportado + duplicado)

            Dim ReportRel As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport

            If TxtDebitoAutomatico.Text = "S" Then

                select_relatorio = "SELECT tb_debitoautomatico_header_retorno.id, tb_debitoautomatico_header_retorno.codigo_convenio, tb_debitoautomatico_header_retorno.codigo_banco, tb_debitoautomatico_header_retorno.data_geracao, tb_debitoautomatico_header_retorno.nome_arquivo, tb_debitoautomatico_header_retorno.usuario, tb_debitoautomatico_header_retorno.data_importacao, tb_debitoautomatico_header_retorno.sequencial, tb_debitoautomatico_retorno.sequencia, tb_debitoautomatico_retorno.codigo_registro, tb_debitoautomatico_retorno.cliente, tb_debitoautomatico_retorno.ag_debito, tb_debitoautomatico_retorno.cliente_banco, tb_debitoautomatico_retorno.dt_debito, tb_debitoautomatico_retorno.valor, tb_debitoautomatico_retorno.retorno, tb_debitoautomatico_retorno.uso_empresa, tb_debitoautomatico_retorno.observacao, tb_debitoautomatico_header_retorno.versao_layout, tb_debitoautomatico_retorno.valor_pago FROM tb_debitoautomatico_header_retorno LEFT JOIN tb_debitoautomatico_retorno ON tb_debitoautomatico_header_retorno.id = tb_debitoautomatico_retorno.id_header_retorno WHERE tb_debitoautomatico_header_retorno.id = " & id_header

                ReportRel.Load(wk_caminho_rel & "\rel_importacoes_debitoauto.mrt")
            Else
                select_relatorio = "SELECT tb_importa_baixa_header.id, tb_importa_baixa_header.tipo_arquivo, tb_importa_baixa_header.convenio, tb_importa_baixa_header.nome_arquivo, tb_importa_baixa_header.data_importacao, tb_importa_baixa_header.usuario, tb_importa_baixa_detalhes.id_header, tb_importa_baixa_detalhes.codigo_banco, tb_importa_baixa_detalhes.tipo_registro, tb_importa_baixa_detalhes.agencia_arrecadadora, tb_importa_baixa_detalhes.sequencia_registro, tb_importa_baixa_detalhes.data_pagamento, tb_importa_baixa_detalhes.data_credito, tb_importa_baixa_detalhes.valor_recebido, tb_importa_baixa_detalhes.valor_tarifa, tb_importa_baixa_detalhes.retorno_barra, tb_importa_baixa_detalhes.importado, tb_importa_baixa_detalhes.observacoes, tb_usuario.usuario AS wuser, tb_importa_baixa_detalhes.id AS id_detalhes, tb_importa_naoimportado.sistema, tb_importa_naoimportado.seqsistema, tb_importa_naoimportado.ano, tb_importa_naoimportado.mes, tb_importa_naoimportado.parcela, tb_importa_naoimportado.cddivida, tb_importa_naoimportado.cdsubdivida, tb_importa_naoimportado.valor, tb_importa_naoimportado.valor_pago FROM tb_importa_baixa_header INNER JOIN tb_importa_baixa_detalhes ON tb_importa_baixa_header.id = tb_importa_baixa_detalhes.id_header LEFT JOIN tb_usuario ON tb_importa_baixa_header.usuario = tb_usuario.id LEFT JOIN tb_importa_naoimportado ON tb_importa_baixa_detalhes.id_header = tb_importa_naoimportado.id_header AND tb_importa_baixa_detalhes.id = tb_importa_naoimportado.id_detalhes WHERE tb_importa_baixa_header.id = " & id_header

                ReportRel.Load(wk_caminho_rel & "\rel_importacoes_baixa.mrt")

                ' The summary variables are filled only for the regular report layout. The
                ' automatic-debit layout does not receive them.
                ReportRel.Dictionary.Variables("wtotalarquivo").Value = CStr(somatotal)
                ReportRel.Dictionary.Variables("wnaoimportado").Value = CStr(nao_iportado)
                ReportRel.Dictionary.Variables("wduplicado").Value = CStr(duplicado)
                ReportRel.Dictionary.Variables("wimportado").Value = CStr(importado)
            End If

            Dim db_report As Stimulsoft.Report.Components.StiDataBand = ReportRel.GetComponentByName("DataBand1")
            Dim db_source As Stimulsoft.Report.Dictionary.StiSqlSource = db_report.DataSource

            ' The report's stored connections are replaced with a single connection named
            ' "fonte_dados" that points at rel_caminho. The report's data source must refer to
            ' that name.
            ReportRel.Dictionary.Databases.Clear()
            ReportRel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            ReportRel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            ' The query in DataBand1's source is swapped for the one built above, so only this
            ' header's rows are shown. The report must then be compiled before Show can display
            ' it.
            db_source.SqlCommand = select_relatorio
            ReportRel.Compile()
            ReportRel.Show()
        Else
            ' This shows a posting failure only when a header was created. Import failures were
            ' already reported earlier.
            If id_header <> 0 Then MsgBox(retorno)
            Exit Sub
        End If
    End Sub

    Private Sub ChReimportar_CheckedChanged(sender As Object, e As EventArgs)

    End Sub
End Class
