Public Class dbPlanodeContas
    ''' <summary>
    ''' Clears the form and loads the first account of the working year WkExercicio in code order.
    ''' All rows of that year are fetched but only the first is used. If the year has no rows,
    ''' Rows(0) throws and the exception goes back to the caller with the form already cleared.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim ds As New DataSet
            Dim mCmd As New SqlClient.SqlDataAdapter("Select * from tb_planodecontas where exercicio = " & WkExercicio & " order by exercicio,codigo", conn)
            mCmd.Fill(ds)
            Dim mReg As DataRow
            mReg = ds.Tables(0).Rows(0)
            ' The year is passed as text into the Integer exercicio parameter of Carregar, so it
            ' is converted on the call.
            Carregar(mReg("exercicio").ToString, mReg("codigo").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Takes the single row of the same year whose code sorts just after the given one. Codes are
    ''' compared as VarChar text, so "10" comes before "9". Errors are shown in a message box, not
    ''' passed to the caller.
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As Integer, ByVal codigo As String)
        Try
            limpar()
            Dim ds As New DataSet
            Dim mCmd As New SqlClient.SqlDataAdapter("Select top 1 * from tb_planodecontas where exercicio = @exercicio and codigo > @codigo Order by exercicio,codigo", conn)
            mCmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            mCmd.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
            mCmd.Fill(ds)
            Dim mReg As DataRow
            ' At the last code no row comes back: the entry on screen is loaded again.
            If ds.Tables(0).Rows.Count = 0 Then
                Carregar(exercicio, codigo)
                Exit Sub
            End If
            mReg = ds.Tables(0).Rows(0)
            Carregar(mReg("exercicio").ToString, mReg("codigo").ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub moveanterior(ByVal exercicio As Integer, ByVal codigo As String)
        Try
            limpar()
            Dim ds As New DataSet
            Dim mCmd As New SqlClient.SqlDataAdapter("Select top 1 * from tb_planodecontas where exercicio = @exercicio and codigo < @codigo Order by exercicio desc,codigo desc", conn)
            mCmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            mCmd.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
            mCmd.Fill(ds)
            Dim mReg As DataRow
            ' At the first code the entry on screen is loaded again, as in moveproximo.
            If ds.Tables(0).Rows.Count = 0 Then
                Carregar(exercicio, codigo)
                Exit Sub
            End If
            mReg = ds.Tables(0).Rows(0)
            Carregar(mReg("exercicio").ToString, mReg("codigo").ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as MovePrimeiro, but the descending order makes Rows(0) the highest code of
    ''' WkExercicio.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            limpar()
            Dim ds As New DataSet
            Dim mCmd As New SqlClient.SqlDataAdapter("Select * from tb_planodecontas where exercicio = " & WkExercicio & " order by exercicio desc,codigo desc", conn)
            mCmd.Fill(ds)
            Dim mReg As DataRow
            mReg = ds.Tables(0).Rows(0)
            Carregar(mReg("exercicio").ToString, mReg("codigo").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows hold this year and code, so above zero means the key is taken. With no
    ''' declared return type, the Integer count comes back as Object.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal codigo As String)
        Dim mCmd As New SqlClient.SqlCommand("", conn)
        mCmd.CommandText = "Select count(*) from tb_planodecontas WHERE exercicio = " & exercicio & " and codigo = @codigo"
        mCmd.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
        mCmd.Connection = conn
        ' The shared connection is opened only when closed. The Finally closes it whether the
        ' query succeeds or throws.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim ResultadoSoma As Integer
        Try
            ResultadoSoma = mCmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try
        Return ResultadoSoma
    End Function
    ''' <summary>
    ''' Removes every row matching year and code. When nothing matches, no error is raised.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal codigo As String)
        Dim mCmd As New SqlClient.SqlCommand("", conn)
        mCmd.CommandText = "delete from tb_planodecontas WHERE exercicio = " & exercicio & " and codigo = @codigo"
        mCmd.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
        mCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            mCmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An empty id selects INSERT, which fills the listed values in table column order. A non-empty
    ''' id updates the code and description of that id's row; the year is neither sent nor changed
    ''' on update.
    ''' </summary>
    Sub Gravar(ByVal exercicio As Integer, ByVal codigo As String, ByVal descricao As String, ByVal id As String)
        Dim mCmd As New SqlClient.SqlCommand("", conn)
        If id = "" Then
            mCmd.CommandText = "INSERT INTO tb_planodecontas VALUES (@exercicio,@codigo,@descricao)"
            mCmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Else
            mCmd.CommandText = "UPDATE tb_planodecontas SET descricao = @descricao,codigo=@codigo WHERE id = @id"
            mCmd.Parameters.AddWithValue("@id", id)
        End If
        ' Code and description parameters serve both statements, so they are added after the
        ' branch; SqlClient binds them by name, not by order.
        mCmd.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo

        mCmd.Parameters.Add("@descricao", SqlDbType.VarChar, 200).Value = descricao
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            mCmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form, then fills its four text boxes from the row with this year and code. If no
    ''' such row exists, Rows(0) throws and the fields stay empty; the fallback in moveproximo and
    ''' moveanterior depends on the current row still existing.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal codigo As String)
        limpar()
        Dim ds As New DataSet
        Dim mCmd As New SqlClient.SqlDataAdapter("Select * from tb_planodecontas where exercicio = @exercicio and codigo = @codigo", conn)
        mCmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        mCmd.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
        mCmd.Fill(ds)
        Dim mReg As DataRow
        mReg = ds.Tables(0).Rows(0)
        FrmPlanodeContas.TxtExercicio.Text = mReg("exercicio").ToString
        FrmPlanodeContas.TxtCodigo.Text = mReg("codigo").ToString
        FrmPlanodeContas.TxtDescricao.Text = mReg("descricao").ToString
        FrmPlanodeContas.TxtId.Text = mReg("id").ToString
    End Sub

    ''' <summary>
    ''' Also empties TxtId, so a following Gravar with that empty id inserts rather than updates.
    ''' </summary>
    Sub limpar()
        FrmPlanodeContas.TxtExercicio.Text = ""
        FrmPlanodeContas.TxtCodigo.Text = ""
        FrmPlanodeContas.TxtDescricao.Text = ""
        FrmPlanodeContas.TxtId.Text = ""
    End Sub
    ''' <summary>
    ''' Fills the grid with the year's accounts. An empty parametro lists them all by code.
    ''' Otherwise parametro1 chooses between an exact code match and a description containing the
    ''' text; for example, "caixa" becomes "%caixa%".
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As Windows.Forms.DataGridView, ByVal parametro As String, ByVal parametro1 As String, ByVal exercicio As Integer)
        Try
            Dim ds As New DataSet("dsagente")
            Dim strSQL As String
            If parametro = "" Then
                strSQL = "SELECT * FROM tb_planodecontas where exercicio = @exercicio  ORDER BY codigo"
            Else
                ' The String parametro1 is converted to Boolean for this test. Text that cannot
                ' convert raises an error that the empty outer Catch swallows, leaving the grid as
                ' it was.
                If parametro1 = True Then
                    strSQL = "SELECT * FROM tb_planodecontas WHERE exercicio = @exercicio and codigo = @codigo ORDER BY codigo"
                Else
                    strSQL = "SELECT * FROM tb_planodecontas WHERE exercicio = @exercicio and descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim SqlCommand As New SqlClient.SqlCommand(strSQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 = True Then
                        SqlCommand.Parameters.Add("codigo", SqlDbType.VarChar, 20).Value = parametro
                    Else
                        SqlCommand.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                SqlCommand.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim da As New SqlClient.SqlDataAdapter(SqlCommand)
                ' Constraint checks are switched off so the fill does not stop on them.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch bde As OleDb.OleDbException
                Throw New Exception("Erro BD : " & bde.Message)
            Catch exc As Exception
                MsgBox(exc.Message)
            Finally
                conn.Close()
                SqlCommand.Dispose()
            End Try
            grid.DataSource = ds
            ' The first table takes the adapter's default name "Table", which becomes the data
            ' member.
            grid.DataMember = ds.Tables(0).ToString

            grid.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            ' These widths assume the result has at least four columns. Any failure here, such as
            ' when no table came back, is caught and ignored by the outer Catch.
            grid.Columns(0).Width = 10
            grid.Columns(1).Width = 10
            grid.Columns(2).Width = 30
            grid.Columns(3).Width = 250
        Catch ex As Exception
        End Try
    End Sub

End Class
