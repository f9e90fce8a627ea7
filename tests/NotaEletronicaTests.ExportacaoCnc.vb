Imports Arrecadacao

''' <summary>
''' Nova Versão > Exportação Prestador CNC (MdiPrincipal.ExportacaoCadastroFiscal): the
''' providers that issue invoices written to the file the user names in the save dialog.
''' </summary>
Partial Public Class NotaEletronicaTests

    ' The export job: the file named in the dialog gets the fields' names, then each provider with
    ' the data the invoice screens read for it.
    <Fact>
    Public Sub ProvidersAreExportedToTheFileNamed()
        Dim arquivo = IO.Path.Combine(IO.Path.GetTempPath(), "nfse_prestadores_cnc.txt")
        IO.File.Delete(arquivo)
        Dim dialogo As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler dialogo.Tick,
            Sub()
                Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Text = "Save As" AndAlso x.Visible)
                If f Is Nothing Then Exit Sub
                dialogo.Stop()
                f.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "PrestadoresCNC.txt").Text = arquivo
                f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
            End Sub
        dialogo.Start()
        Dim m = Forms.MdiPrincipal
        Assert.Equal({"Arquivo Gerado com sucesso!"}, Caixas(Sub() m.ExportacaoCadastroFiscal()))
        Dim linhas = IO.File.ReadAllLines(arquivo)
        Assert.Equal("cadastro;razaosocial;nomefantasia;cpfcnpj;inscr_municipal;inscr_estadual;logradouro;numero;complemento;bairro;cidade;uf;cep;tel_comercial;email", linhas(0))
        Assert.Contains("9101;Alfa Serviços Ltda;Alfa;" & Alfa & ";1001;;Rua das Flores;100;;Centro;Campinas;SP;13010-000;1933330000;alfa@teste.br", linhas)
        Assert.Contains("9102;Beta Consultoria ME;Beta;" & Beta & ";1002;;Rua das Flores;200;;Centro;Campinas;SP;13010-000;1933331111;beta@teste.br", linhas)
    End Sub

End Class
