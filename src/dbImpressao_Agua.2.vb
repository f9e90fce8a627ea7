' Loads the lookup lists for the water-bill print form and builds one tb_impressao_agua row for
' each selected water connection under a codigo_geracao. GerarImpressao and GerarImpressaoRota
' select connections from tb_cadlig_agua. For each one they check the month's calculation and due
' date, whether a second copy applies, and how many bills are overdue, then call Gravar. Gravar
' applies the optional anomaly filter, inserts the row and has GravarConsumo fill its
' valorN/descricaoN columns with earlier consumption. OrdernarImpressaoRotaDupla can afterwards
' renumber sequencia_entrega for a generation. Database work goes through the shared connection
' conn, opened when closed and closed after each command; BuscaAnormalidade alone uses its own
' connection.
Imports System.Data.SqlClient

''' <summary>
''' Declares no fields; every member works through the globals FrmImpressao_Agua, conn,
''' StringConexao, WkExercicio, WkCodUsuario and WkCodFirma.
''' </summary>
Public Class dbImpressao_Agua


    ''' <summary>
    ''' Binds CmbContribuinte to every water connection, showing the taxpayer name and holding
    ''' cadastro as the value, sorted by name; any error is swallowed, so the combo keeps whatever
    ''' binding it had.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da_contribuinte As New SqlClient.SqlDataAdapter("select tb_cadlig_agua.cadastro,tb_contribuinte.nome from tb_cadlig_agua inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo order by tb_contribuinte.nome", conn)
            Dim ds_contribuinte As New DataSet
            da_contribuinte.Fill(ds_contribuinte)
            FrmImpressao_Agua.CmbContribuinte.DataSource = ds_contribuinte.Tables(0).DefaultView
            FrmImpressao_Agua.CmbContribuinte.DisplayMember = "nome"
            FrmImpressao_Agua.CmbContribuinte.ValueMember = "cadastro"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binds CmbCodigo_Leiturista with codigo as value and a display text such as "3 - " followed
    ''' by the reader's name; errors are swallowed as in AlimentaContribuinte.
    ''' </summary>
    Public Sub AlimentaLeiturista()
        Try
            ' Casting codigo to varchar makes + concatenate text; without it SQL Server would try
            ' to add the name to a number and fail.
            Dim da_leiturista As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome", conn)
            Dim ds_leiturista As New DataSet
            da_leiturista.Fill(ds_leiturista)
            FrmImpressao_Agua.CmbCodigo_Leiturista.DataSource = ds_leiturista.Tables(0).DefaultView
            FrmImpressao_Agua.CmbCodigo_Leiturista.DisplayMember = "coluna12"
            FrmImpressao_Agua.CmbCodigo_Leiturista.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lists only streets whose dt_exclusao is null, so deleted streets cannot be chosen as a
    ''' filter.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim da_logradouro As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds_logradouro As New DataSet
            da_logradouro.Fill(ds_logradouro)
            FrmImpressao_Agua.CmbLogradouro.DataSource = ds_logradouro.Tables(0).DefaultView
            FrmImpressao_Agua.CmbLogradouro.DisplayMember = "descr"
            FrmImpressao_Agua.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Limpar()
        FrmImpressao_Agua.TxtExercicio.Text = ""
        FrmImpressao_Agua.TxtMes.Text = ""
        FrmImpressao_Agua.TxtRazao.Text = ""
        FrmImpressao_Agua.TxtRota.Text = ""
        FrmImpressao_Agua.TxtSequencia.Text = ""
        FrmImpressao_Agua.TxtRazao1.Text = ""
        FrmImpressao_Agua.TxtRota1.Text = ""
        FrmImpressao_Agua.TxtSequencia1.Text = ""
        ' When a consultation cadastro is present, TxtCadastro is kept and the contribuinte combo
        ' is reselected to that cadastro instead of being cleared.
        If FrmImpressao_Agua.TxtCadastroConsulta.Text = "" Then
            FrmImpressao_Agua.TxtCadastro.Text = ""
            FrmImpressao_Agua.CmbContribuinte.SelectedValue = -1
        Else
            FrmImpressao_Agua.CmbContribuinte.SelectedValue = FrmImpressao_Agua.TxtCadastroConsulta.Text
        End If
        FrmImpressao_Agua.CmbLogradouro.SelectedValue = -1
        FrmImpressao_Agua.CmbCodigo_Leiturista.SelectedValue = -1
        FrmImpressao_Agua.TxtCod_Logradouro.Text = ""
    End Sub

    ''' <summary>
    ''' Returns "Erro" when tb_cadlig_agua has no row for the cadastro and "" when at least one
    ''' exists; the number is written straight into the SQL text.
    ''' </summary>
    Public Function BuscaCadastro(cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadlig_agua where cadastro = " & cadastro

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registro As Integer = cmd.ExecuteScalar
        conn.Close()

        If registro = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns the number of tb_analise_agua rows for the exercise, month and setor, so 0 means no
    ''' analysis is recorded.
    ''' </summary>
    Public Function BuscaAnalise(exercicio As Integer, mes As Integer, setor As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim cont As Integer = 0
        cmd.CommandText = "Select count(*) from tb_analise_agua where exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cont = cmd.ExecuteScalar
        conn.Close()

        Return cont
    End Function

    ''' <summary>
    ''' Selects connections by optional filters, then writes one print row per connection that has a
    ''' calculation for ano/mes. Returns "" when the loop ends and "Erro" on any exception. Rows
    ''' already inserted before a failure stay in tb_impressao_agua.
    ''' </summary>
    Public Function GerarImpressao(codigo_geracao As Integer, ano As Integer, mes As Integer, ordem As String, cadastro As String, razao As String, rota As String, sequencia As String, cod_logradouro As String, razao1 As String, rota1 As String, sequencia1 As String, ParamAnorma As String, Anormalidade As String)
        Dim segviacont As Integer = 0
        Dim segvia As String = ""
        Dim existe As Integer
        Dim ds_agua As New DataSet
        Dim cmdtext As String
        Dim vencimento As String = ""
        Dim segvia_logradouro As Object
        Dim cadastro_seq As Double = 0
        Dim seqentrega As Double = 0
        Dim sequentia_entrega As String = ""
        Dim contas_atrasadas As Integer = 0
        Dim id_geracao As Integer = 0

        ' The always-true base condition lets every optional filter below be appended with a
        ' leading " and".
        cmdtext = "Select * from tb_cadlig_agua where not cadastro is null"

        If cadastro <> "" Then cmdtext = cmdtext & " and cadastro = @cadastro"

        ' Each lower bound (razao, rota, sequencia) and each upper bound is checked on its own
        ' column, not as one combined range. For example, razao 1 to 2 with rota 5 to 8 excludes a
        ' connection with razao 1 and rota 3. An empty string means no bound.
        If razao <> "" Then
            cmdtext = cmdtext & " and razao >= @razao"
        End If

        If rota <> "" Then
            cmdtext = cmdtext & " and rota >= @rota"
        End If

        If sequencia <> "" Then
            cmdtext = cmdtext & " and sequencia >= @sequencia"
        End If

        If razao1 <> "" Then
            cmdtext = cmdtext & " and razao <= @razao1"
        End If

        If rota1 <> "" Then
            cmdtext = cmdtext & " and rota <= @rota1"
        End If

        If sequencia1 <> "" Then
            cmdtext = cmdtext & " and sequencia <= @sequencia1"
        End If

        If cod_logradouro <> "" Then
            cmdtext = cmdtext & " and cod_logradouro = @cod_logradouro"
        End If

        ' Only these three ordem values add an ORDER BY; "razaorotasequencia" sorts by sequencia
        ' alone, and any other value leaves the row order to the server.
        If ordem = "razaorotasequencia" Then cmdtext = cmdtext & " order by sequencia"
        If ordem = "seqe" Then cmdtext = cmdtext & " order by sequencia_entrega"
        If ordem = "RuaNum" Then cmdtext = cmdtext & " order by cod_logradouro,convert(int,numero)"

        Try

            Dim da_agua As New SqlClient.SqlDataAdapter(cmdtext, conn)
            ' The string arguments are bound to numeric parameter types, so non-numeric text fails
            ' when the command runs and the catch returns "Erro".
            If cadastro <> "" Then da_agua.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            If razao <> "" Then da_agua.SelectCommand.Parameters.Add("@razao", SqlDbType.Int).Value = razao

            If rota <> "" Then da_agua.SelectCommand.Parameters.Add("@rota", SqlDbType.Int).Value = rota

            If sequencia <> "" Then da_agua.SelectCommand.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia

            If razao1 <> "" Then da_agua.SelectCommand.Parameters.Add("@razao1", SqlDbType.Int).Value = razao1

            If rota1 <> "" Then da_agua.SelectCommand.Parameters.Add("@rota1", SqlDbType.Int).Value = rota1

            If sequencia1 <> "" Then da_agua.SelectCommand.Parameters.Add("@sequencia1", SqlDbType.BigInt).Value = sequencia1

            If cod_logradouro <> "" Then da_agua.SelectCommand.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = cod_logradouro

            da_agua.Fill(ds_agua)

            For Each row As DataRow In ds_agua.Tables(0).Rows
                ' The cadastro is turned into text and then implicitly into Double, which is the
                ' key type the helpers below take.
                cadastro_seq = row("cadastro").ToString

                ' A null sequencia_entrega is stored as 0 instead of failing the Double
                ' assignment.
                If Not IsDBNull(row("sequencia_entrega")) Then
                    seqentrega = row("sequencia_entrega")
                Else
                    seqentrega = 0
                End If

                ' VerificaCalculo returns the count of calculation rows as text. Only a count of
                ' exactly "1" is replaced by that row's due date, and "0" (no calculation) skips
                ' the connection.
                vencimento = VerificaCalculo(ano, mes, cadastro_seq)
                If vencimento = "1" Then
                    vencimento = VerificaVencimento(ano, mes, cadastro_seq)
                End If
                If vencimento <> "0" Then
                    ' Runs before Gravar, so the row about to be written is not counted. Any
                    ' earlier print of the same ano/mes for this cadastro, in any generation,
                    ' marks the bill "2ª Via".
                    segviacont = VerificaSegundaVia(ano, mes, cadastro_seq)

                    If segviacont > 0 Then
                        segvia = "2ª Via"
                    Else
                        segvia = ""
                    End If

                    contas_atrasadas = ContarAtrasada(cadastro_seq, vencimento)

                    ' Fetched here and passed through Gravar so GravarConsumo can fill the history
                    ' columns of the row Gravar inserts.
                    Dim listaLeitura As ArrayList = BuscarImpressoesAnteriores(codigo_geracao, cadastro_seq, mes, ano)

                    ' The literals write sistema 1, parcela 1, cddivida 0 and cdsubdivida 0;
                    ' Gravar's return value is discarded.
                    Gravar(codigo_geracao, 1, cadastro_seq, ano, mes, 1, 0, 0, segvia, seqentrega, contas_atrasadas, listaLeitura, ParamAnorma, Anormalidade)
                    ' Lets the form repaint and handle input between rows, so UI events can run in
                    ' the middle of the loop.
                    My.Application.DoEvents()
                End If

            Next
            Return ""
        Catch ex As Exception
            Return "Erro"

        End Try

    End Function

    ''' <summary>
    ''' Processes the reader's route street by street and writes print rows like GerarImpressao,
    ''' using equality filters instead of ranges. Errors show a message naming the last cadastro
    ''' reached and return "Erro".
    ''' </summary>
    Public Function GerarImpressaoRota(codigo_geracao As Integer, ano As Integer, mes As Integer, ordem As String, cadastro As String, razao As String, rota As String, sequencia As String, cod_logradouro As String, leiturista As Integer, ParamAnorma As String, Anormalidade As String)
        Dim cadastro_seq As Double = 0
        Dim segviacont As Integer = 0
        Dim segvia As String = ""
        Dim existe As Integer
        Dim ds_agua As DataSet
        Dim cmdtext As String
        Dim vencimento As String = ""
        Dim segvia_logradouro As Object
        Dim rua As String = ""
        Dim contas_atrasadas As Integer = 0
        Dim seq_entrega As Double = 0
        Dim row As DataRow

        Try

            Dim ds_logradouro As New DataSet
            ' The route's streets come in their sequencia order, which decides the order in which
            ' rows are inserted and therefore their ids.
            Dim da_logradouro As New SqlClient.SqlDataAdapter("Select logradouro from tb_agua_rotaleitura where leiturista = " & leiturista & " order by sequencia", conn)
            da_logradouro.Fill(ds_logradouro)

            ' The caller's cod_logradouro is replaced by each route street, so it never filters on
            ' its own. A street listed twice in the route is processed twice, and the second pass
            ' finds the first pass's rows and marks them "2ª Via".
            For Each row_logradouro As DataRow In ds_logradouro.Tables(0).Rows

                cod_logradouro = row_logradouro("logradouro").ToString

                cmdtext = "Select * from tb_cadlig_agua where not cadastro is null"

                If cadastro <> "" Then cmdtext = cmdtext & " and cadastro = @cadastro"

                If razao <> "" Then
                    cmdtext = cmdtext & " and razao = @razao"
                End If

                If rota <> "" Then
                    cmdtext = cmdtext & " and rota = @rota"
                End If

                If sequencia <> "" Then
                    cmdtext = cmdtext & " and sequencia = @sequencia"
                End If

                If cod_logradouro <> "" Then
                    cmdtext = cmdtext & " and cod_logradouro = @cod_logradouro"
                End If
                ' Inside one street, connections are ordered by numero converted to int, so a
                ' non-numeric numero makes the query fail.
                cmdtext = cmdtext & " order by cod_logradouro,convert(int,numero)"

                ds_agua = New DataSet
                Dim da_agua As New SqlClient.SqlDataAdapter(cmdtext, conn)
                If cadastro <> "" Then da_agua.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

                If razao <> "" Then da_agua.SelectCommand.Parameters.Add("@razao", SqlDbType.Int).Value = razao

                If rota <> "" Then da_agua.SelectCommand.Parameters.Add("@rota", SqlDbType.Int).Value = rota

                If sequencia <> "" Then da_agua.SelectCommand.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia

                If cod_logradouro <> "" Then da_agua.SelectCommand.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = cod_logradouro

                da_agua.Fill(ds_agua)

                For Each row In ds_agua.Tables(0).Rows
                    cadastro_seq = row("cadastro").ToString

                    If Not IsDBNull(row("sequencia_entrega")) Then
                        seq_entrega = row("sequencia_entrega")
                    Else
                        seq_entrega = 0
                    End If

                    vencimento = VerificaCalculo(ano, mes, cadastro_seq)
                    ' The text count is compared numerically here, so any positive count triggers
                    ' the due-date lookup, unlike the exact "1" test in GerarImpressao.
                    If vencimento > 0 Then
                        vencimento = VerificaVencimento(ano, mes, cadastro_seq)
                    End If
                    If vencimento <> "0" Then
                        segviacont = VerificaSegundaVia(ano, mes, cadastro_seq)

                        If segviacont > 0 Then
                            segvia = "2ª Via"
                        Else
                            segvia = ""
                        End If

                        contas_atrasadas = ContarAtrasada(cadastro_seq, vencimento)

                        Dim listaLeitura As ArrayList = BuscarImpressoesAnteriores(codigo_geracao, cadastro_seq, mes, ano)

                        Gravar(codigo_geracao, 1, cadastro_seq, ano, mes, 1, 0, 0, segvia, seq_entrega, contas_atrasadas, listaLeitura, ParamAnorma, Anormalidade)
                        My.Application.DoEvents()
                    End If

                Next

                ' Drops the per-street objects before the next street so each iteration starts
                ' with a fresh DataSet and adapter.
                row = Nothing
                ds_agua = Nothing
                da_agua = Nothing
                My.Application.DoEvents()
            Next
            Return ""
        Catch ex As Exception
            MsgBox("Cadastro: " & cadastro_seq & " & " & ex.Message)
            Return "Erro"

        End Try

    End Function

    ''' <summary>
    ''' Renumbers sequencia_entrega for one generation so that the first half of its rows by id gets
    ''' odd numbers and the rest get even numbers. With 7 rows, ids 1–3 by order receive 1, 3, 5 and
    ''' the other four receive 2, 4, 6, 8.
    ''' </summary>
    Public Function OrdernarImpressaoRotaDupla(codigo_geracao As Integer)
        Try
            Dim cont As Double = ContarRegitrosImpressao(codigo_geracao)
            Dim seq As Double = 1
            Dim id_ultimo As Double = 0
            Dim cmd As SqlClient.SqlCommand

            If cont > 0 Then

                ' Truncation puts the extra row of an odd count into the second half, for example
                ' 7 gives 3.
                cont = Math.Truncate(cont / 2)

                cmd = New SqlClient.SqlCommand("", conn)
                Dim ds_impressao As New DataSet
                ' Ordering by id takes the earliest-inserted rows, which follow the insertion
                ' order of the generators above.
                Dim da_impressao As New SqlClient.SqlDataAdapter("Select top (@qtd) * from tb_impressao_agua where codigo_geracao = @codigo_geracao order by id", conn)
                da_impressao.SelectCommand.Parameters.Add("@qtd", SqlDbType.BigInt).Value = cont
                da_impressao.SelectCommand.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                da_impressao.Fill(ds_impressao)

                For Each row As DataRow In ds_impressao.Tables(0).Rows

                    ' After the loop this holds the highest id of the first half, the boundary
                    ' used by the second query.
                    id_ultimo = row("id").ToString

                    ' One UPDATE per row, opening and closing conn around each, so the cost grows
                    ' with the row count.
                    cmd.CommandText = "UPDATE tb_impressao_agua SET sequencia_entrega = " & seq & " WHERE id = " & row("id").ToString
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()

                    seq = seq + 2

                Next

                seq = 2
                Dim ds_impressao2 As New DataSet
                ' With a single row cont becomes 0, the first loop is skipped, id_ultimo stays 0,
                ' and that row receives 2.
                Dim da_impressao2 As New SqlClient.SqlDataAdapter("Select * from tb_impressao_agua where id > " & id_ultimo & " and codigo_geracao = @codigo_geracao order by id", conn)
                da_impressao2.SelectCommand.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                da_impressao2.Fill(ds_impressao2)

                For Each row As DataRow In ds_impressao2.Tables(0).Rows

                    cmd.CommandText = "UPDATE tb_impressao_agua SET sequencia_entrega = " & seq & " WHERE id = " & row("id").ToString
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()

                    seq = seq + 2

                Next

            End If


            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Returns how many tb_impressao_agua rows the generation holds; OrdernarImpressaoRotaDupla
    ''' splits its rows by this count.
    ''' </summary>
    Public Function ContarRegitrosImpressao(codigo_geracao As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_impressao_agua WHERE codigo_geracao = " & codigo_geracao

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim contasAtrasadas As Integer = cmd.ExecuteScalar
        conn.Close()
        Return contasAtrasadas
    End Function

    Public Function ContarAtrasada(cadastro As Double, vencimento As Date)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_Cadastro_financeiro WHERE sistema=1 and seqsistema=@cadastro and pagamento is null and vencimento < @vencimento"
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = Now.Date
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim contasAtrasadas As Integer = cmd.ExecuteScalar
        conn.Close()
        Return contasAtrasadas
    End Function

    ''' <summary>
    ''' Returns the reading's codigo_anormalidade for the exercise, month and cadastro, or 0 when it
    ''' is null or any error occurs. It opens its own connection from StringConexao, so the shared
    ''' conn is left as it was.
    ''' </summary>
    Public Function BuscaAnormalidade(exercicio As Integer, mes As Integer, cadastro As Integer)
        Try
            Dim conn2 As SqlClient.SqlConnection
            conn2 = New SqlClient.SqlConnection(StringConexao)

            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select codigo_anormalidade from tb_cadleitura_agua where exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro

            cmd.Connection = conn2
            conn2.Open()
            Dim codigo As String
            ' When the value is not null the query runs a second time to fetch it.
            If IsDBNull(cmd.ExecuteScalar) = True Then
                codigo = 0
            Else
                codigo = cmd.ExecuteScalar
            End If

            conn2.Close()
            Return codigo
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inserts one tb_impressao_agua row unless the anomaly filter rejects the connection, then
    ''' writes its consumption history. Returns "" when the row is filtered out, GravarConsumo's
    ''' result on success, or the caught exception object.
    ''' </summary>
    Public Function Gravar(codigo_geracao As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, tipo_conta As String, sequencia_entrega As Double, contas_atrasadas As Integer, listaLeitura As ArrayList, ParamAnorma As String, Anormalidade As String)
        Dim servico As String = ""
        Dim parcelamento_descr As String = ""
        Dim ValorTotal As Decimal = 0
        Dim listaParcelamento As New ArrayList
        Dim anormalidadeAtual As Integer = 0

        ' The filter applies only when both arguments are set. For example, "Menor" with "5" and a
        ' current anomaly of 7 gives 7 >= 5, so the method returns "" without inserting.
        If ParamAnorma <> "" And Anormalidade <> "" Then
            anormalidadeAtual = BuscaAnormalidade(ano, mes, seqsistema)
            If ParamAnorma = "Igual" Then
                ' CInt on a non-numeric Anormalidade throws here, outside this method's Try, so
                ' the exception reaches the generator's catch.
                If anormalidadeAtual <> CInt(Anormalidade) Then
                    Return ""
                End If
            End If
            If ParamAnorma = "Menor" Then
                If anormalidadeAtual >= CInt(Anormalidade) Then
                    Return ""
                End If
            End If
            If ParamAnorma = "Maior" Then
                If anormalidadeAtual <= CInt(Anormalidade) Then
                    Return ""
                End If
            End If
        End If

        ' The description is fetched only when at least one live OS installment falls due in that
        ' ano/mes.
        If BuscaServico(seqsistema, ano, mes) > 0 Then
            servico = BuscaServicoDescr(seqsistema, ano, mes)
        End If

        ' The parcelamento switch is read for the global WkExercicio, not for the ano being
        ' printed.
        If VerificaParametrosFaturaAgua(WkExercicio) = "S" Then
            listaParcelamento = BuscaFaturaParcelamento(seqsistema, ano, mes)
            If listaParcelamento.Count > 0 Then
                ' BuscaFaturaParcelamento returns either an empty list or the pair (description,
                ' total), so index 0 is text and index 1 is the Decimal sum.
                parcelamento_descr = listaParcelamento(0)
                ValorTotal = listaParcelamento(1)
            End If
        End If

        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim id_agua As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_impressao_agua(codigo_geracao,usuario,data_impressao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tipo_conta,sequencia_entrega,contas_atrasadas,servico,parcelamento_descr,parcelamento_valor) values (@codigo_geracao,@usuario,@data_impressao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tipo_conta,@sequencia_entrega,@contas_atrasadas,@servico,@parcelamento_descr,@parcelamento_valor)"
            cmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            ' The row is stamped with the logged-in user and the current time; DeletaDados later
            ' removes rows by this user.
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@data_impressao", SqlDbType.DateTime).Value = Now()
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tipo_conta", SqlDbType.VarChar, 50).Value = tipo_conta
            cmd.Parameters.Add("@sequencia_entrega", SqlDbType.BigInt).Value = sequencia_entrega
            cmd.Parameters.Add("@contas_atrasadas", SqlDbType.BigInt).Value = contas_atrasadas
            cmd.Parameters.Add("@servico", SqlDbType.VarChar, 155).Value = servico
            cmd.Parameters.Add("@parcelamento_descr", SqlDbType.VarChar, 155).Value = parcelamento_descr
            cmd.Parameters.Add("@parcelamento_valor", SqlDbType.Decimal).Value = ValorTotal
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            ' Runs only after the insert has succeeded, because its UPDATE targets the row just
            ' written.
            Dim retorno = GravarConsumo(listaLeitura, seqsistema, codigo_geracao)

            Return retorno

        Catch ex As Exception
            Return (ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns "S" when tb_parametros has a row for the exercise with parcelamento_fatura_agua =
    ''' 'Sim'; it returns "" otherwise or on any error.
    ''' </summary>
    Public Function VerificaParametrosFaturaAgua(exercicio As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_parametros where exercicio = " & exercicio & " and parcelamento_fatura_agua = 'Sim'"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim cont As Integer = cmd.ExecuteScalar
            conn.Close()
            If cont = 0 Then
                Return ""
            Else
                Return "S"
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Counts OS installments for the connection that are not deleted and fall due in ano/mes; an
    ''' error is reported as 0.
    ''' </summary>
    Public Function BuscaServico(Cadastro As Double, ano As Integer, mes As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim cont As Integer = 0
            cmd.CommandText = "Select count(*) from tb_agua_os_parcelas WHERE cadastro_ligacao = " & Cadastro & " and ano_vencimento = " & ano & " and mes_vencimento = " & mes & " and dtexclusao is null"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            cont = cmd.ExecuteScalar
            conn.Close()
            Return cont
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds a text of at most 140 characters from the first matching OS, plus its installment
    ''' number. The tributo is looked up for WkExercicio with sistema 1. Returns "" when nothing
    ''' matches or on error.
    ''' </summary>
    Public Function BuscaServicoDescr(Cadastro As Double, ano As Integer, mes As Integer)
        Try
            Dim resul As String = ""
            Dim ds_agua As New DataSet
            Dim da_agua As New SqlClient.SqlDataAdapter("SELECT dbo.tb_agua_os.observacoes,tb_tributos.descricao, dbo.tb_agua_os_parcelas.parcela, dbo.tb_agua_os.qtd_parcela FROM dbo.tb_agua_os INNER JOIN dbo.tb_agua_os_parcelas ON dbo.tb_agua_os.id = dbo.tb_agua_os_parcelas.id_os INNER JOIN tb_tributos on tb_agua_os.codigo_servico=tb_tributos.tributo WHERE tb_tributos.sistema=1 and tb_tributos.exercicio=@exercicio and tb_agua_os_parcelas.cadastro_ligacao = @Cadastro  and tb_agua_os_parcelas.ano_vencimento = @ano and tb_agua_os_parcelas.mes_vencimento = @mes and tb_agua_os_parcelas.dtexclusao is null", conn)
            da_agua.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            da_agua.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da_agua.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da_agua.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da_agua.Fill(ds_agua)

            If ds_agua.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds_agua.Tables(0).Rows(0)
                ' WkCodFirma 145 takes the OS observacoes text; any other value takes the tributo
                ' descricao.
                If WkCodFirma = 145 Then
                    If Not IsDBNull(row("observacoes")) Then
                        resul = Mid(row("observacoes").ToString, 1, 140)
                    End If
                Else
                    If Not IsDBNull(row("descricao")) Then
                        resul = Mid(row("descricao").ToString, 1, 140)
                    End If
                End If

                If Not IsDBNull(row("parcela")) Then
                    ' For parcela 2 of qtd_parcela 5 this appends " Parcela: 2/5".
                    resul = resul & " Parcela: " & row("parcela").ToString & "/" & row("qtd_parcela").ToString
                End If
            End If

            Return resul
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sums every live parcelamento link of the connection that falls due in ano/mes.
    ''' </summary>
    Public Function BuscaFaturaParcelamento(Cadastro As Double, ano As Integer, mes As Integer)
        Try
            Dim resul As String = ""
            Dim ValorTotal As Decimal = 0
            Dim lista As New ArrayList
            Dim ds_parcelamento As New DataSet
            Dim da_parcelamento As New SqlClient.SqlDataAdapter("SELECT id_parcelamento,parcela,total_parcela,valor from tb_agua_vinculo_parcelamento where dt_exclusao is null and cadastro=@cadastro and ano_vencimento=@ano and mes_vencimento=@mes", conn)
            da_parcelamento.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            da_parcelamento.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da_parcelamento.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da_parcelamento.Fill(ds_parcelamento)

            For Each row As DataRow In ds_parcelamento.Tables(0).Rows
                ' Two rows concatenate into one text, each part ending with a space. Values 10.50
                ' and 20 give a ValorTotal of 30.50.
                resul = resul & "Parcelamento: " & row("id_parcelamento").ToString & " Parcela: " & row("parcela").ToString & "/" & row("total_parcela").ToString & " "
                ValorTotal = ValorTotal + row("valor")
            Next
            ' With no rows the list stays empty, which Gravar reads as "no parcelamento".
            If resul <> "" Then
                lista.Add(resul)
                lista.Add(ValorTotal)
            End If


            Return lista
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Removes every print row of the user across all generations, not only the current one.
    ''' </summary>
    Public Sub DeletaDados(id_usuario As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_impressao_agua WHERE usuario = " & id_usuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Returns the number of non-deleted tb_calculo_agua rows with a vencimento, as text: "0" for
    ''' none, "1" for one.
    ''' </summary>
    Public Function VerificaCalculo(exercicio As Integer, mes As Integer, cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim vencimento As String = ""
        cmd.CommandText = "Select count(vencimento) from tb_calculo_agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro & " and data_exclusao is null"
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        vencimento = cmd.ExecuteScalar
        conn.Close()

        Return vencimento

    End Function

    ''' <summary>
    ''' Returns the first matching row's vencimento converted to text; the generators call it only
    ''' after VerificaCalculo found at least one row.
    ''' </summary>
    Public Function VerificaVencimento(exercicio As Integer, mes As Integer, cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim vencimento As String = ""
        cmd.CommandText = "Select vencimento from tb_calculo_agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro & " and data_exclusao is null"
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        vencimento = cmd.ExecuteScalar
        conn.Close()

        Return vencimento

    End Function

    ''' <summary>
    ''' Counts earlier print rows for the cadastro and ano/mes in every generation; a value above 0
    ''' drives the "2ª Via" label.
    ''' </summary>
    Public Function VerificaSegundaVia(exercicio As Integer, mes As Integer, cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_impressao_agua WHERE ano = " & exercicio & " and mes = " & mes & " and seqsistema = " & cadastro

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()

        Return existe

    End Function

    ''' <summary>
    ''' Returns a flat list of alternating consumo and month label for up to 13 readings before
    ''' ano/mes, newest first. For mes 3 the reading of mes 2 of the same exercise comes first.
    ''' </summary>
    Public Function BuscarImpressoesAnteriores(codigo_geracao As Integer, seqsistema As Double, mes As Integer, ano As Integer)
        Dim ds_existe As New DataSet
        Dim cmdText As String
        Dim lista As New ArrayList

        ' SET LANGUAGE makes datename return Portuguese month names for the printed labels. Each
        ' reading's date is built as day 1 of its exercicio and mes. The rows are sorted by
        ' exercicio and mes, newest first.
        cmdText = "SET LANGUAGE Portuguese " +
        "SELECT TOP 13 " +
        "datename(MONTH, " +
        "CAST(CONVERT(datetime,CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + " +
        "CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE)) + " +
        "'/' + CAST(tb_cadleitura_agua.exercicio AS VARCHAR (4)) AS descricao,tb_cadleitura_agua.consumo " +
        "FROM tb_cadleitura_agua WHERE cadastro=" & seqsistema & " AND CAST(CONVERT(datetime, CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + " +
        "CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + " +
        "CONVERT(VARCHAR (10),1),101) AS DATE)" +
        " < CAST(CONVERT(datetime,CONVERT(VARCHAR (10)," & ano & ") + '-' + " +
        "CONVERT(VARCHAR (10)," & mes & ") + '-' + CONVERT (VARCHAR (10),1),101) AS DATE) " +
        "ORDER BY exercicio DESC, mes DESC"

        Try
            Dim da_existe As New SqlClient.SqlDataAdapter(cmdText, conn)
            da_existe.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            ' Allows 120 seconds for the query instead of the default command timeout.
            da_existe.SelectCommand.CommandTimeout = 120
            da_existe.Fill(ds_existe)

            For Each row As DataRow In ds_existe.Tables(0).Rows

                Dim consumo As String = row("consumo")
                Dim dataLeitura As String = row("descricao")

                ' The consumo text is compared as a number, so zero readings are skipped and the
                ' list can hold fewer than 13 pairs.
                If consumo > 0 Then
                    lista.Add(consumo)
                    lista.Add(dataLeitura)
                End If

            Next

            ' If an exception occurs, the function ends without a Return and gives Nothing, which
            ' makes GravarConsumo's Count access fail inside its own catch.
            Return lista
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Writes pairs from listaLeitura into valorN/descricaoN of every print row for this seqsistema
    ''' and generation. Returns "" or an error message.
    ''' </summary>
    Public Function GravarConsumo(listaLeitura As ArrayList, seqsistema As Double, codigo_geracao As Integer)
        Try

            Dim i As Integer = 1
            Dim j As Integer = 0
            ' Half the item count equals the number of pairs, since the list alternates consumo
            ' and label.
            Dim meio As Integer = listaLeitura.Count / 2
            Dim cmdText As String = ""


            ' With 26 items meio is 13, so the statement sets valor1/descricao1 through
            ' valor12/descricao12. With 2 items or fewer no parameter is added for @valor1, the
            ' command fails and the catch returns the message.
            cmdText = "UPDATE tb_impressao_agua SET valor" & i & " = @valor" & i & ", descricao" & i & " = @descricao" & i
            For i = 2 To meio - 1
                cmdText = cmdText & ", valor" & i & " = @valor" & i & ", descricao" & i & " = @descricao" & i
            Next

            cmdText = cmdText & " WHERE seqsistema = @seqsistema AND codigo_geracao = @codigo_geracao"

            Dim cmd As New SqlClient.SqlCommand(cmdText, conn)

            ' j moves two items per column pair: @valor1 takes item 0 and @descricao1 item 1,
            ' @valor2 item 2, and so on.
            For i = 1 To meio - 1
                cmd.Parameters.Add("@valor" & i, SqlDbType.Int).Value = listaLeitura(j)
                cmd.Parameters.Add("@descricao" & i, SqlDbType.VarChar).Value = listaLeitura(j + 1)
                j = j + 2
            Next
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            Return ""
        Catch ex As Exception
            Return "Erro de gravação no banco de dados"
        End Try
    End Function

End Class
