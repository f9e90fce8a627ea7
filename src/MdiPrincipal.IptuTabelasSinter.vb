''' <summary>
''' Menu routines of the property register, its tables and SINTER. Each opens its
''' screen as an MDI child. The screens' data classes write into the forms' default instances, so
''' the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Public Sub RequerimentoIPTU()
        Abrir(FrmRequerimento)
    End Sub

    Public Sub IptuSecao()
        Abrir(Frmiptu_secao)
    End Sub

    Public Sub TransFerenciaContrib()
        Abrir(FrmTransferencias_Contrib)
    End Sub

    Public Sub SinterConfiguracao()
        Abrir(FrmSinterApiConfig)
    End Sub

    Public Sub SinterValidaLogradouro()
        Abrir(FrmValidacaoLogradouro)
    End Sub

    Public Sub SinterValidaImoveis()
        Abrir(FrmValidacaoImovel)
    End Sub

    Private Sub TipoDoImóvelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDoImóvelToolStripMenuItem.Click
        Abrir(FrmTipoImovel_Iptu)
    End Sub

    Private Sub CadastroDeSetorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeSetorToolStripMenuItem.Click
        Abrir(FrmSetor_Iptu)
    End Sub

    Private Sub CadastroTipoDeConstruçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroTipoDeConstruçãoToolStripMenuItem.Click
        Abrir(FrmTipoConstrucao_Iptu)
    End Sub

    Private Sub CadastroDeQuadrasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeQuadrasToolStripMenuItem.Click
        Abrir(FrmQuadra_Iptu)
    End Sub

    Private Sub CadastroEstadoDeConservaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroEstadoDeConservaçãoToolStripMenuItem.Click
        Abrir(FrmEstadoConservacao_Iptu)
    End Sub

    Private Sub CadastroDePontosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDePontosToolStripMenuItem.Click
        Abrir(FrmPontos_Iptu)
    End Sub

    Private Sub CadastroDeSubPontosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeSubPontosToolStripMenuItem.Click
        Abrir(FrmSubPontos_Iptu)
    End Sub

    Private Sub ItensDeCobrançaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ItensDeCobrançaToolStripMenuItem1.Click
        Abrir(FrmItens_Iptu)
    End Sub

    ''' <summary>
    ''' The SINTER export starts from mapping the register's codes to SINTER's (FrmValidacaoCamposImovel).
    ''' </summary>
    Private Sub ExportaçãoParaOSINTERToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportaçãoParaOSINTERToolStripMenuItem.Click
        Abrir(FrmValidacaoCamposImovel)
    End Sub

End Class
