' Stores records in tb_execucao_exclusao, each holding a year, a certificate range, a contributor
' range and a reason, and shows them on the default instance of FrmExecucao_Exclusao. The four
' Move methods find a neighbouring id and pass it to Carregar, which re-reads the row and fills
' the form after limpar blanks it. Gravar inserts a record, then uses AtualizaFinanceiro and
' AtualizaProcesso to clear and stamp the certificate numbers in that range. Every query goes
' through the shared connection conn; the writers open it only when it is closed and close it
' after their statement.
Imports System.Data.SqlClient

Public Class dbExecucao_Exclusao

    ''' <summary>
    ''' Reads every row in id order just to take the lowest one. On an empty table Rows(0) throws,
    ''' and the error reaches the caller with the form already blanked.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim dataset1 As New DataSet
            Dim leitor1 As New SqlDataAdapter("Select * from tb_execucao_exclusao order by id", conn)
            leitor1.Fill(dataset1)
            Dim registro1 As DataRow = dataset1.Tables(0).Rows(0)
            Carregar(registro1("id").ToString)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Shows the row with the smallest id above the given one. When none exists, Rows(0) throws,
    ''' the catch returns quietly and the form stays blank from limpar. At the end of the table the
    ''' user therefore sees empty fields rather than the last row.
    ''' </summary>
    Public Sub moveproximo(ByVal id As Double)
        Try
            limpar()
            Dim dataset As New DataSet
            Dim leitor As New SqlDataAdapter("Select * from tb_execucao_exclusao where id > @id order by id", conn)
            leitor.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            leitor.Fill(dataset)
            Dim registro As DataRow = dataset.Tables(0).Rows(0)
            Carregar(registro("id").ToString)
        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of moveproximo: with descending order, Rows(0) is the nearest lower id. For example,
    ''' with ids 3, 7 and 9, passing 9 shows 7. Going below the first row, or passing an id outside
    ''' the Int32 range, ends in a blank form without an error.
    ''' </summary>
    Public Sub moveanterior(ByVal id As Double)
        Try
            limpar()
            Dim dataset As New DataSet
            Dim leitor As New SqlDataAdapter("Select * from tb_execucao_exclusao where id < @id order by id desc", conn)
            leitor.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            leitor.Fill(dataset)
            Dim registro As DataRow = dataset.Tables(0).Rows(0)
            Carregar(registro("id").ToString)
        Catch ex As Exception
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Same as MovePrimeiro, but descending order makes Rows(0) the highest id.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            limpar()
            Dim dataset1 As New DataSet
            Dim leitor1 As New SqlDataAdapter("Select * from tb_execucao_exclusao order by id desc", conn)
            leitor1.Fill(dataset1)
            Dim registro1 As DataRow = dataset1.Tables(0).Rows(0)
            Carregar(registro1("id").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' No transaction covers the insert and the two updates. The new row is committed before the
    ''' updates run, so an error in either update leaves the record saved with only part of the
    ''' follow-up applied. The contributor range is only stored. usuario and data_exclusao come from
    ''' WkCodUsuario and the local clock, not from the caller.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio_certidao As Integer, ByVal certidao_inicial As Double, ByVal certidao_final As Double, ByVal motivo As String, ByVal contribuinte_inicial As Double, ByVal contribuinte_final As Double)

        Dim comando_sql As New SqlCommand("", conn)

        comando_sql.CommandText = "INSERT INTO tb_execucao_exclusao(exercicio_certidao,certidao_inicial,certidao_final,motivo,usuario,data_exclusao,contribuinte_inicial,contribuinte_final) VALUES (@exercicio_certidao,@certidao_inicial,@certidao_final,@motivo,@usuario,@data_exclusao,@contribuinte_inicial,@contribuinte_final)"

        comando_sql.Parameters.Add("@exercicio_certidao", SqlDbType.Int).Value = exercicio_certidao
        comando_sql.Parameters.Add("@certidao_inicial", SqlDbType.BigInt).Value = certidao_inicial
        comando_sql.Parameters.Add("@certidao_final", SqlDbType.BigInt).Value = certidao_final
        comando_sql.Parameters.Add("@motivo", SqlDbType.VarChar, 255).Value = motivo
        comando_sql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comando_sql.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        comando_sql.Parameters.Add("@contribuinte_inicial", SqlDbType.BigInt).Value = contribuinte_inicial
        comando_sql.Parameters.Add("@contribuinte_final", SqlDbType.BigInt, 150).Value = contribuinte_final
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        comando_sql.ExecuteNonQuery()
        conn.Close()
        ' Each follow-up update reopens conn and passes its errors on to the caller of Gravar. CInt
        ' rounds to nearest even and throws above the Int32 range, e.g. 12.5 becomes 12.
        AtualizaFinanceiro(exercicio_certidao, CInt(certidao_inicial), CInt(certidao_final))
        AtualizaProcesso(exercicio_certidao, CInt(certidao_inicial), CInt(certidao_final))
    End Sub


    ''' <summary>
    ''' Sets both certificate columns to NULL for rows of the given year whose number lies in the
    ''' inclusive range. For example, ano_certidao 3 with numbers 5 to 8 clears 5, 6, 7 and 8; a
    ''' start above the end matches nothing. On error, Throw keeps the original stack and conn stays
    ''' open, which the closed-state check in the next writer tolerates.
    ''' </summary>
    Sub AtualizaFinanceiro(ByVal ano_certidao As Integer, ByVal numero_Certidao As Integer, ByVal certidao_final As Integer)
        Dim Comando_sql As SqlCommand

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Comando_sql = New SqlCommand("", conn)

        Try
            Comando_sql.CommandText = "update tb_cadastro_financeiro set tb_cadastro_financeiro.ano_certidao = null," & "tb_cadastro_financeiro.numero_certidao = null " &
            "WHERE ano_certidao = @ano_certidao and numero_certidao >= @numero_certidao and numero_certidao <= @certidao_final"
            Comando_sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            Comando_sql.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_Certidao
            Comando_sql.Parameters.Add("@certidao_final", SqlDbType.Int).Value = certidao_final
            Comando_sql.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stamps the current time and WkCodUsuario on tb_processo rows in the same year and inclusive
    ''' number range. The data_extorno is null filter keeps the first stamp on rows already marked,
    ''' so a second call for the same range changes nothing.
    ''' </summary>
    Sub AtualizaProcesso(ByVal ano_certidao As Integer, ByVal numero_Certidao As Integer, ByVal certidao_final As Integer)
        Dim Comando_sql As SqlCommand

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Comando_sql = New SqlCommand("", conn)

        Try
            Comando_sql.CommandText = "update tb_processo set data_extorno = @data_extorno,usuario_extorno=@usuario " &
            "WHERE ano_certidao = @ano_certidao and n_certidao >= @numero_certidao and n_certidao <= @certidao_final  and data_extorno is null"
            Comando_sql.Parameters.Add("@data_extorno", SqlDbType.DateTime).Value = DateTime.Now
            Comando_sql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            Comando_sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            Comando_sql.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_Certidao
            Comando_sql.Parameters.Add("@certidao_final", SqlDbType.Int).Value = certidao_final
            Comando_sql.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stamps data_exclusao and usuario_exclusao on tb_execucao_debitos rows in the number range
    ''' that have no data_exclusao yet. The parameter names lack the @ prefix, which SqlClient adds
    ''' when sending them.
    ''' </summary>
    Sub AtualizaExecucaoDebitos(ByVal ano_certidao As Double, ByVal numero_Certidao As Double, ByVal ano_certidao_final As Double, ByVal numero_Certidao_final As Double)
        Dim Comando_sql As SqlCommand

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Comando_sql = New SqlCommand("", conn)
        Try
            Comando_sql.CommandText = "update tb_execucao_debitos set data_Exclusao = @dataexclusao,usuario_exclusao=@usuario " &
                                "WHERE certidao_exercicio = @certidao_exercicio and certidao_numero >= @certidao_numero and certidao_numero <= @certidao_numero_final and data_exclusao is null"
            Comando_sql.Parameters.Add("dataexclusao", SqlDbType.DateTime).Value = Now
            Comando_sql.Parameters.Add("usuario", SqlDbType.Int).Value = WkCodUsuario
            Comando_sql.Parameters.Add("certidao_exercicio", SqlDbType.BigInt).Value = ano_certidao
            Comando_sql.Parameters.Add("certidao_numero", SqlDbType.BigInt).Value = numero_Certidao
            Comando_sql.Parameters.Add("certidao_exercicio_final", SqlDbType.BigInt).Value = ano_certidao_final
            Comando_sql.Parameters.Add("certidao_numero_final", SqlDbType.BigInt).Value = numero_Certidao_final
            Comando_sql.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the row with this id and copies its seven fields into the form as text; NULL columns
    ''' become empty strings. A missing id makes Rows(0) throw, and the Move callers then either
    ''' rethrow or swallow that error.
    ''' </summary>
    Sub Carregar(ByVal id As Double)
        limpar()
        Dim dados As New DataSet
        Dim Leitor As New SqlDataAdapter("Select * from tb_execucao_exclusao where id = @id", conn)
        Leitor.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        Leitor.Fill(dados)
        Dim registro As DataRow = dados.Tables(0).Rows(0)


        With FrmExecucao_Exclusao
            .TxtId.Text = registro("id").ToString
            .TxtExercicio.Text = registro("exercicio_certidao").ToString
            .TxtCertidao_Inicial.Text = registro("certidao_inicial").ToString
            .TxtCertidao_Final.Text = registro("certidao_final").ToString
            .TxtMotivo.Text = registro("motivo").ToString
            .TxtContribuinte_Inicial.Text = registro("contribuinte_inicial").ToString
            .TxtContribuinte_Final.Text = registro("contribuinte_final").ToString
        End With

    End Sub


    ''' <summary>
    ''' Blanks the same seven boxes that Carregar fills. Every loader calls it first, so a failed
    ''' read never leaves an earlier record on screen.
    ''' </summary>
    Public Sub limpar()
        With FrmExecucao_Exclusao
            .TxtId.Text = ""
            .TxtExercicio.Text = ""
            .TxtCertidao_Inicial.Text = ""
            .TxtCertidao_Final.Text = ""
            .TxtMotivo.Text = ""
            .TxtContribuinte_Inicial.Text = ""
            .TxtContribuinte_Final.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Returns, as text, the contributor code of one tb_cadastro_financeiro row that holds this
    ''' certificate. Without ORDER BY, top 1 takes whichever matching row the server returns first.
    ''' No match and any failure both give an empty string, so callers cannot tell the two apart.
    ''' </summary>
    Function BuscaContribuinteExecucao(ByVal ano_certidao As Integer, ByVal numero_certidao As Integer)

        Try
            Dim dados As New DataSet
            Dim Leitor As New SqlDataAdapter("Select top 1 contribuinte from tb_cadastro_financeiro where ano_certidao = @ano_certidao and numero_certidao = @numero_certidao", conn)
            Leitor.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            Leitor.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            Leitor.Fill(dados)
            If dados.Tables(0).Rows.Count > 0 Then
                Dim registro As DataRow = dados.Tables(0).Rows(0)
                Return registro("contribuinte").ToString
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try


    End Function
    ''' <summary>
    ''' Returns the name for a contributor code. An unknown code, a NULL name and a failed query all
    ''' return an empty string.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)

        Try
            Dim dados As New DataSet
            Dim nomecontribuinte As String
            nomecontribuinte = ""
            Dim Leitor As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @contribuinte", conn)
            Leitor.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            Leitor.Fill(dados)
            If dados.Tables(0).Rows.Count > 0 Then
                Dim registro As DataRow = dados.Tables(0).Rows(0)
                If Not IsDBNull(registro("nome")) Then
                    nomecontribuinte = registro("nome").ToString
                End If
            Else
                nomecontribuinte = ""
            End If
            Return nomecontribuinte
        Catch ex As Exception
            Return ""
        End Try


    End Function


    ''' <summary>
    ''' Loads the rows of one year into grid in id order and sets fixed widths on the first five
    ''' columns.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try

            Dim ds As New DataSet
            Dim queryString As String

            queryString = "SELECT * FROM tb_execucao_exclusao where exercicio_certidao = @exercicio ORDER BY id"

            Dim command As New SqlClient.SqlCommand(queryString, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                command.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim adapter As SqlClient.SqlDataAdapter
                adapter = New SqlClient.SqlDataAdapter(command)
                ds.EnforceConstraints = False
                adapter.Fill(ds)

            Catch oleException As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & oleException.Message)

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                command.Dispose()
            End Try

            ' If Fill produced no table, ds.Tables(0) throws and the empty outer catch leaves the
            ' grid unchanged. A result with fewer than five columns likewise stops silently at the
            ' width settings. DataMember takes the table's name, which DataTable.ToString returns.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 280
            grid.Columns(3).Width = 100
            grid.Columns(4).Width = 100

        Catch ex As Exception

        End Try


    End Sub

End Class
