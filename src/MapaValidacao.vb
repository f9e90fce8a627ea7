''' <summary>
''' Plain data holder with no behaviour of its own; each instance pairs a validation code with the
''' statement text, table name and exercise flag that its property comments describe.
''' </summary>
Public Class MapaValidacao
	''' <summary>
	''' Codigo da validação - será o valor do parametro tabela dos usuários.
	''' </summary>
	Public Property TipoValidacao As Integer
	''' <summary>
	''' Statement que será executado para validar o campo de acordo com o codigo.
	''' </summary>
	Public Property Descricao As String
	''' <summary>
	''' Nome da Tabela da codigacão
	''' </summary>
	Public Property Tabela As String
	''' <summary>
	''' Informa se a tabela deve possuir mais de um regitro para o mesmo Codigo (Exercicios)
	''' </summary>
	Public Property ExercicioObrigatorio As Boolean
End Class
