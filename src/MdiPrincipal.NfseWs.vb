''' <summary>
''' The main window's invoice items that reach the municipal web services or export invoices and
''' providers (parts NFSE and NFSE-WS): the movements of issued invoices (FrmNotaEletronica_Movimentacao,
''' whose print goes to the municipality's service), the invoice export (the issued-invoice file of
''' FrmExportaTSE, the one screen of the source that exports invoices) and the export of the providers
''' that issue electronic invoices. Screens open through AbrirNfse (MdiPrincipal.Nfse.vb).
''' </summary>
Partial Class MdiPrincipal

    Private Sub MovimentaçõesDeNotasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçõesDeNotasEmitidasToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_Movimentacao)
    End Sub

    Sub ExportaNotas()
        AbrirNfse(FrmExportaTSE)
    End Sub

    ''' <summary>
    ''' Writes the providers that issue electronic invoices (tb_cadastro_fiscal.notaeletronica = 'Sim')
    ''' to the text file the user picks, one a line: cadastro;cpfcnpj;inscr_municipal;razaosocial;nomefantasia.
    ''' </summary>
    Sub ExportacaoCadastroFiscal()
        Dim dialogo As New SaveFileDialog With {.Filter = "Texto|*.txt", .FileName = "prestadores_cnc.txt"}
        If dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("select cadastro, cpfcnpj, inscr_municipal, razaosocial, nomefantasia from tb_cadastro_fiscal where notaeletronica = @nota order by razaosocial", CadSis.conn)
        da.SelectCommand.Parameters.Add("@nota", SqlDbType.VarChar).Value = "Sim"
        da.Fill(ds)
        Dim linhas = ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join(";", r.ItemArray.Select(Function(v) v.ToString.Trim)))
        IO.File.WriteAllLines(dialogo.FileName, linhas)
        MsgBox(ds.Tables(0).Rows.Count & " prestador(es) exportado(s) para " & dialogo.FileName, MsgBoxStyle.Information)
    End Sub

End Class
