''' <summary>
''' Menu routine of the taxpayer register.
''' </summary>
Partial Class MdiPrincipal

    Public Sub contribuinte()
        Abrir(FrmContribuinte)
    End Sub

    Private Sub ContribuintesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContribuintesToolStripMenuItem.Click
        contribuinte()
    End Sub

End Class
