''' <summary>
''' Menu handler of the water connections report (frmRelLigacoesAgua), whose screen uses
''' the taxpayer search form (FrmPesquisaContribuinte); the rest are in MdiPrincipal.AguaFaturamento.vb.
''' </summary>
Partial Class MdiPrincipal

    Private Sub LigaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LigaçõesToolStripMenuItem.Click
        Abrir(frmRelLigacoesAgua)
    End Sub

End Class
