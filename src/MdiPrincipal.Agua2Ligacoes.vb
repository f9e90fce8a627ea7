''' <summary>
''' Menu handler of part AGUA-2 whose screen (frmRelLigacoesAgua, the connections report) waits on
''' the taxpayer search form (FrmPesquisaContribuinte); the rest are in MdiPrincipal.Agua2.vb.
''' </summary>
Partial Class MdiPrincipal

    Private Sub LigaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LigaçõesToolStripMenuItem.Click
        Abrir(frmRelLigacoesAgua)
    End Sub

End Class
