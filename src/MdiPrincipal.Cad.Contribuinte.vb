''' <summary>
''' Menu routine of the taxpayer register (part CAD), apart from MdiPrincipal.Cad.vb until the
''' screens FrmContribuinte opens (FrmCertidaoNegativa, and through FrmCadastros the register
''' screens of the other parts) are in the build.
''' </summary>
Partial Class MdiPrincipal

    Public Sub contribuinte()
        Abrir(FrmContribuinte)
    End Sub

    Private Sub ContribuintesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContribuintesToolStripMenuItem.Click
        contribuinte()
    End Sub

End Class
