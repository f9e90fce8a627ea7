''' <summary>
''' Lets the user pick a taxpayer either by typing digits into TxtCpfCnpj or by choosing in
''' CmbCadFiscal, with their change events keeping the two in step, then runs the query into
''' DataGridView1. All data access goes through the one objNotaEletronica_Escrituracao instance,
''' which the Load handler primes before any lookup or query. The loading picture is shown only
''' around the Consultar call.
''' </summary>
Public Class FrmNotaEletronica_Escrituracao
    Protected objNotaEletronica_Escrituracao As New dbNotaEletronica_Escrituracao

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any key the helper maps to 0 is swallowed, so only keys it passes reach the box.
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
        Dim Cpf_cnpj As String

        If TxtCpfCnpj.Text <> "" Then
            ' An empty return is treated as a match and selects the same value in the combo; any
            ' other return clears the box and refocuses it.
            Cpf_cnpj = objNotaEletronica_Escrituracao.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If Cpf_cnpj = "" Then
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
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Copies the selected value back into the text box; exceptions from the assignment are
            ' ignored.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmNotaEletronica_Movimentacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objNotaEletronica_Escrituracao.AlimentaCadastroFiscal()
        objNotaEletronica_Escrituracao.Limpar()
    End Sub

    Private Sub BtConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtConsulta.Click
        If cmbtipo.Text = "" Then
            MsgBox("Escolha o Tipo de Consulta!")
            Exit Sub
        End If

        PictureCarregando.Visible = True

        ' Dates go through short-date text plus midnight, dropping the time of day; the status is
        ' the first character of the combo text, so "3 - Faturadas" gives 3.
        objNotaEletronica_Escrituracao.Consultar(DataGridView1, TxtCpfCnpj.Text, CDate(FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00"), CDate(FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 00:00:00"), CInt(Mid(CmbStatus.Text, 1, 1)), cmbtipo.Text)

        PictureCarregando.Visible = False
    End Sub

    Private Sub cmbtipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbtipo.SelectedIndexChanged
        ' Index 0 is "TOMADOR", so any other selection labels the date as the provider's.
        If cmbtipo.SelectedIndex = 0 Then
            Label2.Text = "Data da Escrituração Tomador"
        Else
            Label2.Text = "Data da Escrituração Prestador:"
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
