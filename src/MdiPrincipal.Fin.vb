''' <summary>
''' Menu routines of the financial queries and maintenance, DAM, debits and credits and sundry
''' revenue (part FIN). Each opens its screen as an MDI child; the screens' data classes write into
''' the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirFin(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub ConsultaLancamento()
        AbrirFin(FrmConsultaLancamento)
    End Sub

    Public Sub MaioresDevedores()
        AbrirFin(FrmMaioresDevedores)
    End Sub

    Public Sub MaioresPagadores()
        AbrirFin(FrmMaioresPagadores)
    End Sub

    Public Sub RelDevedores()
        AbrirFin(FrmRelDevedores)
    End Sub

    Public Sub AlteracaodeValores()
        AbrirFin(FrmAlteracaoValores)
    End Sub

    Public Sub RelAlteracaodeValores()
        AbrirFin(FrmRelAlteracaoValores)
    End Sub

    Public Sub AlteracaoVencimento()
        AbrirFin(FrmAlteracaoVencimento)
    End Sub

    ''' <summary>
    ''' Configuração Débito e Crédito: the parameters of debit and credit operations.
    ''' </summary>
    Public Sub DebitoCredito()
        AbrirFin(FrmDebitoCredito_Parametros)
    End Sub

    Private Sub ConsultaDAMEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaDAMEmitidasToolStripMenuItem.Click
        AbrirFin(FrmConsultaDAM)
    End Sub

    Private Sub RelaçãoDeGuiasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeGuiasEmitidasToolStripMenuItem.Click
        AbrirFin(frmRelReceitasDiversas)
    End Sub

End Class
