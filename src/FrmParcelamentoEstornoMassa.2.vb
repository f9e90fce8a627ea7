''' <summary>
''' Form for reversing installment plans in bulk. The user filters by date range, plan number range,
''' taxpayer code, delay and system. Button1 fills the grid through objParcelamentoEstorno. Rows are
''' then checked one by one or all at once, and Button5 runs the reversal after a confirmation. All
''' data work goes through that single object, which is cleared on Load. The form itself only
''' filters keystrokes, masks dates and looks up taxpayer names.
''' </summary>
Public Class FrmParcelamentoEstornoMassa
    ''' <summary>
    ''' One instance is shared by every handler, so the grid loaded, the rows marked and the
    ''' reversal run all go through the same object.
    ''' </summary>
    Protected objParcelamentoEstorno As New dbParcelamentoEstornoMassa

    Private Sub TxtDataInicial_TextChanged(sender As Object, e As EventArgs) Handles TxtDataInicial.TextChanged

    End Sub

    Private Sub TxtDataInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataInicial.KeyPress
        ' SoNumeros returns 0 for a key it rejects, and setting Handled then drops the character;
        ' 8 is backspace.
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
        ' Appends "/" when the text reaches 2 or 5 characters, before the typed key lands. Typing
        ' 15032024 therefore builds "15/03/2024", and backspace is exempt so deleting does not
        ' re-add slashes.
        If (Len(TxtDataInicial.Text) = 2 Or Len(TxtDataInicial.Text) = 5) And keyascii <> 8 Then
            TxtDataInicial.Text = (TxtDataInicial.Text + "/")
            ' Assigning Text moves the caret to the start, so it is pushed to the end. Without
            ' this the pending digit would be inserted in front of the date.
            TxtDataInicial.SelectionStart = Len(TxtDataInicial.Text) + 1
        End If
    End Sub

    Private Sub TxtDataInicial_LostFocus(sender As Object, e As EventArgs) Handles TxtDataInicial.LostFocus
        ValidaData(TxtDataInicial, TxtDataInicial.Text)
    End Sub

    Private Sub TxtDataFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFinal.TextChanged

    End Sub

    Private Sub TxtDataFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFinal.KeyPress
        ' Same digit filter and dd/mm/yyyy slash mask as the start date.
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
        If (Len(TxtDataFinal.Text) = 2 Or Len(TxtDataFinal.Text) = 5) And keyascii <> 8 Then
            TxtDataFinal.Text = (TxtDataFinal.Text + "/")
            TxtDataFinal.SelectionStart = Len(TxtDataFinal.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFinal_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFinal.LostFocus
        ValidaData(TxtDataFinal, TxtDataFinal.Text)
    End Sub

    Private Sub TxtParcelamentoIni_TextChanged(sender As Object, e As EventArgs) Handles TxtParcelamentoIni.TextChanged

    End Sub

    Private Sub TxtParcelamentoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcelamentoIni.KeyPress
        ' Plan numbers get the digit filter only, with no mask.
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParcelamentoFin_TextChanged(sender As Object, e As EventArgs) Handles TxtParcelamentoFin.TextChanged

    End Sub

    Private Sub TxtParcelamentoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcelamentoFin.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim NovoPesq As New FrmPesquisaContribuinte
        Dim vRetorno As DialogResult

        Dim vContrib As String
        Dim vNomeContrib As String = ""

        ' The dialog result is not consulted; whether anything was picked is decided by the code
        ' the search form exposes.
        vRetorno = NovoPesq.ShowDialog()

        vContrib = NovoPesq.codContrib
        vNomeContrib = NovoPesq.nomeContrib

        ' An empty code means no taxpayer was chosen, so focus returns to the code box and both
        ' text boxes keep their previous values.
        If vContrib = Nothing Or vContrib = "" Then
            TxtContribuinte.Focus()
            Exit Sub
        Else
            TxtContribuinte.Text = vContrib
            TxtDescricaoContribuinte.Text = vNomeContrib
        End If

    End Sub

    Private Sub FrmParcelamentoEstornoMassa_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Resets the data object before any search runs.
        objParcelamentoEstorno.Limpar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' All filters are passed as raw text, including empty ones; interpreting them and filling
        ' GridContribuinte/GridView1 is left to AlimentaGrid.
        objParcelamentoEstorno.AlimentaGrid(GridContribuinte, GridView1, TxtDataInicial.Text, TxtDataFinal.Text, TxtParcelamentoIni.Text, TxtParcelamentoFin.Text, TxtContribuinte.Text, TxtAtraso.Text, TxtSistema.Text)

    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        ' Keeps the name box from showing a name for a code that was erased.
        If TxtContribuinte.Text = "" Then
            TxtDescricaoContribuinte.Text = ""
        End If
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' An empty name from the lookup is treated as an unknown taxpayer. Clearing the code
            ' then also clears the name through TextChanged.
            TxtDescricaoContribuinte.Text = objParcelamentoEstorno.BuscaNomeContribuinte(CInt(TxtContribuinte.Text))
            If TxtDescricaoContribuinte.Text = "" Then
                MsgBox("Contribuinte não cadastrado!")
                TxtContribuinte.Text = ""
            End If
        End If
    End Sub

    Private Sub ChTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChTodos.CheckedChanged

    End Sub

    Private Sub ChTodos_Click(sender As Object, e As EventArgs) Handles ChTodos.Click
        ' Handled on Click, passing the new check state so every grid row is marked or unmarked
        ' together.
        objParcelamentoEstorno.marcartodos(ChTodos.Checked)
    End Sub

    Private Sub TxtAtraso_TextChanged(sender As Object, e As EventArgs) Handles TxtAtraso.TextChanged

    End Sub

    Private Sub TxtAtraso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAtraso.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtSistema_TextChanged(sender As Object, e As EventArgs) Handles TxtSistema.TextChanged

    End Sub

    Private Sub TxtSistema_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSistema.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim retorno As String = ""
        ' With nothing selected, the user is told and no confirmation is shown.
        If objParcelamentoEstorno.ContarSelecao() = 0 Then
            MsgBox("Nenhum registro selecionado para o estorno do parcelamento!")
        Else
            ' vbDefaultButton2 makes No the default, so pressing Enter cancels the reversal.
            If MsgBox("Esta operação volta o débito origem parcelado descontando valores já pago(s) no parcelamento, Deseja Continuar?", vbYesNo + vbDefaultButton2) = MsgBoxResult.No Then
                MsgBox("Operação Cancelada")
            Else
                ' An empty return string means success; a non-empty one shows no message here.
                retorno = objParcelamentoEstorno.Estornar()
                If retorno = "" Then
                    MsgBox("Estorno Efetuado com Sucesso!")
                End If
            End If
        End If
    End Sub
End Class
