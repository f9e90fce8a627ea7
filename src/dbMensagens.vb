''' <summary>
''' Data access of the standard messages screen (FrmMensagens): table tb_mensagens (codigo,
''' descricao), through the shared connection conn, filling the form's default instance.
''' </summary>
Public Class dbMensagens

    Private Function Contar(ByVal sql As String, Optional ByVal codigo As Integer = 0) As Integer
        Dim cm As New SqlClient.SqlCommand(sql, conn)
        cm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim ct As Integer = cm.ExecuteScalar
        conn.Close()
        Return ct
    End Function

    ''' <summary>
    ''' Shared by the four Move methods. The query returns one code by min or max, or NULL when no
    ''' row qualifies, as before the first or after the last message. Then nothing is loaded and the
    ''' form keeps the record it shows.
    ''' </summary>
    Private Sub CarregarPrimeiro(ByVal sql As String, ByVal codigo As Integer)
        Dim cm As New SqlClient.SqlCommand(sql, conn)
        cm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achado = cm.ExecuteScalar
        conn.Close()
        If achado IsNot Nothing AndAlso Not IsDBNull(achado) Then Carregar(achado)
    End Sub

    Public Function codigoautomatico()
        Try
            ' The next code is the highest one plus one; 1 for an empty table.
            If Contar("Select count(*) from tb_mensagens") = 0 Then Return 1
            Return Contar("Select max(codigo) from tb_mensagens") + 1
        Catch ex As Exception
            ' A failure of either query, such as no connection, yields 0 instead of a code.
            Return 0
        End Try
    End Function

    Public Sub MovePrimeiro()
        Try
            CarregarPrimeiro("Select min(codigo) from tb_mensagens", 0)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            ' With codes 3, 7 and 9, moving back from 7 loads 3. Moving back from 3 finds NULL, so
            ' the form stays on 3.
            CarregarPrimeiro("Select max(codigo) from tb_mensagens where codigo < @codigo", codigo)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            CarregarPrimeiro("Select min(codigo) from tb_mensagens where codigo > @codigo", codigo)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub MoveUltimo()
        Try
            CarregarPrimeiro("Select max(codigo) from tb_mensagens", 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the count, 0 for a code not yet stored. The result is typed Object and is compared
    ''' as a number by Gravar.
    ''' </summary>
    Function VerificaChave(ByVal codigo As Integer)
        Return Contar("Select count(*) from tb_mensagens WHERE codigo = @codigo", codigo)
    End Function

    ''' <summary>
    ''' Errors are not caught here, so a failed delete reaches the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cm As New SqlClient.SqlCommand("delete from tb_mensagens WHERE codigo = @codigo", conn)
        cm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String)
        ' Inserts a new code, or rewrites the description of an existing one.
        Dim cm As New SqlClient.SqlCommand("", conn)
        ' VerificaChave opens and closes conn on its own before this command runs, so the check
        ' and the write are two separate round trips.
        If VerificaChave(codigo) = 0 Then
            cm.CommandText = "INSERT INTO tb_mensagens (codigo,descricao) VALUES (@codigo,@descricao)"
        Else
            cm.CommandText = "UPDATE tb_mensagens SET descricao = @descricao WHERE codigo = @codigo"
        End If
        cm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cm.Parameters.Add("@descricao", SqlDbType.VarChar, 255).Value = descricao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' The form is cleared before the read. Rows(0) raises an error when the code does not exist;
    ''' the Move methods pass only codes their query found.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_mensagens where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        FrmMensagens.TxtCodigo.Text = dr.Item("codigo").ToString
        FrmMensagens.TxtDescricao.Text = dr.Item("descricao").ToString
    End Sub

    Public Sub limpar()
        FrmMensagens.TxtCodigo.Text = ""
        FrmMensagens.TxtDescricao.Text = ""
    End Sub

    ''' <summary>
    ''' Lists every message by code when parametro is empty; otherwise parametro1 ("True" or
    ''' "False") chooses the exact code or the descriptions that contain parametro.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim Sql As String = "SELECT codigo,descricao FROM tb_mensagens ORDER BY codigo"
            Dim cm As New SqlClient.SqlCommand("", conn)
            If parametro <> "" Then
                ' parametro1 is text converted to Boolean: "True" searches by code and "False" by
                ' description.
                If parametro1 Then
                    Sql = "SELECT codigo,descricao FROM tb_mensagens WHERE codigo = @codigo ORDER BY codigo"
                    ' Val reads the leading number, so "12abc" searches code 12 and text without a
                    ' leading number searches code 0.
                    cm.Parameters.Add("@codigo", SqlDbType.Int).Value = Val(parametro)
                Else
                    Sql = "SELECT codigo,descricao FROM tb_mensagens WHERE descricao LIKE @nome ORDER BY descricao"
                    cm.Parameters.Add("@nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
            End If
            cm.CommandText = Sql
            Try
                Dim da As New SqlClient.SqlDataAdapter(cm)
                da.Fill(ds)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cm.Dispose()
            End Try
            ' When the fill failed, ds has no table, so Tables(0) raises an error and the outer
            ' Catch leaves the grid as it was.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 520
        Catch ex As Exception
        End Try
    End Sub

End Class
