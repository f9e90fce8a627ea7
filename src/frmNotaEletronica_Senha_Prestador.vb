Public Class FrmNotaEletronica_Senha_Prestador
    ''' <summary>
    ''' Single data object shared by every handler; Load calls AlimentaCadastroFiscal and Limpar on
    ''' it, and each successful generation ends with Limpar on it again.
    ''' </summary>
    Protected objNotaEletronica_Senha_Prestador As New dbNotaEletronica_Senha_Prestador
    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim tecla As Short
        ' SoNumeros returns 0 for a key to reject; setting Handled then drops that keystroke, so
        ' only keys it accepts reach the box, which MaxLength caps at 14 characters.
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub BtGerar_Click(sender As System.Object, e As System.EventArgs) Handles BtGerar.Click
        Dim mensagem As String = ""

        ' A blank password is only accepted after the user agrees to the prompt; TxtSenha.Text is
        ' still passed to Gravar as typed.
        If TxtCpfCnpj.Text <> "" Then
            If TxtSenha.Text = "" Or TxtRepeteSenha.Text = "" Then
                If MsgBox("A senha será composta pelos 4 primeiros digitos do cpf/cnpj, continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' This check also runs with no ID, so in the bulk path both fields must match, for example
        ' both empty.
        If TxtSenha.Text <> TxtRepeteSenha.Text Then
            MsgBox("Confirmação de Senha Diferente de Senha Atual!")
            Exit Sub
        End If


        If TxtCpfCnpj.Text <> "" Then
            ' A positive VerificaChave result means a password already exists; DefaultButton2
            ' makes No the default answer, so pressing Enter keeps the old one.
            If objNotaEletronica_Senha_Prestador.VerificaChave(TxtCpfCnpj.Text) > 0 Then
                If MsgBox("Consta senha cadastrada para o prestador de serviço, Deseja Substituir?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' An empty ID selects the bulk path, where GravarTodos receives the one typed password,
        ' possibly empty, for every pending record.
        If TxtCpfCnpj.Text <> "" Then
            mensagem = objNotaEletronica_Senha_Prestador.Gravar(TxtCpfCnpj.Text, TxtSenha.Text)
        Else
            If MsgBox("Deseja gerar senha para todos os cadastros que falta geração de senha?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                mensagem = objNotaEletronica_Senha_Prestador.GravarTodos(TxtSenha.Text)
            Else
                Exit Sub
            End If
        End If

        ' An empty string from Gravar or GravarTodos means success; any other text is shown to the
        ' user as the error.
        If mensagem = "" Then
            If MsgBox("Operação Concluída com Sucesso!, Deseja Incorporar prestador nos serviços web?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' After the bulk path the ID box is empty, so Incorporar receives an empty string.
                If objNotaEletronica_Senha_Prestador.Incorporar(TxtCpfCnpj.Text) = "" Then
                    MsgBox("Empresa incorporada com sucesso!")
                Else
                    MsgBox("Erro na incorporação da empresa!")
                End If
            End If
            If MsgBox("Deseja Imprimir Termo de Recebimento?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                My.Forms.FrmNotaEletronica_Termo.Show()
            End If
            ' Limpar runs only on success, so a failed attempt keeps the entered values for
            ' correction.
            objNotaEletronica_Senha_Prestador.Limpar()
        Else
            MsgBox(mensagem)
        End If

    End Sub

    Private Sub FrmNotaEletronica_Senha_Prestador_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objNotaEletronica_Senha_Prestador.AlimentaCadastroFiscal()
        objNotaEletronica_Senha_Prestador.Limpar()
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Delete removes the combo selection, which raises SelectedIndexChanged and copies the new
        ' SelectedValue into the ID box.
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        Dim mensagem As String

        If TxtCpfCnpj.Text <> "" Then
            ' An empty result means the ID was found, and the combo is then selected by that
            ' value; an unknown ID is cleared and focus returns for retyping.
            mensagem = objNotaEletronica_Senha_Prestador.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If mensagem = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub


    Private Sub TxtCpfCnpj_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            ' Clearing the ID pushes -1 into the combo's SelectedValue to keep the two controls
            ' paired.
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Any exception from this copy is ignored, so a selection change never interrupts the
            ' user.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrameConfirma_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles FrameConfirma.Paint

    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As System.Object, e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Typing in the combo repeats the same copy of the selected value into the ID box.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
