''' <summary>
''' Outcome of a validation: the pass flag plus a message to show.
''' </summary>
Public Class ResultadoValidacao
    Public Property Valido As Boolean
    Public Property Mensagem As String
End Class
