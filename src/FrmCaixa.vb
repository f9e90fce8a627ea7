''' <summary>
''' Runs a cashier screen that takes one payment at a time. Scanning a code into TxtCodigoBarra and
''' leaving that box loads the record through objCaixa and asks it for a suggested value. Typing
''' cash into TxtDinheiro works out the change, and leaving that box opens PainelConfirma. Button4
''' records the payment with the data object that matches TxtTipo (GUIA, DAM or NOTIF) and adds it
''' to TxtAcumulado; Button6 then authenticates it. The text boxes carry all data between these
''' steps, and the Enabled flags of Button4 and Button6 force recording to come before
''' authentication.
''' </summary>
Public Class FrmCaixa
    Protected objCaixa As New dbCaixa
    Protected objBaixa As New dbBaixa
    Protected objGeral As New dbGeral
    Protected objBaixaDam As New dbBaixaDam
    Protected objBaixaNotificacao As New dbBaixaNotificacao

    Private Sub FrmCaixa_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated fires every time the form regains focus, so the payment date is reset to today
        ' each time and overwrites any edited value; "000000" pads the movement code, so 42
        ' becomes "000042".
        LblMovimento.Text = Format(CadSis.WkCodigoMovimento, "000000")
        TxtPagamento.Text = Format(Now, "dd/MM/yyyy")
        LblMovimento.Refresh()
    End Sub

    Private Sub FrmCaixa_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            ' Escape resets the screen through objCaixa.Limpar and puts the cursor back on the
            ' code box for the next scan.
            objCaixa.Limpar()
            TxtCodigoBarra.Focus()
        End If
    End Sub

    Private Sub FrmCaixa_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objCaixa.Limpar()
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a key it rejects, and setting Handled drops that keystroke; the
        ' other money and code boxes below filter keys the same way.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtValor.TextChanged
        ' Reformats the box as currency after every change, so typed digits are turned into a
        ' comma-decimal amount.
        Call TextBoxMoeda(TxtValor)
    End Sub

    Private Sub TxtCorrecao_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles TxtCorrecao.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCorrecao_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCorrecao.TextChanged
        Call TextBoxMoeda(TxtCorrecao)
    End Sub

    Private Sub TxtMulta_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles TxtMulta.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMulta_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMulta.TextChanged
        Call TextBoxMoeda(TxtMulta)
    End Sub

    Private Sub TxtJuros_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles TxtJuros.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtJuros_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtJuros.TextChanged
        Call TextBoxMoeda(TxtJuros)
    End Sub

    Private Sub TxtDesconto_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles TxtDesconto.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDesconto_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDesconto.TextChanged
        Call TextBoxMoeda(TxtDesconto)
    End Sub

    Private Sub TxtValorCorrigido_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles TxtValorCorrigido.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorCorrigido_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtValorCorrigido.TextChanged
        Call TextBoxMoeda(TxtValorCorrigido)
    End Sub

    Private Sub TxtDinheiro_GotFocus(sender As System.Object, e As System.EventArgs) Handles TxtDinheiro.GotFocus
        ' Cash cannot be typed before a code has been read, so focus is sent back to the code box.
        If TxtCodigoBarra.Text = "" Then
            TxtCodigoBarra.Focus()
        End If
    End Sub

    Private Sub TxtDinheiro_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles TxtDinheiro.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDinheiro_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtDinheiro.LostFocus
        ' The confirm panel opens only when a read has filled both the due date and the corrected
        ' value; GrupoGeral is locked and Button6 stays off until Button4 records the payment.
        If TxtVencimento.Text <> "" And TxtValorCorrigido.Text <> "" Then
            PainelConfirma.Visible = True
            Button6.Enabled = False
            Button4.Enabled = True
            GrupoGeral.Enabled = False
        End If
    End Sub

    Private Sub TxtDinheiro_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDinheiro.TextChanged
        Call TextBoxMoeda(TxtDinheiro)
        If TxtValorCorrigido.Text <> "" And TxtDinheiro.Text <> "" Then
            ' The change is cash minus the corrected value, so 50,00 against 37,50 gives 12,50. If
            ' the cash does not exceed the amount, the change is "0,00". CDec parses with the
            ' current culture, and TxtDevolucao's TextChanged reformats the result.
            If CDec(TxtDinheiro.Text) > CDec(TxtValorCorrigido.Text) Then
                TxtDevolucao.Text = CDec(TxtDinheiro.Text) - CDec(TxtValorCorrigido.Text)
            Else
                TxtDevolucao.Text = "0,00"
            End If
        End If
    End Sub

    Private Sub TxtDevolucao_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles TxtDevolucao.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtDevolucao_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDevolucao.TextChanged
        Call TextBoxMoeda(TxtDevolucao)
    End Sub

    Private Sub TxtCodigoBarra_KeyPress(sender As System.Object, e As KeyPressEventArgs) Handles TxtCodigoBarra.KeyPress
        Dim KeyAscii As Int16
        KeyAscii = CInt(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoBarra_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtCodigoBarra.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' A scanner usually ends with Enter, and turning it into Tab moves focus away, which
            ' fires LostFocus and starts the read.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtCodigoBarra_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtCodigoBarra.LostFocus
        Dim wErro As String = ""
        If TxtCodigoBarra.Text <> "" Then
            LblStatus.Text = "Caixa Ocupado"
            ' Refresh repaints the status before the read, which blocks the UI thread while it
            ' runs.
            LblStatus.Refresh()
            ' carrega Inadimplente
            wErro = objCaixa.Leitura(TxtCodigoBarra.Text)
            If wErro <> "" Then
                MsgBox(wErro)
                objCaixa.Limpar()
                TxtCodigoBarra.Focus()
            Else
                TxtDinheiro.ReadOnly = False
                ' The suggested value is worked out from the due date, the payment date, the base
                ' value and the debt text that the read just filled in.
                objCaixa.CalculaValorSugerido(TxtVencimento.Text, TxtPagamento.Text, TxtValor.Text, TxtDivida.Text)
            End If
        End If
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' Cancelling undoes the lock set when TxtDinheiro lost focus and clears the screen.
        PainelConfirma.Visible = False
        GrupoGeral.Enabled = True
        objCaixa.Limpar()
        TxtCodigoBarra.Focus()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As EventArgs) Handles Button4.Click
        Dim wMsgErro As String = ""
        Dim wCount As Integer = 0

        ' Verificar Campos Obrigatorios
        If TxtVencimento.Text = "" Then
            MsgBox("Vencimento Inválido!")
            Exit Sub
        End If
        If TxtPagamento.Text = "" Then
            MsgBox("Data do Pagamento Inválida!")
            Exit Sub
        End If

        ' GUIA passes the payment date twice, once in each of two date slots, together with the
        ' caixa id from CadSis.
        If TxtTipo.Text = "GUIA" Then
            wMsgErro = objBaixa.Importar(TxtNossoNumero.Text, TxtPagamento.Text, TxtPagamento.Text, TxtValorCorrigido.Text, CadSis.wIni_IdCaixa, TxtValor.Text, "", "", 3, "")
        Else
            If TxtTipo.Text = "DAM" Then
                ' A DAM with any registro already paid is refused before anything is written; CInt
                ' throws if the nosso número is not numeric.
                wCount = objBaixaDam.VerificaPagamento(CInt(TxtNossoNumero.Text))
                If wCount > 0 Then
                    MsgBox("Erro - " & wCount & " registro(s) da DAM consta pagamento!")
                    Exit Sub
                End If
                ' Grava uma baixa da DAM
                wMsgErro = objBaixaDam.BaixaDam(0, 0, TxtNossoNumero.Text, CadSis.wIni_IdCaixa, TxtPagamento.Text, TxtPagamento.Text, 2)
                If wMsgErro = "" Then
                    ' se Ok Atualiza Tabela DAM
                    objBaixaDam.DamBaixa(TxtNossoNumero.Text, TxtPagamento.Text, TxtPagamento.Text, TxtValorCorrigido.Text)
                End If
            End If
            ' A notification is keyed by year and cadastro rather than by nosso número, so both
            ' boxes must hold numbers or the conversions throw.
            If TxtTipo.Text = "NOTIF" Then
                wMsgErro = objBaixaNotificacao.Importar(0, 0, CInt(TxtAno.Text), CDbl(TxtCadastro.Text), TxtPagamento.Text, TxtPagamento.Text, TxtValorCorrigido.Text, CadSis.wIni_IdCaixa)
            End If
        End If
        If wMsgErro = "" Then
            ' The running total grows by the corrected value, so 100,00 plus 37,50 gives 137,50.
            ' Turning Button4 off and Button6 on allows one recording per confirmation and then
            ' authentication.
            TxtAcumulado.Text = CDec(TxtAcumulado.Text) + CDec(TxtValorCorrigido.Text)
            Button6.Enabled = True
            Button4.Enabled = False
        End If
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click

        ' Only GUIA goes through the full "BAIXA" authentication. Every other type, NOTIF
        ' included, uses the "DAM" form, which reuses the nosso número as the cadastro and takes
        ' characters 7–10 of the dd/MM/yyyy due date as the year.
        If TxtTipo.Text = "GUIA" Then
            objGeral.Autenticar("BAIXA", TxtNossoNumero.Text, TxtCadastro.Text, TxtAno.Text, TxtParcela.Text, TxtVencimento.Text, TxtPagamento.Text, TxtValorCorrigido.Text, TxtSistema.Text, TxtMes.Text, TxtCodDivida.Text, _
                            TxtSubDivida.Text, TxtValor.Text, TxtContribuinte.Text, TxtAutenticacao.Text)
        Else
            objGeral.Autenticar("DAM", TxtNossoNumero.Text, TxtNossoNumero.Text, Mid(TxtVencimento.Text, 7, 4), 1, TxtVencimento.Text, TxtPagamento.Text, TxtValorCorrigido.Text, "0", "0", "0", "0",
                                TxtValor.Text, TxtContribuinte.Text, TxtAutenticacao.Text)
        End If

        ' If Autenticar left the box empty, "S" is written into it.
        If TxtAutenticacao.Text = "" Then
            TxtAutenticacao.Text = "S"
        End If

    End Sub

    ''' <summary>
    ''' Sets up the printer model, opens LPT1, sends one text line and closes the port; each return
    ''' code goes into intRetorno and is overwritten by the next call.
    ''' </summary>
    Sub bematech()
        Dim intRetorno As Integer = 0
        intRetorno = MP2032.ConfiguraModeloImpressora(1)
        intRetorno = MP2032.IniciaPorta("LPT1")
        intRetorno = MP2032.BematechTX("fer" & vbCrLf)
        intRetorno = MP2032.FechaPorta()
    End Sub

    Private Sub TxtCodigoBarra_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCodigoBarra.TextChanged

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        bematech()
    End Sub
    Private Sub TxtPagamento_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPagamento.DragLeave

    End Sub

    Private Sub TxtPagamento_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPagamento.TextChanged

    End Sub

    Private Sub TxtAcumulado_TextChanged(sender As Object, e As EventArgs) Handles TxtAcumulado.TextChanged
        Call TextBoxMoeda(TxtAcumulado)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Resets the running total for a new count and returns to the code box.
        TxtAcumulado.Text = "0,00"
        TxtCodigoBarra.Focus()
    End Sub
End Class
