''' <summary>
''' Loads records into the grid for the filter chosen in cmbFiltro and saves edits back, passing the
''' filter's index to one shared dbValidacaoCamposImovel instance.
''' </summary>
Public Class FrmValidacaoCamposImovel


    Private obj As New dbValidacaoCamposImovel

    Private Sub FrmValidacaoCamposImovel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting at index 0 means searches never pass -1.
        cmbFiltro.SelectedIndex = 0
    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPesquisar.Click
        obj.ALIMENTA_GRID(imovelGridControl, imovelGridView, cmbFiltro.SelectedIndex, False)
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        ' This uses the current filter index, which may differ from the one used to load the grid.
        obj.SALVAR_GRID(imovelGridView, cmbFiltro.SelectedIndex)
    End Sub
End Class
