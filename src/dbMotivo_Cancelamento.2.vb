''' <summary>
''' Provides data access and record navigation for the tb_motivo_cancelamento table through the
''' shared connection CadSis.conn, and shows the current record in the text boxes of the default
''' FrmMotivo_Cancelamento form. Each command opens the connection only when it is closed and closes
''' it right after the command runs. The navigation methods first count the candidate rows, and only
''' when there are some do they fetch one codigo and pass it to Carregar. Carregar clears the form
''' and then fills it. Gravar uses an existence count to choose between insert and update.
''' AlimentaGrid binds a full or filtered listing to a DataGridView.
''' </summary>
Public Class dbMotivo_Cancelamento
    ''' <summary>
    ''' Returns the next code as the current maximum plus one, so codes 3, 7 and 9 give 10. An empty
    ''' table gives 1, and the count is taken first because max over no rows yields NULL. Any
    ''' exception returns 0, so callers must read 0 as failure rather than as a code.
    ''' </summary>
    Public Function codigoautomatico()
        Dim i As Integer
        Try
            Dim cs As New SqlClient.SqlCommand("", CadSis.conn)
            cs.CommandText = "Select count(*) from tb_motivo_cancelamento"
            cs.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            Dim regs As Integer = cs.ExecuteScalar
            CadSis.conn.Close()

            If regs > 0 Then
                cs.CommandText = "Select max(codigo) from tb_motivo_cancelamento"
                cs.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                i = cs.ExecuteScalar + 1
                CadSis.conn.Close()
                codigoautomatico = i

            Else
                codigoautomatico = 1
            End If

        Catch ex As Exception
            codigoautomatico = 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the lowest code. ExecuteScalar returns only the first column of the first row, so
    ''' ascending order yields the minimum. An empty table leaves the form untouched, and all errors
    ''' are swallowed.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim q As New SqlClient.SqlCommand("", CadSis.conn)
            q.CommandText = "Select count(*) from tb_motivo_cancelamento"
            q.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim n As Integer = q.ExecuteScalar
            CadSis.conn.Close()

            If n > 0 Then
                q.CommandText = "Select codigo from tb_motivo_cancelamento order by codigo"
                q.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(q.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest code below the given one by sorting descending and taking the first row.
    ''' With codes 2, 5 and 8 and codigo 8, it loads 5. When nothing lies below, n is 0 and the form
    ''' keeps its record, so the first record acts as a stop.
    ''' </summary>
    Public Sub MoveAnterior(codigo As Integer)
        Try
            Dim q As New SqlClient.SqlCommand("", CadSis.conn)
            q.CommandText = "Select count(*) from tb_motivo_cancelamento where codigo < " & codigo
            q.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim n As Integer = q.ExecuteScalar
            CadSis.conn.Close()

            If n > 0 Then
                q.CommandText = "Select codigo from tb_motivo_cancelamento where codigo < " & codigo & " order by codigo desc"
                q.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(q.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of MoveAnterior: with codes 2, 5 and 8 and codigo 2, it loads 5. At the last record n
    ''' is 0 and nothing changes.
    ''' </summary>
    Public Sub MoveProximo(codigo As Integer)
        Try
            Dim q As New SqlClient.SqlCommand("", CadSis.conn)
            q.CommandText = "Select count(*) from tb_motivo_cancelamento where codigo > " & codigo
            q.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim n As Integer = q.ExecuteScalar
            CadSis.conn.Close()

            If n > 0 Then
                q.CommandText = "Select codigo from tb_motivo_cancelamento where codigo > " & codigo & " order by codigo"
                q.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(q.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Loads the highest code by taking the first row of a descending sort. An empty table leaves
    ''' the form as it was.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim q As New SqlClient.SqlCommand("", CadSis.conn)
            q.CommandText = "Select count(*) from tb_motivo_cancelamento"
            q.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim n As Integer = q.ExecuteScalar
            CadSis.conn.Close()

            If n > 0 Then
                q.CommandText = "Select codigo from tb_motivo_cancelamento Order By codigo desc"
                q.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(q.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows have this code, so 0 means the code is free and 1 means it is taken.
    ''' There is no Try, so database errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(codigo As Integer)
        Dim cs As New SqlClient.SqlCommand("", CadSis.conn)
        cs.CommandText = "Select count(*) from tb_motivo_cancelamento WHERE codigo = " & codigo
        cs.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        Dim regs As Integer = cs.ExecuteScalar
        CadSis.conn.Close()
        VerificaChave = regs
    End Function
    ''' <summary>
    ''' A code that matches no row deletes nothing and raises no error. Database errors propagate to
    ''' the caller.
    ''' </summary>
    Public Sub DeletaRegistro(codigo As Integer)
        Dim cs As New SqlClient.SqlCommand("", CadSis.conn)
        cs.CommandText = "delete from tb_motivo_cancelamento WHERE codigo = " & codigo
        cs.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        cs.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Inserts or updates depending on whether the code already exists. The same command object is
    ''' reused for the second statement, with parameters added only after the count has run.
    ''' </summary>
    Public Sub Gravar(codigo As Integer, descricao As String, observacao As String)
        Dim Cs As New SqlClient.SqlCommand("", CadSis.conn)
        Cs.CommandText = "Select count(*) from tb_motivo_cancelamento WHERE codigo = " & codigo
        Cs.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim regs As Integer = Cs.ExecuteScalar
        CadSis.conn.Close()
        If regs = 0 Then
            ' The INSERT names no columns, so the values must follow the table's column order of
            ' codigo, descricao and observacao.
            Cs.CommandText = "INSERT INTO tb_motivo_cancelamento VALUES (@codigo,@descricao,@observacao)"
            ' @codigo is needed only here because the UPDATE puts the code straight into its text.
            Cs.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            Cs.CommandText = "UPDATE tb_motivo_cancelamento SET descricao = @descricao,observacao = @observacao WHERE codigo = " & codigo
        End If
        Cs.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        Cs.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Cs.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' If no row matches, Rows(0) throws after limpar has already emptied the form. The navigation
    ''' methods absorb that in their Try blocks, but direct callers receive the exception. Fill
    ''' opens and closes the connection by itself when it is closed.
    ''' </summary>
    Public Sub Carregar(codigo As Integer)
        limpar()
        Dim tabela As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_motivo_cancelamento where codigo = @codigo", CadSis.conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(tabela)
        Dim row As DataRow = tabela.Tables(0).Rows(0)
        My.Forms.FrmMotivo_Cancelamento.TxtCodigo.Text = row.Item("codigo").ToString
        My.Forms.FrmMotivo_Cancelamento.TxtDescricao.Text = row.Item("descricao").ToString
        My.Forms.FrmMotivo_Cancelamento.TxtObservacao.Text = row.Item("observacao").ToString
    End Sub
    Public Sub limpar()
        My.Forms.FrmMotivo_Cancelamento.TxtCodigo.Text = ""
        My.Forms.FrmMotivo_Cancelamento.TxtDescricao.Text = ""
        My.Forms.FrmMotivo_Cancelamento.TxtObservacao.Text = ""
    End Sub

    ''' <summary>
    ''' An empty parametro lists every row by code. Otherwise parametro1 is converted from String to
    ''' Boolean, where a value such as "True" means an exact code search and "False" means a
    ''' substring search on descricao. Text that cannot be converted throws, and the silent outer
    ''' Catch leaves the grid unchanged.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String, parametro1 As String)
        Try

            Dim tabela As New DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT * FROM tb_motivo_cancelamento ORDER BY codigo"
            Else
                If parametro1 Then
                    sql = "SELECT * FROM tb_motivo_cancelamento WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql = "SELECT * FROM tb_motivo_cancelamento WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim cs As New SqlClient.SqlCommand(sql, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                If parametro <> "" Then
                    If parametro1 Then
                        ' The text is converted to an integer only at execution. A non-numeric
                        ' value makes Fill fail and its message is shown. The grid is then bound
                        ' to an empty DataSet, and the Tables(0) access drops into the outer
                        ' Catch.
                        cs.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        ' Wraps the text in % so it matches anywhere in the column; for example,
                        ' "cli" matches every descricao containing "cli".
                        cs.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlClient.SqlDataAdapter(cs)
                tabela.EnforceConstraints = False
                da.Fill(tabela)
            Catch myerror As OleDb.OleDbException
                Throw New Exception("Erro BD : " & myerror.Message)
            Catch erro As Exception
                MsgBox(erro.Message)
            Finally
                ' Runs on success and on failure, so the shared connection is closed and the
                ' command released whatever Fill did.
                CadSis.conn.Close()
                cs.Dispose()
            End Try
            grid.DataSource = tabela
            grid.DataMember = tabela.Tables(0).ToString
            ' The widths assume at least three columns in the order codigo, descricao, observacao.
            ' With fewer, the outer Catch silently skips the rest.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470
        Catch mye As Exception
        End Try
    End Sub

End Class
