''' <summary>
''' Backs the street-merge screen: it fills and resets the two street pickers on FrmAlteracaoRuas
''' and runs each merge step against the shared conn. Every write opens the connection only if it is
''' closed and closes it again afterwards.
''' </summary>
Public Class dbAlteracaoRuas
    ''' <summary>
    ''' Leaves both pickers with no street selected (SelectedValue -1), empties their code boxes and
    ''' puts the retire choice back to its "1 - Sim" text.
    ''' </summary>
    Sub limpar()
        FrmAlteracaoRuas.CmbLogradouro.SelectedValue = -1
        FrmAlteracaoRuas.TxtCod_Logradouro.Text = ""
        FrmAlteracaoRuas.CmbLogradouro1.SelectedValue = -1
        FrmAlteracaoRuas.TxtCod_Logradouro1.Text = ""
        FrmAlteracaoRuas.CmbExcluir.Text = "1 - Sim"
    End Sub
    ''' <summary>
    ''' Lists only streets that have not been retired (dt_exclusao null), ordered by name. The combo
    ''' shows nome through the descr alias and returns codigo as its value.
    ''' </summary>
    Sub AlimentaLogradouro()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmAlteracaoRuas.CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            FrmAlteracaoRuas.CmbLogradouro.DisplayMember = "descr"
            FrmAlteracaoRuas.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub
    ''' <summary>
    ''' Runs the same query as AlimentaLogradouro but fills its own DataSet and view. Because of
    ''' this the second combo keeps a selection separate from the first.
    ''' </summary>
    Sub AlimentaLogradouro1()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmAlteracaoRuas.CmbLogradouro1.DataSource = ds.Tables(0).DefaultView
            FrmAlteracaoRuas.CmbLogradouro1.DisplayMember = "descr"
            FrmAlteracaoRuas.CmbLogradouro1.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' Writes one log row per merge: the old and new street codes, the retire choice text exactly
    ''' as passed in, the current WkCodUsuario and the local time from Now.
    ''' </summary>
    Function GravarLogradouroManut(ByVal logradouro_anterior As Integer, ByVal logradouro_atual As Integer, ByVal excluir_logradouro As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "insert into tb_logradouro_manutencao(logradouro_anterior,logradouro_atual,excluir_logradouro,usuario,data_hora) values (@logradouro_anterior,@logradouro_atual,@excluir_logradouro,@usuario,@data_hora)"
        cmd.Parameters.Add("@logradouro_anterior", SqlDbType.Int).Value = logradouro_anterior
        cmd.Parameters.Add("@logradouro_atual", SqlDbType.Int).Value = logradouro_atual
        cmd.Parameters.Add("@excluir_logradouro", SqlDbType.VarChar).Value = excluir_logradouro
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@data_hora", SqlDbType.DateTime).Value = Now

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        ' Closes the connection even when it was already open before this call.
        conn.Close()
    End Function
    ''' <summary>
    ''' Retires a street by stamping dt_exclusao and usuario_exclusao instead of removing the row.
    ''' That stamp is what drops the street out of both picker queries.
    ''' </summary>
    Sub DeletaLogradouro(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "update tb_logradouro set dt_exclusao = @data,usuario_exclusao=@usuario WHERE codigo = @codigo"
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Moves every water connection on the old street to the new code, whatever its year.
    ''' </summary>
    Sub AtualizaAgua(ByVal logradouro_anterior As Integer, ByVal logradouro_atual As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "update tb_cadlig_agua set cod_logradouro = @logradouro_atual WHERE cod_logradouro = @logradouro_anterior"
        cmd.Parameters.Add("@logradouro_atual", SqlDbType.Int).Value = logradouro_atual
        cmd.Parameters.Add("@logradouro_anterior", SqlDbType.Int).Value = logradouro_anterior

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Moves only property-tax records of the current exercicio, which is WkExercicio sent as a
    ''' string. Records from other years keep the old street code.
    ''' </summary>
    Sub AtualizaIptu(ByVal logradouro_anterior As Integer, ByVal logradouro_atual As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "update tb_cadastro_iptu set codigo_logradouro = @logradouro_atual WHERE codigo_logradouro = @logradouro_anterior and exercicio= @exercicio"
        cmd.Parameters.Add("@logradouro_atual", SqlDbType.Int).Value = logradouro_atual
        cmd.Parameters.Add("@logradouro_anterior", SqlDbType.Int).Value = logradouro_anterior
        cmd.Parameters.AddWithValue("@exercicio", CStr(WkExercicio))

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' In the business registry the street column is named logradouro. All matching rows change,
    ''' with no year filter.
    ''' </summary>
    Sub AtualizaFiscal(ByVal logradouro_anterior As Integer, ByVal logradouro_atual As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "update tb_cadastro_fiscal set logradouro = @logradouro_atual WHERE logradouro = @logradouro_anterior"
        cmd.Parameters.Add("@logradouro_atual", SqlDbType.Int).Value = logradouro_atual
        cmd.Parameters.Add("@logradouro_anterior", SqlDbType.Int).Value = logradouro_anterior

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

End Class
