' Reads and writes rows of tb_fiscal_tipodocumento (codigo, descricao) for FrmFiscalTipoDocumento
' through the shared connection conn. Each method opens conn if it is closed and closes it after
' use. The navigation methods find a target codigo with a scalar query and pass it to Carregar,
' which blanks the form with Limpar and then fills its two text boxes. Gravar chooses between
' INSERT and UPDATE by comparing codigo with the code loaded earlier; when an old code is given,
' it then rewrites matching cnae values through AtualizaFiscal. Other methods propose the next
' code, check or delete one code, and fill a list grid.
Imports System.Data.SqlClient
Public Class dbFiscalTipoDocumento

    Public Sub Limpar()
        With FrmFiscalTipoDocumento
            .TxtCodigo.Text = ""
            .TxtDescricao.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Returns the largest numeric codigo plus one, 1 when the table is empty, and 0 if any step
    ''' throws; the result is untyped. The count runs first so MAX over an empty table, which gives
    ''' NULL, is never added to. Example: codes "1", "2" and "10" give 11, because convert(int, ...)
    ''' compares numerically, while a string MAX would pick "2".
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim Conta As Integer
            Dim cmd As SqlCommand
            cmd = New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_fiscal_tipodocumento"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim RecordCount As Integer
            RecordCount = CType(cmd.ExecuteScalar, Integer)
            conn.Close()

            If RecordCount > 0 Then
                cmd.CommandText = "Select max(convert(int, codigo)) from tb_fiscal_tipodocumento"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Conta = cmd.ExecuteScalar() + 1
                conn.Close()

                codigoautomatico = Conta

            Else
                codigoautomatico = 1
            End If
        Catch ex As Exception
            codigoautomatico = 0
        End Try
    End Function


    ''' <summary>
    ''' Looks up one row by its exact codigo string and copies codigo and descricao into the form.
    ''' Limpar runs first, so the fields stay blank if the lookup fails. With no matching row,
    ''' Rows(0) throws and the exception goes back to the caller; the navigation methods swallow it.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As String)
        Try
            Limpar()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_fiscal_tipodocumento where codigo = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            da.Fill(ds)

            Dim linha As DataRow = ds.Tables(0).Rows(0)
            With FrmFiscalTipoDocumento
                .TxtCodigo.Text = linha.Item("codigo").ToString
                .TxtDescricao.Text = linha.Item("descricao").ToString

            End With
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row with the smallest numeric codigo. ExecuteScalar returns the first column of
    ''' the first row, so the ORDER BY alone picks the record. Any exception, including one from
    ''' Carregar, is ignored and the form keeps what it showed.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As SqlCommand
            cmd = New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_fiscal_tipodocumento"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim RecordCount As Integer
            RecordCount = CType(cmd.ExecuteScalar, Integer)
            conn.Close()

            If RecordCount > 0 Then
                cmd.CommandText = "Select codigo from tb_fiscal_tipodocumento order by convert(int, codigo)"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                ' Carregar runs while conn is still open, so its data adapter uses that open
                ' connection, and conn is closed here afterwards.
                Carregar(CType(cmd.ExecuteScalar, String))
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    Public Sub MoveAnterior(ByVal codigo As String)
        Try
            Dim cmd As SqlCommand
            cmd = New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_fiscal_tipodocumento where codigo < @codigo"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim RecordCount As Integer
            RecordCount = CType(cmd.ExecuteScalar, Integer)
            conn.Close()

            If RecordCount > 0 Then
                cmd.CommandText = "Select codigo from tb_fiscal_tipodocumento where codigo < @codigo order by convert(int, codigo) desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Carregar(CType(cmd.ExecuteScalar, String))
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveAnterior: it takes codes greater than codigo in ascending order, so from 2
    ''' among 1, 2 and 10 it loads 10. At the highest code the count is 0 and the form is left
    ''' unchanged.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As String)
        Try
            Dim cmd As SqlCommand
            cmd = New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_fiscal_tipodocumento where codigo > @codigo"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim RecordCount As Integer
            RecordCount = CType(cmd.ExecuteScalar, Integer)
            conn.Close()

            If RecordCount > 0 Then
                cmd.CommandText = "Select codigo from tb_fiscal_tipodocumento where codigo > @codigo order by convert(int, codigo)"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Carregar(CType(cmd.ExecuteScalar, String))
                conn.Close()

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row with the largest numeric codigo, in the same way MovePrimeiro loads the
    ''' smallest, but with a descending order.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd As SqlCommand
            cmd = New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_fiscal_tipodocumento"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim RecordCount As Integer
            RecordCount = CType(cmd.ExecuteScalar, Integer)
            conn.Close()

            If RecordCount > 0 Then
                cmd.CommandText = "Select codigo from tb_fiscal_tipodocumento order by convert(int, codigo) desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Carregar(CType(cmd.ExecuteScalar, String))
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows have exactly this codigo, as an untyped value. Exceptions are not
    ''' caught and reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As String)
        Dim cmd As SqlCommand
        cmd = New SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_fiscal_tipodocumento WHERE codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim RecordCount As Integer
        RecordCount = CType(cmd.ExecuteScalar, Integer)
        conn.Close()

        VerificaChave = RecordCount

    End Function

    ''' <summary>
    ''' Deletes the rows whose codigo matches the value sent as an Int parameter. There is no Try,
    ''' so database or conversion errors go to the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As String)
        Dim cmd As SqlCommand
        cmd = New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_fiscal_tipodocumento WHERE codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Saves one record. When codigo_antigo is non-empty and differs from codigo, the code is being
    ''' renamed, so the row is taken to exist and is updated without a count. Otherwise the count of
    ''' rows with codigo decides: 0 inserts and anything else updates. Example: codigo "5" with
    ''' codigo_antigo "3" changes row 3 to 5; codigo "7" with codigo_antigo "" inserts when 7 is
    ''' absent.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As String, ByVal descricao As String, ByVal codigo_antigo As String)

        Dim cmd As SqlCommand = New SqlCommand("", conn)

        Dim RecordCount As Integer
        If codigo_antigo <> codigo And codigo_antigo <> "" Then
            RecordCount = 1
        Else
            cmd.CommandText = "Select count(*) from tb_fiscal_tipodocumento WHERE codigo = @codigo"
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            RecordCount = CType(cmd.ExecuteScalar, Integer)
            conn.Close()
            ' Removes the count's @codigo from the shared command, so it can be added again below
            ' without a duplicate parameter name.
            cmd.Parameters.Clear()
        End If

        If RecordCount = 0 Then
            'insere novo registro
            cmd.CommandText = "INSERT INTO tb_fiscal_tipodocumento (codigo, descricao) VALUES (@codigo,@descricao)"
        Else
            'atualiza registro existente
            cmd.CommandText = "UPDATE tb_fiscal_tipodocumento SET codigo=@codigo, descricao = @descricao WHERE codigo = @codigo_antigo"
            ' With no old code, the update targets codigo itself, which is the row the count just
            ' found.
            cmd.Parameters.Add("@codigo_antigo", SqlDbType.VarChar).Value = If(codigo_antigo = "", codigo, codigo_antigo)

        End If
        'preenchimento do campo
        cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        ' descricao is sent as a VarChar sized 150.
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()
        ' This runs after every save that has an old code, not only when the code changed.
        If codigo_antigo <> "" Then
            AtualizaFiscal(codigo, codigo_antigo)
        End If

    End Sub


    ''' <summary>
    ''' Changes cnae values in tb_cadastro_fiscal_cnae from codigo_antigo to codigo. When the two
    ''' are equal, matching rows are rewritten with the value they already hold. Errors are not
    ''' caught.
    ''' </summary>
    Public Sub AtualizaFiscal(ByVal codigo As String, ByVal codigo_antigo As String)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        cmd.CommandText = "UPDATE tb_cadastro_fiscal_cnae SET cnae=@codigo WHERE cnae = @codigo_antigo"

        cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        cmd.Parameters.Add("@codigo_antigo", SqlDbType.VarChar).Value = codigo_antigo
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Binds the list grid to tipodocumento rows. An empty parametro lists all rows ordered by
    ''' codigo. Otherwise parametro1 is compared with True: "True" finds codigos that start with
    ''' parametro, and "False" finds descricao values that contain it, ordered by descricao.
    ''' Example: parametro "1" with "True" matches 1, 10 and 12.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try

            Dim ds As New DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT codigo, descricao FROM tb_fiscal_tipodocumento order by codigo"
            Else
                If parametro1 = True Then
                    sql = "SELECT codigo, descricao FROM tb_fiscal_tipodocumento WHERE codigo like @codigo order by codigo"
                Else
                    sql = "SELECT codigo, descricao FROM tb_fiscal_tipodocumento WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If

            Dim cmd As SqlCommand = New SqlCommand(sql, conn)

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    If parametro1 = True Then
                        cmd.Parameters.Add("codigo", SqlDbType.VarChar).Value = parametro & "%"
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim adapter As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                adapter.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' Other errors are shown to the user and the method goes on with whatever ds
                ' holds.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            ' If Fill failed, ds has no table: DataSource is still set, then ds.Tables(0) throws
            ' and the outer empty Catch skips the column setup.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' Column 0 is codigo and column 1 is descricao, following the SELECT order; descricao
            ' takes the remaining width.
            grid.Columns(0).Width = 80
            grid.Columns(1).Width = 200
            grid.Columns(1).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception
        End Try
    End Sub

End Class
