''' <summary>
''' Menu routines and handlers of active debt: inclusion, cancellation,
''' the debt book, certificates and their reports. Each opens its screen as an MDI child; the
''' screens' data classes write into the forms' default instances, so the default instance is the
''' one shown.
''' </summary>
Partial Class MdiPrincipal

    Public Sub Inclusao_Divida()
        Abrir(FrmInclusao_Divida)
    End Sub

    Public Sub Rel_InclusaoDivida()
        Abrir(FrmRelInclusaoDivida)
    End Sub

    Public Sub CancelamentoParametros()
        Abrir(FrmCancelamentoParametros)
    End Sub

    Public Sub ExclusaoDivida()
        Abrir(FrmExclusaoDivida)
    End Sub

    Public Sub RelCancelamentos()
        Abrir(FrmRelCancelamento_Debitos)
    End Sub

    ''' <summary>The debt position; the menu entries that preset its type set CmbTipo afterwards.</summary>
    Public Sub PosicaoDivida()
        Abrir(FrmPosicaoDivida)
    End Sub

    Public Sub GuiaPagamento()
        Abrir(FrmGuiaPagamento)
    End Sub

    Public Sub LivroDividaParametro()
        Abrir(FrmLivroDividaParametro)
    End Sub

    Public Sub ExecucaoLivroFolha()
        Abrir(FrmExecucao_LivroFolha)
    End Sub

    Public Sub ExportaLivroDividaTXT()
        Abrir(FrmExportaLivroDividaTxt)
    End Sub

    Public Sub ReemissaoCDA()
        Abrir(FrmReemissaoCDA)
    End Sub

    Public Sub ExecucaoAlteracaoDivida()
        Abrir(FrmExecucao_AlteracaoDivida)
    End Sub

    Public Sub RelCertidoesDivAt()
        Abrir(FrmRelCertidoesDivAt)
    End Sub

    ''' <summary>The certificate movement screen, headed "MOVIMENTAÇÃO DE CDA".</summary>
    Public Sub MovimentacaoCDA()
        Abrir(FrmExecucaoBaixaParcial)
    End Sub

    Private Sub CadastroDeMotivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeMotivoToolStripMenuItem.Click
        Abrir(FrmMotivo_Cancelamento)
    End Sub

    Private Sub CancelarDívidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelarDívidaToolStripMenuItem.Click
        Abrir(FrmCancelamento_Divida)
    End Sub

    Private Sub ExtornoDeCancelamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtornoDeCancelamentoToolStripMenuItem.Click
        Abrir(FrmExtorno_Cancelamento)
    End Sub

    Private Sub EmissãoDeGuiasParaPagamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDeGuiasParaPagamentoToolStripMenuItem.Click
        GuiaPagamento()
    End Sub

    Private Sub ConsultaImpressãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaImpressãoToolStripMenuItem.Click
        Abrir(FrmConsultaCertidaoDivida)
    End Sub

    ''' <summary>The unfiltered debt position: the type is free again after a preset entry.</summary>
    Private Sub PosiçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PosiçãoToolStripMenuItem.Click
        PosicaoDivida()
        FrmPosicaoDivida.CmbTipo.Enabled = True
    End Sub

    Private Sub GeraçãoLivroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoLivroToolStripMenuItem.Click
        Abrir(FrmLivroDivida)
    End Sub

    Private Sub ImpressãoLivroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpressãoLivroToolStripMenuItem.Click
        Abrir(FrmRelLivroDivida)
    End Sub

    Private Sub ExtornarGeraçãoDoLivroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtornarGeraçãoDoLivroToolStripMenuItem.Click
        Abrir(FrmLivroDividaExtorno)
    End Sub

    Private Sub PagamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PagamentosToolStripMenuItem.Click
        Abrir(FrmRelResumoDivida)
    End Sub

End Class
