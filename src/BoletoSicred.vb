''' <summary>
''' Holds one payment slip's data as plain properties with no logic; dates stay strings, while valor
''' is a Decimal so amounts keep exact cents.
''' </summary>
Public Class BoletoSicred
    Public Property tipoCobranca As String
    Public Property codigoBeneficiario As String
    ''' <summary>
    ''' Created along with the object, so pagador starts non-Nothing and callers can set its fields
    ''' directly.
    ''' </summary>
    Public Property pagador As New pagador
    Public Property especieDocumento As String
    Public Property seuNumero As String
    Public Property nossoNumero As String
    Public Property dataVencimento As String
    Public Property valor As Decimal
End Class

Public Class pagador
    Public Property tipoPessoa As String
    Public Property documento As String
    Public Property nome As String
    Public Property cidade As String
    Public Property uf As String
    Public Property cep As String
End Class

Public Class beneficiarioFinal
    Public Property documento As String
    Public Property tipoPessoa As String
    Public Property nome As String
    Public Property cep As String
End Class
