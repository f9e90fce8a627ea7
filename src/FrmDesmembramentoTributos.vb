''' <summary>
''' A data-entry screen that finds a contributor by system and registration number, loads that
''' record's items for a year into a grid, recalculates totals as grid values change, and saves a
''' split. Every data operation goes through the single objDesmembramento instance, so controls and
''' queries share its state. Load calls AlimentaSistema and then limpar before any lookup is
''' possible. The generate button saves first and then re-queries, and an empty result from that
''' query counts as success.
''' </summary>
Public Class FrmDesmembramentoTributos
    Protected objDesmembramento As New dbDesmembramentoTributos


    Private Sub FrmDesmembramentoTributos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objDesmembramento.AlimentaSistema()

        objDesmembramento.limpar()

    End Sub


    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus

        ' The name is blanked unless both fields are filled, so a stale name is never left
        ' showing.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            Dim codcontribuinte As Double = 0

            codcontribuinte = objDesmembramento.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)

            ' A code of zero from BuscaContribuinteCadastro means no match was found.
            If codcontribuinte <> 0 Then
                TxtNomeContribuinte.Text = objDesmembramento.BuscaNomeContribuinte(codcontribuinte)
            Else
                TxtNomeContribuinte.Text = ""
            End If
        Else
            TxtNomeContribuinte.Text = ""

        End If
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        ' Pressing Delete clears the selection, which raises SelectedValueChanged below and blanks
        ' the name.
        If e.KeyCode = Keys.Delete Then Me.CmbSistema.SelectedIndex = -1
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged

    End Sub

    Private Sub CmbSistema_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedValueChanged
        Try
            If CmbSistema.Text = "" Then
                Me.TxtNomeContribuinte.Text = ""
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The checks run in order, and the first empty field shows its message and stops the
        ' query.
        If CmbSistema.Text = "" Then
            MsgBox("Sistema obrigatório para consulta!")
            Exit Sub
        End If

        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro obrigatório para consulta!")
            Exit Sub
        End If

        If TxtAno.Text = "" Then
            MsgBox("Exercício obrigatório para consulta!")
            Exit Sub
        End If


        objDesmembramento.AlimentaTributos(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text)


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        objDesmembramento.limpar()

    End Sub

    Private Sub DataGridDetalhes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridDetalhes.CellContentClick

    End Sub

    Private Sub DataGridDetalhes_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridDetalhes.CellValueChanged
        Try
            ' Totals are recomputed on every committed cell change, and any exception is ignored.
            objDesmembramento.SomarValor()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub DataGridDetalhes_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridDetalhes.CurrentCellDirtyStateChanged
        If Me.DataGridDetalhes.IsCurrentCellDirty Then
            ' Committing at once makes CellValueChanged fire as soon as the cell is edited,
            ' instead of only when the user leaves the cell.
            Me.DataGridDetalhes.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click


        Dim codigoDesemb As String = ""

        ' Only the exact text "0,00" is blocked; other forms of zero pass this check.
        If TxtValorFinal.Text = "0,00" Then
            MsgBox("Valor Final Inválido para Geração!")
            Exit Sub
        End If


        ' No code on this form enables the button again.
        Button3.Enabled = False   'evita multiplcar a gareação de desmembramento

        objDesmembramento.GravarDesmembramento(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtValorTotal.Text, TxtValorSelecionado.Text, TxtValorFinal.Text)

        ' A non-empty code here is treated as a failed generation.
        codigoDesemb = objDesmembramento.BuscaTributosDesmembrar(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text)

        If codigoDesemb = "" Then
            MsgBox("Operação Efetuada com Sucessso!")
        Else
            MsgBox("Contate o suporte técnico, erro na geração!")
        End If


    End Sub
End Class
