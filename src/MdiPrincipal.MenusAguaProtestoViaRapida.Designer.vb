Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents RelaçaoDeAlvaráEmitidosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DadosImobiliáriosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem71 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ControleDeCorteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GerarNotificaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultaNotificaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatórioDeConferênciaAnormalidadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaixaCertidãoDeDívidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem72 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EncerramentoOSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultasImpressãoOSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutenticarGuiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InclusãoDeCustasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem73 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem74 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConsultaProcessosCustasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem75 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImpressãoTérmicaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeraçãoDoArquivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportaçãoDoArquivoRetornoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem76 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportaçãoDeLeituraToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PermissãoAcessoAoContribuinteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViaRapidaEmpresaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportaçãoDeCadastrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem60 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelatórioDeImportaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelatóriosToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AprovaçãoDeCadastrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiscalizaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiscalizaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem78 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PadrãoDeCoresTelaDeConsultaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GerarArquivoDeRemessaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelamentoDesistênciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportaçãoDeRetornoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem79 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LogDeImportaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçãoDébitoECréditoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem81 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OutrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
