''' <summary>
''' A form that records the payment of a DAM picked by number. On load, objBaixaDam fills the bank
''' list and clears the fields. Leaving the number box looks the DAM up. Button3 checks the dates,
''' the bank and the open movement before showing the confirmation panel. BtConfirma refuses a DAM
''' that already has payments, then records the payment and enables Button6, which sends the payment
''' data to objGeral.Autenticar.
''' </summary>
Public Class FrmBaixaDam
    Protected objBaixaDam As New dbBaixaDam
    Protected objGeral As New dbGeral

    Private Sub TxtDam_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDam.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A zero from ValidaTextBox.SoNumeros marks the key as rejected, and setting Handled drops
        ' that keystroke before it reaches the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmBaixaDam_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        objBaixaDam.AlimentaBanco()
        objBaixaDam.Limpar()
    End Sub

    Private Sub TxtDam_LostFocus(sender As Object, e As System.EventArgs) Handles TxtDam.LostFocus
        ' The empty check keeps CDbl from failing on blank text. A result of "Erro" from BuscaDam
        ' sends focus back so the number can be corrected.
        If TxtDam.Text <> "" Then
            If objBaixaDam.BuscaDam(CDbl(TxtDam.Text)) = "Erro" Then
                MsgBox("Número DAM inválida!")
                TxtDam.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDam_TextChanged(sender As Object, e As System.EventArgs) Handles TxtDam.TextChanged

    End Sub

    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click

        ' An empty due date is treated as no DAM having been loaded.
        If TxtVencimento.Text = "" Then
            MsgBox("Registro Não Encontrado para Baixa!")
            Return
        End If

        If CmbBanco.Text = "" Then
            MsgBox("Banco Inválido!")
            CmbBanco.Focus()
            Return
        End If

        ' The buttons swap here, before the later checks, so they stay swapped even if a check
        ' below cancels.
        Button6.Enabled = False
        BtConfirma.Enabled = True

        Dim Dt1, Dt2 As Date
        Dt1 = CDate(TxtPagamento.Text)
        Dt2 = CDate(TxtVencimento.Text)
        If Dt1 > Dt2 Then
            ' vbDefaultButton2 makes No the default answer to the late-payment question.
            If MsgBox("Data do pagamento maior que data do vencimento, deseja continuar?", vbYesNo + vbDefaultButton2) = vbNo Then
                MsgBox("Operação Cancelada!")
                Return
            End If
        End If

        ' Only the date parts are compared, so a credit on the same day as the payment passes.
        If TxtDataCredito.Value.Date < TxtPagamento.Value.Date Then
            MsgBox("Erro - Data do Crédito Menor que data de pagamento!")
            Return
        End If

        CadSis.VerificaMovimento()
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Return
        End If

        ' A payment dated on or before the closing date needs a password equal to today's day
        ' times SenhaLiberacao. For example, day 15 with a setting of 7 needs "105". A wrong or
        ' cancelled entry returns without a message.
        If TxtPagamento.Value.Date <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Dim Senha As String = InputBox("Senha Liberação: ")
            Dim Hoje As Date = Now
            If Senha <> CStr(Hoje.Day * My.Settings.SenhaLiberacao) Then Return
        End If

        PainelConfirma.Location = New Point(200, 184)
        PainelConfirma.Visible = True

        BtConfirma.Focus()
    End Sub

    Private Sub Button5_Click(sender As Object, e As System.EventArgs) Handles Button5.Click
        PainelConfirma.Visible = False
        objBaixaDam.Limpar()
        CmbBanco.Focus()
    End Sub

    Private Sub BtConfirma_Click(sender As Object, e As System.EventArgs) Handles BtConfirma.Click
        Dim Retorno As String

        Dim Total As Integer = 0
        Total = CInt(objBaixaDam.VerificaPagamento(CInt(TxtDam.Text)))
        If Total > 0 Then
            MsgBox("Erro - " & Total & " registro(s) da DAM consta pagamento!")
            Return
        End If

        ' An empty return from BaixaDam means success. Any other value skips DamBaixa and the
        ' button swap without a message.
        Retorno = CStr(objBaixaDam.BaixaDam(0.0, 0.0, CInt(TxtDam.Text), CInt(CmbBanco.SelectedValue), CDate(TxtPagamento.Text), CDate(TxtDataCredito.Text), 2, ""))
        If Retorno = "" Then
            objBaixaDam.DamBaixa(CInt(TxtDam.Text), CStr(TxtPagamento.Value.Date), CStr(TxtDataCredito.Value.Date), CDec(TxtValorPago.Text))
            MsgBox("Dam Baixada com Sucesso!")
            Button6.Enabled = True
            BtConfirma.Enabled = False
            Button6.Focus()
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As System.EventArgs) Handles Button6.Click
        ' Mid takes characters 7 to 10 of the due date, which for dd/mm/yyyy text is the year.
        objGeral.Autenticar("DAM", TxtDam.Text, TxtDam.Text, Mid(TxtVencimento.Text, 7, 4), CStr(1), TxtVencimento.Text, TxtPagamento.Text, TxtValorPago.Text, "0", "0", "", "",
                            CDec(TxtValorPago.Text), TxtContribuinte.Text, "")
    End Sub

    Private Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        objBaixaDam.Limpar()
    End Sub
End Class
