Imports MySql.Data
Imports MySql.Data.MySqlClient
''' <summary>
''' Reads and stamps cash-register movements in tb_movimento for FrmExtornar_Movimento, sharing the
''' module-level conn.
''' </summary>
Public Class dbExtornar_Movimento

    Public Sub limpar()
        FrmExtornar_Movimento.TxtFechamento.Text = ""
        FrmExtornar_Movimento.TxtMovimento.Text = ""
        FrmExtornar_Movimento.TxtMotivo.Text = ""
    End Sub
    ''' <summary>
    ''' Shows the highest-numbered movement that is closed and not reversed. With none, the
    ''' fields stay empty and the screen says there is no closing to reverse.
    ''' </summary>
    Public Sub BuscaFechamento()
        Dim DataSet As New DataSet
        Dim DataAdapter As New SqlClient.SqlDataAdapter("Select movimento,data_fechamento from tb_movimento where not data_fechamento is null and data_extorno is null order by movimento desc", conn)
        DataAdapter.Fill(DataSet)
        If DataSet.Tables(0).Rows.Count = 0 Then Exit Sub
        Dim datatable As DataRow

        datatable = DataSet.Tables(0).Rows(0)

        ' Keeps the first ten characters of the timestamp text, which under a day/month/year
        ' culture is the date without its time.
        FrmExtornar_Movimento.TxtFechamento.Text = Mid(datatable("data_fechamento").ToString(), 1, 10)
        FrmExtornar_Movimento.TxtMovimento.Text = datatable("movimento").ToString()
    End Sub
    ''' <summary>
    ''' Once data_extorno is set, BuscaFechamento skips this movement and offers the next lower
    ''' closed one.
    ''' </summary>
    Public Sub Gravar(ByVal movimento As Integer, ByVal motivo As String)

        Dim cmdGravar As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

        cmdGravar.CommandText = "update tb_movimento set usuario_extorno=@usuario_extorno,motivo=@motivo,data_extorno=@data_extorno where movimento = @movimento"

        cmdGravar.Parameters.Add("@movimento", SqlDbType.Int).Value = movimento
        cmdGravar.Parameters.Add("@data_extorno", SqlDbType.DateTime).Value = Now
        cmdGravar.Parameters.Add("@usuario_extorno", SqlDbType.Int).Value = CadSis.WkCodUsuario
        cmdGravar.Parameters.Add("@motivo", SqlDbType.VarChar, 255).Value = motivo

        If conn.State = ConnectionState.Closed Then conn.Open()

        cmdGravar.ExecuteNonQuery()

        conn.Close()

    End Sub

    ''' <summary>
    ''' Closes and reverses every still-open movement above the given number with one time and user.
    ''' For 40, open 41 and 42 are stamped, while an already closed 43 is left unchanged.
    ''' </summary>
    Public Sub EncerrarMovimentosAbertos(ByVal movimento As Integer, ByVal motivo As String)

        Dim cmdGravar As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

        cmdGravar.CommandText = "update tb_movimento set data_fechamento=@data_extorno,usuario_fechamento=@usuario_extorno,usuario_extorno=@usuario_extorno,motivo=@motivo,data_extorno=@data_extorno where movimento > @movimento and data_fechamento is null"

        cmdGravar.Parameters.Add("@movimento", SqlDbType.Int).Value = movimento
        cmdGravar.Parameters.Add("@data_extorno", SqlDbType.DateTime).Value = Now
        cmdGravar.Parameters.Add("@usuario_extorno", SqlDbType.Int).Value = CadSis.WkCodUsuario
        cmdGravar.Parameters.Add("@motivo", SqlDbType.VarChar, 255).Value = motivo

        If conn.State = ConnectionState.Closed Then conn.Open()

        cmdGravar.ExecuteNonQuery()

        conn.Close()

    End Sub

End Class
