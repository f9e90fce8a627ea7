''' <summary>
''' Plain property holder pairing a hash and verification code with a number, issue date, machine
''' IP, contributor, exercise year, Seqsistema and provider CpfCnpj.
''' </summary>
Public Class NfsHash

    Public Property Hash1 As String

    Public Property CodigoVerificacao As String

    Public Property NfsNum As Integer

    Public Property DataEmissao As Date

    Public Property IpMaquina As String

    Public Property Contribuinte As Integer

    Public Property Seqsistema As Double

    Public Property Exercicio As Integer

    Public Property PrestadorCpfCnpj As String

End Class
