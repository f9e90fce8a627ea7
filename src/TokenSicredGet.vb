''' <summary>
''' Token response fields, including refresh_expires_in; both lifetimes stay strings and need
''' parsing before any arithmetic.
''' </summary>
Public Class TokenSicredGet
    Public Property scope As String
    Public Property access_token As String
    Public Property expires_in As String
    Public Property refresh_expires_in As String
    Public Property refresh_token As String
    Public Property token_type As String
    Public Property id_token As String
End Class
