Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CálculoMensalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TipoDoImóvelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItensDeCobrançaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaseDeCobrançaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MensagensPadrãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadatroDeEscritóriosResponsáveisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroFiscalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParâmetrosDeCálculoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroDeSetorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroTipoDeConstruçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroDeQuadrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroEstadoDeConservaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CadastroImobiliárioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroDePontosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroDeSubPontosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItensDeCobrançaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroPropriedadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaseDeCobrançaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmissãoDeReceitasDiversasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ITBIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroDeCartórioDeRegistroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroNaturezaDeTransaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmissãoDeGuiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManutençãoFinanceiraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InclusãoDeDívidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelamentoDeDívidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroDeMotivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelarDívidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimentoCaixaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AberturaDeMovimentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BarraMovimento As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BarraEncerrado As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FechamentoCaixaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtornoDeCancelamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaixaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
