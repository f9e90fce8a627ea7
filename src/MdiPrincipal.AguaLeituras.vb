''' <summary>
''' Menu routines of the water connections, readings and service orders. Each opens
''' its screen as an MDI child; the screens' data classes write into the forms' default instances,
''' so the default instance is the one shown. MdiPrincipal.AguaCadastroLigacao.vb holds the routines whose
''' screens use the general registers' search forms.
''' </summary>
Partial Class MdiPrincipal

    Public Sub AguaCategoria()
        Abrir(FrmAguaCategoria)
    End Sub

    Public Sub AguaRotaLeitura()
        Abrir(FrmAguaRotaLeitura)
    End Sub

    Public Sub AguaAlteracaoLeitura()
        Abrir(Frm_Agua_AltConsumo)
    End Sub

    Public Sub ImportaLeitura()
        Abrir(FrmImportaLeitura)
    End Sub

    Public Sub AguaRelInconsistencia()
        Abrir(FrmAgua_RelInconsistencias)
    End Sub

    Public Sub AguaRelAnormalidade()
        Abrir(FrmAguaRelAnormalidade)
    End Sub

    Public Sub AguaConsConsumo()
        Abrir(FrmAguaConsConsumo)
    End Sub

    Public Sub AberturaOS()
        Abrir(FrmAguaOS)
    End Sub

    Public Sub EncerramentoOrdemServico()
        Abrir(FrmAguaOSEncerramento)
    End Sub

    Public Sub ConsultaOrdemServico()
        Abrir(FrmAguaOSConsulta)
    End Sub

    Public Sub AguaControleCorte()
        Abrir(FrmAgua_ControleCorte)
    End Sub

    Public Sub AguaConsultaNotificacaoCorte()
        Abrir(FrmAguaConsultaNotificacaoCorte)
    End Sub

    Public Sub AguaDadosEstatistico()
        Abrir(FrmAguaDadosEstatisticos)
    End Sub

    ''' <summary>
    ''' Outras Informações: the water statistics screen (FrmDadosAgua).
    ''' </summary>
    Public Sub DadosAgua()
        Abrir(FrmDadosAgua)
    End Sub

    Private Sub SetorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetorToolStripMenuItem.Click
        Abrir(FrmSetor_Agua)
    End Sub

    Private Sub LeituristaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LeituristaToolStripMenuItem.Click
        Abrir(FrmLeiturista_Agua)
    End Sub

    Private Sub AnormalidadesDeLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnormalidadesDeLeituraToolStripMenuItem.Click
        Abrir(FrmAnormalidade_Agua)
    End Sub

    Private Sub AnáliseDeTratamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnáliseDeTratamentoToolStripMenuItem.Click
        Abrir(FrmAnalise_Agua)
    End Sub

    Private Sub LeituraMensalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LeituraMensalToolStripMenuItem.Click
        Abrir(FrmCadLeitura_Agua)
    End Sub

    Private Sub GeraçãoBoletimLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoBoletimLeituraToolStripMenuItem.Click
        Abrir(FrmBoletimLeitura)
    End Sub

    Private Sub ConsultaGeraçãoBoletimLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaGeraçãoBoletimLeituraToolStripMenuItem.Click
        Abrir(FrmBoletimLeitura_Consulta)
    End Sub

End Class
