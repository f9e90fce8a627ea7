''' <summary>
''' The highlight colours of the debt categories in the value lookups (FrmConfigCoresConsultaValores):
''' one row of tb_config_cores per category key, holding a KnownColor name or " " for none.
''' </summary>
Public Class dbConfigCores

    ''' <summary>
    ''' The colour saved for the key, " " when none is.
    ''' </summary>
    Public Function BuscarCor(ByVal chave As String) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("Select valor from tb_config_cores where chave = @chave", conn)
            cmd.Parameters.Add("@chave", SqlDbType.VarChar, 30).Value = chave
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim cor As Object = cmd.ExecuteScalar()
            conn.Close()
            If cor Is Nothing OrElse IsDBNull(cor) OrElse cor.ToString = "" Then Return " "
            Return cor.ToString
        Catch ex As Exception
            conn.Close()
            Return " "
        End Try
    End Function

    ''' <summary>
    ''' Every saved key and colour (columns chave and valor).
    ''' </summary>
    Public Function BuscarCores() As DataTable
        Dim ds As New DataSet
        Try
            Dim da As New SqlClient.SqlDataAdapter("Select chave,valor from tb_config_cores", conn)
            da.Fill(ds)
            Return ds.Tables(0)
        Catch ex As Exception
            Return New DataTable
        End Try
    End Function

    ''' <summary>
    ''' Saves the colour of a key, adding the key the first time. "sucesso", or the error text.
    ''' </summary>
    Public Function AtualizarCor(ByVal chave As String, ByVal valor As String) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("update tb_config_cores set valor = @valor where chave = @chave", conn)
            cmd.Parameters.Add("@chave", SqlDbType.VarChar, 30).Value = chave
            cmd.Parameters.Add("@valor", SqlDbType.VarChar, 50).Value = valor
            If conn.State = ConnectionState.Closed Then conn.Open()
            If cmd.ExecuteNonQuery() = 0 Then
                cmd.CommandText = "INSERT INTO tb_config_cores(chave,valor) VALUES (@chave,@valor)"
                cmd.ExecuteNonQuery()
            End If
            conn.Close()
            Return "sucesso"
        Catch ex As Exception
            conn.Close()
            Return "Erro ao gravar a cor: " & ex.Message
        End Try
    End Function

End Class
