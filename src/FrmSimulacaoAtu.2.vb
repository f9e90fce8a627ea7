''' <summary>
''' Drives a screen that looks up a contributor's debts, lets the user adjust the values and turns
''' them into a parcelamento, a simulation report, a requerimento report and a carnê. Nearly all
''' data work is delegated to the dbSimulacaoAtu instance in objSimulacaoAtu, and the handlers here
''' validate input, pass control values to it and show or hide panels. The expected order is Button1
''' to consult, then optional value or honorário edits, then BtGerar, which enables BtRequerimento,
''' which in turn enables BtCarne. The contributor text box and combo keep each other in sync
''' through their change events, and WGeraParcelamento records whether a parcelamento was generated
''' so cancel and clear know how far to reset.
''' </summary>
Public Class FrmSimulacaoAtu

    Protected objSimulacaoAtu As New dbSimulacaoAtu
    ''' <summary>
    ''' Set to "S" only after BtGerar succeeds and reset to "" by BtLimpar and by BtCancela, which
    ''' reads it to decide between a full reset and just closing the confirmation panel.
    ''' </summary>
    Dim WGeraParcelamento As String
    Private WPorcentagemPrimeira As String = ""
    ''' <summary>
    ''' Only the value "S" matters here: it makes Button1 offer the discount parameters, and it is
    ''' also handed to GerarSimulacao for the simulation report.
    ''' </summary>
    Private WVerificaParametros As String = ""
    ''' <summary>
    ''' Must be "S", together with system 1 selected, for BtGerar to open the water-bill linking
    ''' dialog after a successful generation.
    ''' </summary>
    Private WFaturaAgua As String = ""

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        'Rotina para bloquear acesso indevido
        Dim Tecla As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects, and marking the event as handled stops that
        ' character from reaching the box; the same pattern is repeated for every numeric field on
        ' the form.
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    'Rotina para carrega Contribuinte
    Private Sub FrmSimulacaoAtu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both combos are filled before Limpar runs, so the reset starts from loaded lists.
        objSimulacaoAtu.AlimentaContribuinte()
        objSimulacaoAtu.AlimentaSistema()
        objSimulacaoAtu.Limpar()
        TxtVencimento.Focus()
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        'Rotina Para Puxar Contribuinte corretamente
        If TxtContribuinte.Text <> "" Then
            Dim ErroContrib As String
            'Rotina para Puxar Contribuinte corretamente
            ErroContrib = objSimulacaoAtu.BuscaContribuinte(TxtContribuinte.Text)
            If ErroContrib = "" Then
                ' Selecting the combo by value raises SelectedIndexChanged, which writes the same
                ' code back into the text box.
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        ' Emptying the code points the combo at -1, a value that matches none of its items, so it
        ' stops showing the previous contributor.
        If TxtContribuinte.Text = "" Then CmbContribuinte.SelectedValue = -1
    End Sub

    Private Sub CmbContribuinte_GotFocus(sender As Object, e As EventArgs) Handles CmbContribuinte.GotFocus
        ' The contributor form's default instance sets salvo when a record is saved there, so the
        ' list is reloaded only when it may have gained a new entry.
        If FrmContribuinte.salvo = True Then
            objSimulacaoAtu.AlimentaContribuinte()
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        'Passar Codigo do Combo para Caixa de Texto
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            ' The flag is reset here so the next GotFocus does not reload the list again.
            FrmContribuinte.salvo = False
        Catch ex As Exception
            'OK
        End Try
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Rotina para Validar Campos Obrigatórios
        If CmbContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!")
            TxtContribuinte.Focus()
            Exit Sub
        End If
        If CmbSistema.Text = "" Then
            MsgBox("Sistema Obrigatório!")
            CmbSistema.Focus()
            Exit Sub
        End If
        If TxtCadastro.Text = "" Then
            Dim WSenha As String = InputBox("Digite uma senha para liberação:")
            ' The expected password is the current day of the month multiplied by the
            ' SenhaLiberacao setting, compared as text; on day 15 with a setting of 7 the user
            ' must type "105".
            If WSenha <> CStr(Now.Day * My.Settings.SenhaLiberacao) Then
                MsgBox("Senha Inválida, Operação Cancelada!")
                Exit Sub
            End If
        Else
            If (CmbSistema.SelectedValue <> 6) And (CmbSistema.SelectedValue <> 88) Then
                If TxtCadastro.Text = "" Then
                    MsgBox("Cadastro Obrigatório!")
                    TxtCadastro.Focus()
                    Exit Sub
                End If
            End If
        End If
        ' The form is blocked and the loading picture shown before the long query; Refresh forces
        ' it to paint, because the UI thread stays busy inside ConsultaDivida until it returns.
        objSimulacaoAtu.Bloquear()
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' Every filter box is passed as raw text, so empty boxes reach ConsultaDivida as empty
        ' strings, along with the due date and the correction, fine, interest, discount and
        ' current-debt options.
        objSimulacaoAtu.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, TxtDesconto.Text, ChCorrente.Checked)
        If WVerificaParametros = "S" Then
            If MsgBox("Deseja aplicar parametros de desconto no parcelamento?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objSimulacaoAtu.CalculaParametros(1, TxtVencimento.Value.Date, CmbSistema.SelectedValue)
            Else
                ' Declining clears the flag, so the later simulation report is generated without
                ' the parameters.
                WVerificaParametros = ""
            End If
        End If
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        objSimulacaoAtu.DesBloquear()
        ' The filter frame stays locked after a consult until BtLimpar, or BtCancela after a
        ' generation, re-enables it.
        Frame.Enabled = False
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the system selection, which is the only way the combo is emptied from
            ' the keyboard.
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' The totals are recomputed on every cell change, and any exception is ignored, so a
            ' failed recalculation leaves the previous totals on screen.
            objSimulacaoAtu.SomarValorGrid()
        Catch ex As Exception
            'Ok
        End Try
    End Sub


    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        ' Committing at once makes a checkbox toggle raise CellValueChanged immediately instead of
        ' only when the cell loses focus, so the totals follow each click.
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        ' The contributor is looked up from system and cadastro only when no contributor was
        ' typed, so a manual choice is never overwritten.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            Dim Wcddevedor As Integer
            'Rotina para Puxar Contribuinte de acordo com o Sistema e Cadastro
            Wcddevedor = objSimulacaoAtu.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            ' A return of 0 means no contributor was found, and the fields are then left empty.
            If Wcddevedor <> 0 Then
                TxtContribuinte.Text = Wcddevedor
                CmbContribuinte.SelectedValue = Wcddevedor
            End If
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' After a generation, cancelling also unlocks the filter frame and clears the form; before
        ' one, it only releases the lock and hides the confirmation panel.
        If WGeraParcelamento = "S" Then
            objSimulacaoAtu.DesTrava()
            FrameConfirma.Visible = False
            Frame.Enabled = True
            WGeraParcelamento = ""
            objSimulacaoAtu.Limpar()
            TxtVencimento.Focus()
        Else
            objSimulacaoAtu.DesTrava()
            FrameConfirma.Visible = False
        End If
    End Sub

    Private Sub BtLimpar_Click(sender As Object, e As EventArgs) Handles BtLimpar.Click
        Frame.Enabled = True
        WGeraParcelamento = ""
        objSimulacaoAtu.Limpar()
        TxtVencimento.Focus()
    End Sub

    Private Sub BtGerar_Click(sender As Object, e As EventArgs) Handles BtGerar.Click
        'Rotina para gerar parcelamento -> Mesmo Nº de Parcelamento com Nº de Cadastros diferentes nesta tela
        BtGerar.Enabled = False
        Dim WChavePar As String
        Dim Wunifica As String = "N"
        ' A fee row is added to the grid only when the honorário box holds something other than
        ' "0,00", the zero value in the form's comma-decimal format.
        If Not TxtHonorario.Text = "0,00" Then
            objSimulacaoAtu.gera_honorario_grid(TxtHonorario.Text, TxtValor.Text)
        End If

        Wunifica = objSimulacaoAtu.VerificaCadastros()
        TxtUnifica.Text = objSimulacaoAtu.VerificaSistemas()
        ' Either several cadastros or several systems in the grid send the generation through the
        ' multi-tributo routine; otherwise the single-tributo routine handles it with the same
        ' arguments.
        If Wunifica = "S" Or TxtUnifica.Text = "S" Then
            WChavePar = objSimulacaoAtu.AtualizaValoresTributosVarios(Now(), TxtVencimento.Value, 1, TxtContribuinte.Text, TxtValorCorrigido.Text, TxtDesconto.Text, txtvalor_desconto.Text, TxtCorrecao_Original.Text, TxtMulta_Original.Text, TxtJuros_Original.Text, ChRepetir.Checked)
        Else
            WChavePar = objSimulacaoAtu.AtualizaValoresTributos(Now(), TxtVencimento.Value, 1, TxtContribuinte.Text, TxtValorCorrigido.Text, TxtDesconto.Text, txtvalor_desconto.Text, TxtCorrecao_Original.Text, TxtMulta_Original.Text, TxtJuros_Original.Text, ChRepetir.Checked)
        End If
        ' A numeric key or an empty string counts as success; any other returned text is shown as
        ' a generation failure.
        If IsNumeric(WChavePar) Or WChavePar = "" Then
            MsgBox("Parcelamento Gerado com Sucesso!")
            BtGerar.Enabled = False
            WGeraParcelamento = "S"
            If WFaturaAgua = "S" And CmbSistema.SelectedValue = 1 Then
                FrmAguaVincularParcelamento.TxtParcelamento.Text = TxtNrParcelamento.Text
                FrmAguaVincularParcelamento.TxtCadastro.Text = TxtCadastro.Text
                FrmAguaVincularParcelamento.TxtDataParcelamento.Text = Now
                FrmAguaVincularParcelamento.TxtQtdParcelas.Text = 1
                ' Month and year for the water link come from the due date typed on this form, and
                ' the quantity of installments is fixed at 1.
                FrmAguaVincularParcelamento.TxtMes.Value = Month(CDate(TxtVencimento.Text))
                FrmAguaVincularParcelamento.TxtAno.Value = Year(CDate(TxtVencimento.Text))
                Dim result As DialogResult = FrmAguaVincularParcelamento.ShowDialog()
            End If
            ' The requerimento can only be printed after a successful generation.
            BtRequerimento.Enabled = True
        Else
            MsgBox("Problemas na geração do Parcelamento, entre em contato com suporte técnico!")
        End If
    End Sub

    Private Sub BtSimulacao_Click(sender As Object, e As EventArgs) Handles BtSimulacao.Click
        PainelSimulacao.Visible = False
    End Sub

    Private Sub BtCarne_Click(sender As Object, e As EventArgs) Handles BtCarne.Click
        Dim WUnifica As String = "N"
        Dim WEndereco As String = ""
        Dim WLerParcs As String = ""
        FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
        WUnifica = objSimulacaoAtu.VerificaCadastros()
        TxtUnifica.Text = objSimulacaoAtu.VerificaSistemas()

        ' For unified parcelamentos the carnê is keyed by the parcelamento number, with system 100
        ' when only one system is involved and 0 when several are; otherwise it uses the selected
        ' system and cadastro.
        If WUnifica = "S" Then
            If TxtUnifica.Text = "N" Then
                FrmEmissaoBoleto.TxtSistema.Text = 100
            Else
                FrmEmissaoBoleto.TxtSistema.Text = 0
            End If
            FrmEmissaoBoleto.TxtSeqSistema.Text = TxtNrParcelamento.Text
        Else
            FrmEmissaoBoleto.TxtSistema.Text = CmbSistema.SelectedValue
            FrmEmissaoBoleto.TxtSeqSistema.Text = TxtCadastro.Text
        End If

        ' Year, month and installment are blanked so the boleto form filters only by system,
        ' sequence and debt codes.
        FrmEmissaoBoleto.TxtAno.Text = ""
        FrmEmissaoBoleto.TxtMes.Text = ""
        FrmEmissaoBoleto.TxtParcela.Text = ""
        FrmEmissaoBoleto.TxtCdDivida.Text = TxtWcddivida.Text
        FrmEmissaoBoleto.TxtCdSubDivida.Text = TxtWcdsubdivida.Text
        WEndereco = objSimulacaoAtu.endereco_parcelado(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text)
        WLerParcs = objSimulacaoAtu.LerParcelados(TxtNrParcelamento.Text)
        ' The debt description joins the system, contributor, cadastro, debt codes and address on
        ' the first lines, followed by the list of parcelled items returned by LerParcelados.
        FrmEmissaoBoleto.TxtDescricao_Debito.Text = "PARCELAMENTO DÉBITOS -> " & CmbSistema.Text + vbCr + "Divida: Contrib.: " & CmbContribuinte.SelectedValue & "- Sistema: " & CmbSistema.SelectedValue & "- Cadastro: " & TxtCadastro.Text & "- Cd.: " & TxtWcddivida.Text & "- CSB: " & TxtWcdsubdivida.Text & " - " & WEndereco & vbNewLine & WLerParcs
        FrmEmissaoBoleto.TxtTipo.Text = ""
        FrmEmissaoBoleto.ShowDialog()
    End Sub

    Private Sub BtRequerimento_Click(sender As Object, e As EventArgs) Handles BtRequerimento.Click
        Dim rel As New Stimulsoft.Report.StiReport
        rel.Load(wk_caminho_rel & "\rel_requerimento_parc.mrt")
        ' The report's stored connections are replaced by one built from rel_caminho, so the
        ' report reads from the same database as the application.
        rel.Dictionary.Databases.Clear()
        rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        rel.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
        rel("exercicio") = WkExercicio
        rel("nr_parcelamento") = TxtNrParcelamento.Text
        ' The same parcelamento number feeds both report variables.
        rel("id_parc") = TxtNrParcelamento.Text
        rel.Compile()
        rel.Show()
        ' The carnê button is enabled only once the requerimento has been opened.
        BtCarne.Enabled = True
    End Sub

    Private Sub TxtMes_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus
        Try
            ' With late-bound comparison the text is converted to a number, so "13" and "0" are
            ' cleared, while empty or non-numeric text makes the conversion throw; the Catch
            ' swallows that and leaves the box unchanged.
            If TxtMes.Text < 1 Or TxtMes.Text > 12 Or TxtMes.Text = 0 Then
                Call TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch : End Try
    End Sub

    Private Sub TxtDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesconto.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtDesconto_TextChanged(sender As Object, e As EventArgs) Handles TxtDesconto.TextChanged
        ' The box is reformatted by Utils.TextBoxMoeda on every change, which is why the other
        ' code compares such boxes to "0,00".
        Utils.TextBoxMoeda(TxtDesconto)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FrameAlteraValor.Visible = False
    End Sub

    Private Sub TxtNovoValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNovoValor.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtNovoValor_TextChanged(sender As Object, e As EventArgs) Handles TxtNovoValor.TextChanged
        Utils.TextBoxMoeda(TxtNovoValor)
    End Sub

    Private Sub BtAlteraValor_Click(sender As Object, e As EventArgs) Handles BtAlteraValor.Click
        ' An unchanged value is rejected; a higher one goes to NovoValor along with the sum of
        ' correction, fine and interest.
        If CDec(TxtNovoValor.Text) = CDec(TxtValor.Text) Then
            MsgBox("Novo Valor Inválido!")
            Exit Sub
        End If
        If CDec(TxtNovoValor.Text) > CDec(TxtValor.Text) Then
            objSimulacaoAtu.NovoValor(TxtValor.Text, TxtVlrAtual.Text, TxtNovoValor.Text, CDec(TxtCorrecao.Text) + CDec(TxtMulta.Text) + CDec(TxtJuros.Text))
        Else
            ' A lower value becomes a discount expressed as a share of the current value: from
            ' 200,00 down to 150,00 the difference is 50,00 and the percentage is 25,00, which is
            ' passed for all four discount percentages.
            Dim WDifVlr As Decimal = CDec(TxtVlrAtual.Text) - CDec(TxtNovoValor.Text)
            Dim WPercOrigem As Decimal = New Decimal()
            WPercOrigem = Math.Round((WDifVlr * 100) / CDec(TxtVlrAtual.Text), 2)
            objSimulacaoAtu.GerarDescontoAlteracao(WDifVlr, WPercOrigem, WPercOrigem, WPercOrigem, WPercOrigem, "S", "")
        End If
        FrameAlteraValor.Visible = False
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub TxtAnoFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoFinal.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        ' The header checkbox marks or unmarks every grid row according to its new state.
        objSimulacaoAtu.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Not TxtVlrHonorario.Text = "0,00" Then
            ' The old fee is swapped for the new one in the corrected total: 1.000,00 with a fee
            ' of 100,00 changed to 150,00 gives 1.050,00, and the new fee row is then added to the
            ' grid.
            TxtValorCorrigido.Text = CDec(TxtValorCorrigido.Text) - CDec(TxtHonorario.Text) + CDec(TxtVlrHonorario.Text)
            TxtHonorario.Text = TxtVlrHonorario.Text
            If Not TxtHonorario.Text = "0,00" Then
                objSimulacaoAtu.gera_honorario_grid(TxtHonorario.Text, TxtValor.Text)
            End If
        Else
            ' A zero new fee removes the current fee from the total and resets it to "0,00".
            TxtValorCorrigido.Text = CDec(TxtValorCorrigido.Text) - CDec(TxtHonorario.Text)
            TxtHonorario.Text = "0,00"
        End If
        FraHonorario.Visible = False
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        FraHonorario.Visible = False
    End Sub

    Private Sub TxtVlrAtual_TextChanged(sender As Object, e As EventArgs) Handles TxtVlrAtual.TextChanged

    End Sub

    Private Sub TxtVlrHonorario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVlrHonorario.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtVlrHonorario_TextChanged(sender As Object, e As EventArgs) Handles TxtVlrHonorario.TextChanged
        Utils.TextBoxMoeda(TxtVlrHonorario)
    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same synchronisation as SelectedIndexChanged, with any exception from the assignment
            ' ignored so the box keeps its previous text.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            'OK
        End Try
    End Sub

    Private Sub BtAdcContribuinte_Click(sender As Object, e As EventArgs) Handles BtAdcContribuinte.Click
        FrmContribuinte.ShowDialog()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' With no debt rows there is nothing to simulate, so the click does nothing.
        If GridItens.Rows.Count = 0 Then Exit Sub

        Dim WChave As String = ""
        ' GerarSimulacao returns the key of the simulation rows it stored; an empty key is treated
        ' as failure and no report is opened.
        WChave = objSimulacaoAtu.GerarSimulacao(Now(), TxtVencimento.Value.Date, TxtContribuinte.Text, CmbSistema.SelectedValue, WVerificaParametros)
        If WChave <> "" Then
            Dim rel As New Stimulsoft.Report.StiReport
            Dim dt As Stimulsoft.Report.Components.StiDataBand
            Dim datasource As Stimulsoft.Report.Dictionary.StiSqlSource
            Dim Wcomando As String

            rel.Load(wk_caminho_rel & "\rel_simulacao_atu.mrt")
            rel.Dictionary.Databases.Clear()
            rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            rel.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
            rel("wusuario") = WkCodUsuario
            rel("wchave") = WChave

            dt = rel.GetComponentByName("DataBand1")
            datasource = dt.DataSource
            Wcomando = ""
            ' The data band's query is replaced to read the stored simulation rows for this key
            ' and the current user, joined with the contributor's name and documents and the
            ' system description.
            Wcomando = "SELECT tb_tmp_simulacao_parc.chave, tb_tmp_simulacao_parc.data_parcelamento, tb_tmp_simulacao_parc.vencimento, tb_tmp_simulacao_parc.sistema, tb_tmp_simulacao_parc.seqsistema, tb_tmp_simulacao_parc.ano, tb_tmp_simulacao_parc.mes, tb_tmp_simulacao_parc.parcela, tb_tmp_simulacao_parc.cddivida, tb_tmp_simulacao_parc.cdsubdivida, tb_tmp_simulacao_parc.valor, tb_tmp_simulacao_parc.correcao, tb_tmp_simulacao_parc.multa, tb_tmp_simulacao_parc.juros, tb_tmp_simulacao_parc.outros, tb_tmp_simulacao_parc.valor_corrigido, tb_tmp_simulacao_parc.data_geracao, tb_tmp_simulacao_parc.localizacao, tb_tmp_simulacao_parc.contribuinte, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg,tb_contribuinte.cnpj,tb_sistemas.descricao FROM tb_tmp_simulacao_parc INNER JOIN tb_contribuinte ON tb_tmp_simulacao_parc.contribuinte = tb_contribuinte.codigo inner join tb_sistemas on tb_tmp_simulacao_parc.sistema = tb_sistemas.codigo where tb_tmp_simulacao_parc.chave = '" & WChave & "' and tb_tmp_simulacao_parc.usuario= " & WkCodUsuario
            datasource.SqlCommand = Wcomando
            rel.Compile()
            rel.Show()
        Else
            MsgBox("Erro na geração do Relatório!")
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim FrmConsulta As New FrmPesquisaContribuinte
        ' The search form is modal; its selected code is read before Dispose, and an empty code is
        ' treated as a cancelled search.
        Dim result As DialogResult = FrmConsulta.ShowDialog()

        Dim cod As String = FrmConsulta.codContrib
        FrmConsulta.Dispose()
        If cod = Nothing Or cod = "" Then
            TxtContribuinte.Focus()
            Exit Sub
        Else
            TxtContribuinte.Text = cod
            ' Setting both the text box and the combo keeps them in step without waiting for the
            ' LostFocus lookup.
            CmbContribuinte.SelectedValue = cod
        End If
    End Sub
End Class
