''' <summary>
''' Menu routines of Via Rápida, Jucesp viability and RedeSim. Each opens its screen as an
''' MDI child. MdiPrincipal.ViaRapidaCadastro.vb holds the routines whose screens use the taxpayer and
''' fiscal registers' data classes.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirViaRapida(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub ViaRapidaConfiguracao()
        AbrirViaRapida(New FrmViaRapida_Configuracoes)
    End Sub

    Public Sub ViaRapidaRelatorio()
        AbrirViaRapida(New FrmViaRapida_RelatorioImportacao)
    End Sub

    Public Sub ViaRapidaApiConfig()
        AbrirViaRapida(New FrmViaRapidaApiConfig)
    End Sub

End Class
