''' <summary>
''' Plain record with no behaviour: Id, generation date, and competence month and year always hold
''' values, while the user, due date, period bounds and reversal date and user are Nullable, so an
''' unset value stays Nothing rather than zero or Date.MinValue.
''' </summary>
Public Class NfsEncerramentoMovimento
    Public Property Id As Integer
    Public Property Data_geracao As Date
    Public Property Id_usuario As Nullable(Of Integer)
    Public Property CpfCnpj As String
    Public Property Vencimento As Nullable(Of Date)
    Public Property Periodo_ini As Nullable(Of Date)
    Public Property Periodo_fim As Nullable(Of Date)
    Public Property Data_estorno As Nullable(Of Date)
    Public Property Id_usuario_estorno As Nullable(Of Integer)
    Public Property Motivo_estorno As String
    Public Property Tipo As String
    Public Property Ano_competencia As Integer
    Public Property Mes_competencia As Integer
    Public Property Seqsistema As Long
    Public Property nossonumero As Double
    Public Property valor As Decimal
End Class
