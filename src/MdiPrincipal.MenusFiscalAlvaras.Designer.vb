Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents EquiparaçãoDeCadastrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaOperaçõesDébitoECréditoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsumoMensalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsumoLançamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstatísticasDeRecebimentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeCadastrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem82 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem83 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EmissõesCertidãoDANotificaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParâmetrosDeIsençãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtratoDeLançamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportaçãoDeCadastrosRedeSimToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItensFiscalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrupoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubGrupoItensFiscalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotaEletrônicaVerLocalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertidõesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InclusãoDébitoCrédioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioDeExclusãoDeBaixasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioDeAutenticaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotaEletrônicaDeServiçosNOVAVERSÃOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlteraçãoDeNotasEmitidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiscalizaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioFinanceiroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SimulaçãoDeValoresAtualizaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaMaioresPagadoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EncerrarMovimentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimentaçãoCDAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumoContábilExportaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem84 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TipoDeDocumentoAlvaráToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem85 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ControleDeDocumentosAlvaráToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem86 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem87 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstornoDeParcelamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem88 As System.Windows.Forms.ToolStripSeparator
End Class
