' Drives a tax-debt installment simulation screen: the user picks a contributor and system
' (optionally a cadastro, year, month, installment and debt codes), loads matching debts into
' GridItens, adjusts values, discounts and fees, then either prints a simulation report or
' generates the installment agreement. All database and grid work goes through the shared
' objSimulacaoAtu instance, and the form only validates input, sequences calls and toggles panels.
' The expected order is: query with Button1, optionally alter value or fees, then BtGerar, then
' BtRequerimento (which enables BtCarne), then BtCarne. WGeraParcelamento records that generation
' succeeded, so cancel and clear know how far to reset.
Imports Arrecadacao.ValidaTextBox
Imports Stimulsoft.Report

Public Class FrmSimulacaoAtu

    ''' <summary>
    ''' Single helper shared by every handler; it fills the combos and grid and holds the state that
    ''' later calls such as VerificaCadastros and GerarSimulacao read.
    ''' </summary>
    Protected objSimulacaoAtu As New dbSimulacaoAtu
    ''' <summary>
    ''' Set to "S" only after BtGerar succeeds; BtCancela uses it to decide between a full reset and
    ''' just unlocking.
    ''' </summary>
    Private WGeraParcelamento As String
    Private WPorcentagemPrimeira As String = ""
    ''' <summary>
    ''' Passed to GerarSimulacao; cleared when the user declines discount parameters in
    ''' Button1_Click.
    ''' </summary>
    Private WVerificaParametros As String = ""
    ''' <summary>
    ''' Checked together with system 1 after generation to decide whether to open the water-bill
    ''' linking dialog.
    ''' </summary>
    Private WFaturaAgua As String = ""

    ''' <summary>
    ''' SoNumeros returns 0 for rejected keys; marking the event handled drops that character, so
    ''' only accepted keys reach the box. The other KeyPress handlers below repeat this pattern.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the contributor and system combos before Limpar resets the screen, so the reset works
    ''' on populated lists.
    ''' </summary>
    Private Sub FrmSimulacaoAtu_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objSimulacaoAtu.AlimentaContribuinte()
        objSimulacaoAtu.AlimentaSistema()

        objSimulacaoAtu.Limpar()
        TxtVencimento.Focus()

    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' An empty return is taken as "found" and selects the combo entry; any other return is
            ' treated as not registered and clears the code.
            Dim rnome As String = objSimulacaoAtu.BuscaContribuinte(TxtContribuinte.Text)
            If rnome = "" Then
                ' CInt runs only on text that passed the numeric KeyPress filter.
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtContribuinte.TextChanged

        ' Clearing the code also clears the combo, which keeps the two controls in step.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If

    End Sub

    Private Sub CmbContribuinte_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles CmbContribuinte.GotFocus
        ' Reloads the list once after the contributor form reports a save; the
        ' SelectedIndexChanged handler resets the flag to False so the reload does not repeat.
        If FrmContribuinte.salvo = True Then
            objSimulacaoAtu.AlimentaContribuinte()
        End If
    End Sub


    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        ' Copies the selected key into the code box; exceptions from a missing or non-convertible
        ' SelectedValue while the list is rebinding are swallowed.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            FrmContribuinte.salvo = False
        Catch ex As Exception

        End Try

    End Sub


    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Runs the debt query: validates the required fields, asks for a password when no cadastro is
    ''' given, locks the screen around ConsultaDivida, optionally applies discount parameters, then
    ''' disables the filter frame until Limpar or a post-generation cancel re-enables it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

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

        Dim rspsenha As String

        If TxtCadastro.Text = "" Then
            Dim senha As String

            senha = InputBox("Digite uma senha para liberação:")

            ' The expected password is the day of the month times the configured SenhaLiberacao,
            ' so the valid entry changes every day; the comparison is done on strings.
            rspsenha = Now.Day * My.Settings.SenhaLiberacao

            If senha <> rspsenha Then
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

        ' Bloquear and DesBloquear bracket the long query, and the loading picture is refreshed
        ' explicitly because the UI thread is busy until ConsultaDivida returns.
        objSimulacaoAtu.Bloquear()

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' Every filter is passed as raw text; empty boxes reach ConsultaDivida as empty strings.
        objSimulacaoAtu.ConsultaDivida(CInt(TxtContribuinte.Text), CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, TxtDesconto.Text, ChCorrente.Checked)

        If WVerificaParametros = "S" Then

            ' Declining clears WVerificaParametros, so the later simulation report is built
            ' without parameters.
            If MsgBox("Deseja aplicar parametros de desconto no parcelamento?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                objSimulacaoAtu.CalculaParametros(1, TxtVencimento.Value.Date, CmbSistema.SelectedValue)

            Else
                WVerificaParametros = ""
            End If

        End If

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        objSimulacaoAtu.DesBloquear()

        ' Locking the filters keeps the grid tied to the query that produced it.
        Frame.Enabled = False

    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Clearing the selection empties CmbSistema.Text, so Button1 will demand a system
            ' again.
            Me.CmbSistema.SelectedIndex = -1
        End If
    End Sub


    Private Sub GridItens_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
       Handles GridItens.CellValueChanged

        Try
            ' Recalculates totals after any cell change; errors from rows that are not yet
            ' complete are ignored.
            objSimulacaoAtu.SomarValorGrid()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles GridItens.CurrentCellDirtyStateChanged
        ' Committing the edit immediately makes CellValueChanged fire on the toggle itself instead
        ' of when the cell loses focus, so totals update at once.
        If Me.GridItens.IsCurrentCellDirty Then
            Me.GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtCadastro.LostFocus

        ' Finds the contributor from system plus cadastro, but only when no contributor code has
        ' been typed, so a manual choice is never overwritten.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            Dim rnome As Integer
            rnome = objSimulacaoAtu.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            ' A return of 0 means no owner was found, and the fields stay empty.
            If rnome <> 0 Then
                TxtContribuinte.Text = rnome
                CmbContribuinte.SelectedValue = rnome

            End If
        End If

    End Sub

    ''' <summary>
    ''' After a generated installment, cancelling unlocks and resets the whole screen; before that,
    ''' it only releases the lock (DesTrava) and hides the confirmation panel, keeping the queried
    ''' data.
    ''' </summary>
    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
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

    ''' <summary>
    ''' Generates the installment agreement. The button is disabled first, so repeated clicks cannot
    ''' start a second generation while this one runs.
    ''' </summary>
    Private Sub BtGerar_Click(sender As Object, e As EventArgs) Handles BtGerar.Click
        BtGerar.Enabled = False

        Dim Wchave As String
        Dim WCadastrosIguais As String = "N"

        ' Fee text is compared against the formatted zero "0,00"; any other value adds a fee line
        ' to the grid before the totals are saved.
        If TxtHonorario.Text <> "0,00" Then
            objSimulacaoAtu.gera_honorario_grid(TxtHonorario.Text, TxtValor.Text)
        End If

        WCadastrosIguais = objSimulacaoAtu.VerificaCadastros

        TxtUnifica.Text = objSimulacaoAtu.VerificaSistemas

        ' If the rows share a cadastro or span several systems, the multi-tribute routine is used;
        ' otherwise the single-tribute one. Both take the same arguments.
        If WCadastrosIguais = "S" Or TxtUnifica.Text = "S" Then
            Wchave = objSimulacaoAtu.AtualizaValoresTributosVarios(Now, TxtVencimento.Value, 1, CInt(TxtContribuinte.Text), CDec(TxtValorCorrigido.Text), CDec(TxtDesconto.Text), CDec(txtvalor_desconto.Text), TxtCorrecao_Original.Text, TxtMulta_Original.Text, TxtJuros_Original.Text, ChRepetir.Checked)
        Else
            Wchave = objSimulacaoAtu.AtualizaValoresTributos(Now, TxtVencimento.Value, 1, CInt(TxtContribuinte.Text), CDec(TxtValorCorrigido.Text), CDec(TxtDesconto.Text), CDec(txtvalor_desconto.Text), TxtCorrecao_Original.Text, TxtMulta_Original.Text, TxtJuros_Original.Text, ChRepetir.Checked)
        End If

        ' A numeric or empty key counts as success; any other text is treated as a failure
        ' message.
        If IsNumeric(Wchave) Or Wchave = "" Then

            MsgBox("Parcelamento Gerado com Sucesso!")

            BtGerar.Enabled = False
            WGeraParcelamento = "S"

            ' The linking dialog receives one installment, dated now, with month and year taken
            ' from the due date; for example, a due date of 10/03 in a given year yields month 3
            ' and that year.
            If WFaturaAgua = "S" And CmbSistema.SelectedValue = 1 Then

                FrmAguaVincularParcelamento.TxtParcelamento.Text = TxtNrParcelamento.Text
                FrmAguaVincularParcelamento.TxtCadastro.Text = TxtCadastro.Text
                FrmAguaVincularParcelamento.TxtDataParcelamento.Text = Now
                FrmAguaVincularParcelamento.TxtQtdParcelas.Text = 1
                FrmAguaVincularParcelamento.TxtMes.Value = Month(CDate(TxtVencimento.Text))
                FrmAguaVincularParcelamento.TxtAno.Value = Year(CDate(TxtVencimento.Text))

                Dim result = FrmAguaVincularParcelamento.ShowDialog()

            End If

            ' The requirement report is enabled only after a successful generation, and it in turn
            ' enables BtCarne.
            BtRequerimento.Enabled = True

        Else

            MsgBox("Problemas na geração do Parcelamento, entre em contato com suporte técnico!")

        End If

    End Sub


    Private Sub BtSimulacao_Click(sender As Object, e As EventArgs) Handles BtSimulacao.Click
        PainelSimulacao.Visible = False
    End Sub

    ''' <summary>
    ''' Prepares the payment-slip form. When the rows share a cadastro, the slip is keyed by the
    ''' installment number under system 100 (TxtUnifica "N") or 0; otherwise it is keyed by the real
    ''' system and cadastro.
    ''' </summary>
    Private Sub BtCarne_Click(sender As Object, e As EventArgs) Handles BtCarne.Click
        Dim WcadastrosIguais As String = "N"
        Dim Wendereco As String = ""
        Dim WdebitosParcelamento As String = ""

        FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text

        WcadastrosIguais = objSimulacaoAtu.VerificaCadastros

        TxtUnifica.Text = objSimulacaoAtu.VerificaSistemas

        If WcadastrosIguais = "S" Then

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

        ' Year, month and installment are blanked so the slip form does not filter by a single
        ' period.
        FrmEmissaoBoleto.TxtAno.Text = ""
        FrmEmissaoBoleto.TxtMes.Text = ""
        FrmEmissaoBoleto.TxtParcela.Text = ""
        FrmEmissaoBoleto.TxtCdDivida.Text = TxtWcddivida.Text
        FrmEmissaoBoleto.TxtCdSubDivida.Text = TxtWcdsubdivida.Text

        Wendereco = objSimulacaoAtu.endereco_parcelado(CDbl(TxtContribuinte.Text), CmbSistema.SelectedValue, TxtCadastro.Text)

        WdebitosParcelamento = objSimulacaoAtu.LerParcelados(TxtNrParcelamento.Text)

        ' The description combines the system name, contributor, system code, cadastro and debt
        ' codes with the address and the list of installment debts returned by LerParcelados.
        FrmEmissaoBoleto.TxtDescricao_Debito.Text = "PARCELAMENTO DÉBITOS -> " & CmbSistema.Text & vbCr & _
            "Divida: Contrib.: " & CmbContribuinte.SelectedValue & _
            "- Sistema: " & CmbSistema.SelectedValue & _
            "- Cadastro: " & TxtCadastro.Text & _
            "- Cd.: " & TxtWcddivida.Text & _
            "- CSB: " & TxtWcdsubdivida.Text & " - " & Wendereco & vbCrLf & WdebitosParcelamento

        FrmEmissaoBoleto.TxtTipo.Text = ""
        FrmEmissaoBoleto.ShowDialog()
    End Sub

    ''' <summary>
    ''' Prints the requirement for the generated installment. The template's database entries are
    ''' replaced with one SQL connection from rel_caminho, so the report always reads the current
    ''' database.
    ''' </summary>
    Private Sub BtRequerimento_Click(sender As Object, e As EventArgs) Handles BtRequerimento.Click

        Dim Report1 As New StiReport
        Report1.Load(wk_caminho_rel & "\" & "rel_requerimento_parc.mrt")

        Report1.Dictionary.Databases.Clear()
        Dim datasource As New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
        Report1.Dictionary.Databases.Add(datasource)

        Report1.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' nr_parcelamento and id_parc both receive the installment number.
        Report1("exercicio") = WkExercicio
        Report1("nr_parcelamento") = TxtNrParcelamento.Text
        Report1("id_parc") = TxtNrParcelamento.Text

        Report1.Compile()
        Report1.Show()

        ' The payment slip becomes available only after the requirement has been shown.
        BtCarne.Enabled = True

    End Sub

    Private Sub TxtMes_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtMes.LostFocus
        Try

            ' Values outside 1 to 12 are cleared with a message; empty or non-numeric text makes
            ' CDbl throw, and that exception is swallowed without a message.
            If CDbl(TxtMes.Text) < 1 OrElse CDbl(TxtMes.Text) > 12 OrElse CDbl(TxtMes.Text) = 0 Then

                TxtMes.Clear()

                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", vbInformation)

            End If

        Catch

        End Try
    End Sub

    Private Sub TxtDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesconto.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtDesconto_TextChanged(sender As Object, e As EventArgs) Handles TxtDesconto.TextChanged
        ' Passes the box to TextBoxMoeda after every change, the same as for the other money
        ' boxes.
        TextBoxMoeda(Me.TxtDesconto)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FrameAlteraValor.Visible = False
    End Sub

    Private Sub TxtNovoValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNovoValor.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtNovoValor_TextChanged(sender As Object, e As EventArgs) Handles TxtNovoValor.TextChanged
        TextBoxMoeda(Me.TxtNovoValor)
    End Sub

    ''' <summary>
    ''' Applies a manually entered total. A value equal to TxtValor is rejected; a higher value goes
    ''' to NovoValor with correction plus fine plus interest; a lower one becomes a discount.
    ''' </summary>
    Private Sub BtAlteraValor_Click(sender As Object, e As EventArgs) Handles BtAlteraValor.Click

        If CDec(TxtNovoValor.Text) = CDec(TxtValor.Text) Then
            MsgBox("Novo Valor Inválido!")
            Exit Sub
        End If

        Dim Desconto As Decimal
        Dim DescPercentual As Decimal

        If CDec(TxtNovoValor.Text) > CDec(TxtValor.Text) Then

            objSimulacaoAtu.NovoValor(CDec(TxtValor.Text), CDec(TxtVlrAtual.Text), CDec(TxtNovoValor.Text), CDec(TxtCorrecao.Text) + CDec(TxtMulta.Text) + CDec(TxtJuros.Text))

        Else

            ' The discount is measured from TxtVlrAtual. For example, current 1000,00 and new
            ' 850,00 give 150,00, and 150*100/1000 gives 15,00 percent.
            Desconto = CDec(TxtVlrAtual.Text) - CDec(TxtNovoValor.Text)

            DescPercentual = 0

            DescPercentual = Math.Round(Desconto * 100 / CDec(TxtVlrAtual.Text), 2)

            ' The same percentage is passed for all four discount slots, with "S" as the flag.
            objSimulacaoAtu.GerarDescontoAlteracao(Desconto, DescPercentual, DescPercentual, DescPercentual, DescPercentual, "S", "")

        End If

        FrameAlteraValor.Visible = False

    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub TxtAnoFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoFinal.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click

        ' Applies the header checkbox state to every grid row through MarcarTodos.
        objSimulacaoAtu.MarcarTodos(ch_sel.Checked)

    End Sub

    ''' <summary>
    ''' Replaces the fee: the old fee is subtracted from the corrected total and the new one added.
    ''' For example, 1000,00 with fee 100,00, changed to 150,00, gives 1050,00. A new fee of "0,00"
    ''' removes the old fee instead.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        If TxtVlrHonorario.Text <> "0,00" Then

            TxtValorCorrigido.Text = CDec(TxtValorCorrigido.Text) - CDec(TxtHonorario.Text) + CDec(TxtVlrHonorario.Text)
            TxtHonorario.Text = TxtVlrHonorario.Text
            If TxtHonorario.Text <> "0,00" Then
                objSimulacaoAtu.gera_honorario_grid(TxtHonorario.Text, TxtValor.Text)
            End If

        Else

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
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVlrHonorario_TextChanged(sender As Object, e As EventArgs) Handles TxtVlrHonorario.TextChanged
        TextBoxMoeda(Me.TxtVlrHonorario)
    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same syncing as SelectedIndexChanged, for text typed into the combo.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtAdcContribuinte_Click(sender As Object, e As EventArgs) Handles BtAdcContribuinte.Click
        FrmContribuinte.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds the simulation report. GerarSimulacao writes rows to tb_tmp_simulacao_parc and
    ''' returns their key; an empty key means nothing was generated.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        If GridItens.Rows.Count = 0 Then
            Exit Sub
        End If

        Dim Wchave As String
        Wchave = ""
        Wchave = objSimulacaoAtu.GerarSimulacao(Now, TxtVencimento.Value.Date, CDbl(TxtContribuinte.Text), CmbSistema.SelectedValue, WVerificaParametros)

        If Wchave <> "" Then

            Dim Report1 As New StiReport
            Report1.Load(wk_caminho_rel & "\" & "rel_simulacao_atu.mrt")

            Report1.Dictionary.Databases.Clear()
            Dim datasource As New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
            Report1.Dictionary.Databases.Add(datasource)

            Report1.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

            Report1("wusuario") = WkCodUsuario
            Report1("wchave") = Wchave

            ' The SQL of DataBand1 is replaced so the report shows only this key and the current
            ' user's rows; single quotes in the key are doubled before it is placed in the
            ' literal.
            Dim band As Components.StiDataBand = CType(Report1.GetComponentByName("DataBand1"), Components.StiDataBand)
            Dim src As Dictionary.StiSqlSource = CType(band.DataSource, Dictionary.StiSqlSource)

            Dim wsql As String = ""

            wsql = "SELECT tb_tmp_simulacao_parc.chave, tb_tmp_simulacao_parc.data_parcelamento, tb_tmp_simulacao_parc.vencimento, " & _
                "tb_tmp_simulacao_parc.sistema, tb_tmp_simulacao_parc.seqsistema, tb_tmp_simulacao_parc.ano, tb_tmp_simulacao_parc.mes, " & _
                "tb_tmp_simulacao_parc.parcela, tb_tmp_simulacao_parc.cddivida, tb_tmp_simulacao_parc.cdsubdivida, " & _
                "tb_tmp_simulacao_parc.valor, tb_tmp_simulacao_parc.correcao, tb_tmp_simulacao_parc.multa, tb_tmp_simulacao_parc.juros, " & _
                "tb_tmp_simulacao_parc.outros, tb_tmp_simulacao_parc.valor_corrigido, tb_tmp_simulacao_parc.data_geracao, " & _
                "tb_tmp_simulacao_parc.localizacao, tb_tmp_simulacao_parc.contribuinte, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg," & _
                "tb_contribuinte.cnpj,tb_sistemas.descricao " & _
                "FROM tb_tmp_simulacao_parc INNER JOIN tb_contribuinte ON tb_tmp_simulacao_parc.contribuinte = tb_contribuinte.codigo inner join tb_sistemas on tb_tmp_simulacao_parc.sistema = tb_sistemas.codigo where tb_tmp_simulacao_parc.chave = " & "'" & Replace(Wchave, "'", "''") & "'" & " and tb_tmp_simulacao_parc.usuario= " & WkCodUsuario

            src.SqlCommand = wsql

            Report1.Compile()
            Report1.Show()

        Else
            MsgBox("Erro na geração do Relatório!")
        End If
    End Sub

    ''' <summary>
    ''' Opens the contributor search. codContrib is read before Dispose, because the form is
    ''' released right after; an empty code means nothing was chosen, and focus returns to the code
    ''' box.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim frm As New FrmPesquisaContribuinte

        Dim result = frm.ShowDialog()

        Dim codContrib As String = frm.codContrib
        frm.Dispose()

        If codContrib = Nothing Or codContrib = "" Then

            TxtContribuinte.Focus()

        Else
            TxtContribuinte.Text = codContrib
            CmbContribuinte.SelectedValue = CInt(codContrib)
        End If

    End Sub

End Class
