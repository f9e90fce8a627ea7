''' <summary>
''' Plain city record with code, name and state abbreviation, and no logic.
''' </summary>
Public Class CidadeInfo
    Public Property Codigo As Integer
    Public Property Nome As String
    Public Property UF As String
End Class
