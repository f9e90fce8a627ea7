''' <summary>
''' Manages court filing cases stored in tb_processo for debt certificates, moving data between the
''' database and the default instance of FrmProcesso. Each method builds its own command or adapter
''' on the shared connection conn, opens it only when it is closed, and closes it afterwards;
''' adapters open and close it themselves. The four Move methods pick the key (najuizamento,
''' certificate year, certificate number) of a neighboring active row and pass it to Carregar.
''' Carregar clears the form with Limpar and then fills it, including taxpayer data from
''' tb_execucao_debitos. Gravar inserts or updates by certificate, and for a new case copies the
''' certificate's installments under the key read back by fIdentity. Rows with data_extorno set are
''' skipped by the navigation, grid, VerificaChave and Gravar lookups.
''' </summary>
Public Class dbProcesso

    ''' <summary>
    ''' Looks up the taxpayer and corrected value for a certificate year and number, ignoring debt
    ''' rows with data_exclusao set. The left join keeps the debt row even when no taxpayer matches;
    ''' the name is then DBNull, which ToString shows as an empty string.
    ''' </summary>
    Public Sub BuscarContribuinte(certidao_exercicio As Integer, certidao_numero As Integer)
        Try
            Dim dt As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("SELECT dbo.tb_execucao_debitos.certidao_exercicio, dbo.tb_execucao_debitos.certidao_numero, dbo.tb_execucao_debitos.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_execucao_debitos.valor_corrigido FROM dbo.tb_execucao_debitos LEFT JOIN dbo.tb_contribuinte ON dbo.tb_execucao_debitos.contribuinte = dbo.tb_contribuinte.codigo WHERE  tb_execucao_debitos.data_exclusao is null and dbo.tb_execucao_debitos.certidao_exercicio = @certidao_exercicio AND dbo.tb_execucao_debitos.certidao_numero = @certidao_numero", conn)
            da.SelectCommand.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            da.SelectCommand.Parameters.Add("@certidao_numero", SqlDbType.Int).Value = certidao_numero
            da.Fill(dt)
            ' With no matching row, Rows(0) throws. The catch turns that, and any database error,
            ' into the "not found" message and leaves the three fields as they were.
            Dim row As DataRow = dt.Tables(0).Rows(0)
            With FrmProcesso
                .txtCodContribuinte.Text = row("contribuinte").ToString
                .txtDescContribuinte.Text = row("nome").ToString
                .txtValor.Text = row("valor_corrigido").ToString
            End With


        Catch ex As Exception
            MsgBox("Numero Certidão Não Encontrada!")
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the three taxpayer fields, so the certificate and case fields already typed are
    ''' kept.
    ''' </summary>
    Public Sub LimparContribuinte()
        With FrmProcesso
            .txtCodContribuinte.Text = ""
            .txtDescContribuinte.Text = ""
            .txtValor.Text = ""
        End With
    End Sub

    Public Sub Limpar()
        With FrmProcesso
            .txtAnoCertidao.Text = ""
            .txtNCertidao.Text = ""
            .txtCodContribuinte.Text = ""
            .txtDescContribuinte.Text = ""
            .txtValor.Text = ""
            .txtAnoProcesso.Text = ""
            .txtNProcesso.Text = ""
            .txtComarca.Text = ""
            .txtVara.Text = ""
            ' A date picker cannot be blank, so it is reset to the current moment instead.
            .dtDataDistribuicao.Value = Date.Now
            ' The two fee fields reset to the zero text "0,00", with a comma as decimal separator,
            ' rather than to empty like the other fields.
            .txtPercentualHonorarios.Text = "0,00"
            .txtValorHonorarios.Text = "0,00"
            .txtObservacao.Text = ""
            .TxtProcessoADM.Text = ""
            .txtNajuizamento.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Loads one case by its full three-part key into the form. Limpar runs before the Try, so if
    ''' the row is missing or any step fails, the silent catch leaves the form blank or partly
    ''' filled.
    ''' </summary>
    Public Sub Carregar(najuizamento As Double, ano_certidao As Integer, n_certidao As Integer)
        Limpar()
        Try
            Dim dt As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_processo where ano_certidao = @ano_certidao and n_certidao = @n_certidao and najuizamento=@najuizamento", conn)
            da.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            da.SelectCommand.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
            ' najuizamento arrives as Double and is sent as BigInt; the Move methods pass it
            ' straight from the row they read.
            da.SelectCommand.Parameters.Add("@najuizamento", SqlDbType.BigInt).Value = najuizamento
            da.Fill(dt)
            Dim row As DataRow = dt.Tables(0).Rows(0)
            With FrmProcesso
                .txtNajuizamento.Text = row("najuizamento").ToString
                .txtAnoCertidao.Text = row("ano_certidao").ToString
                .txtNCertidao.Text = row("n_certidao").ToString
                .txtAnoProcesso.Text = row("ano_processo").ToString
                .txtNProcesso.Text = row("n_processo").ToString
                .txtComarca.Text = row("comarca").ToString
                .txtVara.Text = row("vara").ToString
                ' The date is turned into text and parsed back by CDate under the current culture.
                ' A null date gives an empty string and CDate throws, which stops the load with
                ' the fee, observation and administrative fields still blank.
                .dtDataDistribuicao.Value = CDate(row("data_distribuicao").ToString)
                .txtPercentualHonorarios.Text = row("percentual_honorarios").ToString
                .txtValorHonorarios.Text = row("honorarios").ToString
                .txtObservacao.Text = row("observacao").ToString
                .TxtProcessoADM.Text = row("processo_adm").ToString
            End With


            ' Tests the text just copied from the row, not the parameters, so a null year or
            ' number skips the taxpayer lookup.
            If FrmProcesso.txtAnoCertidao.Text <> "" And FrmProcesso.txtNCertidao.Text <> "" Then
                Dim dt2 As New DataSet
                ' Unlike BuscarContribuinte, this join is inner and has no data_exclusao filter. A
                ' debt with no matching taxpayer yields no row; Rows(0) then throws and only the
                ' taxpayer fields stay empty. When several rows match, the first one is used.
                Dim da2 As New SqlClient.SqlDataAdapter("Select tb_execucao_debitos.contribuinte,tb_execucao_debitos.valor_corrigido,tb_contribuinte.nome from tb_execucao_debitos inner join tb_contribuinte on tb_execucao_debitos.contribuinte = tb_contribuinte.codigo where tb_execucao_debitos.certidao_exercicio = @ano_certidao and tb_execucao_debitos.certidao_numero = @n_certidao", conn)
                da2.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
                da2.SelectCommand.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
                da2.Fill(dt2)
                Dim row2 As DataRow = dt2.Tables(0).Rows(0)
                With FrmProcesso
                    .txtCodContribuinte.Text = row2("contribuinte").ToString
                    .txtDescContribuinte.Text = row2("nome").ToString
                    .txtValor.Text = row2("valor_corrigido").ToString
                End With

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Jumps to the active case with the lowest year and then the lowest number.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim vr_sql As New SqlClient.SqlCommand
            vr_sql.CommandText = "SELECT COUNT(*) FROM tb_processo WHERE data_extorno IS NULL"
            vr_sql.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' The count runs first so the select is attempted only when a row exists. When the
            ' count is zero the form is left unchanged, not cleared.
            Dim b As Integer = vr_sql.ExecuteScalar
            conn.Close()

            If b > 0 Then
                Dim dt As New DataSet
                Dim da As New SqlClient.SqlDataAdapter("SELECT najuizamento,ano_certidao, n_certidao FROM tb_processo WHERE data_extorno IS NULL ORDER BY ano_certidao ASC, n_certidao ASC", conn)
                da.Fill(dt)
                ' The first row of the ascending order is the smallest pair. All three key parts
                ' go to Carregar, which needs them all to match.
                Dim row As DataRow = dt.Tables(0).Rows(0)
                Carregar(row("najuizamento"), row("ano_certidao"), row("n_certidao"))
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Moves to the active case just before the given certificate in year-then-number order.
    ''' </summary>
    Public Sub MoveAnterior(ano_certidao As Integer, n_certidao As Integer)
        Try
            Dim vr_sql As New SqlClient.SqlCommand
            ' The count uses the same filter as the select below, so b > 0 guarantees that Rows(0)
            ' exists.
            vr_sql.CommandText = "SELECT COUNT(*) FROM tb_processo WHERE (ano_certidao = @ano_certidao AND n_certidao < @n_certidao AND data_extorno IS NULL) OR (ano_certidao < @ano_certidao AND data_extorno IS NULL)"
            vr_sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            vr_sql.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
            vr_sql.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim b As Integer = vr_sql.ExecuteScalar
            conn.Close()

            If b > 0 Then
                Dim dt As New DataSet
                ' Example: from (2020, 15), the filter keeps 2020 rows numbered below 15 and every
                ' row of an earlier year. Descending order puts (2020, 14) first if it exists,
                ' otherwise the highest number of the latest earlier year. At the first case the
                ' count is zero and nothing changes.
                Dim da As New SqlClient.SqlDataAdapter("SELECT najuizamento,ano_certidao, n_certidao FROM tb_processo WHERE (ano_certidao = @ano_certidao AND n_certidao < @n_certidao AND data_extorno IS NULL) OR (ano_certidao < @ano_certidao AND data_extorno IS NULL) ORDER BY ano_certidao DESC, n_certidao DESC", conn)
                da.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
                da.SelectCommand.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
                da.Fill(dt)
                Dim row As DataRow = dt.Tables(0).Rows(0)
                Carregar(row("najuizamento"), row("ano_certidao"), row("n_certidao"))
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves to the active case just after the given certificate in year-then-number order,
    ''' mirroring MoveAnterior.
    ''' </summary>
    Public Sub MoveProximo(ano_certidao As Integer, n_certidao As Integer)
        Try
            Dim vr_sql As New SqlClient.SqlCommand
            vr_sql.CommandText = "SELECT COUNT(*) FROM tb_processo WHERE (ano_certidao = @ano_certidao AND n_certidao > @n_certidao AND data_extorno IS NULL) OR (ano_certidao > @ano_certidao AND data_extorno IS NULL)"
            vr_sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            vr_sql.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
            vr_sql.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim b As Integer = vr_sql.ExecuteScalar
            conn.Close()

            If b > 0 Then
                Dim dt As New DataSet
                ' Example: from (2020, 15), ascending order picks the next higher 2020 number. If
                ' there is none, it picks the smallest number of the earliest later year. At the
                ' last case the form stays as it is.
                Dim da As New SqlClient.SqlDataAdapter("SELECT najuizamento,ano_certidao, n_certidao FROM tb_processo WHERE (ano_certidao = @ano_certidao AND n_certidao > @n_certidao AND data_extorno IS NULL) OR (ano_certidao > @ano_certidao AND data_extorno IS NULL) ORDER BY ano_certidao ASC, n_certidao ASC", conn)
                da.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
                da.SelectCommand.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
                da.Fill(dt)
                Dim row As DataRow = dt.Tables(0).Rows(0)
                Carregar(row("najuizamento"), row("ano_certidao"), row("n_certidao"))
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Jumps to the active case with the highest year and then the highest number.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim vr_sql As New SqlClient.SqlCommand
            vr_sql.CommandText = "SELECT COUNT(*) FROM tb_processo WHERE data_extorno IS NULL "
            vr_sql.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim b As Integer = vr_sql.ExecuteScalar
            conn.Close()

            If b > 0 Then

                Dim dt As New DataSet
                ' Descending order on both columns puts the last case in Rows(0).
                Dim da As New SqlClient.SqlDataAdapter("SELECT najuizamento,ano_certidao, n_certidao FROM tb_processo WHERE data_extorno IS NULL ORDER BY ano_certidao DESC, n_certidao DESC", conn)
                da.Fill(dt)
                Dim row As DataRow = dt.Tables(0).Rows(0)
                Carregar(row("najuizamento"), row("ano_certidao"), row("n_certidao"))
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This is a soft delete. The row stays in tb_processo with the void time and user, and the
    ''' navigation, grid and VerificaChave filters on data_extorno hide it. A failed void shows the
    ''' error message.
    ''' </summary>
    Public Sub DeletarRegistro(ano_certidao As Integer, n_certidao As Integer, najuizamento As Double)
        Try

            Dim sql As SqlClient.SqlCommand
            ' The WHERE uses all three key parts, so only that filing row is touched. It does not
            ' test data_extorno, so voiding the same row again overwrites the earlier void time
            ' and user.
            sql = New SqlClient.SqlCommand("Update tb_processo set data_extorno = @data_extorno, usuario_extorno = @usuario_extorno where ano_certidao = @ano_certidao and n_certidao = @n_certidao and najuizamento=@najuizamento", conn)
            sql.Parameters.Add("@data_extorno", SqlDbType.DateTime).Value = Date.Now
            sql.Parameters.Add("@usuario_extorno", SqlDbType.Int).Value = WkCodUsuario
            sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            sql.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
            sql.Parameters.Add("@najuizamento", SqlDbType.BigInt).Value = najuizamento
            If conn.State = ConnectionState.Closed Then conn.Open()
            sql.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many active cases exist for a certificate; zero means none. On error the message
    ''' shows and zero is returned, since b keeps its default.
    ''' </summary>
    Public Function VerificaChave(ano_certidao As Integer, n_certidao As Integer) As Integer
        Dim b As Integer
        Try
            Dim vr_sql As New SqlClient.SqlCommand
            vr_sql = New SqlClient.SqlCommand("Select count(*) from tb_processo where ano_certidao = @ano_certidao and n_certidao = @n_certidao and data_extorno is null", conn)
            vr_sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            vr_sql.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao

            If conn.State = ConnectionState.Closed Then conn.Open()
            b = vr_sql.ExecuteScalar
            conn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return b
    End Function

    ''' <summary>
    ''' Saves the case entered on the form. Numeric values arrive as strings and are converted by
    ''' the typed parameters at execution. Text that cannot be converted raises an error there,
    ''' which the catch shows as a message.
    ''' </summary>
    Public Sub Gravar(ano_certidao As String, n_certidao As String, ano_processo As String, n_processo As String, data_distribuicao As Date, comarca As String, vara As String, honorarios As String, percentual_honorarios As String, observacao As String, processo_adm As String)
        Try
            Dim auxNajuizamento As Double = 0
            Dim b As Integer
            Dim sql As SqlClient.SqlCommand
            Dim vr_sql As New SqlClient.SqlCommand
            ' Same count as VerificaChave. A count above zero chooses the update of the active
            ' case; zero chooses an insert. vr_sql keeps these parameters and is reused later to
            ' read the key back.
            vr_sql = New SqlClient.SqlCommand("Select count(*) from tb_processo where ano_certidao = @ano_certidao and n_certidao = @n_certidao and data_extorno is null", conn)
            vr_sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            vr_sql.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao

            If conn.State = ConnectionState.Closed Then conn.Open()
            b = vr_sql.ExecuteScalar
            conn.Close()

            sql = New SqlClient.SqlCommand("", conn)
            If b > 0 Then
                ' The update matches only by certificate and data_extorno IS NULL, so it rewrites
                ' every active case of that certificate. data_geracao and usuario are refreshed on
                ' each save.
                sql.CommandText = "Update tb_processo set ano_processo = @ano_processo, n_processo = @n_processo, data_distribuicao = @data_distribuicao, comarca = @comarca, vara = @vara, honorarios = @honorarios, percentual_honorarios = @percentual_honorarios, observacao = @observacao, data_geracao = @data_geracao, usuario = @usuario,processo_adm=@processo_adm where ano_certidao = @ano_certidao and n_certidao = @n_certidao and data_extorno is null"
            Else
                ' The insert supplies no najuizamento; the new key is read back afterwards through
                ' fIdentity.
                sql.CommandText = "Insert into tb_processo (ano_certidao, n_certidao, ano_processo, n_processo, data_distribuicao, comarca, vara, honorarios, percentual_honorarios, observacao, data_geracao, usuario,processo_adm) values (@ano_certidao, @n_certidao, @ano_processo, @n_processo, @data_distribuicao, @comarca, @vara, @honorarios, @percentual_honorarios, @observacao, @data_geracao, @usuario,@processo_adm)"
            End If
            sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            sql.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
            sql.Parameters.Add("@ano_processo", SqlDbType.Int).Value = ano_processo
            sql.Parameters.Add("@n_processo", SqlDbType.VarChar).Value = n_processo
            sql.Parameters.Add("@data_distribuicao", SqlDbType.Date).Value = data_distribuicao
            sql.Parameters.Add("@comarca", SqlDbType.VarChar).Value = comarca
            sql.Parameters.Add("@vara", SqlDbType.VarChar).Value = vara
            sql.Parameters.Add("@honorarios", SqlDbType.Decimal).Value = honorarios
            sql.Parameters.Add("@percentual_honorarios", SqlDbType.Decimal).Value = percentual_honorarios
            sql.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            sql.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Date.Now
            sql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            sql.Parameters.Add("@processo_adm", SqlDbType.VarChar, 30).Value = processo_adm

            If conn.State = ConnectionState.Closed Then conn.Open()

            ' ExecuteNonQuery returns the number of rows written, held here until it is replaced
            ' by the case key. Example: an insert writes 1 and then gets the new key; an update
            ' that touches no row leaves 0 and ends in the "Erro 001" message.
            auxNajuizamento = sql.ExecuteNonQuery

            If auxNajuizamento > 0 Then
                ' @@IDENTITY belongs to the database session, so it is read before conn.Close
                ' while the same session is still open. If the read fails, fIdentity returns -99,
                ' which fails the test at 279, so no installments are copied. For an update the
                ' key of the active case is read instead.
                If b > 0 Then
                    vr_sql.CommandText = "Select najuizamento from tb_processo where ano_certidao = @ano_certidao and n_certidao = @n_certidao and data_extorno is null"
                    ' The connection opened above is still open. If several active cases match,
                    ' ExecuteScalar returns the first column of the first row.
                    auxNajuizamento = vr_sql.ExecuteScalar
                Else
                    auxNajuizamento = Me.fIdentity
                End If
                ' Writes the key to the form, so later navigation and voiding can use the full
                ' three-part key.
                FrmProcesso.txtNajuizamento.Text = auxNajuizamento
            End If
            conn.Close()

            ' Installments are copied only for a new case and when a case key was obtained. Zero
            ' rows written or a failed key read both lead to the "Erro 001" message.
            If auxNajuizamento > 0 And b = 0 Then
                Dim dtMovimento As Date
                dtMovimento = Now.Date

                Dim sql_in As New SqlClient.SqlCommand("", conn)

                ' Copies every detail installment of the certificate whose parent debt row is not
                ' excluded into tb_processo_parcelas under the new key. The key is concatenated
                ' into the text, while the date and certificate are parameters. Each copy starts
                ' with situacao '0' and today's date, and valor maps to valor_parcela.
                sql_in.CommandText = "insert into tb_processo_parcelas(najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor_parcela,correcao,multa,juros,situacao,data_situacao) (Select '" & auxNajuizamento & "',  tb_execucao_debitos_det.sistema,tb_execucao_debitos_det.seqsistema,tb_execucao_debitos_det.ano,tb_execucao_debitos_det.mes,tb_execucao_debitos_det.parcela,tb_execucao_debitos_det.cddivida,tb_execucao_debitos_det.cdsubdivida,tb_execucao_debitos_det.valor,tb_execucao_debitos_det.correcao,tb_execucao_debitos_det.multa,tb_execucao_debitos_det.juros,'0',@wdata from tb_execucao_debitos_det INNER JOIN tb_execucao_debitos on tb_execucao_debitos_det.id_execucao=tb_execucao_debitos.id_execucao and tb_execucao_debitos_det.ano_certidao=tb_execucao_debitos.certidao_exercicio and tb_execucao_debitos_det.numero_certidao=tb_execucao_debitos.certidao_numero where tb_execucao_debitos.data_exclusao is null and tb_execucao_debitos_det.ano_certidao = @ano_certidao and tb_execucao_debitos_det.numero_certidao = @n_certidao) "
                ' @wdata is typed Date, so only the date part of Now is stored.
                sql_in.Parameters.Add("@wdata", SqlDbType.Date).Value = Now
                sql_in.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
                sql_in.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
                sql_in.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                sql_in.ExecuteNonQuery()
                conn.Close()

            ElseIf auxNajuizamento <= 0 Then
                MsgBox("Erro 001 - Processo Parcelas! Entre em contato suporte técnico!")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fill runs on the already open connection, and an adapter leaves an open connection open. The
    ''' query therefore sees the same session as the insert that came before it.
    ''' </summary>
    Public Function fIdentity() As Integer
        Try
            Dim dt As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)

            da.Fill(dt)

            ' A null identity becomes an empty string, which Integer.Parse rejects. A value beyond
            ' Integer range is rejected too. Both cases return -99.
            Return Integer.Parse(dt.Tables(0).Rows(0).Item(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Fills the grid with active cases. Each non-empty filter narrows the result, and an empty
    ''' string means no filter on that column.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ano_certidao As String, n_certidao As String, ano_processo As String, n_processo As String)
        Try
            ' The left joins keep cases that have no debt or taxpayer row. DISTINCT removes
            ' identical rows that appear when the joins match more than once.
            Dim query As String = "SELECT distinct dbo.tb_processo.najuizamento,dbo.tb_processo.ano_certidao, dbo.tb_processo.n_certidao, dbo.tb_processo.ano_processo, dbo.tb_processo.n_processo, dbo.tb_execucao_debitos.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_execucao_debitos.valor_corrigido FROM dbo.tb_processo LEFT JOIN dbo.tb_execucao_debitos ON dbo.tb_processo.ano_certidao = dbo.tb_execucao_debitos.certidao_exercicio AND dbo.tb_processo.n_certidao = dbo.tb_execucao_debitos.certidao_numero LEFT JOIN dbo.tb_contribuinte ON dbo.tb_execucao_debitos.contribuinte = dbo.tb_contribuinte.codigo WHERE dbo.tb_processo.data_extorno IS NULL"
            If ano_certidao <> "" Then
                query = query + " and dbo.tb_processo.ano_certidao = @ano_certidao"
            End If
            If n_certidao <> "" Then
                query = query + " and dbo.tb_processo.n_certidao = @n_certidao"
            End If
            If ano_processo <> "" Then
                query = query + " and dbo.tb_processo.ano_processo = @ano_processo"
            End If
            If n_processo <> "" Then
                query = query + " and dbo.tb_processo.n_processo = @n_processo"
            End If

            query = query + " order by ano_certidao asc, n_certidao asc"

            Dim vr_sql As New SqlClient.SqlCommand(query, conn)

            ' Each parameter is added under the same condition as its clause, so every placeholder
            ' in the text gets exactly one value.
            If ano_certidao <> "" Then
                vr_sql.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            End If
            If n_certidao <> "" Then
                vr_sql.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = n_certidao
            End If
            If ano_processo <> "" Then
                vr_sql.Parameters.Add("@ano_processo", SqlDbType.Int).Value = ano_processo
            End If
            If n_processo <> "" Then
                vr_sql.Parameters.Add("@n_processo", SqlDbType.VarChar).Value = n_processo
            End If

            Dim ds As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter(vr_sql)
            ds.EnforceConstraints = False
            adp.Fill(ds)

            grid.DataSource = ds
            ' DataTable.ToString returns the table name, which tells the grid which table of the
            ' DataSet to show.
            grid.DataMember = ds.Tables(0).ToString()

            ' Widths follow the select list: columns 0 to 4 are the case fields, 5 is the taxpayer
            ' code, 6 the name and 7 the corrected value. If fewer columns exist, the index throws
            ' and the message is shown.
            grid.Columns(0).Width = 100
            grid.Columns(1).Width = 100
            grid.Columns(2).Width = 100
            grid.Columns(3).Width = 100
            grid.Columns(4).Width = 100
            grid.Columns(5).Width = 200
            grid.Columns(6).Width = 100
            grid.Columns(7).Width = 100

            ' The name column stretches to fill whatever width the fixed columns leave over.
            grid.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
