''' <summary>
''' Menu routines of the protest of debt certificates. Each opens its screen as an MDI
''' child; the screens' data classes write into the forms' default instances, so the default instance
''' is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Public Sub Protesto()
        Abrir(FrmProtesto)
    End Sub

    Public Sub ProtestoCancelamento()
        Abrir(FrmProtestoCancelamento)
    End Sub

    Public Sub ProtestoImportacao()
        Abrir(FrmProtestoImportacao)
    End Sub

    Public Sub ProtestoLog()
        Abrir(FrmProtestoLog)
    End Sub

    Public Sub ProtestoTransmissao()
        Abrir(FrmProtesto_Transmissao)
    End Sub

    Public Sub TransmissaoCancelamentoWebService()
        Abrir(FrmProtesto_Transmissao_Cancelamento)
    End Sub

    Public Sub ProtestoConfirmacaoRemessa()
        Abrir(FrmProtestoConfirmacaoRemessa)
    End Sub

    Public Sub ProtestoConsulta()
        Abrir(FrmProtestoConsulta)
    End Sub

    ' The query item's Click sub in the menu handlers has no Handles clause; this joins it.
    Private Sub ConsultasToolStripMenuItem3_Abrir(sender As Object, e As EventArgs) Handles ConsultasToolStripMenuItem3.Click
        ProtestoConsulta()
    End Sub

End Class
