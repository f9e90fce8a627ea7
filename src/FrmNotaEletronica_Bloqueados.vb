''' <summary>
''' Handlers keep TxtCpfCnpj and CmbCadFiscal in step both ways, and every lookup, block and unblock
''' goes through objNotaEletronica_Bloqueados.
''' </summary>
Public Class FrmNotaEletronica_Bloqueados

    ''' <summary>
    ''' One instance is shared by all handlers, so the list loaded at Load is the one the buttons
    ''' change and the grid shows.
    ''' </summary>
    Protected objNotaEletronica_Bloqueados As New dbNotaEletronica_Bloqueados

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        ' SoNumeros returning 0 marks the key as rejected, and setting Handled drops the character
        ' before it reaches the box.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Clearing the index raises SelectedIndexChanged, which copies the now empty value
            ' back into TxtCpfCnpj.
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub
    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            Dim retorno As String
            retorno = objNotaEletronica_Bloqueados.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            ' BuscaCadastroFiscal signals success with an empty string; any other text means the
            ' ID was not found and the box is cleared and refocused.
            If retorno = "" Then
                ' Selecting by value raises SelectedIndexChanged, which writes the same ID back
                ' into the text box.
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub
    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub
    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        ' Any exception from this assignment is ignored, leaving the text box as it was.
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FrmNotaEletronica_Bloqueados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo is filled before anything selects by value, then the grid is loaded and Limpar
        ' runs last.
        objNotaEletronica_Bloqueados.AlimentaCadastroFiscal()
        objNotaEletronica_Bloqueados.AtualizaGrid(DataGridView1)
        objNotaEletronica_Bloqueados.Limpar()

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub


    Private Sub DataGridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' GetFirstRow gives -1 when no row is selected, so the guard below skips the copy.
            Dim i = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' Column 0 holds the ID, which is then used as the combo's value.
                TxtCpfCnpj.Text = DataGridView1.Rows(i).Cells(0).Value
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text

            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub btIncluirItem_Click(sender As Object, e As EventArgs) Handles btIncluirItem.Click
        ' The check reads the combo's displayed text, not SelectedValue.
        If TxtMotivo.Text = "" Or CmbCadFiscal.Text = "" Then
            MsgBox("Motivo e Prestador Obrigatório!")
            Exit Sub
        End If
        PictureCarregando.Visible = True
        Dim Erro As String

        ' Incorporar returns an empty string on success; the local list and grid change only after
        ' that.
        Erro = objNotaEletronica_Bloqueados.Incorporar(CmbCadFiscal.SelectedValue, "I")

        PictureCarregando.Visible = False

        If Erro <> "" Then
            MsgBox("Erro: " & Erro)
            Exit Sub
        End If

        objNotaEletronica_Bloqueados.AdicionaItem(CmbCadFiscal.SelectedValue, TxtMotivo.Text)
        objNotaEletronica_Bloqueados.AtualizaGrid(DataGridView1)
        MsgBox("Usuário Bloqueado com sucesso!")

    End Sub

    Private Sub btExcluirItem_Click(sender As Object, e As EventArgs) Handles btExcluirItem.Click

        If CmbCadFiscal.Text = "" Then
            MsgBox("Favor Selecionar um Registro!")
            Exit Sub
        End If

        PictureCarregando.Visible = True
        Dim Erro As String

        ' Same pattern as blocking, with "E" instead of "I".
        Erro = objNotaEletronica_Bloqueados.Incorporar(CmbCadFiscal.SelectedValue, "E")

        PictureCarregando.Visible = False

        If Erro <> "" Then
            MsgBox("Erro: " & Erro)
            Exit Sub
        End If

        objNotaEletronica_Bloqueados.DeletaItem(CmbCadFiscal.SelectedValue)
        objNotaEletronica_Bloqueados.AtualizaGrid(DataGridView1)
        MsgBox("Ativação do usuário Efetuada com sucesso!")

    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Typing in the combo syncs the text box too.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

End Class
