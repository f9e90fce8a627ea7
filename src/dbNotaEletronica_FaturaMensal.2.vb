' Loads documents from the online MySQL database for a date range or a competence month, adds up
' their tax per taxpayer into the form's grid, and bills the rows the user leaves checked. Local
' SQL Server tables, reached through conn and CON, hold the taxpayer register, the collection
' types, the financial entries and the records of what was billed. The online tables, reached
' through conn_internet, hold the documents that get marked and the boletos table that receives
' each slip. The grid is the shared state: AlimentaGrid fills it, the select helpers and
' SomarValorGrid read its "seleciona" and "total" cells, and Fechamento walks it. The tipo codes
' "1" to "4" pick the document source in every query builder.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
''' <summary>
''' Every method works on FrmNotaEletronica_FaturaMensal's controls directly instead of taking them
''' as arguments.
''' </summary>
Public Class dbNotaEletronica_FaturaMensal

    ''' <summary>
    ''' Full reset. It clears the taxpayer, the dates, the collection type, the total and the grid,
    ''' while Limpar1 keeps the taxpayer and period filters.
    ''' </summary>
    Sub Limpar()
        FrmNotaEletronica_FaturaMensal.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_FaturaMensal.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_FaturaMensal.TxtVencimento.Value = Now
        FrmNotaEletronica_FaturaMensal.CmbArrecadacao.SelectedValue = -1
        FrmNotaEletronica_FaturaMensal.TxtDataIni.Value = Now
        FrmNotaEletronica_FaturaMensal.TxtDataFin.Value = Now
        FrmNotaEletronica_FaturaMensal.RaNao.Checked = True
        FrmNotaEletronica_FaturaMensal.TxtValorTotal.Text = "0,00"
        FrmNotaEletronica_FaturaMensal.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Partial reset. It clears only the chosen collection type, the total and the grid, so the
    ''' search filters stay as entered.
    ''' </summary>
    Sub Limpar1()
        FrmNotaEletronica_FaturaMensal.CmbArrecadacao.SelectedValue = -1
        FrmNotaEletronica_FaturaMensal.TxtValorTotal.Text = "0,00"
        FrmNotaEletronica_FaturaMensal.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tb_cadastro_fiscal row has this CPF/CNPJ and "" when at least one
    ''' does. Unlike the other register lookups here, the count ignores notaeletronica.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        Dim contador As Integer
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        contador = cmd.ExecuteScalar()
        conn.Close()

        If contador = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Binds the taxpayer combo to register rows with notaeletronica = 'Sim', sorted by
    ''' razaosocial, with cpfcnpj as SelectedValue. Exceptions are swallowed, so on failure the
    ''' combo keeps whatever binding it had.
    ''' </summary>
    Sub AlimentaCadastroFiscal()
        Try
            Dim da As New SqlDataAdapter
            da = New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_FaturaMensal.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_FaturaMensal.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_FaturaMensal.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns ConectaInternet's result when the "notaeletronica" row of tb_configuracao_web has
    ''' host, database, user and password filled. It returns one of two Portuguese messages when the
    ''' row is missing or incomplete, and "Erro" on any exception. Callers must compare the returned
    ''' text, since there is no success flag.
    ''' </summary>
    Function VerificaConexao()
        Dim host_name As String = ""
        Dim user_name As String = ""
        Dim password_name As String = ""
        Dim database_name As String = ""
        Dim port_name As String = ""
        Dim retorno_conexao As String = ""
        Try
            Dim ds As New DataSet
            Dim da1 As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da1.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da1.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                host_name = dr("host_name").ToString()
                database_name = dr("data_base").ToString()
                user_name = dr("usuario").ToString()
                port_name = dr("porta").ToString()
                ' The stored senha goes through Crypt first, and the emptiness test below checks
                ' the value Crypt returned.
                password_name = Crypt(dr("senha"))
                ' porta is not part of this test, so an empty port still reaches ConectaInternet.
                If host_name = "" Or database_name = "" Or user_name = "" Or password_name = "" Then
                    retorno_conexao = "Parâmetros de configuração inválido!"
                Else
                    retorno_conexao = ConectaInternet(host_name, user_name, password_name, database_name, port_name)
                End If

            Else

                retorno_conexao = "Configurar conexão com o banco de dados web"

            End If

            Return retorno_conexao
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Fills the grid with one row per taxpayer and its summed tax. Tipo "1" reads notas_emitidas
    ''' without a withheld value, outside the listed simplified regimes. "2" reads escrituracao as
    ''' TOMADOR with retained items, optionally for one codigonf, and "3" reads it as PRESTADOR with
    ''' unretained items. "4" reads declaracao_servicos by competence month and year. Every source
    ''' drops StatusNF '1' and '3'. Fechamento sets '3', so billed documents drop out of the next
    ''' search.
    ''' </summary>
    Sub AlimentaGrid(ByVal cpfcnpj As String, ByVal datainicial As Date, ByVal datafinal As Date, ByVal tipo As String, ByVal mes As String, ByVal ano As String, ByVal nrnota As String)
        Try
            Dim ds As New DataSet
            Dim Lsql As String = ""

            If tipo = "1" Then

                Lsql = "Select notas_emitidas.cpfcnpj,cadfiscal.razaosocial,sum(notas_emitidas.VALORISSQN) as total from notas_emitidas inner join cadfiscal on notas_emitidas.cpfcnpj = cadfiscal.cpfcnpj where notas_emitidas.statusnf <> '3' and notas_emitidas.statusnf <> '1' and notas_emitidas.valorretido = 0 and cadfiscal.regime <> 'SIMPLES NACIONAL' and cadfiscal.regime <> 'SOCIEDADE SIMPLES' AND cadfiscal.regime <> 'MEI' AND cadfiscal.regime <> 'FIXO ANUAL' and date(notas_emitidas.dataemissao) BETWEEN @dataini AND @datafin  and (cadfiscal.optantesimples is null or cadfiscal.optantesimples = 'N' OR cadfiscal.optantesimples = '')"

                ' An empty cpfcnpj lists every matching taxpayer; a filled one narrows the result
                ' to that taxpayer only.
                If cpfcnpj <> "" Then
                    Lsql = Lsql & " and notas_emitidas.cpfcnpj = @cpfcnpj"
                End If

                Lsql = Lsql & " group by notas_emitidas.cpfcnpj"

            End If

            If tipo = "2" Then
                Lsql = "select escrituracao.cpfcnpjtomador as cpfcnpj,cadfiscal.razaosocial,sum(escrituracao_itens.valoriss) as total from escrituracao,escrituracao_itens,cadfiscal where escrituracao.numerocontrole = escrituracao_itens.numerocontrole and escrituracao.cpfcnpjtomador = cadfiscal.cpfcnpj and escrituracao_itens.retido = 'SIM' and escrituracao.tipoescrituracao = 'TOMADOR' and escrituracao.StatusNF <> '3' AND escrituracao.StatusNF <> '1' and date(escrituracao.dataemissao) BETWEEN @dataini AND @datafin"

                If cpfcnpj <> "" Then
                    Lsql = Lsql & " and escrituracao.cpfcnpjtomador = @cpfcnpj"
                End If

                If nrnota <> "" Then
                    Lsql = Lsql & " and escrituracao.codigonf = @nrnota"
                End If

                Lsql = Lsql & " group by escrituracao.cpfcnpjtomador"

            End If

            If tipo = "3" Then
                Lsql = "select escrituracao.cpfcnpjtomador as cpfcnpj,cadfiscal.razaosocial,sum(escrituracao_itens.valoriss) as total from escrituracao,escrituracao_itens,cadfiscal where escrituracao.numerocontrole = escrituracao_itens.numerocontrole and escrituracao.cpfcnpjtomador = cadfiscal.cpfcnpj and escrituracao_itens.retido = 'NÃO' and escrituracao.tipoescrituracao = 'PRESTADOR' and escrituracao.StatusNF <> '3' AND escrituracao.StatusNF <> '1' and date(escrituracao.dataemissao) BETWEEN @dataini AND @datafin"

                If cpfcnpj <> "" Then
                    Lsql = Lsql & " and escrituracao.cpfcnpjtomador = @cpfcnpj"
                End If

                Lsql = Lsql & " group by escrituracao.cpfcnpjtomador"

            End If

            If tipo = "4" Then
                Lsql = "select declaracao_servicos.cpfcnpj,cadfiscal.razaosocial,sum(itens_declaracao.issservico) as total from declaracao_servicos,itens_declaracao,cadfiscal where declaracao_servicos.numerocontrole = itens_declaracao.numerocontrole and declaracao_servicos.cpfcnpj = cadfiscal.cpfcnpj and declaracao_servicos.StatusNF <> '3' AND declaracao_servicos.StatusNF <> '1' and declaracao_servicos.mes_competencia = @mes AND declaracao_servicos.ano_competencia = @ano"

                If cpfcnpj <> "" Then
                    Lsql = Lsql & " and declaracao_servicos.cpfcnpj = @cpfcnpj"
                End If

                Lsql = Lsql & " group by declaracao_servicos.cpfcnpj"

            End If


            ' A tipo outside "1" to "4" leaves Lsql empty. The Fill below then throws, and the
            ' catch clears the grid and shows the message.
            Dim da1 As New MySqlDataAdapter(Lsql, conn_internet)

            If cpfcnpj <> "" Then
                da1.SelectCommand.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
            End If

            If tipo = "2" And nrnota <> "" Then
                da1.SelectCommand.Parameters.Add("@nrnota", MySqlDbType.VarChar).Value = nrnota
            End If

            ' Which pair gets bound depends on mes and ano, not on tipo. Tipo "4" needs both
            ' filled, and tipos "1" to "3" need them empty. Otherwise the query's @mes/@ano or
            ' @dataini/@datafin placeholders stay unbound and the Fill fails into the catch.
            If mes <> "" And ano <> "" Then
                da1.SelectCommand.Parameters.Add("mes", MySqlDbType.Int32).Value = mes
                da1.SelectCommand.Parameters.Add("ano", MySqlDbType.Int32).Value = ano
            Else
                da1.SelectCommand.Parameters.Add("dataini", MySqlDbType.Date).Value = datainicial
                da1.SelectCommand.Parameters.Add("datafin", MySqlDbType.Date).Value = datafinal
            End If

            da1.Fill(ds)

            Dim textColumn As DataGridViewTextBoxCell

            Dim CheckColumn As DataGridViewCheckBoxCell
            Dim linha As DataGridViewRow

            ' Cleared here after Fill succeeds; a failed query clears the rows in the handler
            ' below.
            FrmNotaEletronica_FaturaMensal.GridItens.Rows.Clear()

            ' Cells are added by position: checkbox, cpfcnpj, razaosocial, total. The grid's
            ' columns must keep that order for the named lookups "seleciona", "cpfcnpj" and
            ' "total" elsewhere to reach the right cells. Every new row starts checked.
            For Each dr As DataRow In ds.Tables(0).Rows
                linha = New DataGridViewRow
                CheckColumn = New DataGridViewCheckBoxCell
                CheckColumn.Value = True
                linha.Cells.Add(CheckColumn)

                textColumn = New DataGridViewTextBoxCell
                textColumn.Value = dr("cpfcnpj").ToString()
                linha.Cells.Add(textColumn)

                textColumn = New DataGridViewTextBoxCell
                textColumn.Value = dr("razaosocial").ToString()
                linha.Cells.Add(textColumn)

                textColumn = New DataGridViewTextBoxCell
                ' The total is stored as text. SomarValorGrid and Fechamento convert it back
                ' implicitly, so its decimal format follows the current culture.
                textColumn.Value = dr("total").ToString()
                linha.Cells.Add(textColumn)

                FrmNotaEletronica_FaturaMensal.GridItens.Rows.Add(linha)
                linha = Nothing

            Next

        Catch ex As Exception
            ' On a failed query the grid is left empty rather than showing the previous search,
            ' and the message goes to the user.
            FrmNotaEletronica_FaturaMensal.GridItens.Rows.Clear()
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Checks every row without recomputing the displayed total.
    ''' </summary>
    Sub MarcarTodos()
        For Each linha As DataGridViewRow In FrmNotaEletronica_FaturaMensal.GridItens.Rows
            linha.Cells("seleciona").Value = True
        Next
    End Sub

    Sub DesmarcarTodos()
        For Each linha As DataGridViewRow In FrmNotaEletronica_FaturaMensal.GridItens.Rows
            linha.Cells("seleciona").Value = False
        Next
    End Sub


    ''' <summary>
    ''' Binds the collection-type combo to types whose inativo is NULL or 'N', joined with their
    ''' bank and shown as "banco - descricao - tipo". The selected id is what Fechamento later
    ''' receives as WIdTipoArrecadacao. Errors are swallowed and the combo stays as it was.
    ''' </summary>
    Sub AlimentaTipoArrecadacao()
        Try
            Dim da As New SqlDataAdapter
            da = New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where tb_tipo_arrecadacao.inativo is null or tb_tipo_arrecadacao.inativo = 'N' order by tb_cadbanc.descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_FaturaMensal.CmbArrecadacao.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_FaturaMensal.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmNotaEletronica_FaturaMensal.CmbArrecadacao.ValueMember = "id"

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sums the "total" cell of checked rows. For example, checked totals 100,50 and 20 plus a
    ''' third, unchecked row give 120,50. A conversion error is swallowed, and the previous
    ''' displayed total remains.
    ''' </summary>
    Sub SomarValorGrid()
        Try
            Dim total As Decimal = 0

            For Each linha As DataGridViewRow In FrmNotaEletronica_FaturaMensal.GridItens.Rows

                If linha.Cells("seleciona").Value = True Then
                    total = total + linha.Cells("total").Value
                End If
            Next

            ' FormatNumber follows the current culture with two decimals, the same shape as the
            ' "0,00" text that Limpar writes.
            FrmNotaEletronica_FaturaMensal.TxtValorTotal.Text = FormatNumber(total, 2)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Records every document of one taxpayer that Fechamento is about to bill. It must run before
    ''' the StatusNF update there, because its query skips StatusNF '3' and would find nothing
    ''' afterwards. The filters match that update for the same tipo, so the recorded set is the set
    ''' that gets marked. Returns "Erro" on any exception or failed insert; Fechamento stops on it.
    ''' </summary>
    Function GravaNotasFaturadas(ByVal Tipo As String, ByVal Nrnota As String, ByVal mes As String, ByVal ano As String, ByVal WDataini As Date, ByVal WDataFin As Date, ByVal cpfcnpj As String, ByVal nosso_numero As Double)
        Try
            Dim ds As New DataSet
            Dim Lsql As String = ""

            If Tipo = "1" Then

                Lsql = "Select notas_emitidas.cpfcnpj,numerocontrole,codigonf from notas_emitidas where notas_emitidas.statusnf <> '3' and notas_emitidas.statusnf <> '1' and notas_emitidas.valorretido = 0 and date(notas_emitidas.dataemissao) BETWEEN @dataini AND @datafin"

                If cpfcnpj <> "" Then
                    Lsql = Lsql & " and notas_emitidas.cpfcnpj = @cpfcnpj"
                End If

            End If

            If Tipo = "2" Then
                Lsql = "select escrituracao.cpfcnpjtomador as cpfcnpj,numerocontrole,codigonf from escrituracao where escrituracao.tipoescrituracao = 'TOMADOR' and escrituracao.StatusNF <> '3' AND escrituracao.StatusNF <> '1' and date(escrituracao.dataemissao) BETWEEN @dataini AND @datafin"

                If cpfcnpj <> "" Then
                    Lsql = Lsql & " and escrituracao.cpfcnpjtomador = @cpfcnpj"
                End If

                If Nrnota <> "" Then
                    Lsql = Lsql & " and escrituracao.codigonf = @nrnota"
                End If

            End If

            If Tipo = "3" Then
                Lsql = "select escrituracao.cpfcnpjtomador as cpfcnpj,numerocontrole,codigonf from escrituracao where escrituracao.tipoescrituracao = 'PRESTADOR' and escrituracao.StatusNF <> '3' AND escrituracao.StatusNF <> '1' and date(escrituracao.dataemissao) BETWEEN @dataini AND @datafin"

                If cpfcnpj <> "" Then
                    Lsql = Lsql & " and escrituracao.cpfcnpjtomador = @cpfcnpj"
                End If

            End If

            If Tipo = "4" Then
                ' The competence query returns no codigonf, which is why the loop below handles
                ' tipo "4" on its own branch.
                Lsql = "select declaracao_servicos.cpfcnpj,numerocontrole from declaracao_servicos where declaracao_servicos.StatusNF <> '3' AND declaracao_servicos.StatusNF <> '1' and declaracao_servicos.mes_competencia = @mes AND declaracao_servicos.ano_competencia = @ano"

                If cpfcnpj <> "" Then
                    Lsql = Lsql & " and declaracao_servicos.cpfcnpj = @cpfcnpj"
                End If

            End If

            Dim da1 As New MySqlDataAdapter(Lsql, conn_internet)

            If cpfcnpj <> "" Then
                da1.SelectCommand.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
            End If

            If Tipo = "2" And Nrnota <> "" Then
                da1.SelectCommand.Parameters.Add("@nrnota", MySqlDbType.VarChar).Value = Nrnota
            End If

            If mes <> "" And ano <> "" Then
                da1.SelectCommand.Parameters.Add("mes", MySqlDbType.Int32).Value = mes
                da1.SelectCommand.Parameters.Add("ano", MySqlDbType.Int32).Value = ano
            Else
                da1.SelectCommand.Parameters.Add("dataini", MySqlDbType.Date).Value = WDataini
                da1.SelectCommand.Parameters.Add("datafin", MySqlDbType.Date).Value = WDataFin
            End If

            da1.Fill(ds)

            ' Each document found becomes one tb_notaeletronica_notas_faturadas row carrying the
            ' slip's nosso_numero, so the slip can be traced back to its documents. The first
            ' failed insert stops the loop, and rows already inserted stay.
            For Each dr As DataRow In ds.Tables(0).Rows

                If Tipo <> "4" Then

                    ' codigonf and numerocontrole arrive as text and are converted to GravaNotas'
                    ' Double parameters. A non-numeric value throws here and the catch returns
                    ' "Erro".
                    If GravaNotas(Tipo, WDataini, WDataFin, cpfcnpj, dr("codigonf").ToString(), dr("numerocontrole").ToString(), nosso_numero) = "Erro" Then Return "Erro"
                Else
                    ' Competence documents have no period or note number, so they are recorded
                    ' with the current time as both dates and nota 0.
                    If GravaNotas(Tipo, Now, Now, cpfcnpj, 0, dr("numerocontrole").ToString(), nosso_numero) = "Erro" Then Return "Erro"
                End If

            Next

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Inserts one billed-document record, stamped with the current time as data_geracao. Returns
    ''' "" on success and "Erro" on any failure; the exception itself is discarded.
    ''' </summary>
    Function GravaNotas(ByVal tipo As String, ByVal data_inicial As Date, ByVal data_final As Date, ByVal cpfcnpj As String, ByVal nota As Double, ByVal numero_controle As Double, ByVal nossonumero As Double)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        Dim contador As Integer = 0

        Try

            cmd.CommandText = "INSERT INTO tb_notaeletronica_notas_faturadas(tipo,data_inicial,data_final,cpfcnpj,nota,numero_controle,nosso_numero,data_geracao) values (@tipo,@data_inicial,@data_final,@cpfcnpj,@nota,@numero_controle,@nosso_numero,@data_geracao)"
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            cmd.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd.Parameters.Add("@nota", SqlDbType.BigInt).Value = nota
            cmd.Parameters.Add("@numero_controle", SqlDbType.BigInt).Value = numero_controle
            cmd.Parameters.Add("@nosso_numero", SqlDbType.BigInt).Value = nossonumero
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Returns the observacao text of the exemption with this code under the given system code, or
    ''' "" when that column is NULL. Any failure returns 0, including no matching row, because
    ''' Rows(0) then throws. Fechamento only looks at the result's first character.
    ''' </summary>
    Function BuscaIsencao(ByVal codigo_isencao As Integer, ByVal cod_sistema As Integer)
        Dim observacao As String = ""
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@cod_sistema", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo_isencao
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("observacao")) Then observacao = dr("observacao")
            Return observacao
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Bills every checked grid row. The amount is the row total plus the optional fee. The
    ''' taxpayer's two local ids are looked up, and type "1" rows may be skipped for exemption or
    ''' regime. When both ids exist, it writes financial entries, records and marks the documents,
    ''' builds the slip for the chosen collection type, and stores it online and locally. "Erro"
    ''' aborts the run, but taxpayers already processed keep everything written for them.
    ''' </summary>
    Function Fechamento(ByVal WDataIni As Date, ByVal WDataFin As Date, ByVal WVencimento As Date, ByVal WExpediente As Boolean, ByVal WIdTipoArrecadacao As Integer, ByVal wtipo As String, ByVal mes As String, ByVal ano As String, ByVal nrnota As String)
        Dim dbgeral As New dbGeral
        Dim dbBrasilS As New dbBarraBBSemRegistro
        Dim dbCaixaSR As New dbBarraCaixaFederalSR
        Dim dbCaixa As New dbBarraCaixaFederalRG
        Dim db33SR As New dbBarra033SemRegistro
        Dim db237SR As New dbBarra237SemRegistro
        Dim dbRecolhimento As New dbArrecadacao
        Dim db33_240 As New dbBarra033_240
        Dim db33_240REG As New dbBarra033_240REG

        Dim WTipoNome As String = ""
        Dim arraydados As New ArrayList
        Dim cadastro As Integer = 0
        Dim cadastro1 As Double = 0

        Dim nosso_numero As Integer = 0

        Dim total_arrecadacao As Decimal = 0
        Dim WCPF_CNPJ As String = ""

        Dim valor_expediente As Decimal = 0
        Dim parcela As Integer = 0
        Dim tipobanco As String = ""
        Dim tipoarrecadacao As String = ""
        Dim convenio As String = ""
        Dim carteira As String = ""
        Dim agencia As String = ""
        Dim conta As String = ""
        Dim codigocedente As String = ""
        Dim nossonumero As String = ""
        Dim linhadigitavel As String = ""
        Dim codigobarra As String = ""

        Dim codigo_isencao As Integer = 0

        Dim observacao As String = ""
        Dim pagamento As String = ""
        Dim segmento As String = ""

        Try

            ' The fee is read once per run and added to each billed taxpayer. When WExpediente is
            ' False it stays 0 and no sequence-99 entry is written.
            If WExpediente = True Then
                valor_expediente = BuscaValorExpediente()
            End If

            For Each linha As DataGridViewRow In FrmNotaEletronica_FaturaMensal.GridItens.Rows

                If linha.Cells("seleciona").Value = True Then

                    ' For example, a grid total of 150,00 with a fee of 5,00 gives 155,00. The
                    ' main entry and the slip carry 155,00, while the sequence lines below split
                    ' it into 150,00 (seq 1) and 5,00 (seq 99).
                    total_arrecadacao = linha.Cells("total").Value + valor_expediente

                    WCPF_CNPJ = linha.Cells("cpfcnpj").Value
                    cadastro = BuscaContribuinte(WCPF_CNPJ)
                    cadastro1 = BuscaCadastro(WCPF_CNPJ)

                    If wtipo = "1" Then

                        codigo_isencao = BuscaTipoIsencao(WCPF_CNPJ)

                        If codigo_isencao > 0 Then

                            ' Texts starting with "0", "1" or "2" skip the taxpayer.
                            ' BuscaIsencao's failure value 0 becomes "0" in this String, so a
                            ' failed or missing exemption lookup also skips.
                            observacao = BuscaIsencao(codigo_isencao, 3)

                            If Mid(observacao, 1, 1) = "1" Then

                                GoTo proximo

                            ElseIf Mid(observacao, 1, 1) = "2" Then

                                GoTo proximo

                            ElseIf Mid(observacao, 1, 1) = "0" Then

                                GoTo proximo

                            End If

                        End If

                        ' "N" comes back for MEI, SIMPLES NACIONAL or optante_simples 'S'. Both
                        ' this check and the exemption check apply to type "1" only.
                        If BuscaSimplesMEI(WCPF_CNPJ) = "N" Then
                            GoTo proximo
                        End If

                    End If

                    ' Each lookup yields 0 when the register row is missing or the query fails.
                    ' Such taxpayers only get the message in the Else branch, and the loop moves
                    ' on.
                    If cadastro <> 0 And cadastro1 <> 0 Then

                        ' One new number per billed taxpayer. It is reused as the financial key,
                        ' the document records' nosso_numero, the online numerodoc and
                        ' nossonumero, the local slip record and the print-control entry.
                        nosso_numero = dbgeral.BuscaNossoNumero()

                        ' The installment is the next one after the highest already stored for
                        ' this register id in the due date's year and month.
                        parcela = BuscaParcela(cadastro1, Year(WVencimento), Month(WVencimento))

                        ' With a zero or negative amount no financial entry is written, yet the
                        ' documents are still recorded and marked and a slip is still produced.
                        If total_arrecadacao > 0 Then

                            dbgeral.GravarFinanceiro(cadastro, 8, cadastro1, Year(WVencimento), Month(WVencimento), parcela, 0, 0, total_arrecadacao, WVencimento, nosso_numero)
                            dbgeral.GravarFinanceiroSeq(8, cadastro1, Year(WVencimento), Month(WVencimento), parcela, 0, 0, 1, linha.Cells("total").Value, WVencimento)

                            If valor_expediente <> 0 Then
                                dbgeral.GravarFinanceiroSeq(8, cadastro1, Year(WVencimento), Month(WVencimento), parcela, 0, 0, 99, valor_expediente, WVencimento)
                            End If


                        End If

                        If GravaNotasFaturadas(wtipo, nrnota, mes, ano, WDataIni, WDataFin, WCPF_CNPJ, nosso_numero) = "Erro" Then Return "Erro"

                        Dim cmd As MySqlCommand = New MySqlCommand("", conn_internet)

                        If wtipo = "1" Then
                            cmd.CommandText = "Update notas_emitidas set StatusNF = '3' where cpfcnpj = @cpfcnpj and statusnf <> '3' and statusnf <> '1' and valorretido = 0 and date(dataemissao) BETWEEN @dataini AND @datafin"
                        End If

                        If wtipo = "2" And nrnota = "" Then
                            cmd.CommandText = "Update escrituracao set StatusNF = '3' where cpfcnpjtomador = @cpfcnpj and statusnf <> '3' and statusnf <> '1' and tipoescrituracao = 'TOMADOR' and date(dataemissao) BETWEEN @dataini AND @datafin"
                        End If

                        If wtipo = "2" And nrnota <> "" Then
                            cmd.CommandText = "Update escrituracao set StatusNF = '3' where cpfcnpjtomador = @cpfcnpj and statusnf <> '3' and statusnf <> '1' and tipoescrituracao = 'TOMADOR' and date(dataemissao) BETWEEN @dataini AND @datafin and codigonf = @nrnota"
                        End If

                        If wtipo = "3" Then
                            cmd.CommandText = "Update escrituracao set StatusNF = '3' where cpfcnpjtomador = @cpfcnpj and statusnf <> '3' and statusnf <> '1'  and tipoescrituracao = 'PRESTADOR' and date(dataemissao) BETWEEN @dataini AND @datafin"
                        End If

                        If wtipo = "4" Then
                            cmd.CommandText = "Update declaracao_servicos set StatusNF = '3' where cpfcnpj = @cpfcnpj and statusnf <> '3' and statusnf <> '1' and declaracao_servicos.mes_competencia = @mes AND declaracao_servicos.ano_competencia = @ano"
                        End If


                        cmd.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = WCPF_CNPJ

                        If wtipo = "2" And nrnota <> "" Then
                            cmd.Parameters.Add("@nrnota", MySqlDbType.VarChar).Value = nrnota
                        End If

                        ' Same binding rule as AlimentaGrid: filled mes and ano bind the
                        ' competence pair, otherwise the dates are bound.
                        If mes <> "" And ano <> "" Then
                            cmd.Parameters.Add("mes", MySqlDbType.Int32).Value = mes
                            cmd.Parameters.Add("ano", MySqlDbType.Int32).Value = ano
                        Else
                            cmd.Parameters.Add("dataini", MySqlDbType.Date).Value = WDataIni
                            cmd.Parameters.Add("datafin", MySqlDbType.Date).Value = WDataFin
                        End If

                        cmd.Connection = conn_internet
                        conn_internet.Open()
                        cmd.ExecuteNonQuery()
                        conn_internet.Close()

                        Dim ds1 As New DataSet
                        ' The collection type is reloaded for each taxpayer. An id with no row
                        ' makes Rows(0) throw, and the outer catch returns "Erro".
                        Dim da1 As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & WIdTipoArrecadacao & "", conn)
                        da1.Fill(ds1)
                        Dim dr1 As DataRow = ds1.Tables(0).Rows(0)
                        tipobanco = dr1("banc").ToString()
                        tipoarrecadacao = dr1("tipo").ToString()
                        convenio = dr1("convenio_cedente").ToString()
                        ' Only the first two characters of carteira are kept; the Caixa 240 branch
                        ' compares exactly these two against "RG".
                        carteira = Mid(dr1("carteira").ToString(), 1, 2)
                        agencia = dr1("agencia").ToString()
                        conta = dr1("conta").ToString()
                        pagamento = dr1("recebe_aposvencto").ToString()
                        segmento = dr1("segmento").ToString()

                        ' Branches match the bank code and the tipo text exactly. The slip fields
                        ' are not cleared between rows, so when no branch matches, the values
                        ' built for an earlier row remain.
                        If tipobanco = "001" And (tipoarrecadacao = "Cobrança Sem Registro" Or tipoarrecadacao = "Cob. Simples Com Registro 17/19") Then

                            arraydados = dbBrasilS.GerarBoleto(nosso_numero, total_arrecadacao, CStr(WVencimento), convenio, carteira)
                            nossonumero = nosso_numero
                            ' For example, nosso_numero 1234 becomes "0000001234", and the
                            ' convenio is then placed in front of it.
                            nossonumero = nossonumero.PadLeft(10, "0")
                            nossonumero = convenio & nossonumero
                            codigocedente = agencia & " / " & convenio
                            codigobarra = arraydados(0).ToString()
                            linhadigitavel = arraydados(1).ToString()

                        End If

                        If tipobanco = "237" And tipoarrecadacao = "Cobrança Sem Registro" Then

                            arraydados = db237SR.GerarBoleto(nosso_numero, total_arrecadacao, CStr(WVencimento), convenio, carteira, agencia, "Cobrança Sem Registro", "")
                            nossonumero = nosso_numero
                            nossonumero = nossonumero.PadLeft(11, "0")
                            ' For example, carteira "09" and number 1234 give "09 / 00000001234-"
                            ' followed by the third element GerarBoleto returned.
                            nossonumero = carteira & " / " & nossonumero & "-" & arraydados(2).ToString()
                            codigocedente = agencia & " / " & convenio
                            codigobarra = arraydados(0).ToString()
                            linhadigitavel = arraydados(1).ToString()

                        End If

                        If tipobanco = "033" And tipoarrecadacao = "Cobrança Sem Registro" Then

                            arraydados = db33SR.GerarBoleto(nosso_numero, total_arrecadacao, CStr(WVencimento), agencia, convenio, carteira)
                            nossonumero = nosso_numero
                            ' The plain number is followed by a space and the third element
                            ' returned by GerarBoleto.
                            nossonumero = nossonumero & " " & arraydados(2).ToString()
                            codigocedente = agencia & " / " & convenio
                            codigobarra = arraydados(0).ToString()
                            linhadigitavel = arraydados(1).ToString()

                        End If

                        If tipobanco = "033" And (tipoarrecadacao = "Cobrança 240 Posições" Or tipoarrecadacao = "Cob. Reg. 240 Posições Santander") Then

                            If tipoarrecadacao = "Cobrança 240 Posições" Then
                                arraydados = db33_240.GERARBOLETO(agencia, convenio, nosso_numero, total_arrecadacao, WVencimento)
                            End If

                            If tipoarrecadacao = "Cob. Reg. 240 Posições Santander" Then
                                arraydados = db33_240REG.GERARBOLETO(agencia, convenio, nosso_numero, total_arrecadacao, WVencimento)
                            End If

                            nossonumero = nosso_numero
                            nossonumero = nossonumero & " " & arraydados(2).ToString()
                            codigocedente = agencia & " / " & convenio
                            codigobarra = arraydados(0).ToString()
                            linhadigitavel = arraydados(1).ToString()

                        End If

                        If tipobanco = "104" And tipoarrecadacao = "Cobrança Sem Registro" Then

                            arraydados = dbCaixaSR.MontarBarra(agencia, convenio, nosso_numero, total_arrecadacao, WVencimento)
                            ' Here the displayed number is the third element from MontarBarra, not
                            ' built from nosso_numero.
                            nossonumero = arraydados(2).ToString()
                            ' For example, convenio "1234567" gives the agency, "/", then
                            ' "123456-7".
                            codigocedente = agencia & "/" & Mid(convenio, 1, 6) & "-" & Mid(convenio, 7, 1)
                            codigobarra = arraydados(0).ToString()
                            linhadigitavel = arraydados(1).ToString()

                        End If

                        If tipobanco = "104" And tipoarrecadacao = "Cobrança 240 Posições" And carteira = "RG" Then

                            arraydados = dbCaixa.MontarBarra(agencia, convenio, nosso_numero, total_arrecadacao, WVencimento)
                            nossonumero = arraydados(2).ToString()
                            codigocedente = agencia & "/" & Mid(convenio, 1, 6) & "-" & Mid(convenio, 7, 1)
                            codigobarra = arraydados(0).ToString()
                            linhadigitavel = arraydados(1).ToString()

                        End If

                        ' Chosen by tipo alone, whatever the bank. The typed line is derived from
                        ' the barcode that GERACODIGODEBARRA builds.
                        If tipoarrecadacao = "Arrecadação" Then

                            codigobarra = dbRecolhimento.GERACODIGODEBARRA(convenio, total_arrecadacao, nosso_numero, WVencimento, 1, pagamento, segmento)
                            linhadigitavel = dbRecolhimento.LinhaDigitavel(codigobarra)
                            nossonumero = nosso_numero
                            nossonumero = nossonumero
                            codigocedente = agencia & " / " & convenio

                        End If

                        ' With wkCodBarInativo at "Sim" the slip is still stored, but with an
                        ' empty barcode and typed line, and the slices below then all come out
                        ' empty.
                        If wkCodBarInativo = "Sim" Then
                            codigobarra = ""
                            linhadigitavel = ""
                        End If

                        Dim cmd2 As MySqlCommand = New MySqlCommand("", conn_internet)
                        cmd2.CommandText = "Insert into boletos(numerodoc,datageracao,cpfcnpj,valortotal,datavencto,banco,descricao,processamento,nossonumero,dvnossonumero,codigocedente,linhadigitavel,barracompensacao,nossonumero1,parcela,codigobarra,codigob1,verific1,codigob2,verific2,codigob3,verific3,codigob4,verific4) values (@numerodoc,@datageracao,@cpfcnpj,@valortotal,@datavencto,@banco,@descricao,@processamento,@nossonumero,@dvnossonumero,@codigocedente,@linhadigitavel,@barracompensacao,@nossonumero1,@parcela,@codigobarra,@codigob1,@verific1,@codigob2,@verific2,@codigob3,@verific3,@codigob4,@verific4)"

                        cmd2.Parameters.Add("@numerodoc", MySqlDbType.Int32).Value = nosso_numero

                        cmd2.Parameters.Add("@datageracao", MySqlDbType.DateTime).Value = Now

                        cmd2.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = WCPF_CNPJ

                        cmd2.Parameters.Add("@valortotal", MySqlDbType.Decimal).Value = total_arrecadacao

                        cmd2.Parameters.Add("@datavencto", MySqlDbType.DateTime).Value = WVencimento

                        cmd2.Parameters.Add("@banco", MySqlDbType.Int32).Value = tipobanco

                        If wtipo = "1" Then
                            WTipoNome = "Notas Emitidas"
                        End If

                        If wtipo = "2" Then
                            WTipoNome = "Serv. Tomados"
                        End If

                        If wtipo = "3" Then
                            WTipoNome = "Serv. Prestados"
                        End If

                        If wtipo = "4" Then
                            WTipoNome = "Serv. Declarados"
                        End If

                        ' Type "4" describes the competence using the form's txtmes and TxtAno
                        ' text. The other types quote the period from the date pickers' text, so
                        ' the description shows what the form displays, not the mes, ano or date
                        ' arguments.
                        If wtipo = "4" Then

                            cmd2.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = "referente à " & WTipoNome & " competência: " & FrmNotaEletronica_FaturaMensal.txtmes.Text & " / " & FrmNotaEletronica_FaturaMensal.TxtAno.Text

                        Else

                            cmd2.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = "referente à " & WTipoNome & " no período de " & FrmNotaEletronica_FaturaMensal.TxtDataIni.Text & " até " & FrmNotaEletronica_FaturaMensal.TxtDataFin.Text

                        End If

                        ' For example, register id 57 and installment 2 give
                        ' "8.57.<year>.<month>.2", with the month unpadded. It repeats the system,
                        ' year, month and installment keys given to GravarFinanceiro.
                        cmd2.Parameters.Add("@processamento", MySqlDbType.VarChar, 25).Value = "8." & cadastro1 & "." & Year(WVencimento) & "." & Month(WVencimento) & "." & parcela

                        cmd2.Parameters.Add("@nossonumero", MySqlDbType.Int32).Value = nosso_numero
                        cmd2.Parameters.Add("@dvnossonumero", MySqlDbType.Int32).Value = 0
                        cmd2.Parameters.Add("@codigocedente", MySqlDbType.VarChar, 255).Value = codigocedente
                        cmd2.Parameters.Add("@linhadigitavel", MySqlDbType.VarChar, 255).Value = linhadigitavel
                        cmd2.Parameters.Add("@barracompensacao", MySqlDbType.VarChar, 255).Value = codigobarra
                        cmd2.Parameters.Add("@nossonumero1", MySqlDbType.VarChar, 255).Value = nossonumero
                        cmd2.Parameters.Add("@parcela", MySqlDbType.Int32).Value = parcela
                        cmd2.Parameters.Add("@codigobarra", MySqlDbType.VarChar, 255).Value = codigobarra

                        ' Stores four 11-character blocks of the typed line, starting at positions
                        ' 1, 19, 37 and 55. Each block is paired with the single character 12
                        ' positions after its start (13, 31, 49, 67), and the characters in
                        ' between are not stored. Mid returns "" past the end of a shorter line.
                        cmd2.Parameters.Add("@codigob1", MySqlDbType.VarChar, 11).Value = Mid(linhadigitavel, 1, 11)
                        cmd2.Parameters.Add("@verific1", MySqlDbType.VarChar, 1).Value = Mid(linhadigitavel, 13, 1)
                        cmd2.Parameters.Add("@codigob2", MySqlDbType.VarChar, 11).Value = Mid(linhadigitavel, 19, 11)
                        cmd2.Parameters.Add("@verific2", MySqlDbType.VarChar, 1).Value = Mid(linhadigitavel, 31, 1)
                        cmd2.Parameters.Add("@codigob3", MySqlDbType.VarChar, 11).Value = Mid(linhadigitavel, 37, 11)
                        cmd2.Parameters.Add("@verific3", MySqlDbType.VarChar, 1).Value = Mid(linhadigitavel, 49, 1)
                        cmd2.Parameters.Add("@codigob4", MySqlDbType.VarChar, 11).Value = Mid(linhadigitavel, 55, 11)
                        cmd2.Parameters.Add("@verific4", MySqlDbType.VarChar, 1).Value = Mid(linhadigitavel, 67, 1)

                        cmd2.Connection = conn_internet
                        conn_internet.Open()
                        cmd2.ExecuteNonQuery()
                        conn_internet.Close()
                        cmd2.Dispose()

                        ' Runs after the online boleto insert, so an "Erro" here leaves that
                        ' online row in place while the run stops.
                        If GravaBoletos(WCPF_CNPJ, WIdTipoArrecadacao, WVencimento, total_arrecadacao, WDataIni, WDataFin, nosso_numero, parcela, wtipo, nrnota) = "Erro" Then Return "Erro"

900:                    dbgeral.GravarControleImpressao(nosso_numero, total_arrecadacao, WIdTipoArrecadacao)

                    Else
                        ' The row is neither billed nor marked, and the loop continues with the
                        ' next taxpayer.
                        MsgBox("Erro no Cpf/Cnpj: " & WCPF_CNPJ & " problemas no cadastro ou código do contribuinte!")
                    End If

' Skipped taxpayers jump here and get no print-control entry.
proximo:

                End If

            Next

            ' "" means the loop finished, including any rows that were skipped or rejected with a
            ' message.
            Return ""

        Catch ex As Exception

            ' Closes the online connection in case the failure came between one of its Open and
            ' Close calls; local connections are not touched here.
            conn_internet.Close()
            Return "Erro"

        End Try
    End Function

    ''' <summary>
    ''' Writes the local record of one generated slip, stamped with the current time and the user id
    ''' in WkCodUsuario. Returns "" on success and "Erro" on any failure.
    ''' </summary>
    Function GravaBoletos(ByVal cpfcnpj As String, ByVal id_tipo_arrecadacao As Integer, ByVal vencimento_guia As Date, ByVal valor As Decimal, ByVal periodo_ini As Date, ByVal periodo_fim As Date, ByVal nossonumero As Integer, ByVal parcela As Integer, ByVal tipo As String, ByVal nrnota As String)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        Dim contador As Integer = 0

        Try

            cmd.CommandText = "INSERT INTO tb_notaeletronica_boletos(data_geracao,id_usuario,cpfcnpj,id_tipo_arrecadacao,vencimento_guia,valor,periodo_ini,periodo_fim,nossonumero,parcela,tipo,nrnota) values (@data_geracao,@id_usuario,@cpfcnpj,@id_tipo_arrecadacao,@vencimento_guia,@valor,@periodo_ini,@periodo_fim,@nossonumero,@parcela,@tipo,@nrnota)"
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
            cmd.Parameters.Add("@vencimento_guia", SqlDbType.Date).Value = vencimento_guia
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@periodo_ini", SqlDbType.Date).Value = periodo_ini
            cmd.Parameters.Add("@periodo_fim", SqlDbType.Date).Value = periodo_fim
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd.Parameters.Add("@nrnota", SqlDbType.VarChar, 11).Value = nrnota
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Returns one more than the highest installment stored for system 8 with this register id,
    ''' year and month and zero debt codes. For example, existing installments 1 and 2 give 3. Any
    ''' failure returns 1.
    ''' </summary>
    Function BuscaParcela(ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer)
        Try

            Dim Cmd1 As SqlCommand = New SqlCommand("", CON)
            Dim Total As Integer = 0
            Cmd1.CommandText = "Select max(parcela) from tb_cadastro_financeiro" + _
           " WHERE sistema = 8 and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and cddivida = 0 and cdsubdivida = 0"
            Cmd1.Connection = CON
            If CON.State = ConnectionState.Closed Then CON.Open()

            Total = Cmd1.ExecuteScalar() + 1

            CON.Close()

            Return Total

        Catch ex As Exception
            CON.Close()
            Return 1
        End Try

    End Function

    ''' <summary>
    ''' Returns the contribuinte id of a CPF/CNPJ registered with notaeletronica = 'Sim'. With no
    ''' matching row ExecuteScalar gives Nothing, which converts to 0, and failures also return 0,
    ''' which Fechamento treats as an unusable register.
    ''' </summary>
    Function BuscaContribuinte(ByVal cpfcnpj As String)
        Try

            Dim Cmd1 As SqlCommand = New SqlCommand("", CON)
            Dim Total As Integer = 0
            Cmd1.CommandText = "Select contribuinte from tb_cadastro_fiscal" + _
           " WHERE cpfcnpj = @cpfcnpj and notaeletronica='Sim'"
            Cmd1.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            Cmd1.Connection = CON
            If CON.State = ConnectionState.Closed Then CON.Open()
            Total = Cmd1.ExecuteScalar()
            CON.Close()
            Return Total
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same lookup shape for codigo_isencao, where 0 means Fechamento does no exemption check.
    ''' </summary>
    Function BuscaTipoIsencao(ByVal cpfcnpj As String)
        Try

            Dim Cmd1 As SqlCommand = New SqlCommand("", CON)
            Dim Total As Integer = 0
            Cmd1.CommandText = "Select codigo_isencao from tb_cadastro_fiscal" + _
           " WHERE cpfcnpj = @cpfcnpj and notaeletronica='Sim'"
            Cmd1.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            Cmd1.Connection = CON
            If CON.State = ConnectionState.Closed Then CON.Open()
            Total = Cmd1.ExecuteScalar()
            CON.Close()
            Return Total
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same lookup for cadastro, the id that Fechamento uses as seqsistema in financial entries,
    ''' the installment search and the processamento text.
    ''' </summary>
    Function BuscaCadastro(ByVal cpfcnpj As String)
        Try
            Dim Cmd1 As SqlCommand = New SqlCommand("", CON)
            Dim Total As Integer = 0
            Cmd1.CommandText = "Select cadastro from tb_cadastro_fiscal" + _
           " WHERE cpfcnpj = @cpfcnpj and notaeletronica='Sim'"
            Cmd1.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            Cmd1.Connection = CON
            If CON.State = ConnectionState.Closed Then CON.Open()
            Total = Cmd1.ExecuteScalar()
            CON.Close()
            Return Total
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the fee for the exercise in WkExercicio, system 8, tribute 99, the same code as the
    ''' sequence line Fechamento writes for it. A missing row or a failure returns 0.
    ''' </summary>
    Function BuscaValorExpediente()
        Try

            Dim Cmd1 As SqlCommand = New SqlCommand("", CON)
            Dim Total As Decimal = 0
            Cmd1.CommandText = "Select valor from tb_tributos" + _
           " WHERE exercicio = " & WkExercicio & " and sistema = 8 and tributo = 99"
            Cmd1.Connection = CON
            If CON.State = ConnectionState.Closed Then CON.Open()
            Total = Cmd1.ExecuteScalar()
            CON.Close()
            Return Total
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Answers "N" when the regime is MEI or SIMPLES NACIONAL, or when optante_simples is 'S';
    ''' either one alone is enough. Otherwise it answers "S", also when no row exists or the query
    ''' fails, and Fechamento skips only "N" taxpayers.
    ''' </summary>
    Function BuscaSimplesMEI(ByVal cpfcnpj As String)
        Dim optante_simples As String = "S"

        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select regime,optante_simples from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj and notaeletronica='Sim'", conn)
            da.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then

                Dim dr As DataRow = ds.Tables(0).Rows(0)

                If Not IsDBNull(dr("regime")) Then
                    If dr("regime") = "MEI" Or dr("regime") = "SIMPLES NACIONAL" Then
                        optante_simples = "N"
                    End If
                End If

                If Not IsDBNull(dr("optante_simples")) Then
                    If dr("optante_simples") = "S" Then
                        optante_simples = "N"
                    End If
                End If
            End If

            Return optante_simples

        Catch ex As Exception
            Return "S"
        End Try

    End Function
End Class
