''' <summary>
''' Follows the same pattern as the connection settings class, but for tb_fiscal_tipocadastro rows
''' keyed by the integer codigo, with loaded values written into FrmFiscalTipoCadastro.
''' </summary>
Public Class dbFiscalTipoCadastro


    ''' <summary>
    ''' Suggests the next code: 1 when the table is empty, otherwise max(codigo) + 1, and 0 on any
    ''' exception. For example, codes 1, 2 and 5 give 6, so gaps are not reused; the result is
    ''' returned as an Object.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim qtd As Integer
            Dim Codigo As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_fiscal_tipocadastro"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                cmd.CommandText = "Select max(codigo) from tb_fiscal_tipocadastro"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' ExecuteScalar returns an Object, and adding 1 to it is resolved at run time
                ' before the result is stored as an Integer.
                Codigo = cmd.ExecuteScalar + 1

                conn.Close()
                Return Codigo
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub MovePrimeiro()
        Try
            Dim qtd As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_fiscal_tipocadastro"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                ' Ascending order makes ExecuteScalar return the smallest code.
                cmd.CommandText = "Select codigo from tb_fiscal_tipocadastro order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Me.Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim qtd As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' The Integer is written into the SQL text, so codigo 7 gives "... where codigo < 7".
            cmd.CommandText = "Select count(*) from tb_fiscal_tipocadastro where codigo < " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                ' Descending order yields the nearest lower code: with codes 3, 5 and 9 and codigo
                ' 9, the record loaded is 5.
                cmd.CommandText = "Select codigo from tb_fiscal_tipocadastro where codigo < " & codigo & " order by codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Me.Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim qtd As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' A following record exists only if some code is strictly greater; at the highest code
            ' qtd is 0 and the form keeps its contents.
            cmd.CommandText = "Select count(*) from tb_fiscal_tipocadastro where codigo > " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                ' Ascending order yields the nearest higher code: with codes 3, 5 and 9 and codigo
                ' 3, the record loaded is 5.
                cmd.CommandText = "Select codigo from tb_fiscal_tipocadastro where codigo > " & codigo & " order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Me.Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub MoveUltimo()
        Try
            Dim qtd As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_fiscal_tipocadastro"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                ' Descending order makes ExecuteScalar return the highest code.
                cmd.CommandText = "Select codigo from tb_fiscal_tipocadastro Order By codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Me.Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Returns 0 when the code is free and the count of matching rows otherwise, as an Object.
    ''' Errors are not caught here.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)
        Dim qtd As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_fiscal_tipocadastro WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        qtd = cmd.ExecuteScalar
        conn.Close()
        Return qtd
    End Function

    ''' <summary>
    ''' Deleting a missing code affects no rows and raises no error.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_fiscal_tipocadastro WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Saves by codigo: if the code is new the row is inserted, otherwise descricao and observacao
    ''' are updated. Errors propagate to the caller.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal observacao As String)
        Dim qtd As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_fiscal_tipocadastro WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        qtd = cmd.ExecuteScalar
        conn.Close()
        If qtd = 0 Then
            ' @codigo is added only on this path, because the UPDATE puts codigo straight into its
            ' text. The INSERT lists no columns, so the table's column order must be codigo,
            ' descricao, observacao.
            cmd.CommandText = "INSERT INTO tb_fiscal_tipocadastro VALUES (@codigo,@descricao,@observacao)"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            cmd.CommandText = "UPDATE tb_fiscal_tipocadastro SET descricao = @descricao,observacao = @observacao" _
                    & " WHERE codigo = " & codigo
        End If
        ' The sizes cap what is sent: descricao at 150 characters and observacao at 250.
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the form, then loads the matching row; if codigo does not exist, Rows(0) throws after
    ''' the boxes have been emptied.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet
        Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_fiscal_tipocadastro where codigo = @codigo", conn)
        adp.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        adp.Fill(ds)
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        My.Forms.FrmFiscalTipoCadastro.TxtCodigo.Text = dr("codigo").ToString
        My.Forms.FrmFiscalTipoCadastro.TxtDescricao.Text = dr("descricao").ToString
        My.Forms.FrmFiscalTipoCadastro.TxtObservacao.Text = dr("observacao").ToString
    End Sub

    ''' <summary>
    ''' Unlike the connection settings form, all three boxes are emptied here, the code box
    ''' included.
    ''' </summary>
    Public Sub limpar()
        My.Forms.FrmFiscalTipoCadastro.TxtCodigo.Text = ""
        My.Forms.FrmFiscalTipoCadastro.TxtDescricao.Text = ""
        My.Forms.FrmFiscalTipoCadastro.TxtObservacao.Text = ""
    End Sub

    ''' <summary>
    ''' parametro1 is text compared with True, so Visual Basic converts it to Boolean: "True"
    ''' searches by code and "False" searches by description. Text that cannot be converted throws,
    ''' and the empty outer Catch ends the method.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT * FROM tb_fiscal_tipocadastro ORDER BY codigo"
            Else
                If parametro1 = True Then
                    sql = "SELECT * FROM tb_fiscal_tipocadastro WHERE codigo = @codigo ORDER BY codigo"
                Else
                    ' This search is a substring match on descricao, and the results are sorted by
                    ' descricao instead of codigo.
                    sql = "SELECT * FROM tb_fiscal_tipocadastro WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If

            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If Not parametro = "" Then
                    If parametro1 = True Then
                        ' The text is stored as is and converted to Int when Fill runs;
                        ' non-numeric text fails there and is reported by MsgBox.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim adp As New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                adp.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            ' If Fill failed, ds has no tables, so ds.Tables(0) throws into the empty outer Catch
            ' and the grid ends up bound to an empty DataSet.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Sets pixel widths for the first three columns in table order, which are codigo,
            ' descricao and observacao when that matches the INSERT value order.
            grid.Columns.Item(0).Width = 50
            grid.Columns.Item(1).Width = 50
            grid.Columns.Item(2).Width = 470

        Catch ex As Exception
        End Try
    End Sub

End Class
