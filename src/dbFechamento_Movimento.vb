' Finds the open cash movement and records its closing. BuscaNumeroMovimento puts the
' highest-numbered movement without a closing date, and its opening date, on the screen. Gravar
' stamps the closing date and user on the movement number it is given, and Limpar resets the
' screen to today and the logged-in user.
Imports System.Data.SqlClient

''' <summary>
''' Closing of the open cash movement (FrmFechamento_Movimento): the open movement is the highest
''' tb_movimento number with no closing date.
''' </summary>
Public Class dbFechamento_Movimento

    Public Sub Limpar()
        FrmFechamento_Movimento.TxtMovimento.Text = ""
        FrmFechamento_Movimento.TxtUsuario_Abertura.Text = WkUsuario
        FrmFechamento_Movimento.TxtData_Abertura.Value = Today
        FrmFechamento_Movimento.TxtData_Fechamento.Value = Today
    End Sub

    Public Sub BuscaNumeroMovimento()
        Dim dt As New DataTable
        ' TOP 1 with the descending order picks the highest open number. When none is open, the
        ' fields keep the values Limpar set.
        Dim da As New SqlDataAdapter("Select top 1 movimento, data_abertura from tb_movimento where data_fechamento is null order by movimento desc", conn)
        da.Fill(dt)
        If dt.Rows.Count > 0 Then
            FrmFechamento_Movimento.TxtMovimento.Text = dt.Rows(0)("movimento").ToString
            FrmFechamento_Movimento.TxtData_Abertura.Value = dt.Rows(0)("data_abertura")
        End If
    End Sub

    Public Sub Gravar(ByVal movimento As Integer, ByVal data_fechamento As Date, ByVal usuario As Integer)
        ' Any database error propagates to the caller, because there is no Try here.
        Dim cmd As New SqlCommand("UPDATE tb_movimento SET data_fechamento = @data_fechamento, usuario_fechamento = @usuario WHERE movimento = @movimento", conn)
        cmd.Parameters.Add("@data_fechamento", SqlDbType.DateTime).Value = data_fechamento
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
        cmd.Parameters.Add("@movimento", SqlDbType.Int).Value = movimento
        ' The shared conn is opened only if it is closed and is closed again after the update.
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

End Class
