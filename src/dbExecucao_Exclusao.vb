Imports MySql.Data
Imports MySql.Data.MySqlClient

''' <summary>
''' Binds the certificate-cancellation form to tb_execucao_exclusao and applies each cancellation to
''' the related tables. Every method uses the module-level conn and writes straight into the
''' controls of FrmExecucao_Exclusao.
''' </summary>
Public Class dbExecucao_Exclusao
    ''' <summary>
    ''' Loads the lowest id. An empty table makes Rows(0) throw, and the exception reaches the
    ''' caller with the form untouched, because limpar runs only after a row is found.
    ''' </summary>
    Public Sub MovePrimeiro()
        Dim id As Double
        Try
            Dim dTable As DataRow
            Dim ds_prim As New DataSet
            Dim da_prim As New SqlClient.SqlDataAdapter("Select * from tb_execucao_exclusao order by id", conn)
            da_prim.Fill(ds_prim)

            dTable = ds_prim.Tables(0).Rows(0)

            limpar()
            ' The id text is converted implicitly to Double and passed to Carregar, which queries
            ' the row again by id and fills the text boxes.
            id = dTable("id").ToString()
            Carregar(id)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Shows the record with the nearest id greater than the given one.
    ''' With no such row, Rows(0) throws and the exception is discarded, so the form keeps
    ''' the current record.
    ''' </summary>
    Public Sub moveproximo(ByVal id As Double)
        Try

            Dim dTable As DataRow
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_execucao_exclusao where id > @id order by id", conn)

            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id

            da.Fill(ds)

            dTable = ds.Tables(0).Rows(0)

            limpar()
            id = dTable("id").ToString()
            Carregar(id)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Works like moveproximo for ids smaller than the given one. With no smaller id, the error is
    ''' discarded and the current record stays on screen.
    ''' </summary>
    Public Sub moveanterior(ByVal id As Double)
        Try

            Dim dTable As DataRow
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_execucao_exclusao where id < @id order by id desc", conn)

            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id

            da.Fill(ds)

            dTable = ds.Tables(0).Rows(0)

            limpar()
            id = dTable("id").ToString()
            Carregar(id)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same as MovePrimeiro, but with descending order, so Rows(0) is the highest id. Errors reach
    ''' the caller.
    ''' </summary>
    Public Sub MoveUltimo()
        Dim id As Double
        Try
            Dim dTable As DataRow
            Dim ds_prim As New DataSet
            Dim da_prim As New SqlClient.SqlDataAdapter("Select * from tb_execucao_exclusao order by id desc", conn)
            da_prim.Fill(ds_prim)

            dTable = ds_prim.Tables(0).Rows(0)

            limpar()
            id = dTable("id").ToString()
            Carregar(id)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Inserts the cancellation first, then detaches the financial entries and reverses the
    ''' proceedings for the same year and certificate range. The user code comes from
    ''' CadSis.WkCodUsuario and the timestamp from the local clock.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio_certidao As Integer, ByVal certidao_inicial As Double, ByVal certidao_final As Double, ByVal motivo As String, ByVal contribuinte_inicial As Double, contribuinte_final As Double)
        Dim cmdGravar As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

        cmdGravar.CommandText = "INSERT INTO tb_execucao_exclusao(exercicio_certidao,certidao_inicial,certidao_final,motivo,usuario,data_exclusao,contribuinte_inicial,contribuinte_final) VALUES (@exercicio_certidao,@certidao_inicial,@certidao_final,@motivo,@usuario,@data_exclusao,@contribuinte_inicial,@contribuinte_final)"

        cmdGravar.Parameters.Add("@exercicio_certidao", SqlDbType.Int).Value = exercicio_certidao

        cmdGravar.Parameters.Add("@certidao_inicial", SqlDbType.BigInt).Value = certidao_inicial

        cmdGravar.Parameters.Add("@certidao_final", SqlDbType.BigInt).Value = certidao_final

        cmdGravar.Parameters.Add("@motivo", SqlDbType.VarChar, 255).Value = motivo

        cmdGravar.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario

        cmdGravar.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now

        cmdGravar.Parameters.Add("@contribuinte_inicial", SqlDbType.BigInt).Value = contribuinte_inicial

        cmdGravar.Parameters.Add("@contribuinte_final", SqlDbType.BigInt, 150).Value = contribuinte_final


        ' Opened only if closed and closed again after the insert, so each of the two following
        ' calls finds the connection closed and opens it itself.
        If conn.State = ConnectionState.Closed Then conn.Open()

        cmdGravar.ExecuteNonQuery()

        conn.Close()

        ' CInt narrows the Double certificate numbers to Integer, rounding halves to even. A
        ' number outside the Integer range throws OverflowException here, after the insert is
        ' written, so both updates are skipped.
        AtualizaFinanceiro(exercicio_certidao, CInt(certidao_inicial), CInt(certidao_final))

        AtualizaProcesso(exercicio_certidao, CInt(certidao_inicial), CInt(certidao_final))

    End Sub
    ''' <summary>
    ''' Sets year and number to null on financial entries in an inclusive range: numbers 100 to 120
    ''' of the given year clear all 21 certificates. A failure goes on to the caller, which shows
    ''' it.
    ''' </summary>
    Public Sub AtualizaFinanceiro(ByVal ano_certidao As Integer, ByVal numero_Certidao As Integer, ByVal certidao_final As Integer)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cmdGravar As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
        Try
            cmdGravar.CommandText = "update tb_cadastro_financeiro set tb_cadastro_financeiro.ano_certidao = null,tb_cadastro_financeiro.numero_certidao = null WHERE ano_certidao = @ano_certidao and numero_certidao >= @numero_certidao and numero_certidao <= @certidao_final"

            cmdGravar.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao

            cmdGravar.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_Certidao

            cmdGravar.Parameters.Add("@certidao_final", SqlDbType.Int).Value = certidao_final

            cmdGravar.ExecuteNonQuery()

            conn.Close()

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Stamps the current time and user as the reversal of the proceedings in the range. The
    ''' data_extorno is null condition keeps earlier stamps, so repeating a cancellation does not
    ''' overwrite them. A failure goes on to the caller, which shows it.
    ''' </summary>
    Public Sub AtualizaProcesso(ByVal ano_certidao As Integer, ByVal numero_Certidao As Integer, ByVal certidao_final As Integer)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cmdGravar As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
        Try
            cmdGravar.CommandText = "update tb_processo set data_extorno = @data_extorno,usuario_extorno=@usuario WHERE ano_certidao = @ano_certidao and n_certidao >= @numero_certidao and n_certidao <= @certidao_final  and data_extorno is null"

            cmdGravar.Parameters.Add("@data_extorno", SqlDbType.DateTime).Value = Date.Now

            cmdGravar.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario

            cmdGravar.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao

            cmdGravar.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_Certidao

            cmdGravar.Parameters.Add("@certidao_final", SqlDbType.Int).Value = certidao_final

            cmdGravar.ExecuteNonQuery()

            conn.Close()

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Stamps exclusion time and user on execution debts of certificate year ano_certidao numbered
    ''' from numero_Certidao to numero_Certidao_final inclusive, skipping rows already excluded.
    ''' A failure goes on to the caller, which shows it.
    ''' </summary>
    Public Sub AtualizaExecucaoDebitos(ByVal ano_certidao As Double, ByVal numero_Certidao As Double, ByVal ano_certidao_final As Double, ByVal numero_Certidao_final As Double)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cmdGravar As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
        Try
            cmdGravar.CommandText = "update tb_execucao_debitos set data_Exclusao = @dataexclusao,usuario_exclusao=@usuario WHERE certidao_exercicio = @certidao_exercicio and certidao_numero >= @certidao_numero and certidao_numero <= @certidao_numero_final and data_exclusao is null"
            cmdGravar.Parameters.Add("dataexclusao", SqlDbType.DateTime).Value = Now
            cmdGravar.Parameters.Add("usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            cmdGravar.Parameters.Add("certidao_exercicio", SqlDbType.BigInt).Value = ano_certidao
            cmdGravar.Parameters.Add("certidao_numero", SqlDbType.BigInt).Value = numero_Certidao
            cmdGravar.Parameters.Add("certidao_exercicio_final", SqlDbType.BigInt).Value = ano_certidao_final
            cmdGravar.Parameters.Add("certidao_numero_final", SqlDbType.BigInt).Value = numero_Certidao_final

            cmdGravar.ExecuteNonQuery()

            conn.Close()

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Copies one cancellation into the form, where DBNull columns show as empty text. A missing id
    ''' makes Rows(0) throw, and the exception reaches the caller after the form has already been
    ''' cleared.
    ''' </summary>
    Public Sub Carregar(ByVal id As Double)
        Dim dTable As DataRow

        limpar()
        Dim ds_carrega As New DataSet
        Dim da_carrega As New SqlClient.SqlDataAdapter("Select * from tb_execucao_exclusao where id = @id", conn)

        da_carrega.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id

        da_carrega.Fill(ds_carrega)

        dTable = ds_carrega.Tables(0).Rows(0)

        FrmExecucao_Exclusao.TxtId.Text = dTable("id").ToString()
        FrmExecucao_Exclusao.TxtExercicio.Text = dTable("exercicio_certidao").ToString()
        FrmExecucao_Exclusao.TxtCertidao_Inicial.Text = dTable("certidao_inicial").ToString()
        FrmExecucao_Exclusao.TxtCertidao_Final.Text = dTable("certidao_final").ToString()
        FrmExecucao_Exclusao.TxtMotivo.Text = dTable("motivo").ToString()
        FrmExecucao_Exclusao.TxtContribuinte_Inicial.Text = dTable("contribuinte_inicial").ToString()
        FrmExecucao_Exclusao.TxtContribuinte_Final.Text = dTable("contribuinte_final").ToString()

    End Sub

    Public Sub limpar()
        FrmExecucao_Exclusao.TxtId.Text = ""
        FrmExecucao_Exclusao.TxtExercicio.Text = ""
        FrmExecucao_Exclusao.TxtCertidao_Inicial.Text = ""
        FrmExecucao_Exclusao.TxtCertidao_Final.Text = ""
        FrmExecucao_Exclusao.TxtMotivo.Text = ""
        FrmExecucao_Exclusao.TxtContribuinte_Inicial.Text = ""
        FrmExecucao_Exclusao.TxtContribuinte_Final.Text = ""
    End Sub
    ''' <summary>
    ''' Returns, as text, the contributor of a financial entry with the given certificate year and
    ''' number, or the first row the server returns when several match. No match and any error both
    ''' give an empty string.
    ''' </summary>
    Public Function BuscaContribuinteExecucao(ByVal ano_certidao As Integer, ByVal numero_certidao As Integer)
        Try
            Dim dTable As DataRow
            Dim Ds_cont As New DataSet
            Dim da_cont As New SqlClient.SqlDataAdapter("Select top 1 contribuinte from tb_cadastro_financeiro where ano_certidao = @ano_certidao and numero_certidao = @numero_certidao", conn)

            da_cont.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            da_cont.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao

            da_cont.Fill(Ds_cont)
            If Ds_cont.Tables(0).Rows.Count > 0 Then
                dTable = Ds_cont.Tables(0).Rows(0)
                Return dTable("contribuinte").ToString()
            Else : Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' A missing contributor, a null name or a failed query all return an empty string.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nome As String
            nome = ""
            Dim dTable As DataRow
            Dim Ds_nome As New DataSet
            Dim da_nome As New SqlClient.SqlDataAdapter("Select nome from tb_contribuinte where codigo = @contribuinte", conn)

            da_nome.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte

            da_nome.Fill(Ds_nome)

            If Ds_nome.Tables(0).Rows.Count > 0 Then
                dTable = Ds_nome.Tables(0).Rows(0)
                If IsDBNull(dTable("nome")) = False Then
                    nome = dTable("nome").ToString()
                End If
            Else : nome = ""

            End If


            Return nome
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the grid with one year's cancellations ordered by id. A query error is shown in a
    ''' message box and binding still follows, and errors in binding or column sizing are discarded.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try
            Dim ds = New DataSet()
            ' Preenche o dataset
            Dim sql As String = "SELECT * FROM tb_execucao_exclusao where exercicio_certidao = @exercicio ORDER BY id"
            Dim command = New SqlClient.SqlCommand(sql, conn)
            Try
                ' Records whether the connection was closed on entry, though the Finally block
                ' closes it in every case.
                Dim abreConn As Boolean
                If conn.State = ConnectionState.Closed Then
                    abreConn = True
                Else
                    abreConn = False
                End If
                If abreConn = True Then
                    conn.Open()
                End If

                command.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio

                Dim dataAdapter = New SqlClient.SqlDataAdapter(command)

                ds.EnforceConstraints = False

                dataAdapter.Fill(ds)
            Catch ex As OleDb.OleDbException

                Throw New Exception("Erro BD : " & ex.Message)

            Catch ex As Exception

                MsgBox(ex.Message)

            Finally
                conn.Close()
                command.Dispose()
            End Try

            ' Runs even when Fill failed. If no table was created, ds.Tables(0) throws into the
            ' outer handler.
            grid.DataSource = ds

            'define qual o DataMember (tabela) que será mostrado no DataGridView
            'neste caso foi definido que será mostrado todas as linhas da 
            'primeira tabela ("Tabela") do DataSet
            grid.DataMember = ds.Tables(0).ToString

            ' Widths apply by position to the first five columns of SELECT *, so they follow the
            ' table's column order. Fewer columns throw, and the outer handler discards the error.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 280
            grid.Columns(3).Width = 100
            grid.Columns(4).Width = 100
        Catch ex As Exception

        End Try
    End Sub
End Class
