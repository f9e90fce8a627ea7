Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents LivroDívidaAtivaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeraçãoLivroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpressãoLivroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtornarGeraçãoDoLivroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConversãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InconsistênciaDeValoresFinanceiroEQToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertidãoNegativaVáriosCadastrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PagamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstatisticaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeraçãoDeArquivoImpressãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaParcelamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FinanceiroPorTributoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelatóriosToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipoDeConstruçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuadrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadoDeConservaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtornoDeFechamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelarExecuçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InclusãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotasEmitidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EscrituraçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeclaraçãoDeServiçosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaLançamentosTributosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultasToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsumoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InclusãoDeReceitasDiretasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaMaioresDevedoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComandoSQLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçãoAutenticadoraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CaixaRecebimentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TermoRecebimentoSenhaToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstornoReceitasContabilidadeToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem37 As Windows.Forms.ToolStripSeparator
    Friend WithEvents EscrituraçãoDeNotasToolStripMenuItem As Windows.Forms.ToolStripMenuItem
End Class
