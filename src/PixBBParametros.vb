' Holds client credentials, token endpoint, API address and app key as strings.
Imports System.Runtime.CompilerServices
Public Class PixBBParametros
    Property clientId As String
    Property clientSecret As String
    Property tokenEndpoint As String
    Property urlApi As String
    Property appKey As String
End Class
