''' <summary>
''' Screen for choosing service providers and sending them to the electronic-invoice web server,
''' with all data work delegated to one shared helper object. The CPF/CNPJ text box and the provider
''' combo box keep each other in step: a typed number that is found selects the matching combo
''' entry, and a combo choice writes its value back into the text box. The search button fills the
''' grid for the current number, and the mark buttons set every row's check box. Uploading runs only
''' after the password check returns empty, and both steps report by returning a non-empty string on
''' failure.
''' </summary>
Public Class FrmNotaEletronica_Incorporacao

    ''' <summary>
    ''' Created with the form and reused by every handler, so the combo, grid and upload all work on
    ''' the same helper state.
    ''' </summary>
    Protected objNotaEletronica_Incorporacao As dbNotaEletronica_Incorporacao = New dbNotaEletronica_Incorporacao

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a rejected key, and setting Handled then drops that character.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            Dim strRetorno As String = objNotaEletronica_Incorporacao.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            ' An empty return means the number was found; setting SelectedValue then raises the
            ' combo's change events, which write the same value back.
            If strRetorno = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            ' Emptying the text box also clears the combo selection.
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        ' Any exception from reading or assigning SelectedValue is ignored, leaving the text box
        ' as it was.
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmNotaEletronica_Incorporacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The combo is filled before Limpar runs.
        Call objNotaEletronica_Incorporacao.AlimentaCadastroFiscal()
        Call objNotaEletronica_Incorporacao.Limpar()
    End Sub

    Private Sub Label40_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label40.Click
        MsgBox("Preencher o campo para filtrar prestador na seleção abaixo.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call objNotaEletronica_Incorporacao.AlimentaGrid(TxtCpfCnpj.Text)
    End Sub


    Private Sub BtMarcar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtMarcar.Click
        Call objNotaEletronica_Incorporacao.MarcarTodos()
    End Sub

    Private Sub btDesmarcar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesmarcar.Click
        Call objNotaEletronica_Incorporacao.DesmarcarTodos()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim strRetorno As String = objNotaEletronica_Incorporacao.VerificaSenha()
        ' A non-empty return is the CPF/CNPJ named in the message, and nothing is uploaded.
        If strRetorno <> "" Then
            MsgBox("Cpf/Cnpj: " & strRetorno & " não consta senha para conexão web, Operação Cancelada!")
        Else
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            strRetorno = objNotaEletronica_Incorporacao.Incorporar()
            PictureCarregando.Visible = False
            If strRetorno <> "" Then
                MsgBox("Erro: " & strRetorno)
            Else
                MsgBox("Incorporação Efetuada com sucesso!")
            End If
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
