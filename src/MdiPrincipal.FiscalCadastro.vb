''' <summary>
''' The routines of the register screen (FrmCadastro_Fiscal) and of the screens that read its data
''' class: the registration receipt and the web portal's approval of taxpayers.
''' </summary>
Partial Class MdiPrincipal

    Public Sub Cadastro_Fiscal()
        Abrir(FrmCadastro_Fiscal)
    End Sub

    Sub RelComprovanteInscricao()
        Abrir(FrmRelComprovanteInscricao)
    End Sub

    Sub AprovaContribuinte()
        Abrir(New FrmAprovaContribuinte)
    End Sub

    Private Sub CadastroFiscalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroFiscalToolStripMenuItem.Click
        Cadastro_Fiscal()
    End Sub

End Class
