''' <summary>
''' Drives the debt-book (livro de dívida) parameter form and writes the book itself. It fills the
''' system combo and resets the form fields. BuscaDebitos counts the open instalments matching the
''' chosen filters, and NumeroLivro proposes the next book number. Gerar selects the same rows,
''' assigns each a sheet (folha) and inserts it through Gravar. ATUALIZAR_CADASTRO_FINANCEIRO copies
''' the book, sheet and inscription date back onto tb_cadastro_financeiro. Every method shares the
''' connection conn, opening it when closed and closing it after each command.
''' </summary>
Public Class dbLivroDividaParametro
    Public Sub AlimentaSistema()


        Try
            ' coluna12 joins code and description for display, e.g. codigo 3 with descricao "IPTU"
            ' shows as "3 - IPTU", while codigo stays the bound value.
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)

            Dim resultado As New DataSet
            adapter.Fill(resultado)
            FrmLivroDividaParametro.CmbSistema.DataSource = resultado.Tables(0).DefaultView
            FrmLivroDividaParametro.CmbSistema.DisplayMember = "coluna12"
            FrmLivroDividaParametro.CmbSistema.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Public Sub limpar()
        FrmLivroDividaParametro.CmbSistema.SelectedValue = -1
        ' The exercise field is reset to the global WkExercicio rather than blanked, and the
        ' inscription date to the current moment.
        FrmLivroDividaParametro.TxtExercicio.Text = WkExercicio
        FrmLivroDividaParametro.TxtObservacao.Text = ""
        FrmLivroDividaParametro.TxtDataInscricao.Value = Now
        FrmLivroDividaParametro.TxtCadastro.Text = ""
        FrmLivroDividaParametro.TxtAno.Text = ""
        FrmLivroDividaParametro.TxtMes.Text = ""
        FrmLivroDividaParametro.TxtParcela.Text = ""
        FrmLivroDividaParametro.TxtCodDivida.Text = ""
        FrmLivroDividaParametro.TxtCodSubDivida.Text = ""
    End Sub
    ''' <summary>
    ''' Stamps each financial row that appears in the given book and exercise with its livro, folha
    ''' and data_inscricao_divida. Once stamped, those rows no longer pass the
    ''' "data_inscricao_divida is null" filter used by Gerar and BuscaDebitos, and NumeroLivro
    ''' counts them.
    ''' </summary>
    Public Sub ATUALIZAR_CADASTRO_FINANCEIRO(exercicio As Integer, livro As Integer)

        Try
            Dim comando As New SqlClient.SqlCommand("", conn)

            ' Rows match on all seven keys (sistema, seqsistema, ano, mes, parcela, cddivida,
            ' cdsubdivida). Book entries with dt_exclusao set are ignored, so a deleted entry does
            ' not stamp its row.
            comando.CommandText = "UPDATE tb_cadastro_financeiro SET tb_cadastro_financeiro.livro_numero = tb_livro_divida.livro, tb_cadastro_financeiro.livro_folha = tb_livro_divida.folha,tb_cadastro_financeiro.data_inscricao_divida = tb_livro_divida.data_inscricao_divida FROM tb_cadastro_financeiro INNER JOIN tb_livro_divida ON tb_cadastro_financeiro.sistema = tb_livro_divida.sistema AND tb_cadastro_financeiro.seqsistema = tb_livro_divida.seqsistema AND tb_cadastro_financeiro.ano = tb_livro_divida.ano AND tb_cadastro_financeiro.mes = tb_livro_divida.mes AND tb_cadastro_financeiro.parcela = tb_livro_divida.parcela AND tb_cadastro_financeiro.cddivida = tb_livro_divida.cddivida AND tb_cadastro_financeiro.cdsubdivida = tb_livro_divida.cdsubdivida where tb_livro_divida.exercicio= " & exercicio & " and tb_livro_divida.livro= " & livro & " and tb_livro_divida.dt_exclusao is null"

            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            comando.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Selects the unpaid, not yet inscribed instalments for the filters and writes each one to
    ''' tb_livro_divida via Gravar. Parameters left as "" impose no filter. The string filters are
    ''' bound as numeric parameters, so non-numeric text fails when the query runs, and with no Try
    ''' here the exception reaches the caller.
    ''' </summary>
    Public Function Gerar(livro As Integer, exercicio As Integer, data_inscricao As Date, sistema As Integer, seqsistema As String, ano As String, mes As String, parcela As String, cddivida As String, cdsubdivida As String, observacao As String, tipo As String)
        Dim RESULTADO As String = ""

        Dim DTSLIVRO As New DataSet
        Dim SQL As String = ""

        ' parcela > 0 drops instalment zero. The two null checks keep only debts that are neither
        ' paid nor already inscribed.
        SQL = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor from tb_cadastro_financeiro where parcela > 0 and pagamento is null and data_inscricao_divida is null and sistema = @sistema"

        If seqsistema <> "" Then
            SQL &= " and seqsistema = @seqsistema"
        End If

        If ano <> "" Then
            SQL &= " and ano=@ano"
        End If

        If mes <> "" Then
            SQL &= " and mes=@mes"
        End If

        If parcela <> "" Then
            SQL &= " and parcela=@parcela"
        End If

        If cddivida <> "" Then
            SQL &= " and cddivida=@cddivida"
        End If

        If cdsubdivida <> "" Then
            SQL &= " and cdsubdivida=@cdsubdivida"
        End If

        ' Rows sharing a seqsistema come out consecutively, which the sheet grouping below depends
        ' on.
        SQL &= " order by sistema,seqsistema,ano,cddivida,cdsubdivida"

        Dim adapter As New SqlClient.SqlDataAdapter(SQL, conn)
        ' 120 seconds, since the selection can span a whole system.
        adapter.SelectCommand.CommandTimeout = 120
        adapter.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema

        If seqsistema <> "" Then
            adapter.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        If ano <> "" Then
            adapter.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        End If

        If mes <> "" Then
            adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        End If

        If parcela <> "" Then
            adapter.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        End If

        If cddivida <> "" Then
            adapter.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        End If

        If cdsubdivida <> "" Then
            adapter.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        End If

        adapter.Fill(DTSLIVRO)

        ' mesref counts the seqsistema groups placed on the current sheet. Each sheet takes 11
        ' groups: for groups A to L, A–K go to folha 1 and L starts folha 2.
        Dim folha As Integer = 1
        Dim mesref As Integer = 1
        Dim cod1 As String = ""
        Dim cod2 As String = ""

        For Each dr As DataRow In DTSLIVRO.Tables(0).Rows
            cod2 = dr("seqsistema")

            ' A row with the same seqsistema as the previous one stays on the current sheet
            ' without advancing the counter, so one sistema record is never split across sheets.
            If cod2 = cod1 Then
                RESULTADO = Gravar(exercicio, livro, folha, dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dr("vencimento"), dr("valor"), data_inscricao, observacao)
            Else
                ' A new group arriving when mesref has reached 12 moves to the next sheet and
                ' restarts the count. The write below then leaves mesref at 2.
                If mesref = 12 Then
                    folha += 1
                    mesref = 1
                End If

                RESULTADO = Gravar(exercicio, livro, folha, dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dr("vencimento"), dr("valor"), data_inscricao, observacao)
                mesref += 1
            End If

            cod1 = dr("seqsistema")
            ' Lets the form repaint and handle input between inserts during a long run.
            Application.DoEvents()

        Next

        ' The return is "" whatever Gravar returned; a failed insert is only reported by Gravar's
        ' own message box, and the loop goes on.
        Return ""
    End Function
    ''' <summary>
    ''' Inserts one book entry and returns "" on success or "Erro" after showing the exception
    ''' message. Any failure is caught here, so a caller iterating rows keeps going.
    ''' </summary>
    Public Function Gravar(exercicio As Integer, livro As Integer, folha As Integer, contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, vencimento As Date, valor As Decimal, data_inscricao_divida As Date, observacao As String)
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)

            comando.CommandTimeout = 120

            comando.CommandText = "insert into tb_livro_divida(exercicio,livro,folha,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,data_inscricao_divida,dt_geracao,usuario,observacao) values (@exercicio,@livro,@folha,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@data_inscricao_divida,@dt_geracao,@usuario,@observacao)"
            comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comando.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            comando.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            comando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            ' Precision 18, scale 2 for the monetary value.
            comando.Parameters.Add("@valor", SqlDbType.Decimal, 18, 2).Value = valor
            comando.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            ' Generation time comes from the local clock and the user from the global
            ' WkCodUsuario, not from the arguments.
            comando.Parameters.Add("@dt_geracao", SqlDbType.DateTime).Value = Now()
            comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            comando.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao

            comando.Connection = conn
            ' The shared connection is opened and closed around each insert, so a book of N rows
            ' opens it N times.
            If conn.State = ConnectionState.Closed Then conn.Open()
            comando.ExecuteNonQuery()
            conn.Close()
            comando = Nothing

            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Proposes the next book number for an exercise. It returns 1 when no row of that year has a
    ''' livro_numero, and otherwise the highest number plus one. Any error also yields 1.
    ''' </summary>
    Public Function NumeroLivro(exercicio As Integer)
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)
            ' The count check comes first because max over no numbered rows would return NULL.
            comando.CommandText = "Select count(*) from tb_cadastro_financeiro where ano = " & exercicio & " and not livro_numero is null"
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim total As Integer = comando.ExecuteScalar
            conn.Close()
            If total > 0 Then
                comando.CommandText = "Select max(livro_numero) from tb_cadastro_financeiro where ano = " & exercicio & ""
                comando.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' For example, if the highest livro_numero for the year is 4, this returns 5.
                Dim final As Integer = comando.ExecuteScalar + 1
                conn.Close()
                Return final
            Else
                Return 1
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 1
        End Try

    End Function
    ''' <summary>
    ''' Counts the rows that Gerar's selection would return for the same arguments, using the
    ''' identical base condition and optional filters.
    ''' </summary>
    Public Function BuscaDebitos(sistema As Integer, seqsistema As String, ano As String, mes As String, parcela As String, cddivida As String, cdsubdivida As String)
        Dim comando As New SqlClient.SqlCommand("", conn)
        Dim SQL As String = ""

        SQL = "Select count(*) from tb_cadastro_financeiro where parcela > 0 and pagamento is null and data_inscricao_divida is null and sistema=@sistema"

        If seqsistema <> "" Then
            SQL &= " and seqsistema=@seqsistema"
        End If

        If ano <> "" Then
            SQL &= " and ano=@ano"
        End If

        If mes <> "" Then
            SQL &= " and mes=@mes"
        End If

        If parcela <> "" Then
            SQL &= " and parcela=@parcela"
        End If

        If cddivida <> "" Then
            SQL &= " and cddivida=@cddivida"
        End If

        If cdsubdivida <> "" Then
            SQL &= " and cdsubdivida=@cdsubdivida"
        End If

        comando.CommandText = SQL
        comando.Connection = conn
        comando.CommandTimeout = 120
        comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema

        If seqsistema <> "" Then
            comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        If ano <> "" Then
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        End If

        If mes <> "" Then
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        End If

        If parcela <> "" Then
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        End If

        If cddivida <> "" Then
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        End If

        If cdsubdivida <> "" Then
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        End If

        ' There is no Try, so a query or conversion error propagates to the caller, and the
        ' connection is left open when ExecuteScalar throws.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim total As Integer = comando.ExecuteScalar
        conn.Close()

        Return total
    End Function
End Class
