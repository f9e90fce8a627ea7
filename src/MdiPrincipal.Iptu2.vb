''' <summary>
''' Menu routines and handlers of the IPTU calculation, carnês and reports, ITBI and the rural
''' roads (part IPTU-2). Each opens its screen as an MDI child; the screens' data classes write into
''' the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirIptu2(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    ''' <summary>The rural property register (FrmMenu's road picture and TCEM > Cadastro Propriedade).</summary>
    Public Sub Cadastro_Estrada()
        AbrirIptu2(FrmCadastro_Estrada)
    End Sub

    Public Sub EstatisticaIptu()
        AbrirIptu2(FrmEstatistica)
    End Sub

    Public Sub ImpressaoArq()
        AbrirIptu2(FrmImpressaoArq)
    End Sub

    Public Sub NaoDevedoresIptu()
        AbrirIptu2(FrmIptuRelQuitesDebitos)
    End Sub

    Public Sub RelCadastroImobiliarioBairro()
        AbrirIptu2(FrmRelCadastroImobiliarioBairro)
    End Sub

    Public Sub RelCadastroImobiliarioInformacoes()
        AbrirIptu2(FrmRelCadastroImobiliario_Informacoes)
    End Sub

    Public Sub RelImobiliarioIsentos()
        AbrirIptu2(FrmRelImobiliarioIsentos)
    End Sub

    Public Sub RelImobiliarioQuadra()
        AbrirIptu2(FrmRelCadastroImobiliarioQuadra)
    End Sub

    Public Sub RelImoveisMetros()
        AbrirIptu2(FrmRelImovelMetros)
    End Sub

    Public Sub RelIptuSecao()
        AbrirIptu2(FrmRelIptuSecao)
    End Sub

    Public Sub RelItbi()
        AbrirIptu2(FrmRelITBI)
    End Sub

    Public Sub RelSubpontosIPTU()
        AbrirIptu2(FrmRelIptuSubpontos)
    End Sub

    Public Sub RelTransfProprietario()
        AbrirIptu2(FrmRelTransfProprietario)
    End Sub

    Private Sub CálculoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CálculoToolStripMenuItem1.Click
        AbrirIptu2(FrmCalculoIptu)
    End Sub

    Private Sub ConferênciaDeCálculoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ConferênciaDeCálculoToolStripMenuItem1.Click
        AbrirIptu2(frmRelCalculoIPTU)
    End Sub

    Private Sub EmissãoDeCarnêToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDeCarnêToolStripMenuItem.Click
        AbrirIptu2(FrmImpressaoIptu)
    End Sub

    Private Sub ConferênciaÍndiceAumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConferênciaÍndiceAumentoToolStripMenuItem.Click
        AbrirIptu2(FrmIndiceAumento)
    End Sub

    Private Sub RelatórioDeLançamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeLançamentosToolStripMenuItem.Click
        AbrirIptu2(FrmRolLancamento)
    End Sub

    Private Sub SetorToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SetorToolStripMenuItem1.Click
        AbrirIptu2(frmRelSetorIPTU)
    End Sub

    Private Sub TipoDeConstruçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeConstruçãoToolStripMenuItem.Click
        AbrirIptu2(frmRelTipoConstrucaoIPTU)
    End Sub

    Private Sub QuadrasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuadrasToolStripMenuItem.Click
        AbrirIptu2(frmRelQuadraIPTU)
    End Sub

    Private Sub EstadoDeConservaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDeConservaçãoToolStripMenuItem.Click
        AbrirIptu2(frmRelEstadoConservacaoIPTU)
    End Sub

    Private Sub CadastrosToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles CadastrosToolStripMenuItem2.Click
        AbrirIptu2(FrmRelCadastroImobiliario)
    End Sub

    Private Sub CadastroDeCartórioDeRegistroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeCartórioDeRegistroToolStripMenuItem.Click
        AbrirIptu2(FrmCartorio)
    End Sub

    Private Sub CadastroPropriedadeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroPropriedadeToolStripMenuItem.Click
        Cadastro_Estrada()
    End Sub

    Private Sub BaseDeCobrançaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BaseDeCobrançaToolStripMenuItem1.Click
        AbrirIptu2(FrmValorBase_Estrada)
    End Sub

    Private Sub CadastrosToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles CadastrosToolStripMenuItem3.Click
        AbrirIptu2(FrmRelCadastroEstradas)
    End Sub

End Class
