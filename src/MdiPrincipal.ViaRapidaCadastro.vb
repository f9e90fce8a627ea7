''' <summary>
''' Menu routines of Via Rápida whose screens use the taxpayer and fiscal registers' data classes
''' (dbContribuinte, dbCadastro_Fiscal).
''' </summary>
Partial Class MdiPrincipal

    Public Sub ViaRapidaImportaProtocolos()
        AbrirViaRapida(New FrmViaRapidaImportaProtocolos)
    End Sub

    Public Sub ViaRapidaConsultaEmpresa()
        AbrirViaRapida(New FrmViaRapida_ConsultaEmpresas)
    End Sub

    Public Sub ViaRapidaConsultaEmpresaRedeSim()
        AbrirViaRapida(New FrmViaRapida_ConsultaEmpresas_RedeSim)
    End Sub

End Class
