''' <summary>
''' Menu routines of the cashier, settlements, movement and bank files, and the handlers
''' of its menu items that had none. Each opens its screen as an MDI child; the screens'
''' data classes write into the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' Reached from ExtornoDeFechamentoToolStripMenuItem_Click in MdiPrincipal.EventosMenu.vb. The
    ''' closing screen itself, FrmFechamento_Movimento, opens from
    ''' FechamentoCaixaToolStripMenuItem_Click below.
    ''' </summary>
    Public Sub Extorno_Fechamento()
        Abrir(FrmExtornar_Movimento)
    End Sub

    ''' <summary>
    ''' Until a cashier ID has been stored through this screen,
    ''' CaixaRecebimentoToolStripMenuItem_Click refuses to reach Caixa.
    ''' </summary>
    Public Sub ConfAutenticadora()
        Abrir(FrmConfAutenticadora)
    End Sub

    ''' <summary>
    ''' Its caller in MdiPrincipal.EventosMenu.vb checks the cashier ID and the open movement first.
    ''' Calling Caixa from anywhere else would open FrmCaixa without those checks.
    ''' </summary>
    Public Sub Caixa()
        Abrir(FrmCaixa)
    End Sub

    Public Sub EstornoReceita()
        Abrir(FrmEstorno_Receitas)
    End Sub

    ''' <summary>
    ''' Sending CNAB 240 titles and reading the bank's return are separate screens: this one opens
    ''' FrmRemessaCNAB240, and RetornoRemessa opens FrmRetornoRemessa.
    ''' </summary>
    Public Sub RemessaCnab240()
        Abrir(FrmRemessaCNAB240)
    End Sub

    Public Sub AutenticarGuia()
        Abrir(FrmAutenticar)
    End Sub

    Public Sub RelExclusaoBaixa()
        Abrir(FrmRelExclusaoBaixas)
    End Sub

    Public Sub RelAutenticacao()
        Abrir(FrmRelAutenticacao)
    End Sub

    Public Sub RetornoRemessa()
        Abrir(FrmRetornoRemessa)
    End Sub

    Public Sub PixControle()
        Abrir(FrmPixControle)
    End Sub

    ''' <summary>
    ''' Opening and closing the movement are separate screens. The cash receipt entry requires
    ''' CadSis.WkMovimento to be set before it opens FrmCaixa.
    ''' </summary>
    Private Sub AberturaDeMovimentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AberturaDeMovimentoToolStripMenuItem.Click
        Abrir(FrmAbertura_Movimento)
    End Sub

    Private Sub FechamentoCaixaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechamentoCaixaToolStripMenuItem.Click
        Abrir(FrmFechamento_Movimento)
    End Sub

    ''' <summary>
    ''' Debt settlement and DAM guide settlement use separate screens, FrmBaixa and FrmBaixaDam, and
    ''' each has its own exclusion handler next to it.
    ''' </summary>
    Private Sub BaixaManualDeDividaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BaixaManualDeDividaToolStripMenuItem.Click
        Abrir(FrmBaixa)
    End Sub

    Private Sub ExclusãoDeBaixaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExclusãoDeBaixaToolStripMenuItem.Click
        Abrir(FrmExclusao_Baixa)
    End Sub

    Private Sub BaixaManualDAMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BaixaManualDAMToolStripMenuItem.Click
        Abrir(FrmBaixaDam)
    End Sub

    Private Sub ExclusãoDeBaixaDAMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExclusãoDeBaixaDAMToolStripMenuItem.Click
        Abrir(FrmExclusaoBaixaDam)
    End Sub

    Private Sub ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesDébitoAutomáticoHeaderAToolStripMenuItem.Click
        Abrir(FrmConfiguracao_DebitoAuto)
    End Sub

    Private Sub AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizaçõesDeCadastrosDébitoAutomáticoBToolStripMenuItem.Click
        Abrir(FrmDebitoAuto_AtuCad)
    End Sub

    Private Sub GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoDoArquivoDébitoAutomáticoEToolStripMenuItem.Click
        Abrir(FrmDebitoAutomatico)
    End Sub

    ''' <summary>
    ''' The two Importar items differ only by their suffix: ImportarToolStripMenuItem opens
    ''' FrmImportaBaixas and ImportarToolStripMenuItem1 opens FrmImportaDaf, each followed by its
    ''' own query handler.
    ''' </summary>
    Private Sub ImportarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarToolStripMenuItem.Click
        Abrir(FrmImportaBaixas)
    End Sub

    Private Sub ConsultarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarToolStripMenuItem.Click
        Abrir(FrmConsultaImportacao)
    End Sub

    Private Sub ImportarToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ImportarToolStripMenuItem1.Click
        Abrir(FrmImportaDaf)
    End Sub

    Private Sub ConsultaImportaçãoDAFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaImportaçãoDAFToolStripMenuItem.Click
        Abrir(FrmConsultaDaf)
    End Sub

    Private Sub ConsultaNossoNúmeroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaNossoNúmeroToolStripMenuItem.Click
        Abrir(FrmConsultaNossoNumero)
    End Sub

End Class
