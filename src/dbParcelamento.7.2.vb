' Builds an installment simulation for the debts ticked in FrmParcelamento.GridItens and looks up
' the parameter row that governs it. CalculaParametros runs first: it finds a row in
' tb_parcelamento_parameters and sets the shared WkJuros_Parcelamento and WkJuros_Parc_Parcela.
' Those two values drive the monthly parcelamento interest in CalcularSimulacao and SimularSeq.
' CalcularSimulacaoCorreto loads each selected debt into #temp_tributos over conn_temp, then has
' SimularSeq turn those tributo rows into per-installment totals in FrmParcelamento.GridSimulacao.
' VerificaCertidao and BuscaNCertidao read the certidão and ajuizamento columns of the same
' selected rows.
Imports System.Data.SqlClient

Partial Public Class dbParcelamento

    ''' <summary>
    ''' Fills GridSimulacao from a single total, split into QtdParcela installments. Each row holds
    ''' the installment number and its value, plus parcelamento interest for installments from
    ''' WkJuros_Parc_Parcela onward.
    ''' </summary>
    Public Sub CalcularSimulacao(ByVal QtdParcela As Integer, ByVal ValorCorrigido As Decimal)
        Dim TxtDesconto As Decimal = 0
        Dim WXValorMulta As Decimal = 0
        Dim WXValorCorrecao As Decimal = 0
        Dim WXValorJurosMora As Decimal = 0
        Dim wm As Integer = 0
        Dim PercJuros As Decimal = 0
        Dim WPercJuros As Decimal = 0
        Dim WValorCorrigido As Decimal = 0
        Dim WValorCorrecao As Decimal = 0
        Dim WValorInicial As Decimal = 0

        ' The grid is rebuilt from scratch each time, so rows left from an earlier simulation
        ' never stay in the result.
        FrmParcelamento.GridSimulacao.Rows.Clear()

        Dim wparcela As ArrayList

        ' ValorParcelas returns a list whose item 0 is used as the first installment's value and
        ' item 1 as the value of every other installment.
        wparcela = objGeral.ValorParcelas(ValorCorrigido, QtdParcela, 0)
        WValorInicial = wparcela(0)
        WValorCorrecao = wparcela(1)

        'CRIAR COLUNAS DO GRID
        Dim xnup As DataGridViewCell
        Dim xdoisp As DataGridViewCell
        ' The interest variables are reset at the top of each pass, so an installment that gets no
        ' interest shows its base value alone.
        For n As Integer = 1 To QtdParcela
            wm = 0
            PercJuros = 0
            WValorCorrigido = 0
            WXValorMulta = 0
            WXValorJurosMora = 0

            Dim row As DataGridViewRow = New DataGridViewRow()

            xnup = New DataGridViewTextBoxCell()
            xnup.Value = n
            row.Cells.Add(xnup)

            xdoisp = New DataGridViewTextBoxCell()

            'Acrescenta juros de parcelamento
            If n = 1 Then
                ' Interest grows by one rate step per installment from WkJuros_Parc_Parcela on.
                ' Example: rate 1 and start 2 give n=4 a multiplier of 4-2+1=3, so PercJuros is 3
                ' and a base of 100.00 becomes 103.00. A rate of zero turns the branch off
                ' whatever the start installment is.
                If WkJuros_Parcelamento > 0 And n >= WkJuros_Parc_Parcela Then
                    wm = n - WkJuros_Parc_Parcela
                    wm = wm + 1
                    PercJuros = (WkJuros_Parcelamento) * wm
                    WValorCorrigido = WValorInicial
                    ' Only the base-plus-interest total is rounded to two decimals, and the added
                    ' amount is taken as that total minus the base. The added amount therefore
                    ' always carries cents that match the rounded total.
                    WXValorJurosMora = Math.Round(((WValorCorrigido * PercJuros) / 100) + WValorCorrigido, 2)
                    WXValorMulta = WXValorJurosMora - WValorCorrigido
                End If
                xdoisp.Value = WValorInicial + WXValorMulta
            Else
                If WkJuros_Parcelamento > 0 And n >= WkJuros_Parc_Parcela Then
                    wm = n - WkJuros_Parc_Parcela
                    wm = wm + 1
                    PercJuros = (WkJuros_Parcelamento) * wm
                    WValorCorrigido = WValorCorrecao
                    WXValorJurosMora = Math.Round(((WValorCorrigido * PercJuros) / 100) + WValorCorrigido, 2)
                    WXValorMulta = WXValorJurosMora - WValorCorrigido
                End If
                xdoisp.Value = WValorCorrecao + WXValorMulta
            End If
            row.Cells.Add(xdoisp)

            FrmParcelamento.GridSimulacao.Rows.Add(row)
            row = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Pushes every ticked GridItens row into the temporary tributo table, then runs SimularSeq
    ''' over the whole table. The temp table and both steps share conn_temp, so the connection must
    ''' stay open from CriarTempTributos until SimularSeq returns.
    ''' </summary>
    Public Sub CalcularSimulacaoCorreto(ByVal DtParcelamento As Date, ByVal Vencimento As Date, ByVal QtdParcela As Integer, ByVal contribuinte As Integer, ByVal ValorTotal As Decimal, ByVal honorario As Decimal)
        Dim wsistema As Integer = 0
        Dim wparcela As Integer = 0
        Dim wok As String
        Dim wsist As Integer = 0
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wnparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wvalor As Decimal = 0
        Dim wcorrigido As Decimal = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wdesconto As Decimal = 0
        Dim whonorario As Decimal = 0
        Dim wnovacorre As Decimal = 0
        Dim wnovamulta As Decimal = 0
        Dim wnovajuros As Decimal = 0

        ' Reopening gives a fresh session. A SQL Server #temp table lives only as long as its
        ' session, so CriarTempTributos has to create #temp_tributos on this same connection.
        If conn_temp.State = ConnectionState.Open Then conn_temp.Close()
        conn_temp.Open()
        CriarTempTributos()

        'FAZER LOOPING DOS TRIBUTOS    
        For Each transacao_registros As System.Windows.Forms.DataGridViewRow In FrmParcelamento.GridItens.Rows
            ' Only ticked rows are sent. A failure on one row shows a message and the loop moves
            ' on to the next row.
            If transacao_registros.Cells("seleciona").Value = True Then
                wsistema = transacao_registros.Cells("sistema").Value
                wcadastro = transacao_registros.Cells("cadastro").Value
                wano = transacao_registros.Cells("ano").Value
                wmes = transacao_registros.Cells("mes").Value
                wnparcela = transacao_registros.Cells("parcela").Value
                wcddivida = transacao_registros.Cells("cddivida").Value
                wcdsubdivida = transacao_registros.Cells("cdsubdivida").Value
                wvalor = transacao_registros.Cells("valor").Value
                wcorrigido = transacao_registros.Cells("corrigido").Value
                wcorrecao = transacao_registros.Cells("correcao").Value
                wmulta = transacao_registros.Cells("multa").Value
                wjuros = transacao_registros.Cells("juros").Value
                wdesconto = transacao_registros.Cells("desconto").Value
                whonorario = transacao_registros.Cells("honorario").Value
                wnovacorre = transacao_registros.Cells("nova_corre_parcto").Value
                wnovamulta = transacao_registros.Cells("nova_multa_parcto").Value
                wnovajuros = transacao_registros.Cells("nova_juros_parcto").Value

                ' The 0 passed between wcorrecao and whonorario is a fixed argument for every row.
                ' The nova_* columns hold the parcelamento-specific correction, fine and interest.
                wok = AtualizaValoresSeq(wsistema, wcadastro, wano, wmes, wnparcela, wcddivida, wcdsubdivida, wvalor, wcorrigido, wdesconto, wjuros, wmulta, wcorrecao, 0, whonorario, wnovacorre, wnovamulta, wnovajuros)
                If wok = "Erro" Then
                    MsgBox("Erro ao distribuir os valores dos tributos da divida selecionada.")
                End If
            End If
        Next
        ' Sistema and cadastro come from the last ticked row, or stay 0 if none was ticked.
        ' wparcela is never assigned, so 0 goes in as both the divida and subdivida code.
        wok = SimularSeq(wsistema, wcadastro, Vencimento, wparcela, wparcela, QtdParcela, honorario)
        ' Closing ends the session, and with it #temp_tributos. Each simulation therefore starts
        ' from an empty table.
        conn_temp.Close()
        If wok <> "" Then
            MsgBox("Erro ao calcular a simulação do parcelamento!")
        End If
    End Sub
    ''' <summary>
    ''' Reads #temp_tributos one tributo at a time. Returns "" on success, or "Erro" if anything
    ''' inside the Try throws, including the table read or any grid access.
    ''' </summary>
    Public Function SimularSeq(ByVal Sistema As Integer, ByVal SeqSistema As Double, ByVal Vencimento As Date, ByVal ParcCdDivida As Integer, ByVal ParcCdSubDivida As Integer, ByVal QtdParcela As Integer, honorario As Decimal)
        Dim reto As Object
        Dim wok As String
        Dim WValorPFinanceiro As Decimal = 0
        Dim WJurosMorapfinanceiro As Decimal = 0
        Dim WValorInicial As Decimal = 0
        Dim wm As Integer = 0
        Dim TxtPercJuros As Decimal = 0
        Dim WXValorJurosMora As Decimal = 0
        Dim PercJuros As Decimal = 0

        ' Clearing the grid first matters because later tributos add their values onto rows that
        ' the first tributo created.
        FrmParcelamento.GridSimulacao.Rows.Clear()

        Dim xdoisp As DataGridViewCell
        Dim xperc As DataGridViewCell
        Try
            'ALTERAOS VALORES NO FINANANCEIRO COM AS COLUNAS ADICIONADAS      
            '--- Buscar Tributos ---
            Dim ds_tributo As New DataSet
            ' Ordering by tributo fixes the order in which the rows are processed. The query needs
            ' conn_temp to be the session that created the table.
            Dim da_tributo As New SqlDataAdapter("Select * from #temp_tributos order by tributo", conn_temp)
            da_tributo.Fill(ds_tributo)

            For Each row_tributo As DataRow In ds_tributo.Tables(0).Rows
                wm = 0

                TxtPercJuros = 0
                WXValorJurosMora = 0
                PercJuros = 0
                WValorInicial = 0

                'Acrescenta juros de parcelamento
                If QtdParcela = 1 Then
                    If WkJuros_Parcelamento > 0 And WkJuros_Parc_Parcela = 1 Then
                        TxtPercJuros = (WkJuros_Parcelamento) * 1
                        WValorInicial = row_tributo("valorcorrigido")
                        WXValorJurosMora = Math.Round(((WValorInicial * TxtPercJuros) / 100) + WValorInicial, 2)
                        PercJuros = WXValorJurosMora - WValorInicial
                    End If

                    WValorPFinanceiro = row_tributo("valorcorrigido") + PercJuros
                    WJurosMorapfinanceiro = row_tributo("juros_parcelamento") + PercJuros
                    ' The installment is dated at Vencimento with number 1. The interest added
                    ' here also goes into the juros amount passed on, so value and juros rise by
                    ' the same PercJuros.
                    wok = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Vencimento), Month(Vencimento), 1, ParcCdDivida, ParcCdSubDivida, row_tributo("tributo").ToString, WValorPFinanceiro, Vencimento, row_tributo("correcao_parcelamento").ToString, row_tributo("multa_parcelamento").ToString, WJurosMorapfinanceiro, row_tributo("desconto_parcelamento"), row_tributo("honorario_parcelamento"))
                Else
                    ' All four components are split, but only the valorcorrigido split (CI for the
                    ' first installment, CC for the rest) feeds the grid totals below.
                    Dim nup As New ArrayList
                    nup = objGeral.ValorParcelas(row_tributo("valorcorrigido").ToString, QtdParcela, 0)
                    Dim WValorInicialCI As Decimal = nup(0)
                    Dim WValorCorrecaoCC As Decimal = nup(1)
                    nup = objGeral.ValorParcelas(row_tributo("correcao_parcelamento").ToString, QtdParcela, 0)
                    Dim WValorInicialRI As Decimal = nup(0)
                    Dim WValorCorrecaoRC As Decimal = nup(1)
                    nup = objGeral.ValorParcelas(row_tributo("multa_parcelamento").ToString, QtdParcela, 0)
                    Dim WValorInicialM As Decimal = nup(0)
                    Dim WValorCorrecaoM As Decimal = nup(1)
                    nup = objGeral.ValorParcelas(row_tributo("juros_parcelamento").ToString, QtdParcela, 0)
                    Dim WValorInicialJ As Decimal = nup(0)
                    Dim WValorCorrecaoJ As Decimal = nup(1)

                    Dim wvencimento As Date = Vencimento

                    ' Each pass reads the grid row for this installment number, if it exists,
                    ' before choosing between adding to that row and appending a new one.
                    For n As Integer = 1 To QtdParcela
                        Dim row As DataGridViewRow = New DataGridViewRow()
                        'NOVA LINHA DO FOREACH    
                        wm = 0
                        TxtPercJuros = 0
                        WXValorJurosMora = 0
                        PercJuros = 0
                        WValorInicial = 0
                        '---- Pocuiusar a parcela na grid de selecionados 
                        Dim wparc As Integer = 0
                        Dim wval As Decimal = 0
                        If FrmParcelamento.GridSimulacao.Rows.Count >= n Then
                            wparc = FrmParcelamento.GridSimulacao.Rows(n - 1).Cells("n_parcela").Value
                            wval = FrmParcelamento.GridSimulacao.Rows(n - 1).Cells("p_valor").Value
                        End If

                        'Acrescenta juros de parcelamento
                        If n = 1 Then
                            ' Because wm is n minus the start installment, n - wm is just
                            ' WkJuros_Parc_Parcela. With start 1 and rate 2, installment 1 is
                            ' charged 2 percent on WValorInicialCI.
                            If WkJuros_Parcelamento > 0 And n >= WkJuros_Parc_Parcela Then
                                wm = n - WkJuros_Parc_Parcela
                                TxtPercJuros = (WkJuros_Parcelamento) * (n - wm)
                                WValorInicial = WValorInicialCI
                                WXValorJurosMora = Math.Round(((WValorInicial * TxtPercJuros) / 100) + WValorInicial, 2)
                                PercJuros = WXValorJurosMora - WValorInicial
                            End If

                            xperc = New DataGridViewTextBoxCell()
                            xperc.Value = n
                            row.Cells.Add(xperc)

                            xdoisp = New DataGridViewTextBoxCell()
                            xdoisp.Value = WValorInicialCI + PercJuros
                            row.Cells.Add(xdoisp)

                            ' This is how totals build up across tributos. The first tributo
                            ' appends rows 1..QtdParcela in order, and each later tributo finds
                            ' row n-1 and adds its amount to p_valor. Example: two tributos with
                            ' first installments of 50 and 30 give row 1 a p_valor of 80.
                            If FrmParcelamento.GridSimulacao.Rows.Count >= n Then
                                wparc = FrmParcelamento.GridSimulacao.Rows(n - 1).Cells("n_parcela").Value
                                wval = FrmParcelamento.GridSimulacao.Rows(n - 1).Cells("p_valor").Value
                                FrmParcelamento.GridSimulacao.Rows(n - 1).Cells("p_valor").Value = wval + WValorInicialCI + PercJuros
                            Else
                                FrmParcelamento.GridSimulacao.Rows.Add(row)
                            End If
                            row = Nothing
                        Else
                            ' Same rule as in CalcularSimulacao: installment n gets (n - start +
                            ' 1) rate steps on WValorCorrecaoCC. Example: start 1, rate 1, n=3
                            ' gives 3 percent.
                            If WkJuros_Parcelamento > 0 And n >= WkJuros_Parc_Parcela Then
                                wm = n - WkJuros_Parc_Parcela
                                wm = wm + 1
                                TxtPercJuros = (WkJuros_Parcelamento) * wm
                                WValorInicial = WValorCorrecaoCC
                                WXValorJurosMora = Math.Round(((WValorInicial * TxtPercJuros) / 100) + WValorInicial, 2)
                                PercJuros = WXValorJurosMora - WValorInicial
                            End If

                            xperc = New DataGridViewTextBoxCell()
                            xperc.Value = n
                            row.Cells.Add(xperc)

                            xdoisp = New DataGridViewTextBoxCell()
                            xdoisp.Value = WValorCorrecaoCC + PercJuros
                            row.Cells.Add(xdoisp)

                            If FrmParcelamento.GridSimulacao.Rows.Count >= n Then
                                wparc = FrmParcelamento.GridSimulacao.Rows(n - 1).Cells("n_parcela").Value
                                wval = FrmParcelamento.GridSimulacao.Rows(n - 1).Cells("p_valor").Value
                                FrmParcelamento.GridSimulacao.Rows(n - 1).Cells("p_valor").Value = wval + WValorCorrecaoCC + PercJuros
                            Else
                                FrmParcelamento.GridSimulacao.Rows.Add(row)
                            End If
                            row = Nothing
                        End If
                        wvencimento = Vencimento.AddMonths(n)
                    Next
                End If
            Next
            ' Reached only after every tributo row has been processed without an exception.
            reto = ""
        Catch ex As Exception
            reto = "Erro"
        End Try
        Return reto
    End Function

    ''' <summary>
    ''' Returns "S" if at least one ticked row has a numero_certidao other than "0" and "".
    ''' Otherwise, or if the loop throws, it returns "".
    ''' </summary>
    Public Function VerificaCertidao()
        Dim reto As Object
        Dim wcertidao As String = ""
        Dim wano_cert As String = ""
        Dim wajuizamento As String = ""

        Try
            For Each transacao_registros As System.Windows.Forms.DataGridViewRow In FrmParcelamento.GridItens.Rows
                If transacao_registros.Cells("seleciona").Value = True Then
                    ' "0" and "" are both treated as no certidão.
                    If transacao_registros.Cells("numero_certidao").Value <> "0" And transacao_registros.Cells("numero_certidao").Value <> "" Then
                        If wcertidao = "" Then
                            wcertidao = "S"
                        End If
                    End If
                End If
            Next
            reto = wcertidao
        Catch ex As Exception
            reto = ""
        End Try
        Return reto
    End Function
    ''' <summary>
    ''' Gathers the first usable certidão number, certidão year and ajuizamento among the ticked
    ''' rows. Each of the three is chosen on its own, so the three values can come from different
    ''' rows.
    ''' </summary>
    Public Function BuscaNCertidao()
        Dim reto As Object
        Dim wcertidao As String = ""
        Dim wano_cert As String = ""
        Dim wajuizamento As String = ""
        Dim dadosc As New ArrayList
        Try
            For Each transacao_registros As System.Windows.Forms.DataGridViewRow In FrmParcelamento.GridItens.Rows
                If transacao_registros.Cells("seleciona").Value = True Then
                    If transacao_registros.Cells("numero_certidao").Value <> "0" And transacao_registros.Cells("numero_certidao").Value <> "" Then
                        If wcertidao = "" Then
                            wcertidao = transacao_registros.Cells("numero_certidao").Value
                        End If
                    End If
                    If transacao_registros.Cells("ano_certidao").Value <> "0" And transacao_registros.Cells("ano_certidao").Value <> "" Then
                        If wano_cert = "" Then
                            wano_cert = transacao_registros.Cells("ano_certidao").Value
                        End If
                    End If
                    If transacao_registros.Cells("ajuizamento").Value <> "0" And transacao_registros.Cells("ajuizamento").Value <> "" Then
                        If wajuizamento = "" Then
                            wajuizamento = transacao_registros.Cells("ajuizamento").Value
                        End If
                    End If
                End If
            Next
            ' The list always holds three items in a fixed order (number, year, ajuizamento), and
            ' Integer 0 stands for a value that was not found.
            If wcertidao <> "" Then
                dadosc.Add(wcertidao)
            Else
                dadosc.Add(0)
            End If
            If wano_cert <> "" Then
                dadosc.Add(wano_cert)
            Else
                dadosc.Add(0)
            End If
            If wajuizamento <> "" Then
                dadosc.Add(wajuizamento)
            Else
                dadosc.Add(0)
            End If


            reto = dadosc
        Catch ex As Exception
            ' On error the result is a String rather than the three-item list, so callers must
            ' check the type before indexing it.
            reto = ""
        End Try
        Return reto
    End Function
    ''' <summary>
    ''' Ticks or unticks every GridItens row to match opcao.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each transacao_registros As System.Windows.Forms.DataGridViewRow In FrmParcelamento.GridItens.Rows
            If opcao = True Then
                transacao_registros.Cells("seleciona").Value = True
            Else
                transacao_registros.Cells("seleciona").Value = False
            End If
        Next
        ' Called once, after all rows have been changed, rather than once per row.
        SomarValorGrid()
    End Sub
    ''' <summary>
    ''' Returns "S" when at least one non-deleted parameter row exists for this sistema with
    ''' data_limite on or after vencimento. Returns "N" when there is none or when the query fails.
    ''' </summary>
    Public Function VerSistemaParametro(ByVal sistema As Integer, ByVal vencimento As Date)
        Try
            Dim resultado As String = ""
            Dim cmq As New SqlCommand("", conn)
            cmq.CommandText = "Select count(*) from tb_parcelamento_parametros where data_exclusao is null and sistema=@sistema and data_limite >= @vencimento"
            cmq.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmq.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmq.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' The count comes back as an Object and is compared late-bound. Any positive count
            ' counts as a match.
            If cmq.ExecuteScalar > 0 Then
                resultado = "S"
            Else
                resultado = "N"
            End If
            conn.Close()
            Return resultado
        Catch ex As Exception
            Return "N"
        End Try
    End Function
    ''' <summary>
    ''' Picks one parameter row for the current exercício, due date, installment count and person
    ''' type. It then sets the discount text, the limit, the law text and the shared interest values
    ''' that the simulation methods read.
    ''' </summary>
    Public Sub CalculaParametros(ByVal qtd_parcela As Integer, ByVal vencimento As Date, ByVal sistema As String, ByVal pessoa As String)
        Dim WXValorMulta As Decimal = 0
        Dim WXValorCorrecao As Decimal = 0
        Dim WXValorJurosMora As Decimal = 0
        Dim wdescricao_corre As String = ""
        Dim wdescricao_multa As String = ""
        Dim wvalor_limite As Decimal = 0
        Dim sql As String = ""
        Dim wsistema As String = "N"

        ' An installment count qualifies when it lies between max_parcela and parcela_final.
        ' Example: a row with 1 and 12 accepts 1 through 12. Rows with no pessoa, 'T' or empty
        ' apply to every person type.
        sql = "SELECT top 1 * from tb_parcelamento_parametros where data_exclusao is null and exercicio=@exercicio and data_limite >= @vencimento and max_parcela <= @parcela and parcela_final >=@parcela and (pessoa = @pessoa or pessoa is null or pessoa='T' or pessoa = '')"
        ' A blank sistema skips the lookup, which leaves wsistema at "N".
        If sistema <> "" Then
            wsistema = VerSistemaParametro(sistema, vencimento)
        End If
        ' Rows tied to a sistema are used only if that sistema has a valid row of its own.
        ' Otherwise the query is limited to rows with no sistema.
        If wsistema = "S" Then
            sql = sql & " and sistema = @sistema"
        Else
            sql = sql & " and sistema is null"
        End If
        ' Together with TOP 1, this ordering picks the matching row with the earliest data_limite
        ' that still covers vencimento.
        sql = sql & " order by data_limite"

        Dim ds_param As New DataSet
        Dim da_param As New SqlClient.SqlDataAdapter(sql, conn)
        da_param.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        da_param.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        da_param.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        da_param.SelectCommand.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa
        If wsistema = "S" Then
            da_param.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        da_param.Fill(ds_param)

        If ds_param.Tables(0).Rows.Count > 0 Then
            Dim row_param As DataRow = ds_param.Tables(0).Rows(0)

            'Desconto para correcao, multa e juros
            If Not IsDBNull(row_param("desc_correcao")) Then
                WXValorCorrecao = row_param("desc_correcao").ToString
            End If
            If Not IsDBNull(row_param("desc_multa")) Then
                WXValorMulta = row_param("desc_multa").ToString
            End If
            If Not IsDBNull(row_param("desc_juros")) Then
                'Desconto para juros 
                WXValorJurosMora = row_param("desc_juros").ToString
                FrmParcelamento.TxtDesconto.Text = WXValorJurosMora
            Else
                FrmParcelamento.TxtDesconto.Text = "0,00"
            End If
            'descricao correcao e Multa para o parcelamento 
            If Not IsDBNull(row_param("corrente")) Then
                wdescricao_corre = row_param("corrente").ToString
            End If
            If Not IsDBNull(row_param("parcelamento")) Then
                wdescricao_multa = row_param("parcelamento").ToString
            End If
            'Valor Limite para o parcelamento
            If Not IsDBNull(row_param("valor_limite")) Then
                wvalor_limite = row_param("valor_limite").ToString
            End If
            'Juros ao mes
            If Not IsDBNull(row_param("juros_moratorio")) Then
                ' A missing parc_moratorio makes interest start at installment 1. When
                ' juros_moratorio is missing, only the rate is zeroed, and that alone turns off
                ' the interest branches in both simulation methods.
                WkJuros_Parcelamento = row_param("juros_moratorio").ToString
                If Not IsDBNull(row_param("parc_moratorio")) Then
                    WkJuros_Parc_Parcela = row_param("parc_moratorio")
                Else
                    WkJuros_Parc_Parcela = 1
                End If
            Else
                WkJuros_Parcelamento = 0
            End If
            If Not IsDBNull(row_param("lei")) Then
                wlei = row_param("lei").ToString
            Else
                wlei = ""
            End If

            FrmParcelamento.TxtValorLimite.Text = wvalor_limite

            ' GerarDesconto gets the three discount percentages and both descriptions. Its inputs
            ' default to zero or empty when the column is null.
            GerarDesconto(WXValorCorrecao, WXValorMulta, WXValorJurosMora, wdescricao_corre, wdescricao_multa)
        Else
            ' When no row qualifies, the installment count is lowered by one, down to no less than
            ' 1, and the limit shown is set to 0.
            MsgBox("Numero de Parcela Inválida para este vencimento!")
            If FrmParcelamento.TxtQtdParcela.Value > 1 Then
                FrmParcelamento.TxtQtdParcela.Value = FrmParcelamento.TxtQtdParcela.Value - 1
            End If
            FrmParcelamento.TxtValorLimite.Text = 0
        End If

    End Sub
End Class
