''' <summary>
''' Menu routines and handlers of the general registers and tables (part CAD). Each opens its
''' screen as an MDI child; the screens' data classes write into the forms' default instances, so
''' the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirCad(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub EditorCorpoTexto()
        AbrirCad(FrmEditorCorpoTexto)
    End Sub

    Public Sub Equiparacao_Endereco()
        AbrirCad(FrmEquiparacaoEndereco)
    End Sub

    Private Sub CadastroBancárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroBancárioToolStripMenuItem.Click
        AbrirCad(FrmCadBanc)
    End Sub

    Private Sub TipoDeArrecadaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeArrecadaçãoToolStripMenuItem.Click
        AbrirCad(FrmTipoArrecadacao)
    End Sub

    Private Sub SistemasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SistemasToolStripMenuItem.Click
        AbrirCad(FrmSistema)
    End Sub

    Private Sub TipoDeIsençõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeIsençõesToolStripMenuItem.Click
        AbrirCad(FrmTipoIsencao)
    End Sub

    Private Sub VencimentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VencimentosToolStripMenuItem.Click
        AbrirCad(FrmVencimento)
    End Sub

    Private Sub IndiceMunicípioUFMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IndiceMunicípioUFMToolStripMenuItem.Click
        AbrirCad(FrmUfm)
    End Sub

    Private Sub FToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FToolStripMenuItem.Click
        AbrirCad(FrmIndice)
    End Sub

    Private Sub ReferênciaCorreçãoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReferênciaCorreçãoToolStripMenuItem1.Click
        AbrirCad(FrmReferencia)
    End Sub

    Private Sub PlanoDeContasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PlanoDeContasToolStripMenuItem1.Click
        AbrirCad(FrmPlanodeContas)
    End Sub

    Private Sub PlanoLocalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PlanoLocalToolStripMenuItem1.Click
        AbrirCad(FrmPlanoLocal)
    End Sub

    Private Sub TributosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TributosToolStripMenuItem1.Click
        AbrirCad(FrmTributos)
    End Sub

    Private Sub MensagensPadrãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MensagensPadrãoToolStripMenuItem.Click
        AbrirCad(FrmMensagens)
    End Sub

End Class
