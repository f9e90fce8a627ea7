''' <summary>
''' Data access of the blocks (tb_quadra_iptu: exercicio, quadra, codigo_logradouro, descricao,
''' valor), keyed by year, block and street; the calculation reads valor by the same key. Loaded
''' values go into the default instance of FrmQuadra_Iptu.
''' </summary>
Public Class dbQuadra_Iptu

    ' The screen's Primeiro button calls MoveUltimo, Último MovePrimeiro, Próximo moveanterior and
    ' Anterior moveproximo: each move lands where the button calling it says.
    Public Sub MovePrimeiro()
        ' Sorts descending on all three key columns, so top 1 is the greatest key: the latest
        ' year, then the highest block text, then the highest street code. The text has no
        ' @exercicio, so the 0 and "" passed here are never bound.
        Navegar("Select top 1 exercicio,quadra,codigo_logradouro from tb_quadra_iptu order by exercicio desc,quadra desc,codigo_logradouro desc", 0, "", 0)
    End Sub

    Public Sub moveanterior(ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer)
        ' Finds the smallest key strictly greater than the given one, comparing year first, block
        ' text second and street code last. For example, from (y, "10", 5) it picks (y, "10", 7)
        ' before (y, "11", 1). Block is compared as text, so "10" sorts before "9".
        Navegar("Select top 1 exercicio,quadra,codigo_logradouro from tb_quadra_iptu where exercicio > @exercicio or (exercicio = @exercicio and (quadra > @quadra or (quadra = @quadra and codigo_logradouro > @logradouro))) order by exercicio,quadra,codigo_logradouro", exercicio, quadra, logradouro)
    End Sub

    Public Sub moveproximo(ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer)
        ' Mirrors moveanterior by sorting descending, which gives the largest key strictly below
        ' the given one. At the lowest key no row comes back and the form keeps its record.
        Navegar("Select top 1 exercicio,quadra,codigo_logradouro from tb_quadra_iptu where exercicio < @exercicio or (exercicio = @exercicio and (quadra < @quadra or (quadra = @quadra and codigo_logradouro < @logradouro))) order by exercicio desc,quadra desc,codigo_logradouro desc", exercicio, quadra, logradouro)
    End Sub

    Public Sub MoveUltimo()
        ' Ascending order, so top 1 is the smallest key in the table.
        Navegar("Select top 1 exercicio,quadra,codigo_logradouro from tb_quadra_iptu order by exercicio,quadra,codigo_logradouro", 0, "", 0)
    End Sub

    ''' <summary>
    ''' Loads the key the query finds; when there is none the form keeps the record it shows.
    ''' </summary>
    Private Sub Navegar(ByVal sql As String, ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer)
        ' Any error while querying or loading is caught and dropped without a message.
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            ' Only the neighbour queries carry parameters, and the test on the SQL text decides
            ' whether they are bound.
            If sql.Contains("@exercicio") Then Parametros(da.SelectCommand, exercicio, quadra, logradouro)
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                ' Only the key is taken from this row; Carregar fetches the full record with a
                ' second query.
                Carregar(row("exercicio"), row("quadra").ToString, row("codigo_logradouro"))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Parametros(ByVal cmd As SqlClient.SqlCommand, ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@quadra", SqlDbType.VarChar, 20).Value = quadra
        cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
    End Sub

    ''' <summary>
    ''' Returns the number of rows with exactly this key, 0 when the key is new, and Gravar tests
    ''' only for 0. No return type is declared, so the Integer comes back as Object.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer)
        Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_quadra_iptu WHERE exercicio = @exercicio and quadra = @quadra and codigo_logradouro = @logradouro", conn)
        Parametros(cmd, exercicio, quadra, logradouro)
        ' The shared conn is opened only when closed and is closed right after, so each call
        ' leaves it closed.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()
        Return existe
    End Function

    ''' <summary>
    ''' Deletes by the full key. A key that is not present affects no rows and raises no error.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer)
        Dim cmd As New SqlClient.SqlCommand("delete from tb_quadra_iptu WHERE exercicio = @exercicio and quadra = @quadra and codigo_logradouro = @logradouro", conn)
        Parametros(cmd, exercicio, quadra, logradouro)
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts a new key, otherwise rewrites description and value. The value comes as the text of
    ''' the currency box, e.g. "1.250,00".
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer, ByVal descricao As String, ByVal valor As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        ' VerificaChave runs and closes the connection first; it is reopened below for the write.
        If VerificaChave(exercicio, quadra, logradouro) = 0 Then
            cmd.CommandText = "INSERT INTO tb_quadra_iptu (exercicio,quadra,codigo_logradouro,descricao,valor) VALUES (@exercicio,@quadra,@logradouro,@descricao,@valor)"
        Else
            cmd.CommandText = "UPDATE tb_quadra_iptu SET descricao = @descricao,valor = @valor WHERE exercicio = @exercicio and quadra = @quadra and codigo_logradouro = @logradouro"
        End If
        ' Parameters are added after the statement is chosen, and the insert and the update use
        ' the same five names, so one set serves either.
        Parametros(cmd, exercicio, quadra, logradouro)
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        ' Empty text is saved as 0. CDec parses with the current culture, so where comma is the
        ' decimal separator "1.250,00" becomes 1250.00. Text it cannot parse throws here, before
        ' anything is written.
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = If(valor = "", 0D, CDec(valor))
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Carregar(ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer)
        limpar()
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_quadra_iptu where exercicio = @exercicio and quadra = @quadra and codigo_logradouro = @logradouro", conn)
        Parametros(da.SelectCommand, exercicio, quadra, logradouro)
        da.Fill(ds)
        ' Expects the key to exist. With no row, Rows(0) throws after limpar has already emptied
        ' the boxes. Navegar only passes keys it has just read.
        Dim row As DataRow = ds.Tables(0).Rows(0)
        FrmQuadra_Iptu.TxtExercicio.Text = row.Item("exercicio").ToString
        FrmQuadra_Iptu.TxtQuadra.Text = row.Item("quadra").ToString
        FrmQuadra_Iptu.TxtLogradouro.Text = row.Item("codigo_logradouro").ToString
        ' Selecting by code works only after AlimentaLogradouro has bound the combo with codigo as
        ' ValueMember. A code missing from that list selects nothing.
        FrmQuadra_Iptu.CmbLogradouro.SelectedValue = row.Item("codigo_logradouro")
        FrmQuadra_Iptu.TxtDescricao.Text = row.Item("descricao").ToString
        ' A null value shows as empty text. Otherwise it gets two decimals in the current culture,
        ' the same text Gravar parses back: for example, 1250 shows as "1.250,00" with dot
        ' grouping and comma decimals.
        FrmQuadra_Iptu.TxtValor.Text = If(IsDBNull(row.Item("valor")), "", FormatNumber(row.Item("valor"), 2))
    End Sub

    Public Sub limpar()
        FrmQuadra_Iptu.TxtExercicio.Text = ""
        FrmQuadra_Iptu.TxtQuadra.Text = ""
        FrmQuadra_Iptu.TxtLogradouro.Text = ""
        ' -1 clears the combo selection, so SelectedValue stays Nothing until a record is loaded.
        FrmQuadra_Iptu.CmbLogradouro.SelectedIndex = -1
        FrmQuadra_Iptu.TxtDescricao.Text = ""
        FrmQuadra_Iptu.TxtValor.Text = ""
    End Sub

    ''' <summary>
    ''' Streets not excluded, by name; the combo gives the street code as SelectedValue.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            ' Streets with dt_exclusao set are left out, so a block that points to such a street
            ' loads with no combo selection.
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmQuadra_Iptu.CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            FrmQuadra_Iptu.CmbLogradouro.DisplayMember = "nome"
            FrmQuadra_Iptu.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os logradouros!")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the blocks of one year: all, the exact block (porCodigo) or the descriptions
    ''' containing parametro.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal porCodigo As Boolean, ByVal exercicio As String)
        Try
            Dim ds As New DataSet()
            ' The LEFT JOIN keeps blocks whose street code has no row in tb_logradouro, and their
            ' logradouro column comes back null.
            Dim sql As String = "SELECT q.exercicio,q.quadra,q.codigo_logradouro,l.nome AS logradouro,q.descricao,q.valor FROM tb_quadra_iptu q LEFT JOIN tb_logradouro l ON l.codigo = q.codigo_logradouro WHERE q.exercicio = @exercicio"
            ' An empty parametro adds no filter, so every block of the year is listed.
            If parametro <> "" Then
                If porCodigo Then
                    sql &= " and q.quadra = @quadra"
                Else
                    sql &= " and q.descricao LIKE @nome"
                End If
            End If
            sql &= " ORDER BY q.quadra,q.codigo_logradouro"
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            ' Val reads the leading number of the year text: "12x" gives 12 and "" gives 0, which
            ' matches only rows stored with year 0.
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = Val(exercicio)
            If parametro <> "" Then
                If porCodigo Then
                    ' This is an exact match on the block text, so "5" does not find "05".
                    da.SelectCommand.Parameters.Add("@quadra", SqlDbType.VarChar).Value = parametro
                Else
                    ' The % on both sides lets LIKE match the text anywhere in the description,
                    ' for example "centro" becomes "%centro%".
                    da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
            End If
            da.Fill(ds)
            grid.DataSource = ds
            ' DataTable.ToString returns the table name that Fill assigned, which binds the grid
            ' to that table.
            grid.DataMember = ds.Tables(0).ToString
            ' Widths are set by position and follow the six columns of the SELECT, so reordering
            ' that list changes which column gets each width.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 60
            grid.Columns(2).Width = 50
            grid.Columns(3).Width = 180
            grid.Columns(4).Width = 150
            grid.Columns(5).Width = 80
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
