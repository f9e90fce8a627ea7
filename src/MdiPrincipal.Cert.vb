''' <summary>
''' Menu routines and handlers of the certificates (part CERT): negative and positive debt
''' certificates, for one and for several registers, the address-update certificate, the sale-value
''' certificates and their print, and the payment certificate. The screens' data classes write into
''' the forms' default instances, so the default instance is the one shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirCert(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Public Sub Certidao()
        AbrirCert(FrmCertidao)
    End Sub

    Public Sub CertidaoValorVenal()
        AbrirCert(FrmCertidaoValorVenal)
    End Sub

    Public Sub CertidaoValorVenalVarios()
        AbrirCert(FrmCertidaoValorVenalVarios)
    End Sub

    Public Sub RelCertidaoValorVenal()
        AbrirCert(FrmRelCertidaoValorVenal)
    End Sub

    Public Sub CertidaoPagamento()
        AbrirCert(FrmCertidaoPagamento)
    End Sub

    Private Sub CertidãoNegativaDeDébitoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoNegativaDeDébitoToolStripMenuItem.Click
        AbrirCert(FrmCertidaoNegativa)
    End Sub

    Private Sub CertidãoNegativaVáriosCadastrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoNegativaVáriosCadastrosToolStripMenuItem.Click
        AbrirCert(FrmCertidaoNegativaVarios)
    End Sub

    Private Sub CertidãoPositivaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoPositivaToolStripMenuItem.Click
        AbrirCert(FrmCertidaoPositiva)
    End Sub

End Class
