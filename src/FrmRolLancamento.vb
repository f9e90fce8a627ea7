''' <summary>
''' Collects a TxtExercicio value and an optional range of TxtCadastro/TxtCadastroFinal values, then
''' loads, fills and shows a Stimulsoft report. Each end of the range is a text box paired with a
''' combo box, and the two are kept in step in both directions. Leaving a text box selects the combo
''' entry with that value, and a change in the combo writes its SelectedValue back into the box.
''' Leaving TxtExercicio passes the year to both ObjRolLancamento fill methods. The print button
''' checks the inputs and picks one of three layouts by radio button.
''' </summary>
Public Class FrmRolLancamento

    ''' <summary>
    ''' Used by the Load handler and by the TxtExercicio LostFocus handler, which both end by
    ''' calling Limpar.
    ''' </summary>
    Protected ObjRolLancamento As New dbRolLancamento

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress

        ' Asc gives the key's character code. A 0 returned by SoNumeros marks the key as rejected,
        ' and setting Handled keeps the character out of the box.
        Dim wl_keyascii As Int16 = Asc(e.KeyChar)
        wl_keyascii = ValidaTextBox.SoNumeros(wl_keyascii)
        If wl_keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        ' Same key filter as TxtExercicio.
        Dim wl_keyascii As Int16 = Asc(e.KeyChar)
        wl_keyascii = ValidaTextBox.SoNumeros(wl_keyascii)
        If wl_keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" Then
            ' Val reads the leading digits as a number, so the text 123 asks the combo for the
            ' entry whose value is 123.
            CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))

        Else
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            ' Clearing the box also clears the combo at once, without waiting for focus to leave.
            CmbContribuinte.SelectedValue = -1

        End If

    End Sub
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Any failure while converting SelectedValue into text is swallowed, so the handler
            ' never raises.
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub
    Private Sub CmbContribuinteFinal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinteFinal.SelectedIndexChanged
        Try
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtCadastroFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        ' Same key filter as TxtExercicio.
        Dim wl_keyascii As Int16 = Asc(e.KeyChar)
        wl_keyascii = ValidaTextBox.SoNumeros(wl_keyascii)
        If wl_keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroFinal.LostFocus
        If TxtCadastroFinal.Text <> "" Then
            ' Same text-to-combo sync as TxtCadastro, for the end of the range.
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
            Return
        End If
        ' The range needs both ends or neither. For example, a start of 10 with a blank end stops
        ' here with a message.
        If TxtCadastro.Text <> "" Or TxtCadastroFinal.Text <> "" Then
            If TxtCadastro.Text = "" Or TxtCadastroFinal.Text = "" Then
                MsgBox("Cadastro Inicial e Cadastro Final Obrigatório!")
                Return
            End If
        End If
        ' The checked radio button decides which layout file is loaded from wk_caminho_rel.
        Dim report As New Stimulsoft.Report.StiReport
        If RaCadastro.Checked = True Then
            report.Load(wk_caminho_rel & "\rel_rol_lancamentos.mrt")
        End If
        If RaNome.Checked = True Then
            report.Load(wk_caminho_rel & "\rel_rol_lancamentos_nome.mrt")
        End If
        If RaSetor.Checked = True Then
            report.Load(wk_caminho_rel & "\rel_rol_lancamentos_setor.mrt")
        End If
        ' The layout's stored connections are replaced by one SQL source, fonte_dados, built from
        ' rel_caminho, so all three layouts read from the same place.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario
        ' Appends the year to the text of the component named Text7.
        CType(report.GetComponentByName("Text7"), Stimulsoft.Report.Components.StiText).Text.Value += " do Exercício de " & TxtExercicio.Text
        report("exercicio") = TxtExercicio.Text
        report("exercicio_SOMA") = TxtExercicio.Text
        ' Each value is set twice, plain and with the _SOMA suffix. With no range given, all four
        ' get DBNull.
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
        ' The report is compiled only after every variable is set, then shown.
        report.Compile()
        report.Show()

    End Sub

    Private Sub FrmRolLancamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ObjRolLancamento.Limpar()
    End Sub

    Private Sub TxtExercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            ' Both fill methods receive the same year, and Limpar runs after them.
            ObjRolLancamento.AlimentaCadastroIptu(CInt(TxtExercicio.Text))
            ObjRolLancamento.AlimentaCadastroIptuFinal(CInt(TxtExercicio.Text))
            ObjRolLancamento.Limpar()
        End If
    End Sub

    Private Sub CmbContribuinteFinal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinteFinal.TextChanged
        Try
            ' Repeats the SelectedIndexChanged copy, so typing in the combo also updates the text
            ' box.
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
