' Three plain data holders with no logic: a validation-type mapping with its table and
' ExercicioObrigatorio flag, a city record with code, name and UF, and a result pairing validity
' with a message.
Imports System.Data.SqlClient

Public Class MapaValidacao
    Public Property TipoValidacao As Integer
    Public Property Descricao As String
    Public Property Tabela As String
    Public Property ExercicioObrigatorio As Boolean
End Class

Public Class CidadeInfo
    Public Property Codigo As Integer
    Public Property Nome As String
    Public Property UF As String
End Class

Public Class ResultadoValidacao
    Public Property Valido As Boolean
    Public Property Mensagem As String
End Class
