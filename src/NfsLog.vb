''' <summary>
''' Plain record with no behaviour holding an NfsId's status, log date and IP, and reference month
''' and year, plus Nullable boleto, reversal and encerramento fields that stay Nothing until set;
''' IpEstorno is a String, so it also starts as Nothing.
''' </summary>
Public Class NfsLog

#Region " propriedades "

    Public Property Id As Integer
    Public Property LogData As Date
    Public Property LogIp As String
    Public Property NfsId As Integer
    Public Property NfsStatus As Integer
    Public Property BoletoNossonumero As Nullable(Of Long)
    Public Property BoletoVencimento As Nullable(Of Date)
    Public Property ReferenciaMes As Integer
    Public Property ReferenciaAno As Integer
    Public Property IdBoleto As Nullable(Of Integer)
    Public Property DataEstorno As Nullable(Of Date)
    Public Property UsuarioEstorno As Nullable(Of Integer)
    Public Property IpEstorno As String
    Public Property IdEncerramento As Nullable(Of Integer)

#End Region

End Class
