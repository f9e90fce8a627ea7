''' <summary>
''' Collects a required year and an optional range of cadastro numbers, then opens a Stimulsoft
''' report filtered by those values. Each cadastro text box is paired with a combo box: leaving or
''' clearing the text box selects the matching combo entry, and a combo change copies its
''' SelectedValue back into the text box. Leaving the year field calls ObjRolLancamento to fill both
''' cadastro sources for that year. The button checks the inputs, loads the report file, binds one
''' SQL connection, sets the report variables, then compiles and shows the report.
''' </summary>
Public Class FrmRolLancamento_iptu
    Protected ObjRolLancamento As New dbRolLancamento_iptu

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtexercicio.KeyPress
        Dim abc As Short = Asc(e.KeyChar)
        abc = ValidaTextBox.SoNumeros(abc) 'checa se somente numeros foram digitados.
        ' A zero result from SoNumeros means the key was refused, so setting Handled keeps the
        ' character out of the text box.
        If (abc = 0) Then e.Handled = True
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim abc As Short = Asc(e.KeyChar)
        abc = ValidaTextBox.SoNumeros(abc) 'checa se somente numeros foram digitados.
        If (abc = 0) Then e.Handled = True
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" Then
            ' Setting SelectedValue to the typed number selects the matching combo entry, and the
            ' combo's own handlers then write that value back into the text box.
            CmbContribuinte.SelectedValue = TxtCadastro.Text
        Else
            ' A value of -1 is used to leave the combo with no entry chosen.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Any exception raised while converting SelectedValue to text is ignored, so the text
            ' box keeps its previous content.
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinteFinal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinteFinal.SelectedIndexChanged
        Try
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim abc As Short = Asc(e.KeyChar)
        abc = ValidaTextBox.SoNumeros(abc) 'checa se somente numeros foram digitados.
        If (abc = 0) Then e.Handled = True
    End Sub

    Private Sub TxtCadastroFinal_LostFocus(sender As Object, e As EventArgs) Handles txtcadastrofinal.LostFocus
        If TxtCadastroFinal.Text <> "" Then
            CmbContribuinteFinal.SelectedValue = TxtCadastroFinal.Text
        Else
            CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastroFinal_TextChanged(sender As Object, e As EventArgs) Handles txtcadastrofinal.TextChanged
        If TxtCadastroFinal.Text = "" Then
            CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
        Else
            ' The range must be given whole or not at all; for example, an initial cadastro of 10
            ' with an empty final one shows the message and exits without building the report.
            If TxtCadastro.Text <> "" Or TxtCadastroFinal.Text <> "" Then
                If TxtCadastro.Text = "" Or TxtCadastroFinal.Text = "" Then
                    MsgBox("Cadastro Inicial e Cadastro Final Obrigatório!")
                    Exit Sub
                End If
            End If
            Dim rel As New Stimulsoft.Report.StiReport
            rel.Load(CadSis.wk_caminho_rel & "\rel_rol_lancamentos_iptu.mrt")
            ' The connections stored in the report file are cleared and replaced by a single one
            ' named fonte_dados, built from CadSis.rel_caminho.
            rel.Dictionary.Databases.Clear()
            rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            rel.Dictionary.Variables.Item("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            ' The same year is placed in both exercicio and exercicio_SOMA.
            rel.Item("exercicio") = TxtExercicio.Text
            rel.Item("exercicio_SOMA") = TxtExercicio.Text
            ' Because of the check above, both fields are either filled or both empty here; when
            ' they are empty, DBNull is passed for all four range variables.
            If TxtCadastro.Text <> "" And TxtCadastroFinal.Text <> "" Then
                rel.Item("Cadastro_Inicial") = TxtCadastro.Text
                rel.Item("Cadastro_Final") = TxtCadastroFinal.Text
                rel.Item("Cadastro_Inicial_SOMA") = TxtCadastro.Text
                rel.Item("Cadastro_Final_SOMA") = TxtCadastroFinal.Text
            Else
                rel.Item("Cadastro_Inicial") = DBNull.Value
                rel.Item("Cadastro_Final") = DBNull.Value
                rel.Item("Cadastro_Inicial_SOMA") = DBNull.Value
                rel.Item("Cadastro_Final_SOMA") = DBNull.Value
            End If
            rel.Compile()
            rel.Show()
        End If
    End Sub

    Private Sub FrmRolLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ObjRolLancamento.Limpar()
    End Sub

    Private Sub txtexercicio_LostFocus(sender As Object, e As EventArgs) Handles txtexercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            ' The year is passed to both fill methods before Limpar runs, so the starting and
            ' final lists are loaded for the same year.
            ObjRolLancamento.AlimentaCadastroIptu(TxtExercicio.Text)
            ObjRolLancamento.AlimentaCadastroIptuFinal(TxtExercicio.Text)
            ObjRolLancamento.Limpar()
        End If
    End Sub

    Private Sub CmbContribuinteFinal_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinteFinal.TextChanged
        Try
            ' Typing in the combo text also copies its current SelectedValue into the text box;
            ' any conversion error is ignored, as in the other handlers.
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
