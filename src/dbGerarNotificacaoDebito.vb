Imports System.Data.SqlClient

''' <summary>
''' Drives the debt-notice form from query to stored notices. ConsultaDivida filters open debts,
''' adds correction, fine and interest, and writes each line to a session temp table. AlimentaGrid
''' groups that table into the grid, where ValorMaior, QtdParcela and Selecao mark rows.
''' GerarCertidoes numbers each marked row, records notice headers through Gravanotificacao_Debitos
''' and copies the numbered lines to tb_notificacao_debitos_det. GerarTributos then splits those
''' lines per tax. The notice id that Gravanotificacao returns ties these records together, and the
''' methods share the address fields below, so one instance must run these steps in this order.
''' </summary>
Public Class dbGerarNotificacaoDebito
    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta and CalculaJuros, so ConsultaDivida and GerarTributos
    ''' figure amounts the same way.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' A separate connection that owns the #temp_debitos_notific table. A local temp table exists
    ''' only in the session that created it, so every method that reads or writes the table must use
    ''' this connection while it is still open. CriarTempDebitos opens it and GerarCertidoes closes
    ''' it.
    ''' </summary>
    Dim conn_temporaria As New System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' Address and identity fields shared across calls. The Busca* lookups fill them, and
    ''' GerarCertidoes passes them to Gravanotificacao_Debitos for each debt line. Each lookup
    ''' overwrites only the fields it sets, so any value it leaves alone stays from earlier.
    ''' </summary>
    Dim cpf_cnpj As String = ""
    Dim rg_inscrestadual As String = ""
    Dim endereco As String = ""
    Dim bairro As String = ""
    Dim complemento As String = ""
    Dim cidade As Integer = 0
    Dim estado As Integer = 0
    Dim cep As String = ""
    Dim setor As String = ""
    Dim quadra As String = ""
    ''' <summary>
    ''' Set only by BuscaDadosIptu and cleared per row in ConsultaDivida. GravaTempDebitos stores it
    ''' as the temp table's numero column so AlimentaGrid can group by it.
    ''' </summary>
    Dim numero_imo As String = ""
    Dim lote As String = ""
    Dim razao_social As String = ""
    ''' <summary>
    ''' Set only by BuscaDadosIptu. Gravanotificacao_Debitos reads this field directly rather than
    ''' taking it as a parameter.
    ''' </summary>
    Dim compromissario As String = ""
    ''' <summary>
    ''' Delivery address fields, set by the water, fiscal and IPTU lookups and cleared per row in
    ''' GerarCertidoes.
    ''' </summary>
    Dim endereco_entrega As String = ""
    Dim bairro_entrega As String = ""
    Dim complemento_entrega As String = ""
    Dim cidade_entrega As Integer = 0
    Dim estado_entrega As Integer = 0
    Dim cep_entrega As String = ""

    ''' <summary>
    ''' Binds the taxpayer combo to all non-deleted taxpayers sorted by name, showing the name and
    ''' returning the code. Any error is swallowed, and the combo is left unbound.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            FrmGerarNotificacaoDebito.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmGerarNotificacaoDebito.CmbContribuinte.DisplayMember = "nome"
            FrmGerarNotificacaoDebito.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Splits each debt line of a recorded notice across its taxes. For every line of notice
    ''' id_notificacao it reads the per-tax values from tb_cadastro_financeiro_seq. It applies the
    ''' same correction, fine and interest rules as ConsultaDivida to each tax value and stores the
    ''' result in tb_notificacao_tributos. It returns "" on success or an error message. It must run
    ''' after AtualizaNumeronotificacaoFinan has filled tb_notificacao_debitos_det.
    ''' </summary>
    Public Function GerarTributos(ByVal id_notificacao As Double, ByVal dt_atualizar As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean)
        Dim wk_tributo_valor As Decimal = 0
        Dim wk_tributo_correcao As Decimal = 0
        Dim wk_tributo_multa As Decimal = 0
        Dim wk_tributo_juros As Decimal = 0
        Dim wk_total_Valor As Decimal = 0
        Dim wk_total_Correcao As Decimal = 0
        Dim wk_total_Multa As Decimal = 0
        Dim wk_total_Juros As Decimal = 0
        Dim wk_contribuinte As Double = 0
        Dim wk_sistema As Integer = 0
        Dim wk_seqsistema As Double = 0
        Dim wk_ano As Integer = 0
        Dim wk_mes As Integer = 0
        Dim wk_parcela As Integer = 0
        Dim wk_cddivida As Integer = 0
        Dim wk_cdsubdivida As Integer = 0
        Dim wk_ano_certidao As Integer = 0
        Dim wk_numero_certidao As Integer = 0
        Dim wk_vencimento As Date
        Dim wk_data_inscricao As String = ""

        Dim wk_tributo As Integer = 0

        Dim wk_corrigido As Decimal = 0
        Dim wk_correcao As Decimal = 0
        Dim wk_multa As Decimal = 0
        Dim wk_juros As Decimal = 0

        Dim wk_qtd_dias As Integer = 0

        Try

            Dim ds As New DataSet
            ' The detail lines are linked to their header by notice year, number, system and
            ' register, and the header is filtered by id, so each line copied for this
            ' id_notificacao comes back once.
            Dim da As New SqlDataAdapter("SELECT tb_notificacao_debitos_det.data_geracao, tb_notificacao_debitos_det.contribuinte, tb_notificacao_debitos_det.sistema, tb_notificacao_debitos_det.seqsistema, tb_notificacao_debitos_det.ano, tb_notificacao_debitos_det.mes, tb_notificacao_debitos_det.parcela, tb_notificacao_debitos_det.cddivida, tb_notificacao_debitos_det.cdsubdivida, tb_notificacao_debitos_det.vencimento, tb_notificacao_debitos_det.data_inscricao, tb_notificacao_debitos_det.valor, tb_notificacao_debitos_det.correcao, tb_notificacao_debitos_det.multa, tb_notificacao_debitos_det.juros, tb_notificacao_debitos_det.valor_sugerido, tb_notificacao_debitos_det.livro, tb_notificacao_debitos_det.folha, tb_notificacao_debitos_det.ano_notificacao, tb_notificacao_debitos_det.numero_notificacao, tb_notificacao_debitos.id_notificacao FROM tb_notificacao_debitos INNER JOIN tb_notificacao_debitos_det ON tb_notificacao_debitos.notificacao_exercicio = tb_notificacao_debitos_det.ano_notificacao AND tb_notificacao_debitos.notificacao_numero = tb_notificacao_debitos_det.numero_notificacao AND tb_notificacao_debitos.sistema = tb_notificacao_debitos_det.sistema AND tb_notificacao_debitos.cadastro = tb_notificacao_debitos_det.seqsistema where tb_notificacao_debitos.id_notificacao=@id_notificacao order by ano_notificacao,numero_notificacao", conn)
            da.SelectCommand.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
            da.Fill(ds)

            ' Each value goes through ToString before it is assigned to a numeric or Date
            ' variable. A null in any column except data_inscricao therefore fails the conversion
            ' and ends the run with the error message.
            For Each linha As DataRow In ds.Tables(0).Rows
                wk_contribuinte = linha("contribuinte").ToString
                wk_sistema = linha("sistema").ToString
                wk_seqsistema = linha("seqsistema").ToString
                wk_ano = linha("ano").ToString
                wk_mes = linha("mes").ToString
                wk_parcela = linha("parcela").ToString
                wk_cddivida = linha("cddivida").ToString
                wk_cdsubdivida = linha("cdsubdivida").ToString
                wk_ano_certidao = linha("ano_notificacao").ToString
                wk_numero_certidao = linha("numero_notificacao").ToString
                wk_vencimento = linha("vencimento").ToString
                ' An empty string marks a debt never inscribed. It is passed as is to CalculaMulta
                ' and CalculaJuros.
                If Not IsDBNull(linha("data_inscricao")) Then
                    wk_data_inscricao = linha("data_inscricao").ToString
                Else
                    wk_data_inscricao = ""
                End If
                Dim ds_trib As New DataSet
                ' The per-tax split is keyed by the full debt identity: system, register, year,
                ' month, instalment, debt and sub-debt. It is ordered by tax, so each tax of the
                ' line is processed once in turn.
                Dim da_trib As New SqlDataAdapter("Select sistema,tributo,valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida order by sistema,tributo", conn)
                da_trib.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = wk_sistema
                da_trib.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wk_seqsistema
                da_trib.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = wk_ano
                da_trib.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = wk_mes
                da_trib.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = wk_parcela
                da_trib.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = wk_cddivida
                da_trib.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wk_cdsubdivida
                da_trib.Fill(ds_trib)
                For Each linha_trib As DataRow In ds_trib.Tables(0).Rows
                    wk_tributo_valor = linha_trib("valor")
                    wk_total_Valor += wk_tributo_valor
                    wk_tributo = linha_trib("tributo")
                    ' Amounts are figured only when the update date is after the due date. For a
                    ' line that is not overdue, the zeros left by the reset at the end of the
                    ' previous tax are stored.
                    If dt_atualizar > wk_vencimento Then
                        If chcorrecao Then
                            ' Correction is figured on the single tax value, not on the whole
                            ' line. The corrected amount then feeds the fine.
                            wk_correcao = objGeral.CalculaCorrecao(wk_vencimento, dt_atualizar, wk_tributo_valor)
                            wk_total_Correcao += wk_correcao
                            wk_corrigido = wk_tributo_valor + wk_correcao
                        Else
                            wk_corrigido = wk_tributo_valor
                        End If
                        ' Whole calendar days from the due date to the update date are passed to
                        ' the fine and interest calculations.
                        wk_qtd_dias = DateDiff(DateInterval.Day, wk_vencimento, dt_atualizar)
                        'Não conta sábado e domingo
                        If Not wk_qtd_dias > 2 Then
                            ' Weekday counts Sunday as 1 and Saturday as 7. A debt due on a
                            ' Saturday and updated on the Monday has 2 days, which become 0. One
                            ' due on a Friday and updated on the Sunday keeps its 2 days. One due
                            ' on a Saturday and updated on the Tuesday has 3 days and is not
                            ' changed.
                            Dim data_venc As Integer = Weekday(wk_vencimento)
                            If data_venc = 1 Or data_venc = 7 Then
                                wk_qtd_dias = 0
                            End If
                        End If
                        If chmulta Then
                            ' The fine is figured on the corrected amount, but the plain tax value
                            ' is also passed. When the fine box is off, the fine is 0 and the
                            ' corrected amount is unchanged.
                            wk_multa = objGeral.CalculaMulta(wk_vencimento, dt_atualizar, wk_corrigido, wk_qtd_dias, wk_data_inscricao, 0, wk_tributo_valor)
                            wk_total_Multa += wk_multa
                        Else
                            wk_multa = 0
                        End If
                        ' Adding the fine here means the default interest base is value plus
                        ' correction plus fine.
                        wk_corrigido += wk_multa
                        If chjuros Then
                            ' When the first character of WkAcumulaMulta is "1", the fine is taken
                            ' back out, so interest uses only value plus correction. For example,
                            ' with a value of 100, correction of 5 and fine of 2, interest is
                            ' figured on 105 in that case and on 107 otherwise.
                            If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                                wk_juros = objGeral.CalculaJuros(wk_vencimento, dt_atualizar, wk_corrigido - wk_multa, wk_qtd_dias, wk_data_inscricao, 0)
                            Else
                                wk_juros = objGeral.CalculaJuros(wk_vencimento, dt_atualizar, wk_corrigido, wk_qtd_dias, wk_data_inscricao, 0)
                            End If
                            wk_total_Juros += wk_juros
                        Else
                            wk_juros = 0
                        End If
                    End If

                    ' Checks whether this notice, line and tax already has a row, to choose
                    ' between insert and update. The values are joined into the SQL text. The
                    ' connection is closed after each statement and reopened when needed.
                    Dim cmd As New SqlCommand("", conn)
                    cmd.CommandText = "Select count(*) from tb_notificacao_tributos WHERE id_notificacao = " & id_notificacao & " and ano_notificacao = " & wk_ano_certidao & " and numero_notificacao = " & wk_numero_certidao & " and contribuinte = " & wk_contribuinte & "  and sistema = " & wk_sistema & " and seqsistema = " & wk_seqsistema & " and ano = " & wk_ano & " and mes = " & wk_mes & " and parcela = " & wk_parcela & "  and cddivida = " & wk_cddivida & " and cdsubdivida = " & wk_cdsubdivida & "and tributo = " & wk_tributo
                    cmd.Connection = conn
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    Dim registros As Integer = cmd.ExecuteScalar
                    conn.Close()
                    ' The first time a tax is seen, its row is created with the tax value,
                    ' correction, fine and interest just figured.
                    If registros = 0 Then
                        cmd.CommandText = "INSERT INTO tb_notificacao_tributos(id_notificacao,ano_notificacao,numero_notificacao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,correcao,multa,juros) values (@id_notificacao,@ano_certidao,@numero_certidao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@correcao,@multa,@juros)"
                        cmd.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
                        cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wk_ano_certidao
                        cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wk_numero_certidao
                        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wk_contribuinte
                        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wk_sistema
                        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wk_seqsistema
                        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = wk_ano
                        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = wk_mes
                        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = wk_parcela
                        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = wk_cddivida
                        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wk_cdsubdivida
                        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = wk_tributo
                        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = wk_tributo_valor
                        cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wk_correcao
                        cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = wk_multa
                        cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = wk_juros
                        If conn.State = ConnectionState.Closed Then
                            conn.Open()
                        End If
                        cmd.ExecuteNonQuery()
                        conn.Close()
                    Else
                        ' An existing row has the new amounts added to it rather than replaced. A
                        ' second run for the same notice therefore adds onto the stored amounts.
                        cmd.CommandText = "update tb_notificacao_tributos set valor=valor+@valor,correcao=correcao+@correcao,multa=multa+@multa,juros=juros+@juros where  id_notificacao = @id_notificacao and ano_notificacao = @ano_certidao and numero_notificacao=@numero_certidao and contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
                        cmd.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
                        cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wk_ano_certidao
                        cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wk_numero_certidao
                        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wk_contribuinte
                        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wk_sistema
                        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wk_seqsistema
                        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = wk_ano
                        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = wk_mes
                        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = wk_parcela
                        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = wk_cddivida
                        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wk_cdsubdivida
                        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = wk_tributo
                        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = wk_tributo_valor
                        cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wk_correcao
                        cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = wk_multa
                        cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = wk_juros
                        If conn.State = ConnectionState.Closed Then
                            conn.Open()
                        End If
                        cmd.ExecuteNonQuery()
                        conn.Close()
                    End If
                    ' These resets give the next tax a clean start. They also make a tax that is
                    ' not overdue store zero correction, fine and interest.
                    wk_corrigido = 0
                    wk_correcao = 0
                    wk_multa = 0
                    wk_juros = 0
                    wk_qtd_dias = 0
                Next
                ' Per-line totals and keys are cleared before the next detail line. The totals are
                ' never returned, so they only track sums inside one line.
                wk_total_Valor = 0
                wk_total_Correcao = 0
                wk_total_Multa = 0
                wk_total_Juros = 0
                wk_contribuinte = 0
                wk_sistema = 0
                wk_seqsistema = 0
                wk_ano = 0
                wk_mes = 0
                wk_parcela = 0
                wk_cddivida = 0
                wk_cdsubdivida = 0
                wk_ano_certidao = 0
                wk_numero_certidao = 0
                wk_tributo_valor = 0
                wk_tributo_correcao = 0
                wk_tributo_multa = 0
                wk_tributo_juros = 0
                wk_data_inscricao = ""
            Next
            ' An empty string means every line and tax was stored. Any exception stops the loop
            ' where it was and returns the message, so lines already written stay written.
            Return ""
        Catch Err As Exception
            Return "Erro na Geração dos Tributos!"
        End Try
    End Function

    ''' <summary>
    ''' Returns "Erro" when no tax-payer record with that code exists, and "" otherwise. The code is
    ''' joined into the SQL text.
    ''' </summary>
    Public Function ContaContribuinte(ByVal codigo As Double)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim registros As Integer = cmd.ExecuteScalar
        conn.Close()
        If registros = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Puts the form back in its starting state. Both buttons are enabled and all filters are
    ''' emptied. Correction, fine and interest are checked, the "open, not yet a certificate" debt
    ''' option and the "no instalment plan" option are chosen, and the grid and counters are
    ''' cleared.
    ''' </summary>
    Public Sub limpar()
        FrmGerarNotificacaoDebito.Button1.Enabled = True
        FrmGerarNotificacaoDebito.Button2.Enabled = True
        FrmGerarNotificacaoDebito.TxtContribuinte.Text = ""
        FrmGerarNotificacaoDebito.CmbContribuinte.SelectedValue = -1
        FrmGerarNotificacaoDebito.CmbSistema.SelectedValue = -1
        FrmGerarNotificacaoDebito.TxtCadastroIni.Text = ""
        FrmGerarNotificacaoDebito.TxtCadastroFin.Text = ""
        FrmGerarNotificacaoDebito.TxtAnoIni.Text = ""
        FrmGerarNotificacaoDebito.TxtAnoFin.Text = ""
        FrmGerarNotificacaoDebito.TxtLimiteVencto.Text = ""
        ' The update date defaults to today, written as text in the current culture format.
        FrmGerarNotificacaoDebito.TxtVencimento.Text = Now.Date
        FrmGerarNotificacaoDebito.ChCorrecao.Checked = True
        FrmGerarNotificacaoDebito.ChMulta.Checked = True
        FrmGerarNotificacaoDebito.ChJuros.Checked = True
        FrmGerarNotificacaoDebito.RaTodos.Checked = False
        FrmGerarNotificacaoDebito.RaAbertoDA.Checked = True
        FrmGerarNotificacaoDebito.Ra_Parc_Nao.Checked = True
        FrmGerarNotificacaoDebito.Ra_Parc_Vencidos.Checked = False
        FrmGerarNotificacaoDebito.Ra_Parc_Todos.Checked = False
        ' Amounts are shown with a comma decimal separator, matching the FormatNumber output in
        ' SomarValorGrid.
        FrmGerarNotificacaoDebito.TxtValores_Acima.Text = "0,00"
        FrmGerarNotificacaoDebito.LblRegistros.Text = "0"
        FrmGerarNotificacaoDebito.LblRegistrosSEL.Text = "0"
        FrmGerarNotificacaoDebito.LblTotal.Text = "0,00"
        FrmGerarNotificacaoDebito.TxtDivida.Text = ""
        FrmGerarNotificacaoDebito.TxtSubDivida.Text = ""

        FrmGerarNotificacaoDebito.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Binds the system combo, showing "code - description" and returning the code. CAST to
    ''' varchar(max) keeps the whole description. Errors leave the combo unbound.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            FrmGerarNotificacaoDebito.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmGerarNotificacaoDebito.CmbSistema.DisplayMember = "coluna12"
            FrmGerarNotificacaoDebito.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds the list of overdue debts for the chosen filters. It first recreates the temp table.
    ''' Then it runs one filtered query on tb_cadastro_financeiro and figures correction, fine and
    ''' interest up to dt_atualizar for each row. Each overdue row goes to #temp_debitos_notific,
    ''' and finally the grid is refilled from that table. Empty string arguments mean "no filter".
    ''' Any error in the query or loop is swallowed, which leaves the grid as it was before.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro_ini As String, ByVal cadastro_fin As String, ByVal ano_ini As String, ByVal ano_fin As String, ByVal Debito_Todos As Boolean, ByVal Debito_AbertoDA As Boolean, ByVal Debito_Executados As Boolean, ByVal debitos_DoAno As Boolean, ByVal dt_atualizar As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal parcelamento_todos As Boolean, ByVal parcelamento_vencidos As Boolean, ByVal parcelamento_nao As Boolean, ByVal wunificar As String, ByVal wsomente_parc As Boolean, ByVal vencimentolimite As String, ByVal wdivida As String, ByVal wsubdivida As String)
        Dim wk_dias As Integer = 0
        Dim wk_multa As Decimal = 0
        Dim wk_correcao As Decimal = 0
        Dim wk_juros As Decimal = 0
        Dim wk_total As Decimal = 0
        Dim wk_valor_original As Decimal = 0
        Dim wk_valor_cancelado As Decimal = 0
        Dim wk_inscricao As String = ""
        Dim ds As New DataSet()
        Dim query As String
        Dim ordem_quadra As String = ""
        Dim wk_vencimento As Date

        ' Must come first: it reopens conn_temporaria with a fresh session, so the temp table
        ' starts empty, and GravaTempDebitos needs that open connection.
        CriarTempDebitos()
        ' The base filter keeps unpaid instalments, meaning pagamento is null and parcela is above
        ' 0, that have a system and fall due on or before the update date. It drops debts whose
        ' certificate is tied to a process with a data_extorno set. The process-instalment join
        ' only matters for the "executed" filter below.
        query = "Select finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.valor_pago,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao,finan.livro_numero,finan.livro_folha from tb_cadastro_financeiro as finan left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento)  where p.data_extorno is null and not finan.sistema is null and finan.pagamento is null and finan.parcela > 0 and finan.vencimento <= @vencimento"

        If contribuinte <> "" Then
            query = query + " and finan.contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            query = query + " and finan.sistema = @sistema"
        End If
        If cadastro_ini <> "" Then
            query = query + " and finan.seqsistema >= @cadastro_ini"
        End If
        If cadastro_fin <> "" Then
            query = query + " and finan.seqsistema <= @cadastro_fin"
        End If
        If ano_ini <> "" Then
            query = query + " and finan.ano >= @ano_ini"
        End If
        If ano_fin <> "" Then
            query = query + " and finan.ano <= @ano_fin"
        End If
        ' Unless "all" or "this year" debts are chosen, only debts already inscribed, those with a
        ' data_inscricao_divida, are kept.
        If Debito_Todos = False And debitos_DoAno = False Then
            query = query + " and  not finan.data_inscricao_divida is null"
        End If
        ' "No instalment plan" keeps debt code 0, while "only plans" keeps codes above 0. If both
        ' are set, no row can match.
        If parcelamento_nao = True Then
            query = query + " and finan.cddivida = 0"
        End If
        If wsomente_parc Then
            query = query + " and finan.cddivida > 0"
        End If
        If wdivida <> "" Then
            query = query & " and finan.cddivida = @wdivida"
        End If
        If wsubdivida <> "" Then
            query = query & " and finan.cdsubdivida = @wsubdivida"
        End If

        ' "Open" keeps debts with no certificate number. "Executed" keeps debts with a certificate
        ' but no matching process instalment.
        If Debito_AbertoDA = True Then
            query = query + " and finan.numero_certidao is null"
        End If
        If Debito_Executados = True Then
            query = query + " and not finan.numero_certidao is null and processo.najuizamento is null"
        End If
        ' "This year" keeps only debts not yet inscribed, which is the opposite of the inscription
        ' filter above.
        If debitos_DoAno Then
            query = query + " and finan.data_inscricao_divida is null"
        End If
        ' The sort order groups rows by taxpayer, system and register, so the temp table is filled
        ' in that order.
        query = query + " order by finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.cddivida,finan.cdsubdivida,finan.mes,finan.parcela"


        Try
            Dim da As New SqlDataAdapter(query, conn)
            ' Each optional parameter is added only when its clause was added above. The two If
            ' chains must stay in step, or the query fails with a missing parameter.
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = dt_atualizar
            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            End If
            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro_ini <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro_ini", SqlDbType.BigInt).Value = cadastro_ini
            End If
            If cadastro_fin <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro_fin", SqlDbType.BigInt).Value = cadastro_fin
            End If
            If ano_ini <> "" Then
                da.SelectCommand.Parameters.Add("@ano_ini", SqlDbType.Int).Value = ano_ini
            End If
            If ano_fin <> "" Then
                da.SelectCommand.Parameters.Add("@ano_fin", SqlDbType.Int).Value = ano_fin
            End If
            If wdivida <> "" Then
                da.SelectCommand.Parameters.Add("@wdivida", SqlDbType.Int).Value = wdivida
            End If
            If wsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@wsubdivida", SqlDbType.Int).Value = wsubdivida
            End If

            ' Allows up to 120 seconds for this query, which may scan the whole financial table.
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            For Each linha As DataRow In ds.Tables(0).Rows

                ' A null cancelled amount counts as 0.
                If Not IsDBNull(linha("valor_cancelado")) Then
                    wk_valor_cancelado = linha("valor_cancelado").ToString
                Else
                    wk_valor_cancelado = 0
                End If

                If Not IsDBNull(linha("data_inscricao_divida")) Then
                    wk_inscricao = linha("data_inscricao_divida").ToString
                Else
                    wk_inscricao = ""
                End If

                If Not IsDBNull(linha("valor")) Then
                    wk_valor_original = linha("valor").ToString
                Else
                    wk_valor_original = 0
                End If

                ' The working value is the original amount minus cancellations. For example, 100
                ' with 20 cancelled is worked as 80, and 80 is what is stored as the line's value.
                wk_valor_original -= wk_valor_cancelado

                wk_vencimento = linha("vencimento").ToString

                ' Because the query keeps due dates up to the update date, only debts due exactly
                ' on that date reach the else branch, and they are not written to the temp table.
                If dt_atualizar > wk_vencimento Then
                    If chcorrecao Then
                        wk_correcao = objGeral.CalculaCorrecao(wk_vencimento, dt_atualizar, wk_valor_original)
                        wk_total = wk_valor_original + wk_correcao
                    Else
                        wk_total = wk_valor_original
                    End If
                    ' Whole calendar days are counted the same way as in GerarTributos, with the
                    ' same weekend rule following.
                    wk_dias = DateDiff(DateInterval.Day, wk_vencimento, dt_atualizar)
                    'Não conta sábado e domingo
                    If Not wk_dias > 2 Then
                        ' With Sunday as 1 and Saturday as 7, a debt due on a weekend and updated
                        ' at most 2 days later counts 0 days. A Saturday due date updated on the
                        ' Monday is one such case.
                        Dim data_venc As Integer = Weekday(wk_vencimento)
                        If data_venc = 1 Or data_venc = 7 Then
                            wk_dias = 0
                        End If
                    End If
                    If chmulta Then
                        ' The fine is figured on the amount already carrying correction, with the
                        ' net original value passed alongside.
                        wk_multa = objGeral.CalculaMulta(wk_vencimento, dt_atualizar, wk_total, wk_dias, wk_inscricao, 0, wk_valor_original)
                    Else
                        wk_multa = 0
                    End If
                    wk_total += wk_multa
                    If chjuros Then
                        ' When WkAcumulaMulta starts with "1", interest is figured without the
                        ' fine. Otherwise the fine is included in the base.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            wk_juros = objGeral.CalculaJuros(wk_vencimento, dt_atualizar, wk_total - wk_multa, wk_dias, wk_inscricao, 0)
                        Else
                            wk_juros = objGeral.CalculaJuros(wk_vencimento, dt_atualizar, wk_total, wk_dias, wk_inscricao, 0)
                        End If
                    Else
                        wk_juros = 0
                    End If
                    ' The suggested value is net original plus correction, fine and interest. With
                    ' 80 net, 4 correction, 2 fine and 1 interest, 87 is stored as valor_sugerido.
                    wk_total += wk_juros

                    ' Cleared for every row, so only the IPTU case below can give a row a block
                    ' and number. The values are stored in the temp table and used by the quadra
                    ' grouping in AlimentaGrid.
                    quadra = "" : numero_imo = ""
                    ' IPTU register data for the current WkExercicio is loaded only when system
                    ' "2" is filtered and taxpayers are not unified, the only case where grouping
                    ' by block is offered.
                    If sistema = "2" And wunificar = "N" Then
                        BuscaDadosIptu(WkExercicio, linha("seqsistema").ToString)
                    End If

                    ' Dates and book fields travel as text. GravaTempDebitos turns empty strings
                    ' into nulls, so every line starts with null notice numbers, and only
                    ' GerarCertidoes stamps them, on the lines of marked rows.
                    GravaTempDebitos(linha("contribuinte").ToString, linha("sistema").ToString, linha("seqsistema").ToString, linha("ano").ToString, linha("mes").ToString, linha("parcela").ToString, linha("cddivida").ToString, linha("cdsubdivida").ToString, linha("vencimento").ToString, linha("data_inscricao_divida").ToString, wk_valor_original, wk_correcao, wk_multa, wk_juros, wk_total, linha("livro_numero").ToString, linha("livro_folha").ToString, "", "", quadra, numero_imo)
                Else
                    ' Nothing is written for this row. These resets only clear the working values
                    ' before the next row.
                    wk_dias = 0
                    wk_correcao = 0
                    wk_multa = 0
                    wk_juros = 0
                    wk_total = wk_valor_original
                End If
                ' Lets the form repaint and respond during long loops. It also lets other form
                ' events run while the method is still inside the loop.
                My.Application.DoEvents()
13:
            Next

            ' The block-order option is offered only in the same case where block data was loaded,
            ' so the grouping query can use the quadra and numero columns.
            If sistema = "2" And wunificar = "N" Then
                Dim msg As MsgBoxResult = MsgBox("Ordenar Emissão por Quadra?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If msg = MsgBoxResult.Yes Then
                    ordem_quadra = "S"
                End If
            End If

            ' The grid is rebuilt only after every row has been written to the temp table.
            AlimentaGrid(wunificar, ordem_quadra)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks every grid row whose corrected total is at or above the given value and never unmarks
    ''' any. With a limit of 100, a row of 99.99 keeps its mark state, while a row of 100 is marked.
    ''' The total labels are not recalculated here.
    ''' </summary>
    Public Sub ValorMaior(valor As Decimal)
        For Each linha As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            If linha.Cells("corrigido").Value >= valor Then
                linha.Cells("selecao").Value = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Marks each grid row whose taxpayer, system or register has at least QtdParcela debt lines in
    ''' the temp table, and unmarks every other row. An optional due-date limit applies to the
    ''' count. For example, with 3 required, a register with 2 qualifying lines is unmarked. The
    ''' total labels are not recalculated here.
    ''' </summary>
    Public Sub QtdParcela(QtdParcela As Decimal, limitevencto As String)
        Dim wk_contribuinte As Double = 0
        Dim wk_sistema As Integer = 0
        Dim wk_seqsistema As Double = 0
        Dim wk_qtd_parcela As Integer = 0
        Dim wk_sql As String = ""

        For Each linha As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            wk_contribuinte = linha.Cells("contribuinte").Value
            wk_seqsistema = linha.Cells("cadastro").Value
            wk_sistema = linha.Cells("sistema").Value
            ' A row with register 0 counts by taxpayer, or by taxpayer and system. Unified rows
            ' have both values at 0, so all their lines are counted. Other rows count exactly
            ' their own system and register.
            If wk_seqsistema = 0 Then
                If wk_sistema = 0 Then
                    wk_sql = "Select count(*) from #temp_debitos_notific where contribuinte = @contribuinte"
                Else
                    wk_sql = "Select count(*) from #temp_debitos_notific where contribuinte = @contribuinte and sistema = " & wk_sistema & ""
                End If
            Else
                wk_sql = "Select count(*) from #temp_debitos_notific where contribuinte = @contribuinte and sistema = @sistema and seqsistema = @seqsistema"
            End If
            ' With a limit date, only lines due on or before it are counted.
            If limitevencto <> "" Then
                wk_sql += " and vencimento <= @vencimento"
            End If
            Dim cmd As New SqlCommand("", conn_temporaria)
            cmd.CommandText = wk_sql
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wk_contribuinte
            If wk_seqsistema <> 0 Then
                cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = wk_seqsistema
            End If

            If wk_sistema <> 0 Then
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wk_sistema
            End If
            If limitevencto <> "" Then
                cmd.Parameters.Add("vencimento", SqlDbType.Date).Value = limitevencto
            End If
            cmd.Connection = conn_temporaria
            ' The temp table can only be queried through this connection. It must still be the
            ' session that ConsultaDivida opened.
            If conn_temporaria.State = ConnectionState.Closed Then
                conn_temporaria.Open()
            End If
            wk_qtd_parcela = cmd.ExecuteScalar

            Dim cmd2 As New SqlCommand("", conn)
            If wk_qtd_parcela >= QtdParcela Then
                ' marca
                linha.Cells("selecao").Value = True
            Else
                'desmarca
                linha.Cells("selecao").Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the grid from the temp table, one row per group with the summed suggested value. With
    ''' wunificar "S" a group is a taxpayer. Otherwise it is a taxpayer, system and register, with
    ''' block and number added when ordem_quadra is set. Every new row starts unmarked.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal wunificar As String, ByVal ordem_quadra As String)
        Dim wcontador As Integer = 0
        Dim cell1 As DataGridViewCheckBoxCell
        Dim cell2 As DataGridViewCell
        Dim cell3 As DataGridViewCell
        Dim cell4 As DataGridViewCell
        Dim cell5 As DataGridViewCell
        Dim cell6 As DataGridViewCell

        Dim ds As New DataSet
        Dim sql As String
        ' In unified mode there is no system or register to group by. The grid shows 0 for both,
        ' and QtdParcela and GerarCertidoes read that 0 as "whole taxpayer".
        If wunificar = "S" Then
            sql = "Select temp.contribuinte,tb_contribuinte.nome,sum(temp.valor_sugerido) as total from #temp_debitos_notific as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome"
        Else
            If ordem_quadra = "" Then
                sql = "Select temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema,sum(temp.valor_sugerido) as total from #temp_debitos_notific as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema"
            Else
                sql = "Select temp.quadra,temp.numero,temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema,sum(temp.valor_sugerido) as total from #temp_debitos_notific as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.quadra,temp.numero,temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema"
            End If
        End If

        Try
            ' Reads the session temp table, so it works only while the connection that
            ' ConsultaDivida used is still open.
            Dim da As New SqlDataAdapter(sql, conn_temporaria)

            da.Fill(ds)
            FrmGerarNotificacaoDebito.GridItens.Rows.Clear()
            For Each linha As DataRow In ds.Tables(0).Rows
                ' Cells are added by position: mark, taxpayer, name, system, register, total.
                ' Other methods read them by the names "selecao", "contribuinte", "sistema",
                ' "cadastro" and "corrigido", so the grid's columns must keep this order.
                Dim row As New DataGridViewRow
                ' Groups whose total is zero or negative get no row, so they can never be selected
                ' or turned into a notice.
                If linha("total").ToString > 0 Then
                    '0 - Opção (marca ou não) do grid
                    cell1 = New DataGridViewCheckBoxCell
                    cell1.Value = False
                    row.Cells.Add(cell1)

                    '1-Contribuinte
                    cell2 = New DataGridViewTextBoxCell
                    cell2.Value = linha("contribuinte").ToString
                    row.Cells.Add(cell2)

                    '2-Nome Contribuinte
                    cell3 = New DataGridViewTextBoxCell
                    cell3.Value = linha("nome").ToString
                    row.Cells.Add(cell3)

                    '3-Sistema
                    cell4 = New DataGridViewTextBoxCell
                    If wunificar = "S" Then
                        cell4.Value = 0
                    Else
                        cell4.Value = linha("sistema").ToString
                    End If
                    row.Cells.Add(cell4)

                    '4-Cadastro
                    cell5 = New DataGridViewTextBoxCell
                    If wunificar = "S" Then
                        cell5.Value = 0
                    Else
                        cell5.Value = linha("seqsistema").ToString
                    End If
                    row.Cells.Add(cell5)

                    '5-Total
                    cell6 = New DataGridViewTextBoxCell
                    cell6.Value = linha("total").ToString
                    row.Cells.Add(cell6)

                    FrmGerarNotificacaoDebito.GridItens.Rows.Add(row)
                End If
                My.Application.DoEvents()
                wcontador += 1
                row = Nothing
            Next
            ' Refreshes the counters. Since every row starts unmarked, the selected total is 0
            ' after a rebuild.
            SomarValorGrid()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Recounts all grid rows and the marked ones, and sums the corrected totals of the marked rows
    ''' into the total label, formatted with 2 decimals.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim wTotalGeral As Decimal = 0
        Dim wTotalRegistros As Integer = 0
        Dim wTotalRegistrosSel As Integer = 0
        For Each linha As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            If linha.Cells("selecao").Value = True Then
                wTotalGeral += linha.Cells("corrigido").Value
                wTotalRegistrosSel += 1
            End If
            wTotalRegistros += 1
        Next
        FrmGerarNotificacaoDebito.LblTotal.Text = FormatNumber(wTotalGeral, 2)
        FrmGerarNotificacaoDebito.LblRegistros.Text = wTotalRegistros
        FrmGerarNotificacaoDebito.LblRegistrosSEL.Text = wTotalRegistrosSel
    End Sub

    ''' <summary>
    ''' Marks or unmarks every row, then refreshes the counters.
    ''' </summary>
    Public Sub Selecao(ByVal opcao As Boolean)
        For Each linha As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            If opcao Then
                linha.Cells("selecao").Value = True
            Else
                linha.Cells("selecao").Value = False
            End If
        Next
        SomarValorGrid()
    End Sub

    ''' <summary>
    ''' Inserts one debt line into the temp table. Its values come from ConsultaDivida and its
    ''' notice numbers may be empty. The command runs on conn_temporaria, which must already be
    ''' open, since this method never opens it. It stamps today's date as the generation date.
    ''' </summary>
    Public Sub GravaTempDebitos(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal vencimento As Date, ByVal data_inscricao As String, ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal valor_sugerido As Decimal, ByVal livro As String, ByVal folha As String, ByVal ano_notificacao As String, ByVal numero_notificacao As String, ByVal quadra As String, ByVal numero As String)

        Dim cmd As New SqlCommand("", conn_temporaria)
        Try
            cmd.CommandText = "insert into #temp_debitos_notific(data_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,data_inscricao,valor,correcao,multa,juros,valor_sugerido,livro,folha,ano_notificacao,numero_notificacao,quadra,numero) values (@data_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@data_inscricao,@valor,@correcao,@multa,@juros,@valor_sugerido,@livro,@folha,@ano_notificacao,@numero_notificacao,@quadra,@numero) "
            cmd.Parameters.Add("@data_geracao", SqlDbType.Date).Value = Now.Date
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            ' Optional text values are sent as nulls when empty, so the temp table can tell
            ' numbered lines from unnumbered ones. AtualizaNumeronotificacaoFinan relies on that
            ' difference.
            If data_inscricao <> "" Then
                cmd.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = data_inscricao
            Else
                cmd.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = DBNull.Value
            End If
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            If livro <> "" Then
                cmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            Else
                cmd.Parameters.Add("@livro", SqlDbType.Int).Value = DBNull.Value
            End If
            If folha <> "" Then
                cmd.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            Else
                cmd.Parameters.Add("@folha", SqlDbType.Int).Value = DBNull.Value
            End If
            If ano_notificacao <> "" Then
                cmd.Parameters.Add("@ano_notificacao", SqlDbType.Int).Value = ano_notificacao
            Else
                cmd.Parameters.Add("@ano_notificacao", SqlDbType.Int).Value = DBNull.Value
            End If
            If numero_notificacao <> "" Then
                cmd.Parameters.Add("@numero_notificacao", SqlDbType.BigInt).Value = numero_notificacao
            Else
                cmd.Parameters.Add("@numero_notificacao", SqlDbType.BigInt).Value = DBNull.Value
            End If
            ' Block and number are limited to 10 characters, the same width as the temp table
            ' columns.
            cmd.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
            cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero

            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' A failed insert only shows a message. ConsultaDivida carries on, so that debt is
            ' left out of the grid and of any notice.
            MsgBox("Erro na Gravação do Temporário, entre em contato com suporte técnico!")
        End Try

    End Sub

    ''' <summary>
    ''' Gives the debt search a fresh, empty temp table. Closing an open conn_temporaria ends its
    ''' session, which drops any earlier #temp_debitos_notific. It then reopens the connection with
    ''' StringConexao and creates the table. Errors in the create are swallowed.
    ''' </summary>
    Public Sub CriarTempDebitos()
        If conn_temporaria.State = ConnectionState.Open Then
            conn_temporaria.Close()
        End If
        conn_temporaria.ConnectionString = StringConexao
        conn_temporaria.Open()
        Dim cmd As New SqlCommand("", conn_temporaria)
        Try
            ' The columns mirror tb_notificacao_debitos_det in the same order, plus quadra and
            ' numero. AtualizaNumeronotificacaoFinan copies by position and leaves those two out.
            cmd.CommandText = "create table #temp_debitos_notific(data_geracao date,contribuinte bigint,sistema int,seqsistema bigint,ano int,mes int,parcela int,cddivida int,cdsubdivida int,vencimento date,data_inscricao date,valor decimal(18,2),correcao decimal(18,2),multa decimal(18,2),juros decimal(18,2),valor_sugerido decimal(18,2),livro int,folha int,ano_notificacao int,numero_notificacao bigint,quadra varchar(10),numero varchar(10))"
            cmd.Connection = conn_temporaria
            cmd.ExecuteNonQuery()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns every marked grid row into one numbered notice. For each of its temp lines it loads
    ''' the address for the line's system, adds the line to the notice header and writes the notice
    ''' number back into the temp table. It then copies the numbered lines to the detail table and
    ''' closes the temp connection, which ends the temp table. The connection is closed only after
    ''' that copy.
    ''' </summary>
    Public Sub GerarCertidoes(ByVal id_notificacao As Double)
        Dim wk_contador As Double = 0
        Dim wk_notificacao_numero As Double = 0
        Dim wk_contribuinte As Double = 0
        Dim wk_sistema As Integer = 0
        Dim wk_cadastro As Double = 0
        Dim wk_valor_corrigido As Decimal = 0
        Dim ds As New DataSet
        Dim sql As String = ""
        Dim wk_contribuinte_centro_custo As Long = 0
        Dim wk_msg As String = ""

        ' Numbers start one above the highest notice number of the year. With a highest number of
        ' 57, three marked rows get 58, 59 and 60.
        wk_notificacao_numero = BuscaNrnotificacao()

        For Each linha As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            If linha.Cells("selecao").Value = True Then
                wk_contador += 1
                wk_contribuinte = linha.Cells("contribuinte").Value
                FrmGerarNotificacaoDebito.LblProcessando.Text = "Processando: " & wk_contador
                FrmGerarNotificacaoDebito.LblProcessando.Refresh()
                wk_sistema = linha.Cells("sistema").Value
                wk_cadastro = linha.Cells("cadastro").Value
                ' A unified row, with system and register 0, takes all of the taxpayer's lines.
                ' Any other row takes only its own system and register. The values are joined into
                ' the SQL text.
                If wk_sistema = 0 And wk_cadastro = 0 Then
                    sql = "Select * from #temp_debitos_notific where contribuinte = " & wk_contribuinte & " order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
                Else
                    sql = "Select * from #temp_debitos_notific where contribuinte = " & wk_contribuinte & " and sistema = " & wk_sistema & " and seqsistema = " & wk_cadastro & " order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
                End If

                Dim da As New SqlDataAdapter(sql, conn_temporaria)
                ' The same DataSet is filled for each marked row. The ds.Clear below empties it so
                ' the next row does not see earlier lines.
                da.Fill(ds)
                My.Application.DoEvents()
                For Each linha_debitos As DataRow In ds.Tables(0).Rows
                    My.Application.DoEvents()
                    wk_sistema = linha_debitos("sistema").ToString
                    wk_cadastro = linha_debitos("seqsistema").ToString
                    wk_valor_corrigido = linha_debitos("valor_sugerido").ToString
                    wk_contribuinte_centro_custo = linha_debitos("contribuinte").ToString
                    ' Clears the identity, main and delivery address fields before the lookup, so
                    ' a line whose system has no lookup, or whose lookup finds nothing, is
                    ' recorded with blanks.
                    cpf_cnpj = "" : rg_inscrestadual = "" : endereco = "" : bairro = "" : complemento = "" : cidade = 0 : estado = 0 : cep = "" : setor = "" : quadra = "" : lote = "" : razao_social = "" : compromissario = "" : endereco_entrega = "" : bairro_entrega = "" : complemento_entrega = "" : cidade_entrega = 0 : estado_entrega = 0 : cep_entrega = "" 'limpar variaveis
                    ' The lookup depends on the line's system. Code 1 reads the water register, 2
                    ' the IPTU register for WkExercicio, 3, 4 and 8 the fiscal register, and 6 the
                    ' taxpayer record. Each lookup fills the shared fields passed on the next
                    ' call.
                    If wk_sistema = 1 Then BuscaDadosAgua(wk_cadastro, wk_contribuinte)
                    If wk_sistema = 2 Then BuscaDadosIptu(WkExercicio, wk_cadastro)
                    If wk_sistema = 3 Or wk_sistema = 4 Or wk_sistema = 8 Then BuscaDadosFiscal(wk_cadastro)
                    If wk_sistema = 6 Then BuscaContribuinte(wk_contribuinte)
                    ' Called once per debt line. The header is keyed by notice, taxpayer, system
                    ' and register, so the first line of a register creates the header and later
                    ' lines add their values to it. One notice number can therefore hold several
                    ' register headers in unified mode.
                    wk_msg = Gravanotificacao_Debitos(id_notificacao, WkExercicio, wk_notificacao_numero, wk_contribuinte, wk_sistema, wk_cadastro, wk_valor_corrigido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social, endereco_entrega, bairro_entrega, complemento_entrega, cidade_entrega, estado_entrega, cep_entrega)
                    If wk_msg <> "" Then
                        MsgBox("Erro na gravação Execução de Débitos Contribuinte " & wk_contribuinte)
                    Else
                        Dim cmd As New SqlCommand("", conn_temporaria)
                        ' Stamps the notice year and number on all temp lines of this taxpayer,
                        ' system and register. That marks them for copying by
                        ' AtualizaNumeronotificacaoFinan. When the header write fails, this step
                        ' is skipped, so those lines are not stamped here.
                        cmd.CommandText = "update #temp_debitos_notific set ano_notificacao = @ano_notificacao,numero_notificacao = @numero_notificacao where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema"
                        cmd.Parameters.Add("@ano_notificacao", SqlDbType.Int).Value = WkExercicio
                        cmd.Parameters.Add("@numero_notificacao", SqlDbType.BigInt).Value = wk_notificacao_numero
                        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wk_contribuinte
                        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wk_sistema
                        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wk_cadastro

                        cmd.ExecuteNonQuery()
                        cmd = Nothing
                    End If

                Next
                da = Nothing
                ds.Clear()
                ' The next marked row gets the next number, even if some of its lines failed to
                ' record.
                wk_notificacao_numero += 1
            End If

        Next
        ' The copy to the detail table must happen before the connection closes below, because
        ' closing it ends the temp table.
        AtualizaNumeronotificacaoFinan(id_notificacao)

        conn_temporaria.Close()

    End Sub

    ''' <summary>
    ''' Copies the numbered temp lines into tb_notificacao_debitos_det with id_notificacao as the
    ''' last column. It is a positional insert, so the detail table's column order must match this
    ''' list. Errors are swallowed.
    ''' </summary>
    Public Sub AtualizaNumeronotificacaoFinan(ByVal id_notificacao As Double)
        Dim cmd As New SqlCommand("", conn_temporaria)
        Try
            ' The filter is only that numero_notificacao is set, which GerarCertidoes stamped on
            ' the lines of marked rows.
            cmd.CommandText = "insert into tb_notificacao_debitos_det Select data_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,data_inscricao,valor,correcao,multa,juros,valor_sugerido,livro,folha,ano_notificacao,numero_notificacao," & id_notificacao & " from #temp_debitos_notific where not numero_notificacao is null"
            cmd.ExecuteNonQuery()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records one debt line in a notice header. If no header exists for the notice, taxpayer,
    ''' system and register, it inserts one with the address data. Otherwise it adds valor_corrigido
    ''' to the stored value. For example, lines of 100 and 50 leave 150. It returns "" on success,
    ''' or shows the error and returns "Erro".
    ''' </summary>
    Public Function Gravanotificacao_Debitos(ByVal id_notificacao As Double, ByVal notificacao_exercicio As Integer, ByVal notificacao_numero As Double, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal valor_corrigido As Decimal, ByVal cpf_cnpj As String, ByVal rg_inscrestadual As String, ByVal endereco As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As Integer, ByVal estado As Integer, ByVal cep As String, ByVal setor As String, ByVal quadra As String, ByVal lote As String, ByVal razao_social As String, ByVal endereco_entrega As String, ByVal bairro_entrega As String, ByVal complemento_entrega As String, ByVal cidade_entrega As Integer, ByVal estado_entrega As Integer, ByVal cep_entrega As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_notificacao_debitos WHERE id_notificacao=@id_notificacao and notificacao_exercicio=@notificacao_exercicio and notificacao_numero=@notificacao_numero and contribuinte=@contribuinte and sistema=@sistema and cadastro=@cadastro"
            cmd.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
            cmd.Parameters.Add("@notificacao_exercicio", SqlDbType.Int).Value = notificacao_exercicio
            cmd.Parameters.Add("@notificacao_numero", SqlDbType.BigInt).Value = notificacao_numero
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim registros As Integer = cmd.ExecuteScalar
            conn.Close()
            Dim cmd2 As New SqlCommand("", conn)
            ' Only the insert needs the address parameters. Both commands share the key and value
            ' parameters added after this block.
            If registros = 0 Then
                cmd2.CommandText = "INSERT INTO tb_notificacao_debitos(id_notificacao, notificacao_exercicio, notificacao_numero, contribuinte,sistema, cadastro, valor_corrigido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social,endereco_entrega,bairro_entrega,complemento_entrega,cidade_entrega,estado_entrega,cep_entrega,compromissario) VALUES (@id_notificacao,@notificacao_exercicio,@notificacao_numero,@contribuinte,@sistema,@cadastro,@valor_corrigido,@cpf_cnpj,@rg_inscrestadual, @endereco, @bairro, @complemento, @cidade, @estado, @cep, @setor, @quadra, @lote, @razao_social,@endereco_entrega,@bairro_entrega, @complemento_entrega,@cidade_entrega,@estado_entrega,@cep_entrega,@compromissario)"
                cmd2.Parameters.Add("@cpf_cnpj", SqlDbType.VarChar, 14).Value = cpf_cnpj
                cmd2.Parameters.Add("@rg_inscrestadual", SqlDbType.VarChar, 20).Value = rg_inscrestadual
                cmd2.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
                cmd2.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
                cmd2.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
                cmd2.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
                cmd2.Parameters.Add("@estado", SqlDbType.Int).Value = estado
                cmd2.Parameters.Add("@cep", SqlDbType.VarChar, 15).Value = cep
                cmd2.Parameters.Add("@setor", SqlDbType.VarChar, 10).Value = setor
                cmd2.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
                cmd2.Parameters.Add("@lote", SqlDbType.VarChar, 10).Value = lote
                cmd2.Parameters.Add("@razao_social", SqlDbType.VarChar, 150).Value = razao_social
                cmd2.Parameters.Add("@endereco_entrega", SqlDbType.VarChar, 200).Value = endereco_entrega
                cmd2.Parameters.Add("@bairro_entrega", SqlDbType.VarChar, 150).Value = bairro_entrega
                cmd2.Parameters.Add("@complemento_entrega", SqlDbType.VarChar, 150).Value = complemento_entrega
                cmd2.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = cidade_entrega
                cmd2.Parameters.Add("@estado_entrega", SqlDbType.Int).Value = estado_entrega
                cmd2.Parameters.Add("@cep_entrega", SqlDbType.VarChar, 15).Value = cep_entrega
                ' Takes compromissario from the class field, since this method has no parameter of
                ' that name.
                cmd2.Parameters.Add("@compromissario", SqlDbType.VarChar).Value = compromissario
            Else
                cmd2.CommandText = "update tb_notificacao_debitos set valor_corrigido=valor_corrigido + @valor_corrigido where id_notificacao=@id_notificacao and notificacao_exercicio=@notificacao_exercicio and notificacao_numero=@notificacao_numero and contribuinte=@contribuinte and sistema=@sistema and cadastro=@cadastro"
            End If
            cmd2.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
            cmd2.Parameters.Add("@notificacao_exercicio", SqlDbType.Int).Value = notificacao_exercicio
            cmd2.Parameters.Add("@notificacao_numero", SqlDbType.BigInt).Value = notificacao_numero
            cmd2.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd2.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd2.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            ' The connection is closed after the count and reopened for the write, so the two
            ' statements do not run in one transaction.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmd2.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Inserts the run's summary row into tb_notificacao, with the filters used, the user and the
    ''' date. It returns that row's new id, which is the id_notificacao passed to GerarCertidoes,
    ''' AtualizaNumeronotificacaoFinan and GerarTributos. On error it returns the text "Erro", so
    ''' callers get either a number or that text.
    ''' </summary>
    Public Function Gravanotificacao(ByVal sistema As String, ByVal exercicio_inicial As String, ByVal exercicio_final As String, ByVal executa_parcelamento As String, ByVal divida As String, ByVal valor_acima As Decimal, ByVal tipo_notificacao As String, ByVal vencimento As Date)
        Try
            Dim wRetorno As Double = 0
            Dim cmd As New SqlCommand("", conn)
            ' In Visual Basic an empty string equals Nothing, so both a missing and a blank system
            ' are stored as 0.
            If sistema = Nothing Then
                sistema = 0
            End If
            cmd.CommandText = "INSERT INTO tb_notificacao(data_geracao,usuario,sistema,exercicio_inicial,exercicio_final,executa_parcelamento,divida,valor_acima,tipo_notificacao,vencimento) VALUES (@data_geracao,@usuario,@sistema,@exercicio_inicial,@exercicio_final,@executa_parcelamento,@divida,@valor_acima,@tipo_notificacao,@vencimento)"
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@exercicio_inicial", SqlDbType.VarChar, 4).Value = exercicio_inicial
            cmd.Parameters.Add("@exercicio_final", SqlDbType.VarChar, 4).Value = exercicio_final
            cmd.Parameters.Add("@executa_parcelamento", SqlDbType.VarChar, 20).Value = executa_parcelamento
            cmd.Parameters.Add("@divida", SqlDbType.VarChar, 20).Value = divida
            cmd.Parameters.Add("@valor_acima", SqlDbType.Decimal).Value = valor_acima
            cmd.Parameters.Add("@tipo_notificacao", SqlDbType.VarChar, 20).Value = tipo_notificacao
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteNonQuery returns the number of rows affected. Only when the insert took
            ' effect is that number replaced by the new id.
            wRetorno = cmd.ExecuteNonQuery()

            If wRetorno > 0 Then
                ' @@IDENTITY is per session, so it has to be read on this same open connection
                ' before the conn.Close below.
                wRetorno = fIdentity()
            End If

            conn.Close()

            Return wRetorno
        Catch ex As Exception

            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reads the last identity value created on conn's session. It returns -99 if the read fails.
    ''' </summary>
    Public Function fIdentity() As Integer
        Dim wRetorno As Integer
        Try

            Dim ds As New DataSet
            ' The adapter runs on conn as it is. Gravanotificacao has it open, so the same session
            ' is used.
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            wRetorno = Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            wRetorno = -99
        End Try
        Return wRetorno
    End Function

    ''' <summary>
    ''' Gives the next free notice number for WkExercicio. It looks at the highest number among
    ''' notices whose summary row has no data_estorno, then adds 1. Because of the join, numbers of
    ''' reversed notices can be handed out again.
    ''' </summary>
    Public Function BuscaNrnotificacao()
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select max(notificacao_numero) from tb_notificacao_debitos inner JOIN tb_notificacao on tb_notificacao_debitos.id_notificacao = tb_notificacao.id where notificacao_exercicio = " & WkExercicio & " and tb_notificacao.data_estorno is null"
            cmd.CommandTimeout = 120
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' When the year has no notices, the maximum is null. Converting it to Integer throws,
            ' and the Catch returns 1, so the first notice of a year is numbered 1.
            Dim numero As Integer = cmd.ExecuteScalar
            numero = numero + 1
            conn.Close()
            Return numero
        Catch ex As Exception
            Return 1
        End Try
    End Function


    ''' <summary>
    ''' Fills the shared address fields from the first water-connection row of the register.
    ''' CPF/CNPJ and RG come from the taxpayer, and the street name comes through BuscaLogradouro.
    ''' When no row exists it only shows a message, leaving the fields as GerarCertidoes cleared
    ''' them.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double, ByVal contribuinte As Double)
        Dim wk_ds_Agua As New DataSet
        Dim wk_da_Agua As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
        wk_da_Agua.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        wk_da_Agua.SelectCommand.CommandTimeout = 120
        wk_da_Agua.Fill(wk_ds_Agua)
        If wk_ds_Agua.Tables(0).Rows.Count > 0 Then
            Dim x As DataRow
            x = wk_ds_Agua.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(contribuinte)
            rg_inscrestadual = BuscaRGContribuinte(contribuinte)
            ' The address is "street, N.º number". An unknown street code gives "Erro, N.º 12",
            ' because BuscaLogradouro returns "Erro".
            endereco = BuscaLogradouro(x.Item("cod_logradouro")) & ", N.º " & x.Item("numero").ToString
            bairro = x.Item("bairro").ToString
            complemento = x.Item("complemento").ToString
            ' Null city or state codes become 0, because these fields are integers.
            If Not IsDBNull(x.Item("cidade")) Then
                cidade = x.Item("cidade").ToString
            Else
                cidade = 0
            End If
            If Not IsDBNull(x.Item("uf")) Then
                estado = x.Item("uf").ToString
            Else
                estado = 0
            End If

            cep = x.Item("cep").ToString
            setor = x.Item("cod_setor").ToString
            quadra = x.Item("quadra").ToString
            lote = x.Item("lote").ToString
            razao_social = ""
            ' The delivery address uses the stored text directly rather than looking up a street
            ' code.
            endereco_entrega = x.Item("endereco_entrega") & ", N.º " & x.Item("numero_entrega").ToString
            bairro_entrega = x.Item("bairro_entrega").ToString
            complemento_entrega = x.Item("complemento_entrega").ToString
            If Not IsDBNull(x.Item("cidade_entrega")) Then
                cidade_entrega = x.Item("cidade_entrega").ToString
            Else
                cidade_entrega = 0
            End If
            If Not IsDBNull(x.Item("uf_entrega")) Then
                estado_entrega = x.Item("uf_entrega").ToString
            Else
                estado_entrega = 0
            End If

            cep_entrega = x.Item("cep_entrega").ToString
        Else
            MsgBox("Cadastro de Agua: " & cadastro & " não encontrado!")
        End If

    End Sub
    ''' <summary>
    ''' Fills the shared fields from the fiscal register. Taxpayer CPF/CNPJ and RG are used unless
    ''' the register has its own CPF/CNPJ or state inscription, which then win. Block fields are
    ''' blank, and the company name comes from the register. Any failure, including a register not
    ''' found, only shows a message naming the register.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim wk_ds_Fiscal As New DataSet
            Dim wk_da_Fiscal As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            wk_da_Fiscal.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            wk_da_Fiscal.SelectCommand.CommandTimeout = 120
            wk_da_Fiscal.Fill(wk_ds_Fiscal)
            Dim x As DataRow
            ' Takes the first row without checking the count. A missing register throws here and
            ' goes straight to the message.
            x = wk_ds_Fiscal.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(x.Item("contribuinte"))
            If Not IsDBNull(x.Item("cpfcnpj")) Then
                cpf_cnpj = x.Item("cpfcnpj")
            End If
            rg_inscrestadual = BuscaRGContribuinte(x.Item("contribuinte"))
            If Not IsDBNull(x.Item("inscr_estadual")) Then
                rg_inscrestadual = x.Item("inscr_estadual")
            End If

            endereco = BuscaLogradouro(x.Item("logradouro")) & ", N.º " & x.Item("numero").ToString
            bairro = x.Item("bairro").ToString
            complemento = x.Item("complemento").ToString
            cidade = x.Item("cidade")
            estado = x.Item("uf")
            cep = x.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = x.Item("razaosocial").ToString
            endereco_entrega = x.Item("endereco_entrega") & ", N.º " & x.Item("numero_entrega").ToString
            bairro_entrega = x.Item("bairro_entrega").ToString
            complemento_entrega = x.Item("complemento_entrega").ToString

            If Not IsDBNull(x.Item("cidade_entrega")) Then
                cidade_entrega = x.Item("cidade_entrega").ToString
            Else
                cidade_entrega = 0
            End If
            If Not IsDBNull(x.Item("uf_entrega")) Then
                estado_entrega = x.Item("uf_entrega").ToString
            Else
                estado_entrega = 0
            End If

            cep_entrega = x.Item("cep_entrega").ToString
        Catch ex As Exception
            MsgBox("Erro ao buscar endereco do cadastro fiscal: " & cadastro)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the shared fields from the IPTU register for the given year. Besides the address it
    ''' sets numero_imo, block and lot from lote_escritura, and compromissario. The complement
    ''' starts with "Inscr: " and the inscription number.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim wk_ds_Iptu As New DataSet
        Dim wk_da_Iptu As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        wk_da_Iptu.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        wk_da_Iptu.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        wk_da_Iptu.SelectCommand.CommandTimeout = 120
        wk_da_Iptu.Fill(wk_ds_Iptu)

        If wk_ds_Iptu.Tables(0).Rows.Count > 0 Then
            Dim x As DataRow
            x = wk_ds_Iptu.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(x.Item("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(x.Item("contribuinte"))
            ' The street code is passed as text and converted to an integer for BuscaLogradouro.
            endereco = BuscaLogradouro(x.Item("codigo_logradouro").ToString) & ", N.º " & x.Item("numero").ToString
            ' Kept apart from the address so ConsultaDivida can store the building number for
            ' block grouping.
            numero_imo = x.Item("numero").ToString
            bairro = x.Item("bairro").ToString
            complemento = "Inscr: " & x.Item("inscricao") & " Compl. " & x.Item("complemento").ToString
            If Not IsDBNull(x.Item("cidade")) Then
                cidade = x.Item("cidade").ToString
            Else
                cidade = 0
            End If
            If Not IsDBNull(x.Item("uf")) Then
                estado = x.Item("uf").ToString
            Else
                estado = 0
            End If
            cep = x.Item("cep").ToString
            setor = x.Item("codigo_setor").ToString
            quadra = x.Item("quadra").ToString
            lote = x.Item("lote_escritura").ToString
            compromissario = x.Item("compromissario").ToString
            razao_social = ""

            endereco_entrega = x.Item("endereco_entrega") & ", N.º " & x.Item("numero_entrega").ToString
            bairro_entrega = x.Item("bairro_entrega").ToString
            complemento_entrega = x.Item("complemento_entrega").ToString
            If Not IsDBNull(x.Item("cidade_entrega")) Then
                cidade_entrega = x.Item("cidade_entrega").ToString
            Else
                cidade_entrega = 0
            End If
            If Not IsDBNull(x.Item("uf_entrega")) Then
                estado_entrega = x.Item("uf_entrega").ToString
            Else
                estado_entrega = 0
            End If
            cep_entrega = x.Item("cep_entrega").ToString
        Else
            ' For a register not found, the main fields are blanked and the address says "nao
            ' cadastrado". The delivery fields stay as GerarCertidoes cleared them.
            cpf_cnpj = "" : rg_inscrestadual = "" : endereco = "nao cadastrado" : bairro = "" : complemento = "" : cidade = 0 : estado = 0 : cep = "" : setor = "" : quadra = "" : lote = "" : numero_imo = "" : razao_social = "" : compromissario = "" 'limpar variaveis
        End If
    End Sub

    ''' <summary>
    ''' Returns the taxpayer's name, "" when the name is null, or "Erro" when the query fails or no
    ''' taxpayer has that code.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)

        Try
            Dim Nome_Contribuinte As String = ""
            Dim wk_ds_contribuinte As New DataSet
            Dim wk_da_contribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            wk_da_contribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wk_da_contribuinte.SelectCommand.CommandTimeout = 120
            wk_da_contribuinte.Fill(wk_ds_contribuinte)

            Dim x As DataRow
            x = wk_ds_contribuinte.Tables(0).Rows(0)
            If Not IsDBNull(x.Item("nome")) Then
                Nome_Contribuinte = x.Item("nome").ToString
            End If
            Return Nome_Contribuinte

        Catch ex As Exception
            Return "Erro"
        End Try


    End Function

    ''' <summary>
    ''' Returns the taxpayer's CNPJ when it is present and non-empty, otherwise the CPF, otherwise
    ''' "". Any failure, including an unknown code, also gives "".
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)

        Try
            Dim cpfcnpj As String = ""
            Dim wk_ds_contribuinte As New DataSet
            Dim wk_da_contribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            wk_da_contribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wk_da_contribuinte.SelectCommand.CommandTimeout = 120
            wk_da_contribuinte.Fill(wk_ds_contribuinte)

            Dim x As DataRow
            x = wk_ds_contribuinte.Tables(0).Rows(0)
            If Not IsDBNull(x.Item("cpf")) Then
                cpfcnpj = x.Item("cpf").ToString
            End If
            ' CNPJ wins over CPF. A record with CPF filled and an empty CNPJ string returns the
            ' CPF.
            If Not IsDBNull(x.Item("cnpj")) And x.Item("cnpj").ToString <> "" Then
                cpfcnpj = x.Item("cnpj").ToString
            End If

            Return cpfcnpj

        Catch ex As Exception
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Returns the taxpayer's RG, or "" when it is null or the lookup fails.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)

        Try
            Dim rgInscEst As String = ""
            Dim wk_ds_contribuinte As New DataSet
            Dim wk_da_contribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            wk_da_contribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wk_da_contribuinte.SelectCommand.CommandTimeout = 120
            wk_da_contribuinte.Fill(wk_ds_contribuinte)

            Dim x As DataRow
            x = wk_ds_contribuinte.Tables(0).Rows(0)
            If Not IsDBNull(x.Item("rg")) Then
                rgInscEst = x.Item("rg").ToString
            End If

            Return rgInscEst

        Catch ex As Exception
            Return ""
        End Try


    End Function


    ''' <summary>
    ''' Fills the main address fields from the taxpayer record itself, for system 6. The street is
    ''' stored text, not a code. RG and CPF/CNPJ are written only when present, with CNPJ winning
    ''' over CPF. The delivery fields are not touched. Unlike the other lookups it rethrows errors,
    ''' and GerarCertidoes has no handler, so a missing taxpayer stops the whole run.
    ''' </summary>
    Public Sub BuscaContribuinte(ByVal Contribuinte As Integer)

        Try

            Dim wk_ds_contribuinte As New DataSet
            Dim wk_da_contribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            wk_da_contribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wk_da_contribuinte.SelectCommand.CommandTimeout = 120
            wk_da_contribuinte.Fill(wk_ds_contribuinte)

            Dim x As DataRow
            x = wk_ds_contribuinte.Tables(0).Rows(0)
            If Not IsDBNull(x.Item("rg")) Then
                rg_inscrestadual = x.Item("rg").ToString
            End If
            If Not IsDBNull(x.Item("cpf")) Then
                cpf_cnpj = x.Item("cpf").ToString
            End If
            If Not IsDBNull(x.Item("cnpj")) And x.Item("cnpj").ToString <> "" Then
                cpf_cnpj = x.Item("cnpj").ToString
            End If
            endereco = x.Item("logradouro").ToString & ", N.º " & x.Item("numero").ToString
            bairro = x.Item("bairro").ToString
            complemento = x.Item("complemento").ToString
            ' City and state are converted from text without a null check. A null here throws and
            ' is rethrown.
            cidade = x.Item("cidade").ToString
            estado = x.Item("uf").ToString
            cep = x.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""

        Catch ex As Exception
            Throw ex
        End Try


    End Sub
    ''' <summary>
    ''' Returns the name of a non-deleted street with the given code, "" when the name is null, or
    ''' "Erro" when no such street exists or the query fails. That value ends up inside the printed
    ''' address.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim nome_logradouro As String = ""
            Dim wk_ds_Logradouro As New DataSet
            Dim wk_da_Logradouro As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            wk_da_Logradouro.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            wk_da_Logradouro.SelectCommand.CommandTimeout = 120
            wk_da_Logradouro.Fill(wk_ds_Logradouro)
            Dim x As DataRow
            x = wk_ds_Logradouro.Tables(0).Rows(0)
            If Not IsDBNull(x.Item("nome")) Then
                nome_logradouro = x.Item("nome").ToString
            End If
            Return nome_logradouro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


End Class
