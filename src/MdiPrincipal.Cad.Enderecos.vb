''' <summary>
''' Menu routines of the taxpayer and street registers (part CAD), apart from MdiPrincipal.Cad.vb
''' because their screens wait on other parts' forms (FrmCertidaoNegativa, the register screens
''' FrmCadastros opens) and on the grid stand-in's OptionsBehavior.Editable/ReadOnly.
''' </summary>
Partial Class MdiPrincipal

    Public Sub contribuinte()
        AbrirCad(FrmContribuinte)
    End Sub

    Public Sub AtualizacaoEnderecos()
        AbrirCad(FrmAtualizaEnderecos)
    End Sub

    Public Sub ManutencaoLogradouro()
        AbrirCad(FrmAlteracaoRuas)
    End Sub

    Private Sub ContribuintesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContribuintesToolStripMenuItem.Click
        contribuinte()
    End Sub

    Private Sub LogradourosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogradourosToolStripMenuItem.Click
        AbrirCad(FrmLogradouro)
    End Sub

End Class
