''' <summary>
''' Menu routines of water billing, bills, the handheld billing file and the water reports.
''' Each opens its screen as an MDI child through Abrir (MdiPrincipal.Inicio.vb); the
''' screens' data classes write into the forms' default instances, so the default instance is the
''' one shown. MdiPrincipal.AguaRelLigacoes.vb holds the routine whose screen uses the taxpayer
''' search form.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' The public routines here hold no logic of their own. They let handlers in
    ''' MdiPrincipal.EventosMenu.vb open a screen by name, such as the calculation check entry that
    ''' calls this one.
    ''' </summary>
    Public Sub CalculoAguaSimulacao()
        Abrir(FrmCalculo_Agua_Simulacao)
    End Sub

    ''' <summary>
    ''' Called by the calculation conference report entry. It opens the report
    ''' FrmRelConfCalculoAgua, not the calculation screen FrmCalculo_Agua that CálculoMensal opens
    ''' below.
    ''' </summary>
    Public Sub conf_calculo_agua()
        Abrir(FrmRelConfCalculoAgua)
    End Sub

    Public Sub MargensContaAgua()
        Abrir(FrmAguaMargemImpressao)
    End Sub

    Public Sub RelConsumoLeitura()
        Abrir(FrmRelConsumoLeitura)
    End Sub

    Public Sub AnaliseTratamento()
        Abrir(FrmRelAnalise_Agua)
    End Sub

    Public Sub RelConsumoMinimo()
        Abrir(FrmRelConsumoMinAgua)
    End Sub

    Public Sub RelConsumoExcesso()
        Abrir(FrmRelConsumoExcAgua)
    End Sub

    Public Sub RelTabelaCobranca()
        Abrir(FrmRelCobrancaAgua)
    End Sub

    ''' <summary>
    ''' The handheld file export and the import of its return are two routines and two screens, each
    ''' reached from its own menu entry.
    ''' </summary>
    Public Sub AguaArquivoTexto()
        Abrir(FrmAguaArquivoTexto)
    End Sub

    Public Sub AguaArquivoTextoImportacao()
        Abrir(FrmAguaArquivoTexto_Importacao)
    End Sub

    Public Sub RelConsumoMensal()
        Abrir(FrmAguaRelConsumo)
    End Sub

    Public Sub AguaConsumoLancamento()
        Abrir(FrmAguaConsultaLancamento)
    End Sub

    Public Sub AguaRelDebitoAutomatico()
        Abrir(FrmAguaRelDebitoAuto)
    End Sub

    Public Sub AguaParametrosIsencao()
        Abrir(FrmAguaIsencao)
    End Sub

    Public Sub AguaExtratoLancamento()
        Abrir(FrmAguaExtratoLancamento)
    End Sub

    Public Sub RelLancamentosAgua()
        Abrir(FrmAguaRelLancamentos)
    End Sub

    Public Sub AguaAtuExpedienteCobranca()
        Abrir(FrmAguaAtuExpedienteCobranca)
    End Sub

    ''' <summary>
    ''' The handlers from here on call Abrir directly. No other method in the document opens these
    ''' forms, so each is reached only from its menu item.
    ''' </summary>
    Private Sub ParâmetrosDeConsumoMinimoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParâmetrosDeConsumoMinimoToolStripMenuItem.Click
        Abrir(FrmCadMinimo_Agua)
    End Sub

    Private Sub ParâmetrosDeConsumoEmExcessoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParâmetrosDeConsumoEmExcessoToolStripMenuItem.Click
        Abrir(FrmCadExcesso_Agua)
    End Sub

    Private Sub TabelaCodigoDeCobrançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TabelaCodigoDeCobrançaToolStripMenuItem.Click
        Abrir(FrmCobranca_Agua)
    End Sub

    Private Sub CálculoMensalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CálculoMensalToolStripMenuItem.Click
        Abrir(FrmCalculo_Agua)
    End Sub

    Private Sub RelatorioLeituraConsumoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatorioLeituraConsumoToolStripMenuItem.Click
        Abrir(FrmRelLeituraConsumo)
    End Sub

    ''' <summary>
    ''' Bills have two entries: this one opens the direct print screen FrmImpressao_Agua, and the
    ''' next opens FrmImpressao_AguaArq, which generates a print file.
    ''' </summary>
    Private Sub ImpressãoDeContasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpressãoDeContasToolStripMenuItem.Click
        Abrir(FrmImpressao_Agua)
    End Sub

    Private Sub GeraçãoDeArquivoImpressãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoDeArquivoImpressãoToolStripMenuItem.Click
        Abrir(FrmImpressao_AguaArq)
    End Sub

End Class
