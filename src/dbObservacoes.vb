''' <summary>
''' Reads and writes the note kept in tb_observacoes for one pair of sistema and cadastro, through
''' conn and the default FrmObservacoes instance.
''' </summary>
Public Class dbObservacoes

    ''' <summary>
    ''' Counts the rows for the key, then runs an INSERT when there are none or an UPDATE otherwise,
    ''' reusing the same command and its two key parameters.
    ''' </summary>
    Public Sub Gravar(ByVal sistema As Integer, ByVal cadastro As Double, ByVal observacoes As String)


        Dim consulta As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
        Dim resultado As Integer
        consulta.CommandText = "Select count(*) from tb_observacoes WHERE sistema = @sistema and cadastro = @cadastro"
        consulta.Connection = conn
        consulta.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        consulta.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        ' Opens conn only if it is closed and closes it after each statement, so every call leaves
        ' conn closed.
        If conn.State = ConnectionState.Closed Then conn.Open()
        resultado = CInt(consulta.ExecuteScalar())
        conn.Close()

        ' The INSERT names no columns, so it relies on the table holding sistema, cadastro and
        ' observacoes in that order.
        If resultado = 0 Then
            'INCLUIR

            consulta.CommandText = "INSERT INTO tb_observacoes VALUES (@sistema,@cadastro,@observacoes)"
        Else
            'ALTERAR

            consulta.CommandText = "UPDATE tb_observacoes SET observacoes = @observacoes WHERE sistema = @sistema and cadastro = @cadastro"

        End If

        ' Added after the statement is chosen because both statements use it.
        consulta.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes


        If conn.State = ConnectionState.Closed Then conn.Open()
        consulta.ExecuteNonQuery()
        conn.Close()


    End Sub

    ''' <summary>
    ''' Clears the box first so that a key with no row shows an empty note. When rows exist, the
    ''' first row's observacoes fills the box.
    ''' </summary>
    Public Sub Carregar(ByVal sistema As Integer, ByVal cadastro As Double)
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_observacoes where sistema = @sistema and cadastro=@cadastro", conn)
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            FrmObservacoes.TxtObservacoes.Text = dr("observacoes").ToString


        End If


    End Sub

    Public Sub limpar()
        With FrmObservacoes
            .TxtObservacoes.Text = ""
        End With

    End Sub

End Class
