''' <summary>
''' Menu routines and handlers of active debt, second half (part DA-2): executions (certificates
''' generated for court), their cancellation and taxpayer update, court processes and their costs,
''' debt notices and notices to owners, and the settlement of a certificate. The screens' data
''' classes write into the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirDa2(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub Cancelar_Execucao()
        AbrirDa2(FrmExecucao_Exclusao)
    End Sub

    Public Sub ExecucaoAtualizaContribuinte()
        AbrirDa2(FrmExecucao_AlteracaoContribuinte)
    End Sub

    Public Sub Processo()
        AbrirDa2(FrmProcesso)
    End Sub

    Public Sub ProcessoCustas()
        AbrirDa2(FrmProcessoCustas)
    End Sub

    Public Sub ProcessoConsulta()
        AbrirDa2(FrmProcessoConsulta)
    End Sub

    Public Sub RelProcesso()
        AbrirDa2(FrmRelRelacaoProcessos)
    End Sub

    Public Sub Notificacao()
        AbrirDa2(FrmNotificacao)
    End Sub

    Public Sub NotificacaoConsulta()
        AbrirDa2(FrmNotificacaoConsulta)
    End Sub

    Public Sub ConsultaNotifCert()
        AbrirDa2(FrmConsultaNotifCert)
    End Sub

    Public Sub BaixaCertidao()
        AbrirDa2(FrmBaixaCertidao)
    End Sub

    Private Sub GerarExecuçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GerarExecuçõesToolStripMenuItem.Click
        AbrirDa2(FrmGerarExecucaoDivida)
    End Sub

    Private Sub GerarNotificaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GerarNotificaçãoToolStripMenuItem.Click
        AbrirDa2(FrmGerarNotificacaoDebito)
    End Sub

    Private Sub ConsultarImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarImprimirToolStripMenuItem.Click
        AbrirDa2(FrmConsultaNotificacao)
    End Sub

    Private Sub ConsultaNotificacoesEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaNotificacoesEmitidasToolStripMenuItem.Click
        AbrirDa2(FrmConsultaNotificacaoEmitida)
    End Sub

End Class
