''' <summary>
''' Reads and writes rows of tb_referencia, keyed by exercicio and mes, and moves them between the
''' database and either the FrmReferencia text boxes or a DataGridView. Every method works through
''' the shared connection conn, opening it only if it is closed and closing it once its command
''' finishes. Gravar counts matching rows first and uses that count to choose between INSERT and
''' UPDATE, and VerificaChave runs the same count for callers. Carregar calls limpar before loading
''' the one matching row into the form.
''' </summary>
Public Class dbReferencia

    Sub limpar()

        FrmReferencia.TxtExercicio.Text = WkExercicio
        FrmReferencia.TxtMes.Text = ""
        ' Resets the value field to zero with four decimals, written with a comma as the decimal
        ' separator.
        FrmReferencia.TxtReferencia.Text = "0,0000"
        FrmReferencia.TxtObservacao.Text = ""

    End Sub

    Public Sub Gravar(ByVal exercicio As Integer,
                      ByVal mes As Integer,
                      ByVal referencia As Decimal,
                      ByVal observacao As String)

        'verificar se a chave existe

        Dim cmdSql As New SqlClient.SqlCommand("", conn)

        'procura chave
        Dim x As Integer
        ' The count for this key decides the branch below: 0 gives an INSERT, and any other value
        ' gives an UPDATE of the existing row.
        cmdSql.CommandText = "Select count(*) from tb_referencia WHERE exercicio = " & exercicio & " and mes = " & mes
        cmdSql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        x = cmdSql.ExecuteScalar
        conn.Close()

        'se NÃO existir a chave
        If x = 0 Then
            ' The INSERT has no column list, so the parameters must follow the table's column
            ' order: exercicio, mes, referencia, observacao, inclusao, usuario. Only the key
            ' parameters are added here, because the UPDATE puts the key in its WHERE text.
            cmdSql.CommandText = "INSERT INTO tb_referencia VALUES (@exercicio,@mes,@referencia,@observacao,@inclusao,@usuario)"
            cmdSql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmdSql.Parameters.Add("@mes", SqlDbType.Int).Value = mes

        Else
            'se existir a chave
            cmdSql.CommandText = "UPDATE tb_referencia SET referencia = @referencia,observacao = @observacao,inclusao=@inclusao,usuario=@usuario WHERE exercicio = " & exercicio & " and mes = " & mes
        End If
        '-- comandos comuns ao comando insert e update
        cmdSql.Parameters.Add("@referencia", SqlDbType.Decimal).Value = referencia
        cmdSql.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
        ' Both branches set inclusao to the current time, so after an update it holds the time of
        ' the latest save.
        cmdSql.Parameters.Add("@inclusao", SqlDbType.DateTime).Value = Now
        cmdSql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmdSql.ExecuteNonQuery()
        conn.Close()

    End Sub


    Public Sub AlimentaGrid(ByVal grid As DataGridView,
                            ByVal exercicio As Integer)

        Try
            Dim query As String
            Dim dscmd As SqlClient.SqlDataAdapter
            Dim dstable As DataSet = New DataSet
            ' Loads one exercicio only, so the rows come out ordered by mes.
            query = "SELECT * FROM tb_referencia where exercicio = @exercicio ORDER BY exercicio,mes"

            Dim _sql As New SqlClient.SqlCommand
            _sql = New SqlClient.SqlCommand(query, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                _sql.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                dscmd = New SqlClient.SqlDataAdapter(_sql)

                dstable.EnforceConstraints = False
                dscmd.Fill(dstable)
            Catch sqlEx As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & sqlEx.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                _sql.Dispose()
            End Try

            grid.DataSource = dstable
            ' If Fill failed, the DataSet has no tables and Tables(0) throws. The outer empty
            ' Catch then ends the method with no message.
            grid.DataMember = dstable.Tables(0).ToString
            ' The first three columns are the first three columns of tb_referencia, because the
            ' query selects all columns.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50

        Catch ex As Exception
        End Try
    End Sub

    Public Sub Carregar(ByVal exercicio As Integer,
                        ByVal mes As Integer)
        limpar()
        'Alimenta Data set
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_referencia where exercicio = @exercicio and mes=@mes", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        ' Fill opens and closes conn itself when it is closed. If no row matches, the Rows(0) read
        ' below raises an exception after limpar has already cleared the form.
        da.Fill(ds)

        'transferir para os campos
        Dim linha As DataRow = ds.Tables(0).Rows(0)
        FrmReferencia.TxtExercicio.Text = linha("exercicio").ToString()
        FrmReferencia.TxtMes.Text = linha("mes").ToString()
        FrmReferencia.TxtReferencia.Text = linha("referencia").ToString()
        FrmReferencia.TxtObservacao.Text = linha("observacao").ToString()

    End Sub


    Public Sub DeletaRegistro(ByVal exercicio As Integer,
                              ByVal mes As Integer)

        Dim cmdSql As New SqlClient.SqlCommand("", conn)

        ' If no row has this key, nothing is deleted and no error is raised.
        cmdSql.CommandText = "delete from tb_referencia WHERE exercicio = " & exercicio & " and mes = " & mes
        cmdSql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmdSql.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Declared with no return type, so it returns the row count as an Object: 0 when the key is
    ''' absent.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer,
                                  ByVal mes As Integer)

        Dim cmdSql As New SqlClient.SqlCommand("", conn)

        'procura chave
        Dim x As Integer

        cmdSql.CommandText = "Select count(*) from tb_referencia  WHERE exercicio = " & exercicio & " and mes = " & mes
        cmdSql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        x = cmdSql.ExecuteScalar
        conn.Close()

        Return x

    End Function


End Class
