''' <summary>
''' Every member shares the connection conn, opening it only when it is closed and closing it after
''' each command, and most of them read or write FrmCadLeitura_Agua's controls directly rather than
''' returning values.
''' </summary>
Public Class dbCadLeitura_Agua

    ''' <summary>
    ''' Loads the connection, house number and sequence of one bulletin detail row, matched by
    ''' bulletin id and row id, into the form; if no row matches, Rows(0) throws, the empty catch
    ''' swallows it and the form keeps its previous values.
    ''' </summary>
    Sub BuscaSeqBoletim(boletim As Double, id As Double)

        Dim wid As Integer = 0
        Try

            Dim dsRow As DataRow
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select cadastro,numero,sequencia from tb_boletim_leitura_det where id_boletim_leitura = @boletim and id = @id", conn)

            da.SelectCommand.Parameters.Add("@boletim", SqlDbType.BigInt).Value = boletim
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(ds)

            dsRow = ds.Tables(0).Rows(0)

            FrmCadLeitura_Agua.TxtCadastro.Text = dsRow.Item("cadastro").ToString
            If Not IsDBNull(dsRow.Item("numero")) Then
                FrmCadLeitura_Agua.TxtNumero.Text = dsRow.Item("numero")
            Else
                FrmCadLeitura_Agua.TxtNumero.Text = ""
            End If
            ' A sequence that is null, zero or negative leaves the box empty, so only positive
            ' sequences are shown.
            If Not IsDBNull(dsRow.Item("sequencia")) Then
                If dsRow.Item("sequencia") > 0 Then
                    FrmCadLeitura_Agua.TxtSequencia.Text = dsRow.Item("sequencia")
                Else
                    FrmCadLeitura_Agua.TxtSequencia.Text = ""
                End If
            Else
                FrmCadLeitura_Agua.TxtSequencia.Text = ""
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Exercicio and Mes are turned into the month before the one passed: Mes 1 of year N becomes
    ''' Mes 12 of year N-1, and Mes 5 becomes Mes 4 of the same year.
    ''' </summary>
    Sub DuplicarLeitura(Exercicio As Integer, Mes As Integer)

        If Mes = 1 Then
            Mes = 12
            Exercicio = Exercicio - 1
        Else
            Mes = Mes - 1
        End If

        Dim cmd As New SqlClient.SqlCommand
        Dim SQL As String
        cmd = New SqlClient.SqlCommand

        ' Every reading of that previous month is copied as a new row with zero consumption, and
        ' its leitura is used as both leitura and leitura_anterior, so each copy starts from last
        ' month's meter value.
        SQL = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,leitura_anterior,data_inclusao,usuario,codigo_anormalidade) " _
            & "Select @exercicio_novo,@mes_novo,cadastro,leitura,'0',leitura,GETDATE()," & WkCodUsuario & ",codigo_anormalidade" _
            & " from tb_Cadleitura_agua " _
            & " where exercicio = " & Exercicio _
            & " and mes = " & Mes & ""
        cmd.CommandText = SQL
        ' The target period comes from the form's exercicio and mes boxes, not from the arguments;
        ' only the source month is derived from the arguments.
        cmd.Parameters.Add("@exercicio_novo", SqlDbType.VarChar).Value = FrmCadLeitura_Agua.TxtExercicio.Text
        cmd.Parameters.Add("@mes_novo", SqlDbType.VarChar).Value = FrmCadLeitura_Agua.TxtMes.Text
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Finds the connection that follows the given street, number and sequence in the ORDER BY
    ''' order and shows the first match on the form; if there is none, the exception is caught and
    ''' the form is left unchanged.
    ''' </summary>
    Sub ProximaSequencia(cod_logradouro As Integer, numero As String, sequencia As Double)

        Dim wid As Integer = 0
        Try

            Dim dsRow As DataRow
            Dim ds As New DataSet
            ' The numero parameter is sent as varchar, so the number comparisons here use whatever
            ' type SQL Server gives the column against a string value.
            Dim da As New SqlClient.SqlDataAdapter("Select cadastro,cod_logradouro,numero,sequencia from tb_cadlig_agua where cod_logradouro > @cod_logradouro or (cod_logradouro = @cod_logradouro and (numero > @numero or (numero >= @numero and sequencia > @sequencia))) Order by cod_logradouro,numero,sequencia", conn)

            da.SelectCommand.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = cod_logradouro
            da.SelectCommand.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            da.SelectCommand.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            da.Fill(ds)
            dsRow = ds.Tables(0).Rows(0)

            FrmCadLeitura_Agua.TxtCadastro.Text = dsRow.Item("cadastro").ToString
            If Not IsDBNull(dsRow.Item("numero")) Then
                FrmCadLeitura_Agua.TxtNumero.Text = dsRow.Item("numero")
            Else
                FrmCadLeitura_Agua.TxtNumero.Text = ""
            End If
            If Not IsDBNull(dsRow.Item("sequencia")) Then
                FrmCadLeitura_Agua.TxtSequencia.Text = dsRow.Item("sequencia")
            Else
                FrmCadLeitura_Agua.TxtSequencia.Text = ""
            End If

        Catch ex As Exception
            wid = 0
        End Try

    End Sub

    ''' <summary>
    ''' Steps to the connection with the next higher sequence, ignoring street and number; with no
    ''' higher sequence the form is left unchanged.
    ''' </summary>
    Sub ProximaSequenciaSeq(sequencia As Double)

        Dim wid As Integer = 0
        Try

            Dim dsRow As DataRow
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select cadastro,cod_logradouro,numero,sequencia from tb_cadlig_agua where sequencia > @sequencia Order by sequencia", conn)

            da.SelectCommand.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            da.Fill(ds)
            dsRow = ds.Tables(0).Rows(0)

            FrmCadLeitura_Agua.TxtCadastro.Text = dsRow.Item("cadastro").ToString
            If Not IsDBNull(dsRow.Item("numero")) Then
                FrmCadLeitura_Agua.TxtNumero.Text = dsRow.Item("numero")
            Else
                FrmCadLeitura_Agua.TxtNumero.Text = ""
            End If
            If Not IsDBNull(dsRow.Item("sequencia")) Then
                FrmCadLeitura_Agua.TxtSequencia.Text = dsRow.Item("sequencia")
            Else
                FrmCadLeitura_Agua.TxtSequencia.Text = ""
            End If

        Catch ex As Exception
            wid = 0
        End Try

    End Sub


    ''' <summary>
    ''' Binds the anomaly combo so that it shows "code - description" and SelectedValue yields the
    ''' code; on failure the combo stays unbound.
    ''' </summary>
    Sub AlimentaAnormalidade()
        Try
            '-----ALIMENTANDO O ANORMALIDADE--------------------
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_anormalidade_agua order by codigo", conn)
            Dim dt As New DataSet

            da.Fill(dt)
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.DataSource = dt.Tables(0).DefaultView
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.DisplayMember = "coluna12"
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same binding for meter readers, but the list is ordered by name rather than by code.
    ''' </summary>
    Sub AlimentaLeiturista()
        Try
            '-----ALIMENTANDO O LEITURISTA--------------------
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome", conn)

            Dim dt As New DataSet

            da.Fill(dt)
            FrmCadLeitura_Agua.CmbCodigo_Leiturista.DataSource = dt.Tables(0).DefaultView
            FrmCadLeitura_Agua.CmbCodigo_Leiturista.DisplayMember = "coluna12"
            FrmCadLeitura_Agua.CmbCodigo_Leiturista.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Streets that have dt_exclusao set are left out, so only streets not marked excluded can be
    ''' chosen.
    ''' </summary>
    Sub AlimentaLogradouro()
        Try
            '-----ALIMENTANDO O LOGRADOURO--------------------
            Dim da As New SqlClient.SqlDataAdapter("select codigo, cast(codigo as varchar)  + ' - ' + cast(nome as varchar) as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim dt As New DataSet

            da.Fill(dt)
            FrmCadLeitura_Agua.CmbLogradouro.DataSource = dt.Tables(0).DefaultView
            FrmCadLeitura_Agua.CmbLogradouro.DisplayMember = "descr"
            FrmCadLeitura_Agua.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets the whole entry screen: the year goes back to WkExercicio and the reading date to
    ''' now, while the month, bulletin and reader are cleared too.
    ''' </summary>
    Sub Limpar()
        FrmCadLeitura_Agua.TxtID.Text = ""
        FrmCadLeitura_Agua.TxtExercicio.Text = WkExercicio
        FrmCadLeitura_Agua.TxtMes.Text = ""
        FrmCadLeitura_Agua.TxtBoletim.Text = ""
        FrmCadLeitura_Agua.TxtOrdem.Text = ""
        FrmCadLeitura_Agua.TxtCadastro.Text = ""
        FrmCadLeitura_Agua.TxtDataLeitura.Value = Now
        FrmCadLeitura_Agua.TxtLeitutaAnterior.Text = ""
        FrmCadLeitura_Agua.TxtLeitura.Text = ""
        FrmCadLeitura_Agua.TxtConsumo.Text = ""
        ' Each combo is given -1 as SelectedValue to drop the value it showed for the previous
        ' record.
        FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = -1
        FrmCadLeitura_Agua.CmbCodigo_Leiturista.SelectedValue = -1
        FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text = ""
        FrmCadLeitura_Agua.TxtConsumoAnterior.Text = ""
        FrmCadLeitura_Agua.TxtSequencia.Text = ""
        FrmCadLeitura_Agua.CmbLogradouro.SelectedValue = -1
        FrmCadLeitura_Agua.TxtNumero.Text = ""
        FrmCadLeitura_Agua.TxtMedia_Consumo.Text = ""

    End Sub

    ''' <summary>
    ''' Clears the per-customer fields but keeps year, month, bulletin, order, reading date and
    ''' meter reader, so that consecutive entries for one round keep those values.
    ''' </summary>
    Sub LimparDados()
        FrmCadLeitura_Agua.TxtID.Text = ""
        FrmCadLeitura_Agua.TxtNumero.Text = ""
        FrmCadLeitura_Agua.CmbLogradouro.SelectedValue = -1
        FrmCadLeitura_Agua.TxtCadastro.Text = ""
        FrmCadLeitura_Agua.TxtLeitutaAnterior.Text = ""
        FrmCadLeitura_Agua.TxtLeitura.Text = ""
        FrmCadLeitura_Agua.TxtConsumo.Text = ""
        FrmCadLeitura_Agua.TxtMedia_Consumo.Text = ""
        FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = -1
        FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text = ""
        FrmCadLeitura_Agua.TxtConsumoAnterior.Text = ""
        FrmCadLeitura_Agua.TxtSequencia.Text = ""
        FrmCadLeitura_Agua.TxtDias.Text = ""
    End Sub

    ''' <summary>
    ''' Clears only the reading values and leaves the customer identity (cadastro, street, number,
    ''' sequence) on screen, unlike LimparDados.
    ''' </summary>
    Sub LimparDados2()
        FrmCadLeitura_Agua.TxtID.Text = ""
        FrmCadLeitura_Agua.TxtLeitutaAnterior.Text = ""
        FrmCadLeitura_Agua.TxtLeitura.Text = ""
        FrmCadLeitura_Agua.TxtConsumo.Text = ""
        FrmCadLeitura_Agua.TxtMedia_Consumo.Text = ""
        FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = -1
        FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text = ""
        FrmCadLeitura_Agua.TxtConsumoAnterior.Text = ""
        FrmCadLeitura_Agua.TxtDias.Text = ""
    End Sub


    ''' <summary>
    ''' Returns the taxpayer name linked to a connection through the join; the function has no
    ''' declared type, so it returns Object, and ExecuteScalar yields Nothing when no row matches.
    ''' </summary>
    Function BuscaNomeCadastro(cadastro As Double)
        Dim CadastroDescr As String
        Dim cmd As New SqlClient.SqlCommand

        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Select contrib.nome from tb_cadlig_agua as cadlig inner join tb_contribuinte as contrib on cadlig.contribuinte = contrib.codigo  WHERE cadastro = " & cadastro
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        CadastroDescr = cmd.ExecuteScalar
        conn.Close()

        Return CadastroDescr

    End Function

    ''' <summary>
    ''' Returns the street code of a connection as a String; any error returns "" instead.
    ''' </summary>
    Function BuscaLogradouro(cadastro As Double)
        Dim Logradouro As String
        Dim cmd As New SqlClient.SqlCommand
        Try

            cmd = New SqlClient.SqlCommand
            cmd.CommandText = "Select cod_logradouro from tb_cadlig_agua WHERE cadastro = " & cadastro
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Logradouro = cmd.ExecuteScalar
            conn.Close()


            Return Logradouro
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the house number of a connection, or "" on any error.
    ''' </summary>
    Function BuscaNumero(cadastro As Double)
        Dim numero As String
        Dim cmd As New SqlClient.SqlCommand
        Try

            cmd = New SqlClient.SqlCommand
            cmd.CommandText = "Select numero from tb_cadlig_agua WHERE cadastro = " & cadastro
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            numero = cmd.ExecuteScalar
            conn.Close()


            Return numero
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Maps a sequence to its connection number; when no row matches, ExecuteScalar gives Nothing,
    ''' which converts to 0 in the Double.
    ''' </summary>
    Function BuscaSequencia(sequencia As Double)
        Dim cmd As New SqlClient.SqlCommand
        Dim cadastro As Double = 0

        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Select cadastro from tb_cadlig_agua WHERE sequencia = " & sequencia

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cadastro = cmd.ExecuteScalar()
        conn.Close()


        Return cadastro
    End Function


    ''' <summary>
    ''' Consumption is leitura minus the leitura of this connection's top row that sorts before the
    ''' given period: an earlier exercicio, or the same exercicio with a lower mes, newest first.
    ''' </summary>
    Function BuscaConsumo(exercicio As Integer, mes As Integer, cadastro As Double, leitura As Integer)
        Dim wleitura_anterior As Integer = 0
        Dim wconsumo As Integer
        Try

            Dim dsRow As DataRow
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) Order by exercicio desc,mes desc", conn)

            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            da.Fill(ds)
            dsRow = ds.Tables(0).Rows(0)

            wleitura_anterior = CInt(dsRow.Item("leitura").ToString)

        Catch ex As Exception
            wleitura_anterior = 0
        End Try


        ' With a current reading of 1250 and a previous reading of 1200, the result is 50.
        wconsumo = leitura - wleitura_anterior
        Return wconsumo


    End Function


    ''' <summary>
    ''' Fills the previous-reading fields from this connection's latest earlier period with a
    ''' nonzero leitura, so months whose reading is 0 are skipped.
    ''' </summary>
    Sub BuscaLeituraAnterior(exercicio As Integer, mes As Integer, cadastro As Double)
        Dim wid As Integer = 0
        Try

            Dim dsRow As DataRow
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cadleitura_agua where cadastro = @cadastro and leitura <> 0 and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) Order by exercicio desc,mes desc", conn)

            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            da.Fill(ds)

            dsRow = ds.Tables(0).Rows(0)

            FrmCadLeitura_Agua.TxtLeitutaAnterior.Text = dsRow.Item("leitura").ToString
            FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text = dsRow.Item("dataleitura").ToString
            FrmCadLeitura_Agua.TxtConsumoAnterior.Text = dsRow.Item("consumo").ToString

            ' Days between readings come from DateDiff in days on the two date texts, so a
            ' previous reading 30 days before the current date gives 30; no previous date leaves
            ' the box empty.
            If FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text <> "" Then
                FrmCadLeitura_Agua.TxtDias.Text = DateDiff("d", FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text, FrmCadLeitura_Agua.TxtDataLeitura.Text)
            Else
                FrmCadLeitura_Agua.TxtDias.Text = ""
            End If

        Catch ex As Exception
            wid = 0
        End Try

    End Sub

    ''' <summary>
    ''' Saves one reading keyed by exercicio, mes and cadastro: it inserts when no row has that key
    ''' and updates otherwise.
    ''' </summary>
    Sub Gravar(exercicio As Integer, mes As Integer, cadastro As Double, dataleitura As DateTime, leitura As Integer, consumo As Integer,
                codigo_anormalidade As Integer, codigo_leiturista As Integer, leitura_anterior As Double, total_dias As Integer,
                data_leitura_anterior As String, media_consumo As Integer)

        Dim wcont As Integer
        Dim cmd As New SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Select count(*) from tb_cadleitura_agua WHERE exercicio = " & exercicio & " and mes = " & mes _
            & " and cadastro = " & cadastro
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' The count runs on the same command object that is reused below; it has no parameters
        ' yet, so the parameters added later do not clash.
        wcont = cmd.ExecuteScalar
        conn.Close()

        If wcont = 0 Then
            ' Only the insert writes the key, data_inclusao and usuario, so an update keeps the
            ' original inclusion time and user.
            cmd.CommandText = "INSERT INTO tb_cadleitura_agua(exercicio,mes,cadastro," _
                    & "dataleitura,leitura,consumo,codigo_anormalidade,codigo_leiturista,leitura_anterior,total_dias,data_inclusao,usuario,data_leitura_anterior,media_consumo) " _
                    & "VALUES (@exercicio,@mes,@cadastro,@dataleitura,@leitura,@consumo,@codigo_anormalidade,@codigo_leiturista,@leitura_anterior,@total_dias,@data_inclusao,@usuario,@data_leitura_anterior,@media_consumo)"

            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Else
            cmd.CommandText = "UPDATE tb_cadleitura_agua SET dataleitura=@dataleitura,leitura=@leitura," _
                & "consumo=@consumo,codigo_anormalidade=@codigo_anormalidade,codigo_leiturista=@codigo_leiturista,leitura_anterior=@leitura_anterior,total_dias=@total_dias,data_leitura_anterior=@data_leitura_anterior,media_consumo=@media_consumo " _
                & " WHERE exercicio = " & exercicio & " and mes = " & mes _
                & " and cadastro = " & cadastro

        End If

        ' These parameters serve both the INSERT and the UPDATE text, so they are added after the
        ' branch.
        cmd.Parameters.Add("@dataleitura", SqlDbType.Date).Value = dataleitura
        cmd.Parameters.Add("@leitura", SqlDbType.Int).Value = leitura
        cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
        cmd.Parameters.Add("@codigo_anormalidade", SqlDbType.Int).Value = codigo_anormalidade
        cmd.Parameters.Add("@codigo_leiturista", SqlDbType.Int).Value = codigo_leiturista
        cmd.Parameters.Add("@leitura_anterior", SqlDbType.Int).Value = leitura_anterior
        cmd.Parameters.Add("@total_dias", SqlDbType.Int).Value = total_dias
        ' An empty previous-date text is stored as NULL; any other text is passed as the value of
        ' the Date parameter.
        If data_leitura_anterior <> "" Then
            cmd.Parameters.Add("@data_leitura_anterior", SqlDbType.Date).Value = data_leitura_anterior
        Else
            cmd.Parameters.Add("@data_leitura_anterior", SqlDbType.Date).Value = DBNull.Value
        End If

        cmd.Parameters.Add("@media_consumo", SqlDbType.Int).Value = media_consumo

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub


    ''' <summary>
    ''' Copies the stored row with this id into the alteration table, stamped with the current time
    ''' and WkCodUsuario in place of the stored user.
    ''' </summary>
    Sub GravarAlteracao(wid As Double)
        Dim cmd As New SqlClient.SqlCommand
        ' It records what is stored at the moment of the call, so the history holds the old values
        ' only if it runs before Gravar updates the row.
        cmd = New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_cadleitura_agua_alter(exercicio,mes,cadastro," _
                & "dataleitura,leitura,consumo,codigo_anormalidade,codigo_leiturista,leitura_anterior,total_dias,data_inclusao,usuario,data_leitura_anterior,media_consumo,data_alteracao,importacao) " _
                    & "select exercicio,mes,cadastro,dataleitura,leitura,consumo,codigo_anormalidade,codigo_leiturista,leitura_anterior,total_dias,data_inclusao,'" & WkCodUsuario & "',data_leitura_anterior,media_consumo,@alteracao,importacao from tb_cadleitura_agua where id = " & wid


        cmd.Parameters.Add("@alteracao", SqlDbType.DateTime).Value = Now

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Averages the consumption of up to 13 earlier readings for the connection, where "earlier"
    ''' means a first-of-month date built from exercicio and mes that falls before the one built
    ''' from ano and mes.
    ''' </summary>
    Function BuscarMediaConsumo(cadastro As Double, mes As Integer, ano As Integer)
        Try
            Dim ds As New DataSet
            Dim striSQL As String
            Dim media As Integer = 0
            Dim achou As Integer = 0
            Dim soma As Integer = 0
            Dim consumo As Integer = 0
            ' SET LANGUAGE Portuguese makes datename return Portuguese month names in the
            ' descricao column; only consumo is used below.
            striSQL = "SET LANGUAGE Portuguese " &
                "SELECT TOP 13 " &
                "datename(MONTH, " &
                "CAST(CONVERT(datetime,CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE)) + '/' + CAST(tb_cadleitura_agua.exercicio AS VARCHAR (4)) " &
                "AS " &
                "descricao,tb_cadleitura_agua.consumo FROM tb_cadleitura_agua WHERE cadastro=" & cadastro &
                " AND CAST(CONVERT(datetime, CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + " &
                "CONVERT(VARCHAR (10), " &
                "tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE) < CAST(CONVERT(datetime,CONVERT(VARCHAR (10)," & ano & ") + '-' + CONVERT(VARCHAR (10)," & mes & ") + '-' + CONVERT " &
                "(VARCHAR (10),1),101) AS DATE) ORDER BY exercicio DESC, mes DESC"


            Dim da As New SqlClient.SqlDataAdapter(striSQL, conn)
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)

            For Each dsRow As DataRow In ds.Tables(0).Rows
                If Not IsDBNull(dsRow.Item("consumo")) Then
                    consumo = dsRow.Item("consumo")
                Else
                    consumo = 0
                End If
                ' Zero and null consumptions are left out of both the sum and the count: 10, 0, 14
                ' and 15 give achou 3 and soma 39, for an average of 13.
                If consumo > 0 Then
                    achou = achou + 1
                    soma = soma + consumo
                End If
            Next
            ' CInt rounds half to even, so 25/2 gives 12; with no positive consumption the
            ' division is 0/0, CInt throws, and the catch returns Nothing.
            media = CInt(soma / achou)
            Return media

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows every reading of one period in the grid, ordered by id, and puts the cursor on the
    ''' grid's last row.
    ''' </summary>
    Sub AlimentaGrid(grid As DataGridView, exercicio As Integer, mes As Integer)

        Try

            Dim ds As New DataSet
            Dim sql As String = "SELECT * FROM tb_cadleitura_agua where exercicio = @exercicio and mes = @mes ORDER BY exercicio,mes,id"
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                cmd.Parameters.Add("mes", SqlDbType.Int).Value = mes
                Dim obj As New SqlClient.SqlDataAdapter(cmd)

                ' Constraint checking is turned off before the fill, so the loaded table is not
                ' checked against keys or constraints on its columns.
                ds.EnforceConstraints = False
                obj.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' The first three columns are narrowed to 50 pixels; any error in binding, sizing or
            ' moving to the last row is swallowed by the outer catch.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
            grid.CurrentCell = grid(0, grid.RowCount - 1)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Calls Limpar first, so fields this query does not fill (id, previous reading, sequence,
    ''' average) end up blank.
    ''' </summary>
    Sub Carregar(exercicio As Integer, mes As Integer, cadastro As Double)
        Limpar()
        Dim dsRow As DataRow
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadleitura_agua where exercicio = @exercicio and mes=@mes and cadastro=@cadastro", conn)

        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

        da.Fill(ds)

        ' There is no Try here, so a missing row throws out of Carregar to the caller.
        dsRow = ds.Tables(0).Rows(0)


        FrmCadLeitura_Agua.TxtExercicio.Text = dsRow.Item("exercicio").ToString
        FrmCadLeitura_Agua.TxtMes.Text = dsRow.Item("mes").ToString
        FrmCadLeitura_Agua.TxtCadastro.Text = dsRow.Item("cadastro").ToString
        FrmCadLeitura_Agua.TxtDataLeitura.Text = Left(dsRow.Item("dataleitura").ToString, 10)
        FrmCadLeitura_Agua.TxtLeitura.Text = dsRow.Item("leitura").ToString
        FrmCadLeitura_Agua.TxtConsumo.Text = dsRow.Item("consumo").ToString
        FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = CInt(Val(dsRow.Item("codigo_anormalidade").ToString))
        FrmCadLeitura_Agua.CmbCodigo_Leiturista.SelectedValue = CInt(Val(dsRow.Item("codigo_leiturista").ToString))

    End Sub

    ''' <summary>
    ''' Unlike Carregar, this does not clear the form first, and it also fills TxtID, which
    ''' GravarAlteracao needs to find the row.
    ''' </summary>
    Sub carregar1(exercicio As Integer, mes As Integer, cadastro As Double)

        Dim dsRow As DataRow
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadleitura_agua where exercicio = @exercicio and mes=@mes and cadastro=@cadastro", conn)

        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

        da.Fill(ds)

        dsRow = ds.Tables(0).Rows(0)

        FrmCadLeitura_Agua.TxtID.Text = dsRow.Item("id").ToString
        FrmCadLeitura_Agua.TxtExercicio.Text = dsRow.Item("exercicio").ToString
        FrmCadLeitura_Agua.TxtMes.Text = dsRow.Item("mes").ToString
        FrmCadLeitura_Agua.TxtCadastro.Text = dsRow.Item("cadastro").ToString
        FrmCadLeitura_Agua.TxtDataLeitura.Text = Left(dsRow.Item("dataleitura").ToString, 10)
        FrmCadLeitura_Agua.TxtLeitura.Text = dsRow.Item("leitura").ToString
        FrmCadLeitura_Agua.TxtConsumo.Text = dsRow.Item("consumo").ToString

        ' A null anomaly code is shown as code 0, while the reader code is assigned without a null
        ' check.
        If IsDBNull(dsRow.Item("codigo_anormalidade")) Then
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = 0
        Else
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = dsRow.Item("codigo_anormalidade")
        End If

        FrmCadLeitura_Agua.CmbCodigo_Leiturista.SelectedValue = dsRow.Item("codigo_leiturista")


    End Sub

    ''' <summary>
    ''' Deletes every row that has this year, month and connection, so duplicate rows for the key
    ''' are all removed.
    ''' </summary>
    Sub DeletaRegistro(exercicio As Integer, mes As Integer, cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "delete from tb_cadleitura_agua WHERE exercicio = " & exercicio & " and mes = " & mes _
            & " and cadastro = " & cadastro
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Returns how many readings exist for the key, using the same count that Gravar uses to choose
    ''' between insert and update.
    ''' </summary>
    Function VerificaChave(exercicio As Integer, mes As Integer, cadastro As Double)
        Dim wcont As Integer
        Dim cmd As New SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = "Select count(*) from tb_cadleitura_agua WHERE exercicio = " & exercicio & " and mes = " & mes _
            & " and cadastro = " & cadastro
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        wcont = cmd.ExecuteScalar
        conn.Close()

        Return wcont

    End Function

End Class
