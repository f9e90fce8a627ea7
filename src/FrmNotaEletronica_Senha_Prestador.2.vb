''' <summary>
''' Sets or replaces access passwords for service providers, one at a time by CPF/CNPJ or in bulk
''' for every record still lacking one. The CPF/CNPJ text box and the fiscal-register combo stay in
''' step: each change to one updates the other. All lookups, saves, incorporation and clearing go
''' through the one shared data object. Success is signalled by an empty message string from the
''' save call, which unlocks the follow-up incorporation and term-printing prompts.
''' </summary>
Public Class FrmNotaEletronica_Senha_Prestador
    ''' <summary>
    ''' Single instance shared by every handler, so each call works on the same object.
    ''' </summary>
    Protected objNotaEletronica_Senha_Prestador As dbNotaEletronica_Senha_Prestador = New dbNotaEletronica_Senha_Prestador()

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        ' A zero from ValidaTextBox.SoNumeros marks the key as rejected; setting Handled keeps
        ' that character out of the box.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtGerar_Click(sender As Object, e As System.EventArgs) Handles BtGerar.Click
        Dim cMsg As String = ""
        If TxtCpfCnpj.Text <> "" Then
            ' This prompt appears only when a CPF/CNPJ is entered; with an empty one the bulk path
            ' below asks its own question instead.
            If TxtSenha.Text = "" Or TxtRepeteSenha.Text = "" Then
                If MsgBox("A senha será composta pelos 4 primeiros digitos do cpf/cnpj, continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If
        ' Two blank fields count as matching, so an empty password reaches the save call.
        If TxtSenha.Text <> TxtRepeteSenha.Text Then
            MsgBox("Confirmação de Senha Diferente de Senha Atual!")
            Exit Sub
        End If

        If TxtCpfCnpj.Text <> "" Then
            ' A result above zero means a password already exists; the default button is No, so
            ' pressing Enter cancels.
            If objNotaEletronica_Senha_Prestador.VerificaChave(TxtCpfCnpj.Text) > 0 Then
                If MsgBox("Consta senha cadastrada para o prestador de serviço, Deseja Substituir?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If
        ' An empty CPF/CNPJ switches to the bulk save, applying the typed password to all pending
        ' records.
        If TxtCpfCnpj.Text <> "" Then
            cMsg = objNotaEletronica_Senha_Prestador.Gravar(TxtCpfCnpj.Text, TxtSenha.Text)
        Else
            If MsgBox("Deseja gerar senha para todos os cadastros que falta geração de senha?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                cMsg = objNotaEletronica_Senha_Prestador.GravarTodos(TxtSenha.Text)
            Else
                Exit Sub
            End If
        End If
        ' An empty string means the save succeeded; any other text is shown as the error.
        If cMsg = "" Then
            If MsgBox("Operação Concluída com Sucesso!, Deseja Incorporar prestador nos serviços web?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Gets the same CPF/CNPJ text, which is empty after a bulk save.
                If objNotaEletronica_Senha_Prestador.Incorporar(TxtCpfCnpj.Text) = "" Then
                    MsgBox("Empresa incorporada com sucesso!")
                Else
                    MsgBox("Erro na incorporação da empresa!")
                End If
            End If
            If MsgBox("Deseja Imprimir Termo de Recebimento?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                FrmNotaEletronica_Termo.Show()
            End If
            ' Clearing happens only after success, so rejected input stays on screen.
            objNotaEletronica_Senha_Prestador.Limpar()
        Else
            MsgBox(cMsg)
        End If

    End Sub

    Private Sub FrmNotaEletronica_Senha_Prestador_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo is filled before Limpar runs.
        objNotaEletronica_Senha_Prestador.AlimentaCadastroFiscal()
        objNotaEletronica_Senha_Prestador.Limpar()
    End Sub
    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            ' An empty return selects the matching combo entry; any other text clears the box and
            ' returns focus to it.
            Dim sNome As String = objNotaEletronica_Senha_Prestador.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If sNome = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Any exception from reading or assigning the selected value is ignored, leaving the
            ' text box unchanged.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrameConfirma_Paint(sender As Object, e As PaintEventArgs) Handles FrameConfirma.Paint

    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
