''' <summary>
''' Data access of the conservation states (tb_estadoconservacao_iptu: exercicio, codigo,
''' descricao, valor), keyed by year and code. Loaded values go into the default instance of
''' FrmEstadoConservacao_Iptu.
''' </summary>
Public Class dbEstadoConservacao_Iptu

    Private Sub Parametros(ByVal cmd As SqlClient.SqlCommand, ByVal exercicio As Integer, ByVal codigo As Integer)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
    End Sub

    Public Function VerificaChave(ByVal exercicio As Integer, ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_estadoconservacao_iptu WHERE exercicio = @exercicio and codigo = @codigo", conn)
        Parametros(cmd, exercicio, codigo)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()
        Return existe
    End Function

    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("delete from tb_estadoconservacao_iptu WHERE exercicio = @exercicio and codigo = @codigo", conn)
        Parametros(cmd, exercicio, codigo)
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts a new year/code pair, otherwise rewrites description and value (the screen asks
    ''' before overwriting).
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal descricao As String, ByVal valor As Decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        If VerificaChave(exercicio, codigo) = 0 Then
            cmd.CommandText = "INSERT INTO tb_estadoconservacao_iptu (exercicio,codigo,descricao,valor) VALUES (@exercicio,@codigo,@descricao,@valor)"
        Else
            cmd.CommandText = "UPDATE tb_estadoconservacao_iptu SET descricao = @descricao,valor = @valor WHERE exercicio = @exercicio and codigo = @codigo"
        End If
        Parametros(cmd, exercicio, codigo)
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Carregar(ByVal exercicio As Integer, ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_estadoconservacao_iptu where exercicio = @exercicio and codigo = @codigo", conn)
        Parametros(da.SelectCommand, exercicio, codigo)
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        FrmEstadoConservacao_Iptu.TxtExercicio.Text = row.Item("exercicio").ToString
        FrmEstadoConservacao_Iptu.TxtCodigo.Text = row.Item("codigo").ToString
        FrmEstadoConservacao_Iptu.TxtDescricao.Text = row.Item("descricao").ToString
        FrmEstadoConservacao_Iptu.TxtValor.Text = If(IsDBNull(row.Item("valor")), "", FormatNumber(row.Item("valor"), 4))
    End Sub

    ''' <summary>
    ''' Clears code, description and value; the year stays for the next state of the same year.
    ''' </summary>
    Public Sub limpar()
        FrmEstadoConservacao_Iptu.TxtCodigo.Text = ""
        FrmEstadoConservacao_Iptu.TxtDescricao.Text = ""
        FrmEstadoConservacao_Iptu.TxtValor.Text = ""
    End Sub

    ''' <summary>
    ''' Lists the states of one year; exercicio and codigo stay the first two columns, which the
    ''' screen's double click reads.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try
            Dim ds As New DataSet()
            Dim da As New SqlClient.SqlDataAdapter("SELECT exercicio,codigo,descricao,valor FROM tb_estadoconservacao_iptu WHERE exercicio = @exercicio ORDER BY codigo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 250
            grid.Columns(3).Width = 90
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
