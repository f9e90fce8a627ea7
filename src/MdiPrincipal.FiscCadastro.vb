''' <summary>
''' The routines whose screens wait for the register screen (FrmCadastro_Fiscal, the registration
''' receipt and the web portal's approval of taxpayers, which read its data class); out of the build
''' until they come in.
''' </summary>
Partial Class MdiPrincipal

    Public Sub Cadastro_Fiscal()
        AbrirFisc(FrmCadastro_Fiscal)
    End Sub

    Sub RelComprovanteInscricao()
        AbrirFisc(FrmRelComprovanteInscricao)
    End Sub

    Sub AprovaContribuinte()
        AbrirFisc(New FrmAprovaContribuinte)
    End Sub

    Private Sub CadastroFiscalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroFiscalToolStripMenuItem.Click
        Cadastro_Fiscal()
    End Sub

End Class
