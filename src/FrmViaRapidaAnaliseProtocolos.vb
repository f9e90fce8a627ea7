' Shows one protocol's request data in a form and sends the user's analysis result for it through
' dbViaRapidaImportaProtocolos. Load copies the protocol number, CNPJ, inscription number and
' closure flag into text boxes, and looks up the inscription number by CNPJ when it is blank. The
' four radio buttons choose the outcome, mark required fields with an asterisk and prefill the
' motive code. On send, the fields are checked, the outcome is turned into an integer code, the
' result is sent, and the outcome is stored locally only after the reply passes validation.
Imports Arrecadacao.dbViaRapidaApiMap

Public Class FrmViaRapidaAnaliseProtocolos

    ''' <summary>
    ''' Must be set before the form loads, because Load reads its backing field _DadosProtocolo
    ''' directly.
    ''' </summary>
    Public Property DadosProtocolo() As dbViaRapidaApiMap.DadosRetorno

    Protected objViaRapidaImportaProtocolos As New dbViaRapidaImportaProtocolos
    Protected objViaRapidaProtocoloDetalhes As New dbViaRapidaProtocoloDetalhes

    Private Sub FrmViaRapidaAnaliseProtocolos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarregarCampos(_DadosProtocolo)
    End Sub

    Private Sub CarregarCampos(ByVal protocolo As dbViaRapidaApiMap.DadosRetorno)
        With protocolo

            If Not IsNothing(.solicitacao) Then

                With .solicitacao

                    txtSolicitacaoProtocolo.Text = .protocoloRedesim
                    txtSolicitacaoCNPJ.Text = .cnpj
                    txtSolicitacaoNumInscricao.Text = .nrInscricao
                    ' Only the exact value "0" shows "Não"; any other value, including an empty
                    ' one, shows "Sim".
                    txtSolicitacaoFgBaixa.Text = IIf(.fgBaixa = "0", "Não", "Sim")

                    ' When the request has no inscription number but does have a CNPJ, it is
                    ' fetched from the fiscal register, so approval can pass its
                    ' inscription-number check.
                    If IsNothing(txtSolicitacaoNumInscricao.Text) Or txtSolicitacaoNumInscricao.Text = "" Then
                        If Not IsNothing(txtSolicitacaoCNPJ.Text) And txtSolicitacaoCNPJ.Text <> "" Then
                            txtSolicitacaoNumInscricao.Text = objViaRapidaImportaProtocolos.ObterInscricaoCadastroFiscal(.cnpj)
                        End If
                    End If

                End With

            End If

        End With
    End Sub

    Private Sub btnEnviarAnalise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviarAnalise.Click

        ' A result must be chosen; with no radio button checked, nothing is sent.
        If rbAprovada.Checked = False And rbIndeferida.Checked = False And rbNaoSeAplica.Checked = False And rbBaixada.Checked = False Then

            MsgBox("Selecione ao menos uma opção para envio do resultado da análise!", MsgBoxStyle.Exclamation)
            Exit Sub

        End If

        If rbAprovada.Checked Then
            If Trim(txtSolicitacaoNumInscricao.Text) = "" Then
                MsgBox("Número de inscrição municipal obrigatório para aprovação da análise!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        ' "Não se aplica" is the only choice exempt from the motive and complement fields, which
        ' its handler also clears.
        If rbAprovada.Checked Or rbIndeferida.Checked Or rbBaixada.Checked Then
            If Trim(txtCodigoMotivo.Text) = "" Then
                MsgBox("Campo código motivo obrigatório em branco!", MsgBoxStyle.Exclamation)
                Me.txtCodigoMotivo.Focus()

                Exit Sub
            End If
            If Trim(txtCodigoComplemento.Text) = "" Then
                MsgBox("Campo código complemento obrigatório em branco!", MsgBoxStyle.Exclamation)
                Me.txtCodigoComplemento.Focus()

                Exit Sub
            End If
            If Trim(txtDescricaoComplemento.Text) = "" Then
                MsgBox("Campo descrição complemento obrigatório em branco!", MsgBoxStyle.Exclamation)
                Me.txtDescricaoComplemento.Focus()

                Exit Sub
            End If
        End If

        Dim intResultadoAnalise As Integer = 0

        ' Maps the chosen radio button to the result code sent and stored: 5 approved, 6 rejected,
        ' 7 not applicable, 8 closed.
        If rbAprovada.Checked Then
            intResultadoAnalise = 5
        ElseIf rbIndeferida.Checked Then
            intResultadoAnalise = 6
        ElseIf rbNaoSeAplica.Checked Then
            intResultadoAnalise = 7
        ElseIf rbBaixada.Checked Then
            intResultadoAnalise = 8
        End If

        ' The reply list can mix error strings with Retorno objects, and the code below checks
        ' each kind separately.
        Dim Retorno As System.Collections.Generic.List(Of Object) = objViaRapidaImportaProtocolos.EnviarAnaliseProtocolo(txtSolicitacaoProtocolo.Text, intResultadoAnalise, txtSolicitacaoNumInscricao.Text, txtCodigoMotivo.Text, txtCodigoComplemento.Text, txtDescricaoComplemento.Text)
        If Retorno.Any(Function(item) TypeOf item Is String) Then

            ' If any string is present, every item is joined into one message, so non-string items
            ' appear through their ToString text.
            Dim AllError As String = String.Join(vbCrLf, Retorno)

            MsgBox(AllError, MsgBoxStyle.Critical)

            Exit Sub
        End If

        If Retorno.Any(Function(item) TypeOf item Is dbViaRapidaApiMap.Retorno) Then

            ' Even after a Retorno arrives, the send counts only if TemItensValidos accepts the
            ' list; otherwise a generic error is shown.
            If objViaRapidaProtocoloDetalhes.TemItensValidos(Retorno) Then

                Dim listDados = Retorno.OfType(Of dbViaRapidaApiMap.Retorno)().ToList()
                ' Only the first Retorno's validation messages are shown, one per line.
                Dim Mensagens = String.Join(Environment.NewLine, listDados(0).validacao.mensagens)
                MsgBox(Mensagens, MsgBoxStyle.Information)

                ' The local protocol record is updated only after the send succeeds; -1 means
                ' failure, and a positive count closes the form.
                Dim ret As Integer = objViaRapidaImportaProtocolos.AtualizarAnaliseProtocolo(txtSolicitacaoProtocolo.Text, intResultadoAnalise)

                ' A return of 0 matches neither branch, so no message appears and the form stays
                ' open.
                If ret = -1 Then

                    MsgBox("Ocorreu um erro ao enviar a análise do protocolo!", MsgBoxStyle.Critical)

                    Exit Sub

                ElseIf ret > 0 Then

                    MsgBox("Análise do protocolo enviada com sucesso!", MsgBoxStyle.Information)

                    Me.Close()

                End If

            Else

                MsgBox("Ocorreu um erro ao enviar a análise do protocolo!", MsgBoxStyle.Critical)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Approval is the only choice that marks the inscription number as required, and selecting it
    ''' prefills motive code "16".
    ''' </summary>
    Private Sub rbAprovada_CheckedChanged(sender As Object, e As EventArgs) Handles rbAprovada.CheckedChanged
        If rbAprovada.Checked Then
            Me.Label2.Text = "Num Inscrição *"
            Me.Label4.Text = "Código Motivo *"
            Me.Label5.Text = "Código Complemento *"
            Me.Label6.Text = "Descrição Complemento *"

            Me.txtCodigoMotivo.Text = "16"
        Else
            Me.Label2.Text = "Num Inscrição"
            Me.Label4.Text = "Código Motivo"
            Me.Label5.Text = "Código Complemento"
            Me.Label6.Text = "Descrição Complemento"
        End If
    End Sub

    ''' <summary>
    ''' Clears all three complement fields because this result sends none of them; leaving it
    ''' restores the required markers.
    ''' </summary>
    Private Sub rbNaoSeAplica_CheckedChanged(sender As Object, e As EventArgs) Handles rbNaoSeAplica.CheckedChanged
        If rbNaoSeAplica.Checked Then
            Me.Label4.Text = "Código Motivo"
            Me.Label5.Text = "Código Complemento"
            Me.Label6.Text = "Descrição Complemento"

            Me.txtCodigoMotivo.Text = ""
            Me.txtCodigoComplemento.Text = ""
            Me.txtDescricaoComplemento.Text = ""
        Else
            Me.Label4.Text = "Código Motivo *"
            Me.Label5.Text = "Código Complemento *"
            Me.Label6.Text = "Descrição Complemento *"
        End If
    End Sub

    ''' <summary>
    ''' Selecting rejection marks the complement fields required and prefills motive code "18".
    ''' </summary>
    Private Sub rbIndeferida_CheckedChanged(sender As Object, e As EventArgs) Handles rbIndeferida.CheckedChanged
        If rbIndeferida.Checked Then
            Me.Label4.Text = "Código Motivo *"
            Me.Label5.Text = "Código Complemento *"
            Me.Label6.Text = "Descrição Complemento *"

            Me.txtCodigoMotivo.Text = "18"
        Else
            Me.Label4.Text = "Código Motivo"
            Me.Label5.Text = "Código Complemento"
            Me.Label6.Text = "Descrição Complemento"
        End If
    End Sub

    ''' <summary>
    ''' Selecting closure marks the complement fields required and prefills motive code "17".
    ''' </summary>
    Private Sub rbBaixada_CheckedChanged(sender As Object, e As EventArgs) Handles rbBaixada.CheckedChanged
        If rbBaixada.Checked Then
            Me.Label4.Text = "Código Motivo *"
            Me.Label5.Text = "Código Complemento *"
            Me.Label6.Text = "Descrição Complemento *"

            Me.txtCodigoMotivo.Text = "17"
        Else
            Me.Label4.Text = "Código Motivo"
            Me.Label5.Text = "Código Complemento"
            Me.Label6.Text = "Descrição Complemento"
        End If
    End Sub

    ''' <summary>
    ''' Filters each key typed into the complement code box.
    ''' </summary>
    Private Sub txtCodigoComplemento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoComplemento.KeyPress

        Dim valorAscII As Int16
        valorAscII = Asc(e.KeyChar)

        ' SoNumeros returns 0 for a character it refuses, and setting Handled then stops that
        ' character from being entered.
        valorAscII = ValidaTextBox.SoNumeros(valorAscII)

        If valorAscII = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
