Public Class FrmEstatistica

    Protected objEstatistica As dbEstatistica = New dbEstatistica

    Private Sub btPesquisa_Click(sender As Object, e As EventArgs) Handles btPesquisa.Click
        ' Each CheckState becomes a Boolean flag: Unchecked gives False, Checked or Indeterminate
        ' gives True.
        objEstatistica.AlimentaGrid(cbSetor.CheckState, cbBairro.CheckState, cbLoteamento.CheckState, cbQuadra.CheckState)
    End Sub
End Class
