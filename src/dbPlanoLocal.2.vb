''' <summary>
''' Keeps the FrmPlanoLocal form in step with tb_planolocal. Rows are ordered by exercicio, then
''' id_planodecontas, then ficha, and that order drives first, next, previous and last navigation.
''' Each move clears the form with limpar, finds the key of the target row and hands it to Carregar,
''' which reads the full row and fills the controls. The form's account combo must be bound first
''' through AlimentaPlanodeContas so that Carregar's SelectedValue can match an id. Every database
''' method opens the shared conn only when it is closed and closes it again after use.
''' </summary>
Public Class dbPlanoLocal
    Sub MovePrimeiro()
        Try
            limpar()
            Dim dSet As New DataSet
            ' The year filter comes from WkExercicio, not from a parameter. If that year has no
            ' rows, Rows(0) throws and the exception is passed on to the caller with the form
            ' already cleared.
            Dim dAdapter As New SqlClient.SqlDataAdapter("Select * from tb_planolocal WHERE EXERCICIO = " & WkExercicio & "  order by exercicio,id_planodecontas,ficha", conn)
            dAdapter.Fill(dSet)
            With dSet.Tables(0).Rows(0)
                Carregar(.Item("exercicio").ToString, .Item("id_planodecontas").ToString, .Item("ficha").ToString)
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Sub moveproximo(exercicio As Integer, id_planodecontas As Integer, ficha As Integer)
        Try
            limpar()
            Dim dSet As New DataSet
            ' The next row is the smallest key greater than the current one within the same
            ' exercicio. With id_planodecontas 5 and ficha 3, the row (5, 4) comes before (6, 1)
            ' because the same account with a higher ficha is tested first.
            Dim dAdapter As New SqlClient.SqlDataAdapter("select top 1 * from tb_planolocal where exercicio = " & exercicio & " and (id_planodecontas > " & id_planodecontas & " or (id_planodecontas = " & id_planodecontas & " and ficha > " & ficha & ")) order by exercicio,id_planodecontas,ficha", conn)
            dAdapter.Fill(dSet)
            ' When there is no next row, Rows(0) throws and the Catch below reloads the current
            ' entry, so the form keeps it instead of staying blank.
            With dSet.Tables(0).Rows(0)
                Carregar(.Item("exercicio").ToString, .Item("id_planodecontas").ToString, .Item("ficha").ToString)
            End With
        Catch ex As Exception
            Carregar(exercicio, id_planodecontas, ficha)
        End Try
    End Sub
    Sub moveanterior(exercicio As Integer, id_planodecontas As Integer, ficha As Integer)
        Try
            limpar()
            Dim dSet As New DataSet
            ' This mirrors moveproximo with < and a descending sort, so TOP 1 returns the nearest
            ' smaller key. From (5, 3) it reaches (5, 2) before any row of account 4.
            Dim dAdapter As New SqlClient.SqlDataAdapter("select top 1 * from tb_planolocal where exercicio = " & exercicio & " and (id_planodecontas < " & id_planodecontas & " or (id_planodecontas = " & id_planodecontas & " and ficha < " & ficha & ")) order by exercicio desc,id_planodecontas desc,ficha desc", conn)
            dAdapter.Fill(dSet)
            ' As in moveproximo, running past the first entry reloads the current entry into the
            ' form.
            With dSet.Tables(0).Rows(0)
                Carregar(.Item("exercicio").ToString, .Item("id_planodecontas").ToString, .Item("ficha").ToString)
            End With
        Catch ex As Exception
            Carregar(exercicio, id_planodecontas, ficha)
        End Try
    End Sub
    Sub MoveUltimo()
        Try
            limpar()
            Dim dSet As New DataSet
            ' The descending sort puts the highest key first, so Rows(0) is the last entry of the
            ' year. As in MovePrimeiro, an empty year rethrows.
            Dim dAdapter As New SqlClient.SqlDataAdapter("Select * from tb_planolocal where exercicio = " & WkExercicio & " order by exercicio desc,id_planodecontas desc,ficha desc", conn)
            dAdapter.Fill(dSet)
            With dSet.Tables(0).Rows(0)
                Carregar(.Item("exercicio").ToString, .Item("id_planodecontas").ToString, .Item("ficha").ToString)
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the count of rows that match all three key parts. Because no return type is
    ''' declared, the Integer comes back as Object. A result of 0 means the exercicio/account/ficha
    ''' combination is free.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal id_planodecontas As Integer, ByVal ficha As Integer)
        Dim comm As New SqlClient.SqlCommand("", conn)
        comm.CommandText = "Select count(*) from tb_planolocal WHERE exercicio = " & exercicio & " and id_planodecontas = " & id_planodecontas & " and ficha = " & ficha
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim i As Integer = comm.ExecuteScalar()
        conn.Close()
        Return i
    End Function
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal id_planodecontas As Integer)
        Dim comm As New SqlClient.SqlCommand("", conn)
        ' Only the id_planodecontas argument is placed in the statement, and it is compared with
        ' the ID column. The exercicio argument is not used.
        comm.CommandText = "delete from tb_planolocal WHERE ID = " & id_planodecontas
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub
    Public Sub Gravar(ByVal exercicio As Integer, ByVal id_planodecontas As Integer, ByVal ficha As Integer, ByVal descricao As String)
        Dim vExiste As Integer
        Dim comm As New SqlClient.SqlCommand("", conn)
        ' Existence is checked on exercicio and id_planodecontas only, not on ficha. A second save
        ' for the same account therefore updates the row and overwrites its ficha instead of
        ' adding another row.
        comm.CommandText = "Select count(*) from tb_planolocal WHERE exercicio = " & exercicio & " and id_planodecontas = " & id_planodecontas
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        vExiste = comm.ExecuteScalar()
        conn.Close()

        ' The insert branch needs all four values, while the update branch takes exercicio and
        ' id_planodecontas from the text of the statement. For that reason only @ficha and
        ' @descricao are added after the If, where both branches share them.
        If vExiste = 0 Then
            comm.CommandText = "INSERT INTO tb_planolocal VALUES (@exercicio,@id_planodecontas,@ficha,@descricao)"
            comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comm.Parameters.Add("@id_planodecontas", SqlDbType.Int).Value = id_planodecontas
        Else
            comm.CommandText = "UPDATE tb_planolocal SET descricao = @descricao,ficha=@ficha WHERE exercicio = " & exercicio & " and id_planodecontas = " & id_planodecontas
        End If
        comm.Parameters.Add("@ficha", SqlDbType.Int).Value = ficha
        ' descricao is sent as VarChar with a size of 200.
        comm.Parameters.Add("@descricao", SqlDbType.VarChar, 200).Value = descricao
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' There is no Try here. If no row matches the three values, Rows(0) throws to the caller, so
    ''' moveproximo and moveanterior can only recover when the current key still exists.
    ''' </summary>
    Sub Carregar(ByVal exercicio As Integer, ByVal id_planodecontas As Integer, ByVal ficha As Integer)
        limpar()
        Dim dSet As New DataSet
        Dim dAdapter As New SqlClient.SqlDataAdapter("Select * from tb_planolocal where exercicio = @exercicio and id_planodecontas = @id_planodecontas and ficha = @ficha", conn)
        dAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        dAdapter.SelectCommand.Parameters.Add("@id_planodecontas", SqlDbType.Int).Value = id_planodecontas
        dAdapter.SelectCommand.Parameters.Add("@ficha", SqlDbType.Int).Value = ficha
        dAdapter.Fill(dSet)
        With dSet.Tables(0).Rows(0)
            FrmPlanoLocal.TxtId.Text = .Item("id").ToString
            FrmPlanoLocal.TxtExercicio.Text = .Item("exercicio").ToString
            ' SelectedValue is matched against the combo's ValueMember "id" set by
            ' AlimentaPlanodeContas. If that list was not loaded for this year, the combo keeps no
            ' selection.
            FrmPlanoLocal.CmbPlanodeContas.SelectedValue = .Item("id_planodecontas").ToString
            FrmPlanoLocal.TxtFicha.Text = .Item("ficha").ToString
            FrmPlanoLocal.TxtDescricao.Text = .Item("descricao").ToString
        End With
    End Sub
    ''' <summary>
    ''' TxtCodigo is cleared here but Carregar does not refill it. BuscaPlanodeContas is the method
    ''' that sets it.
    ''' </summary>
    Sub limpar()
        FrmPlanoLocal.TxtExercicio.Text = ""
        FrmPlanoLocal.CmbPlanodeContas.SelectedIndex = -1
        FrmPlanoLocal.TxtFicha.Text = ""
        FrmPlanoLocal.TxtDescricao.Text = ""
        FrmPlanoLocal.TxtCodigo.Text = ""
        FrmPlanoLocal.TxtId.Text = ""
    End Sub
    Sub AlimentaPlanodeContas(exercicio As Integer)
        Try
            Dim dAdaptador As New SqlClient.SqlDataAdapter("select * from tb_planodecontas where exercicio = @exercicio order by descricao", conn)
            Dim dSet As New DataSet
            dAdaptador.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dAdaptador.Fill(dSet)
            ' Binding to the DefaultView of tb_planodecontas rows for the year, sorted by
            ' descricao, makes the combo show descricao while SelectedValue carries id. Errors are
            ' swallowed, which leaves the previous binding in place.
            FrmPlanoLocal.CmbPlanodeContas.DataSource = dSet.Tables(0).DefaultView
            FrmPlanoLocal.CmbPlanodeContas.DisplayMember = "descricao"
            FrmPlanoLocal.CmbPlanodeContas.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub
    Sub BuscaPlanodeContas(exercicio As Integer, wid As Integer)
        Try
            Dim dAdaptador As New SqlClient.SqlDataAdapter("select * from tb_planodecontas where exercicio = @exercicio and id=@wid", conn)
            Dim dSet As New DataSet
            dAdaptador.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dAdaptador.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = wid
            dAdaptador.Fill(dSet)
            ' When no account matches the year and id, Rows(0) throws, the empty Catch takes it,
            ' and TxtCodigo keeps whatever it held, usually the blank set by limpar.
            With dSet.Tables(0).Rows(0)
                FrmPlanoLocal.TxtCodigo.Text = .Item("codigo").ToString
            End With
        Catch ex As Exception

        End Try
    End Sub
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String, ByVal exercicio As Integer)
        Try
            Dim dSet As New DataSet
            Dim sql As String
            ' An empty parametro lists the whole year by ficha. Otherwise parametro1 is converted
            ' to Boolean: True searches for an exact ficha, and False searches for descricao
            ' containing the text.
            If parametro = "" Then
                sql = "SELECT * FROM tb_planolocal where exercicio = @exercicio ORDER BY ficha"
            Else
                If parametro1 Then
                    sql = "SELECT * FROM tb_planolocal WHERE exercicio = @exercicio and ficha = @ficha ORDER BY ficha"
                Else
                    sql = "SELECT * FROM tb_planolocal WHERE exercicio = @exercicio and descricao LIKE @descricao ORDER BY descricao"
                End If
            End If
            Dim comm As New SqlClient.SqlCommand(sql, conn)
            Try
                If (conn.State = ConnectionState.Closed) Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    If (parametro1) = True Then
                        comm.Parameters.Add("ficha", SqlDbType.Int).Value = parametro
                    Else
                        ' Wrapping the text in % makes LIKE match it anywhere in descricao.
                        ' Searching "agua" finds "conta agua fria".
                        comm.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If

                End If
                comm.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim Adapt As New SqlClient.SqlDataAdapter(comm)
                dSet.EnforceConstraints = False
                ' Only the inner Catch shows a message box. Finally then closes conn and disposes
                ' the command whether Fill worked or not, and dSet may be left with no table.
                Adapt.Fill(dSet)
            Catch oleEX As OleDb.OleDbException
                Throw New Exception("Erro BD : " & oleEX.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comm.Dispose()
            End Try
            ' If Fill produced no table, Tables(0) throws here and the outer empty Catch ends the
            ' method silently with the grid unchanged.
            grid.DataSource = dSet
            grid.DataMember = dSet.Tables(0).ToString()
            ' The fixed widths assume the result has at least five columns in the table's column
            ' order. A shorter table throws on the first missing index, and the outer Catch hides
            ' the error.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 100
            grid.Columns(3).Width = 40
            grid.Columns(4).Width = 250
        Catch ex As Exception

        End Try
    End Sub
End Class
