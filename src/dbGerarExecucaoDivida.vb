Imports System.Data.SqlClient

''' <summary>
''' Backs the certificate-generation screen and drives its controls directly. It loads the filter
''' combos and stages candidate debts in the session temp table #temp_debitos. It shows them grouped
''' in FrmGerarExecucaoDivida.GridItens for ticking, then writes the execution header, certificate
''' headers and details, tribute breakdowns and partners to permanent tables. The order the data
''' requires is ConsultaDivida, the user's selection, GravaExecucao for an id, then GerarCertidoes
''' with that id. GerarTributos and GravarSocios read the detail rows GerarCertidoes writes, so they
''' come after it.
''' </summary>
Public Class dbGerarExecucaoDivida
    ''' <summary>
    ''' Supplies the correction, fine, interest and discount-cancellation calculations.
    ''' ConsultaDivida and GerarTributos call it in the same order with the same kind of arguments,
    ''' so grid totals and tribute breakdowns follow one set of rules.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Dedicated connection that owns #temp_debitos. A # table exists only in the session that
    ''' created it. Every command touching it must therefore run on this connection, which has to
    ''' stay open from CriarTempDebitos until GerarCertidoes closes it. The shared conn is opened
    ''' and closed around single commands in this class, so it cannot see the table.
    ''' </summary>
    Private conn_temporaria As New SqlConnection

    ''' <summary>
    ''' These fields are a scratch buffer. BuscaDadosAgua, BuscaDadosIptu, BuscaDadosFiscal and
    ''' BuscaContribuinte fill them as a side effect, and GravaTempDebitos or GerarCertidoes read
    ''' them right afterwards. The lookups only overwrite what they find, so callers clear the
    ''' fields before each lookup; otherwise the previous debtor's data would leak into the next
    ''' record.
    ''' </summary>
    Private cpf_cnpj As String = ""
    Private rg_inscrestadual As String = ""
    Private endereco As String = ""
    Private bairro As String = ""
    Private complemento As String = ""
    Private cidade As Integer = 0
    Private estado As Integer = 0
    Private cep As String = ""
    Private setor As String = ""
    Private quadra As String = ""
    Private lote As String = ""
    Private razao_social As String = ""
    ''' <summary>
    ''' Filled only by BuscaDadosIptu from the property record, and stored as the certificate
    ''' header's compromissario, which is NULL when this stays empty.
    ''' </summary>
    Private wcodcompromissario As String = ""
    ''' <summary>
    ''' Assembled by the lookups from the delivery-address columns. It is stored only in the
    ''' certificate header, never in #temp_debitos.
    ''' </summary>
    Private end_correspondencia As String = ""

    ''' <summary>
    ''' Returns the legal-fee percentage for the given fiscal year from tb_parametros. A value of 10
    ''' means 10 percent, because ConsultaDivida and GerarTributos divide it by 100. A NULL column
    ''' gives 0, and a missing year makes Rows(0) throw, which the Catch also turns into 0. Callers
    ''' therefore cannot tell "no fee" apart from "no parameters for that year".
    ''' </summary>
    Public Function BuscaValorHonorarios(exercicio As Integer) As Object
        Dim WTotal As Decimal = 0
        Try
            Dim Ds As New DataSet
            Dim da As New SqlDataAdapter("Select valor_honorarios_porc from  tb_parametros where exercicio = " & exercicio & "", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(Ds)
            Dim dr As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("valor_honorarios_porc")) Then
                WTotal = dr.Item("valor_honorarios_porc")
            End If
            Return WTotal
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Answers with an empty string when the contributor code exists in tb_contribuinte and with
    ''' "Erro" when no row has it. The connection is opened only if closed and is always closed
    ''' afterwards. Calling this while another method relies on conn staying open, as GravaExecucao
    ''' does before fIdentity, would end that session.
    ''' </summary>
    Public Function ContaContribuinte(codigo As Double)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmd.Connection = conn
        Dim registros As Integer
        If conn.State = ConnectionState.Closed Then conn.Open()
        registros = cmd.ExecuteScalar()
        conn.Close()
        If registros = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns how many certificate headers with no data_exclusao already use this year and number,
    ''' so any result above 0 means the number is taken. A certificate that carries an exclusion
    ''' date does not count, so its number is reported as free.
    ''' </summary>
    Public Function VerificaDuplicidadeCertidao(ano As Integer, certidao As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_execucao_debitos where certidao_exercicio = " & ano & " and certidao_numero= " & certidao & " and data_exclusao is null"
        cmd.Connection = conn
        Dim registros As Integer
        If conn.State = ConnectionState.Closed Then conn.Open()
        registros = cmd.ExecuteScalar()
        conn.Close()
        Return registros
    End Function

    ''' <summary>
    ''' Binds CmbContribuinte to contributors without an exclusion date, ordered by name, showing
    ''' nome and returning codigo as SelectedValue. Any failure is swallowed and leaves the combo as
    ''' it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da_contribuinte As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim DS As New DataSet
            da_contribuinte.Fill(DS)

            FrmGerarExecucaoDivida.CmbContribuinte.DataSource = DS.Tables(0).DefaultView
            FrmGerarExecucaoDivida.CmbContribuinte.DisplayMember = "nome"
            FrmGerarExecucaoDivida.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Puts the filters back to their defaults: update date today, and correction, fine and
    ''' interest all on. Only debts without a certificate (RaAbertoDA) and only debts with cddivida
    ''' 0 (Ra_Parc_Nao) are selected. LblRegistros and LblTotal go back to zero, but the grid rows
    ''' and LblRegistroSel are left as they are.
    ''' </summary>
    Public Sub limpar()
        FrmGerarExecucaoDivida.TxtContribuinte.Text = ""
        FrmGerarExecucaoDivida.CmbContribuinte.SelectedValue = -1
        FrmGerarExecucaoDivida.CmbSistema.SelectedValue = -1
        FrmGerarExecucaoDivida.TxtCadastroIni.Text = ""
        FrmGerarExecucaoDivida.TxtCadastroFin.Text = ""
        FrmGerarExecucaoDivida.TxtAnoIni.Text = ""
        FrmGerarExecucaoDivida.TxtAnoFin.Text = ""
        ' TxtVencimento holds the date values are brought up to; GravaExecucao later stores its
        ' Value as the execution's data_geracao.
        FrmGerarExecucaoDivida.TxtVencimento.Text = Now.Date
        FrmGerarExecucaoDivida.ChCorrecao.Checked = True
        FrmGerarExecucaoDivida.ChMulta.Checked = True
        FrmGerarExecucaoDivida.ChJuros.Checked = True
        FrmGerarExecucaoDivida.RaTodos.Checked = False
        FrmGerarExecucaoDivida.RaAbertoDA.Checked = True
        FrmGerarExecucaoDivida.RaExecutados.Checked = False
        FrmGerarExecucaoDivida.Ra_Parc_Nao.Checked = True
        FrmGerarExecucaoDivida.Ra_Parc_Vencidos.Checked = False
        FrmGerarExecucaoDivida.Ra_Parc_Todos.Checked = False
        FrmGerarExecucaoDivida.TxtValores_Acima.Text = "0,00"
        FrmGerarExecucaoDivida.LblRegistros.Text = "0"
        FrmGerarExecucaoDivida.LblTotal.Text = "0,00"
        FrmGerarExecucaoDivida.TxtDivida.Text = ""
        FrmGerarExecucaoDivida.TxtSubDivida.Text = ""
    End Sub

    ''' <summary>
    ''' Binds CmbSistema with "code - description" as display text and codigo as value. CAST to
    ''' varchar(max) keeps the whole description. Failures are swallowed.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim DS As New DataSet
            da.Fill(DS)

            FrmGerarExecucaoDivida.CmbSistema.DataSource = DS.Tables(0).DefaultView
            FrmGerarExecucaoDivida.CmbSistema.DisplayMember = "coluna12"
            FrmGerarExecucaoDivida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Ticks every grid row whose corrigido total is at or below valor. Rows above the bound keep
    ''' whatever state they had, because nothing is ever unticked here. SomarValorGrid is not
    ''' called, so the caller must refresh the labels. Example: rows 80.00, 150.00 and 300.00 with
    ''' valor 150 tick the first two.
    ''' </summary>
    Public Sub ValorMenor(valor As Decimal)
        For Each fRow As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If fRow.Cells("corrigido").Value <= valor Then
                fRow.Cells("selecao").Value = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of ValorMenor for the upper side: with rows 80.00, 150.00 and 300.00 and valor 150,
    ''' the last two get ticked. Both methods include equality, so a row exactly at valor is ticked
    ''' by either, and neither clears previous ticks or refreshes totals.
    ''' </summary>
    Public Sub ValorMaior(valor As Decimal)
        For Each fRow As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If fRow.Cells("corrigido").Value >= valor Then
                fRow.Cells("selecao").Value = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds #temp_debitos with every registered, unpaid installment matching the filters. For
    ''' each one it computes the open amount, correction, fine, interest, any forfeited discount and
    ''' legal fees, then calls AlimentaGrid to show the totals. Empty filter strings are left out of
    ''' the WHERE clause entirely. An exception stops the scan with a message box, keeps the rows
    ''' staged so far, and skips the grid refresh.
    ''' </summary>
    Public Sub ConsultaDivida(sistema As String, cadastro_ini As String, cadastro_fin As String, ano_ini As String, ano_fin As String, _
                              Debito_Todos As Boolean, Debito_AbertoDA As Boolean, Debito_Executados As Boolean, dt_atualizar As Date, _
                              chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, parcelamento_todos As Boolean, parcelamento_vencidos As Boolean, _
                              parcelamento_nao As Boolean, contribuinte As String, compromissario As Boolean, RgCpf As Boolean, exercicio_inicial As Boolean, _
                              AgrupaContribuinte As Boolean, cddivida As String, cdsubdivida As String, prescrito As Boolean, honorarios As Decimal)
        Dim wvalor_corrigido As Decimal = 0
        Dim wdias_corrigidos As Integer = 0
        Dim wmeses_corrigidos As Integer = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wsubtotal As Decimal = 0
        Dim wvalor_aberto As Decimal = 0
        Dim wdata_inscricao As String = ""
        Dim ds As New DataSet
        Dim sql As String
        Dim WDataCorrecao As Date
        Dim data_vencimento As Date
        Dim wcont_debitos As Integer = 0
        Dim wcompromissario As Double = 0
        Dim WContribuinte As Double = 0
        Dim wcodigo_compromissario As String = ""
        Dim wcadastro As Double = 0
        Dim wexercicio_inicial As String = "N"
        Dim wsaldo_exercicio As String = ""
        Dim wsistema As Integer = 0
        Dim vl_honraria As Decimal = 0

        Dim i As Integer
        i = 0

        ' Must run before any staging. It reopens conn_temporaria, which ends the old session and
        ' its #temp_debitos, so each consultation starts from an empty table instead of adding to
        ' the last one. It is outside the Try, so a failure to open the connection reaches
        ' ConsultaDivida's caller.
        CriarTempDebitos()

        ' The base query keeps only installments that are unpaid, registered as debt and have
        ' parcela above 0. It also drops any installment found in tb_processo_parcelas for the
        ' non-reversed process attached to its current certificate. Installments filed through
        ' GerarProcessosAutomatico therefore disappear from later searches. An installment without
        ' a certificate never joins a process, so this condition always keeps it.
        sql = "Select finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor," & _
                    "finan.vencimento,finan.valor_pago,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao,finan.livro_numero,finan.livro_folha,finan.desconto_parcelamento as desconto,p.najuizamento " & _
                    "from tb_cadastro_financeiro as finan left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null left outer join tb_processo_parcelas as processo on " & _
                    "(finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) " & _
                    "where not finan.sistema is null and finan.pagamento is null and finan.parcela > 0 and processo.najuizamento is null and not finan.data_inscricao_divida is null"
        If contribuinte <> "" Then
            sql = sql & " and finan.contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            sql = sql & " and finan.sistema = @sistema"
        End If
        If cadastro_ini <> "" Then
            sql = sql & " and finan.seqsistema >= @cadastro_ini"
        End If
        If cadastro_fin <> "" Then
            sql = sql & " and finan.seqsistema <= @cadastro_fin"
        End If
        If ano_ini <> "" Then
            sql = sql & " and finan.ano >= @ano_ini"
        End If
        If ano_fin <> "" Then
            sql = sql & " and finan.ano <= @ano_fin"
        End If
        ' Choosing "no installment agreements" limits the search to installments with cddivida =
        ' 0.
        If parcelamento_nao = True Then
            sql = sql & " and finan.cddivida = 0"
        End If
        ' AbertoDA keeps installments with no certificate number yet and Executados keeps those
        ' that already have one. When neither flag is set, both kinds are returned.
        If Debito_AbertoDA = True Then
            sql = sql & " and finan.numero_certidao is null"
        End If
        If Debito_Executados = True Then
            sql = sql & " and not finan.numero_certidao is null"
        End If
        If cddivida <> "" Then
            sql = sql & " and finan.cddivida = @cddivida"
        End If
        If cdsubdivida <> "" Then
            sql = sql & " and finan.cdsubdivida = @cdsubdivida"
        End If
        ' The scan below detects a new cadastro by comparing sistema and seqsistema with the
        ' previous row. The exercicio_inicial check also reads the first row of each cadastro as
        ' its oldest year. Both depend on this ordering keeping a cadastro's installments together
        ' in ascending ano.
        sql = sql & " order by finan.contribuinte,finan.seqsistema,finan.ano,finan.cddivida,finan.cdsubdivida,finan.mes,finan.parcela"

        Try

            Dim da As New SqlDataAdapter(sql, conn)
            ' Parameters are added under exactly the same conditions as the clauses above, so
            ' every placeholder in sql gets a value; a new filter needs both halves. Values arrive
            ' as strings and are converted to BigInt or Int when Fill executes. A non-numeric
            ' filter text therefore fails there and ends in the Catch message.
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
            If cddivida <> "" Then
                da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            End If
            If cdsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            End If
            ' Gives the scan up to 120 seconds instead of the default 30.
            da.SelectCommand.CommandTimeout = 120

            da.Fill(ds)

            ' These remember the last cadastro seen. impresso becomes "S" only on the first row of
            ' each new sistema/seqsistema pair, and that is also where wsaldo_exercicio is reset.
            Dim wvcontrole_sistema As Integer = 0
            Dim wvcontrole_seqsistema As Double = 0
            Dim impresso As String = ""
            For Each fRow As DataRow In ds.Tables(0).Rows

                If wvcontrole_sistema <> fRow.Item("sistema") Or wvcontrole_seqsistema <> fRow.Item("seqsistema") Then
                    impresso = "S"
                    wvcontrole_sistema = fRow.Item("sistema")
                    wvcontrole_seqsistema = fRow.Item("seqsistema")
                    wsaldo_exercicio = ""
                Else
                    impresso = ""
                End If

                ' With exercicio_inicial and ano_ini set, a cadastro is kept only when its first
                ' row is exactly ano_ini. Otherwise wsaldo_exercicio becomes "S" and every later
                ' row of that cadastro is skipped as well. Example with ano_ini = Y: rows for
                ' years Y and Y+1 are both kept, while a cadastro whose rows start at Y+1 is
                ' skipped completely.
                If exercicio_inicial = True And ano_ini <> "" Then
                    If impresso = "S" Then
                        If fRow.Item("ano") <> ano_ini Then
                            wsaldo_exercicio = "S"
                            GoTo proximo
                        End If
                    Else
                        If wsaldo_exercicio = "S" Then
                            GoTo proximo
                        End If
                    End If
                End If

                ' The base is valor minus valor_cancelado, each taken as 0 when NULL. Example:
                ' valor 500.00 with 120.00 cancelled leaves 380.00 to charge.
                If Not IsDBNull(fRow.Item("valor_cancelado")) Then
                    wvalor_aberto = fRow.Item("valor_cancelado").ToString
                Else
                    wvalor_aberto = 0
                End If
                If Not IsDBNull(fRow.Item("valor")) Then
                    wvalor_corrigido = fRow.Item("valor").ToString
                Else
                    wvalor_corrigido = 0
                End If
                If Not IsDBNull(fRow.Item("data_inscricao_divida")) Then
                    wdata_inscricao = fRow.Item("data_inscricao_divida").ToString
                Else
                    wdata_inscricao = ""
                End If

                'desconta o valor cancelado
                wvalor_corrigido = wvalor_corrigido - wvalor_aberto
                data_vencimento = fRow.Item("vencimento").ToString
                ' With prescrito set, installments due 60 or more whole months before dt_atualizar
                ' are skipped. DateDiff counts month boundaries, so at exactly 60 the day of the
                ' month decides. Due on the 10th and updated on the 15th sixty months later is
                ' skipped; updated on the 5th it is kept, being one day short of a full 60 months.
                If prescrito = True Then
                    wmeses_corrigidos = DateDiff(DateInterval.Month, data_vencimento, dt_atualizar)
                    If wmeses_corrigidos > 60 Then
                        GoTo proximo
                    End If
                    If wmeses_corrigidos = 60 Then
                        If data_vencimento.Day <= dt_atualizar.Day Then
                            GoTo proximo
                        End If
                    End If
                End If
                ' Only installments that are overdue on dt_atualizar and have a positive base get
                ' charges and are staged. The Else branch below just resets working values, and
                ' nothing is written for those rows.
                If dt_atualizar > data_vencimento And wvalor_corrigido > 0 Then
                    If chcorrecao = True Then
                        ' Each step builds on the subtotal left by the one before: correction on
                        ' the base, fine on the corrected subtotal, then interest. Example: base
                        ' 1000.00 plus correction 50.00 gives 1050.00. A fine of 21.00 makes it
                        ' 1071.00, and interest is computed on 1050.00 or 1071.00 depending on
                        ' WkAcumulaMulta.
                        wcorrecao = objGeral.CalculaCorrecao(data_vencimento, dt_atualizar, wvalor_corrigido)
                        wsubtotal = wvalor_corrigido + wcorrecao
                    Else
                        wsubtotal = wvalor_corrigido
                    End If
                    wdias_corrigidos = DateDiff(DateInterval.Day, data_vencimento, dt_atualizar)
                    ' Weekday returns 1 for Sunday and 7 for Saturday by default. A due date on a
                    ' weekend, updated at most two days later, therefore counts as 0 days late for
                    ' CalculaMulta and CalculaJuros. Due Saturday and updated Monday gives 2 days,
                    ' which becomes 0. Due Friday and updated Sunday keeps its 2 days.
                    If wdias_corrigidos <= 2 Then
                        Dim diasemana As Integer
                        diasemana = Weekday(data_vencimento)
                        If diasemana = 1 Or diasemana = 7 Then
                            wdias_corrigidos = 0
                        End If
                    End If
                    If chmulta = True Then
                        wmulta = objGeral.CalculaMulta(data_vencimento, dt_atualizar, wsubtotal, wdias_corrigidos, wdata_inscricao, 0, wvalor_corrigido)
                    Else
                        wmulta = 0
                    End If
                    wsubtotal = wsubtotal + wmulta

                    If chjuros = True Then
                        ' When the first character of WkAcumulaMulta is "1", interest is
                        ' calculated on the subtotal without the fine just added; any other value
                        ' includes the fine in the interest base.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            wjuros = objGeral.CalculaJuros(data_vencimento, dt_atualizar, wsubtotal - wmulta, wdias_corrigidos, wdata_inscricao, 0)
                        Else
                            wjuros = objGeral.CalculaJuros(data_vencimento, dt_atualizar, wsubtotal, wdias_corrigidos, wdata_inscricao, 0)
                        End If
                    Else
                        wjuros = 0
                    End If
                    wsubtotal = wsubtotal + wjuros

                    ' A discount granted on the installment is added back to both juros and the
                    ' subtotal when VerificaCancelamentoDesconto answers "S" for this cadastro and
                    ' debt on dt_atualizar. A NULL or zero discount, or any other answer, leaves
                    ' the amounts as they are. Example: subtotal 1071.00 with a forfeited 30.00
                    ' discount becomes 1101.00.
                    If Not IsDBNull(fRow.Item("desconto")) Then
                        If fRow.Item("desconto") > 0 Then
                            If objGeral.VerificaCancelamentoDesconto(fRow.Item("sistema"), fRow.Item("seqsistema"), fRow.Item("cddivida"), fRow.Item("cdsubdivida"), dt_atualizar) = "S" Then
                                wjuros = wjuros + fRow.Item("desconto")
                                wsubtotal = wsubtotal + fRow.Item("desconto")
                            End If
                        End If
                    End If

                    ' Fees are a percentage of the whole subtotal, including correction, fine,
                    ' interest and any restored discount, rounded to two decimals. At 10 percent,
                    ' 1101.00 gives 110.10 and a subtotal of 1211.10. Math.Round defaults to
                    ' rounding halves to even, so 0.125 becomes 0.12.
                    vl_honraria = 0
                    If honorarios > 0 Then
                        vl_honraria = Math.Round(((wsubtotal * honorarios) / 100), 2)
                        wsubtotal = wsubtotal + vl_honraria
                    End If

                    ' The debt is attributed to the contributor on the installment. When
                    ' compromissario is set and the row has sistema 2, a holder registered in
                    ' tb_cadastro_iptu for WkExercicio replaces that contributor instead. An empty
                    ' holder keeps the original, and the grid and certificates group by the
                    ' resulting code.
                    WContribuinte = fRow.Item("contribuinte").ToString
                    If compromissario = True Then
                        If fRow.Item("sistema").ToString = 2 Then
                            wcodigo_compromissario = BuscaCompromissarioIptu(WkExercicio, fRow.Item("seqsistema").ToString)
                            If wcodigo_compromissario <> "" Then
                                WContribuinte = wcodigo_compromissario
                            End If
                        End If
                    End If

                    'verifica somente debitos com rg ou cpf
                    If RgCpf = True Then
                        ' With RgCpf set, installments whose contributor has no RG, CPF or CNPJ
                        ' are dropped. VerificaRgCpf returns "" for an unknown code, which is not
                        ' "N", so those rows are kept.
                        If VerificaRgCpf(WContribuinte) = "N" Then
                            GoTo proximo
                        End If
                    End If

                    ' Stages one row per charged installment. Empty livro, folha and certificate
                    ' values are normalised inside GravaTempDebitos, and valor_sugerido carries
                    ' the full subtotal that the grid later sums.
                    GravaTempDebitos(WContribuinte, fRow.Item("sistema").ToString, fRow.Item("seqsistema").ToString, fRow.Item("ano").ToString, fRow.Item("mes").ToString, fRow.Item("parcela").ToString, fRow.Item("cddivida").ToString, fRow.Item("cdsubdivida").ToString, fRow.Item("vencimento").ToString, fRow.Item("data_inscricao_divida").ToString, wvalor_corrigido, wcorrecao, wmulta, wjuros, wsubtotal, fRow.Item("livro_numero").ToString, fRow.Item("livro_folha").ToString, fRow.Item("ano_certidao").ToString, fRow.Item("numero_certidao").ToString, vl_honraria)
                Else
                    wdias_corrigidos = 0
                    wcorrecao = 0
                    wmulta = 0
                    wjuros = 0
                    wsubtotal = wvalor_corrigido
                End If
                ' Lets the form repaint during a long scan; rows that jump to proximo skip this
                ' call.
                Application.DoEvents()

proximo:
            Next

            ' Fills the grid from the same temp table, passing sistema so the rows are split by
            ' system only when a system filter was chosen.
            AlimentaGrid(sistema, AgrupaContribuinte)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the grid rows with sums of valor_sugerido from #temp_debitos. There is one row per
    ''' contributor, or per contributor and cadastro when wunificar is off and a sistema was chosen;
    ''' without a sistema both modes run the same per-contributor query. The inner join drops staged
    ''' rows whose contributor is not in tb_contribuinte, so their value never reaches the screen.
    ''' Errors are swallowed.
    ''' </summary>
    Public Sub AlimentaGrid(sistema As String, wunificar As Boolean)
        Dim wcont As Integer = 0
        Dim ds As New DataSet
        Dim sql As String

        If wunificar = True Then
            If sistema <> "" Then
                sql = "Select temp.contribuinte,tb_contribuinte.nome,temp.sistema,sum(temp.valor_sugerido) as total from #temp_debitos as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome,temp.sistema"
            Else
                sql = "Select temp.contribuinte,tb_contribuinte.nome,sum(temp.valor_sugerido) as total from #temp_debitos as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome"
            End If
        Else
            If sistema <> "" Then
                sql = "Select temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema,sum(temp.valor_sugerido) as total from #temp_debitos as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema"
            Else
                sql = "Select temp.contribuinte,tb_contribuinte.nome,sum(temp.valor_sugerido) as total from #temp_debitos as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome"
            End If
        End If

        Try
            ' Must use conn_temporaria, the only session that can see #temp_debitos.
            Dim dat As New SqlDataAdapter(sql, conn_temporaria)
            dat.Fill(ds)

            Dim Selecao As DataGridViewCheckBoxCell
            Dim cont_codigo As DataGridViewCell
            Dim cont_nome As DataGridViewCell
            Dim cont_sistema As DataGridViewCell
            Dim cont_seqsistema As DataGridViewCell
            Dim cont_total As DataGridViewCell

            ' Cells are added by position: tick box, contributor, name, sistema, cadastro, total.
            ' Other methods read them by the names selecao, contribuinte, sistema, cadastro and
            ' corrigido, so this order has to match the grid's columns.
            FrmGerarExecucaoDivida.GridItens.Rows.Clear()

            For Each fRow As DataRow In ds.Tables(0).Rows

                Dim fImportRow As New DataGridViewRow
                Selecao = New DataGridViewCheckBoxCell
                Selecao.Value = False
                fImportRow.Cells.Add(Selecao)

                cont_codigo = New DataGridViewTextBoxCell
                cont_codigo.Value = fRow.Item("contribuinte").ToString
                fImportRow.Cells.Add(cont_codigo)

                cont_nome = New DataGridViewTextBoxCell
                cont_nome.Value = fRow.Item("nome").ToString
                fImportRow.Cells.Add(cont_nome)

                cont_sistema = New DataGridViewTextBoxCell
                If sistema <> "" Then
                    cont_sistema.Value = fRow.Item("sistema").ToString
                Else
                    cont_sistema.Value = ""
                End If
                fImportRow.Cells.Add(cont_sistema)

                cont_seqsistema = New DataGridViewTextBoxCell
                ' Unified rows get cadastro 0, and rows without a system filter get an empty
                ' cadastro. AtualizaNumeroCertidaoFinan treats both as "every staged row of this
                ' contributor".
                If wunificar = True Then
                    cont_seqsistema.Value = 0
                Else
                    If sistema <> "" Then
                        cont_seqsistema.Value = fRow.Item("seqsistema").ToString
                    Else
                        cont_seqsistema.Value = ""
                    End If
                End If
                fImportRow.Cells.Add(cont_seqsistema)

                cont_total = New DataGridViewTextBoxCell
                cont_total.Value = fRow.Item("total").ToString
                fImportRow.Cells.Add(cont_total)

                FrmGerarExecucaoDivida.GridItens.Rows.Add(fImportRow)

                Application.DoEvents()

                wcont = wcont + 1
                fImportRow = Nothing
            Next
            SomarValorGrid()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds the corrigido value of ticked rows and counts all rows and ticked rows. Example: rows
    ''' of 100.00, 200.00 and 300.00 with the first and last ticked show a total of 400.00 with two
    ''' decimals, 3 records and 2 selected.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim total As Decimal = 0
        Dim contador As Integer = 0
        Dim contador_selecionados As Integer = 0

        For Each fRow As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If fRow.Cells("selecao").Value = True Then
                total = total + fRow.Cells("corrigido").Value
                contador_selecionados = contador_selecionados + 1
            End If
            contador = contador + 1
        Next
        FrmGerarExecucaoDivida.LblTotal.Text = FormatNumber(total, 2)
        FrmGerarExecucaoDivida.LblRegistros.Text = contador
        FrmGerarExecucaoDivida.LblRegistroSel.Text = contador_selecionados
    End Sub

    ''' <summary>
    ''' Ticks or unticks every grid row at once and then refreshes the totals.
    ''' </summary>
    Public Sub Selecao(opcao As Boolean)
        For Each fRow As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If opcao Then
                fRow.Cells("selecao").Value = True
            Else
                fRow.Cells("selecao").Value = False
            End If

        Next
        SomarValorGrid()
    End Sub

    ''' <summary>
    ''' Clears the address buffer, loads the address matching the installment's sistema and inserts
    ''' one staged row. sistema 1 goes through BuscaDadosAgua, 2 through BuscaDadosIptu for
    ''' WkExercicio, 3, 4 and 8 through BuscaDadosFiscal, and anything else through
    ''' BuscaContribuinte. A failure shows a generic message and the installment is simply missing
    ''' from the table and the grid totals, while the scan goes on.
    ''' </summary>
    Public Sub GravaTempDebitos(contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, vencimento As Date, data_inscricao As String, valor As Decimal, correcao As Decimal, multa As Decimal, juros As Decimal, valor_sugerido As Decimal, _
                                livro As String, folha As String, ano_certidao As String, numero_Certidao As String, honorarios As Decimal)

        Dim cmd As New SqlCommand("", conn_temporaria)
        Try
            ' Document numbers, compromissario and end_correspondencia are not cleared here
            ' because the insert does not use them; GerarCertidoes clears them before its own
            ' lookups.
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
            Select Case sistema
                Case 1
                    BuscaDadosAgua(seqsistema, contribuinte)
                Case 2
                    BuscaDadosIptu(WkExercicio, seqsistema, contribuinte)
                Case 3, 4, 8
                    BuscaDadosFiscal(seqsistema)
                Case Else
                    BuscaContribuinte(contribuinte)
            End Select

            cmd.CommandText = "insert into #temp_debitos(data_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,data_inscricao,valor,correcao,multa,juros,valor_sugerido,livro,folha,ano_certidao,numero_certidao,endereco,bairro,complemento," & _
                              "cidade,estado,cep,setor,quadra,lote,razao_social,honorarios) values (@data_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@data_inscricao,@valor,@correcao,@multa,@juros,@valor_sugerido,@livro,@folha,@ano_certidao,@numero_certidao,@endereco,@bairro,@complemento," & _
                              "@cidade,@estado,@cep,@setor,@quadra,@lote,@razao_social,@honorarios) "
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
            ' An empty inscription date is stored as the due date.
            If data_inscricao = "" Then data_inscricao = vencimento
            cmd.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = data_inscricao
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            ' Empty livro and folha become 0, and an empty certificate year or number becomes
            ' NULL. The later copy and posting steps select rows with "not numero_certidao is
            ' null". Installments staged with an existing certificate therefore also pass that
            ' test with their old number unless GerarCertidoes overwrites it.
            If livro = "" Then livro = 0
            If folha = "" Then folha = 0
            cmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            cmd.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            If ano_certidao <> "" Then
                cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            Else
                cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = DBNull.Value
            End If
            If numero_Certidao <> "" Then
                cmd.Parameters.Add("@numero_Certidao", SqlDbType.BigInt).Value = numero_Certidao
            Else
                cmd.Parameters.Add("@numero_Certidao", SqlDbType.BigInt).Value = DBNull.Value
            End If
            cmd.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
            cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            cmd.Parameters.Add("@estado", SqlDbType.Int).Value = estado
            cmd.Parameters.Add("@cep", SqlDbType.VarChar, 15).Value = cep
            cmd.Parameters.Add("@setor", SqlDbType.VarChar, 10).Value = setor
            cmd.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
            cmd.Parameters.Add("@lote", SqlDbType.VarChar, 10).Value = lote
            cmd.Parameters.Add("@razao_social", SqlDbType.VarChar, 150).Value = razao_social
            cmd.Parameters.Add("@honorarios", SqlDbType.Decimal).Value = honorarios
            cmd.ExecuteNonQuery()
        Catch EX As Exception
            MsgBox("Erro na Gravação do Temporário, entre em contato com suporte técnico!")
        End Try
    End Sub

    ''' <summary>
    ''' Reopens conn_temporaria with StringConexao and creates #temp_debitos. id_execucao starts
    ''' NULL and is filled by AtualizaTempDebitos. A column added here must also be added to the
    ''' insert in GravaTempDebitos and to both insert-selects in AtualizaNumeroCertidaoFinan. A
    ''' failed CREATE is swallowed, so the problem first shows up as GravaTempDebitos errors.
    ''' </summary>
    Public Sub CriarTempDebitos()
        If conn_temporaria.State = ConnectionState.Open Then conn_temporaria.Close()
        conn_temporaria.ConnectionString = StringConexao
        conn_temporaria.Open()
        Dim cmd As New SqlCommand("", conn_temporaria)

        Try
            cmd.CommandText = "create table #temp_debitos(data_geracao date,contribuinte bigint,sistema int,seqsistema bigint,ano int,mes int,parcela int,cddivida int,cdsubdivida int,vencimento date,data_inscricao date,valor decimal(18,2),correcao decimal(18,2),multa decimal(18,2),juros decimal(18,2),valor_sugerido decimal(18,2),livro int,folha int,ano_certidao int,numero_certidao bigint," & _
                              "endereco varchar(200),bairro varchar(150),complemento varchar(150),cidade int,estado int,cep varchar(15),setor varchar(10),quadra varchar(10),lote varchar(10),razao_social varchar(150),id_execucao bigint,honorarios decimal(18,2))"
            cmd.Connection = conn_temporaria
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Gives each ticked grid row its own certificate number and inserts one tb_execucao_debitos
    ''' header with the debtor's document and address data. It then stamps that number on the
    ''' matching staged rows, and afterwards copies and posts all stamped rows. wsistema above 0
    ''' means the grid carries sistema and cadastro columns; otherwise certificates are per
    ''' contributor and use only contributor data. There is no Catch, so a lookup exception stops
    ''' the loop and reaches the caller.
    ''' </summary>
    Public Sub GerarCertidoes(id_execucao As Double, wsistema As Integer, chCompromissario As Boolean, wano_certidao As Integer, wnumerocertidao As Integer)
        Dim wnumero_certidao As Double = 0
        Dim wexercicio_certidao As Double = 0
        Dim wcontribuinte As Double = 0
        Dim wsist As Integer = 0
        Dim wseqsist As Double = 0
        Dim wvalor_sugerido As Decimal = 0
        Dim resposta As String = ""

        ' With year and number both 0, numbering continues in WkExercicio from BuscaNrCertidao;
        ' otherwise the caller's pair starts the sequence. The number only advances after a
        ' successful header insert. Starting at 251 with three ticked rows where the second fails,
        ' the rows get 251, nothing and 252.
        If wano_certidao = 0 And wnumerocertidao = 0 Then
            wexercicio_certidao = WkExercicio
            wnumero_certidao = BuscaNrCertidao()
        Else
            wexercicio_certidao = wano_certidao
            wnumero_certidao = wnumerocertidao
        End If

        For Each fRow As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If fRow.Cells("selecao").Value = True Then
                wcontribuinte = fRow.Cells("contribuinte").Value
                ' wsist and wseqsist are only assigned when wsistema is above 0, so otherwise they
                ' stay 0 for the whole loop and headers store sistema and cadastro as 0.
                If wsistema > 0 Then
                    wsist = fRow.Cells("sistema").Value
                    wseqsist = fRow.Cells("cadastro").Value
                End If
                wvalor_sugerido = fRow.Cells("corrigido").Value

                'limpa antes de gravar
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
                wcodcompromissario = ""
                end_correspondencia = ""

                ' Without a system or with cadastro 0, data comes from the contributor; otherwise
                ' it follows the same sistema mapping as GravaTempDebitos. For sistema 2 the
                ' contributor is passed as the compromissario argument, so documents come from
                ' that contributor rather than the property owner. wcodcompromissario is read from
                ' the property record.
                If wsistema = 0 Or wseqsist = 0 Then
                    BuscaContribuinte(wcontribuinte)
                Else
                    Select Case wsist
                        Case 1
                            BuscaDadosAgua(wseqsist, wcontribuinte)
                        Case 2
                            BuscaDadosIptu(WkExercicio, wseqsist, wcontribuinte)
                        Case 3, 4, 8
                            BuscaDadosFiscal(wseqsist)
                        Case Else
                            BuscaContribuinte(wcontribuinte)
                    End Select
                End If

                ' The buffer fields are handed over as parameters; the call returns "" on success
                ' and "Erro" on any failure.
                resposta = GravaExecucao_Debitos(id_execucao, wexercicio_certidao, wnumero_certidao, wcontribuinte, wsist, wseqsist, wvalor_sugerido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social, wcodcompromissario, end_correspondencia)
                If resposta <> "" Then
                    MsgBox("Erro na gravação Execução de Débitos Contribuinte " & wcontribuinte)
                Else
                    'atualizar os temporarios com o número do certidao,exercicio do certidoo.
                    Dim cmd5 As New SqlCommand("", conn_temporaria)
                    ' The stamp uses the grid row's granularity: contributor plus sistema and
                    ' cadastro, or every staged row of the contributor. Staged rows nobody ticked
                    ' keep a NULL or their old number and are therefore left out of the copy and
                    ' the posting below.
                    If wsistema > 0 And wseqsist > 0 Then
                        cmd5.CommandText = "update #temp_debitos set ano_certidao = @ano_certidao,numero_certidao = @numero_Certidao where sistema=@sistema and seqsistema=@seqsistema and contribuinte=@contribuinte"
                        cmd5.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wexercicio_certidao
                        cmd5.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wnumero_certidao
                        cmd5.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wcontribuinte
                        cmd5.Parameters.Add("@sistema", SqlDbType.Int).Value = wsist
                        cmd5.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsist
                    Else
                        cmd5.CommandText = "update #temp_debitos set ano_certidao = @ano_certidao,numero_certidao = @numero_Certidao where contribuinte=@contribuinte"
                        cmd5.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wexercicio_certidao
                        cmd5.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wnumero_certidao
                        cmd5.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wcontribuinte
                    End If
                    cmd5.ExecuteNonQuery()
                    cmd5 = Nothing
                    wnumero_certidao = wnumero_certidao + 1
                End If
            End If

            Application.DoEvents()
        Next

        ' Grava os débitos no execução_debitos e atualiza o cadastro financeiro
        AtualizaTempDebitos(id_execucao)
        ' The preceding AtualizaTempDebitos has to come first, because the copy into
        ' tb_execucao_debitos_det takes id_execucao from the temp table. GravaExecucaoTempDebitos
        ' then writes the numbers into tb_cadastro_financeiro.
        AtualizaNumeroCertidaoFinan()
        GravaExecucaoTempDebitos()
        ' Closing ends the session and with it #temp_debitos, so this must follow all three
        ' temp-table steps. Another generation needs a new ConsultaDivida, since commands on the
        ' closed connection fail.
        conn_temporaria.Close()

        ' Gera Processo Automatico caso parametro esteja ligado "SIM"
        If WkProcessoAutomatico = "Sim" And resposta = "" Then
            ' resposta is overwritten for every ticked row, so this depends only on the last row's
            ' header insert, and WkProcessoAutomatico must be exactly "Sim".
            GerarProcessosAutomatico(id_execucao)
        End If

    End Sub

    ''' <summary>
    ''' For every detail row of the execution, reads the installment's split by tribute from
    ''' tb_cadastro_financeiro_seq, skipping cancelled or exempted tributes. Correction, fine,
    ''' interest and fees are recalculated per tribute with the same steps as ConsultaDivida and
    ''' stored in tb_execucao_tributos. The first occurrence of a key inserts and later ones add
    ''' their amounts, so running it twice for the same id_execucao doubles the stored values. It
    ''' always returns "", and exceptions reach the caller.
    ''' </summary>
    Public Function GerarTributos(id_execucao As Double, dt_atualizar As Date, chcorrecao As Boolean, chmulta As Boolean,
                                  chjuros As Boolean, honorarios As Decimal)
        Dim wvalor As Decimal = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wano_certidao As Integer = 0
        Dim wnumero_certidao As Integer = 0
        Dim wvencimento As Date
        Dim wdata_inscricao As String = ""

        Dim wsubtotal As Decimal = 0
        Dim wmeses_corrigidos As Integer = 0


        Dim wcont_debitos As Integer = 0
        Dim wvalor_certidao As Decimal = 0
        Dim wdias_corrigidos As Integer = 0
        Dim wcorrecao_certidao As Decimal = 0
        Dim wmulta_certidao As Decimal = 0
        Dim wjuros_certidao As Decimal = 0
        Dim wtributo As Integer = 0
        Dim vl_honraria As Decimal = 0
        Dim wtotal_honorarios As Decimal = 0
        Dim wtotal_honorarios_certidao As Decimal = 0

        ' Busca das certidões da Execução
        Dim ds As New DataSet
        Dim da5 As New SqlDataAdapter("Select data_inscricao,ano_certidao,numero_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,honorarios from tb_execucao_debitos_det where id_execucao=@id_execucao order by ano_certidao,numero_certidao", conn)
        da5.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
        da5.Fill(ds)
        For Each fRows As DataRow In ds.Tables(0).Rows ''Busca das Certidões
            wsistema = fRows.Item("sistema").ToString
            wseqsistema = fRows.Item("seqsistema").ToString
            wano = fRows.Item("ano").ToString
            wmes = fRows.Item("mes").ToString
            wparcela = fRows.Item("parcela").ToString
            wcddivida = fRows.Item("cddivida").ToString
            wcdsubdivida = fRows.Item("cdsubdivida").ToString
            wano_certidao = fRows.Item("ano_certidao").ToString
            wnumero_certidao = fRows.Item("numero_certidao").ToString
            wvencimento = fRows.Item("vencimento").ToString
            ' A NULL inscription date is passed on as an empty string to CalculaMulta and
            ' CalculaJuros.
            If Not IsDBNull(fRows.Item("data_inscricao")) Then
                wdata_inscricao = fRows.Item("data_inscricao").ToString
            Else
                wdata_inscricao = ""
            End If
            Dim ds_debitos As New DataSet
            Dim da_debitos As New SqlDataAdapter("Select sistema,tributo,valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and ( data_cancelamento is null and  codigo_isencao_cancelamento is null) order by sistema,tributo", conn)
            da_debitos.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
            da_debitos.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
            da_debitos.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = wano
            da_debitos.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
            da_debitos.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
            da_debitos.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
            da_debitos.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
            da_debitos.Fill(ds_debitos)

            For Each fRows_debitos As DataRow In ds_debitos.Tables(0).Rows ''Busca do débito e calculos
                If Not IsDBNull(fRows_debitos.Item("valor")) Then
                    wvalor = fRows_debitos.Item("valor")
                Else
                    wvalor = 0
                End If
                wvalor_certidao = wvalor_certidao + wvalor
                wtributo = fRows_debitos.Item("tributo")

                Dim cmd As SqlCommand
                ' Same overdue test, weekend rule and WkAcumulaMulta choice as in ConsultaDivida,
                ' applied to each tribute's own value instead of the installment total.
                If dt_atualizar > wvencimento And wvalor > 0 Then
                    If chcorrecao = True Then
                        wcorrecao = objGeral.CalculaCorrecao(wvencimento, dt_atualizar, wvalor)
                        wcorrecao_certidao = wcorrecao_certidao + wcorrecao
                        wsubtotal = wvalor + wcorrecao
                    Else
                        wsubtotal = wvalor
                    End If
                    wdias_corrigidos = DateDiff(DateInterval.Day, wvencimento, dt_atualizar)
                    If wdias_corrigidos <= 2 Then
                        Dim diasemana As Integer
                        diasemana = Weekday(wvencimento)
                        If diasemana = 1 Or diasemana = 7 Then
                            wdias_corrigidos = 0
                        End If
                    End If
                    If chmulta = True Then
                        wmulta = objGeral.CalculaMulta(wvencimento, dt_atualizar, wsubtotal, wdias_corrigidos, wdata_inscricao, 0, wvalor)
                        wmulta_certidao = wmulta_certidao + wmulta
                    Else
                        wmulta = 0
                    End If
                    wsubtotal = wsubtotal + wmulta

                    If chjuros = True Then
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            wjuros = objGeral.CalculaJuros(wvencimento, dt_atualizar, wsubtotal - wmulta, wdias_corrigidos, wdata_inscricao, 0)
                        Else
                            wjuros = objGeral.CalculaJuros(wvencimento, dt_atualizar, wsubtotal, wdias_corrigidos, wdata_inscricao, 0)
                        End If
                        wjuros_certidao = wjuros_certidao + wjuros
                    Else
                        wjuros = 0
                    End If
                    wsubtotal = wsubtotal + wjuros
                End If
                ' Fees use wsubtotal, which is reset to 0 after every tribute, so a tribute that
                ' is not overdue or has zero value gets no charges and no fees. Example: a 200.00
                ' tribute reaching 230.00 at 10 percent gets 23.00.
                vl_honraria = 0
                If honorarios > 0 Then
                    vl_honraria = Math.Round(((wsubtotal * honorarios) / 100), 2)
                    wtotal_honorarios_certidao = wtotal_honorarios_certidao + vl_honraria
                End If

                ' The count over execution, certificate, installment and tribute decides between
                ' inserting a new row and adding these amounts to the existing one.
                Dim cmd2 As New SqlCommand("", conn)
                cmd2.CommandText = "Select count(*) from tb_execucao_tributos WHERE id_execucao = " & id_execucao & " and ano_certidao = " & wano_certidao & " and numero_certidao = " & wnumero_certidao & " and sistema = " & wsistema & " and seqsistema = " & wseqsistema & " and ano = " & wano & " and mes = " & wmes & " and parcela = " & wparcela & " and cddivida = " & wcddivida & " and cdsubdivida = " & wcdsubdivida & " and tributo = " & wtributo
                cmd2.Connection = conn
                Dim registro As Integer
                If conn.State = ConnectionState.Closed Then conn.Open()
                registro = cmd2.ExecuteScalar()
                conn.Close()
                If registro = 0 Then
                    cmd2.CommandText = "INSERT INTO tb_execucao_tributos(id_execucao,ano_certidao,numero_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,correcao,multa,juros,honorarios) values (@id_execucao,@ano_certidao,@numero_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@correcao,@multa,@juros,@honorarios)"
                    cmd2.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                    cmd2.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wano_certidao
                    cmd2.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wnumero_certidao
                    cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
                    cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                    cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                    cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                    cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                    cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                    cmd2.Parameters.Add("@tributo", SqlDbType.Int).Value = wtributo
                    cmd2.Parameters.Add("@valor", SqlDbType.Decimal).Value = wvalor
                    cmd2.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecao
                    cmd2.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmulta
                    cmd2.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjuros
                    cmd2.Parameters.Add("@honorarios", SqlDbType.Decimal).Value = vl_honraria
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd2.ExecuteNonQuery()
                    conn.Close()
                Else
                    cmd2.CommandText = "update tb_execucao_tributos set valor=valor+@valor,correcao=correcao+@correcao,multa=multa+@multa,juros=juros+@juros,honorarios=honorarios+@honorarios where  id_execucao = @id_execucao and ano_certidao = @ano_certidao and numero_certidao=@numero_certidao and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
                    cmd2.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                    cmd2.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wano_certidao
                    cmd2.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wnumero_certidao
                    cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
                    cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                    cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                    cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                    cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                    cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                    cmd2.Parameters.Add("@tributo", SqlDbType.Int).Value = wtributo
                    cmd2.Parameters.Add("@valor", SqlDbType.Decimal).Value = wvalor
                    cmd2.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecao
                    cmd2.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmulta
                    cmd2.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjuros
                    cmd2.Parameters.Add("@honorarios", SqlDbType.Decimal).Value = vl_honraria
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd2.ExecuteNonQuery()
                    conn.Close()
                End If
                ' Resetting here keeps a tribute that skips the overdue branch from inheriting the
                ' previous tribute's charges.
                wsubtotal = 0
                wcorrecao = 0
                wmulta = 0
                vl_honraria = 0
                wjuros = 0
                wdias_corrigidos = 0
            Next

            ''zerar variaveis
            wvalor_certidao = 0
            wcorrecao_certidao = 0
            wmulta_certidao = 0
            wjuros_certidao = 0
            wtotal_honorarios_certidao = 0
            wsistema = 0
            wseqsistema = 0
            wano = 0
            wmes = 0
            wparcela = 0
            wcddivida = 0
            wcdsubdivida = 0
            wano_certidao = 0
            wnumero_certidao = 0
            wvalor = 0
            wcorrecao = 0
            wmulta = 0
            wjuros = 0
            wdata_inscricao = ""
        Next
        ' Fim da busca das certidões da Execução
        Return ""
    End Function

    ''' <summary>
    ''' For each distinct certificate and cadastro of the execution, copies partners from tb_socios
    ''' into tb_execucao_socios. For sistema 2 the partners are filtered by exercicio equal to the
    ''' certificate year. Any failure returns an error text, stops the remaining certificates and
    ''' keeps the rows already inserted; success returns "".
    ''' </summary>
    Public Function GravarSocios(id_execucao As Double)
        Dim wcontribuinte As Integer = 0

        'Grava os Socios no Debito Det (Sócios dos Debitos)
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wano_certidao As Integer = 0
        Dim wnumero_certidao As Integer = 0
        Dim sql As String

        Try

            ' Busca das certidões da Execução
            Dim ds As New DataSet
            Dim da5 As New SqlDataAdapter("Select distinct ano_certidao,numero_certidao,sistema,seqsistema from tb_execucao_debitos_det where id_execucao=@id_execucao order by ano_certidao,numero_certidao,sistema,seqsistema", conn)
            da5.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            da5.Fill(ds)

            For Each fRows As DataRow In ds.Tables(0).Rows
                wsistema = fRows.Item("sistema").ToString
                wseqsistema = fRows.Item("seqsistema").ToString
                wano_certidao = fRows.Item("ano_certidao").ToString
                wnumero_certidao = fRows.Item("numero_certidao").ToString

                sql = "Select contribuinte from tb_socios where sistema = @sistema and cadastro=@cadastro "
                If wsistema = 2 Then
                    sql = sql & " and exercicio=@exercicio"
                End If
                Dim ds2 As New DataSet
                Dim da2 As New SqlDataAdapter(sql, conn)
                da2.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                da2.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wseqsistema
                If wsistema = 2 Then
                    da2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = wano_certidao
                End If
                da2.Fill(ds2)

                For Each fRow2 As DataRow In ds2.Tables(0).Rows
                    wcontribuinte = fRow2.Item("contribuinte")
                    Dim cmd2 As New SqlCommand("", conn)
                    ' The insert below is skipped whenever a tb_execucao_socios row already exists
                    ' for this execution, certificate, cadastro and partner.
                    cmd2.CommandText = "Select count(*) from tb_execucao_socios WHERE id_execucao = " & id_execucao & " and certidao_exercicio = " & wano_certidao & " and certidao_numero = " & wnumero_certidao & " and sistema = " & wsistema & " and cadastro = " & wseqsistema & " and socio = " & wcontribuinte
                    cmd2.Connection = conn
                    Dim registro As Integer
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    registro = cmd2.ExecuteScalar()
                    conn.Close()
                    If registro = 0 Then
                        cmd2.CommandText = "INSERT INTO tb_execucao_socios(id_execucao,certidao_exercicio,certidao_numero,sistema,cadastro,socio,observacao) values (@id_execucao,@certidao_exercicio,@certidao_numero,@sistema,@cadastro,@socio,@observacao)"
                        cmd2.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                        cmd2.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = wano_certidao
                        cmd2.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = wnumero_certidao
                        cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                        cmd2.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wseqsistema
                        cmd2.Parameters.Add("@socio", SqlDbType.Int).Value = wcontribuinte
                        cmd2.Parameters.Add("@observacao", SqlDbType.VarChar).Value = ""
                        If conn.State = ConnectionState.Closed Then conn.Open()
                        cmd2.ExecuteNonQuery()
                        conn.Close()
                    End If
                Next
                ''zerar variaveis
                wsistema = 0
                wseqsistema = 0
                wano_certidao = 0
                wnumero_certidao = 0
            Next

            Return ""

        Catch EX As Exception
            Return "Erro na Geração dos Socios!"
        End Try
    End Function

    ''' <summary>
    ''' Stamps every staged row with the execution id, ticked or not; only rows copied later by
    ''' AtualizaNumeroCertidaoFinan carry it into the permanent table.
    ''' </summary>
    Public Sub AtualizaTempDebitos(id_execucao As Double)
        Dim cmd As New SqlCommand("", conn_temporaria)
        cmd.CommandText = "update #temp_debitos set id_execucao = @id_execucao"
        cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
        cmd.ExecuteNonQuery()
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Writes each staged installment's certificate year and number back to tb_cadastro_financeiro,
    ''' matching on sistema, seqsistema, ano, mes, parcela, cddivida and cdsubdivida, and skips rows
    ''' with a NULL number. This is what later keeps these installments out of the AbertoDA filter.
    ''' An error is shown, as in AtualizaNumeroCertidaoFinan.
    ''' </summary>
    Public Sub GravaExecucaoTempDebitos()
        Dim sql As String
        Dim cmd As New SqlCommand("", conn_temporaria)

        Try
            ''gravar no financeiro o número da certidao
            cmd.CommandText = "update tb_cadastro_financeiro set tb_cadastro_financeiro.ano_certidao = #temp_debitos.ano_certidao,tb_cadastro_financeiro.numero_certidao = #temp_debitos.numero_certidao from tb_cadastro_financeiro inner join #temp_debitos on tb_cadastro_financeiro.sistema = #temp_debitos.sistema and tb_cadastro_financeiro.seqsistema = #temp_debitos.seqsistema and tb_cadastro_financeiro.ano = #temp_debitos.ano " & _
                              "and tb_cadastro_financeiro.mes = #temp_debitos.mes and tb_cadastro_financeiro.parcela = #temp_debitos.parcela and tb_cadastro_financeiro.cddivida = #temp_debitos.cddivida and tb_cadastro_financeiro.cdsubdivida = #temp_debitos.cdsubdivida WHERE not #temp_debitos.numero_certidao is null"
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro 105 - problemas na Geração: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each ticked grid row, copies that contributor's numbered staged rows into
    ''' tb_execucao_debitos_det, limited to the row's cadastro when one is shown. Values come
    ''' straight from the temp table, including id_execucao and the address columns. The first
    ''' failure shows "Erro 105" and stops the loop, so later ticked rows are not copied.
    ''' </summary>
    Public Sub AtualizaNumeroCertidaoFinan()
        Dim wcontribuinte As Double = 0
        Dim wseqsistema As Double = 0
        Dim sql As String

        Dim cmd As New SqlCommand("", conn_temporaria)

        Try
            For Each fRow As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
                If fRow.Cells("selecao").Value = True Then
                    wcontribuinte = fRow.Cells("contribuinte").Value
                    ' Unified rows (cadastro 0) and rows listed without a system ("") copy every
                    ' numbered staged row of the contributor, whatever its sistema.
                    If fRow.Cells("cadastro").Value.ToString = "0" Or fRow.Cells("cadastro").Value.ToString = "" Then
                        wseqsistema = 0
                        cmd.CommandText = "insert into tb_execucao_debitos_det(data_geracao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, data_inscricao, valor, correcao, multa, juros, valor_sugerido, livro, folha, ano_certidao, numero_certidao, endereco, bairro, complemento, cidade, " & _
                                          "estado, cep, setor, quadra, lote, razao_social, id_execucao,honorarios) Select data_geracao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, data_inscricao, valor, correcao, multa, juros, valor_sugerido, livro, folha, ano_certidao, numero_certidao, endereco, bairro, complemento, cidade, " & _
                                          "estado, cep, setor, quadra, lote, razao_social, id_execucao,honorarios from #temp_debitos where not numero_certidao is null and contribuinte = " & wcontribuinte
                    Else
                        wseqsistema = fRow.Cells("cadastro").Value
                        cmd.CommandText = "insert into tb_execucao_debitos_det(data_geracao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, data_inscricao, valor, correcao, multa, juros, valor_sugerido, livro, folha, ano_certidao, numero_certidao, endereco, bairro, complemento, cidade, " & _
                                          "estado, cep, setor, quadra, lote, razao_social, id_execucao,honorarios) Select data_geracao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, data_inscricao, valor, correcao, multa, juros, valor_sugerido, livro, folha, ano_certidao, numero_certidao, endereco, bairro, complemento, cidade, " & _
                                          "estado, cep, setor, quadra, lote, razao_social, id_execucao,honorarios from #temp_debitos where not numero_certidao is null and seqsistema = " & wseqsistema & " and contribuinte=" & wcontribuinte

                    End If
                    cmd.ExecuteNonQuery()

                End If
            Next

        Catch ex As Exception
            MsgBox("Erro 105 - problemas na Geração: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one certificate header. An empty compromissario is stored as NULL. It returns "" on
    ''' success and "Erro" on any failure, and GerarCertidoes advances the certificate number only
    ''' on "".
    ''' </summary>
    Public Function GravaExecucao_Debitos(id_execucao As Double, certidao_exercicio As Integer, certidao_numero As Double, contribuinte As Integer, sistema As Integer, cadastro As Double, valor_corrigido As Decimal, cpf_cnpj As String, rg_inscrestadual As String, _
                                          endereco As String, bairro As String, complemento As String, cidade As Integer, estado As Integer, cep As String, setor As String, quadra As String, lote As String, razao_social As String, compromissario As String, end_correspondencia As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_execucao_debitos(id_execucao, certidao_exercicio, certidao_numero, contribuinte,sistema, cadastro, valor_corrigido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social,compromissario,end_correspondencia) " & _
            "VALUES (@id_execucao,@certidao_exercicio,@certidao_numero,@contribuinte,@sistema,@cadastro,@valor_corrigido,@cpf_cnpj,@rg_inscrestadual, @endereco, @bairro, @complemento, @cidade, @estado, @cep, @setor, @quadra, @lote, @razao_social,@compromissario,@end_correspondencia)"

            cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            cmd.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = certidao_numero
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            cmd.Parameters.Add("@cpf_cnpj", SqlDbType.VarChar, 14).Value = cpf_cnpj
            cmd.Parameters.Add("@rg_inscrestadual", SqlDbType.VarChar, 20).Value = rg_inscrestadual
            cmd.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
            cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            cmd.Parameters.Add("@estado", SqlDbType.Int).Value = estado
            cmd.Parameters.Add("@cep", SqlDbType.VarChar, 15).Value = cep
            cmd.Parameters.Add("@setor", SqlDbType.VarChar, 10).Value = setor
            cmd.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
            cmd.Parameters.Add("@lote", SqlDbType.VarChar, 10).Value = lote
            cmd.Parameters.Add("@razao_social", SqlDbType.VarChar, 150).Value = razao_social
            If compromissario <> "" Then
                cmd.Parameters.Add("@compromissario", SqlDbType.BigInt).Value = compromissario
            Else
                cmd.Parameters.Add("@compromissario", SqlDbType.BigInt).Value = DBNull.Value
            End If
            cmd.Parameters.Add("@end_correspondencia", SqlDbType.VarChar, 255).Value = end_correspondencia
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    Public Function GravaExecucao(sistema As Integer, exercicio_inicial As String, exercicio_final As String, executa_parcelamento As String, divida As String, valor_acima As Decimal, tipo_execucao As String, compromissario As Boolean, cpfrgcnpj As String, cadastro_ini As String, cadastro_fin As String, honorarios As Decimal)
        'retornar o cod_execucao se inseriu com sucesso
        Try
            Dim cod_execucao As Double = 0
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_execucao(data_geracao,usuario,sistema,exercicio_inicial,exercicio_final,executa_parcelamento,divida,valor_acima,tipo_execucao,compromissario,cadastro_ini,cadastro_fin,cpfrgcnpj,honorarios_porcent) " & _
            "VALUES (@data_geracao,@usuario,@sistema,@exercicio_inicial,@exercicio_final,@executa_parcelamento,@divida,@valor_acima,@tipo_execucao,@compromissario,@cadastro_ini,@cadastro_fin,@cpfrgcnpj,@honorarios_porcent)"
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = FrmGerarExecucaoDivida.TxtVencimento.Value
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@exercicio_inicial", SqlDbType.VarChar, 4).Value = exercicio_inicial
            cmd.Parameters.Add("@exercicio_final", SqlDbType.VarChar, 4).Value = exercicio_final
            cmd.Parameters.Add("@executa_parcelamento", SqlDbType.VarChar, 20).Value = executa_parcelamento
            cmd.Parameters.Add("@divida", SqlDbType.VarChar, 20).Value = divida
            cmd.Parameters.Add("@valor_acima", SqlDbType.Decimal).Value = valor_acima
            cmd.Parameters.Add("@tipo_execucao", SqlDbType.VarChar, 20).Value = tipo_execucao
            cmd.Parameters.Add("@compromissario", SqlDbType.Bit).Value = compromissario
            cmd.Parameters.Add("@cadastro_ini", SqlDbType.VarChar, 15).Value = cadastro_ini
            cmd.Parameters.Add("@cadastro_fin", SqlDbType.VarChar, 15).Value = cadastro_fin
            cmd.Parameters.Add("@cpfrgcnpj", SqlDbType.VarChar, 5).Value = cpfrgcnpj
            cmd.Parameters.Add("@honorarios_porcent", SqlDbType.Decimal).Value = honorarios
            If conn.State = ConnectionState.Closed Then conn.Open()
            cod_execucao = cmd.ExecuteNonQuery()
            If cod_execucao > 0 Then
                cod_execucao = fIdentity()
            End If
            conn.Close()
            Return cod_execucao

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    Public Function fIdentity() As Integer
        Try
            Dim BDatas As New DataSet
            Dim DaDatas As New SqlDataAdapter("Select @@IDENTITY", conn)
            DaDatas.Fill(BDatas)
            Dim id As Integer
            id = Integer.Parse(BDatas.Tables(0).Rows(0)(0).ToString)
            Return id
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Next free certificate number for WkExercicio, taken from tb_cadastro_financeiro rather than
    ''' from the certificate headers. The result is 1 when no financial row carries that year,
    ''' otherwise the highest number plus one, so 250 gives 251. On failure it shows the error and
    ''' returns "Erro".
    ''' </summary>
    Public Function BuscaNrCertidao()
        Dim registro As Integer
        Dim cmd As New SqlCommand("", conn)

        Try
            registro = 0
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where ano_certidao = " & WkExercicio & ""
            cmd.Connection = conn
            cmd.CommandTimeout = 220
            If conn.State = ConnectionState.Closed Then conn.Open()
            registro = cmd.ExecuteScalar()
            conn.Close()
            If registro > 0 Then
                Dim numCertidao As Integer = 0
                cmd.CommandText = "Select max(numero_certidao) from tb_cadastro_financeiro where ano_certidao = " & WkExercicio & ""
                cmd.Connection = conn
                cmd.CommandTimeout = 120
                If conn.State = ConnectionState.Closed Then conn.Open()
                numCertidao = cmd.ExecuteScalar()
                numCertidao = numCertidao + 1
                conn.Close()
                BuscaNrCertidao = numCertidao
            Else
                BuscaNrCertidao = 1
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Loads the buffer from the tb_cadlig_agua record of the cadastro, leaving everything
    ''' unchanged when it is not found. Documents come from the contributor passed in, and endereco
    ''' is the street name from BuscaLogradouro followed by ", N.º " and the number. cidade and
    ''' estado stay numeric codes, while the delivery address resolves them to a name and an
    ''' abbreviation.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double, ByVal wcontribuinte As Double)
        Try
            Dim DTsetor As New DataSet
            Dim Dasetor As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            Dasetor.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Dasetor.Fill(DTsetor)
            If DTsetor.Tables(0).Rows.Count > 0 Then
                Dim setores_row As DataRow = DTsetor.Tables(0).Rows(0)

                cpf_cnpj = BuscaCPFCNPJContribuinte(wcontribuinte)
                rg_inscrestadual = BuscaRGContribuinte(wcontribuinte)

                endereco = BuscaLogradouro(setores_row("cod_logradouro")) & ", N.º " & setores_row("numero").ToString
                If Not IsDBNull(setores_row("bairro")) Then
                    bairro = setores_row("bairro").ToString
                Else
                    bairro = ""
                End If
                If Not IsDBNull(setores_row("complemento")) Then
                    complemento = setores_row("complemento").ToString
                Else
                    complemento = ""
                End If
                If Not IsDBNull(setores_row("cidade")) Then
                    cidade = setores_row("cidade").ToString
                Else
                    cidade = 0
                End If
                If Not IsDBNull(setores_row("UF")) Then
                    estado = setores_row("uf").ToString
                Else
                    estado = 0
                End If
                If Not IsDBNull(setores_row("cep")) Then
                    cep = setores_row("cep").ToString
                Else
                    cep = ""
                End If
                If Not IsDBNull(setores_row("cod_setor")) Then
                    setor = setores_row("cod_setor").ToString
                Else
                    setor = ""
                End If
                If Not IsDBNull(setores_row("quadra")) Then
                    quadra = setores_row("quadra").ToString
                Else
                    quadra = ""
                End If
                If Not IsDBNull(setores_row("lote")) Then
                    lote = setores_row("lote").ToString
                Else
                    lote = ""
                End If
                razao_social = ""

                ' Each non-NULL delivery column appends its labelled piece. When endereco_entrega
                ' is NULL, the pieces are appended to whatever end_correspondencia already held,
                ' which is why GerarCertidoes clears it first.
                If Not IsDBNull(setores_row("endereco_entrega")) Then end_correspondencia = setores_row("endereco_entrega")
                If Not IsDBNull(setores_row("numero_entrega")) Then end_correspondencia = end_correspondencia & ", N.º " & setores_row("numero_entrega")
                If Not IsDBNull(setores_row("bairro_entrega")) Then end_correspondencia = end_correspondencia & "  Bairro: " & setores_row("bairro_entrega")
                If Not IsDBNull(setores_row("cidade_entrega")) Then end_correspondencia = end_correspondencia & "  " & BuscaCidade(setores_row("cidade_entrega"))
                If Not IsDBNull(setores_row("uf_entrega")) Then end_correspondencia = end_correspondencia & "-" & BuscaEstado(setores_row("uf_entrega"))
                If Not IsDBNull(setores_row("cep_entrega")) Then end_correspondencia = end_correspondencia & "   CEP:" & setores_row("cep_entrega")

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the buffer from tb_cadastro_fiscal. CPF/CNPJ and RG default to the linked
    ''' contributor's and are replaced by the record's own cpfcnpj and inscr_estadual when those are
    ''' present. This is the only lookup that fills razao_social. A missing cadastro shows a message
    ''' and leaves the buffer unchanged.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            'Executa somente quando for fiscal

            Dim DTfiscal As New DataSet
            Dim DAfiscal As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            DAfiscal.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            DAfiscal.Fill(DTfiscal)

            If DTfiscal.Tables(0).Rows.Count > 0 Then
                Dim fiscal_row As DataRow = DTfiscal.Tables(0).Rows(0)
                cpf_cnpj = BuscaCPFCNPJContribuinte(fiscal_row("contribuinte"))
                If Not IsDBNull(fiscal_row("cpfcnpj")) Then cpf_cnpj = fiscal_row("cpfcnpj")

                rg_inscrestadual = BuscaRGContribuinte(fiscal_row("contribuinte"))
                If Not IsDBNull(fiscal_row("inscr_estadual")) Then rg_inscrestadual = fiscal_row("inscr_estadual")

                endereco = BuscaLogradouro(fiscal_row("logradouro")) & ", N.º " & fiscal_row("numero").ToString
                bairro = fiscal_row("bairro").ToString
                complemento = fiscal_row("complemento").ToString
                cidade = fiscal_row("cidade")
                estado = fiscal_row("uf")
                cep = fiscal_row("cep").ToString
                setor = ""
                quadra = ""
                lote = ""
                razao_social = fiscal_row("razaosocial").ToString

                If Not IsDBNull(fiscal_row("endereco_entrega")) Then end_correspondencia = fiscal_row("endereco_entrega")
                If Not IsDBNull(fiscal_row("numero_entrega")) Then end_correspondencia = end_correspondencia & ", N.º " & fiscal_row("numero_entrega")
                If Not IsDBNull(fiscal_row("BAIRRO_entrega")) Then end_correspondencia = end_correspondencia & "  Bairro: " & fiscal_row("bairro_entrega")
                If Not IsDBNull(fiscal_row("cidade_entrega")) Then end_correspondencia = end_correspondencia & "  " & BuscaCidade(fiscal_row("cidade_entrega"))
                If Not IsDBNull(fiscal_row("uf_entrega")) Then end_correspondencia = end_correspondencia & "-" & BuscaEstado(fiscal_row("uf_entrega"))
                If Not IsDBNull(fiscal_row("cep_entrega")) Then end_correspondencia = end_correspondencia & "   CEP:" & fiscal_row("cep_entrega")
            Else
                MsgBox("Cadastro: " & cadastro & " não encontrado!")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the city name for the code, or "" when the column is NULL or no row exists, since
    ''' Rows(0) then throws and the Catch answers "".
    ''' </summary>
    Public Function BuscaCidade(codigo As Integer)
        Try
            Dim wcidade As String = ""
            Dim DTCidade As New DataSet
            Dim DACidade As New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            DACidade.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            DACidade.Fill(DTCidade)
            Dim cidade_row As DataRow = DTCidade.Tables(0).Rows(0)
            If Not IsDBNull(cidade_row("cidnome")) Then
                wcidade = cidade_row("cidnome").ToString
            End If
            Return wcidade
        Catch EX As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the state abbreviation for the code, with the same "" result for a NULL column or an
    ''' unknown code as BuscaCidade.
    ''' </summary>
    Public Function BuscaEstado(codigo As Integer)
        Try
            Dim westado As String = ""
            Dim DTEstado As New DataSet
            Dim DAEstado As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            DAEstado.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            DAEstado.Fill(DTEstado)
            Dim estado_row As DataRow = DTEstado.Tables(0).Rows(0)
            If Not IsDBNull(estado_row("estadosigla")) Then
                westado = estado_row("estadosigla").ToString
            End If
            Return westado
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Loads the buffer from the property record for the given year and cadastro, leaving it
    ''' unchanged when none exists. compromissario 0 takes documents from the record's own
    ''' contributor, and any other value takes them from that code. wcodcompromissario receives the
    ''' holder code or "". Exceptions are not caught here and go to the caller.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal compromissario As Double)
        Dim DTIptu As New DataSet
        Dim DAIptu As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        DAIptu.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        DAIptu.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        DAIptu.Fill(DTIptu)

        If DTIptu.Tables(0).Rows.Count > 0 Then
            Dim IPTU_row As DataRow = DTIptu.Tables(0).Rows(0)

            If compromissario = 0 Then
                cpf_cnpj = BuscaCPFCNPJContribuinte(IPTU_row("contribuinte"))
                rg_inscrestadual = BuscaRGContribuinte(IPTU_row("contribuinte"))
            Else
                cpf_cnpj = BuscaCPFCNPJContribuinte(compromissario)
                rg_inscrestadual = BuscaRGContribuinte(compromissario)
            End If
            endereco = BuscaLogradouro(IPTU_row("codigo_logradouro").ToString) & ", N.º " & IPTU_row("numero").ToString
            bairro = IPTU_row("bairro").ToString
            complemento = IPTU_row("complemento").ToString
            If Not IsDBNull(IPTU_row("cidade")) Then
                cidade = IPTU_row("cidade").ToString
            Else
                cidade = 0
            End If
            If Not IsDBNull(IPTU_row("uf")) Then
                estado = IPTU_row("uf").ToString
            Else
                estado = 0
            End If
            cep = IPTU_row("cep").ToString
            setor = IPTU_row("codigo_setor").ToString
            quadra = IPTU_row("quadra").ToString
            lote = IPTU_row("lote_inscricao").ToString
            razao_social = ""
            If Not IsDBNull(IPTU_row("codigocompromissario")) Then
                wcodcompromissario = IPTU_row("codigocompromissario").ToString
            Else
                wcodcompromissario = ""
            End If

            If Not IsDBNull(IPTU_row("endereco_entrega")) Then end_correspondencia = IPTU_row("endereco_entrega")
            If Not IsDBNull(IPTU_row("numero_entrega")) Then end_correspondencia = end_correspondencia & ", N.º " & IPTU_row("numero_entrega")
            If Not IsDBNull(IPTU_row("bairro_entrega")) Then end_correspondencia = end_correspondencia & "  Bairro: " & IPTU_row("bairro_entrega")
            If Not IsDBNull(IPTU_row("cidade_entrega")) Then end_correspondencia = end_correspondencia & "  " & BuscaCidade(IPTU_row("cidade_entrega"))
            If Not IsDBNull(IPTU_row("uf_entrega")) Then end_correspondencia = end_correspondencia & "-" & BuscaEstado(IPTU_row("uf_entrega"))
            If Not IsDBNull(IPTU_row("cep_entrega")) Then end_correspondencia = end_correspondencia & "   CEP:" & IPTU_row("cep_entrega")

        End If
    End Sub

    ''' <summary>
    ''' Returns the holder code registered on the property for that year, or "" when there is no
    ''' record or the column is NULL; ConsultaDivida substitutes the contributor only for a
    ''' non-empty result.
    ''' </summary>
    Public Function BuscaCompromissarioIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim wcodigo As String = ""

        Dim DTIptu As New DataSet
        Dim DAIptu As New SqlDataAdapter("Select codigocompromissario from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        DAIptu.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        DAIptu.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        DAIptu.Fill(DTIptu)
        If DTIptu.Tables(0).Rows.Count > 0 Then
            Dim IPTU_row As DataRow = DTIptu.Tables(0).Rows(0)
            If Not IsDBNull(IPTU_row("codigocompromissario")) Then
                wcodigo = IPTU_row("codigocompromissario")
            Else
                wcodigo = ""
            End If
        End If
        Return wcodigo
    End Function

    ''' <summary>
    ''' Checks rg, then cpf, then cnpj, and answers "S" at the first one that is neither NULL nor
    ''' empty. It answers "N" when all three are missing or empty, and "" when the contributor does
    ''' not exist.
    ''' </summary>
    Public Function VerificaRgCpf(contribuinte As Double)
        Dim retorno As String = ""
        Dim DTContribuinte As New DataSet
        Dim DAContribuinte As New SqlDataAdapter("Select rg,cpf,cnpj from tb_contribuinte where codigo = @contribuinte", conn)
        DAContribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        DAContribuinte.Fill(DTContribuinte)

        If DTContribuinte.Tables(0).Rows.Count > 0 Then
            Dim con_row As DataRow = DTContribuinte.Tables(0).Rows(0)
            If Not IsDBNull(con_row("rg")) Then
                If con_row("rg") <> "" Then
                    retorno = "S"
                Else
                    retorno = "N"
                End If
            Else
                retorno = "N"
            End If

            If retorno = "N" Then
                If Not IsDBNull(con_row("cpf")) Then
                    If con_row("cpf") <> "" Then
                        retorno = "S"
                    Else
                        retorno = "N"
                    End If
                Else
                    retorno = "N"
                End If
            End If

            If retorno = "N" Then
                If Not IsDBNull(con_row("cnpj")) Then
                    If con_row("cnpj") <> "" Then
                        retorno = "S"
                    Else
                        retorno = "N"
                    End If
                Else
                    retorno = "N"
                End If
            End If

        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Returns the contributor's name, "" when the column is NULL and "Erro" when the code is not
    ''' found.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim wnome_contribuinte As String = ""

            Dim DTContribuinte As New DataSet
            Dim DAContribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            DAContribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            DAContribuinte.Fill(DTContribuinte)
            Dim con_row As DataRow = DTContribuinte.Tables(0).Rows(0)
            If Not IsDBNull(con_row("nome")) Then
                wnome_contribuinte = con_row("nome").ToString
            End If
            Return wnome_contribuinte
        Catch EX As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the CNPJ when it is filled, otherwise the CPF. A record with both returns the CNPJ,
    ''' and an unknown contributor gives "".
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim wcpf_cnpj As String = ""

            Dim DTContribuinte As New DataSet
            Dim DAContribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            DAContribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            DAContribuinte.Fill(DTContribuinte)
            Dim con_row As DataRow = DTContribuinte.Tables(0).Rows(0)

            If Not IsDBNull(con_row("cpf")) Then
                wcpf_cnpj = con_row("cpf").ToString
            End If

            ' And evaluates both sides, but a DBNull value's text is "", so a NULL cnpj fails the
            ' test without raising.
            If Not IsDBNull(con_row("cnpj")) And con_row("cnpj").ToString <> "" Then
                wcpf_cnpj = con_row("cnpj").ToString
            End If

            Return wcpf_cnpj
        Catch EX As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the contributor's RG, or "" when it is NULL or the code is not found.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim wrg_contribuinte As String = ""
            Dim DTContribuinte As New DataSet
            Dim DAContribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            DAContribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            DAContribuinte.Fill(DTContribuinte)
            Dim con_row As DataRow = DTContribuinte.Tables(0).Rows(0)
            If Not IsDBNull(con_row("rg")) Then
                wrg_contribuinte = con_row("rg").ToString
            End If
            Return wrg_contribuinte
        Catch EX As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Loads the buffer from the contributor's own record, with the CNPJ taking precedence over the
    ''' CPF. An unknown contributor puts "0" into both documents and clears the rest. Unlike the
    ''' other lookups, errors are rethrown: inside GravaTempDebitos they end in its message, while
    ''' in GerarCertidoes they stop the loop and reach its caller.
    ''' </summary>
    Public Sub BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim DTContribuinte As New DataSet
            Dim DAContribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            DAContribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            DAContribuinte.Fill(DTContribuinte)
            If DTContribuinte.Tables(0).Rows.Count > 0 Then
                Dim contri_row As DataRow = DTContribuinte.Tables(0).Rows(0)

                If Not IsDBNull(contri_row("rg")) Then
                    rg_inscrestadual = contri_row("rg").ToString
                End If
                If Not IsDBNull(contri_row("cpf")) Then
                    cpf_cnpj = contri_row("cpf").ToString
                End If

                If Not IsDBNull(contri_row("cnpj")) And contri_row("cnpj").ToString <> "" Then
                    cpf_cnpj = contri_row("cnpj").ToString
                End If

                ' The contributor record holds the street as text, so no BuscaLogradouro lookup is
                ' needed here.
                endereco = contri_row("logradouro").ToString & ", N.º " & contri_row("numero").ToString
                bairro = contri_row("bairro").ToString
                complemento = contri_row("complemento").ToString
                cidade = contri_row("cidade").ToString
                estado = contri_row("uf").ToString
                cep = contri_row("cep").ToString
                setor = ""
                quadra = ""
                lote = ""
                razao_social = ""
            Else
                rg_inscrestadual = "0"
                cpf_cnpj = "0"
                cpf_cnpj = "0"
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
            End If
        Catch EX As Exception
            Throw EX
        End Try
    End Sub

    ''' <summary>
    ''' Returns the name of a street without an exclusion date, or "Erro" when it is missing or
    ''' excluded; that text then becomes the street part of endereco.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim wnome_logra As String = ""
            Dim DTLograd As New DataSet
            Dim DALograd As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            DALograd.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            DALograd.Fill(DTLograd)
            Dim lograd_row As DataRow = DTLograd.Tables(0).Rows(0)
            If Not IsDBNull(lograd_row("nome")) Then
                wnome_logra = lograd_row("nome").ToString
            End If
            Return wnome_logra
        Catch EX As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' For every certificate header of the execution, creates a tb_processo whose year and number
    ''' equal the certificate's. That certificate's detail installments are then linked to it in
    ''' tb_processo_parcelas with situacao '1' and data_situacao from data_geracao. ConsultaDivida's
    ''' join uses this link to leave these installments out of later searches. It always returns "",
    ''' and exceptions go to the caller.
    ''' </summary>
    Public Function GerarProcessosAutomatico(ByVal id_execucao As Double)
        Dim wproc As Double = 0
        Dim wnumero_certidao As Double = 0
        Dim wexercicio_certidao As Double = 0

        'Busca cada linha da Execução, pois o processo precisa do número da certidão
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_execucao_debitos where id_execucao=@id_execucao order by certidao_exercicio,certidao_numero", conn)
        da.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
        da.Fill(ds)
        For Each dr As DataRow In ds.Tables(0).Rows
            wnumero_certidao = dr.Item("certidao_numero").ToString
            wexercicio_certidao = dr.Item("certidao_exercicio").ToString

            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_processo(ano_certidao,n_certidao,ano_processo,n_processo,data_distribuicao,observacao,data_geracao,usuario) " & _
            "VALUES (@ano_certidao,@n_certidao,@ano_processo,@n_processo,@data_distribuicao,@observacao,@data_geracao,@usuario)"
            cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = dr.Item("certidao_exercicio").ToString
            cmd.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = dr.Item("certidao_numero").ToString
            cmd.Parameters.Add("@ano_processo", SqlDbType.Int).Value = dr.Item("certidao_exercicio").ToString
            cmd.Parameters.Add("@n_processo", SqlDbType.VarChar).Value = dr.Item("certidao_numero").ToString
            cmd.Parameters.Add("@data_distribuicao", SqlDbType.Date).Value = DateTime.Now
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = "GERAÇÃO AUTOMATICA JUNTO A CDA"
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = DateTime.Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int, 14).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' wproc first holds the number of rows inserted and is then replaced by the new
            ' process id. With no row inserted it stays 0, and a failed identity read gives -99;
            ' either value becomes the installments' najuizamento.
            wproc = cmd.ExecuteNonQuery()
            If wproc > 0 Then
                wproc = fIdentity()
            End If
            conn.Close()

            ' Grava processo nas parcelas
            Dim cmd_parcela As New SqlCommand("", conn)
            ' Copies valor, correcao, multa and juros from the detail rows of this certificate;
            ' fees are not carried into the installment links.
            cmd_parcela.CommandText = "INSERT INTO tb_processo_parcelas(najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor_parcela,correcao,multa,juros,situacao,data_situacao) select '" & wproc & "',sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,correcao,multa,juros,'1',data_geracao from tb_execucao_debitos_det where id_execucao = " & id_execucao & " and ano_certidao= " & wexercicio_certidao & " and numero_certidao=" & wnumero_certidao & ""
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd_parcela.ExecuteNonQuery()
            conn.Close()
        Next

        Return ""
    End Function

End Class
