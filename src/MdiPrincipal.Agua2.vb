''' <summary>
''' Menu routines of water billing, bills, the handheld billing file and the water reports (part
''' AGUA-2). Each opens its screen as an MDI child through AbrirAgua (MdiPrincipal.Agua1.vb); the
''' screens' data classes write into the forms' default instances, so the default instance is the
''' one shown. MdiPrincipal.Agua2Ligacoes.vb holds the routine whose screen waits on the taxpayer
''' search form.
''' </summary>
Partial Class MdiPrincipal

    Public Sub CalculoAguaSimulacao()
        AbrirAgua(FrmCalculo_Agua_Simulacao)
    End Sub

    Public Sub conf_calculo_agua()
        AbrirAgua(FrmRelConfCalculoAgua)
    End Sub

    Public Sub MargensContaAgua()
        AbrirAgua(FrmAguaMargemImpressao)
    End Sub

    Public Sub RelConsumoLeitura()
        AbrirAgua(FrmRelConsumoLeitura)
    End Sub

    Public Sub AnaliseTratamento()
        AbrirAgua(FrmRelAnalise_Agua)
    End Sub

    Public Sub RelConsumoMinimo()
        AbrirAgua(FrmRelConsumoMinAgua)
    End Sub

    Public Sub RelConsumoExcesso()
        AbrirAgua(FrmRelConsumoExcAgua)
    End Sub

    Public Sub RelTabelaCobranca()
        AbrirAgua(FrmRelCobrancaAgua)
    End Sub

    Public Sub AguaArquivoTexto()
        AbrirAgua(FrmAguaArquivoTexto)
    End Sub

    Public Sub AguaArquivoTextoImportacao()
        AbrirAgua(FrmAguaArquivoTexto_Importacao)
    End Sub

    Public Sub RelConsumoMensal()
        AbrirAgua(FrmAguaRelConsumo)
    End Sub

    Public Sub AguaConsumoLancamento()
        AbrirAgua(FrmAguaConsultaLancamento)
    End Sub

    Public Sub AguaRelDebitoAutomatico()
        AbrirAgua(FrmAguaRelDebitoAuto)
    End Sub

    Public Sub AguaParametrosIsencao()
        AbrirAgua(FrmAguaIsencao)
    End Sub

    Public Sub AguaExtratoLancamento()
        AbrirAgua(FrmAguaExtratoLancamento)
    End Sub

    Public Sub RelLancamentosAgua()
        AbrirAgua(FrmAguaRelLancamentos)
    End Sub

    Public Sub AguaAtuExpedienteCobranca()
        AbrirAgua(FrmAguaAtuExpedienteCobranca)
    End Sub

    Private Sub ParâmetrosDeConsumoMinimoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParâmetrosDeConsumoMinimoToolStripMenuItem.Click
        AbrirAgua(FrmCadMinimo_Agua)
    End Sub

    Private Sub ParâmetrosDeConsumoEmExcessoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParâmetrosDeConsumoEmExcessoToolStripMenuItem.Click
        AbrirAgua(FrmCadExcesso_Agua)
    End Sub

    Private Sub TabelaCodigoDeCobrançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TabelaCodigoDeCobrançaToolStripMenuItem.Click
        AbrirAgua(FrmCobranca_Agua)
    End Sub

    Private Sub CálculoMensalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CálculoMensalToolStripMenuItem.Click
        AbrirAgua(FrmCalculo_Agua)
    End Sub

    Private Sub RelatorioLeituraConsumoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatorioLeituraConsumoToolStripMenuItem.Click
        AbrirAgua(FrmRelLeituraConsumo)
    End Sub

    Private Sub ImpressãoDeContasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpressãoDeContasToolStripMenuItem.Click
        AbrirAgua(FrmImpressao_Agua)
    End Sub

    Private Sub GeraçãoDeArquivoImpressãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoDeArquivoImpressãoToolStripMenuItem.Click
        AbrirAgua(FrmImpressao_AguaArq)
    End Sub

End Class
