''' <summary>
''' Menu routines and handlers of part PARC whose screens search or register taxpayers
''' (FrmPesquisaContribuinte, FrmContribuinte): they come into the build with those screens. Each
''' opens its screen as an MDI child, the default instance that the screen's data class writes into.
''' </summary>
Partial Class MdiPrincipal

    Public Sub ParcelamentoEstorno()
        AbrirParc(FrmParcelamentoEstorno)
    End Sub

    Public Sub EstornoParcelamentoMassa()
        AbrirParc(FrmParcelamentoEstornoMassa)
    End Sub

    Private Sub ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem.Click
        AbrirParc(FrmParcelamento)
    End Sub

    Private Sub ExclusãoDeParcelamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExclusãoDeParcelamentosToolStripMenuItem.Click
        AbrirParc(FrmExclusao_Parcelamento)
    End Sub

End Class
