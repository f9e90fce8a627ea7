''' <summary>
''' The main window's web services menu (the taxpayer portal's data): the routines its handlers call
''' and the handlers of the items that had none. Each opens its screen as a child of the main window;
''' the data classes of the server settings and the administration panel fill the forms' default
''' instances, so those are the ones shown.
''' </summary>
Partial Class MdiPrincipal

    Sub RelAprovacaoCadastro()
        Abrir(New FrmRelAprovaContribuinte)
    End Sub

    Sub WebPermissao()
        Abrir(New FrmWeb_PermissaoUsuario)
    End Sub

    Private Sub ConfiguraçõesDosServidoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesDosServidoresToolStripMenuItem.Click
        Abrir(FrmConfiguracaoWeb_Adm)
    End Sub

    Private Sub PainelAdministradorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PainelAdministradorToolStripMenuItem.Click
        Abrir(FrmFiscalWeb)
    End Sub

    ''' <summary>
    ''' Consultar Alteração de Cadastro: the changes of a business register (FrmConsultaAlteracaoCadastro).
    ''' </summary>
    Sub ConsultarAlteracaoCadastro()
        Abrir(New FrmConsultaAlteracaoCadastro)
    End Sub

End Class
