''' <summary>
''' Lets the user filter records by CPF/CNPJ, fiscal registration, year, month and status, list them
''' in DataGridView1, and open a detail panel for the selected row. All data work goes through the
''' shared objNotaEletronica_Declaracao instance, which is loaded and reset when the form loads.
''' TxtCpfCnpj and CmbCadFiscal are kept in step: a combo selection copies its value into the text
''' box, and a typed value is looked up on leaving the box and then selected in the combo.
''' </summary>
Public Class FrmNotaEletronica_Declaracao

    Protected objNotaEletronica_Declaracao As New dbNotaEletronica_Declaracao

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim tecla As Int16
        'Transportando o 1 caracter para a variável tecla e covertendo para o valor ascii
        tecla = Asc(e.KeyChar)
        ' The key is suppressed whenever SoNumeros returns 0.
        tecla = ValidaTextBox.SoNumeros(tecla)
        If (tecla = 0) Then e.Handled = True
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp

        If e.KeyCode = Keys.Delete Then
            Me.CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub


    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then

            Dim msg As String

            ' An empty message means the value was found. Any other message clears the box, which
            ' in turn resets the combo through TextChanged.
            msg = objNotaEletronica_Declaracao.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If (msg = "") Then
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

            ' This fires on manual erasing and also after a failed lookup clears the text.
            CmbCadFiscal.SelectedValue = -1

        End If
    End Sub
    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try

            ' Any exception from copying the value is swallowed, so the text box keeps its
            ' previous contents.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue

        Catch ex As Exception

        End Try
    End Sub



    Private Sub FrmNotaEletronica_Movimentacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The fiscal registrations are loaded before Limpar resets the object's state.
        objNotaEletronica_Declaracao.AlimentaCadastroFiscal()

        objNotaEletronica_Declaracao.Limpar()

    End Sub

    Private Sub BtConsulta_Click(sender As Object, e As EventArgs) Handles BtConsulta.Click
        PictureCarregando.Visible = True
        ' Refresh paints the indicator now, because Consultar runs on the UI thread and blocks
        ' painting until it returns.
        PictureCarregando.Refresh()

        ' The month is sent as index plus one: January (index 0) becomes "1", and no selection
        ' (-1) becomes "0". The status is sent as the first character of the combo text.
        objNotaEletronica_Declaracao.Consultar(DataGridView1, Me.TxtCpfCnpj.Text, Me.txtexercicio.Text, CStr(cmbMes.SelectedIndex + 1), Mid(Me.CmbStatus.Text, 1, 1))

        PictureCarregando.Visible = False

    End Sub

    Private Sub cmbMes_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbMes.KeyDown

        Select Case e.KeyCode

            Case Keys.Delete

                Me.cmbMes.SelectedIndex = -1

        End Select

    End Sub

    Private Sub cmbMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMes.SelectedIndexChanged

    End Sub

    Private Sub txtexercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtexercicio.KeyPress
        Dim tecla As Int16
        'Transportando o 1 caracter para a variável tecla e covertendo para o valor ascii
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If (tecla = 0) Then e.Handled = True
    End Sub

    Private Sub txtexercicio_TextChanged(sender As Object, e As EventArgs) Handles txtexercicio.TextChanged

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ' The button toggles the panel. Details are loaded only when the panel is being opened and
        ' the grid has rows.
        If PainelDetalhar.Visible = False Then

            If DataGridView1.Rows.Count > 0 Then

                Dim NumControle As Integer

                NumControle = DataGridView1.CurrentRow.Cells("NumeroControle").Value

                objNotaEletronica_Declaracao.AlimentaDetalhes(NumControle)

                PainelDetalhar.Visible = True

            End If


        Else
            PainelDetalhar.Visible = False

        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try

            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue

        Catch ex As Exception

        End Try
    End Sub
End Class
