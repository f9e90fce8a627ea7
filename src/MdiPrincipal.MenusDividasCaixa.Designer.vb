Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents ConsultaGeraçãoBoletimLeituraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConferênciaDeCálculoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmissãoDeCarnêToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelatóriosToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeGuiasEmitidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EmissãoDAMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaDAMEmitidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificaVersãoDoSistemaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertidãoPositivaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaParcelamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConferênciaÍndiceAumentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertidãoDívidaAtivaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GerarExecuçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaImpressãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipoDeCadastroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ServiçosWEBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçõesDosServidoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PainelAdministradorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InclusãoManualNúmeroNotaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioDeLançamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelatórioDeLançamentosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DívidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaImportaçãoDAFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PosiçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GerarNotificaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultarImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaNotificacoesEmitidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimentaçõesEscrituraçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConsultaNossoNúmeroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
