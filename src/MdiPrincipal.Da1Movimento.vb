''' <summary>
''' The routine of Movimentação CDA (part DA-1): the certificate movement screen, captioned
''' "Execução - Pagamento" and headed "MOVIMENTAÇÃO DE CDA" (FrmExecucaoBaixaParcial).
''' </summary>
Partial Class MdiPrincipal

    Public Sub MovimentacaoCDA()
        FrmExecucaoBaixaParcial.MdiParent = Me
        FrmExecucaoBaixaParcial.Show()
        FrmExecucaoBaixaParcial.BringToFront()
    End Sub

End Class
