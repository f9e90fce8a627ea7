Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents AlterarUsuárioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TítulosCobrançaCNAB240ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeImoveisPredialIntervaloConstruçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaTipoCadastroEmpresaPrestadoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroSeçãoFaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeçãoFaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BarraVersao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents icone As System.Windows.Forms.NotifyIcon
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConferênciaDeCálculoToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioDeConferênciaCálculoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelatóriosToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeCancelamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelamentoDeDívidaAtivaCanceladasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem55 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelamentoDeDívidaAtivaPagamentoMenorQueODébitoOriginalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InscriçõesDeDébitosLançamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDePagamentosComDescontosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDePagamentosLançadosNoExercícioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeLançamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioDeRecebimentoDeAlvaráToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem56 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem57 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DuplicarCadastroImobiliárioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeProcessosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem58 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesmembramentoDeTributosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem59 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConsultaTransferênciaDeProprietárioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeBaixasDetalhadoTributosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControleDeUsuárioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControleAcessoGrupoMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProtestarTítulosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlteraçãoDeValoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlteraçãoDeValoresToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioToolStripMenuItem1 As ToolStripMenuItem
End Class
