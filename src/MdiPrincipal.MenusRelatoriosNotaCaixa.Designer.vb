Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents BaixaManualDeDividaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExclusãoDeBaixaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinanceiraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaixaManualDAMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaGeralDeValoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParcelamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParcelamentoDeDébitosInscritoEmDívidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExclusãoDeParcelamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DébitoAutomáticoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EncerrarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NotaEletrônicaDeServiçosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeraçãoDeSenhaParaInternetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçõesDoServidorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListaDeBloqueioAcessoWEBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MovimentaçõesDeNotasEmitidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UtilitáriosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParâmetrosDeConfiguraçãoInicialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FechamentoMensalGeraçãoDeBoletoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatóriosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeContribuintesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ParâmetrosDoSistemaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeLogradourosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaçãoDeBancosAgênciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipoDeIsençõesToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents CadastroDeMensagensToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContábilToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PlanoDeContasToolStripMenuItem As ToolStripMenuItem
End Class
