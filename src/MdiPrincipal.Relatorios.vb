''' <summary>
''' Menu routines of the general and accounting reports. Each opens its screen as an MDI
''' child. The screens' data classes write into the forms' default instances, so the default
''' instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' The routine and form names differ. Search for FrmConferencia_Rubrica_da_Receita to find this
    ''' entry point.
    ''' </summary>
    Public Sub Conferencia_Rubricas()
        Abrir(FrmConferencia_Rubrica_da_Receita)
    End Sub

    Public Sub RelPagDesconto()
        Abrir(FrmRelPagamentoDesconto)
    End Sub

    Public Sub RelPagamentosLancados()
        Abrir(FrmRelPagamentoLancados)
    End Sub

    Public Sub RelLancamentos()
        Abrir(FrmRelLancamentos)
    End Sub

    ''' <summary>
    ''' FrmRelBaixasFinanTributos is a different form from FrmRelBaixasFinan, which the
    ''' RelaçãoDeBaixas item opens. Edit the one that matches the menu path in question.
    ''' </summary>
    Public Sub RelBaixaTributos()
        Abrir(FrmRelBaixasFinanTributos)
    End Sub

    Public Sub ResumoExportacao()
        Abrir(FrmResumoExportacao)
    End Sub

    ''' <summary>
    ''' FrmInconsistenciaResumoFinanceiro is distinct from FrmInconsistenciaValor, which the
    ''' InconsistênciaDeValoresFinanceiroEQ item opens.
    ''' </summary>
    Public Sub InconsistenciaResumoFinanceiro()
        Abrir(FrmInconsistenciaResumoFinanceiro)
    End Sub

    Private Sub RelaçãoDeContribuintesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RelaçãoDeContribuintesToolStripMenuItem1.Click
        Abrir(FrmRelContribuintes)
    End Sub

    Private Sub RelaçãoDeLogradourosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeLogradourosToolStripMenuItem.Click
        Abrir(FrmRelLogradouros)
    End Sub

    Private Sub RelaçãoDeBancosAgênciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeBancosAgênciasToolStripMenuItem.Click
        Abrir(FrmRelBancos)
    End Sub

    ''' <summary>
    ''' ToolStripMenuItem16 has no descriptive name, so the form it opens, FrmRelTiposArrecadacao,
    ''' is what identifies it here. The Handles clause binds to the designer field whatever caption
    ''' the item shows.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem16.Click
        Abrir(FrmRelTiposArrecadacao)
    End Sub

    Private Sub TipoDeIsençõesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TipoDeIsençõesToolStripMenuItem1.Click
        Abrir(FrmRelTiposIsencoes)
    End Sub

    Private Sub CadastroDeMensagensToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeMensagensToolStripMenuItem.Click
        Abrir(FrmRelMensagens)
    End Sub

    Private Sub PlanoDeContasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanoDeContasToolStripMenuItem.Click
        Abrir(FrmRelPlanodeContas)
    End Sub

    Private Sub PlanoLocalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanoLocalToolStripMenuItem.Click
        Abrir(FrmRelPlanoLocal)
    End Sub

    Private Sub TributosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TributosToolStripMenuItem.Click
        Abrir(FrmRelTributos)
    End Sub

    Private Sub ResumoContábilSetorContabilidadeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResumoContábilSetorContabilidadeToolStripMenuItem.Click
        Abrir(FrmRelResumo)
    End Sub

    Private Sub RelaçãoDeBaixasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeBaixasToolStripMenuItem.Click
        Abrir(FrmRelBaixasFinan)
    End Sub

    ''' <summary>
    ''' The handler is named for the per-tax financial report, but the form is FrmRelCadFinanceiro.
    ''' Search by the form name to find this entry point.
    ''' </summary>
    Private Sub FinanceiroPorTributoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FinanceiroPorTributoToolStripMenuItem.Click
        Abrir(FrmRelCadFinanceiro)
    End Sub

    ''' <summary>
    ''' FrmRelEstatisticaFinanceira is separate from the FrmEstatistica that EstatisticaIptu opens.
    ''' </summary>
    Private Sub EstatisticaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstatisticaToolStripMenuItem.Click
        Abrir(FrmRelEstatisticaFinanceira)
    End Sub

    Private Sub InconsistênciaDeValoresFinanceiroEQToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InconsistênciaDeValoresFinanceiroEQToolStripMenuItem.Click
        Abrir(FrmInconsistenciaValor)
    End Sub

End Class
