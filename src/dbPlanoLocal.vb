Public Class dbPlanoLocal
    ''' <summary>
    ''' Clears the screen, reads every entry of the current year WkExercicio in key order
    ''' (exercicio, id_planodecontas, ficha), takes the first row and reloads it through Carregar by
    ''' its key. With no entries for the year, Rows(0) throws and the exception goes back to the
    ''' caller.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            'limpa o form
            limpar()
            'seleciona o primeiro registro da tabela
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_planolocal WHERE EXERCICIO = " & WkExercicio & "  order by exercicio,id_planodecontas,ficha", conn)
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            Call Carregar(dr.Item("exercicio").ToString,
                          dr.Item("id_planodecontas").ToString,
                          dr.Item("ficha").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Takes the key of the entry on screen and loads the one after it in key order. If no later
    ''' row exists, Rows(0) throws and the entry on screen is loaded again.
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As Integer,
                        ByVal id_planodecontas As Integer,
                        ByVal ficha As Integer)
        Try
            'limpa o form
            limpar()
            'seleciona o registro posterior ao da chave passada por parametro
            Dim ds As New DataSet
            ' Within the same year, TOP 1 with ascending order returns the first row by
            ' id_planodecontas, then ficha, that comes after the key passed.
            ' From id 5, the next row loaded has id 5 with a higher ficha, or id 6 or higher.
            Dim da As New SqlClient.SqlDataAdapter("select top 1 * from tb_planolocal where exercicio = " & exercicio & " and (id_planodecontas > " & id_planodecontas & " or (id_planodecontas = " & id_planodecontas & " and ficha > " & ficha & ")) order by exercicio,id_planodecontas,ficha", conn)
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            Call Carregar(dr.Item("exercicio").ToString,
                          dr.Item("id_planodecontas").ToString,
                          dr.Item("ficha").ToString)


        Catch ex As Exception
            Carregar(exercicio, id_planodecontas, ficha)
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of moveproximo that steps backwards. At the first entry the entry on screen is loaded
    ''' again the same way.
    ''' </summary>
    Public Sub moveanterior(ByVal exercicio As Integer,
                        ByVal id_planodecontas As Integer,
                        ByVal ficha As Integer)
        Try
            'limpa o form
            limpar()
            'seleciona o registro anterior ao da chave passada por parametro
            Dim ds As New DataSet
            ' Descending order makes TOP 1 the nearest row that comes before the key passed.
            ' From id 5, it loads id 5 with a lower ficha, or else the highest id below 5.
            Dim da As New SqlClient.SqlDataAdapter("select top 1 * from tb_planolocal where exercicio = " & exercicio & " and (id_planodecontas < " & id_planodecontas & " or (id_planodecontas = " & id_planodecontas & " and ficha < " & ficha & ")) order by exercicio desc,id_planodecontas desc,ficha desc", conn)
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            Call Carregar(dr.Item("exercicio").ToString,
                          dr.Item("id_planodecontas").ToString,
                          dr.Item("ficha").ToString)


        Catch ex As Exception
            Carregar(exercicio, id_planodecontas, ficha)
        End Try

    End Sub
    ''' <summary>
    ''' Same as MovePrimeiro but with the order reversed, so Rows(0) is the last entry of
    ''' WkExercicio. An empty year also throws to the caller.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            'limpa o form
            limpar()
            'seleciona o ultimo registro da tabela
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_planolocal where exercicio = " & WkExercicio & " order by exercicio desc,id_planodecontas desc,ficha desc", conn)
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            Call Carregar(dr.Item("exercicio").ToString,
                          dr.Item("id_planodecontas").ToString,
                          dr.Item("ficha").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Counts rows matching the full three-part key, so 0 means the key is free and 1 or more means
    ''' a duplicate. The function declares no return type, so the count is returned as Object.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer,
                                  ByVal id_planodecontas As Integer,
                                  ByVal ficha As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_planolocal WHERE exercicio = " & exercicio & " and id_planodecontas = " & id_planodecontas & " and ficha = " & ficha
        cmd.Connection = conn
        ' The shared connection is opened only when closed and is closed again after the scalar
        ' read, so every method leaves it closed.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim retorno As Integer
        retorno = cmd.ExecuteScalar
        conn.Close()
        Return retorno
    End Function
    ''' <summary>
    ''' Removes the row whose ID column equals the value passed as id_planodecontas.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer,
                              ByVal id_planodecontas As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_planolocal WHERE ID = " & id_planodecontas
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Saves one entry as an insert or an update. The existence check matches on exercicio and
    ''' id_planodecontas only, so a second save with the same pair and a different ficha rewrites
    ''' that row's ficha and descricao.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer,
                      ByVal id_planodecontas As Integer,
                      ByVal ficha As Integer,
                      ByVal descricao As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_planolocal WHERE exercicio = " & exercicio & " and id_planodecontas = " & id_planodecontas
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim retorno As Integer
        retorno = cmd.ExecuteScalar
        ' The connection is closed between the count and the write, and each step opens it on its
        ' own.
        conn.Close()
        If retorno = 0 Then
            ' A VALUES list without column names depends on the table's column order; with four
            ' values given, the id that Carregar reads must be produced by the database.
            cmd.CommandText = "INSERT INTO tb_planolocal VALUES (@exercicio,@id_planodecontas,@ficha,@descricao)"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@id_planodecontas", SqlDbType.Int).Value = id_planodecontas
        Else
            cmd.CommandText = "UPDATE tb_planolocal SET descricao = @descricao,ficha=@ficha " & "WHERE exercicio = " & exercicio & " and id_planodecontas = " & id_planodecontas

        End If

        ' These two parameters are added after the branch because both the INSERT and the UPDATE
        ' use @ficha and @descricao.
        cmd.Parameters.Add("@ficha", SqlDbType.Int).Value = ficha
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 200).Value = descricao

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Fetches one entry by its full key with typed parameters and copies its fields onto
    ''' FrmPlanoLocal. The navigation methods pass strings, which are converted to Integer here.
    ''' With no matching row, Rows(0) throws to the caller.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer,
                        ByVal id_planodecontas As Integer,
                        ByVal ficha As Integer)
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_planolocal where exercicio = @exercicio and id_planodecontas = @id_planodecontas and ficha = @ficha", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@id_planodecontas", SqlDbType.Int).Value = id_planodecontas
        da.SelectCommand.Parameters.Add("@ficha", SqlDbType.Int).Value = ficha
        da.Fill(ds)
        Dim dr As DataRow
        dr = ds.Tables(0).Rows(0)
        FrmPlanoLocal.TxtId.Text = dr.Item("id").ToString
        FrmPlanoLocal.TxtExercicio.Text = dr.Item("exercicio").ToString
        ' The combo is matched by its ValueMember id, so the entry's account is selected only if
        ' AlimentaPlanodeContas already loaded that year's accounts.
        FrmPlanoLocal.CmbPlanodeContas.SelectedValue = CInt(Val(dr.Item("id_planodecontas").ToString))
        FrmPlanoLocal.TxtFicha.Text = dr.Item("ficha").ToString
        FrmPlanoLocal.TxtDescricao.Text = dr.Item("descricao").ToString
    End Sub
    ''' <summary>
    ''' Resets every field of the entry screen, including TxtCodigo, which Carregar does not refill;
    ''' BuscaPlanodeContas sets it.
    ''' </summary>
    Public Sub limpar()
        FrmPlanoLocal.TxtExercicio.Text = ""
        FrmPlanoLocal.CmbPlanodeContas.SelectedIndex = -1
        FrmPlanoLocal.TxtFicha.Text = ""
        FrmPlanoLocal.TxtDescricao.Text = ""
        FrmPlanoLocal.TxtCodigo.Text = ""
        FrmPlanoLocal.TxtId.Text = ""
    End Sub
    ''' <summary>
    ''' Binds the combo to that year's chart of accounts, sorted by descricao. The combo shows
    ''' descricao and holds id as its value. Any failure is swallowed and the combo keeps its
    ''' previous list.
    ''' </summary>
    Public Sub AlimentaPlanodeContas(ByVal exercicio As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_planodecontas where exercicio = @exercicio order by descricao", conn)
            Dim ds As New DataSet
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            FrmPlanoLocal.CmbPlanodeContas.DataSource = ds.Tables(0).DefaultView
            FrmPlanoLocal.CmbPlanodeContas.DisplayMember = "descricao"
            FrmPlanoLocal.CmbPlanodeContas.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Looks up one account of the year by id and shows its codigo. If nothing matches, the
    ''' exception is discarded and TxtCodigo keeps its old text.
    ''' </summary>
    Public Sub BuscaPlanodeContas(ByVal exercicio As Integer, ByVal wid As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_planodecontas where exercicio = @exercicio and id=@wid", conn)
            Dim ds As New DataSet
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = wid
            da.Fill(ds)
            Dim wrow As DataRow
            wrow = ds.Tables(0).Rows(0)
            FrmPlanoLocal.TxtCodigo.Text = wrow.Item("codigo").ToString
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the search grid. An empty parametro lists the whole year ordered by ficha. Otherwise
    ''' parametro1 is read as a Boolean text: True searches for an exact ficha, and False searches
    ''' descricao by substring.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String, ByVal exercicio As Integer)
        Try
            Dim ds As New DataSet
            Dim selection As String
            If parametro = "" Then
                selection = "SELECT * FROM tb_planolocal where exercicio = @exercicio ORDER BY ficha"
            Else
                If parametro1 Then
                    selection = "SELECT * FROM tb_planolocal WHERE exercicio = @exercicio and ficha = @ficha ORDER BY ficha"

                Else
                    selection = "SELECT * FROM tb_planolocal WHERE exercicio = @exercicio and descricao LIKE @descricao ORDER BY descricao"
                End If
            End If

            Dim command As New SqlClient.SqlCommand(selection, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                If parametro <> "" Then
                    If parametro1 Then
                        ' parametro is converted to Int here. A non-numeric search text raises an
                        ' exception that is shown by MsgBox, which leaves ds with no table.
                        command.Parameters.Add("ficha", SqlDbType.Int).Value = parametro
                    Else
                        ' Wrapping the text in % makes LIKE match anywhere in the description, so
                        ' "agua" becomes "%agua%".
                        command.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro & "%"

                    End If
                End If
                command.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio

                Dim dataAdapter As New SqlClient.SqlDataAdapter(command)

                ' Turned off before Fill so the loaded rows are not checked against DataSet
                ' constraints.
                ds.EnforceConstraints = False
                dataAdapter.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs whether or not Fill succeeded, so the shared connection is always closed
                ' and the command released.
                conn.Close()
                command.Dispose()
            End Try
            grid.DataSource = ds
            ' Binds to the first table of the DataSet. If Fill failed, this throws and the outer
            ' Catch discards it, leaving the grid unchanged.
            grid.DataMember = ds.Tables(0).ToString
            ' Widths are set by column position from SELECT *, so they follow the table's column
            ' order and need at least five columns: 50, 50, 100, 40 and 250.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 100
            grid.Columns(3).Width = 40
            grid.Columns(4).Width = 250

        Catch ex As Exception

        End Try

    End Sub
End Class
