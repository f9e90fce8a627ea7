Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents AtualizaçãoBancoDeDadosScriptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AprovaçãoDeCadadastroContribuinteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AberturaOSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlteraçãoDeLeituraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InconsistenciaDeLeituraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem61 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem62 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfiguraçãoDeParâmetrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem63 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CadastramentoCNAEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem64 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfiguraçãoMargensImpressãoContaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem65 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents NotificaçãoAvisosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeraNotificaçãoAvisosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpressãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem66 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BackupCópiaDeSegurançaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReemissãoCDAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstatisticaDeConsumoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnáliseDeTratamentoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AtualizaçãoDeContribuinteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItensDeCobrançaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatóriosToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsumoMinimoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsumoEmExcessoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabelaCódigoDeCobrançaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatóriosToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferênciaDeProprietárioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComprovanteDeInscriçãoMunicipalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem67 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VencimentosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultarAlteraçãoDeCadastroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AtualizaçãoCDAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem68 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PontosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubPontosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoriaDeConsumoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem69 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem70 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RotaDeLeituraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
