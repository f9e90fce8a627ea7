' Windows form for blocking and unblocking entries from a CPF/CNPJ list, with a digits-only text
' box and a combo box kept in step with each other. Selecting in one fills the other, and
' double-clicking a grid row fills both. Each include or delete first calls Incorporar with "I" or
' "E". Only when that returns an empty string is the local list changed and the grid refreshed.
Imports MySql.Data.MySqlClient

Public Class FrmNotaEletronica_Bloqueados

    ''' <summary>
    ''' Single shared data object used by every handler, so lookups, grid refreshes and changes all
    ''' go through the same instance.
    ''' </summary>
    Protected objNotaEletronica_Bloqueados As New dbNotaEletronica_Bloqueados

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim x As Int16 = Asc(e.KeyChar)
        ' A zero result from SoNumeros means the key is rejected and the keystroke is swallowed.
        x = ValidaTextBox.SoNumeros(x)
        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Delete clears the selection, and that in turn clears the text box through the combo's
        ' change handlers.
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            Dim Nome As String
            Nome = objNotaEletronica_Bloqueados.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            ' An empty result selects the combo entry whose value equals the typed text, while any
            ' other result is treated as not found and clears the field.
            If Nome = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged
        ' Emptying the text box also resets the combo selection, which keeps the two controls
        ' consistent.
        If TxtCpfCnpj.Text = "" Then CmbCadFiscal.SelectedValue = -1
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Any exception from this assignment is ignored, so the text box simply keeps its
            ' previous value.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmNotaEletronica_Bloqueados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs in a fixed order: fill the registration list, load the grid, then call Limpar.
        objNotaEletronica_Bloqueados.AlimentaCadastroFiscal()
        objNotaEletronica_Bloqueados.AtualizaGrid(DataGridView1)
        objNotaEletronica_Bloqueados.Limpar()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Dim linha As Integer
            ' Returns -1 when no row is selected, so nothing is copied.
            linha = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If (linha > -1) Then
                ' Column 0 holds the value that identifies the combo entry to select.
                TxtCpfCnpj.Text = DataGridView1.Rows(linha).Cells(0).Value
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub btIncluirItem_Click(sender As Object, e As EventArgs) Handles btIncluirItem.Click
        ' Both conditions are checked, and either blank field stops the include before any remote
        ' call.
        If TxtMotivo.Text = "" Or CmbCadFiscal.Text = "" Then
            MsgBox("Motivo e Prestador Obrigatório!")
            Exit Sub
        Else
            Dim ws As String
            ' The loading image is shown only for the duration of the Incorporar call.
            PictureCarregando.Visible = True
            ws = objNotaEletronica_Bloqueados.Incorporar(CmbCadFiscal.SelectedValue, "I")
            PictureCarregando.Visible = False
            ' A non-empty return is an error message, and the local list stays unchanged.
            If ws <> "" Then
                MsgBox("Erro: " & ws)
                Exit Sub
            Else
                objNotaEletronica_Bloqueados.AdicionaItem(CmbCadFiscal.SelectedValue, TxtMotivo.Text)
                objNotaEletronica_Bloqueados.AtualizaGrid(DataGridView1)
                MsgBox("Usuário Bloqueado com sucesso!")
            End If
        End If
    End Sub

    Private Sub btExcluirItem_Click(sender As Object, e As EventArgs) Handles btExcluirItem.Click
        If CmbCadFiscal.Text = "" Then
            MsgBox("Favor Selecionar um Registro!")
            Exit Sub
        Else
            Dim ws As String
            PictureCarregando.Visible = True
            ' "E" requests removal; the entry leaves the local list only after Incorporar
            ' succeeds.
            ws = objNotaEletronica_Bloqueados.Incorporar(CmbCadFiscal.SelectedValue, "E")
            PictureCarregando.Visible = False
            If ws <> "" Then
                MsgBox("Erro: " & ws)
                Exit Sub
            Else
                objNotaEletronica_Bloqueados.DeletaItem(CmbCadFiscal.SelectedValue)
                objNotaEletronica_Bloqueados.AtualizaGrid(DataGridView1)
                MsgBox("Ativação do usuário Efetuada com sucesso!")
            End If
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Mirrors the index-change handler so typed combo text also updates the text box.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
