''' <summary>
''' Menu routines of the financial menus whose screens search or register taxpayers (FrmPesquisaContribuinte,
''' FrmContribuinte). Each opens its screen as an MDI
''' child, the default instance that the screen's data class writes into.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' Consulta geral de valores (also FrmMenu's debts button).
    ''' </summary>
    Public Sub Consulta_Valores()
        Abrir(FrmConsulta_Valores)
    End Sub

    ''' <summary>
    ''' Emissão DAM (also FrmMenu's DAM button).
    ''' </summary>
    Public Sub Extrato_Dam()
        Abrir(FrmExtrato_Dam)
    End Sub

    ''' <summary>
    ''' Emissão de receitas diversas (also FrmMenu's guides button).
    ''' </summary>
    Public Sub Receitas_Diversas()
        Abrir(FrmReceitas_Diversas)
    End Sub

    Public Sub ReceitasDiretas()
        Abrir(FrmReceitas_Diretas)
    End Sub

    Public Sub Desmembramento()
        Abrir(FrmDesmembramentoTributos)
    End Sub

    ''' <summary>
    ''' Consulta operações débito e crédito.
    ''' </summary>
    Public Sub ConsultaDebitoCredito()
        Abrir(FrmDebitoCredito)
    End Sub

    Public Sub InclusaoDebitoCredito()
        Abrir(FrmInclusaoDebitoCredito)
    End Sub

    Public Sub SimulacaoAtu()
        Abrir(FrmSimulacaoAtu)
    End Sub

    ''' <summary>
    ''' Manutenção financeira > Contribuinte: moves debts to another taxpayer.
    ''' </summary>
    Public Sub AlteraFinanContri()
        Abrir(FrmAlteraContriFinan)
    End Sub

    Private Sub ConsultaGeralDeValoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaGeralDeValoresToolStripMenuItem.Click
        Consulta_Valores()
    End Sub

    Private Sub EmissãoDAMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDAMToolStripMenuItem.Click
        Extrato_Dam()
    End Sub

    Private Sub EmissãoDeReceitasDiversasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissãoDeReceitasDiversasToolStripMenuItem.Click
        Receitas_Diversas()
    End Sub

End Class
