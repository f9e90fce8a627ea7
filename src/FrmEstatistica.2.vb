''' <summary>
''' The search button passes the four grouping check boxes to dbEstatistica.AlimentaGrid, which
''' fills this form's grid.
''' </summary>
Public Class FrmEstatistica
    Protected objEstatistica As New dbEstatistica

    Private Sub btPesquisa_Click(sender As System.Object, e As System.EventArgs) Handles btPesquisa.Click
        objEstatistica.AlimentaGrid(cbSetor.CheckState, cbBairro.CheckState, cbLoteamento.CheckState, cbQuadra.CheckState)
    End Sub

End Class
