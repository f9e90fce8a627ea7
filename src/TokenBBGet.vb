''' <summary>
''' Token response fields; expires_in stays text and must be parsed before any arithmetic.
''' </summary>
Public Class TokenBBGet
    Public Property access_token As String
    Public Property token_type As String
    Public Property expires_in As String
    Public Property scope As String
    Public Property refresh_token As String
    Public Property id_token As String
End Class
