''' <summary>
''' Data access of the IPTU sectors (tb_setor_iptu: exercicio, codigo, descricao, valor_territorial,
''' valor_predial), one table per fiscal year keyed by exercicio and codigo. Loaded values go into
''' the default instance of FrmSetor_Iptu.
''' </summary>
Public Class dbSetor_Iptu

    Public Sub MovePrimeiro()
        ' Sorts ascending on year and code, so top 1 is the lowest key.
        Navegar("Select top 1 exercicio,codigo from tb_setor_iptu order by exercicio,codigo", 0, 0)
    End Sub

    Public Sub moveanterior(ByVal exercicio As Integer, ByVal codigo As Integer)
        ' Returns the largest key strictly below the given one, with year compared first. For
        ' example, from (y, 1) it goes to the highest code of the closest earlier year. When there
        ' is no earlier key, no row returns and the form is left as it is.
        Navegar("Select top 1 exercicio,codigo from tb_setor_iptu where exercicio < @exercicio or (exercicio = @exercicio and codigo < @codigo) order by exercicio desc,codigo desc", exercicio, codigo)
    End Sub

    Public Sub moveproximo(ByVal exercicio As Integer, ByVal codigo As Integer)
        ' Returns the smallest key strictly above the given one. From the highest code of a year,
        ' it moves to the lowest code of the next stored year.
        Navegar("Select top 1 exercicio,codigo from tb_setor_iptu where exercicio > @exercicio or (exercicio = @exercicio and codigo > @codigo) order by exercicio,codigo", exercicio, codigo)
    End Sub

    Public Sub MoveUltimo()
        ' Sorts descending, so top 1 is the greatest key.
        Navegar("Select top 1 exercicio,codigo from tb_setor_iptu order by exercicio desc,codigo desc", 0, 0)
    End Sub

    ''' <summary>
    ''' Loads the key the query finds; when there is none the form keeps the record it shows.
    ''' </summary>
    Private Sub Navegar(ByVal sql As String, ByVal exercicio As Integer, ByVal codigo As Integer)
        ' Errors are caught and dropped without a message.
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            ' Only the neighbour queries have parameters; the zeros that MovePrimeiro and
            ' MoveUltimo pass are never bound.
            If sql.Contains("@exercicio") Then
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            End If
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                ' Only the key is used here; Carregar reads the full row by this key in a second
                ' query.
                Carregar(ds.Tables(0).Rows(0)("exercicio"), ds.Tables(0).Rows(0)("codigo"))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Counts the rows with this year and code, giving 0 for a new pair. No return type is
    ''' declared, so the result comes back as Object, and Gravar compares it to 0.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_setor_iptu WHERE exercicio = @exercicio and codigo = @codigo", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        ' The connection is opened only when closed and always closed afterwards, which leaves it
        ' closed for the next caller.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()
        Return existe
    End Function

    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal codigo As Integer)
        ' Deleting a pair that is not present affects no rows and raises no error.
        Dim cmd As New SqlClient.SqlCommand("delete from tb_setor_iptu WHERE exercicio = @exercicio and codigo = @codigo", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts a new year/code pair, otherwise rewrites its description and values.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal descricao As String, ByVal valor_territorial As Decimal, ByVal valor_predial As Decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        ' VerificaChave closes the connection before this command reopens it.
        If VerificaChave(exercicio, codigo) = 0 Then
            cmd.CommandText = "INSERT INTO tb_setor_iptu (exercicio,codigo,descricao,valor_territorial,valor_predial) VALUES (@exercicio,@codigo,@descricao,@valor_territorial,@valor_predial)"
        Else
            cmd.CommandText = "UPDATE tb_setor_iptu SET descricao = @descricao,valor_territorial = @valor_territorial,valor_predial = @valor_predial WHERE exercicio = @exercicio and codigo = @codigo"
        End If
        ' Parameters are added after the statement is chosen, and the insert and the update share
        ' these five names.
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        ' The values arrive already as Decimal, so any text conversion is done by the caller.
        cmd.Parameters.Add("@valor_territorial", SqlDbType.Decimal).Value = valor_territorial
        cmd.Parameters.Add("@valor_predial", SqlDbType.Decimal).Value = valor_predial
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Shows one sector; the values get four decimals, the format the value boxes keep.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_setor_iptu where exercicio = @exercicio and codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        ' Assumes the pair exists. With no row, Rows(0) throws after limpar has already emptied
        ' the boxes.
        Dim row As DataRow = ds.Tables(0).Rows(0)
        FrmSetor_Iptu.TxtExercicio.Text = row.Item("exercicio").ToString
        FrmSetor_Iptu.TxtCodigo.Text = row.Item("codigo").ToString
        FrmSetor_Iptu.TxtDescricao.Text = row.Item("descricao").ToString
        ' A null value shows as empty text. Otherwise it gets four decimals in the current
        ' culture, for example 0.5 shows as "0,5000" where comma is the decimal separator.
        FrmSetor_Iptu.TxtValor_Territorial.Text = If(IsDBNull(row.Item("valor_territorial")), "", FormatNumber(row.Item("valor_territorial"), 4))
        FrmSetor_Iptu.TxtValor_Predial.Text = If(IsDBNull(row.Item("valor_predial")), "", FormatNumber(row.Item("valor_predial"), 4))
    End Sub

    Public Sub limpar()
        FrmSetor_Iptu.TxtExercicio.Text = ""
        FrmSetor_Iptu.TxtCodigo.Text = ""
        FrmSetor_Iptu.TxtDescricao.Text = ""
        FrmSetor_Iptu.TxtValor_Territorial.Text = ""
        FrmSetor_Iptu.TxtValor_Predial.Text = ""
    End Sub

    ''' <summary>
    ''' Lists the sectors of one year: all of them, the exact code (porCodigo) or the descriptions
    ''' containing parametro.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal porCodigo As Boolean, ByVal exercicio As String)
        Try
            Dim ds As New DataSet()
            Dim sql As String = "SELECT exercicio,codigo,descricao,valor_territorial,valor_predial FROM tb_setor_iptu WHERE exercicio = @exercicio"
            ' An empty parametro adds no filter and lists every sector of the year.
            If parametro <> "" Then
                If porCodigo Then
                    sql &= " and codigo = @codigo"
                Else
                    sql &= " and descricao LIKE @nome"
                End If
            End If
            ' Sorting by code alone is enough, because every row shares the year filtered above.
            sql &= " ORDER BY codigo"
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            ' Val reads the leading number of the text: "" gives 0 and "12x" gives 12.
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = Val(exercicio)
            If parametro <> "" Then
                If porCodigo Then
                    ' The code is also read with Val: "7a" searches for code 7, and text with no
                    ' leading digits searches for code 0.
                    da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = Val(parametro)
                Else
                    ' The % on both sides finds the text anywhere in the description.
                    da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
            End If
            da.Fill(ds)
            grid.DataSource = ds
            ' DataTable.ToString returns the table name, which binds the grid to the filled table.
            grid.DataMember = ds.Tables(0).ToString
            ' Widths follow the five SELECT columns by position.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 250
            grid.Columns(3).Width = 100
            grid.Columns(4).Width = 100
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
