''' <summary>
''' Plain record with no behaviour holding a certificate's tracking string, sequence, type code,
''' number, issue and validity dates, contributor, machine IP, bank type, exercise year, system code
''' and description, value and NossoNumero.
''' </summary>
Public Class Web_Tb_Certidao

    Public Property Rastreamento As String

    Public Property Sequencial As Integer

    Public Property TipoCertidao As Integer

    Public Property Numero As Long

    Public Property DataEmissao As Date

    Public Property Contribuinte As Integer

    Public Property IpMaquina As String

    Public Property TipoBanco As String

    Public Property Exercicio As Integer

    Public Property Validade As Date

    Public Property Sistema As Integer

    Public Property SistemaDesc As String

    Public Property Valor As Decimal

    Public Property NossoNumero As Long

End Class
