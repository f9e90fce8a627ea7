''' <summary>
''' Menu routines and handlers of the general registers and tables. Each opens its
''' screen as an MDI child; the screens' data classes write into the forms' default instances, so
''' the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' CorpoDoTextoToolStripMenuItem_Click and Button1_Click_1 in MdiPrincipal.EventosMenu.vb both
    ''' call this routine, so they open the same editor screen.
    ''' </summary>
    Public Sub EditorCorpoTexto()
        Abrir(FrmEditorCorpoTexto)
    End Sub

    ''' <summary>
    ''' Reached from the Equiparação de Cadastros entry. The form it opens is
    ''' FrmEquiparacaoEndereco, whose name does not follow the menu's.
    ''' </summary>
    Public Sub Equiparacao_Endereco()
        Abrir(FrmEquiparacaoEndereco)
    End Sub

    ''' <summary>
    ''' The handlers from here on call Abrir directly, and no named routine in the document opens
    ''' these tables.
    ''' </summary>
    Private Sub CadastroBancárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroBancárioToolStripMenuItem.Click
        Abrir(FrmCadBanc)
    End Sub

    Private Sub TipoDeArrecadaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeArrecadaçãoToolStripMenuItem.Click
        Abrir(FrmTipoArrecadacao)
    End Sub

    Private Sub SistemasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SistemasToolStripMenuItem.Click
        Abrir(FrmSistema)
    End Sub

    Private Sub TipoDeIsençõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeIsençõesToolStripMenuItem.Click
        Abrir(FrmTipoIsencao)
    End Sub

    Private Sub VencimentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VencimentosToolStripMenuItem.Click
        Abrir(FrmVencimento)
    End Sub

    ''' <summary>
    ''' Two index tables sit side by side: this entry opens FrmUfm, while FToolStripMenuItem, whose
    ''' item name is just F, opens FrmIndice.
    ''' </summary>
    Private Sub IndiceMunicípioUFMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IndiceMunicípioUFMToolStripMenuItem.Click
        Abrir(FrmUfm)
    End Sub

    Private Sub FToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FToolStripMenuItem.Click
        Abrir(FrmIndice)
    End Sub

    Private Sub ReferênciaCorreçãoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReferênciaCorreçãoToolStripMenuItem1.Click
        Abrir(FrmReferencia)
    End Sub

    ''' <summary>
    ''' The chart of accounts and the local plan are separate screens, and both handlers carry the
    ''' suffix 1 in their item names.
    ''' </summary>
    Private Sub PlanoDeContasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PlanoDeContasToolStripMenuItem1.Click
        Abrir(FrmPlanodeContas)
    End Sub

    Private Sub PlanoLocalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PlanoLocalToolStripMenuItem1.Click
        Abrir(FrmPlanoLocal)
    End Sub

    Private Sub TributosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TributosToolStripMenuItem1.Click
        Abrir(FrmTributos)
    End Sub

    Private Sub MensagensPadrãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MensagensPadrãoToolStripMenuItem.Click
        Abrir(FrmMensagens)
    End Sub

End Class
