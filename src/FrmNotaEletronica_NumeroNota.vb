''' <summary>
''' Records the last electronic invoice number for one taxpayer, chosen either by typing a CPF/CNPJ
''' or by picking from CmbCadFiscal. Handlers keep the text box and the combo in step through
''' SelectedValue. Load calls AlimentaCadastroFiscal and then Limpar before any input. BtGerar
''' checks both fields, saves with Gravar and then sends with Incorporar; an empty reply means
''' success.
''' </summary>
Public Class FrmNotaEletronica_NumeroNota

    ''' <summary>
    ''' Every handler uses this one instance, which is created along with the form.
    ''' </summary>
    Protected objNotaEletronica_NumeroNota As New dbNotaEletronica_NumeroNota


    ''' <summary>
    ''' Aceita somente números
    ''' </summary>
    Private Sub txtnota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtnota.KeyPress
        Dim charTecla As Short
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' A zero from SoNumeros marks the key as rejected; setting Handled then keeps the
        ' character out of the box.
        charTecla = ValidaTextBox.SoNumeros(KeyAscii)

        If charTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmNotaEletronica_NumeroNota_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objNotaEletronica_NumeroNota.AlimentaCadastroFiscal()
        objNotaEletronica_NumeroNota.Limpar()
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        'Limpa o Combo
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the selection, which raises SelectedIndexChanged and copies the
            ' emptied selection back into TxtCpfCnpj.
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        'Valida código para permitir apenas números
        Dim charTecla As Short
        Dim KeyAscii As Short = Asc(e.KeyChar)

        charTecla = ValidaTextBox.SoNumeros(KeyAscii)

        If charTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus

        Dim cpfcnpj As String

        If TxtCpfCnpj.Text <> "" Then

            ' An empty result here counts as "found"; any other text takes the not-found branch.
            cpfcnpj = objNotaEletronica_NumeroNota.BuscaCadastroFiscal(TxtCpfCnpj.Text)

            If cpfcnpj = "" Then
                ' For example, after typing 12345678901 the combo selects the item whose value
                ' equals that text.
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
            ' Emptying the box also clears the combo, so the two never show different taxpayers.
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        ' Any error from the assignment is ignored, leaving the text box as it was.
        Try
            'Preenche a textbox com o número do CPF/CNPJ do combobox selecionado

            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue

        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtGerar_Click(sender As Object, e As EventArgs) Handles BtGerar.Click
        Dim resp As String = ""

        ' An empty CPF/CNPJ stops first, before the note number is checked; either check exits
        ' before anything is saved.
        If TxtCpfCnpj.Text = "" Then
            MsgBox("CPF/CNPJ Obrigatório!")
            Exit Sub
        End If

        If txtnota.Text = "" Then
            MsgBox("Número da Última Nota Emitida Obrigatória!")
            Exit Sub
        End If

        'Gravar Parâmetro
        objNotaEletronica_NumeroNota.Gravar(TxtCpfCnpj.Text, txtnota.Text)

        'Chamada a Incorporação Efetuada
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' Gravar has already run, so a failed send leaves the saved value in place; the reply text
        ' is the error message.
        resp = objNotaEletronica_NumeroNota.Incorporar(TxtCpfCnpj.Text, txtnota.Text)
        PictureCarregando.Visible = False

        If resp <> "" Then
            MsgBox("Erro: " & resp)
        Else
            ' The screen is cleared only on success, so after an error the user can retry with the
            ' same input.
            MsgBox("Incorporação Efetuada com sucesso!")
            'Limpa a tela
            objNotaEletronica_NumeroNota.Limpar()

        End If

    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        ' Typing in the combo syncs the text box the same way as a selection change.
        Try
            'Preenche a textbox com o número do CPF/CNPJ do combobox selecionado

            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue

        Catch ex As Exception

        End Try
    End Sub
End Class
