' Carries one payment request's creation timestamp, state, version and QR code data, all as
' strings.
Imports System.Runtime.CompilerServices
Public Class PixBBGet
    Property timestampCriacaoSolicitacao As String
    Property estadoSolicitacao As String
    Property codigoConciliacaoSolicitante As String
    Property numeroVersaoSolicitacaoPagamento As String
    Property linkQrCode As String
    Property qrCode As String

End Class
