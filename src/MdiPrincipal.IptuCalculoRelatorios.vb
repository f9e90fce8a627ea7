''' <summary>
''' Menu routines and handlers of the IPTU calculation, carnês and reports, ITBI and the rural
''' roads. Each opens its screen as an MDI child; the screens' data classes write into
''' the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>The rural property register (FrmMenu's road picture and TCEM > Cadastro Propriedade).</summary>
    Public Sub Cadastro_Estrada()
        ' Passes FrmCadastro_Estrada by its type name, which in Visual Basic means the form's
        ' default instance. Every call therefore reaches the same form object until it is closed
        ' and disposed, and the next call then gets a new one. The CadastroPropriedade handler
        ' reuses this routine rather than calling Abrir itself.
        Abrir(FrmCadastro_Estrada)
    End Sub

    ''' <summary>
    ''' The routines declared Public can be called from outside MdiPrincipal, so a screen can open
    ''' without its menu item being clicked. FrmEstatistica is the IPTU statistics screen, distinct
    ''' from FrmRelEstatisticaFinanceira in the report routines.
    ''' </summary>
    Public Sub EstatisticaIptu()
        Abrir(FrmEstatistica)
    End Sub

    Public Sub ImpressaoArq()
        Abrir(FrmImpressaoArq)
    End Sub

    ''' <summary>
    ''' The routine and the form have different names, so searching the code for either one finds
    ''' only its own side.
    ''' </summary>
    Public Sub NaoDevedoresIptu()
        Abrir(FrmIptuRelQuitesDebitos)
    End Sub

    Public Sub RelCadastroImobiliarioBairro()
        Abrir(FrmRelCadastroImobiliarioBairro)
    End Sub

    Public Sub RelCadastroImobiliarioInformacoes()
        Abrir(FrmRelCadastroImobiliario_Informacoes)
    End Sub

    Public Sub RelImobiliarioIsentos()
        Abrir(FrmRelImobiliarioIsentos)
    End Sub

    ''' <summary>
    ''' FrmRelCadastroImobiliarioQuadra is a different form from frmRelQuadraIPTU, which the Quadras
    ''' menu item opens. A change to one block report does not reach the other.
    ''' </summary>
    Public Sub RelImobiliarioQuadra()
        Abrir(FrmRelCadastroImobiliarioQuadra)
    End Sub

    Public Sub RelImoveisMetros()
        Abrir(FrmRelImovelMetros)
    End Sub

    Public Sub RelIptuSecao()
        Abrir(FrmRelIptuSecao)
    End Sub

    Public Sub RelItbi()
        Abrir(FrmRelITBI)
    End Sub

    Public Sub RelSubpontosIPTU()
        Abrir(FrmRelIptuSubpontos)
    End Sub

    Public Sub RelTransfProprietario()
        Abrir(FrmRelTransfProprietario)
    End Sub

    ''' <summary>
    ''' The handlers take sender and e only to match the Click event signature; neither is read. The
    ''' same form opens whichever item raised the event.
    ''' </summary>
    Private Sub CálculoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CálculoToolStripMenuItem1.Click
        Abrir(FrmCalculoIptu)
    End Sub

    Private Sub ConferênciaDeCálculoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ConferênciaDeCálculoToolStripMenuItem1.Click
        Abrir(frmRelCalculoIPTU)
    End Sub

    Private Sub EmissãoDeCarnêToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDeCarnêToolStripMenuItem.Click
        Abrir(FrmImpressaoIptu)
    End Sub

    Private Sub ConferênciaÍndiceAumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConferênciaÍndiceAumentoToolStripMenuItem.Click
        Abrir(FrmIndiceAumento)
    End Sub

    Private Sub RelatórioDeLançamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeLançamentosToolStripMenuItem.Click
        Abrir(FrmRolLancamento)
    End Sub

    Private Sub SetorToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SetorToolStripMenuItem1.Click
        Abrir(frmRelSetorIPTU)
    End Sub

    Private Sub TipoDeConstruçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeConstruçãoToolStripMenuItem.Click
        Abrir(frmRelTipoConstrucaoIPTU)
    End Sub

    Private Sub QuadrasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuadrasToolStripMenuItem.Click
        Abrir(frmRelQuadraIPTU)
    End Sub

    Private Sub EstadoDeConservaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDeConservaçãoToolStripMenuItem.Click
        Abrir(frmRelEstadoConservacaoIPTU)
    End Sub

    ''' <summary>
    ''' CadastrosToolStripMenuItem2 and CadastrosToolStripMenuItem3 differ only in their numeric
    ''' suffix. This one opens FrmRelCadastroImobiliario, the other FrmRelCadastroEstradas, so check
    ''' the suffix before editing either.
    ''' </summary>
    Private Sub CadastrosToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles CadastrosToolStripMenuItem2.Click
        Abrir(FrmRelCadastroImobiliario)
    End Sub

    Private Sub CadastroDeCartórioDeRegistroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeCartórioDeRegistroToolStripMenuItem.Click
        Abrir(FrmCartorio)
    End Sub

    Private Sub CadastroPropriedadeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroPropriedadeToolStripMenuItem.Click
        ' Goes through Cadastro_Estrada instead of Abrir. A change to how the rural register opens
        ' then needs to be made only in that routine.
        Cadastro_Estrada()
    End Sub

    Private Sub BaseDeCobrançaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BaseDeCobrançaToolStripMenuItem1.Click
        Abrir(FrmValorBase_Estrada)
    End Sub

    Private Sub CadastrosToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles CadastrosToolStripMenuItem3.Click
        Abrir(FrmRelCadastroEstradas)
    End Sub

End Class
