Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CadastrosQuadrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaBoletosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelatóriosToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeGuiasEmitidasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelarDívidaMontanteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AtualizarLivroFolhaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConversãoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValorAreaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConferênciaRubricaDaReceitaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GeraçãoDeArquivoParaImpressãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioAberturasCancelamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SolicitaçõesDeFechamentoISSWEBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CertidãoAtualizaçãoDeEndereçoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExclusãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EstatísticasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaDeMovimentaçõesDeclaraçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeDevedoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SincronizarPagamentosWEBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertidãoDeValorVenalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertidãoDeValorVenalIPTUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpressãoDeCertidõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastrosBairrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroResponsávelEmissãoAprovaçãoAlvaráToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem51 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AberturaProcessoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorpoDoTextoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RequerimentoIsençãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelaçãoDeIsentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
