''' <summary>
''' Records the payment of a certificate. Button3 checks the taxpayer, bank, notes, dates and open
''' movement, then shows the confirmation panel. BtConfirma refuses certificates that already have
''' payment records, calls BaixaDam with zero amounts and type 4, and calls DamBaixa with the dates,
''' paid value and notes only when BaixaDam returns an empty string. After a successful posting,
''' Button6 is enabled for authentication and BtConfirma stays disabled until Button3 is run again.
''' Limpar resets the fields on load, on cancel and from Button2.
''' </summary>
Public Class FrmBaixaCertidao
    Protected objBaixaCertidao As New dbBaixaCertidao
    Protected objGeral As New dbGeral

    Private Property TxtVencimento As Object

    Private Sub FrmBaixaCertidao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objBaixaCertidao.AlimentaBanco()
        objBaixaCertidao.Limpar()
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim Lngkey As Short

        Lngkey = Asc(e.KeyChar)
        Lngkey = ValidaTextBox.SoNumeros(Lngkey)

        ' SoNumeros returns 0 for a key it rejects. Setting Handled then drops the character, so
        ' only keys it passes reach TxtAno.
        If Lngkey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If TxtContribuinte.Text = "" Then
            MsgBox("Contribuinte Não Encontrado para Baixa!")
            Exit Sub
        End If

        If CmbBanco.Text = "" Then
            MsgBox("Banco Inválido!")
            CmbBanco.Focus()
            Exit Sub
        End If

        If TxtObservacoes.Text = "" Then
            MsgBox("Observação Obrigatória!")
            TxtObservacoes.Focus()
            Exit Sub
        End If

        Button6.Enabled = False
        BtConfirma.Enabled = True

        Dim vencimento As Date = TxtPagamento.Text

        ' Only the Date parts are compared. A credit date earlier than the payment date is
        ' refused, while the same day passes.
        If TxtDataCredito.Value.Date < TxtPagamento.Value.Date Then
            MsgBox("Erro - Data do Crédito Menor que data de pagamento!")
            Exit Sub
        End If

        ' WkMovimento and WkEncerrado are read right after VerificaMovimento runs. If no movement
        ' is open (Nothing), nothing is posted.
        VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        ' A payment date on or before WkEncerrado falls in a closed movement and is refused.
        If TxtPagamento.Value.Date <= WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        PainelConfirma.Location = New Point(200, 184)
        PainelConfirma.Visible = True
        BtConfirma.Focus()

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        PainelConfirma.Visible = False
        objBaixaCertidao.Limpar()
        CmbBanco.Focus()
    End Sub

    Private Sub BtConfirma_Click(sender As Object, e As EventArgs) Handles BtConfirma.Click

        Dim retorno As String
        Dim contadorPagamento As Integer = 0

        contadorPagamento = objBaixaCertidao.VerificaPagamento(TxtAno.Text, TxtCertidao.Text)
        ' Any existing payment count above zero blocks posting before BaixaDam runs. The message
        ' shows how many records were found.
        If contadorPagamento > 0 Then
            MsgBox("Erro - " & contadorPagamento & " registro(s) da Certidão consta pagamento!")
            Exit Sub
        End If


        retorno = objBaixaCertidao.BaixaDam(0.00, 0.00, TxtAno.Text, TxtCertidao.Text, CmbBanco.SelectedValue,
                                         TxtPagamento.Text, TxtDataCredito.Text, 4)

        ' A non-empty return from BaixaDam stops here without a message of this form's own, and
        ' DamBaixa is skipped.
        If retorno <> "" Then
            Exit Sub
        End If

        objBaixaCertidao.DamBaixa(TxtAno.Text, TxtCertidao.Text, TxtPagamento.Value.Date, TxtDataCredito.Value.Date,
                                  TxtValorPago.Text, TxtObservacoes.Text)
        MsgBox("Certidão Baixada com Sucesso!")
        Button6.Enabled = True
        BtConfirma.Enabled = False
        Button6.Focus()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Mid takes four characters from position 7 of the payment text, so for a dd/mm/yyyy text
        ' this is the yyyy part. The payment text also fills both date arguments, and the paid
        ' value is passed twice.
        objGeral.Autenticar("CERT", TxtAno.Text, TxtCertidao.Text, Mid(TxtPagamento.Text, 7, 4), 1,
                             TxtPagamento.Text, TxtPagamento.Text, TxtValorPago.Text, "0", "0",
                             "", "", TxtValorPago.Text, TxtContribuinte.Text, "")
    End Sub

    Private Sub TxtCertidao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCertidao.KeyPress
        Dim Lngkey As Short

        Lngkey = Asc(e.KeyChar)
        Lngkey = ValidaTextBox.SoNumeros(Lngkey)

        If Lngkey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' The lookup runs only when both year and number are filled. A result of "Erro" sends
        ' focus back to TxtAno.
        If TxtAno.Text <> "" And TxtCertidao.Text <> "" Then
            If objBaixaCertidao.BuscaCertidao(TxtCertidao.Text, TxtAno.Text) = "Erro" Then
                MsgBox("Número Certidão inválida!")
                TxtAno.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        objBaixaCertidao.Limpar()
    End Sub
End Class
