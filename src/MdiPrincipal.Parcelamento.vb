''' <summary>
''' Menu routines of the installment agreements, and the handlers of its menu
''' items that had none. Each opens its screen as an MDI child; the screens' data classes write
''' into the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Public Sub ParcelamentoParametros()
        Abrir(FrmParcelamentoParametros)
    End Sub

    Public Sub ParcelamentoEstatistica()
        Abrir(FrmParcelamentoEstatistica)
    End Sub

    Public Sub RelParcelamentos()
        Abrir(FrmRelParcelamentos)
    End Sub

    Private Sub ConsultaParcelamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaParcelamentoToolStripMenuItem.Click
        Abrir(FrmConsultaParcelamento)
    End Sub

    Private Sub ConsultaParcelamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaParcelamentosToolStripMenuItem.Click
        Abrir(FrmConsulta_Parc)
    End Sub

    Public Sub ParcelamentoEstorno()
        Abrir(FrmParcelamentoEstorno)
    End Sub

    Public Sub EstornoParcelamentoMassa()
        Abrir(FrmParcelamentoEstornoMassa)
    End Sub

    Private Sub ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem.Click
        Abrir(FrmParcelamento)
    End Sub

    Private Sub ExclusãoDeParcelamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExclusãoDeParcelamentosToolStripMenuItem.Click
        Abrir(FrmExclusao_Parcelamento)
    End Sub

End Class
