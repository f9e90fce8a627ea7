''' <summary>
''' The main window's Fiscal menu (ISSQN, fees and licences): the routines its handlers call and the
''' handlers of the items that had none. Each opens its screen as a child of the main window. The
''' screens' data classes fill the forms' default instances, so those are the ones shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirFisc(ByVal tela As Form)
        tela.MdiParent = Me
        tela.Show()
        tela.BringToFront()
    End Sub

    Sub CNAE()
        AbrirFisc(FrmCNAE)
    End Sub

    Sub FiscalArea()
        AbrirFisc(FrmFiscalValorArea)
    End Sub

    Sub FiscalGrupoItem()
        AbrirFisc(FrmFiscalGrupoItem)
    End Sub

    Sub FiscalItemServico()
        AbrirFisc(FrmFiscalItemServico)
    End Sub

    Sub FiscalTipoDocumento()
        AbrirFisc(FrmFiscalTipoDocumento)
    End Sub

    Sub FiscalDocumentosAlvara()
        AbrirFisc(FrmFiscalDocumentosAlvara)
    End Sub

    Sub FiscalGeracaoAlvara()
        AbrirFisc(FrmFiscalGeracaoAlvara)
    End Sub

    Sub FiscalImpressaoAlvara()
        AbrirFisc(FrmFiscalImpressaoAlvara)
    End Sub

    Sub FrmFiscalResponsavelAlvara1()
        AbrirFisc(FrmFiscalResponsavelAlvara)
    End Sub

    Sub ConsultaTipoCadFiscal()
        AbrirFisc(FrmConsultaTipoCadastro)
    End Sub

    Sub FiscalRelFinanceiro()
        AbrirFisc(FrmFiscalRelFinanceiro)
    End Sub

    Sub RelCadFiscalAberturaCancelamento()
        AbrirFisc(FrmRelCadastroFiscalAbertura)
    End Sub

    Sub RelItensdeCobranca()
        AbrirFisc(FrmRelItensCobranca_ISS)
    End Sub

    Sub RelAlvarasEmitidos()
        AbrirFisc(FrmRelAlvarasEmitidos)
    End Sub

    Sub RelRecebimentoAlvara()
        AbrirFisc(FrmRelRecebimentoAlvara)
    End Sub

    Private Sub TipoDeCadastroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeCadastroToolStripMenuItem.Click
        AbrirFisc(FrmFiscalTipoCadastro)
    End Sub

    Private Sub CadatroDeEscritóriosResponsáveisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadatroDeEscritóriosResponsáveisToolStripMenuItem.Click
        AbrirFisc(FrmEscritorio_Fiscal)
    End Sub

    Private Sub ItensDeCobrançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ItensDeCobrançaToolStripMenuItem.Click
        AbrirFisc(FrmItens_Fiscal)
    End Sub

    Private Sub BaseDeCobrançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BaseDeCobrançaToolStripMenuItem.Click
        AbrirFisc(FrmBaseTab_Fiscal)
    End Sub

    Private Sub CálculoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CálculoToolStripMenuItem.Click
        AbrirFisc(FrmCalculoIssTx)
    End Sub

    Private Sub ConferênciaDeCálculoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConferênciaDeCálculoToolStripMenuItem.Click
        AbrirFisc(FrmRelConferenciaISSTX)
    End Sub

    Private Sub ImpressãoDeCarnêToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpressãoDeCarnêToolStripMenuItem.Click
        AbrirFisc(FrmImpressaoIssTx)
    End Sub

    Private Sub RelatórioDeLançamentosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RelatórioDeLançamentosToolStripMenuItem1.Click
        AbrirFisc(FrmRolLancamentoIsstx)
    End Sub

    Private Sub EmissãoDeAlvaráToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDeAlvaráToolStripMenuItem.Click
        AbrirFisc(FrmFiscalAlvara)
    End Sub

    Private Sub CadastrosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CadastrosToolStripMenuItem1.Click
        AbrirFisc(FrmRelCadastroFiscal)
    End Sub

End Class
