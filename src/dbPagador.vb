''' <summary>
''' The payer of a Banco do Brasil charge (dbCobrancaBBApi.pagador): tipoInscricao 1 for a CPF,
''' 2 for a CNPJ, 0 for none.
''' </summary>
Public Class dbPagador
    Public Property tipoInscricao As Integer
    Public Property numeroInscricao As String
    Public Property nome As String
End Class
