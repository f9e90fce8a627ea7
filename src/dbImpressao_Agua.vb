Imports System.Data.SqlClient

''' <summary>
''' Builds the rows of one print run of water bills. It fills the print form's lists, selects
''' connections, decides which ones get a bill for a year and month, and inserts one
''' tb_impressao_agua row per bill under codigo_geracao. Each row is then updated with past
''' consumption and can be renumbered for delivery. Every command runs on conn, opening it when it
''' is closed and closing it after use, so the helpers can be called in any order.
''' </summary>
Public Class dbImpressao_Agua

    ''' <summary>
    ''' Binds the taxpayer combo to every water connection joined to its taxpayer, showing the name
    ''' and giving the cadastro as SelectedValue. A taxpayer with several connections appears once
    ''' per connection. Any exception leaves the combo as it was and shows no message.
    ''' </summary>
    Public Sub AlimentaContribuinte()

        Try

            Dim da As New SqlDataAdapter("select tb_cadlig_agua.cadastro,tb_contribuinte.nome from tb_cadlig_agua" & _
            " inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo order by tb_contribuinte.nome", conn)
            Dim ds As New DataSet
            ' Fill opens and closes conn by itself when it is closed, so the fill methods need no
            ' explicit Open.
            da.Fill(ds)
            FrmImpressao_Agua.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmImpressao_Agua.CmbContribuinte.DisplayMember = "nome"
            FrmImpressao_Agua.CmbContribuinte.ValueMember = "cadastro"

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Binds the meter reader combo, sorted by name, with the code as the value and a label of the
    ''' code, " - " and the name; code 7 shows as "7 - " followed by the name.
    ''' </summary>
    Public Sub AlimentaLeiturista()

        Try

            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmImpressao_Agua.CmbCodigo_Leiturista.DataSource = ds.Tables(0).DefaultView
            FrmImpressao_Agua.CmbCodigo_Leiturista.DisplayMember = "coluna12"
            FrmImpressao_Agua.CmbCodigo_Leiturista.ValueMember = "codigo"

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Binds the street combo, keeping only streets with no dt_exclusao, by name, with the street
    ''' code as SelectedValue.
    ''' </summary>
    Public Sub AlimentaLogradouro()

        Try

            Dim da As New SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null" & _
            " order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmImpressao_Agua.CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            FrmImpressao_Agua.CmbLogradouro.DisplayMember = "descr"
            FrmImpressao_Agua.CmbLogradouro.ValueMember = "codigo"

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Resets the selection fields on the form. The taxpayer choice survives when
    ''' TxtCadastroConsulta holds a cadastro, because that value is selected again instead of being
    ''' cleared.
    ''' </summary>
    Public Sub Limpar()
        FrmImpressao_Agua.TxtExercicio.Text = ""
        FrmImpressao_Agua.TxtMes.Text = ""
        FrmImpressao_Agua.TxtRazao.Text = ""
        FrmImpressao_Agua.TxtRota.Text = ""
        FrmImpressao_Agua.TxtSequencia.Text = ""
        FrmImpressao_Agua.TxtRazao1.Text = ""
        FrmImpressao_Agua.TxtRota1.Text = ""
        FrmImpressao_Agua.TxtSequencia1.Text = ""
        If FrmImpressao_Agua.TxtCadastroConsulta.Text = "" Then
            FrmImpressao_Agua.TxtCadastro.Text = ""
            ' Setting SelectedValue to -1 clears the selection only as long as no row in the bound
            ' list has the value -1.
            FrmImpressao_Agua.CmbContribuinte.SelectedValue = -1
        Else
            FrmImpressao_Agua.CmbContribuinte.SelectedValue = CLng(Val(FrmImpressao_Agua.TxtCadastroConsulta.Text))
        End If
        FrmImpressao_Agua.CmbLogradouro.SelectedValue = -1
        FrmImpressao_Agua.CmbCodigo_Leiturista.SelectedValue = -1
        FrmImpressao_Agua.TxtCod_Logradouro.Text = ""
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no connection row has this cadastro and "" when at least one exists.
    ''' There is no Try here, so a database error reaches the caller.
    ''' </summary>
    Public Function BuscaCadastro(ByVal cadastro As Double)

        Dim cm As New SqlCommand("", conn)
        Dim retorno As Integer

        cm.CommandText = "Select count(*) from tb_cadlig_agua where cadastro = " & cadastro
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        retorno = cm.ExecuteScalar

        conn.Close()

        If retorno = 0 Then
            BuscaCadastro = "Erro"
        Else
            BuscaCadastro = ""
        End If

    End Function
    ''' <summary>
    ''' Returns the number of tb_analise_agua rows for this year, month and setor, where 0 means
    ''' none. Any database error reaches the caller.
    ''' </summary>
    Public Function BuscaAnalise(ByVal exercicio As Integer, ByVal mes As Integer, ByVal setor As Integer)

        Dim cm As New SqlCommand("", conn)
        Dim retorno As Integer = 0

        cm.CommandText = "Select count(*) from tb_analise_agua where exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        retorno = cm.ExecuteScalar

        conn.Close()

        BuscaAnalise = retorno

    End Function
    ''' <summary>
    ''' Main batch path. It selects connections by filters, keeps those with a bill calculated for
    ''' ano and mes, and records one print row for each of them. razao, rota and sequencia are lower
    ''' bounds and razao1, rota1 and sequencia1 are upper bounds. Each bound applies to its own
    ''' column alone, so razao 1 to 2 with rota 5 to 6 drops rota 3 even in razao 2. cadastro and
    ''' cod_logradouro must match exactly, and an empty string drops that filter.
    ''' </summary>
    Public Function GerarImpressao(ByVal codigo_geracao As Integer, ByVal ano As Integer, ByVal mes As Integer, ByVal ordem As String, ByVal cadastro As String, ByVal razao As String, ByVal rota As String, ByVal sequencia As String, ByVal cod_logradouro As String, ByVal razao1 As String, ByVal rota1 As String, ByVal sequencia1 As String, ByVal ParamAnorma As String, ByVal Anormalidade As String)

        Try

            Dim x As Integer = 0
            Dim descricao As String = ""
            Dim ds As New DataSet
            Dim sql As String

            Dim cadastro1 As String = ""
            Dim cadastro2 As Double = 0.0
            Dim sequencia_entrega As Double = 0.0
            Dim contas_atrasadas1 As Integer = 0
            Dim Segunda As String = ""
            Dim Acao As Integer = 0

            ' This condition holds for every row that has a cadastro, and it lets each optional
            ' filter be appended with " and".
            sql = "Select * from tb_cadlig_agua where not cadastro is null"

            If cadastro <> "" Then
                sql += " and cadastro = @cadastro"
            End If
            If razao <> "" Then
                sql += " and razao >= @razao"
            End If
            If rota <> "" Then
                sql += " and rota >= @rota"
            End If
            If sequencia <> "" Then
                sql += " and sequencia >= @sequencia"
            End If
            If razao1 <> "" Then
                sql += " and razao <= @razao1"
            End If
            If rota1 <> "" Then
                sql += " and rota <= @rota1"
            End If
            If sequencia1 <> "" Then
                sql += " and sequencia <= @sequencia1"
            End If
            If cod_logradouro <> "" Then
                sql += " and cod_logradouro = @cod_logradouro"
            End If

            ' Only these three ordem values add an ORDER BY; "razaorotasequencia" sorts by
            ' sequencia alone, and any other value leaves the row order to the server.
            If ordem = "razaorotasequencia" Then
                sql += " order by sequencia"
            End If

            If ordem = "seqe" Then
                sql += " order by sequencia_entrega"
            End If


            ' convert(int, numero) makes the whole query fail on a non-numeric house number, and
            ' the Catch then returns "Erro" before any row is recorded.
            If ordem = "RuaNum" Then
                sql += " order by cod_logradouro,convert(int,numero)"
            End If

            Dim da As New SqlDataAdapter(sql, conn)

            ' Parameters are added under the same conditions that appended their placeholders, so
            ' the two If chains must stay in step; a placeholder without its parameter makes Fill
            ' throw.
            If cadastro <> "" Then
                ' The text values are converted to BigInt or Int when the command runs, so
                ' non-numeric text throws and the run returns "Erro".
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If razao <> "" Then
                da.SelectCommand.Parameters.Add("@razao", SqlDbType.Int).Value = razao
            End If
            If rota <> "" Then
                da.SelectCommand.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            End If
            If sequencia <> "" Then
                da.SelectCommand.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            End If
            If razao1 <> "" Then
                da.SelectCommand.Parameters.Add("@razao1", SqlDbType.Int).Value = razao1
            End If
            If rota1 <> "" Then
                da.SelectCommand.Parameters.Add("@rota1", SqlDbType.Int).Value = rota1
            End If
            If sequencia1 <> "" Then
                da.SelectCommand.Parameters.Add("@sequencia1", SqlDbType.BigInt).Value = sequencia1
            End If
            If cod_logradouro <> "" Then
                da.SelectCommand.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = cod_logradouro
            End If

            da.Fill(ds)

            For Each dtRow As DataRow In ds.Tables(0).Rows

                ' The cadastro is converted from text to Double through late binding before it
                ' goes to the lookup helpers.
                cadastro2 = dtRow.Item("cadastro").ToString

                If Not IsDBNull(dtRow.Item("sequencia_entrega")) Then
                    sequencia_entrega = dtRow.Item("sequencia_entrega")
                Else
                    sequencia_entrega = 0.0
                End If

                ' VerificaCalculo returns the count of live calculations as text. "0" leaves
                ' Segunda at "0" and skips the connection. "1" replaces it with the due date of
                ' that calculation.
                Segunda = VerificaCalculo(ano, mes, cadastro2)
                If Segunda = "1" Then
                    Segunda = VerificaVencimento(ano, mes, cadastro2)
                End If

                If Segunda <> "0" Then
                    ' Counts rows already in tb_impressao_agua for this connection, year and month
                    ' in any run or by any user. The current row is not inserted yet, so the first
                    ' print gives 0 and every later one is marked "2ª Via".
                    x = VerificaSegundaVia(ano, mes, cadastro2)

                    If x > 0 Then
                        descricao = "2ª Via"
                    Else
                        descricao = ""
                    End If

                    ' Segunda holds the due date as text here and is converted to Date for the
                    ' call.
                    contas_atrasadas1 = ContarAtrasada(cadastro2, Segunda)

                    ' Gets the consumption and label pairs written onto the new row, or Nothing if
                    ' the lookup failed.
                    Dim ImpressoesAnteriores As ArrayList = BuscarImpressoesAnteriores(codigo_geracao, cadastro2, mes, ano)

                    ' The fixed arguments are sistema 1, parcela 1 and both debt codes 0. Gravar's
                    ' result is not checked, so a connection dropped by the anomaly filter or a
                    ' failed insert does not stop the loop.
                    Gravar(codigo_geracao, 1, cadastro2, ano, mes, 1, 0, 0, descricao, sequencia_entrega, contas_atrasadas1, ImpressoesAnteriores, ParamAnorma, Anormalidade)

                    ' Lets the form repaint and handle input during long runs.
                    Application.DoEvents()


                End If

            Next

            GerarImpressao = ""

        Catch ex As Exception

            ' Rows inserted before the failure stay in tb_impressao_agua under codigo_geracao.
            GerarImpressao = "Erro"

        End Try

    End Function
    ''' <summary>
    ''' Route batch for one meter reader. It walks the reader's streets from tb_agua_rotaleitura in
    ''' sequencia order and, for each street, records bills for its connections sorted by house
    ''' number, so rows are inserted in walking order. Here cadastro, razao, rota and sequencia must
    ''' match exactly instead of acting as range bounds. The cod_logradouro argument is replaced by
    ''' each route street in turn.
    ''' </summary>
    Public Function GerarImpressaoRota(ByVal codigo_geracao As Integer, ByVal ano As Integer, ByVal mes As Integer, ByVal ordem As String, ByVal cadastro As String, ByVal razao As String, ByVal rota As String, ByVal sequencia As String, ByVal cod_logradouro As String, ByVal leiturista As Integer, ByVal ParamAnorma As String, ByVal Anormalidade As String)

        Dim cad2 As Double = 0.0

        Try
            Dim Acao = 0
            Dim x As Integer = 0
            Dim descricao As String = ""
            Dim contas_atrasadas1 As Integer = 0
            Dim Segunda As String = ""
            Dim sequencia_entrega As Double = 0.0
            Dim rotaAtual As Integer = 0
            Dim sql1 As String = ""
            Dim dtRow As DataRow


            Dim cadastro1 As String = ""

            Dim ds1 As New DataSet

            Dim da1 As New SqlDataAdapter("Select logradouro from tb_agua_rotaleitura where leiturista = " & leiturista & " order by sequencia", conn)
            da1.Fill(ds1)

            For Each dtRow1 As DataRow In ds1.Tables(0).Rows
                ' A route row with a null logradouro gives "", which drops the street filter, so
                ' that pass selects every connection that matches the other filters.
                cod_logradouro = dtRow1.Item("logradouro").ToString()

                sql1 = "Select * from tb_cadlig_agua where not cadastro is null"

                If cadastro <> "" Then
                    sql1 += " and cadastro = @cadastro"
                End If
                If razao <> "" Then
                    sql1 += " and razao = @razao"
                End If
                If rota <> "" Then
                    sql1 += " and rota = @rota"
                End If
                If sequencia <> "" Then
                    sql1 += " and sequencia = @sequencia"
                End If
                If cod_logradouro <> "" Then
                    sql1 += " and cod_logradouro = @cod_logradouro"
                End If

                ' The ORDER BY is always by street and numeric house number; a non-numeric numero
                ' makes Fill throw, and the run ends with a message box and "Erro".
                sql1 += " order by cod_logradouro,convert(int,numero)"

                Dim ds As New DataSet

                Dim da As New SqlDataAdapter(sql1, conn)

                If cadastro <> "" Then
                    da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                End If
                If razao <> "" Then
                    da.SelectCommand.Parameters.Add("@razao", SqlDbType.Int).Value = razao
                End If
                If rota <> "" Then
                    da.SelectCommand.Parameters.Add("@rota", SqlDbType.Int).Value = rota
                End If
                If sequencia <> "" Then
                    da.SelectCommand.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
                End If
                If cod_logradouro <> "" Then
                    da.SelectCommand.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = cod_logradouro
                End If

                da.Fill(ds)

                For Each dtRow In ds.Tables(0).Rows

                    cad2 = dtRow.Item("cadastro").ToString

                    If Not IsDBNull(dtRow.Item("sequencia_entrega")) Then
                        sequencia_entrega = dtRow.Item("sequencia_entrega")
                    Else
                        sequencia_entrega = 0.0
                    End If

                    Segunda = VerificaCalculo(ano, mes, cad2)
                    ' The count text is compared as a number, so "0" skips the due date lookup and
                    ' Segunda stays "0".
                    If Segunda > 0 Then
                        Segunda = VerificaVencimento(ano, mes, cad2)
                    End If

                    If Segunda <> "0" Then
                        x = VerificaSegundaVia(ano, mes, cad2)

                        If x > 0 Then
                            descricao = "2ª Via"
                        Else
                            descricao = ""
                        End If

                        contas_atrasadas1 = ContarAtrasada(cad2, Segunda)

                        Dim ImpressoesAnteriores As ArrayList = BuscarImpressoesAnteriores(codigo_geracao, cad2, mes, ano)

                        Gravar(codigo_geracao, 1, cad2, ano, mes, 1, 0, 0, descricao, sequencia_entrega, contas_atrasadas1, ImpressoesAnteriores, ParamAnorma, Anormalidade)

                        Application.DoEvents()
                    End If

                Next

                ' Drops the references to this street's data before the next street is queried.
                dtRow = Nothing
                ds = Nothing
                da = Nothing
                Application.DoEvents()

            Next

            GerarImpressaoRota = ""

        Catch ex As Exception

            ' Shows the last cadastro that was reached, so the failing connection can be found; it
            ' is still 0 if the failure came before any connection row.
            MsgBox("Cadastro: " & cad2 & " & " & ex.Message)
            GerarImpressaoRota = "Erro"

        End Try

    End Function

    ''' <summary>
    ''' Sets sequencia_entrega for a run so that the first half of its rows, by id, and the second
    ''' half interleave. The first floor(n/2) rows get 1, 3, 5 and so on, and the rest get 2, 4, 6
    ''' and so on. With ids 10 to 14, cont is 2: ids 10 and 11 get 1 and 3, and ids 12, 13 and 14
    ''' get 2, 4 and 6. Sorting by sequencia_entrega then gives 10, 12, 11, 13, 14.
    ''' </summary>
    Public Function OrdernarImpressaoRotaDupla(ByVal codigo_geracao As Integer)

        Try

            Dim cont = 0
            Dim seq = 1
            Dim id As Double = 0.0
            Dim cm As SqlCommand

            cont = ContarRegitrosImpressao(codigo_geracao)

            If cont > 0 Then
                ' Half the row count, rounded down, so 5 gives 2. With a single row it gives 0,
                ' the first loop does nothing, id stays 0, and the second pass gives 2 to every
                ' row of the run with an id above 0.
                cont = Math.Truncate(cont / 2)

                cm = New SqlCommand("", conn)

                Dim ds As New DataSet

                Dim da As New SqlDataAdapter("Select top (@qtd) * from tb_impressao_agua where codigo_geracao = @codigo_geracao order by id", conn)

                da.SelectCommand.Parameters.Add("@qtd", SqlDbType.BigInt).Value = cont
                da.SelectCommand.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                da.Fill(ds)

                For Each dtRow As DataRow In ds.Tables(0).Rows

                    ' After the loop, id holds the last id of the first half, which is the split
                    ' point for the second query.
                    id = dtRow.Item("id").ToString

                    cm.CommandText = "UPDATE tb_impressao_agua SET " & _
                    "sequencia_entrega = " & seq & " " & _
                    "WHERE id = " & dtRow.Item("id").ToString


                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If

                    cm.ExecuteNonQuery()

                    conn.Close()

                    seq += 2

                Next

                seq = 2

                Dim ds1 As New DataSet

                Dim da1 As New SqlDataAdapter("Select * from tb_impressao_agua where id > " & id & " and codigo_geracao = @codigo_geracao order by id", conn)
                da1.SelectCommand.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                da1.Fill(ds1)

                For Each dtRow As DataRow In ds1.Tables(0).Rows
                    cm.CommandText = "UPDATE tb_impressao_agua SET " & _
                    "sequencia_entrega = " & seq & " " & _
                    "WHERE id = " & dtRow.Item("id").ToString

                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If

                    cm.ExecuteNonQuery()

                    conn.Close()

                    seq += 2
                Next
            End If

            OrdernarImpressaoRotaDupla = ""

        Catch ex As Exception
            MsgBox(ex.Message)
            OrdernarImpressaoRotaDupla = "Erro"
        End Try


    End Function

    ''' <summary>
    ''' Returns how many rows run codigo_geracao has in tb_impressao_agua, which sets the split size
    ''' in OrdernarImpressaoRotaDupla.
    ''' </summary>
    Public Function ContarRegitrosImpressao(ByVal codigo_geracao As Integer)

        Dim cm As New SqlCommand("", conn)
        Dim retorno As Integer


        cm.CommandText = "Select count(*) from tb_impressao_agua WHERE codigo_geracao = " & codigo_geracao
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        retorno = cm.ExecuteScalar

        conn.Close()

        ContarRegitrosImpressao = retorno

    End Function

    Public Function ContarAtrasada(ByVal cadastro As Double, ByVal vencimento As Date)

        Dim cm As New SqlCommand("", conn)
        Dim retorno As Integer

        cm.CommandText = "Select count(*) from tb_Cadastro_financeiro WHERE sistema=1 and seqsistema=@cadastro and pagamento is null and vencimento < @vencimento"
        cm.Parameters.Add("@vencimento", SqlDbType.Date).Value = Date.Now.Date
        cm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        retorno = cm.ExecuteScalar

        conn.Close()

        ContarAtrasada = retorno
    End Function
    ''' <summary>
    ''' Returns the anomaly code of the reading for this year, month and connection, or 0 on a null
    ''' code or any error. It opens its own connection from StringConexao, so conn's state is left
    ''' alone.
    ''' </summary>
    Public Function BuscaAnormalidade(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Integer)
        Dim con As SqlConnection
        Dim cm As SqlCommand
        Dim result As String
        Dim retorno As Integer


        Try


            con = New SqlConnection(StringConexao)
            cm = New SqlCommand("", conn)


            cm.CommandText = "Select codigo_anormalidade from tb_cadleitura_agua where exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro
            cm.Connection = con

            con.Open()

            ' The query runs twice when a code exists. When no reading row exists, ExecuteScalar
            ' returns Nothing rather than DBNull, and that Nothing becomes 0 in Gravar's Integer.
            If IsDBNull(cm.ExecuteScalar) Then
                result = 0
            Else
                result = cm.ExecuteScalar
            End If

            con.Close()

            Return result

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inserts one print row and then writes its consumption history. Before that, an optional
    ''' anomaly filter can skip the connection. Returns "" when the row is skipped or when the whole
    ''' write succeeds, the exception object if the insert or update throws, and GravarConsumo's
    ''' error text if that fails.
    ''' </summary>
    Public Function Gravar(ByVal codigo_geracao As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tipo_conta As String, ByVal sequencia_entrega As Double, ByVal contas_atrasadas As Integer, ByVal listaLeitura As ArrayList, ByVal ParamAnorma As String, ByVal Anormalidade As String)

        Dim retorno As Integer = 0
        Dim servico = ""
        Dim parcelamento_descr As String = ""
        Dim parcelamento_valor As Decimal = 0.0
        Dim ListaFaturas As New ArrayList

        ' The filter applies only when both values are set. "Igual" keeps codes equal to
        ' Anormalidade, "Menor" keeps lower codes and "Maior" keeps higher ones. With "Maior" and
        ' 5, code 5 is skipped and 6 is kept, and any other ParamAnorma value keeps every
        ' connection.
        If ParamAnorma <> "" And Anormalidade <> "" Then

            retorno = BuscaAnormalidade(ano, mes, seqsistema)

            If ParamAnorma = "Igual" Then
                ' CInt runs outside the Try, so a non-numeric Anormalidade throws into the
                ' caller's Catch and ends the batch.
                If retorno <> CInt(Anormalidade) Then
                    Return ""
                End If
            End If

            If ParamAnorma = "Menor" Then
                If retorno >= CInt(Anormalidade) Then
                    Return ""
                End If
            End If

            If ParamAnorma = "Maior" Then
                If retorno <= CInt(Anormalidade) Then
                    Return ""
                End If
            End If

        End If

        ' A service description is looked up only when open service-order instalments fall due in
        ' this month.
        If BuscaServico(seqsistema, ano, mes) > 0 Then
            servico = BuscaServicoDescr(seqsistema, ano, mes)
        End If

        ' The instalment switch is read for the session's WkExercicio, not for ano.
        If VerificaParametrosFaturaAgua(WkExercicio) = "S" Then
            ListaFaturas = BuscaFaturaParcelamento(seqsistema, ano, mes)
            ' The list holds either nothing or exactly a description and a total, in that order.
            If ListaFaturas.Count > 0 Then
                parcelamento_descr = ListaFaturas(0)
                parcelamento_valor = ListaFaturas(1)
            End If
        End If

        Dim cm As New SqlCommand("", conn)
        Dim x As Integer = 0

        Try
            cm.CommandText = "INSERT INTO tb_impressao_agua(codigo_geracao,usuario,data_impressao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tipo_conta,sequencia_entrega,contas_atrasadas,servico,parcelamento_descr,parcelamento_valor)" & _
                                                    " values (@codigo_geracao,@usuario,@data_impressao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tipo_conta,@sequencia_entrega,@contas_atrasadas,@servico,@parcelamento_descr,@parcelamento_valor)"

            cm.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            ' data_impressao takes the local time at insert, and usuario takes the session's
            ' WkCodUsuario.
            cm.Parameters.Add("@data_impressao", SqlDbType.DateTime).Value = Now
            cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cm.Parameters.Add("@tipo_conta", SqlDbType.VarChar, 50).Value = tipo_conta
            cm.Parameters.Add("@sequencia_entrega", SqlDbType.BigInt).Value = sequencia_entrega
            cm.Parameters.Add("@contas_atrasadas", SqlDbType.BigInt).Value = contas_atrasadas
            cm.Parameters.Add("@servico", SqlDbType.VarChar, 155).Value = servico
            cm.Parameters.Add("@parcelamento_descr", SqlDbType.VarChar, 155).Value = parcelamento_descr
            cm.Parameters.Add("@parcelamento_valor", SqlDbType.Decimal).Value = parcelamento_valor

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cm.ExecuteNonQuery()

            conn.Close()

            ' The consumption update finds this row again by seqsistema and codigo_geracao, so it
            ' must run after the insert.
            Return GravarConsumo(listaLeitura, seqsistema, codigo_geracao)

        Catch ex As Exception
            Return ex
        End Try

    End Function

    ''' <summary>
    ''' Returns "S" when tb_parametros has a row for the year with parcelamento_fatura_agua set to
    ''' 'Sim', and "" when it has none or on error.
    ''' </summary>
    Public Function VerificaParametrosFaturaAgua(ByVal exercicio As Integer)

        Try

            Dim cm As New SqlCommand("", conn)
            Dim retorno As Integer = 0


            cm.CommandText = "Select count(*) from tb_parametros where exercicio = " & exercicio & " and parcelamento_fatura_agua = 'Sim'"
            cm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            retorno = cm.ExecuteScalar

            conn.Close()

            If retorno = 0 Then
                Return ""
            End If

            'Paramentros foram atendidos

            Return "S"

        Catch ex As Exception

            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Counts service-order instalments that are not deleted and fall due in this month for the
    ''' connection, or returns 0 on error.
    ''' </summary>
    Public Function BuscaServico(ByVal Cadastro As Double, ByVal ano As Integer, ByVal mes As Integer)
        Try
            Dim x As Integer = 0

            Dim cm As New SqlCommand("", conn)

            cm.CommandText = "Select count(*) from tb_agua_os_parcelas WHERE cadastro_ligacao = " & Cadastro & " and ano_vencimento = " & ano & " and mes_vencimento = " & mes & " and dtexclusao is null"
            cm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            x = cm.ExecuteScalar

            conn.Close()


            Return x
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Builds the service text from the first matching instalment row only. When WkCodFirma is 145
    ''' it uses the order's observacoes, and otherwise the tax description for WkExercicio. The text
    ''' is cut to 140 characters and " Parcela: p/q" is added; instalment 2 of 3 ends in " Parcela:
    ''' 2/3". Returns "" when nothing matches or on error.
    ''' </summary>
    Public Function BuscaServicoDescr(ByVal Cadastro As Double, ByVal ano As Integer, ByVal mes As Integer)
        Dim servico As String

        Try

            servico = ""
            Dim ds As New DataSet

            Dim da As New SqlDataAdapter("SELECT dbo.tb_agua_os.observacoes,tb_tributos.descricao, dbo.tb_agua_os_parcelas.parcela, dbo.tb_agua_os.qtd_parcela " & _
                                         "FROM dbo.tb_agua_os INNER JOIN dbo.tb_agua_os_parcelas ON dbo.tb_agua_os.id = dbo.tb_agua_os_parcelas.id_os " & _
                                         "INNER JOIN tb_tributos on tb_agua_os.codigo_servico=tb_tributos.tributo " & _
                                         "WHERE tb_tributos.sistema=1 and tb_tributos.exercicio=@exercicio and tb_agua_os_parcelas.cadastro_ligacao = @Cadastro  " & _
                                         "and tb_agua_os_parcelas.ano_vencimento = @ano and tb_agua_os_parcelas.mes_vencimento = @mes and tb_agua_os_parcelas.dtexclusao is null", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio

            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then


                Dim dtRow As DataRow = ds.Tables(0).Rows(0)

                If WkCodFirma = 145 Then

                    ' The 140-character cut leaves room for " Parcela: 12/12" within the
                    ' 155-character @servico parameter that Gravar uses.
                    If Not IsDBNull(dtRow.Item("observacoes")) Then servico = Mid(dtRow.Item("observacoes").ToString, 1, 140)

                Else
                    If Not IsDBNull(dtRow.Item("descricao")) Then servico = Mid(dtRow.Item("descricao").ToString, 1, 140)
                End If

                If Not IsDBNull(dtRow.Item("parcela")) Then servico += " Parcela: " & dtRow.Item("parcela").ToString & "/" & dtRow.Item("qtd_parcela").ToString

            End If


            Return servico

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Joins every live instalment agreement billed with this connection's month into one
    ''' description and a summed value. Rows (12, 3/10, 50) and (15, 1/4, 20) give "Parcelamento: 12
    ''' Parcela: 3/10 Parcelamento: 15 Parcela: 1/4 " and 70. No rows give an empty list.
    ''' </summary>
    Public Function BuscaFaturaParcelamento(ByVal Cadastro As Double, ByVal ano As Integer, ByVal mes As Integer)

        Try

            Dim parcelamento_descr As String = ""
            Dim parcelamento_valor As Decimal = 0.0
            Dim ListaFaturas As New ArrayList

            Dim ds As New DataSet

            Dim da As New SqlDataAdapter("SELECT id_parcelamento,parcela,total_parcela,valor " & _
                                         "from tb_agua_vinculo_parcelamento " & _
                                         "where dt_exclusao is null and cadastro=@cadastro and ano_vencimento=@ano and mes_vencimento=@mes", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)

            For Each dtRow As DataRow In ds.Tables(0).Rows

                parcelamento_descr += "Parcelamento: " & dtRow.Item("id_parcelamento").ToString & " Parcela: " & dtRow.Item("parcela").ToString & "/" & dtRow.Item("total_parcela").ToString & " "
                parcelamento_valor += dtRow.Item("valor")

            Next

            ' The pair is added only when at least one row was read, so callers can test Count >
            ' 0.
            If parcelamento_descr <> "" Then

                ListaFaturas.Add(parcelamento_descr)
                ListaFaturas.Add(parcelamento_valor)

            End If


            Return ListaFaturas

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Deletes every print row of this user in all runs. The deleted rows stop counting in
    ''' VerificaSegundaVia, so their connections no longer print as second copies.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cm As New SqlCommand("", conn)
        cm.CommandText = "delete from tb_impressao_agua WHERE usuario = " & id_usuario
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Returns the count of non-null due dates in live calculations for the month as text, such as
    ''' "0" or "1", which the batch methods use to decide whether to bill.
    ''' </summary>
    Public Function VerificaCalculo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim cm As New SqlCommand("", conn)
        Dim retorno As String = ""

        cm.CommandText = "Select count(vencimento) from tb_calculo_agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro & " and data_exclusao is null"
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        retorno = cm.ExecuteScalar

        conn.Close()

        Return retorno
    End Function

    ''' <summary>
    ''' Returns the due date of the live calculation as text in the current culture. The batch
    ''' methods call it only after VerificaCalculo found one.
    ''' </summary>
    Public Function VerificaVencimento(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim cm As New SqlCommand("", conn)
        Dim retorno As String = ""

        cm.CommandText = "Select vencimento from tb_calculo_agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro & " and data_exclusao is null"
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        retorno = cm.ExecuteScalar

        conn.Close()

        Return retorno
    End Function

    ''' <summary>
    ''' Counts every earlier print row for the connection and month, whatever the run or user, so
    ''' any earlier print makes the next one a second copy.
    ''' </summary>
    Public Function VerificaSegundaVia(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim cm As New SqlCommand("", conn)
        Dim retorno As Integer


        cm.CommandText = "Select count(*) from tb_impressao_agua WHERE ano = " & exercicio & " and mes = " & mes & " and seqsistema = " & cadastro
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        retorno = cm.ExecuteScalar

        conn.Close()

        Return retorno
    End Function

    ''' <summary>
    ''' Reads up to 13 earlier readings from months before the first day of the billing month and
    ''' labels each as month name, "/" and year. SET LANGUAGE Portuguese makes datename return
    ''' Portuguese month names. Billing month 3 keeps months 1 and 2 of the same year and every
    ''' month of earlier years.
    ''' </summary>
    Public Function BuscarImpressoesAnteriores(ByVal codigo_geracao As Integer, ByVal seqsistema As Double, ByVal mes As Integer, ByVal ano As Integer)

        Try

            Dim ds As New DataSet

            Dim sql As String = "SET LANGUAGE Portuguese SELECT TOP 13 datename(MONTH, CAST(CONVERT(datetime,CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE)) + '/' + CAST(tb_cadleitura_agua.exercicio AS VARCHAR (4)) AS descricao," & _
            "tb_cadleitura_agua.consumo FROM tb_cadleitura_agua WHERE cadastro=" & seqsistema & " AND CAST(CONVERT(datetime, CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE) " & _
            "< CAST(CONVERT(datetime,CONVERT(VARCHAR (10)," & ano & ") + '-' + CONVERT(VARCHAR (10)," & mes & ") + '-' + CONVERT (VARCHAR (10),1),101) AS DATE) " & _
            "ORDER BY exercicio DESC, mes DESC"

            Dim da As New SqlDataAdapter(sql, conn)


            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.CommandTimeout = 120

            da.Fill(ds)

            Dim Consumos As New ArrayList

            For Each dtRow As DataRow In ds.Tables(0).Rows
                ' Consumption is read as text and compared as a number, so readings of 0 are left
                ' out. The list alternates consumption and label, with at most 26 items.
                Dim consumo As String = dtRow.Item("consumo")
                Dim descricao As String = dtRow.Item("descricao")


                If consumo > 0 Then
                    Consumos.Add(consumo)
                    Consumos.Add(descricao)
                End If

            Next

            Return Consumos

        Catch ex As Exception

            ' A Nothing result makes GravarConsumo throw on Count inside its Try, so the run
            ' records the row without history and gets the error text.
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Copies the pairs onto the just-inserted row as valor1/descricao1, valor2/descricao2 and so
    ''' on. Pair k is read from list positions 2k-2 and 2k-1. Returns "" on success and the error
    ''' text on any failure.
    ''' </summary>
    Public Function GravarConsumo(ByVal listaLeitura As ArrayList, ByVal seqsistema As Double, ByVal codigo_geracao As Integer)
        Try


            Dim sql As String = ""
            Dim count As Integer = 1
            Dim countRecebidos As Integer = 0
            ' The list always holds whole pairs, so this is the exact number of pairs.
            Dim qtdLista As Integer = listaLeitura.Count / 2

            sql = "UPDATE tb_impressao_agua SET valor" & count & " = @valor" & count & ", descricao" & count & " = @descricao" & count

            count = 2

            ' Both loops stop at qtdLista or 12, the columns there are. With 13 pairs, valor1 to
            ' valor12 are written and the last pair is not.
            While count <= qtdLista And count <= 12

                sql += ", valor" & count & " = @valor" & count & ", descricao" & count & " = @descricao" & count

                count += 1

            End While

            ' If the same connection was recorded twice in one run, both of its rows receive the
            ' same history.
            sql += " WHERE seqsistema = @seqsistema AND codigo_geracao = @codigo_geracao"

            Dim cmConsumo As New SqlCommand(sql, conn)

            count = 1

            While count <= qtdLista And count <= 12

                cmConsumo.Parameters.Add("@valor" & count, SqlDbType.Int).Value = listaLeitura(countRecebidos)
                cmConsumo.Parameters.Add("@descricao" & count, SqlDbType.VarChar).Value = listaLeitura(countRecebidos + 1)
                count += 1
                countRecebidos += 2

            End While

            cmConsumo.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmConsumo.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmConsumo.ExecuteNonQuery()

            conn.Close()

            Return ""

        Catch ex As Exception
            Return "Erro de gravação no banco de dados"
        End Try
    End Function

End Class
