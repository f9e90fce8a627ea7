''' <summary>
''' Menu routines of the property register, its tables and SINTER (part IPTU-1). Each opens its
''' screen as an MDI child. The screens' data classes write into the forms' default instances, so
''' the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirIptu(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub RequerimentoIPTU()
        AbrirIptu(FrmRequerimento)
    End Sub

    Public Sub IptuSecao()
        AbrirIptu(Frmiptu_secao)
    End Sub

    Public Sub TransFerenciaContrib()
        AbrirIptu(FrmTransferencias_Contrib)
    End Sub

    Public Sub SinterConfiguracao()
        AbrirIptu(FrmSinterApiConfig)
    End Sub

    Public Sub SinterValidaLogradouro()
        AbrirIptu(FrmValidacaoLogradouro)
    End Sub

    Public Sub SinterValidaImoveis()
        AbrirIptu(FrmValidacaoImovel)
    End Sub

    Private Sub TipoDoImóvelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDoImóvelToolStripMenuItem.Click
        AbrirIptu(FrmTipoImovel_Iptu)
    End Sub

    Private Sub CadastroDeSetorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeSetorToolStripMenuItem.Click
        AbrirIptu(FrmSetor_Iptu)
    End Sub

    Private Sub CadastroTipoDeConstruçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroTipoDeConstruçãoToolStripMenuItem.Click
        AbrirIptu(FrmTipoConstrucao_Iptu)
    End Sub

    Private Sub CadastroDeQuadrasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeQuadrasToolStripMenuItem.Click
        AbrirIptu(FrmQuadra_Iptu)
    End Sub

    Private Sub CadastroEstadoDeConservaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroEstadoDeConservaçãoToolStripMenuItem.Click
        AbrirIptu(FrmEstadoConservacao_Iptu)
    End Sub

    Private Sub CadastroDePontosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDePontosToolStripMenuItem.Click
        AbrirIptu(FrmPontos_Iptu)
    End Sub

    Private Sub CadastroDeSubPontosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeSubPontosToolStripMenuItem.Click
        AbrirIptu(FrmSubPontos_Iptu)
    End Sub

    Private Sub ItensDeCobrançaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ItensDeCobrançaToolStripMenuItem1.Click
        AbrirIptu(FrmItens_Iptu)
    End Sub

    ''' <summary>
    ''' The SINTER export starts from mapping the register's codes to SINTER's (FrmValidacaoCamposImovel).
    ''' </summary>
    Private Sub ExportaçãoParaOSINTERToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportaçãoParaOSINTERToolStripMenuItem.Click
        AbrirIptu(FrmValidacaoCamposImovel)
    End Sub

End Class
