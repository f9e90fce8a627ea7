Imports System.Data.SqlClient

Public Class dbReferencia

    ''' <summary>
    ''' Resets the reference form: the year goes back to the current working year in WkExercicio,
    ''' the value to "0,0000" in comma-decimal form, and month and note are emptied. Carregar calls
    ''' this first.
    ''' </summary>
    Public Sub limpar()
        FrmReferencia.TxtExercicio.Text = WkExercicio
        FrmReferencia.TxtMes.Text = ""
        FrmReferencia.TxtReferencia.Text = "0,0000"
        FrmReferencia.TxtObservacao.Text = ""
    End Sub

    Public Sub Gravar(exercicio As Integer, mes As Integer, referencia As Decimal, observacao As String)
        Dim comando As New SqlClient.SqlCommand("", conn)
        Dim existe As Integer
        comando.CommandText = "Select count(*) from tb_referencia WHERE exercicio = @exercicio and mes = @mes"
        comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comando.Connection = conn
        ' The shared connection is opened only when it is closed, and it is closed again straight
        ' after each call.
        If conn.State = ConnectionState.Closed Then conn.Open()
        existe = CInt(comando.ExecuteScalar)
        conn.Close()

        If existe = 0 Then
            ' The VALUES list has no column names, so the table's column order must be exercicio,
            ' mes, referencia, observacao, inclusao, usuario.
            comando.CommandText = "INSERT INTO tb_referencia VALUES (@exercicio,@mes,@referencia,@observacao,@inclusao,@usuario)"
        Else
            comando.CommandText = "UPDATE tb_referencia SET referencia = @referencia,observacao = @observacao,inclusao=@inclusao,usuario=@usuario WHERE exercicio = @exercicio and mes = @mes"
        End If

        ' These parameters are added after the count has run; the count query ignores them, and
        ' both write statements need all four.
        comando.Parameters.Add("@referencia", SqlDbType.Decimal).Value = referencia
        comando.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
        ' The local time and the current user code from WkCodUsuario are stored on every insert
        ' and every update.
        comando.Parameters.Add("@inclusao", SqlDbType.DateTime).Value = Now()
        comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()

    End Sub


    ''' <summary>
    ''' Fills the grid with one year's entries, ordered by month.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As System.Windows.Forms.DataGridView, exercicio As Integer)
        Try
            Dim table As New DataSet
            Dim sql As String

            sql = "SELECT * FROM tb_referencia where exercicio = @exercicio ORDER BY exercicio,mes"
            Dim comando As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()

                comando.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio

                Dim DB As New SqlClient.SqlDataAdapter(comando)

                table.EnforceConstraints = False
                DB.Fill(table)
            Catch ex As System.Data.OleDb.OleDbException

                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' Any other error is shown in a message box, and then binding still goes ahead
                ' with whatever the DataSet holds.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comando.Dispose()
            End Try

            ' If Fill failed, Tables(0) throws here, and the empty outer Catch silently discards
            ' that error.
            grid.DataSource = table
            grid.DataMember = table.Tables(0).ToString
            ' The first three columns are narrowed; by the insert's column order these are
            ' exercicio, mes and referencia.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears the form, then loads the entry for the given year and month into it.
    ''' </summary>
    Public Sub Carregar(exercicio As Integer, mes As Integer)
        Call limpar()
        Dim table As New DataSet
        Dim DB As New SqlDataAdapter("Select * from tb_referencia where exercicio = @exercicio and mes=@mes", conn)
        DB.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        DB.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        DB.Fill(table)
        Dim dRow As DataRow

        ' When no row matches, Rows(0) throws, and the form is left already cleared.
        dRow = table.Tables(0).Rows(0)
        FrmReferencia.TxtExercicio.Text = dRow("exercicio").ToString
        FrmReferencia.TxtMes.Text = dRow("mes").ToString
        FrmReferencia.TxtReferencia.Text = dRow("referencia").ToString
        FrmReferencia.TxtObservacao.Text = dRow("observacao").ToString

    End Sub

    ''' <summary>
    ''' Deletes the entry for the given year and month; if nothing matches, no row is affected and
    ''' no error is raised.
    ''' </summary>
    Public Sub DeletaRegistro(exercicio As Integer, mes As Integer)
        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "delete from tb_referencia WHERE exercicio = @exercicio and mes = @mes"
        comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comando.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Returns the number of matching rows as an untyped result: 0 when the entry is absent, and 1
    ''' for a single stored entry, such as year 2020, month 3.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal mes As Integer)
        Dim comando As New SqlClient.SqlCommand("", conn)
        Dim existe As Integer
        comando.CommandText = "Select count(*) from tb_referencia  WHERE exercicio = @exercicio and mes = @mes"
        comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes

        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        existe = CInt(comando.ExecuteScalar)
        conn.Close()
        Return existe

    End Function
End Class
