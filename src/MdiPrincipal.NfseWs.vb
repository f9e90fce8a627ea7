''' <summary>
''' The main window's invoice items that reach the municipal web services or export invoices and
''' providers (parts NFSE and NFSE-WS): the movements of issued invoices (FrmNotaEletronica_Movimentacao,
''' whose print goes to the municipality's service), the invoice export (the issued-invoice file of
''' FrmExportaTSE, the one screen of the source that exports invoices)
''' and the export of the providers to the CNC. Screens open through Abrir (MdiPrincipal.Start.vb).
''' </summary>
Partial Class MdiPrincipal

    Private Sub MovimentaçõesDeNotasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçõesDeNotasEmitidasToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_Movimentacao)
    End Sub

    Sub ExportaNotas()
        Abrir(FrmExportaTSE)
    End Sub

    ''' <summary>
    ''' Exportação Prestador CNC: the screen or file this item produces is not in the source, so the
    ''' routine is declared without a body and the item does nothing.
    ''' </summary>
    Partial Private Sub ExportacaoCadastroFiscal()
    End Sub

End Class
