''' <summary>
''' The main window's designer part: New, Dispose and InitializeComponent for the fields declared
''' in MdiPrincipal.vb and the MdiPrincipal.*.Designer.vb pieces (the MDI container, the menu tree,
''' the status bar, the clock timer, the version-check workers, the tray icon).
''' </summary>
Partial Public Class MdiPrincipal

    ''' <summary>
    ''' Creates the components that MdiPrincipal_Load writes into.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so the base form disposes even if the container's Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.CadastrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContribuintesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogradourosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroBancárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuáriosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeArrecadaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SistemasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeIsençõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReferênciaCorreçãoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClassificaçãoContábilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlanoDeContasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlanoLocalToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TributosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.VencimentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MódulosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÁguaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiscalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IptuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TcemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReceitasDiversasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnáliseDeTratamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParâmetrosDeCálculosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParâmetrosDeConsumoMinimoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParâmetrosDeConsumoEmExcessoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabelaCodigoDeCobrançaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnormalidadesDeLeituraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroDeLigaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.LeituristaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeituraMensalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogsOperaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultasToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem97 = New System.Windows.Forms.ToolStripSeparator()
        Me.SINTERToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçãoAPIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValidaçãoDeLogradouroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValidaçãoDeImoveisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportaçãoParaOSINTERToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CálculoMensalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TipoDoImóvelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItensDeCobrançaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseDeCobrançaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MensagensPadrãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadatroDeEscritóriosResponsáveisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroFiscalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParâmetrosDeCálculoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroDeSetorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroTipoDeConstruçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroDeQuadrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroEstadoDeConservaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CadastroImobiliárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroDePontosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroDeSubPontosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItensDeCobrançaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroPropriedadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseDeCobrançaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmissãoDeReceitasDiversasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ITBIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroDeCartórioDeRegistroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroNaturezaDeTransaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmissãoDeGuiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManutençãoFinanceiraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InclusãoDeDívidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelamentoDeDívidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroDeMotivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelarDívidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimentoCaixaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AberturaDeMovimentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FechamentoCaixaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtornoDeCancelamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaixaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaixaManualDeDividaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExclusãoDeBaixaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinanceiraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaixaManualDAMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaGeralDeValoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParcelamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExclusãoDeParcelamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.DébitoAutomáticoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncerrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.NotaEletrônicaDeServiçosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeraçãoDeSenhaParaInternetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçõesDoServidorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaDeBloqueioAcessoWEBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.MovimentaçõesDeNotasEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilitáriosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParâmetrosDeConfiguraçãoInicialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.FechamentoMensalGeraçãoDeBoletoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatóriosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeContribuintesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ParâmetrosDoSistemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeLogradourosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeBancosAgênciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeIsençõesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroDeMensagensToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContábilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlanoDeContasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlanoLocalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TributosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastrosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatóriosToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinanceiroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeBaixasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidãoNegativaDeDébitoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndiceMunicípioUFMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParâmetrosDeAberturaExercícioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumoContábilSetorContabilidadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatóriosToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastrosToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastrosToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LiberarChaveDeAcessoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmissãoDeGuiasParaPagamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmissãoDeAlvaráToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExclusãoDeBaixaDAMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatorioLeituraConsumoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportaçãoDeBaixasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpressãoDeContasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CálculoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CálculosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificaçãoDeCadastramentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CálculosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CálculoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripSeparator()
        Me.LigaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConferênciaDeCálculoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpressãoDeCarnêToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoletimDeLeituraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeraçãoBoletimLeituraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaGeraçãoBoletimLeituraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConferênciaDeCálculoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmissãoDeCarnêToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeGuiasEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripSeparator()
        Me.EmissãoDAMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaDAMEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerificaVersãoDoSistemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidãoPositivaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaParcelamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConferênciaÍndiceAumentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidãoDívidaAtivaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerarExecuçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaImpressãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeCadastroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripSeparator()
        Me.ServiçosWEBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçõesDosServidoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PainelAdministradorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InclusãoManualNúmeroNotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioDeLançamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatórioDeLançamentosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripSeparator()
        Me.DívidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaImportaçãoDAFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PosiçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerarNotificaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultarImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaNotificacoesEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimentaçõesEscrituraçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultaNossoNúmeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LivroDívidaAtivaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeraçãoLivroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpressãoLivroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtornarGeraçãoDoLivroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConversãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InconsistênciaDeValoresFinanceiroEQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidãoNegativaVáriosCadastrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PagamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatisticaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeraçãoDeArquivoImpressãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaParcelamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripSeparator()
        Me.FinanceiroPorTributoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem34 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeConstruçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadoDeConservaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtornoDeFechamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelarExecuçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InclusãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotasEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EscrituraçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeclaraçãoDeServiçosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaLançamentosTributosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultasToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsumoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InclusãoDeReceitasDiretasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaMaioresDevedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComandoSQLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçãoAutenticadoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CaixaRecebimentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem36 = New System.Windows.Forms.ToolStripSeparator()
        Me.TermoRecebimentoSenhaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstornoReceitasContabilidadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem37 = New System.Windows.Forms.ToolStripSeparator()
        Me.EscrituraçãoDeNotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem38 = New System.Windows.Forms.ToolStripSeparator()
        Me.CadastrosQuadrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaBoletosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem39 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeGuiasEmitidasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem40 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem41 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancelarDívidaMontanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem42 = New System.Windows.Forms.ToolStripSeparator()
        Me.AtualizarLivroFolhaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConversãoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValorAreaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem43 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConferênciaRubricaDaReceitaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem44 = New System.Windows.Forms.ToolStripSeparator()
        Me.GeraçãoDeArquivoParaImpressãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioAberturasCancelamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem45 = New System.Windows.Forms.ToolStripSeparator()
        Me.SolicitaçõesDeFechamentoISSWEBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem46 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem47 = New System.Windows.Forms.ToolStripSeparator()
        Me.CertidãoAtualizaçãoDeEndereçoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem48 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExclusãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem49 = New System.Windows.Forms.ToolStripSeparator()
        Me.EstatísticasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaDeMovimentaçõesDeclaraçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeDevedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SincronizarPagamentosWEBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidãoDeValorVenalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidãoDeValorVenalIPTUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpressãoDeCertidõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastrosBairrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroResponsávelEmissãoAprovaçãoAlvaráToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem50 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem51 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AberturaProcessoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorpoDoTextoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RequerimentoIsençãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem52 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelaçãoDeIsentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlterarUsuárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TítulosCobrançaCNAB240ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeImoveisPredialIntervaloConstruçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaTipoCadastroEmpresaPrestadoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CadastroSeçãoFaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeçãoFaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem53 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConferênciaDeCálculoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioDeConferênciaCálculoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem54 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeCancelamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelamentoDeDívidaAtivaCanceladasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem55 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancelamentoDeDívidaAtivaPagamentoMenorQueODébitoOriginalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InscriçõesDeDébitosLançamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDePagamentosComDescontosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDePagamentosLançadosNoExercícioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeLançamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioDeRecebimentoDeAlvaráToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem56 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem57 = New System.Windows.Forms.ToolStripSeparator()
        Me.DuplicarCadastroImobiliárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeProcessosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem58 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesmembramentoDeTributosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem59 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultaTransferênciaDeProprietárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeBaixasDetalhadoTributosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControleDeUsuárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControleAcessoGrupoMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProtestarTítulosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlteraçãoDeValoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlteraçãoDeValoresToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizaçãoBancoDeDadosScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AprovaçãoDeCadadastroContribuinteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AberturaOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlteraçãoDeLeituraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InconsistenciaDeLeituraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem61 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem62 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfiguraçãoDeParâmetrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem63 = New System.Windows.Forms.ToolStripSeparator()
        Me.CadastramentoCNAEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem64 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfiguraçãoMargensImpressãoContaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem65 = New System.Windows.Forms.ToolStripSeparator()
        Me.NotificaçãoAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeraNotificaçãoAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpressãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem66 = New System.Windows.Forms.ToolStripSeparator()
        Me.BackupCópiaDeSegurançaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReemissãoCDAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatisticaDeConsumoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnáliseDeTratamentoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizaçãoDeContribuinteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItensDeCobrançaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatóriosToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsumoMinimoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsumoEmExcessoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabelaCódigoDeCobrançaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatóriosToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferênciaDeProprietárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprovanteDeInscriçãoMunicipalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem67 = New System.Windows.Forms.ToolStripSeparator()
        Me.VencimentosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultarAlteraçãoDeCadastroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizaçãoCDAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem68 = New System.Windows.Forms.ToolStripSeparator()
        Me.PontosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubPontosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoriaDeConsumoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem69 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem70 = New System.Windows.Forms.ToolStripSeparator()
        Me.RotaDeLeituraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçaoDeAlvaráEmitidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DadosImobiliáriosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem71 = New System.Windows.Forms.ToolStripSeparator()
        Me.ControleDeCorteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerarNotificaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaNotificaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioDeConferênciaAnormalidadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaixaCertidãoDeDívidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem72 = New System.Windows.Forms.ToolStripSeparator()
        Me.EncerramentoOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultasImpressãoOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutenticarGuiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InclusãoDeCustasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem73 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem74 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultaProcessosCustasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem75 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImpressãoTérmicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeraçãoDoArquivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaçãoDoArquivoRetornoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem76 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportaçãoDeLeituraToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PermissãoAcessoAoContribuinteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViaRapidaEmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaçãoDeCadastrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem60 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatórioDeImportaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem77 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatóriosToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AprovaçãoDeCadastrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiscalizaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiscalizaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem78 = New System.Windows.Forms.ToolStripSeparator()
        Me.PadrãoDeCoresTelaDeConsultaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerarArquivoDeRemessaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelamentoDesistênciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaçãoDeRetornoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem79 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem80 = New System.Windows.Forms.ToolStripSeparator()
        Me.LogDeImportaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçãoDébitoECréditoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem81 = New System.Windows.Forms.ToolStripSeparator()
        Me.OutrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquiparaçãoDeCadastrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaOperaçõesDébitoECréditoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsumoMensalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsumoLançamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatísticasDeRecebimentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaçãoDeCadastrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem82 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem83 = New System.Windows.Forms.ToolStripSeparator()
        Me.EmissõesCertidãoDANotificaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParâmetrosDeIsençãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtratoDeLançamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaçãoDeCadastrosRedeSimToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItensFiscalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubGrupoItensFiscalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaEletrônicaVerLocalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertidõesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InclusãoDébitoCrédioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioDeExclusãoDeBaixasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioDeAutenticaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaEletrônicaDeServiçosNOVAVERSÃOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlteraçãoDeNotasEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiscalizaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioFinanceiroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SimulaçãoDeValoresAtualizaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaMaioresPagadoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncerrarMovimentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimentaçãoCDAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumoContábilExportaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem84 = New System.Windows.Forms.ToolStripSeparator()
        Me.TipoDeDocumentoAlvaráToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem85 = New System.Windows.Forms.ToolStripSeparator()
        Me.ControleDeDocumentosAlvaráToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem86 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem87 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstornoDeParcelamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem88 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultaNotasEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem89 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelatoriosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParcelamentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem91 = New System.Windows.Forms.ToolStripSeparator()
        Me.CertidãoDePagamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaDeclaraçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaEscrituraçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContribuinteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatórioDeNãoDevedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizarExpedienteTabelaCobrançaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DadosEstatísticoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaçãoDeCadastrosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstornoDeParcelamentoEmMassaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarRetornoRemessaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PIXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeraçãoURLPIXAPIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarLivroParaTXTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem92 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsconsistênciaResumoContábilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransmissãoWEBServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizaçãoDeEndereçosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem93 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManutençãoDeLogradouroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViaRapidaAPIImportaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçõesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProtocolosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem94 = New System.Windows.Forms.ToolStripSeparator()
        Me.TransmissãoCancelamentoWebServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem95 = New System.Windows.Forms.ToolStripSeparator()
        Me.AberturaOrdemServiçoOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaRelatórioOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncerramentoOSToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimentaçõesDeNotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportaçãoPrestadorCNCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem96 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutrasInformaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BarraUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BarraDataHora = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BarraAdm = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BarraEx = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BarraExercicio = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BarraMovimento = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BarraEncerrado = New System.Windows.Forms.ToolStripStatusLabel()
        Me.barraendereco = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BarraVersao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.icone = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastrosToolStripMenuItem, Me.MódulosToolStripMenuItem, _
            Me.ManutençãoFinanceiraToolStripMenuItem, Me.DívidasToolStripMenuItem, _
            Me.ParcelamentoToolStripMenuItem, Me.MovimentoCaixaToolStripMenuItem, _
            Me.CertidõesToolStripMenuItem, Me.NotaEletrônicaDeServiçosToolStripMenuItem, _
            Me.RelatóriosToolStripMenuItem, Me.UtilitáriosToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.TabIndex = 0
        Me.CadastrosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContribuintesToolStripMenuItem, Me.LogradourosToolStripMenuItem, _
            Me.ManutençãoDeLogradouroToolStripMenuItem, Me.AtualizaçãoDeEndereçosToolStripMenuItem, _
            Me.EquiparaçãoDeCadastrosToolStripMenuItem, Me.ToolStripMenuItem1, _
            Me.CadastroBancárioToolStripMenuItem, Me.TipoDeArrecadaçãoToolStripMenuItem, _
            Me.SistemasToolStripMenuItem, Me.TipoDeIsençõesToolStripMenuItem, Me.ToolStripMenuItem36, _
            Me.VencimentosToolStripMenuItem, Me.IndiceMunicípioUFMToolStripMenuItem, _
            Me.AtualizaçõesToolStripMenuItem, Me.ClassificaçãoContábilToolStripMenuItem, _
            Me.ToolStripMenuItem2, Me.MensagensPadrãoToolStripMenuItem, Me.CorpoDoTextoToolStripMenuItem, _
            Me.ToolStripMenuItem3, Me.UsuáriosToolStripMenuItem, Me.EmpresaToolStripMenuItem})
        Me.CadastrosToolStripMenuItem.Name = "CadastrosToolStripMenuItem"
        Me.CadastrosToolStripMenuItem.Text = "Cadastros"
        Me.ContribuintesToolStripMenuItem.Name = "ContribuintesToolStripMenuItem"
        Me.ContribuintesToolStripMenuItem.Text = "Contribuintes"
        Me.LogradourosToolStripMenuItem.Name = "LogradourosToolStripMenuItem"
        Me.LogradourosToolStripMenuItem.Text = "Logradouros"
        Me.ManutençãoDeLogradouroToolStripMenuItem.Name = "ManutençãoDeLogradouroToolStripMenuItem"
        Me.ManutençãoDeLogradouroToolStripMenuItem.Text = "Manutenção de Logradouro"
        Me.AtualizaçãoDeEndereçosToolStripMenuItem.Name = "AtualizaçãoDeEndereçosToolStripMenuItem"
        Me.AtualizaçãoDeEndereçosToolStripMenuItem.Text = "Atualização de Endereços"
        Me.EquiparaçãoDeCadastrosToolStripMenuItem.Name = "EquiparaçãoDeCadastrosToolStripMenuItem"
        Me.EquiparaçãoDeCadastrosToolStripMenuItem.Text = "Equiparação de Cadastros"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.CadastroBancárioToolStripMenuItem.Name = "CadastroBancárioToolStripMenuItem"
        Me.CadastroBancárioToolStripMenuItem.Text = "Cadastro Bancário"
        Me.TipoDeArrecadaçãoToolStripMenuItem.Name = "TipoDeArrecadaçãoToolStripMenuItem"
        Me.TipoDeArrecadaçãoToolStripMenuItem.Text = "Tipo de Arrecadação"
        Me.SistemasToolStripMenuItem.Name = "SistemasToolStripMenuItem"
        Me.SistemasToolStripMenuItem.Text = "Sistemas"
        Me.TipoDeIsençõesToolStripMenuItem.Name = "TipoDeIsençõesToolStripMenuItem"
        Me.TipoDeIsençõesToolStripMenuItem.Text = "Tipo de Isenções"
        Me.ToolStripMenuItem36.Name = "ToolStripMenuItem36"
        Me.VencimentosToolStripMenuItem.Name = "VencimentosToolStripMenuItem"
        Me.VencimentosToolStripMenuItem.Text = "Vencimentos"
        Me.IndiceMunicípioUFMToolStripMenuItem.Name = "IndiceMunicípioUFMToolStripMenuItem"
        Me.IndiceMunicípioUFMToolStripMenuItem.Text = "Indice Município UFM"
        Me.AtualizaçõesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FToolStripMenuItem, Me.ReferênciaCorreçãoToolStripMenuItem1})
        Me.AtualizaçõesToolStripMenuItem.Name = "AtualizaçõesToolStripMenuItem"
        Me.AtualizaçõesToolStripMenuItem.Text = "Atualizações"
        Me.FToolStripMenuItem.Name = "FToolStripMenuItem"
        Me.FToolStripMenuItem.Text = "Cadastro de Índice"
        Me.ReferênciaCorreçãoToolStripMenuItem1.Name = "ReferênciaCorreçãoToolStripMenuItem1"
        Me.ReferênciaCorreçãoToolStripMenuItem1.Text = "Referência Correção"
        Me.ClassificaçãoContábilToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlanoDeContasToolStripMenuItem1, Me.PlanoLocalToolStripMenuItem1, _
            Me.TributosToolStripMenuItem1})
        Me.ClassificaçãoContábilToolStripMenuItem.Name = "ClassificaçãoContábilToolStripMenuItem"
        Me.ClassificaçãoContábilToolStripMenuItem.Text = "Classificação Contábil"
        Me.PlanoDeContasToolStripMenuItem1.Name = "PlanoDeContasToolStripMenuItem1"
        Me.PlanoDeContasToolStripMenuItem1.Text = "Plano de Contas"
        Me.PlanoLocalToolStripMenuItem1.Name = "PlanoLocalToolStripMenuItem1"
        Me.PlanoLocalToolStripMenuItem1.Text = "Plano Local"
        Me.TributosToolStripMenuItem1.Name = "TributosToolStripMenuItem1"
        Me.TributosToolStripMenuItem1.Text = "Tributos"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.MensagensPadrãoToolStripMenuItem.Name = "MensagensPadrãoToolStripMenuItem"
        Me.MensagensPadrãoToolStripMenuItem.Text = "Mensagens Padrão"
        Me.CorpoDoTextoToolStripMenuItem.Name = "CorpoDoTextoToolStripMenuItem"
        Me.CorpoDoTextoToolStripMenuItem.Text = "Corpo do Texto"
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.UsuáriosToolStripMenuItem.Name = "UsuáriosToolStripMenuItem"
        Me.UsuáriosToolStripMenuItem.Text = "Usuários"
        Me.EmpresaToolStripMenuItem.Name = "EmpresaToolStripMenuItem"
        Me.EmpresaToolStripMenuItem.Text = "Empresa"
        Me.MódulosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÁguaToolStripMenuItem, Me.FiscalToolStripMenuItem, Me.IptuToolStripMenuItem, _
            Me.ITBIToolStripMenuItem, Me.TcemToolStripMenuItem, Me.ReceitasDiversasToolStripMenuItem, _
            Me.ServiçosWEBToolStripMenuItem, Me.ToolStripMenuItem34, _
            Me.ViaRapidaEmpresaToolStripMenuItem, Me.ViaRapidaAPIImportaçõesToolStripMenuItem})
        Me.MódulosToolStripMenuItem.Name = "MódulosToolStripMenuItem"
        Me.MódulosToolStripMenuItem.Text = "Módulos"
        Me.ÁguaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastroDeLigaçãoToolStripMenuItem, Me.ToolStripMenuItem69, Me.SetorToolStripMenuItem, _
            Me.CategoriaDeConsumoToolStripMenuItem, Me.RotaDeLeituraToolStripMenuItem, _
            Me.ToolStripMenuItem68, Me.LeituristaToolStripMenuItem, _
            Me.AnormalidadesDeLeituraToolStripMenuItem, Me.AnáliseDeTratamentoToolStripMenuItem, _
            Me.ToolStripMenuItem55, Me.ParâmetrosDeCálculosToolStripMenuItem, Me.ToolStripMenuItem4, _
            Me.LeituraMensalToolStripMenuItem, Me.BoletimDeLeituraToolStripMenuItem, _
            Me.ImportaçãoDeLeituraToolStripMenuItem1, Me.AlteraçãoDeLeituraToolStripMenuItem, _
            Me.InconsistenciaDeLeituraToolStripMenuItem, Me.ToolStripMenuItem5, _
            Me.CálculoMensalToolStripMenuItem, Me.ConferênciaDeCálculoToolStripMenuItem2, _
            Me.ImpressãoDeContasToolStripMenuItem, Me.GeraçãoDeArquivoImpressãoToolStripMenuItem, _
            Me.ConfiguraçãoMargensImpressãoContaToolStripMenuItem, Me.ImpressãoTérmicaToolStripMenuItem, _
            Me.ToolStripMenuItem6, Me.AberturaOSToolStripMenuItem, Me.EncerramentoOSToolStripMenuItem, _
            Me.ConsultasImpressãoOSToolStripMenuItem, Me.ToolStripMenuItem64, _
            Me.ControleDeCorteToolStripMenuItem1, Me.ImportaçãoDeCadastrosToolStripMenuItem1, _
            Me.ToolStripMenuItem62, Me.ConsultasToolStripMenuItem2, Me.RelatóriosToolStripMenuItem5})
        Me.ÁguaToolStripMenuItem.Name = "ÁguaToolStripMenuItem"
        Me.ÁguaToolStripMenuItem.Text = "Água"
        Me.CadastroDeLigaçãoToolStripMenuItem.Name = "CadastroDeLigaçãoToolStripMenuItem"
        Me.CadastroDeLigaçãoToolStripMenuItem.Text = "Cadastro de Ligação"
        Me.ToolStripMenuItem69.Name = "ToolStripMenuItem69"
        Me.SetorToolStripMenuItem.Name = "SetorToolStripMenuItem"
        Me.SetorToolStripMenuItem.Text = "Setor"
        Me.CategoriaDeConsumoToolStripMenuItem.Name = "CategoriaDeConsumoToolStripMenuItem"
        Me.CategoriaDeConsumoToolStripMenuItem.Text = "Categoria de Consumo"
        Me.RotaDeLeituraToolStripMenuItem.Name = "RotaDeLeituraToolStripMenuItem"
        Me.RotaDeLeituraToolStripMenuItem.Text = "Rota de Leitura"
        Me.ToolStripMenuItem68.Name = "ToolStripMenuItem68"
        Me.LeituristaToolStripMenuItem.Name = "LeituristaToolStripMenuItem"
        Me.LeituristaToolStripMenuItem.Text = "Leiturista"
        Me.AnormalidadesDeLeituraToolStripMenuItem.Name = "AnormalidadesDeLeituraToolStripMenuItem"
        Me.AnormalidadesDeLeituraToolStripMenuItem.Text = "Anormalidades de Leitura"
        Me.AnáliseDeTratamentoToolStripMenuItem.Name = "AnáliseDeTratamentoToolStripMenuItem"
        Me.AnáliseDeTratamentoToolStripMenuItem.Text = "Análise de Tratamento"
        Me.ToolStripMenuItem55.Name = "ToolStripMenuItem55"
        Me.ParâmetrosDeCálculosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParâmetrosDeConsumoMinimoToolStripMenuItem, _
            Me.ParâmetrosDeConsumoEmExcessoToolStripMenuItem, Me.TabelaCodigoDeCobrançaToolStripMenuItem, _
            Me.AtualizarExpedienteTabelaCobrançaToolStripMenuItem, _
            Me.ParâmetrosDeIsençãoToolStripMenuItem, Me.ToolStripMenuItem61, _
            Me.RelatóriosToolStripMenuItem11})
        Me.ParâmetrosDeCálculosToolStripMenuItem.Name = "ParâmetrosDeCálculosToolStripMenuItem"
        Me.ParâmetrosDeCálculosToolStripMenuItem.Text = "Parâmetros de Cálculos"
        Me.ParâmetrosDeConsumoMinimoToolStripMenuItem.Name = "ParâmetrosDeConsumoMinimoToolStripMenuItem"
        Me.ParâmetrosDeConsumoMinimoToolStripMenuItem.Text = "Parâmetros de Consumo Minimo"
        Me.ParâmetrosDeConsumoEmExcessoToolStripMenuItem.Name = "ParâmetrosDeConsumoEmExcessoToolStripMenuItem"
        Me.ParâmetrosDeConsumoEmExcessoToolStripMenuItem.Text = "Parâmetros de Consumo em Excesso"
        Me.TabelaCodigoDeCobrançaToolStripMenuItem.Name = "TabelaCodigoDeCobrançaToolStripMenuItem"
        Me.TabelaCodigoDeCobrançaToolStripMenuItem.Text = "Tabela Codigo de Cobrança"
        Me.AtualizarExpedienteTabelaCobrançaToolStripMenuItem.Name = "AtualizarExpedienteTabelaCobrançaToolStripMenuItem"
        Me.AtualizarExpedienteTabelaCobrançaToolStripMenuItem.Text = "Atualizar Expediente Tabela Cobrança"
        Me.ParâmetrosDeIsençãoToolStripMenuItem.Name = "ParâmetrosDeIsençãoToolStripMenuItem"
        Me.ParâmetrosDeIsençãoToolStripMenuItem.Text = "Parâmetros de Isenção"
        Me.ToolStripMenuItem61.Name = "ToolStripMenuItem61"
        Me.RelatóriosToolStripMenuItem11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsumoMinimoToolStripMenuItem, Me.ConsumoEmExcessoToolStripMenuItem, _
            Me.TabelaCódigoDeCobrançaToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem11.Name = "RelatóriosToolStripMenuItem11"
        Me.RelatóriosToolStripMenuItem11.Text = "Relatórios"
        Me.ConsumoMinimoToolStripMenuItem.Name = "ConsumoMinimoToolStripMenuItem"
        Me.ConsumoMinimoToolStripMenuItem.Text = "Consumo Minimo"
        Me.ConsumoEmExcessoToolStripMenuItem.Name = "ConsumoEmExcessoToolStripMenuItem"
        Me.ConsumoEmExcessoToolStripMenuItem.Text = "Consumo em Excesso"
        Me.TabelaCódigoDeCobrançaToolStripMenuItem.Name = "TabelaCódigoDeCobrançaToolStripMenuItem"
        Me.TabelaCódigoDeCobrançaToolStripMenuItem.Text = "Tabela Código de Cobrança"
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.LeituraMensalToolStripMenuItem.Name = "LeituraMensalToolStripMenuItem"
        Me.LeituraMensalToolStripMenuItem.Text = "Leitura Mensal"
        Me.BoletimDeLeituraToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeraçãoBoletimLeituraToolStripMenuItem, Me.ConsultaGeraçãoBoletimLeituraToolStripMenuItem})
        Me.BoletimDeLeituraToolStripMenuItem.Name = "BoletimDeLeituraToolStripMenuItem"
        Me.BoletimDeLeituraToolStripMenuItem.Text = "Boletim de Leitura"
        Me.GeraçãoBoletimLeituraToolStripMenuItem.Name = "GeraçãoBoletimLeituraToolStripMenuItem"
        Me.GeraçãoBoletimLeituraToolStripMenuItem.Text = "Geração Boletim Leitura"
        Me.ConsultaGeraçãoBoletimLeituraToolStripMenuItem.Name = "ConsultaGeraçãoBoletimLeituraToolStripMenuItem"
        Me.ConsultaGeraçãoBoletimLeituraToolStripMenuItem.Text = "Consulta Geração Boletim Leitura"
        Me.ImportaçãoDeLeituraToolStripMenuItem1.Name = "ImportaçãoDeLeituraToolStripMenuItem1"
        Me.ImportaçãoDeLeituraToolStripMenuItem1.Text = "Importação de Leitura"
        Me.AlteraçãoDeLeituraToolStripMenuItem.Name = "AlteraçãoDeLeituraToolStripMenuItem"
        Me.AlteraçãoDeLeituraToolStripMenuItem.Text = "Alteração de Leitura"
        Me.InconsistenciaDeLeituraToolStripMenuItem.Name = "InconsistenciaDeLeituraToolStripMenuItem"
        Me.InconsistenciaDeLeituraToolStripMenuItem.Text = "Inconsistencia de Leitura"
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.CálculoMensalToolStripMenuItem.Name = "CálculoMensalToolStripMenuItem"
        Me.CálculoMensalToolStripMenuItem.Text = "Cálculo Mensal"
        Me.ConferênciaDeCálculoToolStripMenuItem2.Name = "ConferênciaDeCálculoToolStripMenuItem2"
        Me.ConferênciaDeCálculoToolStripMenuItem2.Text = "Conferência de Cálculo"
        Me.ImpressãoDeContasToolStripMenuItem.Name = "ImpressãoDeContasToolStripMenuItem"
        Me.ImpressãoDeContasToolStripMenuItem.Text = "Impressão de Contas"
        Me.GeraçãoDeArquivoImpressãoToolStripMenuItem.Name = "GeraçãoDeArquivoImpressãoToolStripMenuItem"
        Me.GeraçãoDeArquivoImpressãoToolStripMenuItem.Text = "Geração de Arquivo Impressão"
        Me.ConfiguraçãoMargensImpressãoContaToolStripMenuItem.Name = "ConfiguraçãoMargensImpressãoContaToolStripMenuItem"
        Me.ConfiguraçãoMargensImpressãoContaToolStripMenuItem.Text = "Configuração Margens Impressão Conta"
        Me.ImpressãoTérmicaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeraçãoDoArquivoToolStripMenuItem, Me.ImportaçãoDoArquivoRetornoToolStripMenuItem})
        Me.ImpressãoTérmicaToolStripMenuItem.Name = "ImpressãoTérmicaToolStripMenuItem"
        Me.ImpressãoTérmicaToolStripMenuItem.Text = "Impressão Térmica"
        Me.GeraçãoDoArquivoToolStripMenuItem.Name = "GeraçãoDoArquivoToolStripMenuItem"
        Me.GeraçãoDoArquivoToolStripMenuItem.Text = "Geração do Arquivo"
        Me.ImportaçãoDoArquivoRetornoToolStripMenuItem.Name = "ImportaçãoDoArquivoRetornoToolStripMenuItem"
        Me.ImportaçãoDoArquivoRetornoToolStripMenuItem.Text = "Importação do Arquivo Retorno"
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.AberturaOSToolStripMenuItem.Name = "AberturaOSToolStripMenuItem"
        Me.AberturaOSToolStripMenuItem.Text = "Abertura OS"
        Me.EncerramentoOSToolStripMenuItem.Name = "EncerramentoOSToolStripMenuItem"
        Me.EncerramentoOSToolStripMenuItem.Text = "Encerramento OS"
        Me.ConsultasImpressãoOSToolStripMenuItem.Name = "ConsultasImpressãoOSToolStripMenuItem"
        Me.ConsultasImpressãoOSToolStripMenuItem.Text = "Consultas Impressão OS"
        Me.ToolStripMenuItem64.Name = "ToolStripMenuItem64"
        Me.ControleDeCorteToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GerarNotificaçõesToolStripMenuItem, Me.ConsultaNotificaçõesToolStripMenuItem})
        Me.ControleDeCorteToolStripMenuItem1.Name = "ControleDeCorteToolStripMenuItem1"
        Me.ControleDeCorteToolStripMenuItem1.Text = "Controle de Corte"
        Me.GerarNotificaçõesToolStripMenuItem.Name = "GerarNotificaçõesToolStripMenuItem"
        Me.GerarNotificaçõesToolStripMenuItem.Text = "Gerar Notificações"
        Me.ConsultaNotificaçõesToolStripMenuItem.Name = "ConsultaNotificaçõesToolStripMenuItem"
        Me.ConsultaNotificaçõesToolStripMenuItem.Text = "Consulta Notificações"
        Me.ImportaçãoDeCadastrosToolStripMenuItem1.Name = "ImportaçãoDeCadastrosToolStripMenuItem1"
        Me.ImportaçãoDeCadastrosToolStripMenuItem1.Text = "Importação de Cadastros"
        Me.ToolStripMenuItem62.Name = "ToolStripMenuItem62"
        Me.ConsultasToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsumoToolStripMenuItem, Me.ConsumoLançamentoToolStripMenuItem, _
            Me.ExtratoDeLançamentoToolStripMenuItem, Me.DadosEstatísticoToolStripMenuItem, _
            Me.OutrasInformaçõesToolStripMenuItem})
        Me.ConsultasToolStripMenuItem2.Name = "ConsultasToolStripMenuItem2"
        Me.ConsultasToolStripMenuItem2.Text = "Consultas"
        Me.ConsumoToolStripMenuItem.Name = "ConsumoToolStripMenuItem"
        Me.ConsumoToolStripMenuItem.Text = "Consumo"
        Me.ConsumoLançamentoToolStripMenuItem.Name = "ConsumoLançamentoToolStripMenuItem"
        Me.ConsumoLançamentoToolStripMenuItem.Text = "Consumo Lançamento"
        Me.ExtratoDeLançamentoToolStripMenuItem.Name = "ExtratoDeLançamentoToolStripMenuItem"
        Me.ExtratoDeLançamentoToolStripMenuItem.Text = "Extrato de Lançamento"
        Me.DadosEstatísticoToolStripMenuItem.Name = "DadosEstatísticoToolStripMenuItem"
        Me.DadosEstatísticoToolStripMenuItem.Text = "Dados Estatístico"
        Me.OutrasInformaçõesToolStripMenuItem.Name = "OutrasInformaçõesToolStripMenuItem"
        Me.OutrasInformaçõesToolStripMenuItem.Text = "Outras Informações"
        Me.RelatóriosToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelatorioLeituraConsumoToolStripMenuItem, Me.LigaçõesToolStripMenuItem, _
            Me.ToolStripMenuItem70, Me.ToolStripMenuItem90, Me.ConsumoMensalToolStripMenuItem, _
            Me.EstatisticaDeConsumoToolStripMenuItem, Me.ToolStripMenuItem65, _
            Me.AnáliseDeTratamentoToolStripMenuItem1, Me.RelatórioDeConferênciaCálculoToolStripMenuItem, _
            Me.RelatórioDeConferênciaAnormalidadesToolStripMenuItem, _
            Me.RelaçãoDeCadastrosToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem5.Name = "RelatóriosToolStripMenuItem5"
        Me.RelatóriosToolStripMenuItem5.Text = "Relatórios"
        Me.RelatorioLeituraConsumoToolStripMenuItem.Name = "RelatorioLeituraConsumoToolStripMenuItem"
        Me.RelatorioLeituraConsumoToolStripMenuItem.Text = "Relatorio Leitura Consumo"
        Me.LigaçõesToolStripMenuItem.Name = "LigaçõesToolStripMenuItem"
        Me.LigaçõesToolStripMenuItem.Text = "Ligações"
        Me.ToolStripMenuItem70.Name = "ToolStripMenuItem70"
        Me.ToolStripMenuItem90.Name = "ToolStripMenuItem90"
        Me.ToolStripMenuItem90.Text = "Relação de Lançamentos"
        Me.ConsumoMensalToolStripMenuItem.Name = "ConsumoMensalToolStripMenuItem"
        Me.ConsumoMensalToolStripMenuItem.Text = "Consumo Mensal"
        Me.EstatisticaDeConsumoToolStripMenuItem.Name = "EstatisticaDeConsumoToolStripMenuItem"
        Me.EstatisticaDeConsumoToolStripMenuItem.Text = "Estatistica de Consumo"
        Me.ToolStripMenuItem65.Name = "ToolStripMenuItem65"
        Me.AnáliseDeTratamentoToolStripMenuItem1.Name = "AnáliseDeTratamentoToolStripMenuItem1"
        Me.AnáliseDeTratamentoToolStripMenuItem1.Text = "Análise de Tratamento"
        Me.RelatórioDeConferênciaCálculoToolStripMenuItem.Name = "RelatórioDeConferênciaCálculoToolStripMenuItem"
        Me.RelatórioDeConferênciaCálculoToolStripMenuItem.Text = "Relatório de Conferência Cálculo"
        Me.RelatórioDeConferênciaAnormalidadesToolStripMenuItem.Name = "RelatórioDeConferênciaAnormalidadesToolStripMenuItem"
        Me.RelatórioDeConferênciaAnormalidadesToolStripMenuItem.Text = "Relatório de Conferência Anormalidades"
        Me.RelaçãoDeCadastrosToolStripMenuItem.Name = "RelaçãoDeCadastrosToolStripMenuItem"
        Me.RelaçãoDeCadastrosToolStripMenuItem.Text = "Relação de Cadastros"
        Me.FiscalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastroFiscalToolStripMenuItem, Me.ToolStripMenuItem71, _
            Me.TipoDeCadastroToolStripMenuItem, Me.CadastramentoCNAEToolStripMenuItem, _
            Me.CadatroDeEscritóriosResponsáveisToolStripMenuItem, Me.ToolStripMenuItem7, _
            Me.ItensDeCobrançaToolStripMenuItem, Me.BaseDeCobrançaToolStripMenuItem, _
            Me.ValorAreaToolStripMenuItem, Me.ItensFiscalToolStripMenuItem, Me.ToolStripMenuItem22, _
            Me.CálculosToolStripMenuItem, Me.ToolStripMenuItem23, Me.EmissãoDeAlvaráToolStripMenuItem, _
            Me.ToolStripMenuItem86, Me.ToolStripMenuItem87, _
            Me.CadastroResponsávelEmissãoAprovaçãoAlvaráToolStripMenuItem, _
            Me.TipoDeDocumentoAlvaráToolStripMenuItem, Me.ControleDeDocumentosAlvaráToolStripMenuItem, _
            Me.ToolStripMenuItem84, Me.ConsultasToolStripMenuItem1, Me.RelatóriosToolStripMenuItem1})
        Me.FiscalToolStripMenuItem.Name = "FiscalToolStripMenuItem"
        Me.FiscalToolStripMenuItem.Text = "Fiscal"
        Me.CadastroFiscalToolStripMenuItem.Name = "CadastroFiscalToolStripMenuItem"
        Me.CadastroFiscalToolStripMenuItem.Text = "Cadastro Fiscal"
        Me.ToolStripMenuItem71.Name = "ToolStripMenuItem71"
        Me.TipoDeCadastroToolStripMenuItem.Name = "TipoDeCadastroToolStripMenuItem"
        Me.TipoDeCadastroToolStripMenuItem.Text = "Tipo de Cadastro"
        Me.CadastramentoCNAEToolStripMenuItem.Name = "CadastramentoCNAEToolStripMenuItem"
        Me.CadastramentoCNAEToolStripMenuItem.Text = "Cadastramento CNAE"
        Me.CadatroDeEscritóriosResponsáveisToolStripMenuItem.Name = "CadatroDeEscritóriosResponsáveisToolStripMenuItem"
        Me.CadatroDeEscritóriosResponsáveisToolStripMenuItem.Text = "Cadatro de Escritórios Responsáveis"
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ItensDeCobrançaToolStripMenuItem.Name = "ItensDeCobrançaToolStripMenuItem"
        Me.ItensDeCobrançaToolStripMenuItem.Text = "Itens de Cobrança"
        Me.BaseDeCobrançaToolStripMenuItem.Name = "BaseDeCobrançaToolStripMenuItem"
        Me.BaseDeCobrançaToolStripMenuItem.Text = "Base de Cobrança"
        Me.ValorAreaToolStripMenuItem.Name = "ValorAreaToolStripMenuItem"
        Me.ValorAreaToolStripMenuItem.Text = "Valor Área"
        Me.ItensFiscalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GrupoToolStripMenuItem, Me.SubGrupoItensFiscalToolStripMenuItem})
        Me.ItensFiscalToolStripMenuItem.Name = "ItensFiscalToolStripMenuItem"
        Me.ItensFiscalToolStripMenuItem.Text = "Itens Fiscal"
        Me.GrupoToolStripMenuItem.Name = "GrupoToolStripMenuItem"
        Me.GrupoToolStripMenuItem.Text = "Grupo"
        Me.SubGrupoItensFiscalToolStripMenuItem.Name = "SubGrupoItensFiscalToolStripMenuItem"
        Me.SubGrupoItensFiscalToolStripMenuItem.Text = "Sub Grupo Itens Fiscal"
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.CálculosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CálculoToolStripMenuItem, Me.ConferênciaDeCálculoToolStripMenuItem, _
            Me.ImpressãoDeCarnêToolStripMenuItem, Me.ToolStripMenuItem30, _
            Me.RelatóriosToolStripMenuItem6})
        Me.CálculosToolStripMenuItem.Name = "CálculosToolStripMenuItem"
        Me.CálculosToolStripMenuItem.Text = "Cálculos"
        Me.CálculoToolStripMenuItem.Name = "CálculoToolStripMenuItem"
        Me.CálculoToolStripMenuItem.Text = "Cálculo"
        Me.ConferênciaDeCálculoToolStripMenuItem.Name = "ConferênciaDeCálculoToolStripMenuItem"
        Me.ConferênciaDeCálculoToolStripMenuItem.Text = "Conferência de Cálculo"
        Me.ImpressãoDeCarnêToolStripMenuItem.Name = "ImpressãoDeCarnêToolStripMenuItem"
        Me.ImpressãoDeCarnêToolStripMenuItem.Text = "Impressão de Carnê"
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.RelatóriosToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelatórioDeLançamentosToolStripMenuItem1, Me.RelatórioFinanceiroToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem6.Name = "RelatóriosToolStripMenuItem6"
        Me.RelatóriosToolStripMenuItem6.Text = "Relatórios"
        Me.RelatórioDeLançamentosToolStripMenuItem1.Name = "RelatórioDeLançamentosToolStripMenuItem1"
        Me.RelatórioDeLançamentosToolStripMenuItem1.Text = "Relatório de Lançamentos"
        Me.RelatórioFinanceiroToolStripMenuItem.Name = "RelatórioFinanceiroToolStripMenuItem"
        Me.RelatórioFinanceiroToolStripMenuItem.Text = "Relatório Financeiro"
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.EmissãoDeAlvaráToolStripMenuItem.Name = "EmissãoDeAlvaráToolStripMenuItem"
        Me.EmissãoDeAlvaráToolStripMenuItem.Text = "Emissão de Alvará"
        Me.ToolStripMenuItem86.Name = "ToolStripMenuItem86"
        Me.ToolStripMenuItem86.Text = "Geração de Alvarás"
        Me.ToolStripMenuItem87.Name = "ToolStripMenuItem87"
        Me.ToolStripMenuItem87.Text = "Impressão de Alvarás"
        Me.CadastroResponsávelEmissãoAprovaçãoAlvaráToolStripMenuItem.Name = "CadastroResponsávelEmissãoAprovaçãoAlvaráToolStripMenuItem"
        Me.CadastroResponsávelEmissãoAprovaçãoAlvaráToolStripMenuItem.Text = "Cadastro Responsável Emissão Aprovação Alvará"
        Me.TipoDeDocumentoAlvaráToolStripMenuItem.Name = "TipoDeDocumentoAlvaráToolStripMenuItem"
        Me.TipoDeDocumentoAlvaráToolStripMenuItem.Text = "Tipo de Documento Alvará"
        Me.ControleDeDocumentosAlvaráToolStripMenuItem.Name = "ControleDeDocumentosAlvaráToolStripMenuItem"
        Me.ControleDeDocumentosAlvaráToolStripMenuItem.Text = "Controle de Documentos Alvará"
        Me.ToolStripMenuItem84.Name = "ToolStripMenuItem84"
        Me.ConsultasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultaTipoCadastroEmpresaPrestadoresToolStripMenuItem})
        Me.ConsultasToolStripMenuItem1.Name = "ConsultasToolStripMenuItem1"
        Me.ConsultasToolStripMenuItem1.Text = "Consultas"
        Me.ConsultaTipoCadastroEmpresaPrestadoresToolStripMenuItem.Name = "ConsultaTipoCadastroEmpresaPrestadoresToolStripMenuItem"
        Me.ConsultaTipoCadastroEmpresaPrestadoresToolStripMenuItem.Text = "Consulta Tipo Cadastro Empresa Prestadores"
        Me.RelatóriosToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastrosToolStripMenuItem1, Me.RelatórioAberturasCancelamentosToolStripMenuItem, _
            Me.ComprovanteDeInscriçãoMunicipalToolStripMenuItem, Me.ItensDeCobrançaToolStripMenuItem2, _
            Me.ToolStripMenuItem85, Me.RelaçaoDeAlvaráEmitidosToolStripMenuItem, _
            Me.RelatórioDeRecebimentoDeAlvaráToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem1.Name = "RelatóriosToolStripMenuItem1"
        Me.RelatóriosToolStripMenuItem1.Text = "Relatórios"
        Me.CadastrosToolStripMenuItem1.Name = "CadastrosToolStripMenuItem1"
        Me.CadastrosToolStripMenuItem1.Text = "Cadastros"
        Me.RelatórioAberturasCancelamentosToolStripMenuItem.Name = "RelatórioAberturasCancelamentosToolStripMenuItem"
        Me.RelatórioAberturasCancelamentosToolStripMenuItem.Text = "Relatório Aberturas Cancelamentos"
        Me.ComprovanteDeInscriçãoMunicipalToolStripMenuItem.Name = "ComprovanteDeInscriçãoMunicipalToolStripMenuItem"
        Me.ComprovanteDeInscriçãoMunicipalToolStripMenuItem.Text = "Comprovante de Inscrição Municipal"
        Me.ItensDeCobrançaToolStripMenuItem2.Name = "ItensDeCobrançaToolStripMenuItem2"
        Me.ItensDeCobrançaToolStripMenuItem2.Text = "Itens de Cobrança"
        Me.ToolStripMenuItem85.Name = "ToolStripMenuItem85"
        Me.RelaçaoDeAlvaráEmitidosToolStripMenuItem.Name = "RelaçaoDeAlvaráEmitidosToolStripMenuItem"
        Me.RelaçaoDeAlvaráEmitidosToolStripMenuItem.Text = "Relaçao de Alvará Emitidos"
        Me.RelatórioDeRecebimentoDeAlvaráToolStripMenuItem.Name = "RelatórioDeRecebimentoDeAlvaráToolStripMenuItem"
        Me.RelatórioDeRecebimentoDeAlvaráToolStripMenuItem.Text = "Relatório de Recebimento de Alvará"
        Me.IptuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastroImobiliárioToolStripMenuItem, Me.DuplicarCadastroImobiliárioToolStripMenuItem, _
            Me.ToolStripMenuItem72, Me.ConsultaTransferênciaDeProprietárioToolStripMenuItem, _
            Me.RequerimentoIsençãoToolStripMenuItem, Me.ToolStripMenuItem8, _
            Me.ParâmetrosDeCálculoToolStripMenuItem, Me.CálculosToolStripMenuItem1, _
            Me.ToolStripMenuItem24, Me.AberturaOrdemServiçoOSToolStripMenuItem, _
            Me.ConsultaRelatórioOSToolStripMenuItem, Me.EncerramentoOSToolStripMenuItem1, _
            Me.ToolStripMenuItem95, Me.SINTERToolStripMenuItem, Me.RelatóriosToolStripMenuItem3})
        Me.IptuToolStripMenuItem.Name = "IptuToolStripMenuItem"
        Me.IptuToolStripMenuItem.Text = "IPTU"
        Me.CadastroImobiliárioToolStripMenuItem.Name = "CadastroImobiliárioToolStripMenuItem"
        Me.CadastroImobiliárioToolStripMenuItem.Text = "Cadastro Imobiliário"
        Me.DuplicarCadastroImobiliárioToolStripMenuItem.Name = "DuplicarCadastroImobiliárioToolStripMenuItem"
        Me.DuplicarCadastroImobiliárioToolStripMenuItem.Text = "Duplicar Cadastro Imobiliário"
        Me.ToolStripMenuItem72.Name = "ToolStripMenuItem72"
        Me.ConsultaTransferênciaDeProprietárioToolStripMenuItem.Name = "ConsultaTransferênciaDeProprietárioToolStripMenuItem"
        Me.ConsultaTransferênciaDeProprietárioToolStripMenuItem.Text = "Consulta Transferência de Proprietário"
        Me.RequerimentoIsençãoToolStripMenuItem.Name = "RequerimentoIsençãoToolStripMenuItem"
        Me.RequerimentoIsençãoToolStripMenuItem.Text = "Requerimento Isenção"
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ParâmetrosDeCálculoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TipoDoImóvelToolStripMenuItem, Me.CadastroDeSetorToolStripMenuItem, _
            Me.CadastroTipoDeConstruçãoToolStripMenuItem, Me.CadastroDeQuadrasToolStripMenuItem, _
            Me.CadastroEstadoDeConservaçãoToolStripMenuItem, Me.CadastroSeçãoFaceToolStripMenuItem, _
            Me.ToolStripMenuItem50, Me.CadastroDePontosToolStripMenuItem, _
            Me.CadastroDeSubPontosToolStripMenuItem, Me.ItensDeCobrançaToolStripMenuItem1, _
            Me.ConferênciaÍndiceAumentoToolStripMenuItem, Me.ToolStripMenuItem38, _
            Me.RelatóriosToolStripMenuItem8})
        Me.ParâmetrosDeCálculoToolStripMenuItem.Name = "ParâmetrosDeCálculoToolStripMenuItem"
        Me.ParâmetrosDeCálculoToolStripMenuItem.Text = "Parâmetros de Cálculo"
        Me.TipoDoImóvelToolStripMenuItem.Name = "TipoDoImóvelToolStripMenuItem"
        Me.TipoDoImóvelToolStripMenuItem.Text = "Tipo do Imóvel"
        Me.CadastroDeSetorToolStripMenuItem.Name = "CadastroDeSetorToolStripMenuItem"
        Me.CadastroDeSetorToolStripMenuItem.Text = "Cadastro de Setor"
        Me.CadastroTipoDeConstruçãoToolStripMenuItem.Name = "CadastroTipoDeConstruçãoToolStripMenuItem"
        Me.CadastroTipoDeConstruçãoToolStripMenuItem.Text = "Cadastro Tipo de Construção"
        Me.CadastroDeQuadrasToolStripMenuItem.Name = "CadastroDeQuadrasToolStripMenuItem"
        Me.CadastroDeQuadrasToolStripMenuItem.Text = "Cadastro de Quadras"
        Me.CadastroEstadoDeConservaçãoToolStripMenuItem.Name = "CadastroEstadoDeConservaçãoToolStripMenuItem"
        Me.CadastroEstadoDeConservaçãoToolStripMenuItem.Text = "Cadastro Estado de Conservação"
        Me.CadastroSeçãoFaceToolStripMenuItem.Name = "CadastroSeçãoFaceToolStripMenuItem"
        Me.CadastroSeçãoFaceToolStripMenuItem.Text = "Cadastro Seção Face"
        Me.ToolStripMenuItem50.Name = "ToolStripMenuItem50"
        Me.CadastroDePontosToolStripMenuItem.Name = "CadastroDePontosToolStripMenuItem"
        Me.CadastroDePontosToolStripMenuItem.Text = "Cadastro de Pontos"
        Me.CadastroDeSubPontosToolStripMenuItem.Name = "CadastroDeSubPontosToolStripMenuItem"
        Me.CadastroDeSubPontosToolStripMenuItem.Text = "Cadastro de Sub Pontos"
        Me.ItensDeCobrançaToolStripMenuItem1.Name = "ItensDeCobrançaToolStripMenuItem1"
        Me.ItensDeCobrançaToolStripMenuItem1.Text = "Itens de Cobrança"
        Me.ConferênciaÍndiceAumentoToolStripMenuItem.Name = "ConferênciaÍndiceAumentoToolStripMenuItem"
        Me.ConferênciaÍndiceAumentoToolStripMenuItem.Text = "Conferência Índice Aumento"
        Me.ToolStripMenuItem38.Name = "ToolStripMenuItem38"
        Me.RelatóriosToolStripMenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetorToolStripMenuItem1, Me.TipoDeConstruçãoToolStripMenuItem, _
            Me.QuadrasToolStripMenuItem, Me.EstadoDeConservaçãoToolStripMenuItem, _
            Me.SeçãoFaceToolStripMenuItem, Me.PontosToolStripMenuItem, Me.SubPontosToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem8.Name = "RelatóriosToolStripMenuItem8"
        Me.RelatóriosToolStripMenuItem8.Text = "Relatórios"
        Me.SetorToolStripMenuItem1.Name = "SetorToolStripMenuItem1"
        Me.SetorToolStripMenuItem1.Text = "Setor"
        Me.TipoDeConstruçãoToolStripMenuItem.Name = "TipoDeConstruçãoToolStripMenuItem"
        Me.TipoDeConstruçãoToolStripMenuItem.Text = "Tipo de Construção"
        Me.QuadrasToolStripMenuItem.Name = "QuadrasToolStripMenuItem"
        Me.QuadrasToolStripMenuItem.Text = "Quadras"
        Me.EstadoDeConservaçãoToolStripMenuItem.Name = "EstadoDeConservaçãoToolStripMenuItem"
        Me.EstadoDeConservaçãoToolStripMenuItem.Text = "Estado de Conservação"
        Me.SeçãoFaceToolStripMenuItem.Name = "SeçãoFaceToolStripMenuItem"
        Me.SeçãoFaceToolStripMenuItem.Text = "Seção Face"
        Me.PontosToolStripMenuItem.Name = "PontosToolStripMenuItem"
        Me.PontosToolStripMenuItem.Text = "Pontos"
        Me.SubPontosToolStripMenuItem.Name = "SubPontosToolStripMenuItem"
        Me.SubPontosToolStripMenuItem.Text = "Sub Pontos"
        Me.CálculosToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CálculoToolStripMenuItem1, Me.ConferênciaDeCálculoToolStripMenuItem1, _
            Me.EmissãoDeCarnêToolStripMenuItem, Me.GeraçãoDeArquivoParaImpressãoToolStripMenuItem, _
            Me.ToolStripMenuItem31, Me.RelatórioDeLançamentosToolStripMenuItem, _
            Me.EstatísticasToolStripMenuItem})
        Me.CálculosToolStripMenuItem1.Name = "CálculosToolStripMenuItem1"
        Me.CálculosToolStripMenuItem1.Text = "Cálculos"
        Me.CálculoToolStripMenuItem1.Name = "CálculoToolStripMenuItem1"
        Me.CálculoToolStripMenuItem1.Text = "Cálculo"
        Me.ConferênciaDeCálculoToolStripMenuItem1.Name = "ConferênciaDeCálculoToolStripMenuItem1"
        Me.ConferênciaDeCálculoToolStripMenuItem1.Text = "Conferência de Cálculo"
        Me.EmissãoDeCarnêToolStripMenuItem.Name = "EmissãoDeCarnêToolStripMenuItem"
        Me.EmissãoDeCarnêToolStripMenuItem.Text = "Emissão de Carnê"
        Me.GeraçãoDeArquivoParaImpressãoToolStripMenuItem.Name = "GeraçãoDeArquivoParaImpressãoToolStripMenuItem"
        Me.GeraçãoDeArquivoParaImpressãoToolStripMenuItem.Text = "Geração de Arquivo para Impressão"
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.RelatórioDeLançamentosToolStripMenuItem.Name = "RelatórioDeLançamentosToolStripMenuItem"
        Me.RelatórioDeLançamentosToolStripMenuItem.Text = "Relatório de Lançamentos"
        Me.EstatísticasToolStripMenuItem.Name = "EstatísticasToolStripMenuItem"
        Me.EstatísticasToolStripMenuItem.Text = "Estatísticas"
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.AberturaOrdemServiçoOSToolStripMenuItem.Name = "AberturaOrdemServiçoOSToolStripMenuItem"
        Me.AberturaOrdemServiçoOSToolStripMenuItem.Text = "Abertura Ordem Serviço OS"
        Me.ConsultaRelatórioOSToolStripMenuItem.Name = "ConsultaRelatórioOSToolStripMenuItem"
        Me.ConsultaRelatórioOSToolStripMenuItem.Text = "Consulta Relatório OS"
        Me.EncerramentoOSToolStripMenuItem1.Name = "EncerramentoOSToolStripMenuItem1"
        Me.EncerramentoOSToolStripMenuItem1.Text = "Encerramento OS"
        Me.ToolStripMenuItem95.Name = "ToolStripMenuItem95"
        Me.SINTERToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguraçãoAPIToolStripMenuItem, Me.ValidaçãoDeLogradouroToolStripMenuItem, _
            Me.ValidaçãoDeImoveisToolStripMenuItem, Me.ToolStripMenuItem97, _
            Me.ExportaçãoParaOSINTERToolStripMenuItem})
        Me.SINTERToolStripMenuItem.Name = "SINTERToolStripMenuItem"
        Me.SINTERToolStripMenuItem.Text = "SINTER"
        Me.ConfiguraçãoAPIToolStripMenuItem.Name = "ConfiguraçãoAPIToolStripMenuItem"
        Me.ConfiguraçãoAPIToolStripMenuItem.Text = "Configuração API"
        Me.ValidaçãoDeLogradouroToolStripMenuItem.Name = "ValidaçãoDeLogradouroToolStripMenuItem"
        Me.ValidaçãoDeLogradouroToolStripMenuItem.Text = "Validação de Logradouro"
        Me.ValidaçãoDeImoveisToolStripMenuItem.Name = "ValidaçãoDeImoveisToolStripMenuItem"
        Me.ValidaçãoDeImoveisToolStripMenuItem.Text = "Validação de Imoveis"
        Me.ToolStripMenuItem97.Name = "ToolStripMenuItem97"
        Me.ExportaçãoParaOSINTERToolStripMenuItem.Name = "ExportaçãoParaOSINTERToolStripMenuItem"
        Me.ExportaçãoParaOSINTERToolStripMenuItem.Text = "Exportação para o SINTER"
        Me.RelatóriosToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastrosToolStripMenuItem2, Me.CadastrosQuadrasToolStripMenuItem, _
            Me.CadastrosBairrosToolStripMenuItem, Me.DadosImobiliáriosToolStripMenuItem, _
            Me.ToolStripMenuItem52, Me.RelaçãoDeIsentosToolStripMenuItem, _
            Me.RelaçãoDeImoveisPredialIntervaloConstruçãoToolStripMenuItem, _
            Me.RelatórioDeNãoDevedoresToolStripMenuItem, Me.ToolStripMenuItem59, _
            Me.RelatóriosToolStripMenuItem12})
        Me.RelatóriosToolStripMenuItem3.Name = "RelatóriosToolStripMenuItem3"
        Me.RelatóriosToolStripMenuItem3.Text = "Relatórios"
        Me.CadastrosToolStripMenuItem2.Name = "CadastrosToolStripMenuItem2"
        Me.CadastrosToolStripMenuItem2.Text = "Cadastros"
        Me.CadastrosQuadrasToolStripMenuItem.Name = "CadastrosQuadrasToolStripMenuItem"
        Me.CadastrosQuadrasToolStripMenuItem.Text = "Cadastros Quadras"
        Me.CadastrosBairrosToolStripMenuItem.Name = "CadastrosBairrosToolStripMenuItem"
        Me.CadastrosBairrosToolStripMenuItem.Text = "Cadastros Bairros"
        Me.DadosImobiliáriosToolStripMenuItem.Name = "DadosImobiliáriosToolStripMenuItem"
        Me.DadosImobiliáriosToolStripMenuItem.Text = "Dados Imobiliários"
        Me.ToolStripMenuItem52.Name = "ToolStripMenuItem52"
        Me.RelaçãoDeIsentosToolStripMenuItem.Name = "RelaçãoDeIsentosToolStripMenuItem"
        Me.RelaçãoDeIsentosToolStripMenuItem.Text = "Relação de Isentos"
        Me.RelaçãoDeImoveisPredialIntervaloConstruçãoToolStripMenuItem.Name = "RelaçãoDeImoveisPredialIntervaloConstruçãoToolStripMenuItem"
        Me.RelaçãoDeImoveisPredialIntervaloConstruçãoToolStripMenuItem.Text = "Relação de Imoveis Predial Intervalo Construção"
        Me.RelatórioDeNãoDevedoresToolStripMenuItem.Name = "RelatórioDeNãoDevedoresToolStripMenuItem"
        Me.RelatórioDeNãoDevedoresToolStripMenuItem.Text = "Relatório de Não Devedores"
        Me.ToolStripMenuItem59.Name = "ToolStripMenuItem59"
        Me.RelatóriosToolStripMenuItem12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransferênciaDeProprietárioToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem12.Name = "RelatóriosToolStripMenuItem12"
        Me.RelatóriosToolStripMenuItem12.Text = "Relatórios"
        Me.TransferênciaDeProprietárioToolStripMenuItem.Name = "TransferênciaDeProprietárioToolStripMenuItem"
        Me.TransferênciaDeProprietárioToolStripMenuItem.Text = "Transferência de Proprietário"
        Me.ITBIToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastroDeCartórioDeRegistroToolStripMenuItem, _
            Me.CadastroNaturezaDeTransaçõesToolStripMenuItem, Me.EmissãoDeGuiaToolStripMenuItem, _
            Me.ToolStripMenuItem39, Me.RelatóriosToolStripMenuItem9})
        Me.ITBIToolStripMenuItem.Name = "ITBIToolStripMenuItem"
        Me.ITBIToolStripMenuItem.Text = "ITBI"
        Me.CadastroDeCartórioDeRegistroToolStripMenuItem.Name = "CadastroDeCartórioDeRegistroToolStripMenuItem"
        Me.CadastroDeCartórioDeRegistroToolStripMenuItem.Text = "Cadastro de Cartório de Registro"
        Me.CadastroNaturezaDeTransaçõesToolStripMenuItem.Name = "CadastroNaturezaDeTransaçõesToolStripMenuItem"
        Me.CadastroNaturezaDeTransaçõesToolStripMenuItem.Text = "Cadastro Natureza de Transações"
        Me.EmissãoDeGuiaToolStripMenuItem.Name = "EmissãoDeGuiaToolStripMenuItem"
        Me.EmissãoDeGuiaToolStripMenuItem.Text = "Emissão de Guia"
        Me.ToolStripMenuItem39.Name = "ToolStripMenuItem39"
        Me.RelatóriosToolStripMenuItem9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelaçãoDeGuiasEmitidasToolStripMenuItem1})
        Me.RelatóriosToolStripMenuItem9.Name = "RelatóriosToolStripMenuItem9"
        Me.RelatóriosToolStripMenuItem9.Text = "Relatórios"
        Me.RelaçãoDeGuiasEmitidasToolStripMenuItem1.Name = "RelaçãoDeGuiasEmitidasToolStripMenuItem1"
        Me.RelaçãoDeGuiasEmitidasToolStripMenuItem1.Text = "Relação de Guias Emitidas"
        Me.TcemToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastroPropriedadeToolStripMenuItem, Me.BaseDeCobrançaToolStripMenuItem1, _
            Me.ToolStripMenuItem18, Me.RelatóriosToolStripMenuItem4})
        Me.TcemToolStripMenuItem.Name = "TcemToolStripMenuItem"
        Me.TcemToolStripMenuItem.Text = "TCEM"
        Me.CadastroPropriedadeToolStripMenuItem.Name = "CadastroPropriedadeToolStripMenuItem"
        Me.CadastroPropriedadeToolStripMenuItem.Text = "Cadastro Propriedade"
        Me.BaseDeCobrançaToolStripMenuItem1.Name = "BaseDeCobrançaToolStripMenuItem1"
        Me.BaseDeCobrançaToolStripMenuItem1.Text = "Base de Cobrança"
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.RelatóriosToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastrosToolStripMenuItem3})
        Me.RelatóriosToolStripMenuItem4.Name = "RelatóriosToolStripMenuItem4"
        Me.RelatóriosToolStripMenuItem4.Text = "Relatórios"
        Me.CadastrosToolStripMenuItem3.Name = "CadastrosToolStripMenuItem3"
        Me.CadastrosToolStripMenuItem3.Text = "Cadastros"
        Me.ReceitasDiversasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmissãoDeReceitasDiversasToolStripMenuItem, Me.InclusãoDeReceitasDiretasToolStripMenuItem, _
            Me.ToolStripMenuItem25, Me.RelatóriosToolStripMenuItem7})
        Me.ReceitasDiversasToolStripMenuItem.Name = "ReceitasDiversasToolStripMenuItem"
        Me.ReceitasDiversasToolStripMenuItem.Text = "Receitas Diversas"
        Me.EmissãoDeReceitasDiversasToolStripMenuItem.Name = "EmissãoDeReceitasDiversasToolStripMenuItem"
        Me.EmissãoDeReceitasDiversasToolStripMenuItem.Text = "Emissão de Receitas Diversas"
        Me.InclusãoDeReceitasDiretasToolStripMenuItem.Name = "InclusãoDeReceitasDiretasToolStripMenuItem"
        Me.InclusãoDeReceitasDiretasToolStripMenuItem.Text = "Inclusão de Receitas Diretas"
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.RelatóriosToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelaçãoDeGuiasEmitidasToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem7.Name = "RelatóriosToolStripMenuItem7"
        Me.RelatóriosToolStripMenuItem7.Text = "Relatórios"
        Me.RelaçãoDeGuiasEmitidasToolStripMenuItem.Name = "RelaçãoDeGuiasEmitidasToolStripMenuItem"
        Me.RelaçãoDeGuiasEmitidasToolStripMenuItem.Text = "Relação de Guias Emitidas"
        Me.ServiçosWEBToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguraçõesDosServidoresToolStripMenuItem, Me.PainelAdministradorToolStripMenuItem, _
            Me.ToolStripMenuItem66, Me.AprovaçãoDeCadadastroContribuinteToolStripMenuItem, _
            Me.ConsultarAlteraçãoDeCadastroToolStripMenuItem, _
            Me.PermissãoAcessoAoContribuinteToolStripMenuItem, Me.ToolStripMenuItem77, _
            Me.RelatóriosToolStripMenuItem13})
        Me.ServiçosWEBToolStripMenuItem.Name = "ServiçosWEBToolStripMenuItem"
        Me.ServiçosWEBToolStripMenuItem.Text = "Serviços WEB"
        Me.ConfiguraçõesDosServidoresToolStripMenuItem.Name = "ConfiguraçõesDosServidoresToolStripMenuItem"
        Me.ConfiguraçõesDosServidoresToolStripMenuItem.Text = "Configurações dos Servidores"
        Me.PainelAdministradorToolStripMenuItem.Name = "PainelAdministradorToolStripMenuItem"
        Me.PainelAdministradorToolStripMenuItem.Text = "Painel Administrador"
        Me.ToolStripMenuItem66.Name = "ToolStripMenuItem66"
        Me.AprovaçãoDeCadadastroContribuinteToolStripMenuItem.Name = "AprovaçãoDeCadadastroContribuinteToolStripMenuItem"
        Me.AprovaçãoDeCadadastroContribuinteToolStripMenuItem.Text = "Aprovação de Cadadastro Contribuinte"
        Me.ConsultarAlteraçãoDeCadastroToolStripMenuItem.Name = "ConsultarAlteraçãoDeCadastroToolStripMenuItem"
        Me.ConsultarAlteraçãoDeCadastroToolStripMenuItem.Text = "Consultar Alteração de Cadastro"
        Me.PermissãoAcessoAoContribuinteToolStripMenuItem.Name = "PermissãoAcessoAoContribuinteToolStripMenuItem"
        Me.PermissãoAcessoAoContribuinteToolStripMenuItem.Text = "Permissão Acesso ao Contribuinte"
        Me.ToolStripMenuItem77.Name = "ToolStripMenuItem77"
        Me.RelatóriosToolStripMenuItem13.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AprovaçãoDeCadastrosToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem13.Name = "RelatóriosToolStripMenuItem13"
        Me.RelatóriosToolStripMenuItem13.Text = "Relatórios"
        Me.AprovaçãoDeCadastrosToolStripMenuItem.Name = "AprovaçãoDeCadastrosToolStripMenuItem"
        Me.AprovaçãoDeCadastrosToolStripMenuItem.Text = "Aprovação de Cadastros"
        Me.ToolStripMenuItem34.Name = "ToolStripMenuItem34"
        Me.ViaRapidaEmpresaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportaçãoDeCadastrosToolStripMenuItem, Me.ImportaçãoDeCadastrosRedeSimToolStripMenuItem, _
            Me.ToolStripMenuItem60, Me.RelatórioDeImportaçãoToolStripMenuItem, _
            Me.ConfiguraçõesToolStripMenuItem})
        Me.ViaRapidaEmpresaToolStripMenuItem.Name = "ViaRapidaEmpresaToolStripMenuItem"
        Me.ViaRapidaEmpresaToolStripMenuItem.Text = "Via Rápida Empresa"
        Me.ImportaçãoDeCadastrosToolStripMenuItem.Name = "ImportaçãoDeCadastrosToolStripMenuItem"
        Me.ImportaçãoDeCadastrosToolStripMenuItem.Text = "Importação de Cadastros"
        Me.ImportaçãoDeCadastrosRedeSimToolStripMenuItem.Name = "ImportaçãoDeCadastrosRedeSimToolStripMenuItem"
        Me.ImportaçãoDeCadastrosRedeSimToolStripMenuItem.Text = "Importação de Cadastros Rede Sim"
        Me.ToolStripMenuItem60.Name = "ToolStripMenuItem60"
        Me.RelatórioDeImportaçãoToolStripMenuItem.Name = "RelatórioDeImportaçãoToolStripMenuItem"
        Me.RelatórioDeImportaçãoToolStripMenuItem.Text = "Relatório de Importação"
        Me.ConfiguraçõesToolStripMenuItem.Name = "ConfiguraçõesToolStripMenuItem"
        Me.ConfiguraçõesToolStripMenuItem.Text = "Configurações"
        Me.ViaRapidaAPIImportaçõesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProtocolosToolStripMenuItem, Me.ConfiguraçõesToolStripMenuItem1})
        Me.ViaRapidaAPIImportaçõesToolStripMenuItem.Name = "ViaRapidaAPIImportaçõesToolStripMenuItem"
        Me.ViaRapidaAPIImportaçõesToolStripMenuItem.Text = "Via Rápida API Importações"
        Me.ProtocolosToolStripMenuItem.Name = "ProtocolosToolStripMenuItem"
        Me.ProtocolosToolStripMenuItem.Text = "Protocolos"
        Me.ConfiguraçõesToolStripMenuItem1.Name = "ConfiguraçõesToolStripMenuItem1"
        Me.ConfiguraçõesToolStripMenuItem1.Text = "Configurações"
        Me.ManutençãoFinanceiraToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultasToolStripMenuItem, Me.FinanceiraToolStripMenuItem, _
            Me.AlteraçãoDeValoresToolStripMenuItem, Me.ToolStripMenuItem9, Me.OutrosToolStripMenuItem, _
            Me.ToolStripMenuItem81, Me.RelatóriosToolStripMenuItem2})
        Me.ManutençãoFinanceiraToolStripMenuItem.Name = "ManutençãoFinanceiraToolStripMenuItem"
        Me.ManutençãoFinanceiraToolStripMenuItem.Text = "Manutenção Financeira"
        Me.ConsultasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultaGeralDeValoresToolStripMenuItem, Me.ConsultaLançamentosTributosToolStripMenuItem, _
            Me.ConsultaDAMEmitidasToolStripMenuItem, Me.ToolStripMenuItem37, _
            Me.ConsultaMaioresDevedoresToolStripMenuItem, Me.ConsultaMaioresPagadoresToolStripMenuItem})
        Me.ConsultasToolStripMenuItem.Name = "ConsultasToolStripMenuItem"
        Me.ConsultasToolStripMenuItem.Text = "Consultas"
        Me.ConsultaGeralDeValoresToolStripMenuItem.Name = "ConsultaGeralDeValoresToolStripMenuItem"
        Me.ConsultaGeralDeValoresToolStripMenuItem.Text = "Consulta Geral de Valores"
        Me.ConsultaLançamentosTributosToolStripMenuItem.Name = "ConsultaLançamentosTributosToolStripMenuItem"
        Me.ConsultaLançamentosTributosToolStripMenuItem.Text = "Consulta Lançamentos Tributos"
        Me.ConsultaDAMEmitidasToolStripMenuItem.Name = "ConsultaDAMEmitidasToolStripMenuItem"
        Me.ConsultaDAMEmitidasToolStripMenuItem.Text = "Consulta DAM Emitidas"
        Me.ToolStripMenuItem37.Name = "ToolStripMenuItem37"
        Me.ConsultaMaioresDevedoresToolStripMenuItem.Name = "ConsultaMaioresDevedoresToolStripMenuItem"
        Me.ConsultaMaioresDevedoresToolStripMenuItem.Text = "Consulta Maiores Devedores"
        Me.ConsultaMaioresPagadoresToolStripMenuItem.Name = "ConsultaMaioresPagadoresToolStripMenuItem"
        Me.ConsultaMaioresPagadoresToolStripMenuItem.Text = "Consulta Maiores Pagadores"
        Me.FinanceiraToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmissãoDAMToolStripMenuItem, Me.SimulaçãoDeValoresAtualizaçãoToolStripMenuItem, _
            Me.DesmembramentoDeTributosToolStripMenuItem, Me.ToolStripMenuItem35, _
            Me.ContribuinteToolStripMenuItem, Me.VencimentosToolStripMenuItem1})
        Me.FinanceiraToolStripMenuItem.Name = "FinanceiraToolStripMenuItem"
        Me.FinanceiraToolStripMenuItem.Text = "Financeira"
        Me.EmissãoDAMToolStripMenuItem.Name = "EmissãoDAMToolStripMenuItem"
        Me.EmissãoDAMToolStripMenuItem.Text = "Emissão DAM"
        Me.SimulaçãoDeValoresAtualizaçãoToolStripMenuItem.Name = "SimulaçãoDeValoresAtualizaçãoToolStripMenuItem"
        Me.SimulaçãoDeValoresAtualizaçãoToolStripMenuItem.Text = "Simulação de Valores Atualização"
        Me.DesmembramentoDeTributosToolStripMenuItem.Name = "DesmembramentoDeTributosToolStripMenuItem"
        Me.DesmembramentoDeTributosToolStripMenuItem.Text = "Desmembramento de Tributos"
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ContribuinteToolStripMenuItem.Name = "ContribuinteToolStripMenuItem"
        Me.ContribuinteToolStripMenuItem.Text = "Contribuinte"
        Me.VencimentosToolStripMenuItem1.Name = "VencimentosToolStripMenuItem1"
        Me.VencimentosToolStripMenuItem1.Text = "Vencimentos"
        Me.AlteraçãoDeValoresToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlteraçãoDeValoresToolStripMenuItem1, Me.RelatórioToolStripMenuItem1})
        Me.AlteraçãoDeValoresToolStripMenuItem.Name = "AlteraçãoDeValoresToolStripMenuItem"
        Me.AlteraçãoDeValoresToolStripMenuItem.Text = "Alteração de Valores"
        Me.AlteraçãoDeValoresToolStripMenuItem1.Name = "AlteraçãoDeValoresToolStripMenuItem1"
        Me.AlteraçãoDeValoresToolStripMenuItem1.Text = "Alteração de Valores"
        Me.RelatórioToolStripMenuItem1.Name = "RelatórioToolStripMenuItem1"
        Me.RelatórioToolStripMenuItem1.Text = "Relatório"
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.OutrosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguraçãoDébitoECréditoToolStripMenuItem, Me.ToolStripSeparator1, _
            Me.InclusãoDébitoCrédioToolStripMenuItem, _
            Me.ConsultaOperaçõesDébitoECréditoToolStripMenuItem})
        Me.OutrosToolStripMenuItem.Name = "OutrosToolStripMenuItem"
        Me.OutrosToolStripMenuItem.Text = "Outros"
        Me.ConfiguraçãoDébitoECréditoToolStripMenuItem.Name = "ConfiguraçãoDébitoECréditoToolStripMenuItem"
        Me.ConfiguraçãoDébitoECréditoToolStripMenuItem.Text = "Configuração Débito e Crédito"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.InclusãoDébitoCrédioToolStripMenuItem.Name = "InclusãoDébitoCrédioToolStripMenuItem"
        Me.InclusãoDébitoCrédioToolStripMenuItem.Text = "Inclusão Débito Crédio"
        Me.ConsultaOperaçõesDébitoECréditoToolStripMenuItem.Name = "ConsultaOperaçõesDébitoECréditoToolStripMenuItem"
        Me.ConsultaOperaçõesDébitoECréditoToolStripMenuItem.Text = "Consulta Operações Débito e Crédito"
        Me.ToolStripMenuItem81.Name = "ToolStripMenuItem81"
        Me.RelatóriosToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelaçãoDeDevedoresToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem2.Name = "RelatóriosToolStripMenuItem2"
        Me.RelatóriosToolStripMenuItem2.Text = "Relatórios"
        Me.RelaçãoDeDevedoresToolStripMenuItem.Name = "RelaçãoDeDevedoresToolStripMenuItem"
        Me.RelaçãoDeDevedoresToolStripMenuItem.Text = "Relação de Devedores"
        Me.DívidasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InclusãoDeDívidaToolStripMenuItem, Me.CancelamentoDeDívidaToolStripMenuItem, _
            Me.LivroDívidaAtivaToolStripMenuItem, Me.CertidãoDívidaAtivaToolStripMenuItem, _
            Me.ToolStripMenuItem73, Me.ToolStripMenuItem51, Me.NotificaçãoToolStripMenuItem, _
            Me.NotificaçãoAvisosToolStripMenuItem, Me.ToolStripMenuItem74, _
            Me.ProtestarTítulosToolStripMenuItem, Me.ToolStripMenuItem42, Me.PosiçãoToolStripMenuItem, _
            Me.PagamentosToolStripMenuItem, Me.EmissãoDeGuiasParaPagamentoToolStripMenuItem, _
            Me.ToolStripMenuItem43, Me.RelatóriosToolStripMenuItem10})
        Me.DívidasToolStripMenuItem.Name = "DívidasToolStripMenuItem"
        Me.DívidasToolStripMenuItem.Text = "Dívidas"
        Me.InclusãoDeDívidaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InclusãoToolStripMenuItem, Me.RelatórioToolStripMenuItem})
        Me.InclusãoDeDívidaToolStripMenuItem.Name = "InclusãoDeDívidaToolStripMenuItem"
        Me.InclusãoDeDívidaToolStripMenuItem.Text = "Inclusão de Dívida"
        Me.InclusãoToolStripMenuItem.Name = "InclusãoToolStripMenuItem"
        Me.InclusãoToolStripMenuItem.Text = "Inclusão"
        Me.RelatórioToolStripMenuItem.Name = "RelatórioToolStripMenuItem"
        Me.RelatórioToolStripMenuItem.Text = "Relatório"
        Me.CancelamentoDeDívidaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastroDeMotivoToolStripMenuItem, Me.ToolStripMenuItem56, _
            Me.CancelarDívidaToolStripMenuItem, Me.CancelarDívidaMontanteToolStripMenuItem, _
            Me.ExtornoDeCancelamentoToolStripMenuItem, Me.ToolStripMenuItem40, _
            Me.ExclusãoToolStripMenuItem})
        Me.CancelamentoDeDívidaToolStripMenuItem.Name = "CancelamentoDeDívidaToolStripMenuItem"
        Me.CancelamentoDeDívidaToolStripMenuItem.Text = "Cancelamento de Dívida"
        Me.CadastroDeMotivoToolStripMenuItem.Name = "CadastroDeMotivoToolStripMenuItem"
        Me.CadastroDeMotivoToolStripMenuItem.Text = "Cadastro de Motivo"
        Me.ToolStripMenuItem56.Name = "ToolStripMenuItem56"
        Me.CancelarDívidaToolStripMenuItem.Name = "CancelarDívidaToolStripMenuItem"
        Me.CancelarDívidaToolStripMenuItem.Text = "Cancelar Dívida"
        Me.CancelarDívidaMontanteToolStripMenuItem.Name = "CancelarDívidaMontanteToolStripMenuItem"
        Me.CancelarDívidaMontanteToolStripMenuItem.Text = "Cancelar Dívida Montante"
        Me.ExtornoDeCancelamentoToolStripMenuItem.Name = "ExtornoDeCancelamentoToolStripMenuItem"
        Me.ExtornoDeCancelamentoToolStripMenuItem.Text = "Extorno de Cancelamento"
        Me.ToolStripMenuItem40.Name = "ToolStripMenuItem40"
        Me.ExclusãoToolStripMenuItem.Name = "ExclusãoToolStripMenuItem"
        Me.ExclusãoToolStripMenuItem.Text = "Exclusão"
        Me.LivroDívidaAtivaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem, Me.GeraçãoLivroToolStripMenuItem, _
            Me.ImpressãoLivroToolStripMenuItem, Me.ExtornarGeraçãoDoLivroToolStripMenuItem, _
            Me.ToolStripMenuItem44, Me.AtualizarLivroFolhaToolStripMenuItem, _
            Me.ExportarLivroParaTXTToolStripMenuItem})
        Me.LivroDívidaAtivaToolStripMenuItem.Name = "LivroDívidaAtivaToolStripMenuItem"
        Me.LivroDívidaAtivaToolStripMenuItem.Text = "Livro Dívida Ativa"
        Me.InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem.Name = "InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem"
        Me.InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem.Text = "Inscrição de Débito em Divida Ativa"
        Me.GeraçãoLivroToolStripMenuItem.Name = "GeraçãoLivroToolStripMenuItem"
        Me.GeraçãoLivroToolStripMenuItem.Text = "Geração Livro"
        Me.ImpressãoLivroToolStripMenuItem.Name = "ImpressãoLivroToolStripMenuItem"
        Me.ImpressãoLivroToolStripMenuItem.Text = "Impressão Livro"
        Me.ExtornarGeraçãoDoLivroToolStripMenuItem.Name = "ExtornarGeraçãoDoLivroToolStripMenuItem"
        Me.ExtornarGeraçãoDoLivroToolStripMenuItem.Text = "Extornar Geração do Livro"
        Me.ToolStripMenuItem44.Name = "ToolStripMenuItem44"
        Me.AtualizarLivroFolhaToolStripMenuItem.Name = "AtualizarLivroFolhaToolStripMenuItem"
        Me.AtualizarLivroFolhaToolStripMenuItem.Text = "Atualizar Livro Folha"
        Me.ExportarLivroParaTXTToolStripMenuItem.Name = "ExportarLivroParaTXTToolStripMenuItem"
        Me.ExportarLivroParaTXTToolStripMenuItem.Text = "Exportar Livro para TXT"
        Me.CertidãoDívidaAtivaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GerarExecuçõesToolStripMenuItem, Me.ConsultaImpressãoToolStripMenuItem, _
            Me.ReemissãoCDAToolStripMenuItem, Me.ToolStripMenuItem45, _
            Me.AtualizaçãoDeContribuinteToolStripMenuItem, Me.AtualizaçãoCDAToolStripMenuItem, _
            Me.MovimentaçãoCDAToolStripMenuItem, Me.CancelarExecuçãoToolStripMenuItem, _
            Me.ToolStripMenuItem57, Me.BaixaCertidãoDeDívidaToolStripMenuItem, Me.ToolStripMenuItem41, _
            Me.EmissõesCertidãoDANotificaçãoToolStripMenuItem, Me.RelatórioToolStripMenuItem2})
        Me.CertidãoDívidaAtivaToolStripMenuItem.Name = "CertidãoDívidaAtivaToolStripMenuItem"
        Me.CertidãoDívidaAtivaToolStripMenuItem.Text = "Certidão Dívida Ativa"
        Me.GerarExecuçõesToolStripMenuItem.Name = "GerarExecuçõesToolStripMenuItem"
        Me.GerarExecuçõesToolStripMenuItem.Text = "Gerar Execuções"
        Me.ConsultaImpressãoToolStripMenuItem.Name = "ConsultaImpressãoToolStripMenuItem"
        Me.ConsultaImpressãoToolStripMenuItem.Text = "Consulta Impressão"
        Me.ReemissãoCDAToolStripMenuItem.Name = "ReemissãoCDAToolStripMenuItem"
        Me.ReemissãoCDAToolStripMenuItem.Text = "Reemissão CDA"
        Me.ToolStripMenuItem45.Name = "ToolStripMenuItem45"
        Me.AtualizaçãoDeContribuinteToolStripMenuItem.Name = "AtualizaçãoDeContribuinteToolStripMenuItem"
        Me.AtualizaçãoDeContribuinteToolStripMenuItem.Text = "Atualização de Contribuinte"
        Me.AtualizaçãoCDAToolStripMenuItem.Name = "AtualizaçãoCDAToolStripMenuItem"
        Me.AtualizaçãoCDAToolStripMenuItem.Text = "Atualização CDA"
        Me.MovimentaçãoCDAToolStripMenuItem.Name = "MovimentaçãoCDAToolStripMenuItem"
        Me.MovimentaçãoCDAToolStripMenuItem.Text = "Movimentação CDA"
        Me.CancelarExecuçãoToolStripMenuItem.Name = "CancelarExecuçãoToolStripMenuItem"
        Me.CancelarExecuçãoToolStripMenuItem.Text = "Cancelar Execução"
        Me.ToolStripMenuItem57.Name = "ToolStripMenuItem57"
        Me.BaixaCertidãoDeDívidaToolStripMenuItem.Name = "BaixaCertidãoDeDívidaToolStripMenuItem"
        Me.BaixaCertidãoDeDívidaToolStripMenuItem.Text = "Baixa Certidão de Dívida"
        Me.ToolStripMenuItem41.Name = "ToolStripMenuItem41"
        Me.EmissõesCertidãoDANotificaçãoToolStripMenuItem.Name = "EmissõesCertidãoDANotificaçãoToolStripMenuItem"
        Me.EmissõesCertidãoDANotificaçãoToolStripMenuItem.Text = "Emissões Certidão DA Notificação"
        Me.RelatórioToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CertidõesToolStripMenuItem1})
        Me.RelatórioToolStripMenuItem2.Name = "RelatórioToolStripMenuItem2"
        Me.RelatórioToolStripMenuItem2.Text = "Relatório"
        Me.CertidõesToolStripMenuItem1.Name = "CertidõesToolStripMenuItem1"
        Me.CertidõesToolStripMenuItem1.Text = "Certidões"
        Me.ToolStripMenuItem73.Name = "ToolStripMenuItem73"
        Me.ToolStripMenuItem51.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AberturaProcessoToolStripMenuItem, Me.InclusãoDeCustasToolStripMenuItem, _
            Me.ConsultaProcessosCustasToolStripMenuItem, Me.ToolStripMenuItem46, _
            Me.RelaçãoDeProcessosToolStripMenuItem})
        Me.ToolStripMenuItem51.Name = "ToolStripMenuItem51"
        Me.ToolStripMenuItem51.Text = "Processos"
        Me.AberturaProcessoToolStripMenuItem.Name = "AberturaProcessoToolStripMenuItem"
        Me.AberturaProcessoToolStripMenuItem.Text = "Abertura Processo"
        Me.InclusãoDeCustasToolStripMenuItem.Name = "InclusãoDeCustasToolStripMenuItem"
        Me.InclusãoDeCustasToolStripMenuItem.Text = "Inclusão de Custas"
        Me.ConsultaProcessosCustasToolStripMenuItem.Name = "ConsultaProcessosCustasToolStripMenuItem"
        Me.ConsultaProcessosCustasToolStripMenuItem.Text = "Consulta Processos Custas"
        Me.ToolStripMenuItem46.Name = "ToolStripMenuItem46"
        Me.RelaçãoDeProcessosToolStripMenuItem.Name = "RelaçãoDeProcessosToolStripMenuItem"
        Me.RelaçãoDeProcessosToolStripMenuItem.Text = "Relação de Processos"
        Me.NotificaçãoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GerarNotificaçãoToolStripMenuItem, Me.ConsultarImprimirToolStripMenuItem, _
            Me.ConsultaNotificacoesEmitidasToolStripMenuItem})
        Me.NotificaçãoToolStripMenuItem.Name = "NotificaçãoToolStripMenuItem"
        Me.NotificaçãoToolStripMenuItem.Text = "Notificação"
        Me.GerarNotificaçãoToolStripMenuItem.Name = "GerarNotificaçãoToolStripMenuItem"
        Me.GerarNotificaçãoToolStripMenuItem.Text = "Gerar Notificação"
        Me.ConsultarImprimirToolStripMenuItem.Name = "ConsultarImprimirToolStripMenuItem"
        Me.ConsultarImprimirToolStripMenuItem.Text = "Consultar Imprimir"
        Me.ConsultaNotificacoesEmitidasToolStripMenuItem.Name = "ConsultaNotificacoesEmitidasToolStripMenuItem"
        Me.ConsultaNotificacoesEmitidasToolStripMenuItem.Text = "Consulta Notificacoes Emitidas"
        Me.NotificaçãoAvisosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeraNotificaçãoAvisosToolStripMenuItem, Me.ImpressãoToolStripMenuItem})
        Me.NotificaçãoAvisosToolStripMenuItem.Name = "NotificaçãoAvisosToolStripMenuItem"
        Me.NotificaçãoAvisosToolStripMenuItem.Text = "Notificação Avisos"
        Me.GeraNotificaçãoAvisosToolStripMenuItem.Name = "GeraNotificaçãoAvisosToolStripMenuItem"
        Me.GeraNotificaçãoAvisosToolStripMenuItem.Text = "Gera Notificação Avisos"
        Me.ImpressãoToolStripMenuItem.Name = "ImpressãoToolStripMenuItem"
        Me.ImpressãoToolStripMenuItem.Text = "Impressão"
        Me.ToolStripMenuItem74.Name = "ToolStripMenuItem74"
        Me.ProtestarTítulosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GerarArquivoDeRemessaToolStripMenuItem, Me.TransmissãoWEBServiceToolStripMenuItem, _
            Me.ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem, Me.ToolStripMenuItem79, _
            Me.CancelamentoDesistênciaToolStripMenuItem, _
            Me.TransmissãoCancelamentoWebServiceToolStripMenuItem, Me.ToolStripMenuItem80, _
            Me.ImportaçãoDeRetornoToolStripMenuItem, Me.ConsultasToolStripMenuItem3, _
            Me.LogDeImportaçõesToolStripMenuItem})
        Me.ProtestarTítulosToolStripMenuItem.Name = "ProtestarTítulosToolStripMenuItem"
        Me.ProtestarTítulosToolStripMenuItem.Text = "Protestar Títulos"
        Me.GerarArquivoDeRemessaToolStripMenuItem.Name = "GerarArquivoDeRemessaToolStripMenuItem"
        Me.GerarArquivoDeRemessaToolStripMenuItem.Text = "Gerar Arquivo de Remessa"
        Me.TransmissãoWEBServiceToolStripMenuItem.Name = "TransmissãoWEBServiceToolStripMenuItem"
        Me.TransmissãoWEBServiceToolStripMenuItem.Text = "Transmissão WEB Service"
        Me.ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem.Name = "ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem"
        Me.ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem.Text = "Importar Confirmação de Remessa WEB Service"
        Me.ToolStripMenuItem79.Name = "ToolStripMenuItem79"
        Me.CancelamentoDesistênciaToolStripMenuItem.Name = "CancelamentoDesistênciaToolStripMenuItem"
        Me.CancelamentoDesistênciaToolStripMenuItem.Text = "Cancelamento Desistência"
        Me.TransmissãoCancelamentoWebServiceToolStripMenuItem.Name = "TransmissãoCancelamentoWebServiceToolStripMenuItem"
        Me.TransmissãoCancelamentoWebServiceToolStripMenuItem.Text = "Transmissão Cancelamento Web Service"
        Me.ToolStripMenuItem80.Name = "ToolStripMenuItem80"
        Me.ImportaçãoDeRetornoToolStripMenuItem.Name = "ImportaçãoDeRetornoToolStripMenuItem"
        Me.ImportaçãoDeRetornoToolStripMenuItem.Text = "Importação de Retorno"
        Me.ConsultasToolStripMenuItem3.Name = "ConsultasToolStripMenuItem3"
        Me.ConsultasToolStripMenuItem3.Text = "Consultas"
        Me.LogDeImportaçõesToolStripMenuItem.Name = "LogDeImportaçõesToolStripMenuItem"
        Me.LogDeImportaçõesToolStripMenuItem.Text = "Log de Importações"
        Me.ToolStripMenuItem42.Name = "ToolStripMenuItem42"
        Me.PosiçãoToolStripMenuItem.Name = "PosiçãoToolStripMenuItem"
        Me.PosiçãoToolStripMenuItem.Text = "Posição"
        Me.PagamentosToolStripMenuItem.Name = "PagamentosToolStripMenuItem"
        Me.PagamentosToolStripMenuItem.Text = "Pagamentos"
        Me.EmissãoDeGuiasParaPagamentoToolStripMenuItem.Name = "EmissãoDeGuiasParaPagamentoToolStripMenuItem"
        Me.EmissãoDeGuiasParaPagamentoToolStripMenuItem.Text = "Emissão de Guias para Pagamento"
        Me.ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        Me.RelatóriosToolStripMenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelaçãoDeCancelamentosToolStripMenuItem, Me.ToolStripMenuItem54, _
            Me.CancelamentoDeDívidaAtivaCanceladasToolStripMenuItem, _
            Me.CancelamentoDeDívidaAtivaPagamentoMenorQueODébitoOriginalToolStripMenuItem, _
            Me.InscriçõesDeDébitosLançamentosToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem10.Name = "RelatóriosToolStripMenuItem10"
        Me.RelatóriosToolStripMenuItem10.Text = "Relatórios"
        Me.RelaçãoDeCancelamentosToolStripMenuItem.Name = "RelaçãoDeCancelamentosToolStripMenuItem"
        Me.RelaçãoDeCancelamentosToolStripMenuItem.Text = "Relação de Cancelamentos"
        Me.ToolStripMenuItem54.Name = "ToolStripMenuItem54"
        Me.CancelamentoDeDívidaAtivaCanceladasToolStripMenuItem.Name = "CancelamentoDeDívidaAtivaCanceladasToolStripMenuItem"
        Me.CancelamentoDeDívidaAtivaCanceladasToolStripMenuItem.Text = "Cancelamento de Dívida Ativa Canceladas"
        Me.CancelamentoDeDívidaAtivaPagamentoMenorQueODébitoOriginalToolStripMenuItem.Name = "CancelamentoDeDívidaAtivaPagamentoMenorQueODébitoOriginalToolStripMenuItem"
        Me.CancelamentoDeDívidaAtivaPagamentoMenorQueODébitoOriginalToolStripMenuItem.Text = "Cancelamento de Dívida Ativa Pagamento Menor que o Débito Original"
        Me.InscriçõesDeDébitosLançamentosToolStripMenuItem.Name = "InscriçõesDeDébitosLançamentosToolStripMenuItem"
        Me.InscriçõesDeDébitosLançamentosToolStripMenuItem.Text = "Inscrições de Débitos Lançamentos"
        Me.ParcelamentoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem, _
            Me.ExclusãoDeParcelamentosToolStripMenuItem, Me.EstornoDeParcelamentosToolStripMenuItem, _
            Me.EstornoDeParcelamentoEmMassaToolStripMenuItem, Me.ToolStripMenuItem10, _
            Me.ConsultaToolStripMenuItem, Me.ConfiguraçãoDeParâmetrosToolStripMenuItem, _
            Me.ToolStripMenuItem63, Me.RelatoriosToolStripMenuItem})
        Me.ParcelamentoToolStripMenuItem.Name = "ParcelamentoToolStripMenuItem"
        Me.ParcelamentoToolStripMenuItem.Text = "Parcelamento"
        Me.ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem.Name = "ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem"
        Me.ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem.Text = "Parcelamento de Débitos Inscrito em Dívida"
        Me.ExclusãoDeParcelamentosToolStripMenuItem.Name = "ExclusãoDeParcelamentosToolStripMenuItem"
        Me.ExclusãoDeParcelamentosToolStripMenuItem.Text = "Exclusão de Parcelamentos"
        Me.EstornoDeParcelamentosToolStripMenuItem.Name = "EstornoDeParcelamentosToolStripMenuItem"
        Me.EstornoDeParcelamentosToolStripMenuItem.Text = "Estorno de Parcelamentos"
        Me.EstornoDeParcelamentoEmMassaToolStripMenuItem.Name = "EstornoDeParcelamentoEmMassaToolStripMenuItem"
        Me.EstornoDeParcelamentoEmMassaToolStripMenuItem.Text = "Estorno de Parcelamento em Massa"
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ConsultaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultaParcelamentoToolStripMenuItem, Me.ConsultaParcelamentosToolStripMenuItem})
        Me.ConsultaToolStripMenuItem.Name = "ConsultaToolStripMenuItem"
        Me.ConsultaToolStripMenuItem.Text = "Consulta"
        Me.ConsultaParcelamentoToolStripMenuItem.Name = "ConsultaParcelamentoToolStripMenuItem"
        Me.ConsultaParcelamentoToolStripMenuItem.Text = "Consulta Parcelamento"
        Me.ConsultaParcelamentosToolStripMenuItem.Name = "ConsultaParcelamentosToolStripMenuItem"
        Me.ConsultaParcelamentosToolStripMenuItem.Text = "Consulta Parcelamentos"
        Me.ConfiguraçãoDeParâmetrosToolStripMenuItem.Name = "ConfiguraçãoDeParâmetrosToolStripMenuItem"
        Me.ConfiguraçãoDeParâmetrosToolStripMenuItem.Text = "Configuração de Parâmetros"
        Me.ToolStripMenuItem63.Name = "ToolStripMenuItem63"
        Me.RelatoriosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParcelamentosToolStripMenuItem, Me.EstatísticasDeRecebimentoToolStripMenuItem})
        Me.RelatoriosToolStripMenuItem.Name = "RelatoriosToolStripMenuItem"
        Me.RelatoriosToolStripMenuItem.Text = "Relatórios"
        Me.ParcelamentosToolStripMenuItem.Name = "ParcelamentosToolStripMenuItem"
        Me.ParcelamentosToolStripMenuItem.Text = "Parcelamentos"
        Me.EstatísticasDeRecebimentoToolStripMenuItem.Name = "EstatísticasDeRecebimentoToolStripMenuItem"
        Me.EstatísticasDeRecebimentoToolStripMenuItem.Text = "Estatísticas de Recebimento"
        Me.MovimentoCaixaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AberturaDeMovimentoToolStripMenuItem, Me.FechamentoCaixaToolStripMenuItem, _
            Me.ExtornoDeFechamentoToolStripMenuItem, Me.ToolStripMenuItem11, _
            Me.CaixaRecebimentoToolStripMenuItem, Me.AutenticarGuiaToolStripMenuItem, _
            Me.ToolStripMenuItem75, Me.ConfiguraçãoAutenticadoraToolStripMenuItem, _
            Me.EstornoReceitasContabilidadeToolStripMenuItem, Me.ToolStripMenuItem12, _
            Me.BaixaToolStripMenuItem, Me.ImportaçãoDeBaixasToolStripMenuItem, _
            Me.ImportaçãoToolStripMenuItem, Me.ConsultaNossoNúmeroToolStripMenuItem, _
            Me.ToolStripMenuItem13, Me.DébitoAutomáticoToolStripMenuItem, Me.ToolStripMenuItem91, _
            Me.ExportaçãoToolStripMenuItem, Me.PIXToolStripMenuItem, Me.ToolStripMenuItem14, _
            Me.RelatórioDeExclusãoDeBaixasToolStripMenuItem, Me.RelatórioDeAutenticaçãoToolStripMenuItem})
        Me.MovimentoCaixaToolStripMenuItem.Name = "MovimentoCaixaToolStripMenuItem"
        Me.MovimentoCaixaToolStripMenuItem.Text = "Movimento Caixa"
        Me.AberturaDeMovimentoToolStripMenuItem.Name = "AberturaDeMovimentoToolStripMenuItem"
        Me.AberturaDeMovimentoToolStripMenuItem.Text = "Abertura de Movimento"
        Me.FechamentoCaixaToolStripMenuItem.Name = "FechamentoCaixaToolStripMenuItem"
        Me.FechamentoCaixaToolStripMenuItem.Text = "Fechamento Caixa"
        Me.ExtornoDeFechamentoToolStripMenuItem.Name = "ExtornoDeFechamentoToolStripMenuItem"
        Me.ExtornoDeFechamentoToolStripMenuItem.Text = "Extorno de Fechamento"
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.CaixaRecebimentoToolStripMenuItem.Name = "CaixaRecebimentoToolStripMenuItem"
        Me.CaixaRecebimentoToolStripMenuItem.Text = "Caixa Recebimento"
        Me.AutenticarGuiaToolStripMenuItem.Name = "AutenticarGuiaToolStripMenuItem"
        Me.AutenticarGuiaToolStripMenuItem.Text = "Autenticar Guia"
        Me.ToolStripMenuItem75.Name = "ToolStripMenuItem75"
        Me.ConfiguraçãoAutenticadoraToolStripMenuItem.Name = "ConfiguraçãoAutenticadoraToolStripMenuItem"
        Me.ConfiguraçãoAutenticadoraToolStripMenuItem.Text = "Configuração Autenticadora"
        Me.EstornoReceitasContabilidadeToolStripMenuItem.Name = "EstornoReceitasContabilidadeToolStripMenuItem"
        Me.EstornoReceitasContabilidadeToolStripMenuItem.Text = "Estorno Receitas Contabilidade"
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.BaixaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BaixaManualDeDividaToolStripMenuItem, Me.ExclusãoDeBaixaToolStripMenuItem, _
            Me.ToolStripMenuItem48, Me.BaixaManualDAMToolStripMenuItem, _
            Me.ExclusãoDeBaixaDAMToolStripMenuItem})
        Me.BaixaToolStripMenuItem.Name = "BaixaToolStripMenuItem"
        Me.BaixaToolStripMenuItem.Text = "Baixa"
        Me.BaixaManualDeDividaToolStripMenuItem.Name = "BaixaManualDeDividaToolStripMenuItem"
        Me.BaixaManualDeDividaToolStripMenuItem.Text = "Baixa Manual de Divida"
        Me.ExclusãoDeBaixaToolStripMenuItem.Name = "ExclusãoDeBaixaToolStripMenuItem"
        Me.ExclusãoDeBaixaToolStripMenuItem.Text = "Exclusão de Baixa"
        Me.ToolStripMenuItem48.Name = "ToolStripMenuItem48"
        Me.BaixaManualDAMToolStripMenuItem.Name = "BaixaManualDAMToolStripMenuItem"
        Me.BaixaManualDAMToolStripMenuItem.Text = "Baixa Manual DAM"
        Me.ExclusãoDeBaixaDAMToolStripMenuItem.Name = "ExclusãoDeBaixaDAMToolStripMenuItem"
        Me.ExclusãoDeBaixaDAMToolStripMenuItem.Text = "Exclusão de Baixa DAM"
        Me.ImportaçãoDeBaixasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportarToolStripMenuItem, Me.ConsultarToolStripMenuItem})
        Me.ImportaçãoDeBaixasToolStripMenuItem.Name = "ImportaçãoDeBaixasToolStripMenuItem"
        Me.ImportaçãoDeBaixasToolStripMenuItem.Text = "Importação de Baixas"
        Me.ImportarToolStripMenuItem.Name = "ImportarToolStripMenuItem"
        Me.ImportarToolStripMenuItem.Text = "Importar"
        Me.ConsultarToolStripMenuItem.Name = "ConsultarToolStripMenuItem"
        Me.ConsultarToolStripMenuItem.Text = "Consultar"
        Me.ImportaçãoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportarToolStripMenuItem1, Me.ConsultaImportaçãoDAFToolStripMenuItem})
        Me.ImportaçãoToolStripMenuItem.Name = "ImportaçãoToolStripMenuItem"
        Me.ImportaçãoToolStripMenuItem.Text = "Importação DAF"
        Me.ImportarToolStripMenuItem1.Name = "ImportarToolStripMenuItem1"
        Me.ImportarToolStripMenuItem1.Text = "Importar"
        Me.ConsultaImportaçãoDAFToolStripMenuItem.Name = "ConsultaImportaçãoDAFToolStripMenuItem"
        Me.ConsultaImportaçãoDAFToolStripMenuItem.Text = "Consulta Importação DAF"
        Me.ConsultaNossoNúmeroToolStripMenuItem.Name = "ConsultaNossoNúmeroToolStripMenuItem"
        Me.ConsultaNossoNúmeroToolStripMenuItem.Text = "Consulta Nosso Número"
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.DébitoAutomáticoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem, _
            Me.AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem, _
            Me.GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem})
        Me.DébitoAutomáticoToolStripMenuItem.Name = "DébitoAutomáticoToolStripMenuItem"
        Me.DébitoAutomáticoToolStripMenuItem.Text = "Débito Automático"
        Me.ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem.Name = "ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem"
        Me.ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem.Text = "Configurações Débito Automático Header A"
        Me.AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem.Name = "AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem"
        Me.AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem.Text = "Atualizações de Cadastros Débito Automático B"
        Me.GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem.Name = "GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem"
        Me.GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem.Text = "Geração do Arquivo Débito Automático E"
        Me.ToolStripMenuItem91.Name = "ToolStripMenuItem91"
        Me.ExportaçãoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TítulosCobrançaCNAB240ToolStripMenuItem, Me.ImportarRetornoRemessaToolStripMenuItem})
        Me.ExportaçãoToolStripMenuItem.Name = "ExportaçãoToolStripMenuItem"
        Me.ExportaçãoToolStripMenuItem.Text = "Exportação"
        Me.TítulosCobrançaCNAB240ToolStripMenuItem.Name = "TítulosCobrançaCNAB240ToolStripMenuItem"
        Me.TítulosCobrançaCNAB240ToolStripMenuItem.Text = "Títulos Cobrança CNAB240"
        Me.ImportarRetornoRemessaToolStripMenuItem.Name = "ImportarRetornoRemessaToolStripMenuItem"
        Me.ImportarRetornoRemessaToolStripMenuItem.Text = "Importar Retorno Remessa"
        Me.PIXToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeraçãoURLPIXAPIToolStripMenuItem})
        Me.PIXToolStripMenuItem.Name = "PIXToolStripMenuItem"
        Me.PIXToolStripMenuItem.Text = "PIX"
        Me.GeraçãoURLPIXAPIToolStripMenuItem.Name = "GeraçãoURLPIXAPIToolStripMenuItem"
        Me.GeraçãoURLPIXAPIToolStripMenuItem.Text = "Geração URLPIXAPI"
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.RelatórioDeExclusãoDeBaixasToolStripMenuItem.Name = "RelatórioDeExclusãoDeBaixasToolStripMenuItem"
        Me.RelatórioDeExclusãoDeBaixasToolStripMenuItem.Text = "Relatório de Exclusão de Baixas"
        Me.RelatórioDeAutenticaçãoToolStripMenuItem.Name = "RelatórioDeAutenticaçãoToolStripMenuItem"
        Me.RelatórioDeAutenticaçãoToolStripMenuItem.Text = "Relatório de Autenticação"
        Me.CertidõesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CertidãoNegativaDeDébitoToolStripMenuItem, _
            Me.CertidãoNegativaVáriosCadastrosToolStripMenuItem, Me.CertidãoPositivaToolStripMenuItem, _
            Me.ToolStripMenuItem82, Me.CertidãoAtualizaçãoDeEndereçoToolStripMenuItem, _
            Me.CertidãoDePagamentoToolStripMenuItem, Me.ToolStripMenuItem47, _
            Me.CertidãoDeValorVenalToolStripMenuItem})
        Me.CertidõesToolStripMenuItem.Name = "CertidõesToolStripMenuItem"
        Me.CertidõesToolStripMenuItem.Text = "Certidões"
        Me.CertidãoNegativaDeDébitoToolStripMenuItem.Name = "CertidãoNegativaDeDébitoToolStripMenuItem"
        Me.CertidãoNegativaDeDébitoToolStripMenuItem.Text = "Certidão Negativa de Débito"
        Me.CertidãoNegativaVáriosCadastrosToolStripMenuItem.Name = "CertidãoNegativaVáriosCadastrosToolStripMenuItem"
        Me.CertidãoNegativaVáriosCadastrosToolStripMenuItem.Text = "Certidão Negativa Vários Cadastros"
        Me.CertidãoPositivaToolStripMenuItem.Name = "CertidãoPositivaToolStripMenuItem"
        Me.CertidãoPositivaToolStripMenuItem.Text = "Certidão Positiva"
        Me.ToolStripMenuItem82.Name = "ToolStripMenuItem82"
        Me.CertidãoAtualizaçãoDeEndereçoToolStripMenuItem.Name = "CertidãoAtualizaçãoDeEndereçoToolStripMenuItem"
        Me.CertidãoAtualizaçãoDeEndereçoToolStripMenuItem.Text = "Certidão Atualização de Endereço"
        Me.CertidãoDePagamentoToolStripMenuItem.Name = "CertidãoDePagamentoToolStripMenuItem"
        Me.CertidãoDePagamentoToolStripMenuItem.Text = "Certidão de Pagamento"
        Me.ToolStripMenuItem47.Name = "ToolStripMenuItem47"
        Me.CertidãoDeValorVenalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CertidãoDeValorVenalIPTUToolStripMenuItem, _
            Me.CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem1, _
            Me.ImpressãoDeCertidõesToolStripMenuItem})
        Me.CertidãoDeValorVenalToolStripMenuItem.Name = "CertidãoDeValorVenalToolStripMenuItem"
        Me.CertidãoDeValorVenalToolStripMenuItem.Text = "Certidão de Valor Venal"
        Me.CertidãoDeValorVenalIPTUToolStripMenuItem.Name = "CertidãoDeValorVenalIPTUToolStripMenuItem"
        Me.CertidãoDeValorVenalIPTUToolStripMenuItem.Text = "Certidão de Valor Venal IPTU"
        Me.CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem1.Name = "CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem1"
        Me.CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem1.Text = "Certidão de Valor Venal IPTU Varios Cadastros"
        Me.ImpressãoDeCertidõesToolStripMenuItem.Name = "ImpressãoDeCertidõesToolStripMenuItem"
        Me.ImpressãoDeCertidõesToolStripMenuItem.Text = "Impressão de Certidões"
        Me.NotaEletrônicaDeServiçosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeraçãoDeSenhaParaInternetToolStripMenuItem, Me.TermoRecebimentoSenhaToolStripMenuItem, _
            Me.NotificaçãoDeCadastramentoToolStripMenuItem, _
            Me.IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem, _
            Me.ListaDeBloqueioAcessoWEBToolStripMenuItem, Me.ToolStripMenuItem76, _
            Me.ConfiguraçõesDoServidorToolStripMenuItem, Me.ToolStripMenuItem15, _
            Me.MovimentaçõesDeNotasEmitidasToolStripMenuItem, _
            Me.MovimentaçõesEscrituraçãoToolStripMenuItem, Me.EscrituraçãoDeNotasToolStripMenuItem, _
            Me.ToolStripMenuItem67, Me.InclusãoManualNúmeroNotaToolStripMenuItem, _
            Me.ConsultaDeMovimentaçõesDeclaraçõesToolStripMenuItem, Me.ToolStripMenuItem17, _
            Me.FechamentoMensalGeraçãoDeBoletoToolStripMenuItem, _
            Me.ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem, _
            Me.SolicitaçõesDeFechamentoISSWEBToolStripMenuItem, _
            Me.SincronizarPagamentosWEBToolStripMenuItem, Me.ConsultaBoletosToolStripMenuItem, _
            Me.ToolStripMenuItem19, Me.FiscalizaToolStripMenuItem, Me.NotasEmitidasToolStripMenuItem, _
            Me.EscrituraçõesToolStripMenuItem, Me.DeclaraçãoDeServiçosToolStripMenuItem, _
            Me.ToolStripMenuItem20, Me.NotaEletrônicaDeServiçosNOVAVERSÃOToolStripMenuItem})
        Me.NotaEletrônicaDeServiçosToolStripMenuItem.Name = "NotaEletrônicaDeServiçosToolStripMenuItem"
        Me.NotaEletrônicaDeServiçosToolStripMenuItem.Text = "Nota Eletrônica de Serviços"
        Me.GeraçãoDeSenhaParaInternetToolStripMenuItem.Name = "GeraçãoDeSenhaParaInternetToolStripMenuItem"
        Me.GeraçãoDeSenhaParaInternetToolStripMenuItem.Text = "Geração de Senha para Internet"
        Me.TermoRecebimentoSenhaToolStripMenuItem.Name = "TermoRecebimentoSenhaToolStripMenuItem"
        Me.TermoRecebimentoSenhaToolStripMenuItem.Text = "Termo Recebimento Senha"
        Me.NotificaçãoDeCadastramentoToolStripMenuItem.Name = "NotificaçãoDeCadastramentoToolStripMenuItem"
        Me.NotificaçãoDeCadastramentoToolStripMenuItem.Text = "Notificação de Cadastramento"
        Me.IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem.Name = "IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem"
        Me.IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem.Text = "Incorporação de Prestador no Servidor WEB"
        Me.ListaDeBloqueioAcessoWEBToolStripMenuItem.Name = "ListaDeBloqueioAcessoWEBToolStripMenuItem"
        Me.ListaDeBloqueioAcessoWEBToolStripMenuItem.Text = "Lista de Bloqueio Acesso WEB"
        Me.ToolStripMenuItem76.Name = "ToolStripMenuItem76"
        Me.ConfiguraçõesDoServidorToolStripMenuItem.Name = "ConfiguraçõesDoServidorToolStripMenuItem"
        Me.ConfiguraçõesDoServidorToolStripMenuItem.Text = "Configurações do Servidor"
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.MovimentaçõesDeNotasEmitidasToolStripMenuItem.Name = "MovimentaçõesDeNotasEmitidasToolStripMenuItem"
        Me.MovimentaçõesDeNotasEmitidasToolStripMenuItem.Text = "Movimentações de Notas Emitidas"
        Me.MovimentaçõesEscrituraçãoToolStripMenuItem.Name = "MovimentaçõesEscrituraçãoToolStripMenuItem"
        Me.MovimentaçõesEscrituraçãoToolStripMenuItem.Text = "Movimentações Escrituração"
        Me.EscrituraçãoDeNotasToolStripMenuItem.Name = "EscrituraçãoDeNotasToolStripMenuItem"
        Me.EscrituraçãoDeNotasToolStripMenuItem.Text = "Escrituração de Notas"
        Me.ToolStripMenuItem67.Name = "ToolStripMenuItem67"
        Me.InclusãoManualNúmeroNotaToolStripMenuItem.Name = "InclusãoManualNúmeroNotaToolStripMenuItem"
        Me.InclusãoManualNúmeroNotaToolStripMenuItem.Text = "Inclusão Manual Número Nota"
        Me.ConsultaDeMovimentaçõesDeclaraçõesToolStripMenuItem.Name = "ConsultaDeMovimentaçõesDeclaraçõesToolStripMenuItem"
        Me.ConsultaDeMovimentaçõesDeclaraçõesToolStripMenuItem.Text = "Consulta de Movimentações Declarações"
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.FechamentoMensalGeraçãoDeBoletoToolStripMenuItem.Name = "FechamentoMensalGeraçãoDeBoletoToolStripMenuItem"
        Me.FechamentoMensalGeraçãoDeBoletoToolStripMenuItem.Text = "Fechamento Mensal Geração de Boleto"
        Me.ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem.Name = "ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem"
        Me.ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem.Text = "Extorno Fechamento Exclusão de Boletos"
        Me.SolicitaçõesDeFechamentoISSWEBToolStripMenuItem.Name = "SolicitaçõesDeFechamentoISSWEBToolStripMenuItem"
        Me.SolicitaçõesDeFechamentoISSWEBToolStripMenuItem.Text = "Solicitações de Fechamento ISS WEB"
        Me.SincronizarPagamentosWEBToolStripMenuItem.Name = "SincronizarPagamentosWEBToolStripMenuItem"
        Me.SincronizarPagamentosWEBToolStripMenuItem.Text = "Sincronizar Pagamentos WEB"
        Me.ConsultaBoletosToolStripMenuItem.Name = "ConsultaBoletosToolStripMenuItem"
        Me.ConsultaBoletosToolStripMenuItem.Text = "Consulta Boletos"
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.FiscalizaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FiscalizaToolStripMenuItem1})
        Me.FiscalizaToolStripMenuItem.Name = "FiscalizaToolStripMenuItem"
        Me.FiscalizaToolStripMenuItem.Text = "Fiscaliza"
        Me.FiscalizaToolStripMenuItem1.Name = "FiscalizaToolStripMenuItem1"
        Me.FiscalizaToolStripMenuItem1.Text = "Fiscaliza"
        Me.NotasEmitidasToolStripMenuItem.Name = "NotasEmitidasToolStripMenuItem"
        Me.NotasEmitidasToolStripMenuItem.Text = "Notas Emitidas"
        Me.EscrituraçõesToolStripMenuItem.Name = "EscrituraçõesToolStripMenuItem"
        Me.EscrituraçõesToolStripMenuItem.Text = "Escriturações"
        Me.DeclaraçãoDeServiçosToolStripMenuItem.Name = "DeclaraçãoDeServiçosToolStripMenuItem"
        Me.DeclaraçãoDeServiçosToolStripMenuItem.Text = "Declaração de Serviços"
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.NotaEletrônicaDeServiçosNOVAVERSÃOToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem53, Me.MovimentaçõesDeNotasToolStripMenuItem, Me.ToolStripMenuItem78, _
            Me.AlteraçãoDeNotasEmitidasToolStripMenuItem, Me.ConsultaNotasEmitidasToolStripMenuItem, _
            Me.ConsultaDeclaraçõesToolStripMenuItem, Me.ConsultaEscrituraçõesToolStripMenuItem, _
            Me.ToolStripMenuItem89, Me.ToolStripMenuItem93, Me.FiscalizaToolStripMenuItem2, _
            Me.EncerrarMovimentoToolStripMenuItem, Me.ToolStripMenuItem88, Me.ToolStripMenuItem58, _
            Me.ExportaçãoPrestadorCNCToolStripMenuItem, Me.ToolStripMenuItem96})
        Me.NotaEletrônicaDeServiçosNOVAVERSÃOToolStripMenuItem.Name = "NotaEletrônicaDeServiçosNOVAVERSÃOToolStripMenuItem"
        Me.NotaEletrônicaDeServiçosNOVAVERSÃOToolStripMenuItem.Text = "Nota Eletrônica de Serviços - Nova Versão"
        Me.ToolStripMenuItem53.Name = "ToolStripMenuItem53"
        Me.ToolStripMenuItem53.Text = "Termo Recebimento Senha"
        Me.MovimentaçõesDeNotasToolStripMenuItem.Name = "MovimentaçõesDeNotasToolStripMenuItem"
        Me.MovimentaçõesDeNotasToolStripMenuItem.Text = "Movimentações de Notas"
        Me.ToolStripMenuItem78.Name = "ToolStripMenuItem78"
        Me.AlteraçãoDeNotasEmitidasToolStripMenuItem.Name = "AlteraçãoDeNotasEmitidasToolStripMenuItem"
        Me.AlteraçãoDeNotasEmitidasToolStripMenuItem.Text = "Alteração de Notas Emitidas"
        Me.ConsultaNotasEmitidasToolStripMenuItem.Name = "ConsultaNotasEmitidasToolStripMenuItem"
        Me.ConsultaNotasEmitidasToolStripMenuItem.Text = "Consulta Notas Emitidas"
        Me.ConsultaDeclaraçõesToolStripMenuItem.Name = "ConsultaDeclaraçõesToolStripMenuItem"
        Me.ConsultaDeclaraçõesToolStripMenuItem.Text = "Consulta Declarações"
        Me.ConsultaEscrituraçõesToolStripMenuItem.Name = "ConsultaEscrituraçõesToolStripMenuItem"
        Me.ConsultaEscrituraçõesToolStripMenuItem.Text = "Consulta Escriturações"
        Me.ToolStripMenuItem89.Name = "ToolStripMenuItem89"
        Me.ToolStripMenuItem93.Name = "ToolStripMenuItem93"
        Me.ToolStripMenuItem93.Text = "Consulta Guias/Boletos"
        Me.FiscalizaToolStripMenuItem2.Name = "FiscalizaToolStripMenuItem2"
        Me.FiscalizaToolStripMenuItem2.Text = "Fiscaliza"
        Me.EncerrarMovimentoToolStripMenuItem.Name = "EncerrarMovimentoToolStripMenuItem"
        Me.EncerrarMovimentoToolStripMenuItem.Text = "Encerrar Movimento"
        Me.ToolStripMenuItem88.Name = "ToolStripMenuItem88"
        Me.ToolStripMenuItem58.Name = "ToolStripMenuItem58"
        Me.ToolStripMenuItem58.Text = "Exportação de Notas"
        Me.ExportaçãoPrestadorCNCToolStripMenuItem.Name = "ExportaçãoPrestadorCNCToolStripMenuItem"
        Me.ExportaçãoPrestadorCNCToolStripMenuItem.Text = "Exportação Prestador CNC"
        Me.ToolStripMenuItem96.Name = "ToolStripMenuItem96"
        Me.ToolStripMenuItem96.Text = "Configuração Nota Nacional"
        Me.RelatóriosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelaçãoDeContribuintesToolStripMenuItem1, Me.RelaçãoDeLogradourosToolStripMenuItem, _
            Me.RelaçãoDeBancosAgênciasToolStripMenuItem, Me.ToolStripMenuItem83, Me.ToolStripMenuItem16, _
            Me.TipoDeIsençõesToolStripMenuItem1, Me.CadastroDeMensagensToolStripMenuItem, _
            Me.ToolStripMenuItem21, Me.ContábilToolStripMenuItem, Me.FinanceiroToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem.Name = "RelatóriosToolStripMenuItem"
        Me.RelatóriosToolStripMenuItem.Text = "Relatórios"
        Me.RelaçãoDeContribuintesToolStripMenuItem1.Name = "RelaçãoDeContribuintesToolStripMenuItem1"
        Me.RelaçãoDeContribuintesToolStripMenuItem1.Text = "Relação de Contribuintes"
        Me.RelaçãoDeLogradourosToolStripMenuItem.Name = "RelaçãoDeLogradourosToolStripMenuItem"
        Me.RelaçãoDeLogradourosToolStripMenuItem.Text = "Relação de Logradouros"
        Me.RelaçãoDeBancosAgênciasToolStripMenuItem.Name = "RelaçãoDeBancosAgênciasToolStripMenuItem"
        Me.RelaçãoDeBancosAgênciasToolStripMenuItem.Text = "Relação de Bancos Agências"
        Me.ToolStripMenuItem83.Name = "ToolStripMenuItem83"
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Text = "Tipos de Arrecadação"
        Me.TipoDeIsençõesToolStripMenuItem1.Name = "TipoDeIsençõesToolStripMenuItem1"
        Me.TipoDeIsençõesToolStripMenuItem1.Text = "Tipo de Isenções"
        Me.CadastroDeMensagensToolStripMenuItem.Name = "CadastroDeMensagensToolStripMenuItem"
        Me.CadastroDeMensagensToolStripMenuItem.Text = "Cadastro de Mensagens"
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ContábilToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlanoDeContasToolStripMenuItem, Me.PlanoLocalToolStripMenuItem, _
            Me.TributosToolStripMenuItem, Me.ToolStripMenuItem26, _
            Me.ResumoContábilSetorContabilidadeToolStripMenuItem, _
            Me.ResumoContábilExportaçãoToolStripMenuItem, _
            Me.InsconsistênciaResumoContábilToolStripMenuItem, _
            Me.ConferênciaRubricaDaReceitaToolStripMenuItem})
        Me.ContábilToolStripMenuItem.Name = "ContábilToolStripMenuItem"
        Me.ContábilToolStripMenuItem.Text = "Contábil"
        Me.PlanoDeContasToolStripMenuItem.Name = "PlanoDeContasToolStripMenuItem"
        Me.PlanoDeContasToolStripMenuItem.Text = "Plano de Contas"
        Me.PlanoLocalToolStripMenuItem.Name = "PlanoLocalToolStripMenuItem"
        Me.PlanoLocalToolStripMenuItem.Text = "Plano Local"
        Me.TributosToolStripMenuItem.Name = "TributosToolStripMenuItem"
        Me.TributosToolStripMenuItem.Text = "Tributos"
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ResumoContábilSetorContabilidadeToolStripMenuItem.Name = "ResumoContábilSetorContabilidadeToolStripMenuItem"
        Me.ResumoContábilSetorContabilidadeToolStripMenuItem.Text = "Resumo Contábil Setor Contabilidade"
        Me.ResumoContábilExportaçãoToolStripMenuItem.Name = "ResumoContábilExportaçãoToolStripMenuItem"
        Me.ResumoContábilExportaçãoToolStripMenuItem.Text = "Resumo Contábil Exportação"
        Me.InsconsistênciaResumoContábilToolStripMenuItem.Name = "InsconsistênciaResumoContábilToolStripMenuItem"
        Me.InsconsistênciaResumoContábilToolStripMenuItem.Text = "Insconsistência Resumo Contábil"
        Me.ConferênciaRubricaDaReceitaToolStripMenuItem.Name = "ConferênciaRubricaDaReceitaToolStripMenuItem"
        Me.ConferênciaRubricaDaReceitaToolStripMenuItem.Text = "Conferência Rubrica da Receita"
        Me.FinanceiroToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RelaçãoDeBaixasToolStripMenuItem, Me.RelaçãoDeBaixasDetalhadoTributosToolStripMenuItem, _
            Me.ToolStripMenuItem49, Me.RelaçãoDePagamentosComDescontosToolStripMenuItem, _
            Me.RelaçãoDePagamentosLançadosNoExercícioToolStripMenuItem, _
            Me.RelaçãoDeLançamentosToolStripMenuItem, Me.FinanceiroPorTributoToolStripMenuItem, _
            Me.ToolStripMenuItem27, Me.EstatisticaToolStripMenuItem, _
            Me.InconsistênciaDeValoresFinanceiroEQToolStripMenuItem})
        Me.FinanceiroToolStripMenuItem.Name = "FinanceiroToolStripMenuItem"
        Me.FinanceiroToolStripMenuItem.Text = "Financeiro"
        Me.RelaçãoDeBaixasToolStripMenuItem.Name = "RelaçãoDeBaixasToolStripMenuItem"
        Me.RelaçãoDeBaixasToolStripMenuItem.Text = "Relação de Baixas"
        Me.RelaçãoDeBaixasDetalhadoTributosToolStripMenuItem.Name = "RelaçãoDeBaixasDetalhadoTributosToolStripMenuItem"
        Me.RelaçãoDeBaixasDetalhadoTributosToolStripMenuItem.Text = "Relação de Baixas Detalhado Tributos"
        Me.ToolStripMenuItem49.Name = "ToolStripMenuItem49"
        Me.RelaçãoDePagamentosComDescontosToolStripMenuItem.Name = "RelaçãoDePagamentosComDescontosToolStripMenuItem"
        Me.RelaçãoDePagamentosComDescontosToolStripMenuItem.Text = "Relação de Pagamentos com Descontos"
        Me.RelaçãoDePagamentosLançadosNoExercícioToolStripMenuItem.Name = "RelaçãoDePagamentosLançadosNoExercícioToolStripMenuItem"
        Me.RelaçãoDePagamentosLançadosNoExercícioToolStripMenuItem.Text = "Relação de Pagamentos Lançados no Exercício"
        Me.RelaçãoDeLançamentosToolStripMenuItem.Name = "RelaçãoDeLançamentosToolStripMenuItem"
        Me.RelaçãoDeLançamentosToolStripMenuItem.Text = "Relação de Lançamentos"
        Me.FinanceiroPorTributoToolStripMenuItem.Name = "FinanceiroPorTributoToolStripMenuItem"
        Me.FinanceiroPorTributoToolStripMenuItem.Text = "Financeiro por Tributo"
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.EstatisticaToolStripMenuItem.Name = "EstatisticaToolStripMenuItem"
        Me.EstatisticaToolStripMenuItem.Text = "Estatistica"
        Me.InconsistênciaDeValoresFinanceiroEQToolStripMenuItem.Name = "InconsistênciaDeValoresFinanceiroEQToolStripMenuItem"
        Me.InconsistênciaDeValoresFinanceiroEQToolStripMenuItem.Text = "Inconsistência de Valores Financeiro EQ"
        Me.UtilitáriosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParâmetrosDeConfiguraçãoInicialToolStripMenuItem, Me.ParâmetrosDoSistemaToolStripMenuItem, _
            Me.ParâmetrosDeAberturaExercícioToolStripMenuItem, _
            Me.PadrãoDeCoresTelaDeConsultaToolStripMenuItem, Me.ToolStripMenuItem28, _
            Me.AlterarUsuárioToolStripMenuItem, Me.ControleDeUsuárioToolStripMenuItem, _
            Me.ControleAcessoGrupoMenuToolStripMenuItem, Me.ToolStripMenuItem94, _
            Me.LogsOperaçõesToolStripMenuItem, Me.ToolStripMenuItem29, _
            Me.AtualizaçãoBancoDeDadosScriptToolStripMenuItem, _
            Me.BackupCópiaDeSegurançaToolStripMenuItem, Me.ComandoSQLToolStripMenuItem, _
            Me.ToolStripMenuItem92, Me.ConversãoToolStripMenuItem, Me.ToolStripMenuItem32, _
            Me.LiberarChaveDeAcessoToolStripMenuItem, Me.VerificaVersãoDoSistemaToolStripMenuItem, _
            Me.ToolStripMenuItem33, Me.EncerrarToolStripMenuItem})
        Me.UtilitáriosToolStripMenuItem.Name = "UtilitáriosToolStripMenuItem"
        Me.UtilitáriosToolStripMenuItem.Text = "Utilitários"
        Me.ParâmetrosDeConfiguraçãoInicialToolStripMenuItem.Name = "ParâmetrosDeConfiguraçãoInicialToolStripMenuItem"
        Me.ParâmetrosDeConfiguraçãoInicialToolStripMenuItem.Text = "Parâmetros de Configuração Inicial"
        Me.ParâmetrosDoSistemaToolStripMenuItem.Name = "ParâmetrosDoSistemaToolStripMenuItem"
        Me.ParâmetrosDoSistemaToolStripMenuItem.Text = "Parâmetros do Sistema"
        Me.ParâmetrosDeAberturaExercícioToolStripMenuItem.Name = "ParâmetrosDeAberturaExercícioToolStripMenuItem"
        Me.ParâmetrosDeAberturaExercícioToolStripMenuItem.Text = "Parâmetros de Abertura Exercício"
        Me.PadrãoDeCoresTelaDeConsultaToolStripMenuItem.Name = "PadrãoDeCoresTelaDeConsultaToolStripMenuItem"
        Me.PadrãoDeCoresTelaDeConsultaToolStripMenuItem.Text = "Padrão de Cores Tela de Consulta"
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.AlterarUsuárioToolStripMenuItem.Name = "AlterarUsuárioToolStripMenuItem"
        Me.AlterarUsuárioToolStripMenuItem.Text = "Alterar Usuário"
        Me.ControleDeUsuárioToolStripMenuItem.Name = "ControleDeUsuárioToolStripMenuItem"
        Me.ControleDeUsuárioToolStripMenuItem.Text = "Controle de Usuário"
        Me.ControleAcessoGrupoMenuToolStripMenuItem.Name = "ControleAcessoGrupoMenuToolStripMenuItem"
        Me.ControleAcessoGrupoMenuToolStripMenuItem.Text = "Controle Acesso Grupo Menu"
        Me.ToolStripMenuItem94.Name = "ToolStripMenuItem94"
        Me.LogsOperaçõesToolStripMenuItem.Name = "LogsOperaçõesToolStripMenuItem"
        Me.LogsOperaçõesToolStripMenuItem.Text = "Logs Operações"
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.AtualizaçãoBancoDeDadosScriptToolStripMenuItem.Name = "AtualizaçãoBancoDeDadosScriptToolStripMenuItem"
        Me.AtualizaçãoBancoDeDadosScriptToolStripMenuItem.Text = "Atualização Banco de Dados Script"
        Me.BackupCópiaDeSegurançaToolStripMenuItem.Name = "BackupCópiaDeSegurançaToolStripMenuItem"
        Me.BackupCópiaDeSegurançaToolStripMenuItem.Text = "Backup Cópia de Segurança"
        Me.ComandoSQLToolStripMenuItem.Name = "ComandoSQLToolStripMenuItem"
        Me.ComandoSQLToolStripMenuItem.Text = "Comando SQL"
        Me.ToolStripMenuItem92.Name = "ToolStripMenuItem92"
        Me.ConversãoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConversãoToolStripMenuItem1, Me.NotaEletrônicaVerLocalToolStripMenuItem})
        Me.ConversãoToolStripMenuItem.Name = "ConversãoToolStripMenuItem"
        Me.ConversãoToolStripMenuItem.Text = "Conversão"
        Me.ConversãoToolStripMenuItem1.Name = "ConversãoToolStripMenuItem1"
        Me.ConversãoToolStripMenuItem1.Text = "Conversão"
        Me.NotaEletrônicaVerLocalToolStripMenuItem.Name = "NotaEletrônicaVerLocalToolStripMenuItem"
        Me.NotaEletrônicaVerLocalToolStripMenuItem.Text = "Nota Eletrônica ver Local"
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.LiberarChaveDeAcessoToolStripMenuItem.Name = "LiberarChaveDeAcessoToolStripMenuItem"
        Me.LiberarChaveDeAcessoToolStripMenuItem.Text = "Liberar Chave de Acesso"
        Me.VerificaVersãoDoSistemaToolStripMenuItem.Name = "VerificaVersãoDoSistemaToolStripMenuItem"
        Me.VerificaVersãoDoSistemaToolStripMenuItem.Text = "Verifica Versão do Sistema"
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.EncerrarToolStripMenuItem.Name = "EncerrarToolStripMenuItem"
        Me.EncerrarToolStripMenuItem.Text = "Encerrar"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.BarraUsuario, Me.BarraEx, Me.BarraExercicio, _
            Me.ToolStripStatusLabel2, Me.BarraAdm, Me.ToolStripStatusLabel3, Me.BarraMovimento, _
            Me.ToolStripStatusLabel5, Me.BarraEncerrado, Me.ToolStripStatusLabel1, Me.BarraDataHora, _
            Me.barraendereco, Me.ToolStripStatusLabel4, Me.BarraVersao})
        Me.StatusStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.TabIndex = 1
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Text = "Usuário:"
        Me.BarraUsuario.Name = "BarraUsuario"
        Me.BarraUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BarraEx.Name = "BarraEx"
        Me.BarraEx.Text = "Exercício:"
        Me.BarraExercicio.Name = "BarraExercicio"
        Me.BarraExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Text = "Entidade:"
        Me.BarraAdm.Name = "BarraAdm"
        Me.BarraAdm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Text = "Movimento:"
        Me.BarraMovimento.Name = "BarraMovimento"
        Me.BarraMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Text = "Encerrado:"
        Me.BarraEncerrado.Name = "BarraEncerrado"
        Me.BarraEncerrado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "Data/Hora:"
        Me.BarraDataHora.Name = "BarraDataHora"
        Me.BarraDataHora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.barraendereco.Name = "barraendereco"
        Me.barraendereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Text = "Versão/Liberado:"
        Me.BarraVersao.Name = "BarraVersao"
        Me.BarraVersao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'icone
        '
        Me.icone.Text = "Arrecadação"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'MdiPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MdiPrincipal"
        Me.Text = "Arrecadação"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
