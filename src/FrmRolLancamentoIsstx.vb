''' <summary>
''' Collects a tax year, a module and an optional range of taxpayer registrations, then fills and
''' shows the rel_rol_fiscal Stimulsoft report with them. Each registration text box and its
''' taxpayer combo box are kept in step in both directions: typing a number selects the matching
''' taxpayer on leaving the box, and picking a taxpayer writes its value back into the box. Leaving
''' the year box reloads both taxpayer lists through ObjRolLancamentoIsstx, so the year should be
''' entered before choosing taxpayers.
''' </summary>
Public Class FrmRolLancamentoIsstx
    ''' <summary>
    ''' Shared helper that loads the taxpayer lists for a year; created with the form and reused by
    ''' the Load and year-box handlers.
    ''' </summary>
    Protected ObjRolLancamentoIsstx As New dbRolLancamentoIsstx

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' When SoNumeros returns 0 the keystroke is discarded by marking the event handled; any
        ' other value lets it through.
        Dim KeyAscii As Int16 = CType(Asc(e.KeyChar), Int16)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Int16 = CType(Asc(e.KeyChar), Int16)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' Pushes the typed registration into the combo box on leaving the field; an empty box sets
        ' SelectedValue to -1 so the combo shows no taxpayer.
        If TxtCadastro.Text <> "" Then
            CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))
        Else
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        ' Clearing the number also clears the taxpayer at once, without waiting for focus to
        ' leave.
        If TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any error raised while copying the selected value into the text box is swallowed, so
        ' changing the selection never shows an error to the user.
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbContribuinteFinal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinteFinal.SelectedIndexChanged
        Try
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim KeyAscii As Int16 = CType(Asc(e.KeyChar), Int16)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroFinal.LostFocus
        If TxtCadastroFinal.Text <> "" Then
            CmbContribuinteFinal.SelectedValue = CLng(Val(TxtCadastroFinal.Text))
        Else
            CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastroFinal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroFinal.TextChanged
        If TxtCadastroFinal.Text = "" Then
            CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        If CmbModulo.Text = "" Then
            MsgBox("Módulo Obrigatório!")
            Exit Sub
        End If

        ' The module number is the first character of the list text, so "3 - Imposto Sobre
        ' Serviço" gives 3 and the licence entry gives 4; any new list item must keep a single
        ' leading digit.
        Dim n_sistema As Integer = CInt(Mid(CmbModulo.Text, 1, 1))

        ' The range is all or nothing: with only Cadastro Inicial filled, say 100, the message is
        ' shown and no report runs.
        If TxtCadastro.Text <> "" Or TxtCadastroFinal.Text <> "" Then
            If TxtCadastro.Text = "" Or TxtCadastroFinal.Text = "" Then
                MsgBox("Cadastro Inicial e Cadastro Final Obrigatório!")
                Exit Sub
            End If
        End If

        Dim report As New Stimulsoft.Report.StiReport()
        report.Load(wk_caminho_rel & "\rel_rol_fiscal.mrt")

        ' The report's saved connections are replaced by one named fonte_dados built from
        ' rel_caminho, so the report reads from the database this program is using.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

        ' Every filter is passed twice, also under a _SOMA name, so both parameter sets in the
        ' report receive the same values.
        report("exercicio") = TxtExercicio.Text
        report("exercicio_SOMA") = TxtExercicio.Text
        report("sistema") = n_sistema
        report("sistema_SOMA") = n_sistema

        ' After the check above, this is true exactly when both ends of the range are filled;
        ' otherwise DBNull is sent.
        If TxtCadastro.Text <> "" And TxtCadastroFinal.Text <> "" Then
            report("Cadastro_Inicial") = TxtCadastro.Text
            report("Cadastro_Final") = TxtCadastroFinal.Text
            report("Cadastro_Inicial_SOMA") = TxtCadastro.Text
            report("Cadastro_Final_SOMA") = TxtCadastroFinal.Text
        Else
            report("Cadastro_Inicial") = DBNull.Value
            report("Cadastro_Final") = DBNull.Value
            report("Cadastro_Inicial_SOMA") = DBNull.Value
            report("Cadastro_Final_SOMA") = DBNull.Value
        End If

        ' The report must be compiled after its parameters are set and before it is shown.
        report.Compile()
        report.Show()

    End Sub

    Private Sub FrmRolLancamentoIsstx_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ObjRolLancamentoIsstx.Limpar()
    End Sub

    Private Sub TxtExercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            ' Both taxpayer lists are reloaded for the year just typed before Limpar is called.
            ObjRolLancamentoIsstx.AlimentaCadastroIptu(CInt(TxtExercicio.Text))
            ObjRolLancamentoIsstx.AlimentaCadastroIptuFinal(CInt(TxtExercicio.Text))
            ObjRolLancamentoIsstx.Limpar()
        End If
    End Sub


    Private Sub CmbContribuinteFinal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinteFinal.TextChanged
        ' Also fires while typing with autocomplete, keeping the registration box in step with the
        ' taxpayer being suggested.
        Try
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub
End Class
