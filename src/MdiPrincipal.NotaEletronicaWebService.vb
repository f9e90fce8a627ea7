''' <summary>
''' The main window's invoice items that reach the municipal web services or export invoices and
''' providers: the movements of issued invoices (FrmNotaEletronica_Movimentacao,
''' whose print goes to the municipality's service), the invoice export (the issued-invoice file of
''' FrmExportaTSE, the one screen of the source that exports invoices)
''' and the export of the providers to the CNC. Screens open through Abrir (MdiPrincipal.Inicio.vb).
''' </summary>
Partial Class MdiPrincipal

    Private Sub MovimentaçõesDeNotasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçõesDeNotasEmitidasToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_Movimentacao)
    End Sub

    Sub ExportaNotas()
        Abrir(FrmExportaTSE)
    End Sub

    ''' <summary>
    ''' Exportação Prestador CNC: the providers that issue electronic invoices, each with the data the
    ''' invoice screens read for a provider (dbNfse.BuscarPrestador), to the file the user names: a
    ''' line with the fields' names, then one line a provider, the fields separated by ";".
    ''' </summary>
    Sub ExportacaoCadastroFiscal()
        Dim salva As New SaveFileDialog With {.FileName = "PrestadoresCNC.txt", .Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"}
        If salva.ShowDialog <> DialogResult.OK Then Exit Sub
        Dim notas As New dbNfse
        Dim prestadores As New DataTable
        For Each cpfcnpj In notas.BuscarPrestadores().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("cpfcnpj"))).Distinct()
            prestadores.Merge(notas.BuscarPrestador(cpfcnpj))
        Next
        Dim linhas = {String.Join(";", prestadores.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))}.
            Concat(prestadores.Rows.Cast(Of DataRow).Select(Function(r) String.Join(";", r.ItemArray.Select(Function(v) v.ToString.Trim))))
        IO.File.WriteAllLines(salva.FileName, linhas)
        MsgBox("Arquivo Gerado com sucesso!", MsgBoxStyle.Information)
    End Sub

End Class
