''' <summary>
''' Category navigation and editing. Every lookup fills the form through Carregar, and each query
''' opens the shared connection only when it is closed.
''' </summary>
Public Class dbAguaCategoria
    Public Sub MovePrimeiro()
        Try

            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim liConta As Integer

            ' Verifico qtos registros existem
            cmd.CommandText = "Select count(*) from tb_agua_categoria"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            liConta = cmd.ExecuteScalar()
            conn.Close()

            ' The count comes first because Carregar reads Rows(0) and would throw on an empty
            ' table.
            If liConta > 0 Then
                ' Crio objeto command
                cmd.CommandText = "Select codigo from tb_agua_categoria order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Executo o refereente comando SQL
                Carregar(cmd.ExecuteScalar)

                ' Fecho conexão com banco
                conn.Close()

            End If
        Catch ex As Exception
            ' Aqui serão tratados eventuais erros do processo.
            MsgBox("Erro na Consulta")

            Return
        End Try
    End Sub

    Public Sub MoveAnterior(ByVal codigo As Integer)
        ' Crio objeto command
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim liConta As Integer

            ' Verifico qtos registros existem
            cmd.CommandText = "SELECT count(*) FROM tb_agua_categoria WHERE codigo < " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            liConta = cmd.ExecuteScalar()
            conn.Close()


            ' When nothing is smaller, the form keeps showing the current record.
            If liConta > 0 Then
                ' Descending order makes the first row the nearest smaller code.
                cmd.CommandText = "SELECT codigo FROM tb_agua_categoria WHERE codigo < " & codigo & " ORDER BY codigo DESC"
                ' Atribuo ao command qual é a conexão que usa
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Executo o refereente comando SQL
                Carregar(cmd.ExecuteScalar)

                ' Fecho conexão com banco
                conn.Close()
            End If
        Catch ex As Exception
            'tratamento de possíveis erros
            ' Repare que não há interação com o usuário.
            ' Simplesmente limito a navegação do usuário
        End Try
    End Sub

    Public Sub MoveProximo(ByVal codigo As Integer)
        ' Crio objeto command
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim liConta As Integer

            ' Verifico qtos registros existem
            cmd.CommandText = "SELECT count(*) FROM tb_agua_categoria WHERE codigo > " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            liConta = cmd.ExecuteScalar()
            conn.Close()

            If liConta > 0 Then
                ' Ascending order makes the first row the nearest larger code. With codes 3, 5 and
                ' 9 and current 3, this gives 5.
                cmd.CommandText = "SELECT codigo FROM tb_agua_categoria WHERE codigo > " & codigo & " ORDER BY codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Executo o refereente comando SQL
                Carregar(cmd.ExecuteScalar)
                ' Fecho conexão com banco
                conn.Close()
            End If
        Catch ex As Exception
            ' Aqui serão tratados eventuais erros do processo. 
            MsgBox("Erro na consulta!")
            Return
        End Try
    End Sub

    Public Sub MoveUltimo()
        Try
            ' Crio objeto command
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim liConta As Integer

            ' Verifico qtos registros existem
            cmd.CommandText = "SELECT count(*) FROM tb_agua_categoria"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            liConta = cmd.ExecuteScalar()
            conn.Close()


            If liConta > 0 Then
                ' Descending order puts the highest code in the first row.
                cmd.CommandText = "SELECT codigo FROM tb_agua_categoria ORDER BY codigo DESC"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Executo o refereente comando SQL
                Carregar(cmd.ExecuteScalar)
                ' Fecho conexão com banco
                conn.Close()
            End If
        Catch ex As Exception
            ' Aqui serão tratados eventuais erros do processo. 
            MsgBox("Erro na consulta!")
        End Try
    End Sub

    ''' <summary>
    ''' This writes straight into the form's default instance. The code must exist, because Rows(0)
    ''' throws when the query matches nothing.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        ' Vou usar para 'Carregar', dataAdapter. Repare que poderia ser usado um Command.
        Dim ds As DataSet = New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("SELECT codigo, descricao from tb_agua_categoria WHERE codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)

        Dim row As DataRow = ds.Tables(0).Rows(0)

        ' Agora, atualiza os 'controles' do form com o conteúdo
        ' das colunas do dataset que acabamos de carregar
        FrmAguaCategoria.TxtCodigo.Text = row("codigo").ToString()
        FrmAguaCategoria.TxtDescricao.Text = row("descricao").ToString()
    End Sub

    Public Function GerarCodigoAutomatico()

        Dim liCodigo, liConta As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)

        Try
            'Vejo quantos registros existem
            cmd.CommandText = "SELECT count(*) FROM tb_agua_categoria"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            liConta = cmd.ExecuteScalar()
            conn.Close()
            ' Se não há registros, retorno 1
            If liConta > 0 Then
                cmd.CommandText = "SELECT MAX(codigo) FROM tb_agua_categoria"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                liCodigo = cmd.ExecuteScalar()
                conn.Close()
                Return liCodigo + 1
            Else
                ' An empty table starts numbering at 1.
                Return 1
            End If
        Catch ex As Exception
            Return MsgBox("Não foi possível carregar o código: " & ex.Message)

        End Try
    End Function

    Public Function Gravar(ByVal codigo As Integer, ByVal descricao As String)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim liRetorno As Integer

        'Gravo e retorno o numero de linhas afetadas
        Try 'Tento para verificar inclusão ou atualização
            ' When no row matches, ExecuteScalar returns Nothing, which becomes 0 and sends the
            ' call down the insert path. A category whose code is 0 therefore always takes the
            ' insert branch.
            cmd.CommandText = "SELECT codigo FROM tb_agua_categoria WHERE codigo = @codigo_cat"
            ' This parameter stays in the collection for the second command, so the insert and
            ' update parameters need different names.
            cmd.Parameters.Add("@codigo_cat", SqlDbType.Int).Value = codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            liRetorno = cmd.ExecuteScalar()
            conn.Close()

            If liRetorno = 0 Then 'Novo registro
                cmd.CommandText = "INSERT INTO tb_agua_categoria(codigo, descricao) VALUES (@codigo, @descricao)"
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 255).Value = descricao
            Else
                'Já existe o registro
                cmd.CommandText = "UPDATE tb_agua_categoria SET descricao = @descricao WHERE codigo = @codigo"
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            End If
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' Rows affected are returned, 1 when the insert or update succeeded.
            liRetorno = cmd.ExecuteNonQuery
            conn.Close()

        Catch ex As Exception
            MsgBox("Não foi possível gravar o registro: " & ex.Message)
            Return 0
        End Try
        Return liRetorno
    End Function

    Function DeletarRegistro(ByVal codigo As Integer)
        Dim liRetorno As Integer = 0
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)

            ' The code is passed as a parameter rather than concatenated.
            cmd.CommandText = "DELETE FROM tb_agua_categoria WHERE codigo = @codigo"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' Rows deleted are returned, 0 when no record had this code.
            liRetorno = cmd.ExecuteNonQuery
            conn.Close()


        Catch ex As Exception
            MsgBox("Não foi possível deletar o registro: " & ex.Message)
            Return 0
        End Try
        Return liRetorno
    End Function

    Public Sub BuscarCategoria(ByVal grid As DataGridView, ByVal parametro_nome As String, ByVal parametro_valor As String)
        Try
            Dim dt As New DataTable
            Dim SQL As String

            'vejo qual parametro foi passado
            If parametro_valor <> "" Then
                'Existe um parametro
                If parametro_nome = "COD" Then
                    'Caso seja um código
                    SQL = "SELECT codigo, descricao FROM tb_agua_categoria WHERE codigo = @codigo ORDER BY codigo"
                Else
                    'Caso seja um nome
                    SQL = "SELECT codigo, descricao FROM tb_agua_categoria WHERE descricao LIKE @descricao ORDER BY descricao"
                End If
            Else
                'Se não há parametro, retorno tudo
                SQL = "SELECT codigo, descricao FROM tb_agua_categoria"
            End If
            'Então crio o comando
            Dim cmd As New SqlClient.SqlCommand(SQL, conn)

            If conn.State = ConnectionState.Closed Then conn.Open()
            If parametro_valor <> "" Then
                If parametro_nome = "COD" Then
                    'Caso seja um código
                    cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro_valor
                Else
                    'Caso seja um nome. Como precisamos do % antes e depois, concateno-os ao parametro
                    cmd.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro_valor & "%"
                End If
            End If

            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
            ' Fill leaves an already-open connection open, so it has to be closed here.
            conn.Close()
            cmd.Dispose()

            grid.DataSource = dt
            grid.DataMember = dt.ToString
            ' The widths assume the two selected columns, code then description.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 450

        Catch ex As Exception
            MsgBox("Erro ao buscar os dados no banco de dados : " & ex.Message)
        End Try

    End Sub

End Class
