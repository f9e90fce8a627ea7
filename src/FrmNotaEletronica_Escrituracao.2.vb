''' <summary>
''' Form for querying electronic invoice bookkeeping records by CPF/CNPJ, date range, status and
''' query type, with results loaded into DataGridView1 through the dbNotaEletronica_Escrituracao
''' object. The CPF/CNPJ text box and the CmbCadFiscal combo mirror each other: a combo choice is
''' copied into the text box, and a CPF/CNPJ confirmed by lookup selects the combo item. On load the
''' object's AlimentaCadastroFiscal and Limpar run before any query.
''' </summary>
Public Class FrmNotaEletronica_Escrituracao

    Protected objNotaEletronica_Escrituracao As New dbNotaEletronica_Escrituracao

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        ' A zero from SoNumeros marks the key as rejected, and setting Handled discards it.
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Pressing Delete clears the selection, which also fires SelectedIndexChanged.
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            Dim retCpfCnpj As String = objNotaEletronica_Escrituracao.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            ' An empty return from BuscaCadastroFiscal counts as found; any other return clears
            ' the entry and refocuses the box.
            If retCpfCnpj = "" Then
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

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Any exception from this assignment is ignored, leaving the text box unchanged.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmNotaEletronica_Movimentacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objNotaEletronica_Escrituracao.AlimentaCadastroFiscal()
        objNotaEletronica_Escrituracao.Limpar()
    End Sub

    Private Sub BtConsulta_Click(sender As Object, e As EventArgs) Handles BtConsulta.Click
        If cmbtipo.Text = "" Then
            MsgBox("Escolha o Tipo de Consulta!")
        Else
            PictureCarregando.Visible = True
            ' Both dates are sent as short dates at midnight, and only the first character of the
            ' status text is passed, so "Ativo" sends "A".
            objNotaEletronica_Escrituracao.Consultar(DataGridView1, TxtCpfCnpj.Text, FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00", FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 00:00:00", Mid(CmbStatus.Text, 1, 1), cmbtipo.Text)
            PictureCarregando.Visible = False
        End If
    End Sub

    Private Sub cmbtipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbtipo.SelectedIndexChanged
        ' Index 0 gets the Tomador label; any other index, including -1, gets Prestador.
        If cmbtipo.SelectedIndex = 0 Then
            Label2.Text = "Data da Escrituração Tomador"
        Else
            Label2.Text = "Data da Escrituração Prestador:"
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Applies the same copy as SelectedIndexChanged whenever the combo's text changes.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
