''' <summary>
''' Plain result holder grouping a tracking code, certificate type ID and name, a validity flag, and
''' linked Web_Tb_Certidao and NfsHash objects.
''' </summary>
Public Class AutenticarResultado
    Public Property CodRastreio As String
    Public Property TipoCertidaoID As Integer
    Public Property TipoCertidaoNome As String
    Public Property Valido As Boolean
    Public Property Certidao As Web_Tb_Certidao
    Public Property Nota As NfsHash
    Public Property CertidaoID As Integer
End Class
