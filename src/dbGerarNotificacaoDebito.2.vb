''' <summary>
''' Builds debt notifications in two phases. ConsultaDivida recreates the session temp table
''' #temp_debitos_notific on conn_temporaria, fills it with the filtered unpaid installments and
''' their correction, fine and interest, and AlimentaGrid groups it into grid lines for the user to
''' check. GerarCertidoes then gives each checked line a number, writes headers to
''' tb_notificacao_debitos and copies the numbered temp rows into tb_notificacao_debitos_det. The
''' address fields below are shared state: the Busca* lookups set them and GerarCertidoes reads
''' them. Because the temp table lives only while conn_temporaria stays open, CriarTempDebitos must
''' run before the grid, selection and generation steps.
''' </summary>
Public Class dbGerarNotificacaoDebito
    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta and CalculaJuros, which ConsultaDivida and
    ''' GerarTributos call in the same order: correction first, then fine, then interest.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Kept open between calls because a '#' temp table belongs to the SQL Server session that
    ''' created it. Closing or reopening this connection discards #temp_debitos_notific and every
    ''' row written to it. The shared conn, by contrast, is opened and closed around each statement.
    ''' </summary>
    Dim conn_temporaria As New SqlClient.SqlConnection
    '########################ENDERECOS########################
    Private cpf_cnpj As String = ""
    Private rg_inscrestadual As String = ""
    Private endereco As String = ""
    Private bairro As String = ""
    Private complemento As String = ""
    ''' <summary>
    ''' City and state are kept as integer codes, and 0 stands for no value. When the source column
    ''' is NULL, the lookups assign 0 rather than leaving the old value.
    ''' </summary>
    Private cidade As Integer = 0
    Private estado As Integer = 0
    Private cep As String = ""
    Private setor As String = ""
    Private quadra As String = ""
    ''' <summary>
    ''' Set only by BuscaDadosIptu. ConsultaDivida clears it together with quadra before each
    ''' installment, so non-property rows store "" in the temp table.
    ''' </summary>
    Private numero_imo As String = ""
    Private lote As String = ""
    Private razao_social As String = ""
    ''' <summary>
    ''' Not a parameter of Gravanotificacao_Debitos. That method reads this field directly when it
    ''' inserts a header.
    ''' </summary>
    Private compromissario As String = ""
    '######
    Private endereco_entrega As String = ""
    Private bairro_entrega As String = ""
    Private complemento_entrega As String = ""
    Private cidade_entrega As Integer = 0
    Private estado_entrega As Integer = 0
    Private cep_entrega As String = ""
    '#############FIM-ENDERECOS#####################
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmGerarNotificacaoDebito.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmGerarNotificacaoDebito.CmbContribuinte.DisplayMember = "nome"
            FrmGerarNotificacaoDebito.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Breaks the detail rows of one notification into per-tributo amounts. For each detail row it
    ''' reads the installment's tributo split from tb_cadastro_financeiro_seq, recomputes
    ''' correction, fine and interest for each tributo up to dt_atualizar, and inserts the result
    ''' into tb_notificacao_tributos or adds it to the existing row. Each statement commits
    ''' separately, with no enclosing transaction. It returns "" on success and an error text on the
    ''' first exception.
    ''' </summary>
    Function GerarTributos(ByVal id_notificacao As Double, ByVal dt_atualizar As Date, ByVal chcorrecao As Boolean, _
                           ByVal chmulta As Boolean, ByVal chjuros As Boolean)
        Dim valor As Decimal = 0.0
        Dim correcao As Decimal = 0.0
        Dim multa As Decimal = 0.0
        Dim juros As Decimal = 0.0
        Dim contribuinte As Double = 0
        Dim sistema As Integer = 0
        Dim ano As Integer = 0
        Dim seqsistema As Double = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim tributo As Integer = 0
        Dim ano_notificacao As Integer = 0
        Dim numero_notificacao As Integer = 0
        Dim vencimento As Date
        Dim data_inscricao As String = ""
        Dim valor_tributo As Decimal = 0
        Dim correcao_tributo As Decimal = 0
        Dim multa_tributo As Decimal = 0
        Dim juros_tributo As Decimal = 0
        Dim comando1 As SqlClient.SqlCommand
        Dim tempo_multa As Integer = 0
        Dim soma_valor As Decimal = 0
        Dim soma_correcao As Decimal = 0
        Dim soma_multa As Decimal = 0
        Dim soma_juros As Decimal = 0

        Try
            Dim ds As New DataSet
            ' Matches each header to its details on exercise, number, sistema and cadastro =
            ' seqsistema, keeping only the given id_notificacao.
            Dim da As New SqlClient.SqlDataAdapter("SELECT tb_notificacao_debitos_det.data_geracao, tb_notificacao_debitos_det.contribuinte, tb_notificacao_debitos_det.sistema, tb_notificacao_debitos_det.seqsistema, tb_notificacao_debitos_det.ano, tb_notificacao_debitos_det.mes, tb_notificacao_debitos_det.parcela, tb_notificacao_debitos_det.cddivida, tb_notificacao_debitos_det.cdsubdivida, tb_notificacao_debitos_det.vencimento, tb_notificacao_debitos_det.data_inscricao, tb_notificacao_debitos_det.valor, tb_notificacao_debitos_det.correcao, tb_notificacao_debitos_det.multa, tb_notificacao_debitos_det.juros, tb_notificacao_debitos_det.valor_sugerido, tb_notificacao_debitos_det.livro, tb_notificacao_debitos_det.folha, tb_notificacao_debitos_det.ano_notificacao, tb_notificacao_debitos_det.numero_notificacao, tb_notificacao_debitos.id_notificacao FROM tb_notificacao_debitos INNER JOIN tb_notificacao_debitos_det ON tb_notificacao_debitos.notificacao_exercicio = tb_notificacao_debitos_det.ano_notificacao AND tb_notificacao_debitos.notificacao_numero = tb_notificacao_debitos_det.numero_notificacao AND tb_notificacao_debitos.sistema = tb_notificacao_debitos_det.sistema AND tb_notificacao_debitos.cadastro = tb_notificacao_debitos_det.seqsistema where tb_notificacao_debitos.id_notificacao=@id_notificacao order by ano_notificacao,numero_notificacao", conn)
            da.SelectCommand.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                ' The values are converted from text by implicit VB conversion. A NULL key column
                ' becomes "", which fails to convert, and that jumps to the Catch, ending the
                ' whole run.
                contribuinte = row("contribuinte").ToString
                sistema = row("sistema").ToString
                seqsistema = row("seqsistema").ToString
                ano = row("ano").ToString
                mes = row("mes").ToString
                parcela = row("parcela").ToString
                cddivida = row("cddivida").ToString
                cdsubdivida = row("cdsubdivida").ToString
                ano_notificacao = row("ano_notificacao").ToString
                numero_notificacao = row("numero_notificacao").ToString
                ' The due date is parsed from its text form in the current culture. Every date
                ' comparison and day count below depends on it.
                vencimento = row("vencimento").ToString
                ' A NULL inscription date reaches CalculaMulta and CalculaJuros as "". The value
                ' is reset after each detail row, so it never leaks into the next one.
                If Not IsDBNull(row("data_inscricao")) Then
                    data_inscricao = row("data_inscricao").ToString
                Else
                    data_inscricao = ""
                End If
                Dim ds2 As New DataSet
                ' Selects the per-tributo parts of the same installment, using the full
                ' seven-column key taken from the detail row.
                Dim da2 As New SqlClient.SqlDataAdapter("Select sistema,tributo,valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida order by sistema,tributo", conn)
                da2.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                da2.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                da2.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                da2.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                da2.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                da2.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                da2.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                da2.Fill(ds2)
                For Each row2 As DataRow In ds2.Tables(0).Rows
                    ' Each tributo is corrected on its own base value, not on the installment
                    ' total.
                    valor = row2("valor")
                    soma_valor = soma_valor + valor
                    tributo = row2("tributo")
                    ' Only overdue installments get extra charges. Otherwise the tributo is
                    ' written with correction, fine and interest of 0, because these are reset
                    ' after every tributo and start at 0.
                    If dt_atualizar > vencimento Then
                        If chcorrecao = True Then
                            'calcula valor da correcao
                            correcao_tributo = objGeral.CalculaCorrecao(vencimento, dt_atualizar, valor)
                            soma_correcao = soma_correcao + correcao_tributo
                            ' The corrected value becomes the base for the fine. When correction
                            ' is off, the plain value is used.
                            valor_tributo = valor + correcao_tributo
                        Else
                            valor_tributo = valor
                        End If
                        'calcula multa
                        tempo_multa = DateDiff(DateInterval.Day, vencimento, dt_atualizar)
                        If tempo_multa <= 2 Then
                            Dim week_day As Integer
                            week_day = Weekday(vencimento)
                            ' Weekday uses Sunday as day 1, so 1 means Sunday and 7 means
                            ' Saturday. A Saturday due date updated on the following Monday is 2
                            ' days late, so tempo_multa becomes 0 and no fine is charged. A Friday
                            ' due date updated on Monday is 3 days late and keeps 3.
                            If week_day = 1 Or week_day = 7 Then '1 e 7 são domingo e sabado
                                tempo_multa = 0
                            End If
                        End If
                        If chmulta = True Then
                            ' The fine receives both the corrected base and the original tributo
                            ' value, plus the day count adjusted for weekends.
                            multa_tributo = objGeral.CalculaMulta(vencimento, dt_atualizar, valor_tributo, tempo_multa, data_inscricao, Decimal.Zero, valor)
                            soma_multa = soma_multa + multa_tributo
                        Else
                            multa_tributo = 0.0
                        End If

                        ' valor_tributo now holds base plus correction plus fine. The fine is 0
                        ' when chmulta is off.
                        valor_tributo = valor_tributo + multa_tributo
                        'calcula juros
                        If chjuros = True Then
                            ' When the first character of WkAcumulaMulta is "1", interest is
                            ' charged on base plus correction only. Example: value 100, correction
                            ' 5, fine 2 gives an interest base of 105 with the flag set and 107
                            ' without it.
                            If Mid(WkAcumulaMulta, 1, 1) = "1" Then 'se ja calculou multa.. gera juros sobre nova base de calculo
                                juros_tributo = objGeral.CalculaJuros(vencimento, dt_atualizar, valor_tributo - multa_tributo, tempo_multa, data_inscricao, Decimal.Zero)
                            Else
                                juros_tributo = objGeral.CalculaJuros(vencimento, dt_atualizar, valor_tributo, tempo_multa, data_inscricao, Decimal.Zero)
                            End If
                            soma_juros = soma_juros + juros_tributo
                        Else
                            juros_tributo = 0.0
                        End If
                    End If
                    ' Counts existing rows with the full key including tributo, to decide between
                    ' insert and update.
                    comando1 = New SqlClient.SqlCommand("", conn)
                    comando1.CommandText = "Select count(*) from tb_notificacao_tributos WHERE id_notificacao = @id_notificacao and ano_notificacao = @ano_certidao and numero_notificacao = @numero_certidao and contribuinte = @contribuinte  and sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela  and cddivida = @cddivida and cdsubdivida = @cdsubdivida and tributo = @tributo"
                    comando1.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
                    comando1.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_notificacao
                    comando1.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_notificacao
                    comando1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
                    comando1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    comando1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                    comando1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    comando1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    comando1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    comando1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                    comando1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                    comando1.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                    comando1.Connection = conn
                    ' conn is opened only when closed and closed again right after the statement,
                    ' so no open state is carried between steps.
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    Dim contador As Integer = comando1.ExecuteScalar
                    conn.Close()
                    ' The same command object is reused for the write. Clearing removes the
                    ' count's parameters before the write's own set is added.
                    comando1.Parameters.Clear()
                    If contador = 0 Then
                        comando1.CommandText = "INSERT INTO tb_notificacao_tributos(id_notificacao,ano_notificacao,numero_notificacao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,correcao,multa,juros) values (@id_notificacao,@ano_certidao,@numero_certidao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@correcao,@multa,@juros)"
                        comando1.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
                        comando1.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_notificacao
                        comando1.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_notificacao
                        comando1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
                        comando1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                        comando1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                        comando1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                        comando1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                        comando1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                        comando1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                        comando1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                        comando1.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                        comando1.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                        comando1.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao_tributo
                        comando1.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa_tributo
                        comando1.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros_tributo
                        If conn.State = ConnectionState.Closed Then
                            conn.Open()
                        End If

                        comando1.ExecuteNonQuery()
                        conn.Close()
                    Else
                        ' Adds to the stored amounts instead of replacing them. A tributo already
                        ' stored with valor 50 becomes 100 if the same notification is processed
                        ' again. Detail rows that share a key also sum into one row.
                        comando1.CommandText = "update tb_notificacao_tributos set valor=valor+@valor,correcao=correcao+@correcao,multa=multa+@multa,juros=juros+@juros where  id_notificacao = @id_notificacao and ano_notificacao = @ano_certidao and numero_notificacao=@numero_certidao and contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
                        comando1.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
                        comando1.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_notificacao
                        comando1.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_notificacao
                        comando1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
                        comando1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                        comando1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                        comando1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                        comando1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                        comando1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                        comando1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                        comando1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                        comando1.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                        comando1.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                        comando1.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao_tributo
                        comando1.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa_tributo
                        comando1.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros_tributo
                        If conn.State = ConnectionState.Closed Then
                            conn.Open()
                        End If

                        comando1.ExecuteNonQuery()
                        conn.Close()

                    End If
                    ' Per-tributo results are reset so the next tributo starts from zero. This is
                    ' what gives non-overdue tributos zero extras.
                    valor_tributo = 0.0
                    correcao_tributo = 0.0
                    multa_tributo = 0.0
                    juros_tributo = 0.0
                    tempo_multa = 0
                Next
                ' These per-installment totals are reset before the next detail row.
                soma_valor = 0
                soma_correcao = 0
                soma_multa = 0
                soma_juros = 0

                ' The key fields are cleared before the next detail row, so a value missing from
                ' that row cannot reuse the previous one.
                contribuinte = 0
                sistema = 0
                seqsistema = 0
                ano = 0
                mes = 0
                parcela = 0
                cddivida = 0
                cdsubdivida = 0
                ano_notificacao = 0
                numero_notificacao = 0
                valor = 0.0
                correcao = 0.0
                multa = 0.0
                juros = 0.0
                data_inscricao = ""
            Next row
            ' An empty string tells the caller that all rows were processed.
            Return ""
        Catch Ex As Exception
            ' Rows written before the failure stay in tb_notificacao_tributos.
            Return "Erro na Geração dos Tributos!"
        End Try
    End Function
    'Verifica se a Contribuinte Existe
    Function ContaContribuinte(ByVal codigo As Double)
        Dim comando1 As New SqlClient.SqlCommand("", conn)

        comando1.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        comando1.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
        comando1.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' The scalar count is converted implicitly to Integer.
        Dim contador As Integer = comando1.ExecuteScalar
        conn.Close()

        If contador = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    '########################################################################################################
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
        ' Today's date is written as text in the current culture's short date format.
        FrmGerarNotificacaoDebito.TxtVencimento.Text = Now.Date
        FrmGerarNotificacaoDebito.ChCorrecao.Checked = True
        FrmGerarNotificacaoDebito.ChMulta.Checked = True
        FrmGerarNotificacaoDebito.ChJuros.Checked = True
        FrmGerarNotificacaoDebito.RaTodos.Checked = False
        FrmGerarNotificacaoDebito.RaAbertoDA.Checked = True
        FrmGerarNotificacaoDebito.Ra_Parc_Nao.Checked = True
        FrmGerarNotificacaoDebito.Ra_Parc_Vencidos.Checked = False
        FrmGerarNotificacaoDebito.Ra_Parc_Todos.Checked = False
        ' The literal uses a comma as the decimal separator, in the same form FormatNumber
        ' produces for LblTotal under that culture.
        FrmGerarNotificacaoDebito.TxtValores_Acima.Text = "0,00"
        FrmGerarNotificacaoDebito.LblRegistros.Text = "0"
        FrmGerarNotificacaoDebito.LblRegistrosSEL.Text = "0"
        FrmGerarNotificacaoDebito.LblTotal.Text = "0,00"
        FrmGerarNotificacaoDebito.TxtDivida.Text = ""
        FrmGerarNotificacaoDebito.TxtSubDivida.Text = ""
        FrmGerarNotificacaoDebito.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Binds the system combo with "code - description" as display text and codigo as value,
    ''' ordered by code. Errors are swallowed.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description in the combo.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmGerarNotificacaoDebito.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmGerarNotificacaoDebito.CmbSistema.DisplayMember = "coluna12"
            FrmGerarNotificacaoDebito.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs the debt search that feeds the grid. It recreates the temp table, builds the
    ''' installment query from whichever filters are filled, computes correction, fine and interest
    ''' up to dt_atualizar for each overdue installment, stores each one in #temp_debitos_notific,
    ''' and finally groups the results into the grid. Exceptions inside the Try are swallowed, so a
    ''' failed search leaves the grid as it was.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, _
                              ByVal cadastro_ini As String, ByVal cadastro_fin As String, _
                              ByVal ano_ini As String, ByVal ano_fin As String, _
                              ByVal Debito_Todos As Boolean, ByVal Debito_AbertoDA As Boolean, _
                              ByVal Debito_Executados As Boolean, ByVal debitos_DoAno As Boolean, _
                              ByVal dt_atualizar As Date, _
                              ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, _
                              ByVal parcelamento_todos As Boolean, ByVal parcelamento_vencidos As Boolean, _
                              ByVal parcelamento_nao As Boolean, ByVal wunificar As String, _
                              ByVal wsomente_parc As Boolean, ByVal vencimentolimite As String, _
                              ByVal wdivida As String, ByVal wsubdivida As String)

        Dim numero_dias As Integer = 0
        Dim tempo_multa As Integer = 0
        Dim correcao As Decimal = 0.0
        Dim soma_multa As Decimal = 0.0
        Dim multa As Decimal = 0.0
        Dim juros As Decimal = 0.0
        Dim valor_corrigido As Decimal = 0.0
        Dim valor_cancelado As Decimal = 0.0
        Dim data_inscricao As String = ""
        Dim ds As New DataSet
        Dim cSql As String
        Dim data_vencimento As String = ""
        Dim vencimento As Date
        Dim ordem_quadra As String = ""

        ' Called first so each search starts from an empty temp table. It runs outside the Try, so
        ' a connection failure here reaches the caller.
        CriarTempDebitos()
        '==========================
        cSql = "Select finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela," & _
                "finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.valor_pago," & _
                "finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao," & _
                "finan.livro_numero,finan.livro_folha from tb_cadastro_financeiro as finan left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao " & _
                "left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and " & _
                "finan.ano=processo.ano and finan.mes=processo.mes and " & _
                "finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) " & _
                " where p.data_extorno is null and not finan.sistema is null and finan.pagamento is null and finan.parcela > 0 and finan.vencimento <= @vencimento"
        ' Each filter clause is added only when its input is non-empty, and the block after the
        ' query text adds the matching parameter under the same test. The two lists must stay in
        ' step, because a clause without its parameter fails at execution and the Catch hides it.
        If contribuinte <> "" Then
            cSql = cSql + " and finan.contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            cSql = cSql + " and finan.sistema = @sistema"
        End If
        If cadastro_ini <> "" Then
            cSql = cSql + " and finan.seqsistema >= @cadastro_ini"
        End If
        If cadastro_fin <> "" Then
            cSql = cSql + " and finan.seqsistema <= @cadastro_fin"
        End If
        If ano_ini <> "" Then
            cSql = cSql + " and finan.ano >= @ano_ini"
        End If
        If ano_fin <> "" Then
            cSql = cSql + " and finan.ano <= @ano_fin"
        End If
        ' Unless all debts or the year's debts are requested, only installments with an
        ' inscription date are kept.
        If Debito_Todos = False And debitos_DoAno = False Then
            cSql = cSql + " and  not finan.data_inscricao_divida is null"
        End If
        ' parcelamento_nao keeps cddivida = 0 and wsomente_parc keeps cddivida > 0. If both are
        ' true, the query returns no rows. parcelamento_todos and parcelamento_vencidos add no
        ' clause.
        If parcelamento_nao = True Then
            cSql = cSql + " and finan.cddivida = 0"
        End If
        If wsomente_parc = True Then
            cSql = cSql + " and finan.cddivida > 0"
        End If
        If wdivida <> "" Then
            cSql = cSql & " and finan.cddivida = @wdivida"
        End If
        If wsubdivida <> "" Then
            cSql = cSql & " and finan.cdsubdivida = @wsubdivida"
        End If

        ' "Aberto DA" keeps installments with no certificate number. "Executados" keeps those that
        ' have a certificate but no matching najuizamento in the parcels join. "Do ano" keeps
        ' those with no inscription date.
        If Debito_AbertoDA = True Then
            cSql = cSql + " and finan.numero_certidao is null"
        End If
        If Debito_Executados = True Then
            cSql = cSql + " and not finan.numero_certidao is null and processo.najuizamento is null"
        End If
        If debitos_DoAno = True Then
            cSql = cSql + " and finan.data_inscricao_divida is null"
        End If
        ' The order groups each contributor's installments by system, cadastro, year, debt and
        ' month.
        cSql = cSql + " order by finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.cddivida,finan.cdsubdivida,finan.mes,finan.parcela"

        Try
            Dim da As New SqlClient.SqlDataAdapter(cSql, conn)
            ' dt_atualizar is sent as SqlDbType.Date, so only its date part limits vencimento.
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = dt_atualizar
            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            End If
            If sistema <> "" Then
                ' The filter texts are sent as typed numeric parameters and converted when the
                ' command runs. Non-numeric input fails there and the Catch absorbs it.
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
            ' This wide join can be slow, so it is allowed 120 seconds instead of the default.
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                ' Cancelled and gross amounts are read as text and converted. NULL counts as 0.
                If Not IsDBNull(row("valor_cancelado")) Then
                    valor_cancelado = row("valor_cancelado").ToString
                Else
                    valor_cancelado = 0.0
                End If
                If Not IsDBNull(row("data_inscricao_divida")) Then
                    data_inscricao = row("data_inscricao_divida").ToString
                Else
                    data_inscricao = ""
                End If
                If Not IsDBNull(row("valor")) Then
                    valor_corrigido = row("valor").ToString
                Else
                    valor_corrigido = 0.0
                End If


                ' The net amount is the base for every charge. Example: valor 200 with 50
                ' cancelled gives 150.
                valor_corrigido = valor_corrigido - valor_cancelado
                'Verifica se vencimento da parcela menor que data de atualização se menor entao atualiza valores
                vencimento = row("vencimento").ToString
                ' The strict comparison means installments due exactly on dt_atualizar are never
                ' written to the temp table. Because of the query filter, those are the only rows
                ' that reach the Else branch.
                If dt_atualizar > vencimento Then
                    If chcorrecao = True Then
                        'calcula valor da correcao
                        correcao = objGeral.CalculaCorrecao(vencimento, dt_atualizar, valor_corrigido)
                        ' soma_multa is a running total that becomes valor_sugerido. Example: net
                        ' 150 plus correction 6 gives 156, plus fine 3 gives 159, plus interest 4
                        ' gives 163. The interest base is 156 when WkAcumulaMulta starts with "1"
                        ' and 159 otherwise.
                        soma_multa = valor_corrigido + correcao
                    Else
                        soma_multa = valor_corrigido
                    End If
                    ' This is the same weekend rule as in GerarTributos. A weekend due date
                    ' updated at most two days later carries no fine days.
                    tempo_multa = DateDiff(DateInterval.Day, vencimento, dt_atualizar)
                    If tempo_multa <= 2 Then
                        Dim week_day As Integer
                        week_day = Weekday(vencimento)
                        If week_day = 1 Or week_day = 7 Then '1 e 7 são domingo e sabado
                            tempo_multa = 0
                        End If
                    End If
                    If chmulta = True Then
                        multa = objGeral.CalculaMulta(vencimento, dt_atualizar, soma_multa, tempo_multa, data_inscricao, Decimal.Zero, valor_corrigido)
                    Else
                        multa = 0.0
                    End If
                    soma_multa = soma_multa + multa
                    If chjuros = True Then
                        'calcula juros
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            juros = objGeral.CalculaJuros(vencimento, dt_atualizar, soma_multa - multa, tempo_multa, data_inscricao, Decimal.Zero)
                        Else
                            juros = objGeral.CalculaJuros(vencimento, dt_atualizar, soma_multa, tempo_multa, data_inscricao, Decimal.Zero)
                        End If
                    Else
                        juros = 0.0
                    End If
                    soma_multa = soma_multa + juros
                    ' Cleared per row so that only property lookups supply quadra and numero.
                    ' Every other row stores "".
                    quadra = ""
                    numero_imo = ""
                    'Busca Dados Imovel para armazenar depois
                    If sistema = "2" And wunificar = "N" Then
                        BuscaDadosIptu(WkExercicio, row("seqsistema").ToString)
                    End If
                    ' The temp columns ano_notificacao and numero_notificacao start NULL; only
                    ' GerarCertidoes stamps them, on the rows of checked grid lines. A NULL
                    ' data_inscricao_divida turns into "" through ToString, and GravaTempDebitos
                    ' then stores it as NULL.
                    GravaTempDebitos(row("contribuinte").ToString, row("sistema").ToString, row("seqsistema").ToString, row("ano").ToString, row("mes").ToString, row("parcela").ToString, row("cddivida").ToString, row("cdsubdivida").ToString, row("vencimento").ToString, row("data_inscricao_divida").ToString, valor_corrigido, correcao, multa, juros, soma_multa, row("livro_numero").ToString, row("livro_folha").ToString, "", "", quadra, numero_imo)
                Else
                    ' A row that is not overdue is only reset here. Nothing for it reaches the
                    ' temp table.
                    tempo_multa = 0
                    correcao = 0.0
                    multa = 0.0
                    juros = 0.0
                    soma_multa = valor_corrigido
                End If
                ' Lets the form repaint and respond during a long loop.
                My.Application.DoEvents()
            Next row
            ' The quadra ordering is offered only for a property search that is not grouped by
            ' contributor. The default button is No, which keeps the plain grouping.
            If sistema = "2" And wunificar = "N" Then
                If MsgBox("Ordenar Emissão por Quadra?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    ordem_quadra = "S"
                End If
            End If
            ' Reads the temp table through conn_temporaria, which CriarTempDebitos left open.
            AlimentaGrid(wunificar, ordem_quadra)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Checks every line whose total is at least valor and never unchecks a line, so it adds to the
    ''' current selection. Example: with valor 100, lines of 100.00 and 250.00 become checked and
    ''' 99.99 is left as it was. The totals labels are not refreshed here.
    ''' </summary>
    Public Sub ValorMaior(ByVal valor As Decimal)
        For Each row As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            ' The cells hold text from AlimentaGrid, so this comparison relies on VB's implicit
            ' conversion.
            If row.Cells("corrigido").Value >= valor Then
                row.Cells("selecao").Value = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Selects lines with at least QtdParcela installments in the temp table, optionally counting
    ''' only those due by limitevencto. Unlike ValorMaior, it also unchecks the other lines.
    ''' Example: with QtdParcela 3, a line with 2 installments is unchecked and one with 5 is
    ''' checked.
    ''' </summary>
    Public Sub QtdParcela(ByVal QtdParcela As Decimal, ByVal limitevencto As String)
        Dim contribuinte As Double = 0.0
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim qtd As Integer = 0
        Dim cSql As String = ""

        For Each row As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            contribuinte = row.Cells("contribuinte").Value
            seqsistema = row.Cells("cadastro").Value
            sistema = row.Cells("sistema").Value
            ' The count follows the line's grouping. Cadastro and sistema both 0 means a
            ' contributor-wide line. Cadastro 0 with a sistema counts by contributor and system.
            ' Otherwise the count covers the single cadastro.
            If seqsistema = 0 Then
                If sistema = 0 Then
                    cSql = "Select count(*) from #temp_debitos_notific where contribuinte = @contribuinte"
                Else
                    cSql = "Select count(*) from #temp_debitos_notific where contribuinte = @contribuinte and sistema = @sistema"
                End If
            Else
                cSql = "Select count(*) from #temp_debitos_notific where contribuinte = @contribuinte and sistema = @sistema and seqsistema = @seqsistema"
            End If
            If limitevencto <> "" Then
                cSql = cSql & " and vencimento <= @vencimento"
            End If
            Dim comando1 As New SqlClient.SqlCommand("", conn_temporaria)
            comando1.CommandText = cSql
            comando1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            If seqsistema <> 0 Then
                comando1.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            End If
            If sistema <> 0 Then
                comando1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            End If
            If limitevencto <> "" Then
                comando1.Parameters.Add("vencimento", SqlDbType.Date).Value = limitevencto
            End If
            comando1.Connection = conn_temporaria
            ' Opening here does not recreate the temp table. The count only works while the
            ' session started by CriarTempDebitos is still open.
            If conn_temporaria.State = ConnectionState.Closed Then
                conn_temporaria.Open()
            End If
            qtd = comando1.ExecuteScalar
            Dim comando2 As New SqlClient.SqlCommand("", conn)
            If qtd >= QtdParcela Then
                row.Cells("selecao").Value = True
            Else
                row.Cells("selecao").Value = False
            End If
        Next 'Obtém a quantidade de parcelas maior que o valor selecionado

    End Sub
    ''' <summary>
    ''' Fills the grid from the temp table in one of three groupings: by contributor when wunificar
    ''' is "S", by contributor, system and cadastro, or that grouping led by quadra and numero.
    ''' Cells are added by position (check box, contributor, name, system, cadastro, total), so the
    ''' order must match the grid's columns. Errors are swallowed.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal wunificar As String, ByVal ordem_quadra As String)
        Dim qtd As Integer = 0
        Dim cSql As String
        Dim Coluna1 As DataGridViewCheckBoxCell
        Dim Coluna2 As DataGridViewCell
        Dim Coluna3 As DataGridViewCell
        Dim Coluna4 As DataGridViewCell
        Dim Coluna5 As DataGridViewCell
        Dim Coluna6 As DataGridViewCell

        Dim ds As New DataSet
        If wunificar = "S" Then
            ' A contributor-wide line shows 0 for system and cadastro. QtdParcela and
            ' GerarCertidoes read that as "all of this contributor's installments".
            cSql = "Select temp.contribuinte,tb_contribuinte.nome,sum(temp.valor_sugerido) as total from #temp_debitos_notific as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome"
        Else
            If ordem_quadra = "" Then
                cSql = "Select temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema,sum(temp.valor_sugerido) as total from #temp_debitos_notific as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema"
            Else
                cSql = "Select temp.quadra,temp.numero,temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema,sum(temp.valor_sugerido) as total from #temp_debitos_notific as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.quadra,temp.numero,temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema"
            End If

        End If
        Try
            Dim da As New SqlClient.SqlDataAdapter(cSql, conn_temporaria)
            da.Fill(ds)
            ' Cleared first so that repeated searches replace the lines instead of appending to
            ' them.
            FrmGerarNotificacaoDebito.GridItens.Rows.Clear()
            For Each row As DataRow In ds.Tables(0).Rows
                Dim linha As New DataGridViewRow
                ' The total is compared as text converted to a number. Groups whose total is zero
                ' or negative get no grid line.
                If row("total").ToString > 0 Then
                    Coluna1 = New DataGridViewCheckBoxCell
                    Coluna1.Value = False
                    linha.Cells.Add(Coluna1)

                    Coluna2 = New DataGridViewTextBoxCell
                    Coluna2.Value = row("contribuinte").ToString
                    linha.Cells.Add(Coluna2)

                    Coluna3 = New DataGridViewTextBoxCell
                    Coluna3.Value = row("nome").ToString
                    linha.Cells.Add(Coluna3)

                    Coluna4 = New DataGridViewTextBoxCell
                    If wunificar = "S" Then
                        Coluna4.Value = 0
                    Else
                        Coluna4.Value = row("sistema").ToString
                    End If
                    linha.Cells.Add(Coluna4)


                    Coluna5 = New DataGridViewTextBoxCell
                    If wunificar = "S" Then
                        Coluna5.Value = 0
                    Else
                        Coluna5.Value = row("seqsistema").ToString
                    End If
                    linha.Cells.Add(Coluna5)


                    Coluna6 = New DataGridViewTextBoxCell
                    Coluna6.Value = row("total").ToString
                    linha.Cells.Add(Coluna6)

                    FrmGerarNotificacaoDebito.GridItens.Rows.Add(linha)
                End If
                My.Application.DoEvents()
                qtd = qtd + 1
                linha = Nothing
            Next row
            ' All new lines start unchecked, so this refreshes the line count and leaves the
            ' selected count and total at zero.
            SomarValorGrid()
        Catch Ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the three labels from the grid. It sums the total cell of checked lines, counts
    ''' the checked lines and counts all lines. Example: lines of 10, 20 and 30 with the first and
    ''' last checked give 40.00, 3 lines and 2 selected. FormatNumber uses the regional separators.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim totalval As Decimal = 0.0
        Dim totalreg As Integer = 0
        Dim totalreg_sel As Integer = 0
        For Each row As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            If row.Cells("selecao").Value = True Then
                totalval = totalval + row.Cells("corrigido").Value
                totalreg_sel = totalreg_sel + 1
            End If
            totalreg = totalreg + 1
        Next
        FrmGerarNotificacaoDebito.LblTotal.Text = FormatNumber(totalval, 2)
        FrmGerarNotificacaoDebito.LblRegistros.Text = totalreg
        FrmGerarNotificacaoDebito.LblRegistrosSEL.Text = totalreg_sel
    End Sub
    ''' <summary>
    ''' Checks or unchecks every line, then refreshes the totals.
    ''' </summary>
    Public Sub Selecao(ByVal opcao As Boolean)
        For Each row As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            If opcao = True Then
                row.Cells("selecao").Value = True
            Else
                row.Cells("selecao").Value = False
            End If
        Next
        SomarValorGrid()
    End Sub

    ''' <summary>
    ''' Writes one computed installment into the temp table with today's date as data_geracao. Empty
    ''' texts for inscription date, book, folio and notification year and number are stored as NULL,
    ''' and other texts are converted to the parameter types when the command runs. The command uses
    ''' conn_temporaria without opening it, so it depends on CriarTempDebitos having run first. A
    ''' failure shows a message for that row and the search loop continues.
    ''' </summary>
    Public Sub GravaTempDebitos(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, _
                                ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, _
                                ByVal cdsubdivida As Integer, ByVal vencimento As Date, ByVal data_inscricao As String, ByVal valor As Decimal, _
                                ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, _
                                ByVal valor_sugerido As Decimal, ByVal livro As String, ByVal folha As String, ByVal ano_notificacao As String, ByVal numero_notificacao As String, ByVal quadra As String, ByVal numero As String)
        Dim comando As New SqlClient.SqlCommand("", conn_temporaria)
        Try
            comando.CommandText = "insert into #temp_debitos_notific(data_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,data_inscricao,valor,correcao,multa,juros,valor_sugerido,livro,folha,ano_notificacao,numero_notificacao,quadra,numero) values (@data_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@data_inscricao,@valor,@correcao,@multa,@juros,@valor_sugerido,@livro,@folha,@ano_notificacao,@numero_notificacao,@quadra,@numero) "
            comando.Parameters.Add("@data_geracao", SqlDbType.Date).Value = Now.Date
            comando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            If data_inscricao <> "" Then
                ' The date text is converted to a SQL date when the command executes, so it must
                ' be parseable in the current culture.
                comando.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = data_inscricao
            Else
                comando.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = DBNull.Value
            End If
            comando.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            comando.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            comando.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            comando.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            comando.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            If livro <> "" Then
                comando.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            Else
                comando.Parameters.Add("@livro", SqlDbType.Int).Value = DBNull.Value
            End If
            If folha <> "" Then
                comando.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            Else
                comando.Parameters.Add("@folha", SqlDbType.Int).Value = DBNull.Value
            End If
            If ano_notificacao <> "" Then
                comando.Parameters.Add("@ano_notificacao", SqlDbType.Int).Value = ano_notificacao
            Else
                comando.Parameters.Add("@ano_notificacao", SqlDbType.Int).Value = DBNull.Value
            End If
            If numero_notificacao <> "" Then
                comando.Parameters.Add("@numero_notificacao", SqlDbType.BigInt).Value = numero_notificacao
            Else
                comando.Parameters.Add("@numero_notificacao", SqlDbType.BigInt).Value = DBNull.Value
            End If
            comando.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
            comando.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
            comando.ExecuteNonQuery()

        Catch Ex As Exception
            MsgBox("Erro na Gravação do Temporário, entre em contato com suporte técnico!")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a fresh session on conn_temporaria and creates the temp table in it. Closing an open
    ''' connection first ends the old session, which drops the previous temp table and its rows. A
    ''' failed CREATE is swallowed, but a failed Open reaches the caller.
    ''' </summary>
    Public Sub CriarTempDebitos()

        If conn_temporaria.State = ConnectionState.Open Then
            conn_temporaria.Close()
        End If
        conn_temporaria.ConnectionString = StringConexao
        conn_temporaria.Open()

        Dim comando As New SqlClient.SqlCommand("", conn_temporaria)
        Try
            ' The column order must match the INSERT in GravaTempDebitos and the positional
            ' INSERT…SELECT in AtualizaNumeronotificacaoFinan. The decimal(18,2) columns store
            ' amounts rounded to cents.
            comando.CommandText = "create table #temp_debitos_notific(data_geracao date,contribuinte bigint,sistema int," & _
                                    "seqsistema bigint,ano int,mes int,parcela int,cddivida int,cdsubdivida int,vencimento date,data_inscricao date," & _
                                    "valor decimal(18,2),correcao decimal(18,2),multa decimal(18,2)," & _
                                    "juros decimal(18,2),valor_sugerido decimal(18,2)," & _
                                    "livro int,folha int,ano_notificacao int,numero_notificacao bigint,quadra varchar(10),numero varchar(10))"
            comando.Connection = conn_temporaria
            comando.ExecuteNonQuery()
        Catch Ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Generates the notifications for the checked grid lines. Each checked line receives the next
    ''' number, starting from BuscaNrnotificacao. Each of its temp rows gets address data, a header
    ''' upsert and a stamp of exercise and number. At the end the stamped rows are copied to the
    ''' detail table and conn_temporaria is closed, which drops the temp table, so a new
    ''' ConsultaDivida is needed before generating again.
    ''' </summary>
    Public Sub GerarCertidoes(ByVal id_notificacao As Double)
        Dim contribuinte As Double = 0.0
        Dim num_contribuinte As Double = 0.0
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0
        Dim valor_corrigido As Decimal
        Dim cSql As String = ""
        Dim ds As New DataSet
        Dim erro As String = ""
        Dim contador As Integer = 0
        ' Example: if the highest live number this exercise is 41, the first checked line gets 42
        ' and the next one gets 43.
        Dim numero_notificacao As Double = BuscaNrnotificacao()
        For Each row As DataGridViewRow In FrmGerarNotificacaoDebito.GridItens.Rows
            If row.Cells("selecao").Value = True Then
                contador = contador + 1
                num_contribuinte = row.Cells("contribuinte").Value
                FrmGerarNotificacaoDebito.LblProcessando.Text = "Processando: " & contador
                FrmGerarNotificacaoDebito.LblProcessando.Refresh()
                sistema = row.Cells("sistema").Value
                cadastro = row.Cells("cadastro").Value
                ' A contributor-wide line takes all of that contributor's temp rows. They may span
                ' several system and cadastro pairs, each of which gets its own header under the
                ' same number.
                If sistema = 0 And cadastro = 0 Then
                    cSql = "Select * from #temp_debitos_notific where contribuinte = @contribuinte order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
                Else
                    cSql = "Select * from #temp_debitos_notific where contribuinte = @contribuinte and sistema = @sistema and seqsistema = @seqsistema order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
                End If
                Dim da As New SqlClient.SqlDataAdapter(cSql, conn_temporaria)
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = num_contribuinte
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
                ' The same DataSet is reused for every line. It is cleared after each line so the
                ' next Fill does not add to old rows.
                da.Fill(ds)
                My.Application.DoEvents()
                For Each row_deb As DataRow In ds.Tables(0).Rows
                    My.Application.DoEvents()
                    sistema = row_deb("sistema").ToString
                    cadastro = row_deb("seqsistema").ToString
                    ' Each installment's valor_sugerido goes to the header. The first one inserts
                    ' it and later ones add to it, so three installments of 10, 20 and 30 on one
                    ' cadastro leave a header value of 60.
                    valor_corrigido = row_deb("valor_sugerido").ToString
                    contribuinte = row_deb("contribuinte").ToString
                    ' Everything is cleared before the lookup, so fields a lookup does not fill
                    ' are written as blanks or 0, never as the previous debtor's data.
                    cpf_cnpj = ""
                    rg_inscrestadual = ""
                    endereco = ""
                    bairro = ""
                    complemento = ""
                    cidade = 0
                    estado = 0
                    cep = ""
                    setor = ""
                    quadra = ""
                    lote = ""
                    razao_social = ""
                    compromissario = ""
                    endereco_entrega = ""
                    bairro_entrega = ""
                    complemento_entrega = ""
                    cidade_entrega = 0
                    estado_entrega = 0
                    cep_entrega = ""
                    ' The address source depends on the row's system: 1 reads tb_cadlig_agua, 2
                    ' reads tb_cadastro_iptu, 3, 4 and 8 read tb_cadastro_fiscal, and 6 reads
                    ' tb_contribuinte. Any other system writes the header with an empty address.
                    If sistema = 1 Then
                        BuscaDadosAgua(cadastro, num_contribuinte)
                    End If
                    If sistema = 2 Then
                        ' The property data is read for exercise WkExercicio, the same exercise
                        ' used to number the notification.
                        BuscaDadosIptu(WkExercicio, cadastro)
                    End If
                    If sistema = 3 Or sistema = 4 Or sistema = 8 Then
                        BuscaDadosFiscal(cadastro)
                    End If
                    If sistema = 6 Then
                        ' BuscaContribuinte rethrows its errors, and nothing here catches them. A
                        ' failure stops the whole generation, leaving the headers already written
                        ' and no detail rows copied.
                        BuscaContribuinte(num_contribuinte)
                    End If
                    erro = Gravanotificacao_Debitos(id_notificacao, WkExercicio, numero_notificacao, num_contribuinte, sistema, cadastro, valor_corrigido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social, endereco_entrega, bairro_entrega, complemento_entrega, cidade_entrega, estado_entrega, cep_entrega)
                    If erro <> "" Then
                        ' The row stays unstamped, so AtualizaNumeronotificacaoFinan will not copy
                        ' it, and the loop moves on.
                        MsgBox("Erro na gravação Execução de Débitos Contribuinte " & num_contribuinte)
                    Else
                        Dim comando1 As New SqlClient.SqlCommand("", conn_temporaria)
                        ' Stamps every temp row of this contributor, system and cadastro. Running
                        ' it again for each installment of the pair sets the same values. Only
                        ' stamped rows are copied to the detail table.
                        comando1.CommandText = "update #temp_debitos_notific set ano_notificacao = @ano_notificacao,numero_notificacao = @numero_notificacao where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema"
                        comando1.Parameters.Add("@ano_notificacao", SqlDbType.Int).Value = WkExercicio
                        comando1.Parameters.Add("@numero_notificacao", SqlDbType.BigInt).Value = numero_notificacao
                        comando1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = num_contribuinte
                        comando1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                        comando1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
                        comando1.ExecuteNonQuery()
                        comando1 = Nothing
                    End If
                Next
                da = Nothing
                ds.Clear()
                ' The number advances once per checked line, even when some of its rows failed.
                numero_notificacao = numero_notificacao + 1
            End If
        Next
        ' Must run before the Close that follows, because closing ends the session and the temp
        ' table with it.
        AtualizaNumeronotificacaoFinan(id_notificacao)
        conn_temporaria.Close()
    End Sub
    ''' <summary>
    ''' Copies every stamped temp row into tb_notificacao_debitos_det with the given id_notificacao.
    ''' The SELECT list is positional and must follow the detail table's column order. quadra and
    ''' numero are not copied. Errors are swallowed.
    ''' </summary>
    Public Sub AtualizaNumeronotificacaoFinan(ByVal id_notificacao As Double)
        Dim comando1 As New SqlClient.SqlCommand("", conn_temporaria)
        Try
            comando1.CommandText = "insert into tb_notificacao_debitos_det Select data_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,data_inscricao,valor,correcao,multa,juros,valor_sugerido,livro,folha,ano_notificacao,numero_notificacao,@id_notificacao from #temp_debitos_notific where not numero_notificacao is null"
            comando1.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
            comando1.ExecuteNonQuery()

        Catch Ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Inserts or accumulates one notification header keyed by id, exercise, number, contributor,
    ''' system and cadastro. The first call for a key stores the address and value. Later calls only
    ''' add valor_corrigido and ignore the address arguments. It shows the exception message and
    ''' returns "Erro" on failure, otherwise "".
    ''' </summary>
    Public Function Gravanotificacao_Debitos(ByVal id_notificacao As Double, ByVal notificacao_exercicio As Integer, ByVal notificacao_numero As Double, _
                                             ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal valor_corrigido As Decimal, _
                                             ByVal cpf_cnpj As String, ByVal rg_inscrestadual As String, ByVal endereco As String, ByVal bairro As String, _
                                             ByVal complemento As String, ByVal cidade As Integer, ByVal estado As Integer, ByVal cep As String, _
                                             ByVal setor As String, ByVal quadra As String, ByVal lote As String, ByVal razao_social As String, _
                                             ByVal endereco_entrega As String, ByVal bairro_entrega As String, ByVal complemento_entrega As String, _
                                             ByVal cidade_entrega As Integer, ByVal estado_entrega As Integer, ByVal cep_entrega As String)
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)
            comando.CommandText = "Select count(*) from tb_notificacao_debitos WHERE id_notificacao=@id_notificacao and notificacao_exercicio=@notificacao_exercicio and notificacao_numero=@notificacao_numero and contribuinte=@contribuinte and sistema=@sistema and cadastro=@cadastro"
            comando.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
            comando.Parameters.Add("@notificacao_exercicio", SqlDbType.Int).Value = notificacao_exercicio
            comando.Parameters.Add("@notificacao_numero", SqlDbType.BigInt).Value = notificacao_numero
            comando.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim contador As Integer = comando.ExecuteScalar
            conn.Close()

            Dim comando1 As New SqlClient.SqlCommand("", conn)
            If contador = 0 Then
                comando1.CommandText = "INSERT INTO tb_notificacao_debitos(id_notificacao, notificacao_exercicio, notificacao_numero, contribuinte,sistema, cadastro, valor_corrigido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social,endereco_entrega,bairro_entrega,complemento_entrega,cidade_entrega,estado_entrega,cep_entrega,compromissario) VALUES (@id_notificacao,@notificacao_exercicio,@notificacao_numero,@contribuinte,@sistema,@cadastro,@valor_corrigido,@cpf_cnpj,@rg_inscrestadual, @endereco, @bairro, @complemento, @cidade, @estado, @cep, @setor, @quadra, @lote, @razao_social,@endereco_entrega,@bairro_entrega, @complemento_entrega,@cidade_entrega,@estado_entrega,@cep_entrega,@compromissario)"
                ' The address parameters are added only for the INSERT. The UPDATE text does not
                ' reference them.
                comando1.Parameters.Add("@cpf_cnpj", SqlDbType.VarChar, 14).Value = cpf_cnpj
                comando1.Parameters.Add("@rg_inscrestadual", SqlDbType.VarChar, 20).Value = rg_inscrestadual
                comando1.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
                comando1.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
                comando1.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
                comando1.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
                comando1.Parameters.Add("@estado", SqlDbType.Int).Value = estado
                comando1.Parameters.Add("@cep", SqlDbType.VarChar, 15).Value = cep
                comando1.Parameters.Add("@setor", SqlDbType.VarChar, 10).Value = setor
                comando1.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
                comando1.Parameters.Add("@lote", SqlDbType.VarChar, 10).Value = lote
                comando1.Parameters.Add("@razao_social", SqlDbType.VarChar, 150).Value = razao_social
                comando1.Parameters.Add("@endereco_entrega", SqlDbType.VarChar, 200).Value = endereco_entrega
                comando1.Parameters.Add("@bairro_entrega", SqlDbType.VarChar, 150).Value = bairro_entrega
                comando1.Parameters.Add("@complemento_entrega", SqlDbType.VarChar, 150).Value = complemento_entrega
                comando1.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = cidade_entrega
                comando1.Parameters.Add("@estado_entrega", SqlDbType.Int).Value = estado_entrega
                comando1.Parameters.Add("@cep_entrega", SqlDbType.VarChar, 15).Value = cep_entrega
                ' compromissario comes from the class field set by BuscaDadosIptu, not from an
                ' argument.
                comando1.Parameters.Add("@compromissario", SqlDbType.VarChar).Value = compromissario
            Else
                comando1.CommandText = "update tb_notificacao_debitos set valor_corrigido=valor_corrigido + @valor_corrigido where id_notificacao=@id_notificacao and notificacao_exercicio=@notificacao_exercicio and notificacao_numero=@notificacao_numero and contribuinte=@contribuinte and sistema=@sistema and cadastro=@cadastro"
            End If
            ' The key and value parameters are shared by both statements, so they are added after
            ' the branch.
            comando1.Parameters.Add("@id_notificacao", SqlDbType.BigInt).Value = id_notificacao
            comando1.Parameters.Add("@notificacao_exercicio", SqlDbType.Int).Value = notificacao_exercicio
            comando1.Parameters.Add("@notificacao_numero", SqlDbType.BigInt).Value = notificacao_numero
            comando1.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comando1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando1.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            comando1.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            comando1.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Records one generation run in tb_notificacao and returns its new id. It returns 0 when no
    ''' row was inserted and the text "Erro" when an exception occurs, so callers must handle both a
    ''' number and a string.
    ''' </summary>
    Public Function Gravanotificacao(ByVal sistema As String, ByVal exercicio_inicial As String, _
                                     ByVal exercicio_final As String, ByVal executa_parcelamento As String, _
                                     ByVal divida As String, ByVal valor_acima As Decimal, _
                                     ByVal tipo_notificacao As String, ByVal vencimento As Date)
        Try
            Dim resultado As Double = 0.0

            Dim comando As New SqlClient.SqlCommand("", conn)

            ' For a VB String, "= Nothing" is also true for "", so an empty system filter is
            ' stored as 0.
            If sistema = Nothing Then
                sistema = 0
            End If
            comando.CommandText = "INSERT INTO tb_notificacao(data_geracao,usuario,sistema,exercicio_inicial,exercicio_final,executa_parcelamento,divida,valor_acima,tipo_notificacao,vencimento) VALUES (@data_geracao,@usuario,@sistema,@exercicio_inicial,@exercicio_final,@executa_parcelamento,@divida,@valor_acima,@tipo_notificacao,@vencimento)"
            comando.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            ' WkCodUsuario records which user ran the generation.
            comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@exercicio_inicial", SqlDbType.VarChar, 4).Value = exercicio_inicial
            comando.Parameters.Add("@exercicio_final", SqlDbType.VarChar, 4).Value = exercicio_final
            comando.Parameters.Add("@executa_parcelamento", SqlDbType.VarChar, 20).Value = executa_parcelamento
            comando.Parameters.Add("@divida", SqlDbType.VarChar, 20).Value = divida
            comando.Parameters.Add("@valor_acima", SqlDbType.Decimal).Value = valor_acima
            comando.Parameters.Add("@tipo_notificacao", SqlDbType.VarChar, 20).Value = tipo_notificacao
            comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            resultado = comando.ExecuteNonQuery
            If resultado > 0 Then
                ' Must run before conn is closed. @@IDENTITY belongs to the session, and the
                ' adapter in fIdentity uses the already open connection and leaves it open.
                resultado = fIdentity()
            End If
            conn.Close()
            Return resultado
        Catch Ex As Exception
            Return "Erro"
        End Try
    End Function
    Public Function fIdentity() As Integer
        Try
            Dim ds1 As New DataSet
            Dim da1 As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da1.Fill(ds1)
            Return Int32.Parse(ds1.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return (-99)
        End Try
    End Function
    'Retorna Numero da notificacao
    Public Function BuscaNrnotificacao()
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)
            comando.CommandText = "Select max(notificacao_numero) from tb_notificacao_debitos inner JOIN tb_notificacao on tb_notificacao_debitos.id_notificacao = tb_notificacao.id where notificacao_exercicio = @exercicio and tb_notificacao.data_estorno is null"
            comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            comando.CommandTimeout = 120
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim num_minutas As Integer = comando.ExecuteScalar
            num_minutas = num_minutas + 1
            conn.Close()
            Return num_minutas
        Catch ex As Exception
            Return 1
        End Try

    End Function
    ''' <summary>
    ''' Fills the shared fields from the first tb_cadlig_agua row of the cadastro and from the
    ''' contributor's CPF/CNPJ and RG. When no row exists it only shows a message, leaving the
    ''' fields GerarCertidoes cleared. There is no Try here, so database errors reach
    ''' GerarCertidoes.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double, ByVal contribuinte As Double)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.SelectCommand.CommandTimeout = 120
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(contribuinte)
            rg_inscrestadual = BuscaRGContribuinte(contribuinte)
            ' The street comes from BuscaLogradouro, which returns "Erro" when the code is missing
            ' or deleted. The address is then written as "Erro, N.º" followed by the number.
            endereco = BuscaLogradouro(row.Item("cod_logradouro")) & ", N.º " & row.Item("numero").ToString
            bairro = row.Item("bairro").ToString
            complemento = row.Item("complemento").ToString
            If Not IsDBNull(row.Item("cidade")) Then
                cidade = row.Item("cidade").ToString
            Else
                cidade = 0
            End If
            If Not IsDBNull(row.Item("uf")) Then
                estado = row.Item("uf").ToString
            Else
                estado = 0
            End If
            cep = row.Item("cep").ToString
            setor = row.Item("cod_setor").ToString
            quadra = row.Item("quadra").ToString
            lote = row.Item("lote").ToString
            razao_social = ""
            '####################################################################################################
            '####################################################################################################
            endereco_entrega = row.Item("endereco_entrega") & ", N.º " & row.Item("numero_entrega").ToString
            bairro_entrega = row.Item("bairro_entrega").ToString
            complemento_entrega = row.Item("complemento_entrega").ToString
            ' NULL city or state codes become 0. A non-NULL value is converted from its text.
            If Not IsDBNull(row.Item("cidade_entrega")) Then
                cidade_entrega = row.Item("cidade_entrega").ToString
            Else
                cidade_entrega = 0
            End If
            If Not IsDBNull(row.Item("uf_entrega")) Then
                estado_entrega = row.Item("uf_entrega").ToString
            Else
                estado_entrega = 0
            End If
            cep_entrega = row.Item("cep_entrega").ToString
        Else
            MsgBox("Cadastro de Agua: " & cadastro & " não encontrado!")
        End If
    End Sub
    ''' <summary>
    ''' The fiscal row's own cpfcnpj and inscr_estadual, when not NULL, override the values read
    ''' from the contributor. When no row exists, Rows(0) throws and only the message appears,
    ''' leaving the fields as they were before the lookup.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(row.Item("contribuinte"))
            If Not IsDBNull(row.Item("cpfcnpj")) Then
                cpf_cnpj = row.Item("cpfcnpj")
            End If
            rg_inscrestadual = BuscaRGContribuinte(row.Item("contribuinte"))
            If Not IsDBNull(row.Item("inscr_estadual")) Then
                rg_inscrestadual = row.Item("inscr_estadual")
            End If
            endereco = BuscaLogradouro(row.Item("logradouro")) & ", N.º " & row.Item("numero").ToString
            bairro = row.Item("bairro").ToString
            complemento = row.Item("complemento").ToString
            ' city and state are assigned without a NULL check. A NULL value throws, which sends
            ' control to the message, with the fields set up to that point kept.
            cidade = row.Item("cidade")
            estado = row.Item("uf")
            cep = row.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            ' Only the fiscal source supplies a company name. The other lookups set razao_social
            ' to "".
            razao_social = row.Item("razaosocial").ToString


            endereco_entrega = row.Item("endereco_entrega") & ", N.º " & row.Item("numero_entrega").ToString
            bairro_entrega = row.Item("bairro_entrega").ToString
            complemento_entrega = row.Item("complemento_entrega").ToString
            If Not IsDBNull(row.Item("cidade_entrega")) Then
                cidade_entrega = row.Item("cidade_entrega").ToString
            Else
                cidade_entrega = 0
            End If
            If Not IsDBNull(row.Item("uf_entrega")) Then
                estado_entrega = row.Item("uf_entrega").ToString
            Else
                estado_entrega = 0
            End If
            cep_entrega = row.Item("cep_entrega").ToString
        Catch ex As Exception
            MsgBox("Erro ao buscar endereco do cadastro fiscal: " & cadastro)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the property row for the given exercise. Without one, endereco becomes "nao
    ''' cadastrado" and the other address fields are emptied; the delivery fields are left as
    ''' GerarCertidoes cleared them.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.SelectCommand.CommandTimeout = 120
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(row.Item("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(row.Item("contribuinte"))
            endereco = BuscaLogradouro(row.Item("codigo_logradouro").ToString) & ", N.º " & row.Item("numero").ToString
            ' Kept apart from endereco so ConsultaDivida can store the property number in the temp
            ' table for the quadra ordering.
            numero_imo = row.Item("numero").ToString
            bairro = row.Item("bairro").ToString
            ' The property's registration is prefixed to the complement, so the header's
            ' complemento reads "Inscr: … Compl. …".
            complemento = "Inscr: " & row.Item("inscricao") & " Compl. " & row.Item("complemento").ToString
            If Not IsDBNull(row.Item("cidade")) Then
                cidade = row.Item("cidade").ToString
            Else
                cidade = 0
            End If
            If Not IsDBNull(row.Item("uf")) Then
                estado = row.Item("uf").ToString
            Else
                estado = 0
            End If
            cep = row.Item("cep").ToString
            setor = row.Item("codigo_setor").ToString
            quadra = row.Item("quadra").ToString
            ' The lot number comes from lote_escritura.
            lote = row.Item("lote_escritura").ToString
            ' compromissario is set only here. Gravanotificacao_Debitos reads it from the field.
            compromissario = row.Item("compromissario").ToString
            razao_social = ""

            endereco_entrega = row.Item("endereco_entrega") & ", N.º " & row.Item("numero_entrega").ToString
            bairro_entrega = row.Item("bairro_entrega").ToString
            complemento_entrega = row.Item("complemento_entrega").ToString
            If Not IsDBNull(row.Item("cidade_entrega")) Then
                cidade_entrega = row.Item("cidade_entrega").ToString
            Else
                cidade_entrega = 0
            End If
            If Not IsDBNull(row.Item("uf_entrega")) Then
                estado_entrega = row.Item("uf_entrega").ToString
            Else
                estado_entrega = 0
            End If
            cep_entrega = row.Item("cep_entrega").ToString
        Else
            cpf_cnpj = ""
            rg_inscrestadual = ""
            endereco = "nao cadastrado"
            bairro = ""
            complemento = ""
            cidade = 0
            estado = 0
            cep = ""
            setor = ""
            quadra = ""
            lote = ""
            numero_imo = ""
            razao_social = ""
            compromissario = ""
        End If
    End Sub
    ''' <summary>
    ''' Returns the contributor's name, "" when the name is NULL, and "Erro" when the code has no
    ''' row or the query fails.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim resultado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            If Not IsDBNull(row.Item("nome")) Then
                resultado = row.Item("nome").ToString
            End If
            'retorna o nome do contribuinte
            Return resultado
        Catch ex As Exception
            Return "Erro"

        End Try
    End Function
    ''' <summary>
    ''' Returns the CPF, replaced by the CNPJ when the CNPJ is non-empty. Example: a contributor
    ''' with both stored gets the CNPJ. A missing row or an error returns "".
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim resultado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            If Not IsDBNull(row.Item("cpf")) Then
                resultado = row.Item("cpf").ToString
            End If
            ' And evaluates both sides. This holds for NULL because a DBNull's ToString is "",
            ' which fails the second test.
            If Not IsDBNull(row.Item("cnpj")) And row.Item("cnpj").ToString <> "" Then
                'resultado = cnpj
                resultado = row.Item("cnpj").ToString
            End If
            'retorna o cpf do contribuinte
            Return resultado
        Catch ex As Exception
            Return ""

        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor's RG, or "" when it is NULL, the row is missing or the query fails.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim resultado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            If Not IsDBNull(row.Item("rg")) Then
                resultado = row.Item("rg").ToString
            End If
            'retorna o rg do contribuinte
            Return resultado
        Catch ex As Exception
            Return ""

        End Try
    End Function
    ''' <summary>
    ''' Fills the shared fields straight from tb_contribuinte for sistema 6. RG and CPF/CNPJ are
    ''' overwritten only when present, otherwise they keep the blanks GerarCertidoes set. The
    ''' delivery fields are not touched. Errors are rethrown to GerarCertidoes.
    ''' </summary>
    Public Sub BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            If Not IsDBNull(row.Item("rg")) Then
                rg_inscrestadual = row.Item("rg").ToString
            End If
            If Not IsDBNull(row.Item("cpf")) Then
                cpf_cnpj = row.Item("cpf").ToString
            End If
            If Not IsDBNull(row.Item("cnpj")) And row.Item("cnpj").ToString <> "" Then
                'resultado = cnpj
                cpf_cnpj = row.Item("cnpj").ToString
            End If
            ' The street is taken as stored text here, not looked up by code through
            ' BuscaLogradouro.
            endereco = row.Item("logradouro").ToString & ", N.º " & row.Item("numero").ToString
            bairro = row.Item("bairro").ToString
            complemento = row.Item("complemento").ToString
            ' City and state are converted from text. A NULL becomes "", which fails to convert
            ' and is rethrown.
            cidade = row.Item("cidade").ToString
            estado = row.Item("uf").ToString
            cep = row.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the name of a logradouro that has no exclusion date. It returns "" when the name is
    ''' NULL, and "Erro" when there is no such row or the query fails.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim resultado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            If Not IsDBNull(row.Item("nome")) Then
                resultado = row.Item("nome").ToString
            End If
            Return resultado
        Catch ex As Exception
            Return "Erro"

        End Try
    End Function
End Class
