''' <summary>
''' Menu routines and handlers of active debt, first half (part DA-1): inclusion, cancellation,
''' the debt book, certificates and their reports. Each opens its screen as an MDI child; the
''' screens' data classes write into the forms' default instances, so the default instance is the
''' one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirDa1(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub Inclusao_Divida()
        AbrirDa1(FrmInclusao_Divida)
    End Sub

    Public Sub Rel_InclusaoDivida()
        AbrirDa1(FrmRelInclusaoDivida)
    End Sub

    Public Sub CancelamentoParametros()
        AbrirDa1(FrmCancelamentoParametros)
    End Sub

    Public Sub ExclusaoDivida()
        AbrirDa1(FrmExclusaoDivida)
    End Sub

    Public Sub RelCancelamentos()
        AbrirDa1(FrmRelCancelamento_Debitos)
    End Sub

    ''' <summary>The debt position; the menu entries that preset its type set CmbTipo afterwards.</summary>
    Public Sub PosicaoDivida()
        AbrirDa1(FrmPosicaoDivida)
    End Sub

    Public Sub GuiaPagamento()
        AbrirDa1(FrmGuiaPagamento)
    End Sub

    Public Sub LivroDividaParametro()
        AbrirDa1(FrmLivroDividaParametro)
    End Sub

    Public Sub ExecucaoLivroFolha()
        AbrirDa1(FrmExecucao_LivroFolha)
    End Sub

    Public Sub ExportaLivroDividaTXT()
        AbrirDa1(FrmExportaLivroDividaTxt)
    End Sub

    Public Sub ReemissaoCDA()
        AbrirDa1(FrmReemissaoCDA)
    End Sub

    Public Sub ExecucaoAlteracaoDivida()
        AbrirDa1(FrmExecucao_AlteracaoDivida)
    End Sub

    Public Sub RelCertidoesDivAt()
        AbrirDa1(FrmRelCertidoesDivAt)
    End Sub

    ''' <summary>The certificate movement screen, headed "MOVIMENTAÇÃO DE CDA".</summary>
    Public Sub MovimentacaoCDA()
        AbrirDa1(FrmExecucaoBaixaParcial)
    End Sub

    Private Sub CadastroDeMotivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeMotivoToolStripMenuItem.Click
        AbrirDa1(FrmMotivo_Cancelamento)
    End Sub

    Private Sub CancelarDívidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelarDívidaToolStripMenuItem.Click
        AbrirDa1(FrmCancelamento_Divida)
    End Sub

    Private Sub ExtornoDeCancelamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtornoDeCancelamentoToolStripMenuItem.Click
        AbrirDa1(FrmExtorno_Cancelamento)
    End Sub

    Private Sub EmissãoDeGuiasParaPagamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDeGuiasParaPagamentoToolStripMenuItem.Click
        GuiaPagamento()
    End Sub

    Private Sub ConsultaImpressãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaImpressãoToolStripMenuItem.Click
        AbrirDa1(FrmConsultaCertidaoDivida)
    End Sub

    ''' <summary>The unfiltered debt position: the type is free again after a preset entry.</summary>
    Private Sub PosiçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PosiçãoToolStripMenuItem.Click
        PosicaoDivida()
        FrmPosicaoDivida.CmbTipo.Enabled = True
    End Sub

    Private Sub GeraçãoLivroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoLivroToolStripMenuItem.Click
        AbrirDa1(FrmLivroDivida)
    End Sub

    Private Sub ImpressãoLivroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpressãoLivroToolStripMenuItem.Click
        AbrirDa1(FrmRelLivroDivida)
    End Sub

    Private Sub ExtornarGeraçãoDoLivroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtornarGeraçãoDoLivroToolStripMenuItem.Click
        AbrirDa1(FrmLivroDividaExtorno)
    End Sub

    Private Sub PagamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PagamentosToolStripMenuItem.Click
        AbrirDa1(FrmRelResumoDivida)
    End Sub

End Class
