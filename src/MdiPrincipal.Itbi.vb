''' <summary>
''' Menu handlers of the ITBI screens: the guide and the kinds of transaction.
''' </summary>
Partial Class MdiPrincipal

    Private Sub EmissãoDeGuiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDeGuiaToolStripMenuItem.Click
        Abrir(FrmItbi)
    End Sub

    Private Sub CadastroNaturezaDeTransaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroNaturezaDeTransaçõesToolStripMenuItem.Click
        Abrir(FrmNatureza_Itbi)
    End Sub

End Class
