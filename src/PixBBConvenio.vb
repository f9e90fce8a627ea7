' Holds one agreement's identifiers, key and client credentials, plus the token and API addresses,
' all as plain strings.
Imports System.Runtime.CompilerServices
Public Class PixBBConvenio
    Property idConvenio As String
    Property convenioPix As String
    Property chaveAleatoria As String
    Property clientId As String
    Property clientSecret As String
    Property tokenEndpoint As String
    Property urlApi As String
    Property appKey As String
End Class
