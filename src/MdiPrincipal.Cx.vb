''' <summary>
''' Menu routines of the cashier, settlements, movement and bank files (part CX), and the handlers
''' of the part's menu items that had none. Each opens its screen as an MDI child; the screens'
''' data classes write into the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirCx(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub Extorno_Fechamento()
        AbrirCx(FrmExtornar_Movimento)
    End Sub

    Public Sub ConfAutenticadora()
        AbrirCx(FrmConfAutenticadora)
    End Sub

    Public Sub Caixa()
        AbrirCx(FrmCaixa)
    End Sub

    Public Sub EstornoReceita()
        AbrirCx(FrmEstorno_Receitas)
    End Sub

    Public Sub RemessaCnab240()
        AbrirCx(FrmRemessaCNAB240)
    End Sub

    Public Sub AutenticarGuia()
        AbrirCx(FrmAutenticar)
    End Sub

    Public Sub RelExclusaoBaixa()
        AbrirCx(FrmRelExclusaoBaixas)
    End Sub

    Public Sub RelAutenticacao()
        AbrirCx(FrmRelAutenticacao)
    End Sub

    Public Sub RetornoRemessa()
        AbrirCx(FrmRetornoRemessa)
    End Sub

    Public Sub PixControle()
        AbrirCx(FrmPixControle)
    End Sub

    Private Sub AberturaDeMovimentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AberturaDeMovimentoToolStripMenuItem.Click
        AbrirCx(FrmAbertura_Movimento)
    End Sub

    Private Sub FechamentoCaixaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechamentoCaixaToolStripMenuItem.Click
        AbrirCx(FrmFechamento_Movimento)
    End Sub

    Private Sub BaixaManualDeDividaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BaixaManualDeDividaToolStripMenuItem.Click
        AbrirCx(FrmBaixa)
    End Sub

    Private Sub ExclusãoDeBaixaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExclusãoDeBaixaToolStripMenuItem.Click
        AbrirCx(FrmExclusao_Baixa)
    End Sub

    Private Sub BaixaManualDAMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BaixaManualDAMToolStripMenuItem.Click
        AbrirCx(FrmBaixaDam)
    End Sub

    Private Sub ExclusãoDeBaixaDAMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExclusãoDeBaixaDAMToolStripMenuItem.Click
        AbrirCx(FrmExclusaoBaixaDam)
    End Sub

    Private Sub ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem.Click
        AbrirCx(FrmConfiguracao_DebitoAuto)
    End Sub

    Private Sub AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem.Click
        AbrirCx(FrmDebitoAuto_AtuCad)
    End Sub

    Private Sub GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem.Click
        AbrirCx(FrmDebitoAutomatico)
    End Sub

    Private Sub ImportarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarToolStripMenuItem.Click
        AbrirCx(FrmImportaBaixas)
    End Sub

    Private Sub ConsultarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarToolStripMenuItem.Click
        AbrirCx(FrmConsultaImportacao)
    End Sub

    Private Sub ImportarToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ImportarToolStripMenuItem1.Click
        AbrirCx(FrmImportaDaf)
    End Sub

    Private Sub ConsultaImportaçãoDAFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaImportaçãoDAFToolStripMenuItem.Click
        AbrirCx(FrmConsultaDaf)
    End Sub

    Private Sub ConsultaNossoNúmeroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaNossoNúmeroToolStripMenuItem.Click
        AbrirCx(FrmConsultaNossoNumero)
    End Sub

End Class
