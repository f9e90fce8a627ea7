''' <summary>
''' Holds one NfsLivroFiscal record, with reference year and month, Situacao, closing data and
''' optional estorno, boleto and encerramento links, all filled by a single constructor that copies
''' its arguments into the properties.
''' </summary>
Public Class NfsLivroFiscal

    ''' <summary>
    ''' The constructor never sets ID, so it stays 0 until assigned later.
    ''' </summary>
    Public Property ID As Integer
    Public Property CodigoVerificacao As String
    Public Property PrestadorCpfCnpj As String
    Public Property ReferenciaAno As String
    Public Property ReferenciaMes As String
    Public Property Situacao As Integer?
    Public Property EncerramentoData As Date?
    Public Property EncerramentoIP As String
    Public Property EstornoData As Date?
    Public Property EstornoIP As String
    Public Property BoletoID As Integer?
    Public Property EncerramentoID As Integer?

    ''' <summary>
    ''' situacao and encerramentoData are not nullable here, so a constructed instance always has
    ''' both set, even though their properties accept Nothing.
    ''' </summary>
    Public Sub New(codigoVerificacao As String, prestadorCpfCnpj As String, referenciaAno As String, referenciaMes As String, situacao As Integer,
                   encerramentoData As Date, encerramentoIP As String, estornoData As Date?, estornoIP As String, boletoID As Integer?, encerramentoID As Integer?)
        Me.CodigoVerificacao = codigoVerificacao
        Me.PrestadorCpfCnpj = prestadorCpfCnpj
        Me.ReferenciaAno = referenciaAno
        Me.ReferenciaMes = referenciaMes
        Me.Situacao = situacao
        Me.EncerramentoData = encerramentoData
        Me.EncerramentoIP = encerramentoIP
        ' EstornoIP is copied only when estornoData has a value, so an IP passed without a date is
        ' dropped and the property stays Nothing.
        If estornoData.HasValue Then
            Me.EstornoData = estornoData
            Me.EstornoIP = estornoIP
        End If
        If boletoID.HasValue Then
            Me.BoletoID = boletoID
        End If
        If encerramentoID.HasValue Then
            Me.EncerramentoID = encerramentoID
        End If
    End Sub
End Class
