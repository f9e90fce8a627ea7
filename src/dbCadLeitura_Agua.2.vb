' Data access for the water meter reading screen: it reads and writes SQL Server tables through
' the shared connection conn and writes results straight into the controls of FrmCadLeitura_Agua.
' Lookups locate a water connection by bulletin, address or sequence, fetch the previous reading
' and its date, and derive consumption, day count and average consumption, which are the values
' Gravar then stores. Command-based methods open conn only when it is closed and close it after
' executing. The Fill calls pass conn to a data adapter, which opens and closes a closed
' connection by itself. The three clearing routines reset different subsets of the form's fields.
Imports System
Public Class dbCadLeitura_Agua
    ''' <summary>
    ''' Loads cadastro, numero and sequencia for one detail row of a reading bulletin into the form;
    ''' when no row matches, Rows(0) throws and the empty Catch leaves the form fields as they were.
    ''' </summary>
    Public Sub BuscaSeqBoletim(ByVal boletim As Double, ByVal id As Double)
        Dim result As Integer = 0
        Try
            Dim rtDbmSqlSelect As New DataSet
            Dim daDados As New SqlClient.SqlDataAdapter("Select cadastro,numero,sequencia from tb_boletim_leitura_det where id_boletim_leitura = @boletim and id = @id", conn)
            daDados.SelectCommand.Parameters.Add("@boletim", SqlDbType.BigInt).Value = boletim
            daDados.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            daDados.Fill(rtDbmSqlSelect)
            Dim ws_dados As DataRow
            ws_dados = rtDbmSqlSelect.Tables(0).Rows(0)
            FrmCadLeitura_Agua.TxtCadastro.Text = ws_dados("cadastro").ToString()
            If Not IsDBNull(ws_dados("numero")) Then
                FrmCadLeitura_Agua.TxtNumero.Text = ws_dados("numero")
            Else
                FrmCadLeitura_Agua.TxtNumero.Text = ""

            End If
            If Not IsDBNull(ws_dados("sequencia")) Then
                ' A sequencia of zero or less is shown as a blank field rather than as the number.
                If ws_dados("sequencia") > 0 Then
                    FrmCadLeitura_Agua.TxtSequencia.Text = ws_dados("sequencia")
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
    ''' Mes and Exercicio name the target period and are moved back one month to find the source;
    ''' for example Mes = 1 with Exercicio = N reads month 12 of year N - 1, while Mes = 5 reads
    ''' month 4 of the same year.
    ''' </summary>
    Public Sub DuplicarLeitura(ByVal Exercicio As Integer, ByVal Mes As Integer)
        'duplicar a leitura do mês anterior para o mês seguinte
        If Mes = 1 Then
            Mes = 12
            Exercicio = Exercicio - 1
        Else
            Mes = Mes - 1
        End If


        Dim sql As SqlClient.SqlCommand
        sql = New SqlClient.SqlCommand("", conn)
        ' Each source row becomes a new row in the target period: its leitura is copied both as
        ' the new leitura and as leitura_anterior, consumo starts at 0, and the anomaly code is
        ' kept; no existence check is made, so each call inserts another set of rows.
        sql.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,leitura_anterior,data_inclusao,usuario,codigo_anormalidade) Select @exercicio_novo,@mes_novo,cadastro,leitura,'0',leitura,GETDATE(),@usuario,codigo_anormalidade from tb_Cadleitura_agua where exercicio = @exercicio and mes = @mes"
        ' The target period is taken from the form's text boxes, not from the parameters, so those
        ' boxes must hold the same exercicio and month the caller passed in.
        sql.Parameters.Add("@exercicio_novo", SqlDbType.VarChar).Value = FrmCadLeitura_Agua.TxtExercicio.Text
        sql.Parameters.Add("@mes_novo", SqlDbType.VarChar).Value = FrmCadLeitura_Agua.TxtMes.Text
        sql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = Exercicio
        sql.Parameters.Add("@mes", SqlDbType.Int).Value = Mes
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sql.ExecuteNonQuery()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Moves to the connection that follows the given one in (cod_logradouro, numero, sequencia)
    ''' order and shows it on the form; if nothing follows, the exception from Rows(0) is swallowed
    ''' and the fields are unchanged.
    ''' </summary>
    Public Sub ProximaSequencia(ByVal cod_logradouro As Integer, ByVal numero As String, ByVal sequencia As Double)
        Dim result As Integer = 0
        Try
            Dim rtDbmSqlSelect As New DataSet
            ' Rows qualify if they are on a later street code, or on the same street with a higher
            ' numero, or with the same numero and a higher sequencia. numero is compared as text,
            ' so "10" sorts before "9". The first row of the ordered result is the successor.
            Dim daDados As New SqlClient.SqlDataAdapter("Select cadastro,cod_logradouro,numero,sequencia from tb_cadlig_agua where (cod_logradouro > @cod_logradouro or (cod_logradouro = @cod_logradouro and (numero > @numero or (numero >= @numero and sequencia > @sequencia)))) Order by cod_logradouro,numero,sequencia", conn)
            daDados.SelectCommand.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = cod_logradouro
            daDados.SelectCommand.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            daDados.SelectCommand.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            daDados.Fill(rtDbmSqlSelect)
            Dim ws_dados As DataRow
            ws_dados = rtDbmSqlSelect.Tables(0).Rows(0)
            FrmCadLeitura_Agua.TxtCadastro.Text = ws_dados("cadastro").ToString()
            If Not IsDBNull(ws_dados("numero")) Then
                FrmCadLeitura_Agua.TxtNumero.Text = ws_dados("numero")
            Else
                FrmCadLeitura_Agua.TxtNumero.Text = ""
            End If
            If Not IsDBNull(ws_dados("sequencia")) Then
                FrmCadLeitura_Agua.TxtSequencia.Text = ws_dados("sequencia")
            Else
                FrmCadLeitura_Agua.TxtSequencia.Text = ""
            End If
        Catch ex As Exception
            result = 0
        End Try
    End Sub
    ''' <summary>
    ''' Same as ProximaSequencia but ignores street and number, stepping only to the smallest
    ''' sequencia greater than the one given across all connections.
    ''' </summary>
    Public Sub ProximaSequenciaSeq(ByVal sequencia As Double)
        Dim result As Integer = 0
        Try
            Dim rtDbmSqlSelect As New DataSet
            Dim daDados As New SqlClient.SqlDataAdapter("Select cadastro,cod_logradouro,numero,sequencia from tb_cadlig_agua where sequencia > @sequencia Order by sequencia", conn)
            daDados.SelectCommand.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            daDados.Fill(rtDbmSqlSelect)
            Dim ws_dados As DataRow
            ws_dados = rtDbmSqlSelect.Tables(0).Rows(0)
            FrmCadLeitura_Agua.TxtCadastro.Text = ws_dados("cadastro").ToString()
            If Not IsDBNull(ws_dados("numero")) Then
                FrmCadLeitura_Agua.TxtNumero.Text = ws_dados("numero")
            Else
                FrmCadLeitura_Agua.TxtNumero.Text = ""

            End If
            If Not IsDBNull(ws_dados("sequencia")) Then
                FrmCadLeitura_Agua.TxtSequencia.Text = ws_dados("sequencia")

            Else
                FrmCadLeitura_Agua.TxtSequencia.Text = ""

            End If
        Catch ex As Exception
            result = 0
        End Try
    End Sub
    ''' <summary>
    ''' Binds the anomaly combo to the anomaly table, showing "codigo - descricao" and using codigo
    ''' as SelectedValue; on any error the combo is left unbound.
    ''' </summary>
    Public Sub AlimentaAnormalidade()
        Try
            Dim adapter As SqlClient.SqlDataAdapter
            ' CAST to varchar without a length is limited to 30 characters in SQL Server, so
            ' longer descriptions are cut in the displayed text.
            adapter = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_anormalidade_agua order by codigo", conn)
            Dim ds As New DataSet
            adapter.Fill(ds)
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.DataSource = ds.Tables(0).DefaultView
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.DisplayMember = "coluna12"
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    Public Sub AlimentaLeiturista()
        Try
            Dim adapter As SqlClient.SqlDataAdapter
            ' Here the name is cast to varchar(max), so it is not shortened, and items are ordered
            ' by name instead of code.
            adapter = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome", conn)
            Dim ds As New DataSet
            adapter.Fill(ds)
            FrmCadLeitura_Agua.CmbCodigo_Leiturista.DataSource = ds.Tables(0).DefaultView
            FrmCadLeitura_Agua.CmbCodigo_Leiturista.DisplayMember = "coluna12"
            FrmCadLeitura_Agua.CmbCodigo_Leiturista.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only streets without an exclusion date are offered, sorted by name, with codigo as the
    ''' combo's value.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim adapter As SqlClient.SqlDataAdapter
            adapter = New SqlClient.SqlDataAdapter("select codigo, cast(codigo as varchar)  + ' - ' + cast(nome as varchar) as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            adapter.Fill(ds)
            FrmCadLeitura_Agua.CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            FrmCadLeitura_Agua.CmbLogradouro.DisplayMember = "descr"
            FrmCadLeitura_Agua.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Resets the whole form for a new entry: exercicio goes back to the global WkExercicio, the
    ''' reading date to the current moment, and the combos are given a SelectedValue of -1.
    ''' </summary>
    Public Sub Limpar()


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
    ''' Clears the connection and reading fields while keeping exercicio, month, bulletin, order,
    ''' reading date and reader, so the next connection can be entered in the same session.
    ''' </summary>
    Public Sub LimparDados()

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
    ''' Lighter than LimparDados: it also keeps cadastro, numero, street and sequencia, clearing
    ''' only the reading values, previous-reading data and day count.
    ''' </summary>
    Public Sub LimparDados2()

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
    ''' Returns the taxpayer name linked to a connection through the join on contribuinte; there is
    ''' no Try, so a database error reaches the caller.
    ''' </summary>
    Public Function BuscaNomeCadastro(ByVal cadastro As Double)
        Dim sql As SqlClient.SqlCommand
        sql = New SqlClient.SqlCommand("", conn)
        Dim result As String
        sql.CommandText = "Select contrib.nome from tb_cadlig_agua as cadlig inner join tb_contribuinte as contrib on cadlig.contribuinte = contrib.codigo  WHERE cadastro = @cadastro"
        sql.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        sql.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        ' ExecuteScalar gives the first column of the first row, and with no matching row it gives
        ' Nothing.
        result = sql.ExecuteScalar()
        conn.Close()

        Return result

    End Function
    ''' <summary>
    ''' Returns the street code of a connection as a string, or "" when the query or the conversion
    ''' fails.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal cadastro As Double)
        Try
            Dim sql As SqlClient.SqlCommand
            sql = New SqlClient.SqlCommand("", conn)
            Dim result As String
            sql.CommandText = "Select cod_logradouro from tb_cadlig_agua WHERE cadastro = @cadastro"
            sql.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sql.Connection = conn


            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            result = sql.ExecuteScalar()
            conn.Close()

            Return result
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Returns the house number of a connection as a string, or "" when the query or the conversion
    ''' fails.
    ''' </summary>
    Public Function BuscaNumero(ByVal cadastro As Double)
        Try
            Dim sql As SqlClient.SqlCommand
            sql = New SqlClient.SqlCommand("", conn)
            Dim result As String
            sql.CommandText = "Select numero from tb_cadlig_agua WHERE cadastro = @cadastro"
            sql.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sql.Connection = conn


            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            result = sql.ExecuteScalar()
            conn.Close()

            Return result
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Looks up the cadastro that owns an exact sequencia value.
    ''' </summary>
    Public Function BuscaSequencia(ByVal sequencia As Double)
        Dim sql As SqlClient.SqlCommand
        sql = New SqlClient.SqlCommand("", conn)
        Dim result As Double = 0
        sql.CommandText = "Select cadastro from tb_cadlig_agua WHERE sequencia = @sequencia"
        sql.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
        sql.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        ' When no row matches, ExecuteScalar yields Nothing, which Visual Basic converts to 0 for
        ' a Double, so the caller receives 0.
        result = sql.ExecuteScalar()
        conn.Close()

        Return result
    End Function
    ''' <summary>
    ''' Returns the consumption for a new reading: leitura minus the latest stored reading of the
    ''' same cadastro in an earlier period. For example, a previous reading of 1200 and a current
    ''' one of 1250 give 50.
    ''' </summary>
    Public Function BuscaConsumo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal leitura As Integer)
        Dim result As Integer = 0
        Dim result2 As Integer = 0


        Try
            Dim rtDbmSqlSelect As New DataSet
            ' Earlier period means a lower exercicio, or the same exercicio with a lower month;
            ' ordering descending and taking top 1 selects the most recent one, including a row
            ' whose leitura is 0.
            Dim daDados As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) Order by exercicio desc,mes desc,cadastro desc", conn)
            daDados.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daDados.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            daDados.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daDados.Fill(rtDbmSqlSelect)
            Dim ws_dados As DataRow
            ws_dados = rtDbmSqlSelect.Tables(0).Rows(0)
            ' If no earlier row exists or leitura is null, the conversion or Rows(0) throws,
            ' result becomes 0, and the returned consumption equals the full leitura.
            result = ws_dados("leitura").ToString()
        Catch ex As Exception
            result = 0
        End Try

        result2 = leitura - result
        Return result2

    End Function
    ''' <summary>
    ''' Fills previous reading, its date and its consumption, plus the day count, from the latest
    ''' earlier period whose leitura is not 0, so a zero-reading month is skipped in favour of the
    ''' one before it.
    ''' </summary>
    Public Sub BuscaLeituraAnterior(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim result As Integer = 0


        Try
            Dim rtDbmSqlSelect As New DataSet
            Dim daDados As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cadleitura_agua where cadastro = @cadastro and leitura <> 0 and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) Order by exercicio desc,mes desc", conn)
            daDados.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daDados.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            daDados.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daDados.Fill(rtDbmSqlSelect)
            Dim ws_dados As DataRow
            ws_dados = rtDbmSqlSelect.Tables(0).Rows(0)
            FrmCadLeitura_Agua.TxtLeitutaAnterior.Text = ws_dados("leitura").ToString()
            FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text = ws_dados("dataleitura").ToString()
            FrmCadLeitura_Agua.TxtConsumoAnterior.Text = ws_dados("consumo").ToString()


            If FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text <> "" Then
                ' The day count runs from the previous reading date to the date currently shown on
                ' the form; for example a previous date ten days before the current one gives 10.
                FrmCadLeitura_Agua.TxtDias.Text = DateDiff("d", FrmCadLeitura_Agua.TxtDataLeituraAnterior.Text, FrmCadLeitura_Agua.TxtDataLeitura.Text)

            Else
                FrmCadLeitura_Agua.TxtDias.Text = ""
            End If

        Catch ex As Exception
            result = 0
        End Try

    End Sub
    ''' <summary>
    ''' Saves one reading keyed by exercicio, mes and cadastro: it counts existing rows for the key,
    ''' then runs an INSERT when there are none and an UPDATE otherwise.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal dataleitura As Date, ByVal leitura As Integer, ByVal consumo As Integer, ByVal codigo_anormalidade As Integer, ByVal codigo_leiturista As Integer, ByVal leitura_anterior As Double, ByVal total_dias As Integer, ByVal data_leitura_anterior As String, ByVal media_consumo As Integer)
        Dim sql As SqlClient.SqlCommand
        sql = New SqlClient.SqlCommand("", conn)
        Dim result As Integer
        ' The three key parameters added for this count stay on the command and are reused by the
        ' INSERT or UPDATE text set below, so they must be added first and not repeated.
        sql.CommandText = "Select count(*) from tb_cadleitura_agua WHERE exercicio = @exercicio and mes = @mes and cadastro = @cadastro"
        sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sql.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        sql.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        result = sql.ExecuteScalar()
        conn.Close()
        If result = 0 Then
            sql.CommandText = "INSERT INTO tb_cadleitura_agua(exercicio,mes,cadastro,dataleitura,leitura,consumo,codigo_anormalidade,codigo_leiturista,leitura_anterior,total_dias,data_inclusao,usuario,data_leitura_anterior,media_consumo) VALUES (@exercicio,@mes,@cadastro,@dataleitura,@leitura,@consumo,@codigo_anormalidade,@codigo_leiturista,@leitura_anterior,@total_dias,@data_inclusao,@usuario,@data_leitura_anterior,@media_consumo)"
            ' Creation time and user are written only on insert; the UPDATE leaves data_inclusao
            ' and usuario as they were.
            sql.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
            sql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Else
            sql.CommandText = "UPDATE tb_cadleitura_agua SET dataleitura=@dataleitura,leitura=@leitura,consumo=@consumo,codigo_anormalidade=@codigo_anormalidade,codigo_leiturista=@codigo_leiturista,leitura_anterior=@leitura_anterior,total_dias=@total_dias,data_leitura_anterior=@data_leitura_anterior,media_consumo=@media_consumo WHERE exercicio = @exercicio and mes = @mes and cadastro = @cadastro"
        End If
        ' These value parameters are shared by both statements, so they are added after the branch
        ' and apply to whichever text was chosen.
        sql.Parameters.Add("@dataleitura", SqlDbType.Date).Value = dataleitura
        sql.Parameters.Add("@leitura", SqlDbType.Int).Value = leitura
        sql.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
        sql.Parameters.Add("@codigo_anormalidade", SqlDbType.Int).Value = codigo_anormalidade
        sql.Parameters.Add("@codigo_leiturista", SqlDbType.Int).Value = codigo_leiturista
        sql.Parameters.Add("@leitura_anterior", SqlDbType.Int).Value = leitura_anterior
        sql.Parameters.Add("@total_dias", SqlDbType.Int).Value = total_dias
        ' An empty previous date is stored as NULL; any other text is handed to a Date parameter
        ' and must convert to a date.
        If data_leitura_anterior <> "" Then
            sql.Parameters.Add("@data_leitura_anterior", SqlDbType.Date).Value = data_leitura_anterior
        Else
            sql.Parameters.Add("@data_leitura_anterior", SqlDbType.Date).Value = DBNull.Value
        End If
        sql.Parameters.Add("@media_consumo", SqlDbType.Int).Value = media_consumo


        If conn.State = ConnectionState.Closed Then
            conn.Open()

        End If
        sql.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Copies the current stored row with this id into the change history table, stamped with the
    ''' current time and user; calling it before Gravar updates the row keeps the values as they
    ''' were before the change.
    ''' </summary>
    Public Sub GravarAlteracao(ByVal wid As Double)
        Dim sql As SqlClient.SqlCommand
        sql = New SqlClient.SqlCommand("", conn)

        sql.CommandText = "INSERT INTO tb_cadleitura_agua_alter(exercicio,mes,cadastro,dataleitura,leitura,consumo,codigo_anormalidade,codigo_leiturista,leitura_anterior,total_dias,data_inclusao,usuario,data_leitura_anterior,media_consumo,data_alteracao,importacao) select exercicio,mes,cadastro,dataleitura,leitura,consumo,codigo_anormalidade,codigo_leiturista,leitura_anterior,total_dias,data_inclusao,@usuario,data_leitura_anterior,media_consumo,@alteracao,importacao from tb_cadleitura_agua where id = @id"

        sql.Parameters.Add("@alteracao", SqlDbType.DateTime).Value = Now
        sql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        sql.Parameters.Add("@id", SqlDbType.BigInt).Value = wid



        If conn.State = ConnectionState.Closed Then
            conn.Open()

        End If
        sql.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Returns the average of positive consumption over up to 13 readings for the cadastro in
    ''' periods before the given month and year, rounded to an Integer.
    ''' </summary>
    Public Function BuscarMediaConsumo(ByVal cadastro As Double, ByVal mes As Integer, ByVal ano As Integer)
        Dim ds As New DataSet
        Dim sql As String

        Dim result As Integer = 0
        Dim qtd_registro As Integer = 0
        Dim total As Integer = 0
        Dim consumo As Integer = 0


        Try

            ' Each row's exercicio and mes are turned into the first day of that month and
            ' compared with the first day of the requested month, so only strictly earlier periods
            ' count. SET LANGUAGE Portuguese makes datename return Portuguese month names for
            ' descricao, which the loop below does not read.
            sql = "SET LANGUAGE Portuguese SELECT TOP 13 datename(MONTH, CAST(CONVERT(datetime,CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE)) + '/' + CAST(tb_cadleitura_agua.exercicio AS VARCHAR (4)) AS descricao,tb_cadleitura_agua.consumo" & _
                    " FROM tb_cadleitura_agua WHERE cadastro=@cadastro AND CAST(CONVERT(datetime, CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE) < CAST(CONVERT(datetime,CONVERT(VARCHAR (10),@ano) + '-' + CONVERT(VARCHAR (10),@mes) + '-' + CONVERT (VARCHAR (10),1),101) AS DATE) ORDER BY exercicio DESC, mes DESC"

            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes

            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim row As DataRow

            For Each row In ds.Tables(0).Rows
                If Not IsDBNull(row("consumo")) Then
                    consumo = row("consumo")
                Else
                    consumo = 0
                End If

                ' Zero and null consumption are left out of both the sum and the count; for
                ' example 10, 0, 20 and 15 give a total of 45 over 3 readings, an average of 15.
                If consumo > 0 Then
                    qtd_registro = qtd_registro + 1
                    total = total + consumo
                End If
            Next
            ' The / operator yields a Double that is rounded when stored in an Integer, so 12.5
            ' becomes 12 and 13.5 becomes 14.
            result = total / qtd_registro
            Return result

        Catch ex As Exception


            ' Reached when the query fails or no positive consumption was found, because 0 / 0
            ' gives a non-numeric value whose conversion to Integer throws; the caller receives
            ' Nothing.
            Return Nothing
        End Try


    End Function
    ''' <summary>
    ''' Shows every reading of one exercicio and month in the grid, ordered by id, sets the widths
    ''' of the first three columns and selects a cell in the last row.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer, ByVal mes As Integer)


        Try
            Dim dsoLancamentos As New DataSet()

            Dim qry As String = "SELECT * FROM tb_cadleitura_agua where exercicio = @exercicio and mes = @mes ORDER BY exercicio,mes,id"
            Dim cmdSQL As New SqlClient.SqlCommand(qry, conn)


            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmdSQL.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                cmdSQL.Parameters.Add("mes", SqlDbType.Int).Value = mes

                Dim dataAdapterAccess As New SqlClient.SqlDataAdapter(cmdSQL)
                ' With constraints off, Fill does not enforce keys or uniqueness on the rows it
                ' loads.
                dsoLancamentos.EnforceConstraints = False
                dataAdapterAccess.Fill(dsoLancamentos)


            Catch eExcept As OleDb.OleDbException
                Throw New Exception("Erro BD : " & eExcept.Message)

            Catch eGeneral As Exception
                MsgBox(eGeneral.Message)
            Finally
                ' The connection is closed and the command disposed whether Fill succeeded or not.
                conn.Close()
                cmdSQL.Dispose()
            End Try

            grid.DataSource = dsoLancamentos ' dados
            ' DataMember takes the table's name, which DataTable.ToString returns.
            grid.DataMember = dsoLancamentos.Tables(0).ToString()


            grid.Columns.Item(0).Width = 50
            grid.Columns.Item(1).Width = 50
            grid.Columns.Item(2).Width = 50

            ' Selects the first cell of the last row so the grid shows its end; with no rows the
            ' index is -1, the call throws and the outer Catch returns quietly.
            grid.CurrentCell = grid(0, (grid.RowCount - 1))
        Catch ex As Exception
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Clears the form, then loads the reading for the given key; with no matching row Rows(0)
    ''' throws to the caller after the form has already been cleared.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Limpar()

        Dim rtDbmSqlSelect As New DataSet
        Dim daDados As New SqlClient.SqlDataAdapter("Select * from tb_cadleitura_agua where exercicio = @exercicio and mes=@mes and cadastro=@cadastro", conn)
        daDados.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        daDados.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        daDados.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        daDados.Fill(rtDbmSqlSelect)
        Dim ws_dados As DataRow
        ws_dados = rtDbmSqlSelect.Tables(0).Rows(0)
        FrmCadLeitura_Agua.TxtExercicio.Text = ws_dados("exercicio").ToString()
        FrmCadLeitura_Agua.TxtMes.Text = ws_dados("mes").ToString()
        FrmCadLeitura_Agua.TxtCadastro.Text = ws_dados("cadastro").ToString()
        FrmCadLeitura_Agua.TxtDataLeitura.Text = ws_dados("dataleitura").ToString()
        FrmCadLeitura_Agua.TxtLeitura.Text = ws_dados("leitura").ToString()
        FrmCadLeitura_Agua.TxtConsumo.Text = ws_dados("consumo").ToString()
        ' The combos receive the codes as strings taken from the row.
        FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = ws_dados("codigo_anormalidade").ToString()
        FrmCadLeitura_Agua.CmbCodigo_Leiturista.SelectedValue = ws_dados("codigo_leiturista").ToString()


    End Sub
    ''' <summary>
    ''' Like Carregar but does not clear the form first, also fills TxtID, and turns a null anomaly
    ''' code into 0 before selecting it.
    ''' </summary>
    Public Sub carregar1(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)


        Dim rtDbmSqlSelect As New DataSet
        Dim daDados As New SqlClient.SqlDataAdapter("Select * from tb_cadleitura_agua where exercicio = @exercicio and mes=@mes and cadastro=@cadastro", conn)
        daDados.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        daDados.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        daDados.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        daDados.Fill(rtDbmSqlSelect)
        Dim ws_dados As DataRow
        ws_dados = rtDbmSqlSelect.Tables(0).Rows(0)
        FrmCadLeitura_Agua.TxtID.Text = ws_dados("id").ToString()
        FrmCadLeitura_Agua.TxtExercicio.Text = ws_dados("exercicio").ToString()
        FrmCadLeitura_Agua.TxtMes.Text = ws_dados("mes").ToString()
        FrmCadLeitura_Agua.TxtCadastro.Text = ws_dados("cadastro").ToString()
        FrmCadLeitura_Agua.TxtDataLeitura.Text = ws_dados("dataleitura").ToString()
        FrmCadLeitura_Agua.TxtLeitura.Text = ws_dados("leitura").ToString()
        FrmCadLeitura_Agua.TxtConsumo.Text = ws_dados("consumo").ToString()
        If IsDBNull(ws_dados("codigo_anormalidade")) Then
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = 0
        Else
            FrmCadLeitura_Agua.CmbCodigo_Anormalidade.SelectedValue = ws_dados("codigo_anormalidade")
        End If
        FrmCadLeitura_Agua.CmbCodigo_Leiturista.SelectedValue = ws_dados("codigo_leiturista")


    End Sub
    ''' <summary>
    ''' Removes the reading for the given exercicio, month and cadastro; nothing is copied to the
    ''' history table here.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim sql As SqlClient.SqlCommand
        sql = New SqlClient.SqlCommand("", conn)

        sql.CommandText = "delete from tb_cadleitura_agua WHERE exercicio = @exercicio and mes = @mes and cadastro = @cadastro"
        sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sql.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        sql.Connection = conn
        Dim result As Integer
        If conn.State = ConnectionState.Closed Then
            conn.Open()

        End If
        sql.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Returns how many readings exist for the key exercicio, month and cadastro; 0 means the key
    ''' is free, and Gravar runs the same count to choose between insert and update.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)

        Dim sql As SqlClient.SqlCommand

        sql = New SqlClient.SqlCommand("", conn)
        Dim result As Integer
        sql.CommandText = "Select count(*) from tb_cadleitura_agua WHERE exercicio = @exercicio and mes = @mes and cadastro = @cadastro"
        sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sql.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        sql.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        result = sql.ExecuteScalar()
        conn.Close()

        Return result
    End Function

End Class
