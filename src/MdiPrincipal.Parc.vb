''' <summary>
''' Menu routines of the installment agreements (part PARC), and the handlers of the part's menu
''' items that had none. Each opens its screen as an MDI child; the screens' data classes write
''' into the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirParc(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub ParcelamentoParametros()
        AbrirParc(FrmParcelamentoParametros)
    End Sub

    Public Sub ParcelamentoEstatistica()
        AbrirParc(FrmParcelamentoEstatistica)
    End Sub

    Public Sub RelParcelamentos()
        AbrirParc(FrmRelParcelamentos)
    End Sub

    Private Sub ConsultaParcelamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaParcelamentoToolStripMenuItem.Click
        AbrirParc(FrmConsultaParcelamento)
    End Sub

    Private Sub ConsultaParcelamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaParcelamentosToolStripMenuItem.Click
        AbrirParc(FrmConsulta_Parc)
    End Sub

End Class
