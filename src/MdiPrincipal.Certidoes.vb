''' <summary>
''' Menu routines and handlers of the certificates: negative and positive debt
''' certificates, for one and for several registers, the address-update certificate, the sale-value
''' certificates and their print, and the payment certificate. The screens' data classes write into
''' the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Public Sub Certidao()
        Abrir(FrmCertidao)
    End Sub

    Public Sub CertidaoValorVenal()
        Abrir(FrmCertidaoValorVenal)
    End Sub

    Public Sub CertidaoValorVenalVarios()
        Abrir(FrmCertidaoValorVenalVarios)
    End Sub

    Public Sub RelCertidaoValorVenal()
        Abrir(FrmRelCertidaoValorVenal)
    End Sub

    Public Sub CertidaoPagamento()
        Abrir(FrmCertidaoPagamento)
    End Sub

    Private Sub CertidãoNegativaDeDébitoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoNegativaDeDébitoToolStripMenuItem.Click
        Abrir(FrmCertidaoNegativa)
    End Sub

    Private Sub CertidãoNegativaVáriosCadastrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoNegativaVáriosCadastrosToolStripMenuItem.Click
        Abrir(FrmCertidaoNegativaVarios)
    End Sub

    Private Sub CertidãoPositivaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoPositivaToolStripMenuItem.Click
        Abrir(FrmCertidaoPositiva)
    End Sub

End Class
