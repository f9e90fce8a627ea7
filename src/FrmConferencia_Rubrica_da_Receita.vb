''' <summary>
''' Lets the user type a year, rebuild the rubric-check rows for it and list them in dtGrid, then
''' open the local plan or chart-of-accounts form loaded from the selected row. The search button
''' must run its three calls in order: delete, generate, fill. Both edit buttons reuse the typed
''' year plus cells of the current grid row.
''' </summary>
Public Class FrmConferencia_Rubrica_da_Receita

    Dim objConferencia_Rubrica_da_Receita As New dbConferencia_Rubrica_da_Receita
    Dim objPlanoLocal As New dbPlanoLocal
    Dim objPlanodeContas As New dbPlanodeContas

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress

        ' The key code goes through ValidaTextBox.SoNumeros, and a result of zero marks the key
        ' handled so it never reaches the box.
        Dim Cd_TextBox As Int16 = CShort(Asc(e.KeyChar))
        Cd_TextBox = ValidaTextBox.SoNumeros(Cd_TextBox)
        If Cd_TextBox = 0 Then e.Handled = True

    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPesquisar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício obrigatório!", MsgBoxStyle.Exclamation)
            TxtExercicio.Focus()
        Else
            ' Old records for this year and the current user code are cleared first, so rows from
            ' an earlier search are not mixed into the rebuilt set before the grid is filled.
            objConferencia_Rubrica_da_Receita.DeletarRegistros(TxtExercicio.Text, CadSis.WkCodUsuario)
            objConferencia_Rubrica_da_Receita.GerarTemporario(TxtExercicio.Text)
            objConferencia_Rubrica_da_Receita.AlimentaGrid(dtGrid, TxtExercicio.Text)
        End If
    End Sub

    Private Sub btnAlterarFicha_Click(sender As Object, e As EventArgs) Handles btnAlterarFicha.Click
        ' An empty grid skips everything, and the form opens before Carregar, so it stays shown
        ' even when loading fails and the message appears.
        If dtGrid.Rows.Count > 0 Then
            planolocal()
            Try
                ' Cell 2 and cell 1 of the current row, in that order, follow the year.
                objPlanoLocal.Carregar(TxtExercicio.Text, dtGrid.CurrentRow.Cells(2).Value, dtGrid.CurrentRow.Cells(1).Value)
            Catch ex As Exception
                MsgBox("Erro na Consulta, Favor Selecionar um Registro para alteração!")
            End Try
        End If
    End Sub

    Private Sub btnAlterarPlano_Click(sender As Object, e As EventArgs) Handles btnAlterarPlano.Click
        If dtGrid.Rows.Count > 0 Then
            planodecontas()
            Try
                ' Only cell 3 of the current row is passed here.
                objPlanodeContas.Carregar(TxtExercicio.Text, dtGrid.CurrentRow.Cells(3).Value)
            Catch ex As Exception
                MsgBox("Erro na Consulta, Favor selecionar um registro para alteração!")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' The form is shown as a centred child of MdiPrincipal.
    ''' </summary>
    Protected Sub planolocal()
        FrmPlanoLocal.MdiParent = MdiPrincipal
        FrmPlanoLocal.StartPosition = FormStartPosition.CenterScreen
        FrmPlanoLocal.Show()
        FrmPlanoLocal.Focus()
    End Sub

    Protected Sub planodecontas()
        FrmPlanodeContas.MdiParent = MdiPrincipal
        FrmPlanodeContas.StartPosition = FormStartPosition.CenterScreen
        FrmPlanodeContas.Show()
        FrmPlanodeContas.Focus()
    End Sub

    Private Sub dtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtGrid.CellContentClick

    End Sub

    Private Sub FrmConferencia_Rubrica_da_Receita_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
