' Manages the data_extorno stamps in tb_movimento for FrmExtornar_Movimento. BuscaFechamento shows
' the latest closed movement that has no stamp yet. Gravar stamps one movement, and
' EncerrarMovimentosAbertos closes and stamps every still-open movement numbered after it. Each
' writer opens the shared conn only if it is closed and closes it afterwards.
Imports System.Data.SqlClient

Public Class dbExtornar_Movimento

    Public Sub limpar()
        With FrmExtornar_Movimento
            .TxtFechamento.Text = ""
            .TxtMovimento.Text = ""
            .TxtMotivo.Text = ""
        End With
    End Sub
    ''' <summary>
    ''' Descending order puts the highest closed, unstamped movement first. Mid cuts the date text
    ''' to its first ten characters. When no such movement exists, Rows(0) throws to the caller.
    ''' </summary>
    Sub BuscaFechamento()

        Dim dataset1 As New DataSet
        Dim leitor1 As New SqlDataAdapter("Select movimento,data_fechamento from tb_movimento where not data_fechamento is null and data_extorno is null order by movimento desc", conn)
        leitor1.Fill(dataset1)
        Dim registro1 As DataRow = dataset1.Tables(0).Rows(0)
        FrmExtornar_Movimento.TxtFechamento.Text = Mid(registro1("data_fechamento").ToString, 1, 10)
        FrmExtornar_Movimento.TxtMovimento.Text = registro1("movimento").ToString

    End Sub

    Sub Gravar(ByVal movimento As Integer, ByVal motivo As String)

        Dim Comando_sql = New SqlCommand("", conn)

        Comando_sql.CommandText = "update tb_movimento set usuario_extorno=@usuario_extorno,motivo=@motivo,data_extorno=@data_extorno where movimento = @movimento"
        Comando_sql.Parameters.Add("@movimento", SqlDbType.Int).Value = movimento
        Comando_sql.Parameters.Add("@data_extorno", SqlDbType.DateTime).Value = Now
        Comando_sql.Parameters.Add("@usuario_extorno", SqlDbType.Int).Value = WkCodUsuario
        Comando_sql.Parameters.Add("@motivo", SqlDbType.VarChar, 255).Value = motivo
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Comando_sql.ExecuteNonQuery()
        conn.Close()

    End Sub


    ''' <summary>
    ''' One timestamp and user fill both the closing and the reversal columns. For example, given 10
    ''' with 11 open and 12 closed, only 11 changes, and 9 is never touched.
    ''' </summary>
    Sub EncerrarMovimentosAbertos(ByVal movimento As Integer, ByVal motivo As String)

        Dim Comando_sql = New SqlCommand("", conn)

        Comando_sql.CommandText = "update tb_movimento set data_fechamento=@data_extorno,usuario_fechamento=@usuario_extorno,usuario_extorno=@usuario_extorno,motivo=@motivo,data_extorno=@data_extorno where movimento > @movimento and data_fechamento is null"
        Comando_sql.Parameters.Add("@movimento", SqlDbType.Int).Value = movimento
        Comando_sql.Parameters.Add("@data_extorno", SqlDbType.DateTime).Value = Now
        Comando_sql.Parameters.Add("@usuario_extorno", SqlDbType.Int).Value = WkCodUsuario
        Comando_sql.Parameters.Add("@motivo", SqlDbType.VarChar, 255).Value = motivo
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Comando_sql.ExecuteNonQuery()
        conn.Close()

    End Sub
End Class
