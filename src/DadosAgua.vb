''' <summary>
''' Holds one water-data row for a chosen year and month, including its stored query text and the
''' query's result as text.
''' </summary>
Public Class DadosAgua

    Public Property ano As Integer
    Public Property mes As Integer
    Public Property id As Integer
    Public Property tipo As String
    Public Property descricao As String
    Public Property consulta As String
    Public Property medida As String
    Public Property resultado As String

End Class
