''' <summary>
''' Menu routines of the protest of debt certificates (part PROT). Each opens its screen as an MDI
''' child; the screens' data classes write into the forms' default instances, so the default instance
''' is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirProt(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub Protesto()
        AbrirProt(FrmProtesto)
    End Sub

    Public Sub ProtestoCancelamento()
        AbrirProt(FrmProtestoCancelamento)
    End Sub

    Public Sub ProtestoImportacao()
        AbrirProt(FrmProtestoImportacao)
    End Sub

    Public Sub ProtestoLog()
        AbrirProt(FrmProtestoLog)
    End Sub

    Public Sub ProtestoTransmissao()
        AbrirProt(FrmProtesto_Transmissao)
    End Sub

    Public Sub TransmissaoCancelamentoWebService()
        AbrirProt(FrmProtesto_Transmissao_Cancelamento)
    End Sub

    Public Sub ProtestoConfirmacaoRemessa()
        AbrirProt(FrmProtestoConfirmacaoRemessa)
    End Sub

    Public Sub ProtestoConsulta()
        AbrirProt(FrmProtestoConsulta)
    End Sub

    ' The query item's Click sub in the menu handlers has no Handles clause; this joins it.
    Private Sub ConsultasToolStripMenuItem3_Abrir(sender As Object, e As EventArgs) Handles ConsultasToolStripMenuItem3.Click
        ProtestoConsulta()
    End Sub

End Class
