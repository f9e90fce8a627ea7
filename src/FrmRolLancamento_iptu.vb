Public Class FrmRolLancamento_iptu
    ''' <summary>
    ''' Shared by the form's load and the year field's LostFocus handler; its methods run only from
    ''' those two places.
    ''' </summary>
    Protected ObjRolLancamento As New dbRolLancamento_iptu

    ''' <summary>
    ''' A key is rejected when ValidaTextBox.SoNumeros returns 0 for its character code; any other
    ''' return lets the key through. The same filter guards both registration boxes.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Caractere As Int16 = Asc(e.KeyChar)
        Caractere = Arrecadacao.ValidaTextBox.SoNumeros(Caractere)
        If Caractere = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim Caractere As Int16 = Asc(e.KeyChar)
        Caractere = Arrecadacao.ValidaTextBox.SoNumeros(Caractere)
        If Caractere = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' On leaving the box, the typed registration is pushed into the combo as its SelectedValue, so
    ''' a name-picker and a typed number stay in step. An empty box sets SelectedValue to -1.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        If Me.TxtCadastro.Text <> "" Then
            Me.CmbContribuinte.SelectedValue = CLng(Val(Me.TxtCadastro.Text))
        Else
            Me.CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Clears the combo as soon as the box is emptied, without waiting for focus to leave.
    ''' </summary>
    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        If Me.TxtCadastro.Text = "" Then
            Me.CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Writes the picked entry's value back into the registration box. Any exception from the
    ''' assignment is ignored, so the box keeps its old text.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            Me.TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinteFinal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinteFinal.SelectedIndexChanged
        Try
            Me.TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim Caractere As Int16 = Asc(e.KeyChar)
        Caractere = Arrecadacao.ValidaTextBox.SoNumeros(Caractere)
        If Caractere = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pairing as the initial registration, applied to the final box and its combo.
    ''' </summary>
    Private Sub TxtCadastroFinal_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastroFinal.LostFocus
        If Me.TxtCadastroFinal.Text <> "" Then
            Me.CmbContribuinteFinal.SelectedValue = CLng(Val(Me.TxtCadastroFinal.Text))
        Else
            Me.CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastroFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastroFinal.TextChanged
        If Me.TxtCadastroFinal.Text = "" Then
            Me.CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The year is the only field that must always be filled.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
        Else

            ' The registration range is all-or-nothing. For example, initial "100" with an empty
            ' final shows the message and stops without building a report; both empty passes on.
            If Me.TxtCadastro.Text <> "" Or Me.TxtCadastroFinal.Text <> "" Then
                If Me.TxtCadastro.Text = "" Or Me.TxtCadastroFinal.Text = "" Then
                    MsgBox("Cadastro Inicial e Cadastro Final Obrigatório!")
                    Exit Sub
                End If
            End If

            Dim objReport As Stimulsoft.Report.StiReport
            objReport = New Stimulsoft.Report.StiReport

            ' The report layout is read from the folder in CadSis.wk_caminho_rel. Any databases
            ' saved in the layout are replaced by one SQL source named "fonte_dados", using
            ' CadSis.rel_caminho as its connection.
            objReport.Load(CadSis.wk_caminho_rel & "\rel_rol_lancamentos_iptu.mrt")
            objReport.Dictionary.Databases.Clear()
            objReport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            ' The user variable is code and name joined by a dash, for example 7 and "ana" give
            ' "7-ana".
            objReport.Dictionary.Variables("usuario").Value = CStr(CadSis.WkCodUsuario) & "-" & CadSis.WkUsuario

            objReport.Item("exercicio") = Me.TxtExercicio.Text
            ' Each filter is set twice, under a plain name and a _SOMA name, always with the same
            ' value.
            objReport.Item("exercicio_SOMA") = Me.TxtExercicio.Text


            ' After the check above, either both boxes are filled or both are empty, so the Else
            ' branch means no range and passes DBNull for all four range items.
            If Me.TxtCadastro.Text <> "" And Me.TxtCadastroFinal.Text <> "" Then
                objReport.Item("Cadastro_Inicial") = Me.TxtCadastro.Text
                objReport.Item("Cadastro_Final") = Me.TxtCadastroFinal.Text

                objReport.Item("Cadastro_Inicial_SOMA") = Me.TxtCadastro.Text
                objReport.Item("Cadastro_Final_SOMA") = Me.TxtCadastroFinal.Text
            Else
                objReport.Item("Cadastro_Inicial") = DBNull.Value
                objReport.Item("Cadastro_Final") = DBNull.Value

                objReport.Item("Cadastro_Inicial_SOMA") = DBNull.Value
                objReport.Item("Cadastro_Final_SOMA") = DBNull.Value
            End If
            ' Compile runs after every item is set, and Show opens the preview.
            objReport.Compile()
            objReport.Show()
        End If
    End Sub

    Private Sub FrmRolLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ObjRolLancamento.Limpar()
    End Sub
    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus

        If Me.TxtExercicio.Text <> "" Then
            ' Both lists are requested with the typed year, then Limpar runs, in that order. CInt
            ' assumes the box holds only digits, which the key filter enforces.
            ObjRolLancamento.AlimentaCadastroIptu(CInt(Me.TxtExercicio.Text))
            ObjRolLancamento.AlimentaCadastroIptuFinal(CInt(Me.TxtExercicio.Text))
            ObjRolLancamento.Limpar()
        End If

    End Sub

    ''' <summary>
    ''' Typing in the combo's text also copies its current SelectedValue into the final registration
    ''' box.
    ''' </summary>
    Private Sub CmbContribuinteFinal_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinteFinal.TextChanged
        Try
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
