''' <summary>
''' Menu routines of the street register and its address maintenance (part CAD), apart from
''' MdiPrincipal.Cad.vb until the grid stand-in has OptionsBehavior.Editable/ReadOnly, which the
''' street screen sets.
''' </summary>
Partial Class MdiPrincipal

    Public Sub AtualizacaoEnderecos()
        AbrirCad(FrmAtualizaEnderecos)
    End Sub

    Public Sub ManutencaoLogradouro()
        AbrirCad(FrmAlteracaoRuas)
    End Sub

    Private Sub LogradourosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogradourosToolStripMenuItem.Click
        AbrirCad(FrmLogradouro)
    End Sub

End Class
