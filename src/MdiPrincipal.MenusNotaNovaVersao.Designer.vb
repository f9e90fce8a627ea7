Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents ConsultaNotasEmitidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem89 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelatoriosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParcelamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem90 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem91 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CertidãoDePagamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaDeclaraçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaEscrituraçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContribuinteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioDeNãoDevedoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AtualizarExpedienteTabelaCobrançaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DadosEstatísticoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportaçãoDeCadastrosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstornoDeParcelamentoEmMassaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarRetornoRemessaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeraçãoURLPIXAPIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportarLivroParaTXTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem92 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsconsistênciaResumoContábilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransmissãoWEBServiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AtualizaçãoDeEndereçosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem93 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManutençãoDeLogradouroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViaRapidaAPIImportaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçõesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProtocolosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem94 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TransmissãoCancelamentoWebServiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem95 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AberturaOrdemServiçoOSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaRelatórioOSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EncerramentoOSToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimentaçõesDeNotasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportaçãoPrestadorCNCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem96 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutrasInformaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
