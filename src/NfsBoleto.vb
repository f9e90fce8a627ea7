' Holds one record's values as plain auto-properties with no logic or validation; every member
' except Id and Seqsistema is nullable or a String, so an unset value reads as Nothing.
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Public Class NfsBoleto
    ''' <summary>
    ''' Chave Primária/ Auto Incremento
    ''' </summary>
    Public Property Id() As Integer
    ''' <summary>
    ''' Nullable(Of Date) lets an unset date stay Nothing instead of Date.MinValue.
    ''' </summary>
    Public Property Data_geracao() As Nullable(Of Date)
    Public Property Id_usuario() As Nullable(Of Integer)
    Public Property CpfCnpj() As String
    Public Property Id_tipo_arrecadacao() As Nullable(Of Integer)
    Public Property Vencimento_guia() As Nullable(Of Date)
    Public Property Valor() As Nullable(Of Decimal)
    Public Property Periodo_ini() As Nullable(Of Date)
    Public Property Periodo_fim() As Nullable(Of Date)
    ''' <summary>
    ''' Long rather than Integer, so values above 2147483647 fit.
    ''' </summary>
    Public Property Nossonumero() As Nullable(Of Long)
    Public Property Parcela() As Nullable(Of Integer)
    Public Property Data_extorno() As Nullable(Of Date)
    Public Property Id_usuario_extorno() As Nullable(Of Integer)
    Public Property Motivo_extorno() As String
    Public Property Tipo() As String
    Public Property Ano_competencia() As Nullable(Of Integer)
    Public Property Mes_competencia() As Nullable(Of Integer)
    Public Property Ip_extorno() As String
    ''' <summary>
    ''' A non-nullable Long, so an unset value reads 0 and cannot be told apart from a stored 0.
    ''' </summary>
    Public Property Seqsistema() As Long

End Class
