' Handles the screen that turns a contribuinte's debts into a parcelamento; every database and
' grid operation goes through objParcelamento, and the handlers here validate input and sequence
' the steps. Load reads the discount and water-billing flags and fills the lists; Button1 queries
' the debts with the chosen filters and may add discount parameters and honorários; grid edits
' retotal; BtConfirma validates and locks the form; BtGerar writes the agreement and sets
' WGeraParcelamento to "S". BtCancela and BtLimpar unlock and clear. The form-level fields
' WVerificaParametros, WFaturaAgua, WValorHonorarios and WGeraParcelamento, plus the session
' values in CadSis, carry state between these steps.
Imports Arrecadacao.ValidaTextBox
Partial Public Class FrmParcelamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses of this partial class attach to these designer-created
    ''' grid columns and entrada-panel controls.
    ''' </summary>
    Friend WithEvents nova_corre_parcto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nova_multa_parcto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nova_juros_parcto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents honorario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ajuizamento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrameEntrada As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtVlrEntrada As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button

    ''' <summary>
    ''' SoNumeros, imported from ValidaTextBox, returns 0 for a rejected key; setting Handled then
    ''' drops that key. The same filter is repeated for the year, cadastro, parcela and dívida
    ''' fields.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' BuscaContribuinte returns an empty string when the code exists and a message
            ' otherwise. CInt throws if the typed number is too large for Integer.
            Dim WMsgContribuinte As String = objParcelamento.BuscaContribuinte(CInt(TxtContribuinte.Text))
            If WMsgContribuinte = "" Then
                ' Setting SelectedValue raises CmbContribuinte_SelectedIndexChanged, which writes
                ' the value back into this text box and clears FrmContribuinte.salvo.
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub


    Private Sub TxtContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Once the code is erased, the combo is given -1 so it no longer matches the old code.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_GotFocus(sender As Object, e As System.EventArgs) Handles CmbContribuinte.GotFocus
        ' FrmContribuinte.salvo is a shared flag: when true, the list is reloaded on focus so a
        ' newly saved contribuinte appears, and SelectedIndexChanged resets it to False.
        If FrmContribuinte.salvo Then
            objParcelamento.AlimentaContribuinte()
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any exception from copying the selected value is ignored, and the text box keeps its
        ' previous content.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            FrmContribuinte.salvo = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmParcelamento_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The tipo pessoa argument is blank here; Button1 queries the parameters again with the
        ' contribuinte's real tipo pessoa.
        WVerificaParametros = objParcelamento.VerificaParametros(CadSis.WkExercicio, "")
        WFaturaAgua = objParcelamento.VerificaParametrosFaturaAgua(CadSis.WkExercicio)

        objParcelamento.AlimentaContribuinte()
        objParcelamento.AlimentaSistema()
        objParcelamento.Limpar()

        ' Only users whose WkAdm is "Sim" may change the correction options.
        If CadSis.WkAdm <> "Sim" Then
            GrCorrecoes.Enabled = False
        End If

        TxtVencimento.Focus()

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If CmbContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!")
            TxtContribuinte.Focus()
            Exit Sub
        End If

        ' The tipo pessoa is looked up first because it changes the discount parameters checked
        ' next and the later CalculaParametros call.
        Dim WtipoPessoa As String = objParcelamento.BuscaTipoPessoa(CInt(TxtContribuinte.Text))
        WVerificaParametros = objParcelamento.VerificaParametros(CadSis.WkExercicio, WtipoPessoa)

        ' Sistema is required for every firm code except 62.
        If CmbSistema.Text = "" And CadSis.WkCodFirma <> 62 Then
            MsgBox("Sistema Obrigatório!")
            CmbSistema.Focus()
            Exit Sub
        End If
        ' A blank cadastro is handled by firm code: firm 22 jumps straight to the query, and firm
        ' 21 needs a release password. For all other firms the Else branch requires a cadastro
        ' unless the sistema value is 6 or 88.
        If TxtCadastro.Text = "" And (CadSis.WkCodFirma = 21 Or CadSis.WkCodFirma = 22) Then
            If CadSis.WkCodFirma = 22 Then
                GoTo skip

            End If
            Dim senha = InputBox("Digite uma senha para liberação:")
            ' The expected password is the current day of the month multiplied by the
            ' SenhaLiberacao setting, compared as text.
            If senha <> CStr(Now.Day * My.Settings.SenhaLiberacao) Then
                MsgBox("Senha Inválida, Operação Cancelada!")
                Exit Sub
            End If
        Else
            If CmbSistema.SelectedValue <> 6 And CmbSistema.SelectedValue <> 88 Then
                If TxtCadastro.Text = "" Then
                    MsgBox("Cadastro Obrigatório!")
                    TxtCadastro.Focus()
                    Exit Sub
                End If
            End If
        End If

skip:

        ' Bloquear and DesBloquear bracket the query. Refresh forces the loading picture to paint,
        ' because the query runs on the UI thread.
        objParcelamento.Bloquear()

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' CDec(TxtDesconto.Text) throws if the discount box does not hold a decimal number.
        objParcelamento.ConsultaDivida(CInt(TxtContribuinte.Text), CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text,
                                       TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value,
                                       ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, CDec(TxtDesconto.Text), ChCorrente.Checked)
        If WVerificaParametros = "S" Then
            ' A No answer clears WVerificaParametros, so the discount parameters are not applied.
            If MsgBox("Deseja aplicar parametros de desconto no parcelamento?", MsgBoxStyle.YesNo) = vbYes Then
                objParcelamento.CalculaParametros(TxtQtdParcela.Value, TxtVencimento.Value.Date, CmbSistema.SelectedValue, WtipoPessoa)
            Else
                WVerificaParametros = ""
            End If
        End If
        ' Honorários are added only when the exercício has them configured and Corrente is
        ' unchecked.
        If objParcelamento.VerificaHonorariosDam(CadSis.WkExercicio) > 0 And ChCorrente.Checked = False Then
            WValorHonorarios = objParcelamento.BuscaValorHonorarios(CadSis.WkExercicio)

            ' The "0,00" test skips the addition if honorários are already present, so a repeated
            ' query does not add them twice.
            If WValorHonorarios > 0 And TxtHonorario.Text = "0,00" Then

                ' The configured value is a percentage of the corrected total. For example, a
                ' corrected total of 1000,00 at 10 gives 100,00, and the corrected total becomes
                ' 1100,00.
                Dim WValorHonorarios_ As Decimal = Math.Round(((CDec(TxtValorCorrigido.Text) * WValorHonorarios) / 100), 2)

                TxtVlrHonorario.Text = WValorHonorarios_
                TxtHonorario.Text = TxtVlrHonorario.Text
                TxtValorCorrigido.Text = CDec(TxtValorCorrigido.Text) + CDec(TxtHonorario.Text)

                If TxtHonorario.Text <> "0,00" Then
                    objParcelamento.gera_honorario_grid(CDec(TxtHonorario.Text), CDec(TxtValor.Text), WValorHonorarios)
                End If
            End If

        End If
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        objParcelamento.DesBloquear()
        ' Frame stays disabled after a query so the filters cannot change under the results;
        ' BtLimpar and BtCancela enable it again.
        Frame.Enabled = False

        If CadSis.WkCadligHerdarDebito = "Não" And CmbSistema.SelectedValue = 1 Then
            ' ContarDevedores uses the same filters as ConsultaDivida. A count above 1 means other
            ' debtors share the cadastro, which is only reported when inherited debts are turned
            ' off and the sistema value is 1.
            If objParcelamento.ContarDevedores(CInt(TxtContribuinte.Text), CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value) > 1 Then
                MsgBox("*** ATENÇÃO *** Existem débito(s) vinculado(s) a outro contribuinte nesse cadastro\período informado!")
            End If
        End If
    End Sub


    Private Sub CmbSistema_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        ' The Delete key clears the sistema so the query can run without one.
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' Honorários are totalled before the values, and both run on every committed cell
            ' change.
            objParcelamento.SomarHonorarioGrid()
            objParcelamento.SomarValorGrid()
        Catch ex As Exception
            MsgBox("Erro ao somar os valores do parcelamento: " & ex.Message)
        End Try
    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            ' Committing on the dirty event makes edits, such as checkbox toggles, raise
            ' CellValueChanged at once instead of when the cell loses focus.
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCadastro.LostFocus
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            ' The contribuinte is filled in from the cadastro only when it is empty; a return of 0
            ' means no owner was found and nothing changes.
            Dim Wcontribuinte As Integer = objParcelamento.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If Wcontribuinte <> 0 Then
                TxtContribuinte.Text = Wcontribuinte
                CmbContribuinte.SelectedValue = Wcontribuinte
            End If
        End If
    End Sub

    Private Sub BtConfirma_Click(sender As System.Object, e As System.EventArgs) Handles BtConfirma.Click
        Dim msg As String = ""
        If GridItens.Rows.Count = 0 Then
            Exit Sub
        End If
        ' VerificaMovimento refreshes CadSis.WkMovimento, and Nothing means no movimento is open.
        CadSis.VerificaMovimento()
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        ' Both dates must fall after the closing date in CadSis.WkEncerrado; a date equal to it is
        ' also refused.
        If TxtVencimento.Value.Date <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If
        If TxtDataParcelamento.Value.Date <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        ' A non-empty result from VerificaCertidao only triggers a warning, and the user can still
        ' continue.
        msg = objParcelamento.VerificaCertidao
        If msg <> "" Then
            If MsgBox("ATENÇÃO!!! Possivelmente consta divida ajuizada para o(s) registro(s) selecionado(s), continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        If TxtValorCorrigido.Text = "0,00" Then
            MsgBox("Valor Corrigido Inválido para Geração do Parcelamento!")
            Exit Sub
        End If
        Me.PainelSimulacao.Visible = False

        ' Trava locks the results while FrameConfirma is open; BtCancela undoes this with
        ' DesTrava. Requerimento and Carne stay disabled until BtGerar succeeds.
        objParcelamento.Trava()
        Me.BtGerar.Enabled = True

        Me.BtRequerimento.Enabled = False
        Me.BtCarne.Enabled = False

        Me.FrameConfirma.Visible = True
        Me.BtGerar.Focus()
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        ' WGeraParcelamento is "S" only after a successful BtGerar. In that case cancelling resets
        ' the whole form; otherwise it only unlocks the results and closes the confirmation panel,
        ' keeping the query for more edits.
        If WGeraParcelamento = "S" Then
            objParcelamento.DesTrava()
            Me.FrameConfirma.Visible = False
            Me.Frame.Enabled = True
            WGeraParcelamento = ""
            objParcelamento.Limpar()
            Me.TxtVencimento.Focus()
            Me.Button2.Text = "Altera Vlr."
        Else
            objParcelamento.DesTrava()
            Me.FrameConfirma.Visible = False

        End If
    End Sub

    Private Sub BtLimpar_Click(sender As System.Object, e As System.EventArgs) Handles BtLimpar.Click
        Me.Frame.Enabled = True
        WGeraParcelamento = ""
        objParcelamento.Limpar()
        Me.TxtVencimento.Focus()
    End Sub

    Private Sub BtGerar_Click(sender As System.Object, e As System.EventArgs) Handles BtGerar.Click
        Dim msg As String
        Dim WTodos_Cadastro As String = "N"
        ' The button is disabled before the work and stays disabled after success or failure; only
        ' BtConfirma enables it again.
        Me.BtGerar.Enabled = False

        If TxtHonorario.Text <> "0,00" Then
            ' The honorário grid rows are rebuilt from the current honorário, base value and
            ' percentage before anything is written.
            objParcelamento.gera_honorario_grid(CDec(TxtHonorario.Text), CDec(TxtValor.Text), WValorHonorarios)
        End If
        '==================================================================VERIFICA CADASTROS
        WTodos_Cadastro = objParcelamento.VerificaCadastros()
        TxtUnifica.Text = objParcelamento.VerificaSistemas()

        ' For firm code 60, a parcelamento dated on or before the fixed cutoff with a non-zero
        ' discount has its vencimento forced to that cutoff.
        If CadSis.WkCodFirma = 60 And TxtDataParcelamento.Value <= CDate("2026-09-21") And txtdesconto.text <> "0,00" Then
            txtvencimento.value = CDate("2026-09-21")
        End If
        'MODIFICADO EM 25/06/2010
        If WTodos_Cadastro = "S" Or TxtUnifica.Text = "S" Then
            msg = objParcelamento.AtualizaValoresTributosVarios(TxtDataParcelamento.Value, TxtVencimento.Value, TxtQtdParcela.Value, TxtContribuinte.Text, TxtValorCorrigido.Text, TxtDesconto.Text, txtvalor_desconto.text, TxtCorrecao_Original.Text, TxtMulta_Original.Text, TxtJuros_Original.Text, ChRepetir.Checked)
        Else
            msg = objParcelamento.AtualizaValoresTributos(TxtDataParcelamento.Value, TxtVencimento.Value, TxtQtdParcela.Value, TxtContribuinte.Text, TxtValorCorrigido.Text, TxtDesconto.Text, txtvalor_desconto.text, TxtCorrecao_Original.Text, TxtMulta_Original.Text, TxtJuros_Original.Text, ChRepetir.Checked)
        End If
        '=================================================================
        If IsNumeric(msg) Or msg = "" Then
            MsgBox("Parcelamento Gerado com Sucesso!")
            Me.BtGerar.Enabled = False
            ' Setting this to "S" makes a later BtCancela do a full reset.
            WGeraParcelamento = "S"


            'Executa os vinculos de AGUA\ESGOTO com o parcelamento gerado
            If WFaturaAgua = "S" And CmbSistema.SelectedValue = 1 Then

                FrmAguaVincularParcelamento.TxtParcelamento.Text = TxtNrParcelamento.Text
                FrmAguaVincularParcelamento.TxtCadastro.Text = TxtCadastro.Text
                FrmAguaVincularParcelamento.TxtDataParcelamento.Text = TxtDataParcelamento.Text
                FrmAguaVincularParcelamento.TxtQtdParcelas.Text = TxtQtdParcela.Value
                FrmAguaVincularParcelamento.TxtMes.Value = Month(TxtVencimento.Text)
                FrmAguaVincularParcelamento.TxtAno.Value = Year(TxtVencimento.Text)

                Dim result As DialogResult = FrmAguaVincularParcelamento.ShowDialog()

            End If
            'FIM DA EXECUÇÃO DOS VINCULOS DE AGUA\ESGOTO COM O PARCELAMENTO

            Me.BtRequerimento.Enabled = True
        Else
            MsgBox("Problemas na geração do Parcelamento, entre em contato com suporte técnico!")
        End If

    End Sub


End Class
