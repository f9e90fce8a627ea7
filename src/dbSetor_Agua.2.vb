' Reads and writes rows of tb_setor_agua through the shared connection conn, and copies one row
' into the code, description and observation text boxes of FrmSetor_Agua. Each Move method first
' counts the candidate rows. Only when at least one exists does it fetch the wanted codigo and
' pass it to Carregar, which clears the boxes and fills them from that row. Every query opens conn
' only if it is closed and closes it right afterwards. Gravar picks insert or update by counting
' the codigo, and AlimentaGrid binds a filtered list to a grid.
Imports System.Data.SqlClient
Public Class dbSetor_Agua

    ''' <summary>
    ''' Returns the highest codigo plus one, so codes 1, 2 and 7 give 8, and an empty table gives 1.
    ''' The count comes first because max over no rows returns DBNull, and adding 1 to that would
    ''' fail. Any error is swallowed and returns 0, which no real code produced here can equal.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            'Verificar se existe setor_agua cadastrado
            Dim cmd As New SqlCommand("", conn)
            Dim codigo As Integer
            cmd.CommandText = "Select count(*) from tb_setor_agua"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim resultado As Integer = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                cmd.CommandText = "Select max(codigo) from tb_setor_agua"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                codigo = cmd.ExecuteScalar + 1
                conn.Close()
                Return codigo
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' ExecuteScalar keeps only the first column of the first row, so ascending order yields the
    ''' lowest code. Errors, including one raised inside Carregar, are swallowed silently.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            'Verificar se existe setor_agua cadastrado
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_setor_agua"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then

                conn.Open()
            End If

            Dim resultado As Integer = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                cmd.CommandText = "Select codigo from tb_setor_agua order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' Carregar runs while conn is still open and uses the same connection, so it is
                ' closed only after the load.
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Descending order over codes below codigo makes the first row the nearest lower one: with
    ''' codes 3, 5 and 9 and codigo 9, it loads 5. At the lowest code the count is 0 and the form is
    ''' left unchanged.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            'Verificar se existe setor_agua cadastrado
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_setor_agua where codigo < " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then

                conn.Open()
            End If

            Dim resultado As Integer = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                cmd.CommandText = "Select codigo from tb_setor_agua where codigo < " & codigo & " order by codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ascending order over codes above codigo gives the nearest higher one: with codes 3, 5 and 9
    ''' and codigo 3, it loads 5. At the highest code nothing is loaded.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            'Verificar se existe setor_agua cadastrado
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_setor_agua where codigo > " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then

                conn.Open()
            End If

            Dim resultado As Integer = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                cmd.CommandText = "Select codigo from tb_setor_agua where codigo > " & codigo & " order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Descending order puts the highest codigo first, so ExecuteScalar yields the last record.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            'Verificar se existe setor_agua cadastrado
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_setor_agua"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then

                conn.Open()
            End If

            Dim resultado As Integer = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                cmd.CommandText = "Select codigo from tb_setor_agua Order By codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows carry this codigo, so 0 means the code is free. There is no Try here,
    ''' so database errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_setor_agua WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim resultado As Integer = cmd.ExecuteScalar
        conn.Close()
        Return resultado
    End Function

    ''' <summary>
    ''' A codigo with no row simply deletes nothing. Errors are not caught here.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_setor_agua WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts when the codigo is absent and otherwise updates the description and observation. The
    ''' same command is reused, so the parameters are added only after the text is chosen.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal observacao As String)
        'Verifica se já existe
        Dim cmd As New SqlCommand("", conn)
        Dim resultado As Integer
        cmd.CommandText = "Select count(*) from tb_setor_agua WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        resultado = cmd.ExecuteScalar
        conn.Close()

        If resultado = 0 Then
            ' The INSERT names no columns, so the values fill the table's columns in its declared
            ' order. @codigo is added only here because the UPDATE carries the code in its WHERE
            ' text.
            cmd.CommandText = "INSERT INTO tb_setor_agua VALUES (@codigo,@descricao,@observacao)"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            cmd.CommandText = "UPDATE tb_setor_agua SET descricao = @descricao,observacao = @observacao WHERE codigo = " & codigo
        End If
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' The boxes are cleared first, so a failed lookup leaves them empty instead of showing the
    ''' previous record. A codigo with no row makes Rows(0) throw, and the Move callers swallow
    ''' that. ToString turns a null column into empty text.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_setor_agua where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        FrmSetor_Agua.TxtCodigo.Text = dr("codigo").ToString
        FrmSetor_Agua.TxtDescricao.Text = dr("descricao").ToString
        FrmSetor_Agua.TxtObservacao.Text = dr("observacao").ToString
    End Sub

    Public Sub limpar()
        FrmSetor_Agua.TxtCodigo.Text = ""
        FrmSetor_Agua.TxtDescricao.Text = ""
        FrmSetor_Agua.TxtObservacao.Text = ""
    End Sub

    ''' <summary>
    ''' An empty parametro lists every row. Otherwise parametro1 is compared with True: a value that
    ''' converts to True searches for an exact codigo, and any other value searches descricao for a
    ''' substring, so "rio" matches %rio%. A parametro1 that cannot convert to Boolean throws, and
    ''' the outer Try swallows it.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT * FROM tb_setor_agua ORDER BY codigo"
            Else
                If parametro1 = True Then
                    sql = "SELECT * FROM tb_setor_agua WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql = "SELECT * FROM tb_setor_agua WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If

            Dim cmd As New SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    If parametro1 = True Then
                        ' parametro is still text here, so a non-numeric value fails during Fill
                        ' and lands in the generic Catch below.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlDataAdapter(cmd)
                ' Turning constraints off keeps Fill from rejecting rows over schema constraints
                ' it infers.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch oleDbEx As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & oleDbEx.Message)
            Catch ex As Exception
                ' After the message, execution falls through to the binding. If the DataSet was
                ' never filled it has no table, so ds.Tables(0) throws and the outer Catch
                ' silently skips the grid setup.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            ' DataMember takes the name of the table Fill created. The widths assume at least
            ' three columns, in the order codigo, descricao, observacao.
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470

        Catch ex As Exception

        End Try
    End Sub
End Class
