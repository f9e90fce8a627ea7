''' <summary>
''' Lists streets that have no dt_exclusao in two combo boxes, one for the street being replaced and
''' one for its replacement, and runs the SQL that moves references from one street code to another.
''' Each write method builds a parameterized command on the shared connection conn, opens it only if
''' it is closed, runs one statement and closes it. Each statement therefore commits on its own,
''' with no transaction spanning them. No method calls another, so the caller sets the order of the
''' log entry, the water, property-tax and fiscal updates, and the retirement of the old street.
''' </summary>
Public Class dbAlteracaoRuas
    ''' <summary>
    ''' Resets both street pickers and their code boxes. It sets the delete option back to "1 -
    ''' Sim", so after a reset the old street is marked for removal by default.
    ''' </summary>
    Public Sub limpar()
        FrmAlteracaoRuas.CmbLogradouro.SelectedValue = -1
        FrmAlteracaoRuas.TxtCod_Logradouro.Text = ""
        FrmAlteracaoRuas.CmbLogradouro1.SelectedValue = -1
        FrmAlteracaoRuas.TxtCod_Logradouro1.Text = ""
        FrmAlteracaoRuas.CmbExcluir.Text = "1 - Sim"

    End Sub

    Public Sub AlimentaLogradouro()
        Try
            ' Only streets without dt_exclusao are listed, so a retired street cannot be picked as
            ' source or target. If the query fails, the combo stays unbound and the error is
            ' shown.
            Dim td As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim dataSet As DataSet = New DataSet()
            td.Fill(dataSet)
            ' Using descr as the display text and codigo as the value makes SelectedValue return
            ' the street code, which is the integer the update methods expect.
            FrmAlteracaoRuas.CmbLogradouro.DataSource = dataSet.Tables(0).DefaultView
            FrmAlteracaoRuas.CmbLogradouro.DisplayMember = "descr"
            FrmAlteracaoRuas.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same query as AlimentaLogradouro but fills its own DataSet. The second combo
    ''' therefore gets its own view, so choosing a street in one list does not move the selection in
    ''' the other through a shared data source.
    ''' </summary>
    Public Sub AlimentaLogradouro1()
        Try
            Dim td As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim dataSet As DataSet = New DataSet()
            td.Fill(dataSet)
            FrmAlteracaoRuas.CmbLogradouro1.DataSource = dataSet.Tables(0).DefaultView
            FrmAlteracaoRuas.CmbLogradouro1.DisplayMember = "descr"
            FrmAlteracaoRuas.CmbLogradouro1.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one history row with the old code, the new code and the delete choice as text,
    ''' stamped with WkCodUsuario and the local time from Now. Errors from opening or executing are
    ''' not caught here and reach the caller.
    ''' </summary>
    Public Function GravarLogradouroManut(logradouro_anterior As Integer, logradouro_atual As Integer, ByVal excluir_logradouro As String)
        Dim Comando As SqlClient.SqlCommand
        Comando = New SqlClient.SqlCommand("", conn)
        Comando.CommandText = "insert into tb_logradouro_manutencao(logradouro_anterior,logradouro_atual,excluir_logradouro,usuario,data_hora) values " & _
        "(@logradouro_anterior,@logradouro_atual,@excluir_logradouro,@usuario,@data_hora)"
        Comando.Parameters.Add("@logradouro_anterior", SqlDbType.Int).Value = logradouro_anterior
        Comando.Parameters.Add("@logradouro_atual", SqlDbType.Int).Value = logradouro_atual
        Comando.Parameters.Add("@excluir_logradouro", SqlDbType.VarChar).Value = excluir_logradouro
        Comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Comando.Parameters.Add("@data_hora", SqlDbType.DateTime).Value = Now

        Comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Comando.ExecuteNonQuery()
        conn.Close()
    End Function
    ''' <summary>
    ''' Retires a street by stamping dt_exclusao and usuario_exclusao instead of deleting the row.
    ''' Both combo queries filter on dt_exclusao is null, so the street is left out of both lists
    ''' the next time they load.
    ''' </summary>
    Public Sub DeletaLogradouro(ByVal codigo As Integer)
        Dim Comando As SqlClient.SqlCommand
        Comando = New SqlClient.SqlCommand("", conn)
        Comando.CommandText = "update tb_logradouro set dt_exclusao = @data,usuario_exclusao=@usuario WHERE codigo = @codigo"
        Comando.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        Comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Comando.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Repoints every water-connection row from the old street code to the new one, with no year
    ''' filter. A code with no matching rows updates nothing and raises no error.
    ''' </summary>
    Public Sub AtualizaAgua(logradouro_anterior As Integer, logradouro_atual As Integer)
        Dim Comando As SqlClient.SqlCommand
        Comando = New SqlClient.SqlCommand("", conn)
        Comando.CommandText = "update tb_cadlig_agua set cod_logradouro = @logradouro_atual WHERE cod_logradouro = @logradouro_anterior"
        Comando.Parameters.Add("@logradouro_atual", SqlDbType.Int).Value = logradouro_atual
        Comando.Parameters.Add("@logradouro_anterior", SqlDbType.Int).Value = logradouro_anterior
        Comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Comando.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Only property-tax rows of the exercise in WkExercicio are moved. Rows of other exercises
    ''' keep the old street code.
    ''' </summary>
    Public Sub AtualizaIptu(logradouro_anterior As Integer, logradouro_atual As Integer)
        Dim Comando As SqlClient.SqlCommand
        Comando = New SqlClient.SqlCommand("", conn)
        Comando.CommandText = "update tb_cadastro_iptu set codigo_logradouro = @logradouro_atual WHERE codigo_logradouro = @logradouro_anterior and exercicio= @exercicio"
        Comando.Parameters.Add("@logradouro_atual", SqlDbType.Int).Value = logradouro_atual
        Comando.Parameters.Add("@logradouro_anterior", SqlDbType.Int).Value = logradouro_anterior
        ' AddWithValue takes the parameter's SQL type from the runtime type of WkExercicio instead
        ' of a declared SqlDbType.
        Comando.Parameters.AddWithValue("@exercicio", WkExercicio)
        Comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Comando.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Same repointing as AtualizaAgua, on the fiscal register, where the street column is named
    ''' logradouro.
    ''' </summary>
    Public Sub AtualizaFiscal(logradouro_anterior As Integer, logradouro_atual As Integer)
        Dim Comando As SqlClient.SqlCommand
        Comando = New SqlClient.SqlCommand("", conn)
        Comando.CommandText = "update tb_cadastro_fiscal set logradouro = @logradouro_atual WHERE logradouro = @logradouro_anterior"
        Comando.Parameters.Add("@logradouro_atual", SqlDbType.Int).Value = logradouro_atual
        Comando.Parameters.Add("@logradouro_anterior", SqlDbType.Int).Value = logradouro_anterior
        Comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Comando.ExecuteNonQuery()
        conn.Close()
    End Sub
End Class
