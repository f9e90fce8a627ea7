''' <summary>
''' The main window's Fiscal menu (ISSQN, fees and licences): the routines its handlers call and the
''' handlers of the items that had none. Each opens its screen as a child of the main window. The
''' screens' data classes fill the forms' default instances, so those are the ones shown.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' Passes the form's default instance rather than a new one, so choosing the item while the
    ''' screen is open brings that same window forward instead of opening a second copy.
    ''' </summary>
    Sub CNAE()
        Abrir(FrmCNAE)
    End Sub

    Sub FiscalArea()
        Abrir(FrmFiscalValorArea)
    End Sub

    Sub FiscalGrupoItem()
        Abrir(FrmFiscalGrupoItem)
    End Sub

    Sub FiscalItemServico()
        Abrir(FrmFiscalItemServico)
    End Sub

    Sub FiscalTipoDocumento()
        Abrir(FrmFiscalTipoDocumento)
    End Sub

    Sub FiscalDocumentosAlvara()
        Abrir(FrmFiscalDocumentosAlvara)
    End Sub

    Sub FiscalGeracaoAlvara()
        Abrir(FrmFiscalGeracaoAlvara)
    End Sub

    Sub FiscalImpressaoAlvara()
        Abrir(FrmFiscalImpressaoAlvara)
    End Sub

    ''' <summary>
    ''' The routine's name must differ from the form's: if it were also FrmFiscalResponsavelAlvara,
    ''' the bare name inside this class would resolve to the routine itself, not to the form's
    ''' default instance.
    ''' </summary>
    Sub FrmFiscalResponsavelAlvara1()
        Abrir(FrmFiscalResponsavelAlvara)
    End Sub

    Sub ConsultaTipoCadFiscal()
        Abrir(FrmConsultaTipoCadastro)
    End Sub

    Sub FiscalRelFinanceiro()
        Abrir(FrmFiscalRelFinanceiro)
    End Sub

    Sub RelCadFiscalAberturaCancelamento()
        Abrir(FrmRelCadastroFiscalAbertura)
    End Sub

    Sub RelItensdeCobranca()
        Abrir(FrmRelItensCobranca_ISS)
    End Sub

    Sub RelAlvarasEmitidos()
        Abrir(FrmRelAlvarasEmitidos)
    End Sub

    Sub RelRecebimentoAlvara()
        Abrir(FrmRelRecebimentoAlvara)
    End Sub

    ''' <summary>
    ''' The handlers below open their screens directly, with no separate routine for other code to
    ''' call.
    ''' </summary>
    Private Sub TipoDeCadastroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeCadastroToolStripMenuItem.Click
        Abrir(FrmFiscalTipoCadastro)
    End Sub

    Private Sub CadatroDeEscritóriosResponsáveisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadatroDeEscritóriosResponsáveisToolStripMenuItem.Click
        Abrir(FrmEscritorio_Fiscal)
    End Sub

    ''' <summary>
    ''' This is the Fiscal menu's item; the IPTU parameters and the Fiscal reports have their own,
    ''' suffixed 1 and 2.
    ''' </summary>
    Private Sub ItensDeCobrançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ItensDeCobrançaToolStripMenuItem.Click
        Abrir(FrmItens_Fiscal)
    End Sub

    Private Sub BaseDeCobrançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BaseDeCobrançaToolStripMenuItem.Click
        Abrir(FrmBaseTab_Fiscal)
    End Sub

    ''' <summary>
    ''' Fiscal &gt; Cálculos &gt; Cálculo; the suffixed CálculoToolStripMenuItem1 belongs to the
    ''' IPTU menu.
    ''' </summary>
    Private Sub CálculoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CálculoToolStripMenuItem.Click
        Abrir(FrmCalculoIssTx)
    End Sub

    ''' <summary>
    ''' The unsuffixed item is the Fiscal one; suffix 1 is IPTU's and suffix 2 is the Água menu's.
    ''' </summary>
    Private Sub ConferênciaDeCálculoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConferênciaDeCálculoToolStripMenuItem.Click
        Abrir(FrmRelConferenciaISSTX)
    End Sub

    Private Sub ImpressãoDeCarnêToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpressãoDeCarnêToolStripMenuItem.Click
        Abrir(FrmImpressaoIssTx)
    End Sub

    ''' <summary>
    ''' Suffix 1 is the Fiscal reports item; the unsuffixed one sits under IPTU's calculations.
    ''' </summary>
    Private Sub RelatórioDeLançamentosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RelatórioDeLançamentosToolStripMenuItem1.Click
        Abrir(FrmRolLancamentoIsstx)
    End Sub

    Private Sub EmissãoDeAlvaráToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDeAlvaráToolStripMenuItem.Click
        Abrir(FrmFiscalAlvara)
    End Sub

    ''' <summary>
    ''' Fiscal &gt; Relatórios &gt; Cadastros, not the top-level Cadastros menu, which is the
    ''' unsuffixed item.
    ''' </summary>
    Private Sub CadastrosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CadastrosToolStripMenuItem1.Click
        Abrir(FrmRelCadastroFiscal)
    End Sub

End Class
