''' <summary>
''' Describes one full payment request: agreement number, Decimal amount, debtor contact and
''' identity fields, and a list of code-text pairs. Country and area codes are Integer, which drops
''' any leading zeros, while the phone number stays text.
''' </summary>
Public Class dbPixBBMapCompleto
    Public Property numeroConvenio As Integer
    Public Property indicadorCodigoBarras As String
    Public Property codigoGuiaRecebimento As String
    Public Property codigoSolicitacaoBancoCentralBrasil As String
    Public Property valorOriginalSolicitacao As Decimal
    Public Property emailDevedor As String
    Public Property codigoPaisTelefoneDevedor As Integer
    Public Property dddTelefoneDevedor As Integer
    Public Property numeroTelefoneDevedor As String
    Public Property descricaoSolicitacaoPagamento As String
    Public Property cpfDevedor As String
    Public Property cnpjDevedor As String
    Public Property nomeDevedor As String
    Public Property quantidadeSegundoExpiracao As Decimal
    ''' <summary>
    ''' Not initialized, so it stays Nothing until a list is assigned; check it before iterating.
    ''' </summary>
    Public Property listaInformacaoAdicional As List(Of listaInformacaoAdicional)
End Class
Public Class listaInformacaoAdicional
    Public Property codigoInformacaoAdicional As String
    Public Property textoInformacaoAdicional As String
End Class
