Public Class dbPixBBMap

    Public Property numeroConvenio As Integer
    Public Property indicadorCodigoBarras As String
    Public Property codigoGuiaRecebimento As String
    Public Property codigoSolicitacaoBancoCentralBrasil As String
    Public Property valorOriginalSolicitacao As Decimal
    Public Property nomeDevedor As String
    ''' <summary>
    ''' GerarQrCodePix overwrites this with the seconds left until the due date before serializing,
    ''' e.g. 86400 for a due date one day ahead.
    ''' </summary>
    Public Property quantidadeSegundoExpiracao As Decimal

End Class
