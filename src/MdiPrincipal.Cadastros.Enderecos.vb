''' <summary>
''' Menu routines of the street register and its address maintenance.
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
