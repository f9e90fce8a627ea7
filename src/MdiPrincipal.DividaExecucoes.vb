''' <summary>
''' Menu routines and handlers of active debt's executions (certificates
''' generated for court), their cancellation and taxpayer update, court processes and their costs,
''' debt notices and notices to owners, and the settlement of a certificate. The screens' data
''' classes write into the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Public Sub Cancelar_Execucao()
        Abrir(FrmExecucao_Exclusao)
    End Sub

    Public Sub ExecucaoAtualizaContribuinte()
        Abrir(FrmExecucao_AlteracaoContribuinte)
    End Sub

    Public Sub Processo()
        Abrir(FrmProcesso)
    End Sub

    Public Sub ProcessoCustas()
        Abrir(FrmProcessoCustas)
    End Sub

    Public Sub ProcessoConsulta()
        Abrir(FrmProcessoConsulta)
    End Sub

    Public Sub RelProcesso()
        Abrir(FrmRelRelacaoProcessos)
    End Sub

    Public Sub Notificacao()
        Abrir(FrmNotificacao)
    End Sub

    Public Sub NotificacaoConsulta()
        Abrir(FrmNotificacaoConsulta)
    End Sub

    Public Sub ConsultaNotifCert()
        Abrir(FrmConsultaNotifCert)
    End Sub

    Public Sub BaixaCertidao()
        Abrir(FrmBaixaCertidao)
    End Sub

    Private Sub GerarExecuçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GerarExecuçõesToolStripMenuItem.Click
        Abrir(FrmGerarExecucaoDivida)
    End Sub

    Private Sub GerarNotificaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GerarNotificaçãoToolStripMenuItem.Click
        Abrir(FrmGerarNotificacaoDebito)
    End Sub

    Private Sub ConsultarImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarImprimirToolStripMenuItem.Click
        Abrir(FrmConsultaNotificacao)
    End Sub

    Private Sub ConsultaNotificacoesEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaNotificacoesEmitidasToolStripMenuItem.Click
        Abrir(FrmConsultaNotificacaoEmitida)
    End Sub

End Class
