' Writes water-meter readings, manual consumption changes, monthly water-bill calculations and
' financial entries to SQL Server tables, each through one parameterized statement on the shared
' connection CadSis.conn. Every method opens that connection only when it is closed, runs its
' statement and closes it again, so calls are meant to run one after another. Results differ by
' method: most return "sucesso" or an error text carrying the exception message, the slip updates
' return a DataTable or Nothing, BuscarCalculoAgua returns a row count, and the two financial
' methods return "", "sucesso" or "Erro". GravarFinanceiro and AtualizarFinanceiro chain a slip
' update in tb_nossonumero after their own statement, so the financial row and the slip change
' together. Several updates add to a stored amount instead of replacing it, so calling them twice
' changes the total twice.
Partial Public Class dbAgua_ArquivoTexto

    ''' <summary>
    ''' Errors go to a message box. The result is an empty DataTable on success and Nothing on
    ''' failure, so callers can tell success from failure.
    ''' </summary>
    Public Function AtualizarValorNossoNumero(nossonumero As Integer, valor As Decimal)
        ' Never filled with rows; it is returned only as a non-Nothing value that marks success.
        Dim dt As New DataTable
        Try

            ' Overwrites the value of every tb_nossonumero row with this nossonumero. A slip at
            ' 80.00 called with 95.50 ends at 95.50, whatever it held before. If no row matches,
            ' ExecuteNonQuery affects zero rows without throwing, so the method still reports
            ' success.
            Dim cmd As New SqlClient.SqlCommand("UPDATE [dbo].[tb_nossonumero] SET [dbo].[tb_nossonumero].[valor] = @valor " &
            "WHERE [dbo].[tb_nossonumero].[nossonumero] = @nossonumero", CadSis.conn)
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            ' Opening a SqlConnection that is already open throws, so a connection left open by an
            ' earlier call is reused as it is.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            ' Closed after each statement, so the next method in this class finds it Closed and
            ' opens it again.
            CadSis.conn.Close()

        Catch ex As Exception
            MsgBox("Erro ao tentar atualizar o valor do nossonumero " & nossonumero & ". " & ex.Message)
            ' Nothing is the failure signal that GravarFinanceiro checks.
            Return Nothing
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Same result convention as AtualizarValorNossoNumero: an empty DataTable on success and
    ''' Nothing on failure, with errors shown in a message box naming the seqsistema.
    ''' </summary>
    Public Function AtualizarValorNossoNumeroOS(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal)
        Dim dt As New DataTable
        Try


            ' Adds valor to the stored value instead of replacing it, on rows matched by all seven
            ' keys. A slip at 50.00 called with 12.00 ends at 62.00, and a negative valor lowers
            ' it. If no row matches, nothing changes and success is still returned.
            Dim cmd As New SqlClient.SqlCommand("UPDATE [dbo].[tb_nossonumero] SET [dbo].[tb_nossonumero].[valor] = [dbo].[tb_nossonumero].[valor] + @valor " &
            "WHERE [dbo].[tb_nossonumero].[sistema] = @sistema " &
            "AND [dbo].[tb_nossonumero].[ano] = @ano " &
            "AND [dbo].[tb_nossonumero].[mes] = @mes " &
            "AND [dbo].[tb_nossonumero].[parcela] = @parcela " &
            "AND [dbo].[tb_nossonumero].[seqsistema] = @seqsistema " &
            "AND [dbo].[tb_nossonumero].[cddivida] = @cddivida " &
            "AND [dbo].[tb_nossonumero].[cdsubdivida] = @cdsubdivida", CadSis.conn)
            ' SqlClient binds parameters by name, so the order they are added in need not follow
            ' their order in the SQL text.
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' Sent as BigInt, the same type GravarFinanceiro and AtualizarFinanceiro use for
            ' seqsistema, so the three statements compare the key the same way.
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()

        Catch ex As Exception
            ' The message names only seqsistema, not the other six keys of the row.
            MsgBox("Erro ao tentar atualizar o valor do nossonumero do cadastro " & seqsistema & ". " & ex.Message)
            Return Nothing
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Records a manual change of a month's consumption as a new row in tb_agua_altconsumo, keeping
    ''' the old and new figures side by side. It does not touch the reading or the calculation
    ''' itself. The result is "sucesso", or an error text starting with "Erro" that carries the
    ''' exception message, which the caller must check.
    ''' </summary>
    Public Function GravarAltConsumo(ano As Integer, mes As Integer, cadastro As Integer, consumo_ant As Integer, consumo As Integer, observacao As String, data As Date, usuario As Integer)

        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO [dbo].[tb_agua_altconsumo] (ano, mes, cadastro, consumo_ant, consumo, observacao, data, usuario) " &
            "VALUES (@ano, @mes, @cadastro, @consumo_ant, @consumo, @observacao, @data, @usuario)", CadSis.conn)
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@consumo_ant", SqlDbType.Int).Value = consumo_ant
            cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
            ' The size is taken from the string. A parameter whose Value is Nothing is sent as if
            ' it were missing, and the insert then fails into the Catch, so this needs a
            ' non-Nothing string.
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            ' DateTime keeps the time of day, so two changes made on the same day stay in order.
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            Return "Erro ao gravar a alteração de leitura no banco de dados " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Inserts one meter reading. consumo, leitura_anterior and total_dias are stored as passed;
    ''' nothing here derives consumo from the two readings. Nothing checks for an existing reading
    ''' of the same month, so a repeated call writes a second row.
    ''' </summary>
    Public Function GravarLeitura(exercicio As Integer, mes As Integer, cadastro As Integer, dataleitura As Date, leitura As Integer, consumo As Integer, codigo_anormalidade As Integer, codigo_leiturista As Integer, leitura_anterior As Integer, total_dias As Integer, data_inclusao As Date, usuario As Integer, importacao As Char)
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO [dbo].[tb_cadleitura_agua] (exercicio, mes, cadastro, dataleitura, leitura, consumo, codigo_anormalidade, codigo_leiturista, leitura_anterior, " &
                                                "total_dias, data_inclusao, usuario, importacao) VALUES (@exercicio, @mes, @cadastro, @dataleitura, @leitura, @consumo, @codigo_anormalidade, @codigo_leiturista, " &
                                                "@leitura_anterior, @total_dias, @data_inclusao, @usuario, @importacao)", CadSis.conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            ' SqlDbType.Date keeps only the calendar day of dataleitura, while data_inclusao below
            ' is DateTime and keeps the time as well.
            cmd.Parameters.Add("@dataleitura", SqlDbType.Date).Value = dataleitura
            cmd.Parameters.Add("@leitura", SqlDbType.Int).Value = leitura
            cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
            cmd.Parameters.Add("@codigo_anormalidade", SqlDbType.Int).Value = codigo_anormalidade
            cmd.Parameters.Add("@codigo_leiturista", SqlDbType.Int).Value = codigo_leiturista
            cmd.Parameters.Add("@leitura_anterior", SqlDbType.Int).Value = leitura_anterior
            cmd.Parameters.Add("@total_dias", SqlDbType.Int).Value = total_dias
            cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = data_inclusao
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            ' A Char parameter carries exactly the one character passed in importacao.
            cmd.Parameters.Add("@importacao", SqlDbType.Char).Value = importacao
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            ' Unlike GravarAltConsumo, the text names the cadastro, which helps when many readings
            ' are written in a loop.
            Return "Erro ao gravar leitura do cadastro " & cadastro & " no banco de dados. " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Rewrites every column of the row with this id, including exercicio, mes and cadastro. A
    ''' caller that only corrects the reading must still pass the row's current values for all the
    ''' other columns, or they are overwritten. An unknown id changes nothing and still returns
    ''' "sucesso".
    ''' </summary>
    Public Function AtualizarLeitura(id As Integer, exercicio As Integer, mes As Integer, cadastro As Integer, dataleitura As Date, leitura As Integer, consumo As Integer, codigo_anormalidade As Integer, codigo_leiturista As Integer, leitura_anterior As Integer, total_dias As Integer, data_inclusao As Date, usuario As Integer, importacao As Char)
        Try
            Dim cmd As New SqlClient.SqlCommand("UPDATE [dbo].[tb_cadleitura_agua] SET exercicio = @exercicio, mes = @mes, cadastro = @cadastro, dataleitura = @dataleitura, leitura = @leitura, consumo = @consumo , codigo_anormalidade = @codigo_anormalidade, " &
            "codigo_leiturista = @codigo_leiturista, leitura_anterior = @leitura_anterior, total_dias = @total_dias, data_inclusao = @data_inclusao, usuario = @usuario, " &
            "importacao = @importacao WHERE [dbo].[tb_cadleitura_agua].[id] = @id", CadSis.conn)
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@dataleitura", SqlDbType.Date).Value = dataleitura
            cmd.Parameters.Add("@leitura", SqlDbType.Int).Value = leitura
            cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
            cmd.Parameters.Add("@codigo_anormalidade", SqlDbType.Int).Value = codigo_anormalidade
            cmd.Parameters.Add("@codigo_leiturista", SqlDbType.Int).Value = codigo_leiturista
            cmd.Parameters.Add("@leitura_anterior", SqlDbType.Int).Value = leitura_anterior
            cmd.Parameters.Add("@total_dias", SqlDbType.Int).Value = total_dias
            cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = data_inclusao
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            cmd.Parameters.Add("@importacao", SqlDbType.Char).Value = importacao
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            Return "Erro ao atualizar a leitura do cadastro " & cadastro & " no banco de dados. " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Inserts the month's calculation with all amounts and credito. Among the insert and the full
    ''' update, only this insert writes credito; afterwards it changes only through
    ''' AtualizarCalculoCreditoAgua. No check for an existing row is made here; BuscarCalculoAgua
    ''' gives that count.
    ''' </summary>
    Public Function GravarCalculoAgua(exercicio As Integer, mes As Integer, cadastro As Integer, valor_agua As Decimal, valor_esgoto As Decimal,
        valor_expediente As Decimal, valor_servicos As Decimal, vencimento As Date,
        data As Date, usuario As Integer, consumo As Integer, importacao As Char, credito As Decimal)
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO [dbo].[tb_calculo_agua] (exercicio, mes, cadastro, valor_agua, valor_esgoto, valor_expediente, valor_servicos, vencimento, data, usuario, consumo, importacao,credito) " &
                                                "VALUES (@exercicio, @mes, @cadastro, @valor_agua, @valor_esgoto,@valor_expediente, @valor_servicos, @vencimento, @data, @usuario, @consumo, @importacao,@credito)", CadSis.conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
            cmd.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
            cmd.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente
            cmd.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
            cmd.Parameters.Add("@importacao", SqlDbType.Char).Value = importacao
            cmd.Parameters.Add("@credito", SqlDbType.Decimal).Value = credito
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            Return "Erro ao gravar calculo de água do cadastro " & cadastro & " no banco de dados. " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns how many tb_calculo_agua rows exist for this exercicio, mes and cadastro. A result
    ''' above zero means a row exists that the update methods below can change. Any failure also
    ''' returns 0, so 0 covers both no row and a failed query.
    ''' </summary>
    Public Function BuscarCalculoAgua(exercicio As Integer, mes As Integer, cadastro As Integer)
        Dim atualizado As Integer = 0
        Try
            Dim cmd As New SqlClient.SqlCommand("SELECT COUNT(cadastro) FROM [dbo].[tb_calculo_agua] WHERE [dbo].[tb_calculo_agua].[exercicio] = @exercicio AND [dbo].[tb_calculo_agua].[mes] = @mes AND [dbo].[tb_calculo_agua].[cadastro] = @cadastro", CadSis.conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            ' ExecuteScalar returns the COUNT as an Object, which is converted to Integer on
            ' assignment. Because the WHERE fixes cadastro, COUNT(cadastro) equals the number of
            ' matching rows.
            atualizado = cmd.ExecuteScalar()

            CadSis.conn.Close()
            Return atualizado

        Catch ex As Exception

            ' The exception is discarded, so the caller gets no error text.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every amount, the due date, consumo and importacao on all rows with this
    ''' exercicio, mes and cadastro. The keys are set to the same values they are matched on, so
    ''' they do not change. credito is not in the SET list and keeps its stored value.
    ''' </summary>
    Public Function AtualizarCalculoAgua(exercicio As Integer, mes As Integer, cadastro As Integer, valor_agua As Decimal, valor_esgoto As Decimal,
        valor_expediente As Decimal, valor_servicos As Decimal, vencimento As Date,
        data As Date, usuario As Integer, consumo As Integer, importacao As Char)
        Try
            Dim cmd As New SqlClient.SqlCommand("UPDATE [dbo].[tb_calculo_agua] SET exercicio = @exercicio, mes = @mes, cadastro = @cadastro, valor_agua = @valor_agua, " &
                                                "valor_esgoto = @valor_esgoto, valor_expediente = @valor_expediente, valor_servicos = @valor_servicos, vencimento = @vencimento, data = @data, usuario = @usuario, " &
                                                "consumo = @consumo, importacao = @importacao WHERE [dbo].[tb_calculo_agua].[exercicio] = @exercicio AND [dbo].[tb_calculo_agua].[mes] = @mes AND [dbo].[tb_calculo_agua].[cadastro] = @cadastro", CadSis.conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
            cmd.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
            cmd.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente
            cmd.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
            cmd.Parameters.Add("@importacao", SqlDbType.Char).Value = importacao
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            Return "Erro ao gravar calculo de água do cadastro " & cadastro & " no banco de dados. " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' This overload takes four arguments and adds valor_servicos to the stored services amount
    ''' instead of replacing it. 30.00 plus 7.50 gives 37.50, and calling it twice adds the amount
    ''' twice. A call with four arguments picks this overload by argument count.
    ''' </summary>
    Public Function AtualizarCalculoAgua(exercicio As Integer, mes As Integer, cadastro As Integer, valor_servicos As Decimal)
        Try
            Dim cmd As New SqlClient.SqlCommand("UPDATE [dbo].[tb_calculo_agua] SET valor_servicos = valor_servicos + @valor_servicos WHERE [dbo].[tb_calculo_agua].[exercicio] = @exercicio AND [dbo].[tb_calculo_agua].[mes] = @mes AND [dbo].[tb_calculo_agua].[cadastro] = @cadastro", CadSis.conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            Return "Erro ao gravar calculo de água do cadastro " & cadastro & " no banco de dados. " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Replaces credito instead of adding to it. cadastro arrives as a Double and is sent as
    ''' BigInt, while GravarCalculoAgua sends it as Int.
    ''' </summary>
    Public Function AtualizarCalculoCreditoAgua(exercicio As Integer, mes As Integer, cadastro As Double, credito As Decimal)
        Try
            Dim cmd As New SqlClient.SqlCommand("UPDATE [dbo].[tb_calculo_agua] SET [dbo].[tb_calculo_agua].[credito] = @credito WHERE [dbo].[tb_calculo_agua].[exercicio] = @exercicio AND [dbo].[tb_calculo_agua].[mes] = @mes AND [dbo].[tb_calculo_agua].[cadastro] = @cadastro", CadSis.conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@credito", SqlDbType.Decimal).Value = credito
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            Return "Erro ao gravar calculo de água do cadastro " & cadastro & " no banco de dados. " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Replaces valor_expediente, unlike the services methods, which add to their amount. Calling
    ''' it twice with 4.00 leaves 4.00.
    ''' </summary>
    Public Function AtualizarCalculoExpedienteAgua(exercicio As Integer, mes As Integer, cadastro As Double, valor As Decimal)
        Try
            Dim cmd As New SqlClient.SqlCommand("UPDATE [dbo].[tb_calculo_agua] SET tb_calculo_agua.valor_expediente = @valor WHERE [dbo].[tb_calculo_agua].[exercicio] = @exercicio AND [dbo].[tb_calculo_agua].[mes] = @mes AND [dbo].[tb_calculo_agua].[cadastro] = @cadastro", CadSis.conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            Return "Erro ao gravar calculo de água do cadastro " & cadastro & " no banco de dados. " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Adds valor to valor_servicos with the same statement as the four-argument
    ''' AtualizarCalculoAgua, but types cadastro as BigInt. Two calls with 5.00 raise the amount by
    ''' 10.00.
    ''' </summary>
    Public Function AtualizarCalculoOutrosAgua(exercicio As Integer, mes As Integer, cadastro As Double, valor As Decimal)
        Try
            Dim cmd As New SqlClient.SqlCommand("UPDATE [dbo].[tb_calculo_agua] SET tb_calculo_agua.valor_servicos = tb_calculo_agua.valor_servicos + @valor WHERE [dbo].[tb_calculo_agua].[exercicio] = @exercicio AND [dbo].[tb_calculo_agua].[mes] = @mes AND [dbo].[tb_calculo_agua].[cadastro] = @cadastro", CadSis.conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            Return "sucesso"
        Catch ex As Exception
            Return "Erro ao gravar calculo de água do cadastro " & cadastro & " no banco de dados. " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Inserts one financial entry and then sets the slip numbered nossonumero to the same valor.
    ''' Success is "", not "sucesso" as in the methods above, so callers must test for the empty
    ''' string. The slip row must already exist: if none matches, the slip update touches nothing,
    ''' still returns a DataTable, and this method returns "".
    ''' </summary>
    Public Function GravarFinanceiro(contribuinte As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer,
                                 cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date, nossonumero As Integer)

        ' Created before the Try with empty text; the INSERT text is set inside.
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        Dim atualizado As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,nossonumero) " &
                "VALUES (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@nossonumero)"
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            cmd.ExecuteNonQuery()
            ' Closed before the slip update, which opens the connection again on its own.
            CadSis.conn.Close()
            ' Runs only after the insert succeeded, so a failed insert never touches the slip. It
            ' replaces the slip's value with this row's valor rather than adding to it. It shows
            ' its own errors by message box and returns Nothing; the financial row just written
            ' is then deleted and this method returns "Erro", as when the insert fails.
            If AtualizarValorNossoNumero(nossonumero, valor) Is Nothing Then
                ' The seven keys are passed with seqsistema first and sistema second, an order
                ' different from this method's own parameters.
                DeletarFinanceiro(seqsistema, sistema, ano, mes, parcela, cddivida, cdsubdivida)
                Return "Erro"
            End If
            ' The empty string is this method's only success value.
            Return ""
        Catch ex As Exception
            ' Closing here keeps the connection Closed after a failed insert, so the next call
            ' passes its Open check. The exception text is dropped, and the caller only sees
            ' "Erro".
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Adds valor_servico to the financial entry matched by seven keys and then to its slip. The
    ''' result is "sucesso" or "Erro", with no exception detail.
    ''' </summary>
    Public Function AtualizarFinanceiro(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer,
                         cddivida As Integer, cdsubdivida As Integer, valor_servico As Decimal)

        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        Dim atualizado As Integer = 0
        Try
            ' If no financial row matches, the UPDATE changes nothing without throwing, and the
            ' slip below is still raised by valor_servico.
            cmd.CommandText = "UPDATE [dbo].[tb_cadastro_financeiro] SET [dbo].[tb_cadastro_financeiro].[valor] = ( [dbo].[tb_cadastro_financeiro].[valor] + @valor_servico ) " &
            "WHERE [dbo].[tb_cadastro_financeiro].[seqsistema] = @seqsistema " &
            "And [dbo].[tb_cadastro_financeiro].[sistema] = @sistema " &
            "And [dbo].[tb_cadastro_financeiro].[ano] = @ano " &
            "And [dbo].[tb_cadastro_financeiro].[mes] = @mes " &
            "And [dbo].[tb_cadastro_financeiro].[parcela] = @parcela " &
            "And [dbo].[tb_cadastro_financeiro].[cddivida] = @cddivida " &
            "And [dbo].[tb_cadastro_financeiro].[cdsubdivida] = @cdsubdivida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@valor_servico", SqlDbType.Decimal).Value = valor_servico
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            ' Adds the same amount to the slip matched by the same seven keys, so the financial
            ' row and the slip move together. With both at 80.00 and valor_servico 12.00, both end
            ' at 92.00. This runs only if the financial update did not throw. A slip failure is
            ' shown by message box, and this method then returns "Erro".
            If AtualizarValorNossoNumeroOS(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor_servico) Is Nothing Then
                ' The slip method skips its own Close when its statement throws, so the connection
                ' is closed here before "Erro" is returned.
                CadSis.conn.Close()
                Return "Erro"
            End If
            Return "sucesso"
        Catch ex As Exception
            ' Reached when the financial UPDATE throws. The slip is then left unchanged, and the
            ' connection is closed for the next caller.
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function
End Class
