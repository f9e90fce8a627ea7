''' <summary>
''' Data access of the property-type register (tb_tipoimovel_iptu: codigo, descricao, observacao).
''' Each method opens the shared conn only when it is closed and closes it after its query; loaded
''' values go straight into the default instance of FrmTipoImovel_Iptu.
''' </summary>
Public Class dbTipoImovel_Iptu

    ''' <summary>
    ''' Next free code: max(codigo)+1, 1 for an empty table, 0 on a database error.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim cmd As New SqlClient.SqlCommand("Select isnull(max(codigo),0) from tb_tipoimovel_iptu", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim valor As Integer = cmd.ExecuteScalar + 1
            conn.Close()
            Return valor
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function

    Public Sub MovePrimeiro()
        Navegar("Select top 1 codigo from tb_tipoimovel_iptu order by codigo", 0)
    End Sub

    Public Sub MoveAnterior(ByVal codigo As Integer)
        Navegar("Select top 1 codigo from tb_tipoimovel_iptu where codigo < @codigo order by codigo desc", codigo)
    End Sub

    Public Sub MoveProximo(ByVal codigo As Integer)
        Navegar("Select top 1 codigo from tb_tipoimovel_iptu where codigo > @codigo order by codigo", codigo)
    End Sub

    Public Sub MoveUltimo()
        Navegar("Select top 1 codigo from tb_tipoimovel_iptu order by codigo desc", 0)
    End Sub

    ''' <summary>
    ''' Loads the code the query returns; with none (first or last record reached, empty table) the
    ''' form keeps the record it shows.
    ''' </summary>
    Private Sub Navegar(ByVal sql As String, ByVal codigo As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            If sql.Contains("@codigo") Then cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achado As Object = cmd.ExecuteScalar
            conn.Close()
            If achado IsNot Nothing AndAlso Not IsDBNull(achado) Then Carregar(achado)
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Number of rows holding this code: 0 means the code is free.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_tipoimovel_iptu WHERE codigo = @codigo", conn)
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()
        Return existe
    End Function

    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("delete from tb_tipoimovel_iptu WHERE codigo = @codigo", conn)
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts the type when its code is new, otherwise rewrites description and note.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal observacao As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        If VerificaChave(codigo) = 0 Then
            cmd.CommandText = "INSERT INTO tb_tipoimovel_iptu (codigo,descricao,observacao) VALUES (@codigo,@descricao,@observacao)"
        Else
            cmd.CommandText = "UPDATE tb_tipoimovel_iptu SET descricao = @descricao,observacao = @observacao WHERE codigo = @codigo"
        End If
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the form, then shows the type with this code; an unknown code throws from Rows(0).
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_tipoimovel_iptu where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        FrmTipoImovel_Iptu.TxtCodigo.Text = row.Item("codigo").ToString
        FrmTipoImovel_Iptu.TxtDescricao.Text = row.Item("descricao").ToString
        FrmTipoImovel_Iptu.TxtObservacao.Text = row.Item("observacao").ToString
    End Sub

    Public Sub limpar()
        FrmTipoImovel_Iptu.TxtCodigo.Text = ""
        FrmTipoImovel_Iptu.TxtDescricao.Text = ""
        FrmTipoImovel_Iptu.TxtObservacao.Text = ""
    End Sub

    ''' <summary>
    ''' Lists every type when parametro is empty; otherwise the exact code (porCodigo) or the
    ''' descriptions containing parametro.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal porCodigo As Boolean)
        Try
            Dim ds As New DataSet()
            Dim sql As String = "SELECT codigo,descricao,observacao FROM tb_tipoimovel_iptu"
            If parametro <> "" Then
                If porCodigo Then
                    sql &= " WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql &= " WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            Else
                sql &= " ORDER BY codigo"
            End If
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            If parametro <> "" Then
                If porCodigo Then
                    da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = Val(parametro)
                Else
                    da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
            End If
            da.Fill(ds)
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 250
            grid.Columns(2).Width = 270
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
