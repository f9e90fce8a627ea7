''' <summary>
''' Lets a user look up debts by system, register, year range and optional month, instalment and
''' debt codes, tick items in a grid, and record their cancellation reversal. All data work goes
''' through the shared objExtorno_Cancelamento instance, while the form checks input and orders the
''' calls. CadSis switches the toolbar and frame between their start and edit states. Saving checks
''' the open period, validates the fields, then runs three write steps in a fixed order and stops at
''' the first one that returns a non-empty string.
''' </summary>
Public Class FrmExtorno_Cancelamento

    Protected objExtorno_Cancelamento As New dbExtorno_Cancelamento
    ''' <summary>
    ''' Set to "N" by the new button and reset to "" when the user confirms a cancel.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objExtorno_Cancelamento.Limpar()
        ' Clears the data first, so the edit state opens on empty fields.
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtDataCancelamento.Focus()
    End Sub


    ''' <summary>
    ''' Each numeric field uses this same filter: a key that SoNumeros maps to 0 is marked handled,
    ''' so it never reaches the text box.
    ''' </summary>
    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A search needs a system and both start and end years. Month, instalment, register and debt
    ''' codes are passed as raw text, so an empty box reaches ConsultaDivida as an empty string.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If CmbSistema.Text = "" Then
            MsgBox("Sistema Inválido!")
            Exit Sub
        End If

        If TxtAno.Text = "" Then
            MsgBox("Exercício Inicial Inválido!")
            Exit Sub
        End If

        If TxtAno1.Text = "" Then
            MsgBox("Exercício Final Inválido!")
            Exit Sub
        End If
        objExtorno_Cancelamento.ConsultaDivida(CInt(CmbSistema.SelectedValue), TxtCadastro.Text, TxtAno.Text, TxtAno1.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)
        ' Recomputes the total from the rows just loaded, so the value checked before saving
        ' matches the new query.
        objExtorno_Cancelamento.SomarValorGrid()


    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' Any error while totalling is swallowed, so a failed recompute leaves the previous
            ' total on screen.
            objExtorno_Cancelamento.SomarValorGrid()
        Catch ex As Exception

        End Try

    End Sub




    ''' <summary>
    ''' A checkbox edit is only pending until it is committed. Committing it at once raises
    ''' CellValueChanged right away, so ticking or unticking a row updates the total without leaving
    ''' the cell.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty = True Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Dim motivo As Integer
        motivo = MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar")

        ' Only a Yes answer clears the data and restores the start toolbar; No leaves the edit in
        ' place.
        If motivo = vbYes Then
            Status = ""
            objExtorno_Cancelamento.Limpar()
            Call CadSis.BotaoInicio(ToolBotoes, Frame)

        Else
        End If
    End Sub


    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Dim Resultado As String
        Dim Resultado2 As String

        ' Refreshes the movement state before WkMovimento and WkEncerrado are read below.
        Call CadSis.VerificaMovimento()
        If IsNothing(CadSis.WkMovimento) = True Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        ' verifica data de cancelamento 
        If CDate(TxtDataCancelamento.Text) <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        If TxtMotivo.Text = "" Then
            MsgBox("Motivo do Extorno Obrigatório!")
            Exit Sub
        End If

        If CmbSistema.Text = "" Then
            MsgBox("Sistema Obrigatório!")
            Exit Sub
        End If

        If TxtAno.Text = "" Then
            MsgBox("Exercicio Inicial da Dívida Obrigatório!")
            Exit Sub
        End If

        If TxtAno1.Text = "" Then
            MsgBox("Exercicio Final da Dívida Obrigatório!")
            Exit Sub
        End If

        ' Only the exact texts "0" and "0,00" are rejected here; any other text goes on to CDec.
        If TxtValorTotal.Text = "0" Or TxtValorTotal.Text = "0,00" Then
            MsgBox("Valor do Cancelamento Inválido!")
            Exit Sub
        End If

        ' A result of "Sim" means some rows are unticked. If the user answers No, the save stops
        ' before any write.
        Resultado2 = objExtorno_Cancelamento.VerificaSelecao()
        If Resultado2 = "Sim" Then
            Dim Mens As Integer
            Mens = MsgBox("Tributos com a caixa de seleção em branco, Deseja cancelar apenas os tributos selecionado?", MsgBoxStyle.YesNo)
            If Mens = MsgBoxResult.No Then
                Exit Sub
            End If


        End If

        ' First write step. This call gets only the starting year, while the later steps get both
        ' years.
        Resultado = objExtorno_Cancelamento.Gravar(Now(), CStr(TimeOfDay), CadSis.WkUsuario, CDate(TxtDataCancelamento.Text), TxtMotivo.Text, CmbSistema.SelectedValue, TxtCadastro.Text, CInt(TxtAno.Text), TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, CDec(TxtValorTotal.Text))


        ' Each step returns "" on success. A non-empty result skips the remaining steps and shows
        ' which step failed.
        If Resultado = "" Then

            ' The cancellation date goes to the financial step only when VerificaSelecao returned
            ' "". Any other result, such as "Sim", sends an empty date instead.
            If Resultado2 = "" Then
                Resultado = objExtorno_Cancelamento.GravaCancelamentoFinan(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtAno1.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, CDec(TxtValorTotal.Text), TxtDataCancelamento.Text)
            Else

                Resultado = objExtorno_Cancelamento.GravaCancelamentoFinan(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtAno1.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, CDec(TxtValorTotal.Text), "")


            End If

            If Resultado = "" Then
                ' Last step, run only after both earlier writes succeed. Only here does the
                ' toolbar go back to its start state.
                Resultado = objExtorno_Cancelamento.GravaCancelamentoFinanSeq(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtAno1.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtDataCancelamento.Text)
                If Resultado = "" Then
                    MsgBox("Extorno Efetuado com Sucesso!")
                    Call CadSis.BotaoInicio(ToolBotoes, Frame)
                Else
                    MsgBox("Erro na gravação do FinanceiroSeq!, entre em contato suporte técnico")
                End If
            Else
                MsgBox("Erro na gravação do Financeiro!, entre em contato suporte técnico")

            End If

        Else
            MsgBox("Erro no cancelamento da dívida!, entre em contato com suporte técnico")
        End If

    End Sub

    Private Sub FrmExtorno_Cancelamento_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Fills the system list before clearing, so the form opens with choices loaded and fields
        ' empty.
        objExtorno_Cancelamento.AlimentaSistema()
        objExtorno_Cancelamento.Limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub



    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus
        Try
            ' Months outside 1 to 12 are cleared with a warning, e.g. "13" is cleared. Text CDbl
            ' cannot convert, such as an empty box, throws and is ignored, so the field stays as
            ' typed.
            If (CDbl(TxtMes.Text) < 1 OrElse CDbl(TxtMes.Text) > 12) OrElse (CDbl(TxtMes.Text) = 0) Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub TxtAno1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAno1_TextChanged(sender As Object, e As EventArgs) Handles TxtAno1.TextChanged

    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click

    End Sub
End Class
