''' <summary>
''' Menu routines of the water connections, readings and service orders (part AGUA-1). Each opens
''' its screen as an MDI child; the screens' data classes write into the forms' default instances,
''' so the default instance is the one shown. MdiPrincipal.Agua1Cadastro.vb holds the routines whose
''' screens wait on the general registers' search forms.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirAgua(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub AguaCategoria()
        AbrirAgua(FrmAguaCategoria)
    End Sub

    Public Sub AguaRotaLeitura()
        AbrirAgua(FrmAguaRotaLeitura)
    End Sub

    Public Sub AguaAlteracaoLeitura()
        AbrirAgua(Frm_Agua_AltConsumo)
    End Sub

    Public Sub ImportaLeitura()
        AbrirAgua(FrmImportaLeitura)
    End Sub

    Public Sub AguaRelInconsistencia()
        AbrirAgua(FrmAgua_RelInconsistencias)
    End Sub

    Public Sub AguaRelAnormalidade()
        AbrirAgua(FrmAguaRelAnormalidade)
    End Sub

    Public Sub AguaConsConsumo()
        AbrirAgua(FrmAguaConsConsumo)
    End Sub

    Public Sub AberturaOS()
        AbrirAgua(FrmAguaOS)
    End Sub

    Public Sub EncerramentoOrdemServico()
        AbrirAgua(FrmAguaOSEncerramento)
    End Sub

    Public Sub ConsultaOrdemServico()
        AbrirAgua(FrmAguaOSConsulta)
    End Sub

    Public Sub AguaControleCorte()
        AbrirAgua(FrmAgua_ControleCorte)
    End Sub

    Public Sub AguaConsultaNotificacaoCorte()
        AbrirAgua(FrmAguaConsultaNotificacaoCorte)
    End Sub

    Public Sub AguaDadosEstatistico()
        AbrirAgua(FrmAguaDadosEstatisticos)
    End Sub

    ''' <summary>
    ''' Outras Informações: the water statistics screen (FrmDadosAgua).
    ''' </summary>
    Public Sub DadosAgua()
        AbrirAgua(FrmDadosAgua)
    End Sub

    Private Sub SetorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetorToolStripMenuItem.Click
        AbrirAgua(FrmSetor_Agua)
    End Sub

    Private Sub LeituristaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LeituristaToolStripMenuItem.Click
        AbrirAgua(FrmLeiturista_Agua)
    End Sub

    Private Sub AnormalidadesDeLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnormalidadesDeLeituraToolStripMenuItem.Click
        AbrirAgua(FrmAnormalidade_Agua)
    End Sub

    Private Sub AnáliseDeTratamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnáliseDeTratamentoToolStripMenuItem.Click
        AbrirAgua(FrmAnalise_Agua)
    End Sub

    Private Sub LeituraMensalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LeituraMensalToolStripMenuItem.Click
        AbrirAgua(FrmCadLeitura_Agua)
    End Sub

    Private Sub GeraçãoBoletimLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoBoletimLeituraToolStripMenuItem.Click
        AbrirAgua(FrmBoletimLeitura)
    End Sub

    Private Sub ConsultaGeraçãoBoletimLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaGeraçãoBoletimLeituraToolStripMenuItem.Click
        AbrirAgua(FrmBoletimLeitura_Consulta)
    End Sub

End Class
