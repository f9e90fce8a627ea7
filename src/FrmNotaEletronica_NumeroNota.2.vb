''' <summary>
''' Collects a CPF/CNPJ and the number of the last note issued, then passes both to
''' objNotaEletronica_NumeroNota to be recorded and incorporated. The CPF/CNPJ text box and the
''' CmbCadFiscal combo mirror each other through their change handlers, so either can be used to
''' choose the registration. On load the combo is filled and the form reset, and after a successful
''' incorporation it is reset again.
''' </summary>
Public Class FrmNotaEletronica_NumeroNota
    Protected objNotaEletronica_NumeroNota As New dbNotaEletronica_NumeroNota

    Private Sub txtnota_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnota.KeyPress
        ' Keystrokes for which SoNumeros returns 0 are discarded, which is what keeps CDbl in
        ' BtGerar_Click fed with numeric text.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmNotaEletronica_NumeroNota_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objNotaEletronica_NumeroNota.AlimentaCadastroFiscal()
        objNotaEletronica_NumeroNota.Limpar()
    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Pressing Delete clears the selection, which fires the combo's change handlers and so
        ' also updates the text box.
        If e.KeyCode = System.Windows.Forms.Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            Dim pNome As String = CStr(objNotaEletronica_NumeroNota.BuscaCadastroFiscal(TxtCpfCnpj.Text))
            ' An empty result selects the combo entry whose value equals the typed text. Any other
            ' result shows the not-found message, clears the box and returns focus to it.
            If pNome = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        ' Emptying the box also resets the combo, so the two controls cannot show different
        ' registrations.
        If TxtCpfCnpj.Text = "" Then CmbCadFiscal.SelectedValue = -1
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' The conversion sits in a Try because SelectedValue may not convert during binding or
            ' when nothing is selected. Any failure leaves the text box unchanged.
            TxtCpfCnpj.Text = CStr(CmbCadFiscal.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtGerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGerar.Click
        Dim pErro As String = ""
        If TxtCpfCnpj.Text = "" Then
            MsgBox("CPF/CNPJ Obrigatório!")
            Exit Sub
        End If
        If txtnota.Text = "" Then
            MsgBox("Número da Última Nota Emitida Obrigatória!")
            Exit Sub
        End If
        ' Gravar runs before Incorporar with the same CPF/CNPJ and note number.
        objNotaEletronica_NumeroNota.Gravar(TxtCpfCnpj.Text, CDbl(txtnota.Text))
        PictureCarregando.Visible = True
        pErro = CStr(objNotaEletronica_NumeroNota.Incorporar(TxtCpfCnpj.Text, CDbl(txtnota.Text)))
        PictureCarregando.Visible = False
        ' Incorporar signals success by returning an empty string, and only then is the form
        ' cleared.
        If pErro <> "" Then
            MsgBox("Erro: " & pErro)
        Else
            MsgBox("Incorporação Efetuada com sucesso!")
            objNotaEletronica_NumeroNota.Limpar()
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            TxtCpfCnpj.Text = CStr(CmbCadFiscal.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub
End Class
