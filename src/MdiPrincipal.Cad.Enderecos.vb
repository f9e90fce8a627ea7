''' <summary>
''' Menu routines of the street register and its address maintenance (part CAD), apart from
''' MdiPrincipal.Cad.vb until the grid stand-in has OptionsBehavior.Editable/ReadOnly, which the
''' street screen sets.
''' </summary>
Partial Class MdiPrincipal

    Public Sub AtualizacaoEnderecos()
        Abrir(FrmAtualizaEnderecos)
    End Sub

    Public Sub ManutencaoLogradouro()
        Abrir(FrmAlteracaoRuas)
    End Sub

    Private Sub LogradourosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogradourosToolStripMenuItem.Click
        Abrir(FrmLogradouro)
    End Sub

End Class
