' Edits rows of tb_fiscal_tipocadastro through the FrmFiscalTipoCadastro text boxes, using the
' integer codigo as the key. codigoautomatico proposes the next codigo. The Move methods pick a
' neighbouring codigo in numeric order and pass it to Carregar, which clears the form with limpar
' before filling it. Gravar inserts or updates by codigo, and AlimentaGrid lists rows filtered
' either by exact codigo or by part of descricao. The database methods share CadSis.conn and open
' it only when it is closed.
Imports System.Data.SqlClient

Public Class dbFiscalTipoCadastro

    ''' <summary>
    ''' Returns one more than the highest codigo, so codes 1, 2 and 5 give 6; an empty table gives
    ''' 1. Any failure returns 0, which this method never returns on success. It has no As clause,
    ''' so the result is an Object.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim contador As Integer
            Dim comm As New SqlCommand("", CadSis.conn)
            comm.CommandText = "Select count(*) from tb_fiscal_tipocadastro"
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = comm.ExecuteScalar
            CadSis.conn.Close()
            ' The count is checked first because max(codigo) on an empty table yields NULL rather
            ' than a number.
            If cont > 0 Then
                comm.CommandText = "Select max(codigo) from tb_fiscal_tipocadastro"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                ' ExecuteScalar returns Object, so this addition is late-bound and its result is
                ' converted back to Integer on assignment.
                contador = comm.ExecuteScalar + 1
                CadSis.conn.Close()
                Return contador
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the lowest codigo. An empty table leaves the form as it is; a failure is shown.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim comm As New SqlCommand("", CadSis.conn)
            comm.CommandText = "Select count(*) from tb_fiscal_tipocadastro"
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim contador As Integer = comm.ExecuteScalar
            CadSis.conn.Close()

            If contador > 0 Then

                comm.CommandText = "Select codigo from tb_fiscal_tipocadastro order by codigo"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comm.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the next smaller codigo. With codes 3, 7 and 9 and codigo 7, the count is 1 and the
    ''' descending select returns 3. At 3 the count is 0 and the form is left alone. The integer is
    ''' written into the SQL text rather than passed as a parameter.
    ''' </summary>
    Public Sub MoveAnterior(codigo As Integer)
        Try
            Dim comm As New SqlCommand("", CadSis.conn)
            comm.CommandText = "Select count(*) from tb_fiscal_tipocadastro where codigo < " & codigo
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim contador As Integer = comm.ExecuteScalar
            CadSis.conn.Close()
            If contador > 0 Then
                comm.CommandText = "Select codigo from tb_fiscal_tipocadastro where codigo < " & codigo & " order by codigo desc"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comm.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Works like MoveAnterior in ascending order: from 7 among 3, 7 and 9 it loads 9, and from 9
    ''' it does nothing.
    ''' </summary>
    Public Sub MoveProximo(codigo As Integer)
        Try
            Dim comm As New SqlCommand("", CadSis.conn)
            comm.CommandText = "Select count(*) from tb_fiscal_tipocadastro where codigo > " & codigo
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim contador As Integer = comm.ExecuteScalar
            CadSis.conn.Close()
            If contador > 0 Then
                comm.CommandText = "Select codigo from tb_fiscal_tipocadastro where codigo > " & codigo & " order by codigo"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comm.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the highest codigo through the descending select. An empty table changes nothing, and
    ''' errors are shown.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim comm As New SqlCommand("", CadSis.conn)
            comm.CommandText = "Select count(*) from tb_fiscal_tipocadastro"
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim contador As Integer = comm.ExecuteScalar
            CadSis.conn.Close()
            If contador > 0 Then
                comm.CommandText = "Select codigo from tb_fiscal_tipocadastro Order By codigo desc"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comm.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns, as an Object, the number of rows with this codigo, which is 0 when the code is
    ''' free. Exceptions are not caught.
    ''' </summary>
    Public Function VerificaChave(codigo As Integer)
        Dim comm As New SqlCommand("", CadSis.conn)
        comm.CommandText = "Select count(*) from tb_fiscal_tipocadastro WHERE codigo = " & codigo
        comm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim contador As Integer = comm.ExecuteScalar
        CadSis.conn.Close()

        Return contador
    End Function
    ''' <summary>
    ''' Deletes the row with this codigo; an unknown codigo deletes nothing and raises no error.
    ''' </summary>
    Public Sub DeletaRegistro(codigo As Integer)
        Dim comm As New SqlCommand("", CadSis.conn)
        comm.CommandText = "delete from tb_fiscal_tipocadastro WHERE codigo = " & codigo
        comm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        comm.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Saves descricao and observacao under codigo: a count of 0 chooses INSERT, and any other
    ''' count chooses UPDATE.
    ''' </summary>
    Public Sub Gravar(codigo As Integer, descricao As String, observacao As String)
        Dim comm As New SqlCommand("", CadSis.conn)
        comm.CommandText = "Select count(*) from tb_fiscal_tipocadastro WHERE codigo = " & codigo
        comm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim contador As Integer = comm.ExecuteScalar
        CadSis.conn.Close()
        If contador = 0 Then
            comm.CommandText = "INSERT INTO tb_fiscal_tipocadastro VALUES (@codigo,@descricao,@observacao)"
            ' Only the INSERT needs @codigo, since the UPDATE writes codigo straight into its
            ' WHERE clause.
            comm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            comm.CommandText = "UPDATE tb_fiscal_tipocadastro SET descricao = @descricao,observacao = @observacao WHERE codigo = " & codigo
        End If
        ' These are added after the branch because both statements use them. When sent, descricao
        ' is cut to 150 characters and observacao to 250.
        comm.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        comm.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        comm.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Clears the form and fills it from the row for codigo. If no row exists, Rows(0) throws and
    ''' the exception reaches the caller; the Move methods catch it and show it.
    ''' </summary>
    Public Sub Carregar(codigo As Integer)
        limpar()
        Dim dr As DataRow
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_fiscal_tipocadastro where codigo = @codigo", CadSis.conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        dr = ds.Tables(0).Rows(0)
        FrmFiscalTipoCadastro.TxtCodigo.Text = dr("codigo").ToString
        FrmFiscalTipoCadastro.TxtDescricao.Text = dr("descricao").ToString
        FrmFiscalTipoCadastro.TxtObservacao.Text = dr("observacao").ToString
    End Sub
    ''' <summary>
    ''' Empties all three boxes, TxtCodigo included, unlike the configuration form, whose limpar
    ''' puts a default key in its key box.
    ''' </summary>
    Public Sub limpar()
        FrmFiscalTipoCadastro.TxtCodigo.Text = ""
        FrmFiscalTipoCadastro.TxtDescricao.Text = ""
        FrmFiscalTipoCadastro.TxtObservacao.Text = ""
    End Sub
    ''' <summary>
    ''' Fills grid with all rows when parametro is empty. Otherwise parametro1, read with CBool,
    ''' chooses between two filters: True gives an exact match on codigo, and False gives a partial
    ''' match on descricao, sorted by descricao.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String, parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim da As SqlDataAdapter
            Dim comm As String
            If parametro = "" Then
                comm = "SELECT * FROM tb_fiscal_tipocadastro ORDER BY codigo"
            Else
                ' CBool throws on text that is neither a Boolean nor a number, such as an empty
                ' parametro1. The outer Catch then ends the method and leaves the grid unchanged.
                If CBool(parametro1) Then
                    comm = "SELECT * FROM tb_fiscal_tipocadastro WHERE codigo = @codigo ORDER BY codigo"
                Else
                    comm = "SELECT * FROM tb_fiscal_tipocadastro WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim cmd As New SqlCommand(comm, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                If parametro <> "" Then
                    If CBool(parametro1) Then
                        ' The text of parametro goes into an Int parameter and is converted when
                        ' the command runs, so text that is not a whole number fails inside Fill
                        ' and is shown by the inner Catch.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                da = New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' After a shown error ds has no table, so ds.Tables(0) below throws and the outer
                ' Catch swallows it, leaving the grid as it was.
                MsgBox(ex.Message)
            Finally
                CadSis.conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Widths are set by position, so each one applies to whatever column SELECT * returns
            ' in that place.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470
        Catch ex As Exception

        End Try
    End Sub

End Class
