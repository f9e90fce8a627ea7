''' <summary>
''' Builds a report from an exercise year, a module and an optional range of cadastro codes, then
''' loads, fills and shows a Stimulsoft report with those values. Each cadastro text box is kept in
''' sync with its contributor combo box in both directions. A code typed in the box selects the
''' matching combo item when the box loses focus, and any change in the combo writes its
''' SelectedValue back into the box. When the year box loses focus, the year is passed to the shared
''' data object ObjRolLancamentoIsstx. The form's Load handler also uses that object.
''' </summary>
Public Class FrmRolLancamentoIsstx
    ''' <summary>
    ''' Shared by the Load handler and the year LostFocus handler, and both end by calling Limpar.
    ''' </summary>
    Protected ObjRolLancamentoIsstx As New dbRolLancamentoIsstx

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' A result of 0 from SoNumeros marks the key as rejected, and setting Handled keeps it out
        ' of the box. The other numeric boxes use the same filter.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        ' A non-empty code selects the combo item whose value matches it, and an empty box sets -1
        ' to clear the selection.
        If Not TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = TxtCadastro.Text
        Else
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        ' Clearing the combo as soon as the box empties stops it from still showing the previous
        ' contributor.
        If TxtCadastro.Text = "" Then
            Me.CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Any exception from copying the value is ignored, so the box keeps its previous text.
            Me.TxtCadastro.Text = Me.CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CmbContribuinteFinal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinteFinal.SelectedIndexChanged
        Try
            Me.TxtCadastroFinal.Text = Me.CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroFinal_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastroFinal.LostFocus
        If Not TxtCadastroFinal.Text = "" Then
            CmbContribuinteFinal.SelectedValue = TxtCadastroFinal.Text
        Else
            CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastroFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastroFinal.TextChanged
        If TxtCadastroFinal.Text = "" Then
            Me.CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Return
        ElseIf CmbModulo.Text = "" Then
            MsgBox("Módulo Obrigatório!")
            Exit Sub
        End If

        ' The module number is the first character of the combo text, so text starting with "3"
        ' gives 3.
        Dim Wk_Modulo As Integer = CInt(Mid(CmbModulo.Text, 1, 1))

        ' The cadastro range must be given in full or left out. One bound alone stops the report.
        If Not TxtCadastro.Text = "" Or Not TxtCadastroFinal.Text = "" Then
            If TxtCadastro.Text = "" Or TxtCadastroFinal.Text = "" Then
                MsgBox("Cadastro Inicial e Cadastro Final Obrigatório!")
                Exit Sub
            End If
        End If


        Dim report = New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel & "\rel_rol_fiscal.mrt")

        report.Dictionary.Databases.Clear()
        ' Replaces the template's connections with a single connection named fonte_dados, built
        ' from rel_caminho.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' Each filter value is set twice, under its plain name and under its _SOMA name.
        report("exercicio") = TxtExercicio.Text
        report("exercicio_SOMA") = TxtExercicio.Text

        report("sistema") = Wk_Modulo
        report("sistema_SOMA") = Wk_Modulo

        If Not TxtCadastro.Text = "" And Not TxtCadastroFinal.Text = "" Then
            report("Cadastro_Inicial") = TxtCadastro.Text
            report("Cadastro_Final") = TxtCadastroFinal.Text

            report("Cadastro_Inicial_SOMA") = TxtCadastro.Text
            report("Cadastro_Final_SOMA") = TxtCadastroFinal.Text
        Else
            ' With no range given, all four cadastro bounds are passed as DBNull.
            report("Cadastro_Inicial") = System.DBNull.Value
            report("Cadastro_Final") = System.DBNull.Value

            report("Cadastro_Inicial_SOMA") = System.DBNull.Value
            report("Cadastro_Final_SOMA") = System.DBNull.Value
        End If

        report.Compile()
        report.Show()
    End Sub

    Private Sub FrmRolLancamentoIsstx_Load(sender As Object, e As EventArgs) Handles Me.Load
        ObjRolLancamentoIsstx.Limpar()
    End Sub

    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus
        If Not TxtExercicio.Text = "" Then
            ' The year is converted with CInt. The key filter only lets digits into this box.
            ObjRolLancamentoIsstx.AlimentaCadastroIptu(CInt(TxtExercicio.Text))
            ObjRolLancamentoIsstx.AlimentaCadastroIptuFinal(CInt(TxtExercicio.Text))
            ObjRolLancamentoIsstx.Limpar()
        End If
    End Sub

    Private Sub CmbContribuinteFinal_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinteFinal.TextChanged

        Try
            ' Keeps the box following the combo while the user types into the combo.
            Me.TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged

        Try
            Me.TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub
End Class
