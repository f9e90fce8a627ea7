''' <summary>
''' The body of a Banco do Brasil collection registration (slip with Pix) as dbEmissao_Boleto fills
''' it and dbPixBB.GerarBBCobranca sends it as JSON; the names are the API's field names.
''' </summary>
Public Class dbCobrancaBBApi

    Public Property numeroConvenio As Integer
    Public Property numeroCarteira As Integer
    Public Property numeroVariacaoCarteira As Integer
    Public Property codigoModalidade As Integer
    Public Property dataEmissao As String
    Public Property dataVencimento As String
    Public Property valorOriginal As Decimal
    Public Property numeroTituloBeneficiario As String
    Public Property numeroTituloCliente As String
    Public Property pagador As dbPagador
    Public Property indicadorPix As String
    Public Property idLocationPix As Integer

End Class
