''' <summary>
''' Windows form that imports a bank collection-return file and settles the debts it lists, then
''' shows a report of the run. On load and on reset it fills the collection-type list and clears the
''' fields through the shared objImportaBaixas. Pressing BtDeletar checks the optional release
''' passwords and the required inputs, and confirms a movement is open. It then calls Importar,
''' which yields a numeric import id, and passes that id to Baixar or Baixar_debitoautomatico. When
''' that returns an empty string, it sums the totals for the id and loads a Stimulsoft report whose
''' SQL filters on that same id.
''' </summary>
Public Class FrmImportaBaixas
    ''' <summary>
    ''' One data object serves every handler, so lists loaded on form load and state cleared by
    ''' Limpar are what the import later reads.
    ''' </summary>
    Protected objImportaBaixas As New dbImportaBaixas

    ''' <summary>
    ''' Cancelling the dialog empties the path, so the import handler will refuse to run until a
    ''' file is chosen again.
    ''' </summary>
    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim openFileDlg As New OpenFileDialog
        openFileDlg.Filter = "All files|*.*"
        openFileDlg.Title = "Abrir"
        If openFileDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtArquivo.Text = openFileDlg.FileName
        Else
            TxtArquivo.Text = ""
        End If
    End Sub

    Private Sub FrmImportaBaixas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The collection types are loaded before Limpar runs, so the combo has its choices when
        ' the fields are reset.
        objImportaBaixas.AlimentaTipoArrecadacao()
        objImportaBaixas.Limpar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Clears the fields the same way as on load, then puts focus on the collection type, which
        ' is the first required input.
        objImportaBaixas.Limpar()
        CmbArrecadacao.Focus()
    End Sub

    ''' <summary>
    ''' Main import path. The panel is disabled for the whole run, and each early Exit Sub below
    ''' re-enables it first so the form is never left locked.
    ''' </summary>
    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click
        Me.PainelSimulacao.Enabled = False
        Dim wresultado As String = ""
        Dim wresultadoinsert As Integer = 0
        Dim id_banco As Integer = 0
        Dim w_tipobaixa As String = ""
        ' Reset on each run; the automatic-debit branches below run only if this box holds "S"
        ' when they are reached.
        TxtDebitoAutomatico.Text = ""
        Dim wtotal As Decimal = 0.0
        Dim wtotalnaoimportado As Decimal = 0.0
        Dim wtotalduplicado As Decimal = 0.0
        Dim wtotalimportado As Decimal = 0.0
        Dim w_convenio As String = ""
        Dim wsobrescrever As String = ""
        Dim Wimportacao As Integer = 0

        ' The expected password is the day of the month times My.Settings.SenhaLiberacao plus
        ' WkCodFirma. For example, with day 5, a setting of 7 and firm 3, it is "38". An empty or
        ' wrong entry also unticks the option.
        If ChMovimento.Checked = True Then
            Dim wsenhamovimento As String = InputBox("Digite a senha para liberação: ")
            If wsenhamovimento = "" Then
                MsgBox("Senha Inválida!")
                PainelSimulacao.Enabled = True
                ChMovimento.Checked = False
                Exit Sub
            End If
            If wsenhamovimento <> CStr(Date.Now.Day * My.Settings.SenhaLiberacao + WkCodFirma) Then
                MsgBox("Senha Inválida!")
                ChMovimento.Checked = False
                PainelSimulacao.Enabled = True
                Exit Sub
            End If
        End If
        ' Unlike the movement password, this one leaves out WkCodFirma, and a failure leaves the
        ' box ticked.
        If ChSobrescrever.Checked = True Then
            Dim wsenha As String = InputBox("Digite a senha para liberação: ")
            If wsenha = "" Then
                MsgBox("Senha Inválida!")
                PainelSimulacao.Enabled = True
                Exit Sub
            End If
            If wsenha <> CStr(Date.Now.Day * My.Settings.SenhaLiberacao) Then
                MsgBox("Senha Inválida!")
                PainelSimulacao.Enabled = True
                Exit Sub
            End If
        End If
        ' The flag is "S" or empty and is passed unchanged to Importar and to both settlement
        ' methods.
        If ChSobrescrever.Checked = True Then
            wsobrescrever = "S"
        End If
        If CmbArrecadacao.Text = "" Then
            MsgBox("Tipo de Arrecadação Obrigatório!")
            Me.PainelSimulacao.Enabled = True
            Exit Sub
        End If
        If TxtArquivo.Text = "" Then
            MsgBox("Favor Selecionar um Arquivo para Importação!")
            Me.PainelSimulacao.Enabled = True
            Exit Sub
        End If
        ' WkMovimento is checked right after VerificaMovimento; if it is Nothing, nothing is
        ' imported.
        VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Me.PainelSimulacao.Enabled = True
            Exit Sub
        End If
        If IsNothing(WkEncerrado) Then
            ' Defaults the closing date to 31 December of the year before WkExercicio. CDate reads
            ' the day-first text using the current culture's date format.
            WkEncerrado = CDate("31/12/" & WkExercicio - 1)
        End If
        ' The work below runs on the UI thread, so Refresh forces the loading image to paint
        ' before the form blocks.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        id_banco = objImportaBaixas.BuscaIdBanco(CmbArrecadacao.SelectedValue)
        w_tipobaixa = objImportaBaixas.BuscaTipoBaixa(CmbArrecadacao.SelectedValue)
        w_convenio = objImportaBaixas.BuscaConvenio(CmbArrecadacao.SelectedValue)
        ' A numeric result is the id of the new import header. Any other result is a message to
        ' show the user.
        wresultado = objImportaBaixas.Importar(TxtArquivo.Text, CmbArrecadacao.SelectedValue, wsobrescrever)
        If IsNumeric(wresultado) Then
            Wimportacao = wresultado
        Else
            Wimportacao = 0
        End If
        If IsNumeric(wresultado) = True Then
            ' The id is kept in wresultadoinsert because wresultado is then overwritten by the
            ' settlement result, where an empty string means success.
            wresultadoinsert = wresultado
            If TxtDebitoAutomatico.Text = "S" Then
                wresultado = objImportaBaixas.Baixar_debitoautomatico(wresultado, CadSis.WkEncerrado, id_banco, wsobrescrever, ChMovimento.Checked)
                ' Errors are looked up by the import id, and that same id is shown to the user for
                ' support.
                Dim wid_erro = objImportaBaixas.BuscaErroImportacaoDebitoAutomatico(Wimportacao)
                If wid_erro > 0 Then
                    MsgBox("Ocorreu algum erro na importação do arquivo, entre em contato com o suporte técnico informando o id: " & Wimportacao)
                End If
            Else
                ' Mid takes the first three characters of the chosen collection type's text.
                wresultado = objImportaBaixas.Baixar(wresultado, CadSis.WkEncerrado, id_banco, w_tipobaixa, Mid(CmbArrecadacao.Text, 1, 3), w_convenio, wsobrescrever)
            End If
        Else
            ' After a failed import, wresultadoinsert stays 0, so the message is not shown a
            ' second time at the end.
            MsgBox(wresultado)
        End If
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Me.PainelSimulacao.Enabled = True
        If wresultado = "" Then
            MsgBox("Importação Concluída, tecle <ENTER> para visualizar relatório!")


            Dim wsqlrel As String = ""
            wtotal = objImportaBaixas.SomaTotal(wresultadoinsert)
            wtotalnaoimportado = objImportaBaixas.SomaNaoIportado(wresultadoinsert)
            wtotalduplicado = objImportaBaixas.SomaDuplicado(wresultadoinsert)
            ' Imported equals the file total minus the not-imported and duplicated amounts. For
            ' example, 1000 - (150 + 50) = 800.
            wtotalimportado = wtotal - (wtotalnaoimportado + wtotalduplicado)

            Dim report As New Stimulsoft.Report.StiReport()
            ' The automatic-debit report uses only the header and return lines; the four totals
            ' are set only for the ordinary settlement report.
            If TxtDebitoAutomatico.Text = "S" Then 'debito automatico
                wsqlrel = "SELECT tb_debitoautomatico_header_retorno.id, tb_debitoautomatico_header_retorno.codigo_convenio, " &
                "tb_debitoautomatico_header_retorno.codigo_banco, tb_debitoautomatico_header_retorno.data_geracao, " &
                "tb_debitoautomatico_header_retorno.nome_arquivo, tb_debitoautomatico_header_retorno.usuario, " &
                "tb_debitoautomatico_header_retorno.data_importacao, tb_debitoautomatico_header_retorno.sequencial, " &
                "tb_debitoautomatico_retorno.sequencia, tb_debitoautomatico_retorno.codigo_registro, " &
                "tb_debitoautomatico_retorno.cliente, tb_debitoautomatico_retorno.ag_debito, " &
                "tb_debitoautomatico_retorno.cliente_banco, tb_debitoautomatico_retorno.dt_debito, " &
                "tb_debitoautomatico_retorno.valor, tb_debitoautomatico_retorno.retorno, " &
                "tb_debitoautomatico_retorno.uso_empresa, tb_debitoautomatico_retorno.observacao, " &
                "tb_debitoautomatico_header_retorno.versao_layout, " &
                "tb_debitoautomatico_retorno.valor_pago " &
                "FROM tb_debitoautomatico_header_retorno LEFT JOIN tb_debitoautomatico_retorno " &
                "ON tb_debitoautomatico_header_retorno.id = tb_debitoautomatico_retorno.id_header_retorno " &
                "WHERE tb_debitoautomatico_header_retorno.id = " & wresultadoinsert
                report.Load(CadSis.wk_caminho_rel & "\rel_importacoes_debitoauto.mrt")
            Else
                wsqlrel = "SELECT tb_importa_baixa_header.id, tb_importa_baixa_header.tipo_arquivo, " &
            "tb_importa_baixa_header.convenio, tb_importa_baixa_header.nome_arquivo, " &
            "tb_importa_baixa_header.data_importacao, tb_importa_baixa_header.usuario, " &
            "tb_importa_baixa_detalhes.id_header, tb_importa_baixa_detalhes.codigo_banco, " &
            "tb_importa_baixa_detalhes.tipo_registro, tb_importa_baixa_detalhes.agencia_arrecadadora, " &
            "tb_importa_baixa_detalhes.sequencia_registro, tb_importa_baixa_detalhes.data_pagamento, " &
            "tb_importa_baixa_detalhes.data_credito, tb_importa_baixa_detalhes.valor_recebido, " &
            "tb_importa_baixa_detalhes.valor_tarifa, tb_importa_baixa_detalhes.retorno_barra, " &
            "tb_importa_baixa_detalhes.importado, tb_importa_baixa_detalhes.observacoes, tb_usuario.usuario AS wuser, " &
            "tb_importa_baixa_detalhes.id AS id_detalhes, tb_importa_naoimportado.sistema, " &
            "tb_importa_naoimportado.seqsistema, tb_importa_naoimportado.ano, tb_importa_naoimportado.mes, " &
            "tb_importa_naoimportado.parcela, tb_importa_naoimportado.cddivida, " &
            "tb_importa_naoimportado.cdsubdivida, tb_importa_naoimportado.valor, tb_importa_naoimportado.valor_pago " &
            "FROM tb_importa_baixa_header INNER JOIN tb_importa_baixa_detalhes " &
            "ON tb_importa_baixa_header.id = tb_importa_baixa_detalhes.id_header " &
            "LEFT JOIN tb_usuario ON tb_importa_baixa_header.usuario = tb_usuario.id " &
            "LEFT JOIN tb_importa_naoimportado ON tb_importa_baixa_detalhes.id_header = tb_importa_naoimportado.id_header " &
            "AND tb_importa_baixa_detalhes.id = tb_importa_naoimportado.id_detalhes " &
            "WHERE tb_importa_baixa_header.id = " & wresultadoinsert
                report.Load(CadSis.wk_caminho_rel & "\rel_importacoes_baixa.mrt")
                report.Dictionary.Variables("wtotalarquivo").Value = wtotal ' total do arquivo
                report.Dictionary.Variables("wnaoimportado").Value = wtotalnaoimportado ' total do nao importado
                report.Dictionary.Variables("wduplicado").Value = wtotalduplicado ' total do duplicado
                report.Dictionary.Variables("wimportado").Value = wtotalimportado ' total do importado 
            End If
            ' The report's DataBand1 SQL source is replaced with the query built above. Its
            ' database list is rebuilt to point at CadSis.rel_caminho before Compile, so the
            ' report reads this import's rows.
            Dim databand As Stimulsoft.Report.Components.StiDataBand
            databand = report.GetComponentByName("DataBand1")
            Dim iIbCommand As Stimulsoft.Report.Dictionary.StiSqlSource
            iIbCommand = databand.DataSource
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario 'usuario
            iIbCommand.SqlCommand = wsqlrel
            report.Compile()
            report.Show()
        Else
            ' A message appears only when an import id exists, since import failures were already
            ' shown above.
            If wresultadoinsert <> 0 Then MsgBox(wresultado)
        End If
    End Sub

    Private Sub ChReimportar_CheckedChanged(sender As Object, e As EventArgs)


    End Sub

  
End Class
