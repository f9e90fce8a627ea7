''' <summary>
''' Menu routines of the general and accounting reports (part REL). Each opens its screen as an MDI
''' child. The screens' data classes write into the forms' default instances, so the default
''' instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    ' The electoral-court export has no item in the menu designer; it joins Relatórios here.
    Friend WithEvents ExportaçãoTSEToolStripMenuItem As New ToolStripMenuItem("Exportação TSE") With {.Name = "ExportaçãoTSEToolStripMenuItem"}

    Private Sub AbrirRel(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub Conferencia_Rubricas()
        AbrirRel(FrmConferencia_Rubrica_da_Receita)
    End Sub

    Public Sub RelPagDesconto()
        AbrirRel(FrmRelPagamentoDesconto)
    End Sub

    Public Sub RelPagamentosLancados()
        AbrirRel(FrmRelPagamentoLancados)
    End Sub

    Public Sub RelLancamentos()
        AbrirRel(FrmRelLancamentos)
    End Sub

    Public Sub RelBaixaTributos()
        AbrirRel(FrmRelBaixasFinanTributos)
    End Sub

    Public Sub ResumoExportacao()
        AbrirRel(FrmResumoExportacao)
    End Sub

    Public Sub InconsistenciaResumoFinanceiro()
        AbrirRel(FrmInconsistenciaResumoFinanceiro)
    End Sub

    Private Sub RelMenuLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        RelatóriosToolStripMenuItem.DropDownItems.Add(ExportaçãoTSEToolStripMenuItem)
    End Sub

    Private Sub ExportaçãoTSEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportaçãoTSEToolStripMenuItem.Click
        AbrirRel(FrmExportaTSE)
    End Sub

    Private Sub RelaçãoDeContribuintesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RelaçãoDeContribuintesToolStripMenuItem1.Click
        AbrirRel(FrmRelContribuintes)
    End Sub

    Private Sub RelaçãoDeLogradourosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeLogradourosToolStripMenuItem.Click
        AbrirRel(FrmRelLogradouros)
    End Sub

    Private Sub RelaçãoDeBancosAgênciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeBancosAgênciasToolStripMenuItem.Click
        AbrirRel(FrmRelBancos)
    End Sub

    Private Sub ToolStripMenuItem16_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem16.Click
        AbrirRel(FrmRelTiposArrecadacao)
    End Sub

    Private Sub TipoDeIsençõesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TipoDeIsençõesToolStripMenuItem1.Click
        AbrirRel(FrmRelTiposIsencoes)
    End Sub

    Private Sub CadastroDeMensagensToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeMensagensToolStripMenuItem.Click
        AbrirRel(FrmRelMensagens)
    End Sub

    Private Sub PlanoDeContasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanoDeContasToolStripMenuItem.Click
        AbrirRel(FrmRelPlanodeContas)
    End Sub

    Private Sub PlanoLocalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlanoLocalToolStripMenuItem.Click
        AbrirRel(FrmRelPlanoLocal)
    End Sub

    Private Sub TributosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TributosToolStripMenuItem.Click
        AbrirRel(FrmRelTributos)
    End Sub

    Private Sub ResumoContábilSetorContabilidadeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResumoContábilSetorContabilidadeToolStripMenuItem.Click
        AbrirRel(FrmRelResumo)
    End Sub

    Private Sub RelaçãoDeBaixasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeBaixasToolStripMenuItem.Click
        AbrirRel(FrmRelBaixasFinan)
    End Sub

    Private Sub FinanceiroPorTributoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FinanceiroPorTributoToolStripMenuItem.Click
        AbrirRel(FrmRelCadFinanceiro)
    End Sub

    Private Sub EstatisticaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstatisticaToolStripMenuItem.Click
        AbrirRel(FrmRelEstatisticaFinanceira)
    End Sub

    Private Sub InconsistênciaDeValoresFinanceiroEQToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InconsistênciaDeValoresFinanceiroEQToolStripMenuItem.Click
        AbrirRel(FrmInconsistenciaValor)
    End Sub

End Class
