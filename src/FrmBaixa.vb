''' <summary>
''' Manual settlement of a debt (Baixa Manual de Dívida). dbBaixa fills and reads this screen's
''' controls through its default instance: the debt is found by nosso número or by its key,
''' correction, fine and interest are worked out for the payment date, the amount paid is shared
''' over its taxes, and the settlement is recorded as manual (tipo_baixa 0).
''' </summary>
Public Class FrmBaixa
    Protected objBaixa As New dbBaixa
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' The system and bank combos are filled first so that Limpar can reset them along with the
    ''' rest of the screen.
    ''' </summary>
    Private Sub FrmBaixa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objBaixa.AlimentaSistema()
        objBaixa.AlimentaBanco()
        objBaixa.Limpar()
    End Sub

    Private Sub BtConsultar_Click(sender As Object, e As EventArgs) Handles BtConsultar.Click
        Dim retorno As String
        ' A nosso número takes precedence. When it is filled, the seven key fields are ignored and
        ' no separate check for an earlier payment is made here.
        If TxtNossoNumero.Text <> "" Then
            retorno = objBaixa.BuscaNossoNumero(Val(TxtNossoNumero.Text), "", 0, "", "N")
        Else
            If CmbSistema.Text = "" Or TxtCadastro.Text = "" Or TxtAno.Text = "" Or TxtMes.Text = "" Or TxtParcela.Text = "" Or TxtCodDivida.Text = "" Or TxtCodSubDivida.Text = "" Then
                MsgBox("Informe o Nosso Número ou a chave completa da dívida!")
                Exit Sub
            End If
            ' A debt found by its full key is refused when VerificaPagamento counts an earlier
            ' settlement of it.
            If objBaixa.VerificaPagamento(CmbSistema.SelectedValue, Val(TxtCadastro.Text), Val(TxtAno.Text), Val(TxtMes.Text), Val(TxtParcela.Text), Val(TxtCodDivida.Text), Val(TxtCodSubDivida.Text)) > 0 Then
                MsgBox("Dívida já baixada!")
                Exit Sub
            End If
            retorno = objBaixa.BuscaDivida(CmbSistema.SelectedValue, Val(TxtCadastro.Text), Val(TxtAno.Text), Val(TxtMes.Text), Val(TxtParcela.Text), Val(TxtCodDivida.Text), Val(TxtCodSubDivida.Text))
        End If
        ' The search returns "" on success. "Erro" becomes a generic message, and any other text
        ' is shown as it is.
        If retorno <> "" Then
            MsgBox(If(retorno = "Erro", "Dívida não encontrada ou já baixada!", retorno))
            Exit Sub
        End If
        ' Disabling the search group marks a debt as loaded. Together with a filled TxtVencimento,
        ' this is the test the other handlers use before recalculating or saving.
        GroupDivida.Enabled = False
        Calcular()
        TxtValorPago.Focus()
    End Sub

    ''' <summary>
    ''' Charges for the payment date, then the share over the taxes of the suggested value, or of
    ''' the amount now typed when manterPago is set. CalculaGeral zeroes the charges when less than
    ''' the value is paid, so they are always worked out again first.
    ''' </summary>
    Private Sub Calcular(Optional manterPago As Boolean = False)
        ' The typed amount is kept aside so that, with manterPago, it can be put back after
        ' CalculaValorSugerido has filled the charge fields.
        Dim pago As String = TxtValorPago.Text
        objBaixa.CalculaValorSugerido(CDate(TxtVencimento.Text), TxtPagamento.Value.Date, CDec(TxtValor.Text), TxtDivida.Text)
        If manterPago Then TxtValorPago.Text = pago
        objBaixa.CalculaGeral(CDec(TxtValor.Text), CDec(TxtValorSugerido.Text), CDec(TxtValorPago.Text), CDec(TxtCorrecao.Text), CDec(TxtMulta.Text), CDec(TxtJuros.Text), CDec(TxtDesconto.Text))
    End Sub

    Private Sub TxtPagamento_ValueChanged(sender As Object, e As EventArgs) Handles TxtPagamento.ValueChanged
        ' A change of date recalculates with manterPago off, so the amount paid goes back to the
        ' suggested value.
        If Not GroupDivida.Enabled And TxtVencimento.Text <> "" Then Calcular()
    End Sub

    Private Sub TxtValorPago_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorPago.KeyPress
        If ValidaTextBox.SoNumeros(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorPago_TextChanged(sender As Object, e As EventArgs) Handles TxtValorPago.TextChanged
        ' TextBoxMoeda reformats the amount on every change, and the KeyPress handler lets only
        ' digits in.
        Call TextBoxMoeda(TxtValorPago)
    End Sub

    Private Sub TxtValorPago_Leave(sender As Object, e As EventArgs) Handles TxtValorPago.Leave
        ' Leaving the field keeps the typed amount and reshares it, so a partial payment is spread
        ' over the taxes.
        If Not GroupDivida.Enabled And TxtVencimento.Text <> "" Then Calcular(True)
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If GroupDivida.Enabled Or TxtVencimento.Text = "" Then
            MsgBox("Consulte a dívida a baixar!")
            Exit Sub
        End If
        If CmbBanco.Text = "" Then
            MsgBox("Banco Inválido!")
            CmbBanco.Focus()
            Exit Sub
        End If
        If CDec(TxtValorPago.Text) <= 0 Then
            MsgBox("Valor Pago Inválido!")
            Exit Sub
        End If
        If TxtData_Credito.Value.Date < TxtPagamento.Value.Date Then
            MsgBox("Erro - Data do Crédito Menor que data de pagamento!")
            Exit Sub
        End If
        ' VerificaMovimento sets WkMovimento and WkEncerrado. A Nothing movement means none is
        ' open.
        CadSis.VerificaMovimento()
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        ' With WkEncerrado on 31/05, a payment on 31/05 is refused and one on 01/06 is accepted.
        If TxtPagamento.Value.Date <= CadSis.WkEncerrado Then
            MsgBox("Data do pagamento inválida, movimento encerrado!")
            Exit Sub
        End If
        ' A final recalculation with the typed amount makes the saved charges match the current
        ' date and value.
        Calcular(True)
        Dim sistema As Integer = CmbSistema.SelectedValue
        Dim retorno As String = objGeral.GravarPagamentoFinanceiro(sistema, CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text),
                                                                  CDec(TxtValorPago.Text), CDec(TxtDesconto.Text), CDec(TxtJuros.Text), CDec(TxtMulta.Text), CDec(TxtCorrecao.Text), CDec(TxtOutros.Text),
                                                                  TxtPagamento.Value.Date, CInt(CmbBanco.SelectedValue), WkCodUsuario, TxtData_Credito.Value.Date, CDec(TxtValorSugerido.Text), 0,
                                                                  CDate(TxtVencimento.Text), TxtNossoNumero.Text, 0, "individual", 0)
        ' Each write runs only while the previous one returned "". For parcela 0,
        ' GravaPagamentoParcelas also records the payment against the installments.
        If retorno = "" Then
            retorno = objBaixa.GravaPamentoSeq(sistema, CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text), TxtPagamento.Value.Date)
        End If
        If retorno = "" And CInt(TxtParcela.Text) = 0 Then
            retorno = objBaixa.GravaPagamentoParcelas(TxtPagamento.Value.Date, sistema, CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), 0, CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text))
        End If
        ' Any non-empty return stops with one generic message and leaves the screen as it is for
        ' another attempt.
        If retorno <> "" Then
            MsgBox("Erro na gravação da baixa, contate o suporte técnico!")
            Exit Sub
        End If
        MsgBox("Baixa efetuada com sucesso!")
        objBaixa.Limpar()
        TxtNossoNumero.Focus()
    End Sub

    Private Sub BtLimpar_Click(sender As Object, e As EventArgs) Handles BtLimpar.Click
        objBaixa.Limpar()
        TxtNossoNumero.Focus()
    End Sub

End Class
