' Windows form for choosing a fiscal registration by typed CPF/CNPJ digits or from a combo box,
' loading a grid for it, marking or unmarking rows, and running an incorporation. The text box and
' combo box mirror each other through their change events, so editing either one updates the
' other. All data work goes through the shared objNotaEletronica_Incorporacao instance, on which
' Load calls AlimentaCadastroFiscal and then Limpar. Incorporar runs only after VerificaSenha
' returns an empty string.
Imports System.Data.SQLite

Public Class FrmNotaEletronica_Incorporacao

    Protected objNotaEletronica_Incorporacao As New dbNotaEletronica_Incorporacao

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' ValidaTextBox.SoNumeros returns 0 for a rejected key, and marking the event handled then
        ' drops that character.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text = "" Then
            Exit Sub
        End If
        Dim retorno As String = objNotaEletronica_Incorporacao.BuscaCadastroFiscal(Me.TxtCpfCnpj.Text)
        ' An empty return means the CPF/CNPJ was found, so the combo box is synced to it. Any
        ' other return clears the field and puts focus back on it.
        If retorno = "" Then
            Me.CmbCadFiscal.SelectedValue = Me.TxtCpfCnpj.Text
        Else
            MsgBox("CPF/CNPJ não encontrado!")
            TxtCpfCnpj.Text = ""
            TxtCpfCnpj.Focus()
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            ' Clearing the text also clears the combo selection, so the two controls stay in step.
            CmbCadFiscal.SelectedValue = -1
            Exit Sub
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Exceptions from this assignment are ignored, which leaves the text as it was.
            Me.TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FrmNotaEletronica_Incorporacao_Load(sender As Object, e As EventArgs) Handles Me.Load
        objNotaEletronica_Incorporacao.AlimentaCadastroFiscal()
        objNotaEletronica_Incorporacao.Limpar()
    End Sub

    Private Sub Label40_Click(sender As Object, e As EventArgs) Handles Label40.Click
        MsgBox("Preencher o campo para filtrar prestador na seleção abaixo.", vbInformation)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objNotaEletronica_Incorporacao.AlimentaGrid(TxtCpfCnpj.Text)
    End Sub

    Private Sub BtMarcar_Click(sender As Object, e As EventArgs) Handles BtMarcar.Click
        objNotaEletronica_Incorporacao.MarcarTodos()
    End Sub

    Private Sub btDesmarcar_Click(sender As Object, e As EventArgs) Handles btDesmarcar.Click
        objNotaEletronica_Incorporacao.DesmarcarTodos()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim retorno As String = objNotaEletronica_Incorporacao.VerificaSenha()
        ' A non-empty return is the CPF/CNPJ that has no web password, and incorporation is
        ' skipped in that case.
        If retorno <> "" Then
            MsgBox("Cpf/Cnpj: " & retorno & " não consta senha para conexão web, Operação Cancelada!")
        Else
            PictureCarregando.Visible = True
            ' Refresh paints the loading image at once, because Incorporar then runs on the UI
            ' thread.
            PictureCarregando.Refresh()
            Try
                retorno = objNotaEletronica_Incorporacao.Incorporar()
            Finally
                PictureCarregando.Visible = False
            End Try
            If retorno <> "" Then
                MsgBox("Erro: " & retorno)
            Else
                MsgBox("Incorporação Efetuada com sucesso!")
            End If
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            Me.TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try

    End Sub
End Class
