''' <summary>
''' Windows form that records payment of a notification DAM: it looks the DAM up when the number
''' field loses focus, validates the payment and credit dates, the bank and the open movement before
''' showing a confirmation panel, then posts the payment and finally enables authentication. The
''' button states enforce the order, so BtConfirma is usable only after validation and Button6 only
''' after a successful post. The data work runs through dbBaixaNotificacao and dbGeral.
''' </summary>
Public Class FrmBaixaNotificacao

    Protected objBaixaNotificacao As New dbBaixaNotificacao
    Protected objGeral As New dbGeral

    Private Sub TxtDam_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNotificacao.KeyPress
        ' SoNumeros returns 0 for a rejected key, and setting Handled then discards the keystroke.
        Dim kpe As Short = Asc(e.KeyChar)
        kpe = ValidaTextBox.SoNumeros(kpe)
        If kpe = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmBaixaNotificacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objBaixaNotificacao.AlimentaBanco()
        objBaixaNotificacao.Limpar()
    End Sub

    Private Sub TxtDam_LostFocus(sender As Object, e As EventArgs) Handles TxtNotificacao.LostFocus
        If TxtNotificacao.Text <> "" Then
            ' A lookup result of "Erro" means the DAM was not found, and focus returns to the
            ' field for correction.
            If objBaixaNotificacao.BuscaDam(CInt(TxtExercicio.Text), CDbl(TxtNotificacao.Text)) = "Erro" Then
                MsgBox("Número DAM inválida!")
                TxtNotificacao.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDam_TextChanged(sender As Object, e As EventArgs) Handles TxtNotificacao.TextChanged

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' An empty due date means no DAM was loaded by the lookup.
        If TxtVencimento.Text = "" Then
            MsgBox("Registro Não Encontrado para Baixa!")
            Exit Sub
        End If
        If CmbBanco.Text = "" Then
            MsgBox("Banco Inválido!")
            CmbBanco.Focus()
            Exit Sub
        End If
        ' The buttons change state before the date checks, so they stay changed even when a later
        ' check exits.
        Button6.Enabled = False
        BtConfirma.Enabled = True
        Dim wkPagamento As Date = CDate(TxtPagamento.Text)
        Dim wkVencimento As Date = CDate(TxtVencimento.Text)
        If wkPagamento > wkVencimento Then
            MsgBox("Erro - Data do Pagamento não pode ser maior que data do vencimento!")
            Exit Sub
        End If
        If TxtDataCredito.Value.Date < TxtPagamento.Value.Date Then
            MsgBox("Erro - Data do Crédito Menor que data de pagamento!")
            Exit Sub
        End If
        ' The checks below read WkMovimento and WkEncerrado after this call, and Nothing in
        ' WkMovimento is treated as no open movement.
        Call VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        ' A payment dated on or before the closing date falls into an already closed movement.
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
        objBaixaNotificacao.Limpar()
        CmbBanco.Focus()
    End Sub

    Private Sub BtConfirma_Click(sender As Object, e As EventArgs) Handles BtConfirma.Click
        Dim wkres1 As String
        Dim kret As Integer = 0
        ' Any count above zero means the DAM already has payments, so it is not posted again.
        kret = CInt(objBaixaNotificacao.VerificaPagamento(CInt(TxtExercicio.Text), CDbl(TxtNotificacao.Text)))
        If kret > 0 Then
            MsgBox("Erro - " & CStr(kret) & " registro(s) da DAM consta pagamento!")
            Exit Sub
        End If
        wkres1 = CStr(objBaixaNotificacao.BaixaDam(0.0, 0.0, CInt(TxtExercicio.Text), CDbl(TxtNotificacao.Text), CInt(CmbBanco.SelectedValue), CDate(TxtPagamento.Text), CDate(TxtDataCredito.Text)))
        ' An empty result counts as success, and any other result shows no message.
        If wkres1 = "" Then
            MsgBox("Dam Baixada com Sucesso!")
            Button6.Enabled = True
            BtConfirma.Enabled = False
            Button6.Focus()
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Mid takes characters 7 to 10 of the due date text, which is the four-digit year for
        ' dd/MM/yyyy text.
        objGeral.Autenticar("DAM", TxtNotificacao.Text, TxtNotificacao.Text, Mid(TxtVencimento.Text, 7, 4), CStr(1), TxtVencimento.Text, TxtPagamento.Text, TxtValorPago.Text, "0", "0", "", "", CDec(TxtValorPago.Text), TxtContribuinte.Text, "")
    End Sub

End Class
