''' <summary>
''' Windows form that moves a CDA, identified by exercise year and CDA number, to a different
''' taxpayer. The search button passes the year and number to the data object, and a new taxpayer is
''' then chosen either by typing a code or by picking it in the combo. The text box and the combo
''' keep each other in step through their change events. Saving calls Gravar with the current
''' taxpayer's label values and then, only if that returns an empty string, calls Atualizar with the
''' new taxpayer's values. Every lookup and write goes through the one data object created with the
''' form.
''' </summary>
Public Class FrmExecucao_AlteracaoContribuinte

    Protected objExecucao_AlteracaoContribuinte As New dbExecucao_AlteracaoContribuinte

    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim x As Int16
        x = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key code, and setting Handled then drops the
        ' keystroke so it never reaches the box.
        x = ValidaTextBox.SoNumeros(x)
        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtCda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCda.KeyPress
        Dim x As Int16
        x = Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)
        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCda_TextChanged(sender As Object, e As EventArgs) Handles TxtCda.TextChanged

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Or TxtCda.Text = "" Then
            MsgBox("Exercício e Nr.º CDA Obrigatório!")
            Exit Sub
        End If
        objExecucao_AlteracaoContribuinte.BuscaDadosExecucao(TxtExercicio.Text, TxtCda.Text)
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        Dim key As String
        If TxtContribuinte.Text <> "" Then
            ' The return convention is inverted: an empty string means the code exists, and any
            ' other value is reported as an unregistered taxpayer.
            key = objExecucao_AlteracaoContribuinte.BuscaContribuinte(TxtContribuinte.Text)
            If key = "" Then
                ' CInt turns the typed code into the combo's value type. Selecting it raises
                ' SelectedIndexChanged, which writes the value back into the text box and loads
                ' the new taxpayer's data.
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
            ' Blanking the code deselects the combo, so the two controls never show different
            ' taxpayers.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Delete Then
            ' Clearing the text here also raises TxtContribuinte_TextChanged, which sets
            ' SelectedValue to -1 again.
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Copying the selected value into TxtContribuinte raises its TextChanged, which clears
            ' the combo when the value is empty. A failed lookup of the new taxpayer is reported and
            ' clears the code; any other exception in this handler is swallowed.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            If TxtContribuinte.Text <> "" Then
                If objExecucao_AlteracaoContribuinte.BuscaContribuinteNovo(TxtContribuinte.Text) = "Erro" Then
                    MsgBox("Erro ao buscar dados do Contribuinte!")
                    TxtContribuinte.Text = ""
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
 
    Private Sub FrmExecucao_AlteracaoContribuinte_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The combo is filled before Limpar runs, so the form starts with a populated list and
        ' cleared fields.
        objExecucao_AlteracaoContribuinte.AlimentaContribuinte()
        objExecucao_AlteracaoContribuinte.Limpar()


    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
      
        objExecucao_AlteracaoContribuinte.Limpar()
        TxtExercicio.Focus()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim msg As String = ""
        ' A blank name label is treated as a CDA that was not loaded, so a save needs a successful
        ' search first.
        If TxtExercicio.Text = "" Or TxtCda.Text = "" Or LblNomeContribuinte.Text = "" Then
            MsgBox("CDA Inválida para Alteração!")
            Exit Sub
        End If
        If TxtContribuinte.Text = "" Then
            MsgBox("Novo Contribuinte Obrigatório!")
            Exit Sub
        End If
        If MsgBox("Confirma Atualização da CDA " & TxtExercicio.Text & "/" & TxtCda.Text, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Gravar gets the existing taxpayer's values from the labels without the 1 suffix. A
        ' non-empty reply stops the process before Atualizar, so the CDA is not changed.
        msg = objExecucao_AlteracaoContribuinte.Gravar(Me.TxtExercicio.Text, _
                                                    Me.TxtCda.Text, _
                                                    Me.LblContribuinte.Text, _
                                                    Me.LblCpfCnpj.Text, _
                                                    Me.LblRGInscr.Text, _
                                                    Me.LblEndereco.Text, _
                                                    Me.LblBairro.Text, _
                                                    Me.LblComplemento.Text, _
                                                    Me.lblCidade.Text, _
                                                    Me.LblUF.Text, _
                                                    Me.LblCEP.Text)
        If msg = "" Then

            ' Atualizar gets the new taxpayer's code and the labels with the 1 suffix. City and
            ' state are passed as codes, not display names.
            msg = objExecucao_AlteracaoContribuinte.Atualizar(Me.TxtExercicio.Text, _
                                                    Me.TxtCda.Text, _
                                                    Me.TxtContribuinte.Text, _
                                                    Me.LblCpfCnpj1.Text, _
                                                    Me.LblRGInscr1.Text, _
                                                    Me.LblEndereco1.Text, _
                                                    Me.LblBairro1.Text, _
                                                    Me.LblComplemento1.Text, _
                                                    Me.LblCidade1Cod.Text, _
                                                    Me.LblEstado1Cod.Text, _
                                                    Me.LblCep1.Text)

            If msg = "" Then
                MsgBox("Atualização Efetuada com Sucesso!")
                ' After a successful update the form is cleared, ready for the next CDA. On
                ' failure the fields are kept so the user can retry.
                objExecucao_AlteracaoContribuinte.Limpar()
            Else
                MsgBox("Erro na Atualização da CDA!")
            End If
        Else
            MsgBox("Problemas na atualização da CDA!")
        End If

    End Sub
End Class
