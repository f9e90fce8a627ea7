''' <summary>
''' A Windows form that filters a grid of debit and credit records using the shared query object. On
''' load it fills the taxpayer and system lists, loads the grid with the flag "S" and every filter
''' blank, then clears the inputs. The taxpayer code box and the taxpayer combo keep each other in
''' sync. Typing a code moves the combo, picking from the combo copies its value into the box,
''' Delete or an empty box clears both, and the search dialog sets both. Button1 reloads the grid
''' with the current filters.
''' </summary>
Public Class FrmDebitoCredito
    ''' <summary>
    ''' A single query object shared by every handler: it fills the lists, loads the grid and looks
    ''' up taxpayer codes.
    ''' </summary>
    Protected objDebitoCreditoConsulta As New dbDebitoCreditoConsulta
    Private Sub FrmDebitoCredito_Load(sender As Object, e As EventArgs) Handles Me.Load
        objDebitoCreditoConsulta.AlimentaContribuinte()
        objDebitoCreditoConsulta.AlimentaSistema()
        ' Button1 passes "" instead of "S" as the first argument, so the two loads differ in that
        ' flag and in the filters.
        objDebitoCreditoConsulta.AlimentaGrid(GridContribuinte, GridView1, "S", "", "", "", "", "")
        objDebitoCreditoConsulta.Limpar()
    End Sub

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' When SoNumeros returns 0, the key is marked handled so the character never reaches the
        ' box.
        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If Not TxtContribuinte.Text = "" Then
            Dim NomeContribuinte As String = objDebitoCreditoConsulta.BuscaContribuinte(TxtContribuinte.Text)
            If NomeContribuinte = "" Then
                ' Moving the combo raises its SelectedIndexChanged handler, which writes the
                ' selected value back into the text box.
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' -1 matches no item, so the combo shows no taxpayer while the code box is empty.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            ' Emptying the text also raises TextChanged, which sets SelectedValue to -1.
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            'Caso na combo não exista um item conforme data, ele dá um erro, para não exibir nenhum erro é feito este tratamento
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim tipo As String = ""
        ' tipo stays "" when neither option is checked, which leaves the type filter blank.
        If RaCredito.Checked Then tipo = "C"
        If RaDebito.Checked Then tipo = "D"
        objDebitoCreditoConsulta.AlimentaGrid(GridContribuinte, GridView1, "", TxtContribuinte.Text, pnParcelamento.SelectedValue, tipo, TxtCadastro.Text, TxtPagamento.Text)
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim objPesquisaContribuinte As FrmPesquisaContribuinte = New FrmPesquisaContribuinte()
        Dim resultado As DialogResult = objPesquisaContribuinte.ShowDialog()
        ' The dialog result is ignored; the code is read from codContrib however the dialog
        ' closed, and the form is disposed only after that read.
        Dim codContribuinte As String = objPesquisaContribuinte.codContrib
        objPesquisaContribuinte.Dispose()
        If codContribuinte = Nothing Or codContribuinte = "" Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = codContribuinte
            CmbContribuinte.SelectedValue = CInt(codContribuinte)
        End If
    End Sub

    Private Sub TxtPagamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPagamento.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
        ' The length is checked before the keystroke is inserted. With "12" in the box, typing 3
        ' first appends "/" and then the digit, giving "12/3". With "12/34", typing 5 gives
        ' "12/34/5". Backspace (8) and rejected keys never add the separator.
        If (Len(TxtPagamento.Text) = 2 Or Len(TxtPagamento.Text) = 5) And ascii <> 8 And ascii <> 0 Then
            TxtPagamento.Text = TxtPagamento.Text & "/"
            ' Puts the caret at the end so the typed digit lands after the slash.
            TxtPagamento.SelectionStart = Len(TxtPagamento.Text) + 1
        End If
    End Sub
    Private Sub TxtPagamento_LostFocus(sender As Object, e As EventArgs) Handles TxtPagamento.LostFocus
        If Not TxtPagamento.Text = "" Then
            ' Text that IsDate cannot read is cleared and focus returns to the box, so the grid
            ' never gets a bad date.
            If Not IsDate(TxtPagamento.Text) Then
                MsgBox("Data Inválida!")
                TxtPagamento.Text = ""
                TxtPagamento.Focus()
            End If
        End If
    End Sub
    Private Sub TxtPagamento_TextChanged(sender As Object, e As EventArgs) Handles TxtPagamento.TextChanged

    End Sub

End Class
