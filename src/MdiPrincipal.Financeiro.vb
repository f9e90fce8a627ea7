''' <summary>
''' Menu routines of the financial queries and maintenance, DAM, debits and credits and sundry
''' revenue. Each opens its screen as an MDI child; the screens' data classes write into
''' the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Public Sub ConsultaLancamento()
        Abrir(FrmConsultaLancamento)
    End Sub

    Public Sub MaioresDevedores()
        Abrir(FrmMaioresDevedores)
    End Sub

    Public Sub MaioresPagadores()
        Abrir(FrmMaioresPagadores)
    End Sub

    Public Sub RelDevedores()
        Abrir(FrmRelDevedores)
    End Sub

    Public Sub AlteracaodeValores()
        Abrir(FrmAlteracaoValores)
    End Sub

    Public Sub RelAlteracaodeValores()
        Abrir(FrmRelAlteracaoValores)
    End Sub

    Public Sub AlteracaoVencimento()
        Abrir(FrmAlteracaoVencimento)
    End Sub

    ''' <summary>
    ''' Configuração Débito e Crédito: the parameters of debit and credit operations.
    ''' </summary>
    Public Sub DebitoCredito()
        Abrir(FrmDebitoCredito_Parametros)
    End Sub

    Private Sub ConsultaDAMEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaDAMEmitidasToolStripMenuItem.Click
        Abrir(FrmConsultaDAM)
    End Sub

    Private Sub RelaçãoDeGuiasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeGuiasEmitidasToolStripMenuItem.Click
        Abrir(frmRelReceitasDiversas)
    End Sub

End Class
