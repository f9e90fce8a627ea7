Imports System.Data.SqlClient

Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Stamps the given payment date on every installment ticked in the form's grid, and leaves
    ''' unticked rows alone. Each update matches the full seven-part key (system, registration,
    ''' year, month, installment, debt code, sub-debt code), so it reaches only the rows of that one
    ''' installment.
    ''' </summary>
    Public Sub AtualizaRegistrosFinanSeq(pagamento As Date)

        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0

        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then

                sistema = row.Cells("sistema").Value
                ' The registration number is read from the grid column "cadastro" and is sent as
                ' seqsistema.
                seqsistema = row.Cells("cadastro").Value
                ano = row.Cells("ano").Value
                mes = row.Cells("mes").Value
                parcela = row.Cells("parcela").Value
                cddivida = row.Cells("cddivida").Value
                cdsubdivida = row.Cells("cdsubdivida").Value

                ' A new command is built for each selected row, so every update starts with an
                ' empty parameter list and the same parameter names can be added again.
                Dim cmdAtualiza_Vencimento As New SqlCommand("", conn)
                cmdAtualiza_Vencimento.CommandTimeout = 120


                cmdAtualiza_Vencimento.CommandText = "update tb_cadastro_financeiro_seq set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"

                cmdAtualiza_Vencimento.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmdAtualiza_Vencimento.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmdAtualiza_Vencimento.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmdAtualiza_Vencimento.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmdAtualiza_Vencimento.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmdAtualiza_Vencimento.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmdAtualiza_Vencimento.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmdAtualiza_Vencimento.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

                ' The connection is opened only when it is closed and is closed again after each
                ' update, so the loop reopens it on every selected row and leaves conn closed at
                ' the end.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                cmdAtualiza_Vencimento.ExecuteNonQuery()

                conn.Close()
                cmdAtualiza_Vencimento = Nothing
            End If
        Next

    End Sub
    ''' <summary>
    ''' Copies the installments of one debt from tb_cadastro_financeiro_seq into the financial
    ''' records through objGeral.GravarFinanceiroParc. It returns an empty string on success. On any
    ''' exception it shows the message and returns "Erro", and records already written by earlier
    ''' iterations stay written.
    ''' </summary>
    Public Function GravaFinan(contribuinte As Integer, sistema As Integer, seqsistema As Double, cddivida As Integer, cdsubdivida As Integer, ValorTotal As Decimal, Data_Inscricao_Divida As String)
        Dim vstate As String = ""
        Dim cod As Integer
        Dim ds_finan As New DataSet

        Dim arnumcertidao As New ArrayList

        Try

            ' The certificate values are fetched once, so every installment written in this call
            ' shares them, with item 1 and item 0 passed in that order below.
            arnumcertidao = BuscaNCertidao()
            ' Grouping by installment folds the per-tax rows of one installment into a single row
            ' with summed value, correction, fine, interest, fees and discount. For example, tax
            ' rows of 60 and 40 for installment 3 become one row of 100.
            Dim dataadapaterDados As New SqlClient.SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor,sum(correcao_parcelamento) as correcao,sum(multa_parcelamento) as multa, sum(juros_parcelamento) as juros,sum(honorario_parcelamento) as honorario,sum(desconto_parcelamento) as desconto from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", conn)
            dataadapaterDados.SelectCommand.Parameters.Add("@sistema", SqlDbType.VarChar, 14).Value = sistema
            dataadapaterDados.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.VarChar, 14).Value = seqsistema
            dataadapaterDados.SelectCommand.Parameters.Add("@cddivida", SqlDbType.VarChar, 14).Value = cddivida
            dataadapaterDados.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.VarChar, 14).Value = cdsubdivida
            ' Fill opens and closes conn by itself when it is closed.
            dataadapaterDados.Fill(ds_finan)

            For Each dr As DataRow In ds_finan.Tables(0).Rows

                ' A new number is drawn for each installment row, so each written record gets its
                ' own code.
                cod = objGeral.BuscaNossoNumero

                objGeral.GravarFinanceiroParc(contribuinte, sistema, seqsistema, dr("ano").ToString, dr("mes").ToString, dr("parcela").ToString, cddivida, cdsubdivida, dr("valor").ToString, dr("vencimento").ToString, cod, Data_Inscricao_Divida, dr("correcao").ToString(), dr("multa").ToString(), dr("juros").ToString(), dr("honorario").ToString(), arnumcertidao(1), arnumcertidao(0), dr("desconto").ToString())

            Next


            Return vstate

        Catch ex As Exception
            MsgBox(ex.Message)
            GravaFinan = "Erro"
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Reads the per-tax totals from #temp_tributos and writes a new installment plan, one record
    ''' per tax per installment. CriarTempTributos and InserirTributo must have filled that table on
    ''' conn_temp beforehand. WkJuros_Parcelamento is used as a percentage, and WkJuros_Parc_Parcela
    ''' as the first installment number that bears it. Returns an empty string, or "Erro" after
    ''' showing the message.
    ''' </summary>
    Public Function GravaParcelamentoSeq(Sistema As Integer, SeqSistema As Double, Vencimento As Date, ByVal ParcCdDivida As Integer, ByVal ParcCdSubDivida As Integer, ByVal QtdParcela As Integer, vencimento_unico As Boolean)

        Dim wstate As String

        Try

            Dim vparcelamento As Decimal = 0.0
            Dim vparc_correcao As Decimal = 0.0
            Dim vparc_multa As Decimal = 0.0
            Dim vparc_juros As Decimal = 0.0
            Dim vparc_desconto As Decimal = 0.0
            Dim vparc_honorario As Decimal = 0.0
            Dim vrepetir_parc As Integer = 0
            Dim pc As Decimal = 0.0
            Dim vvalcor As Decimal = 0.0
            Dim jurospar As Decimal = 0.0
            Dim ds_tributos As New DataSet
            '--Tributos
            Dim dataadapaterTributos As New SqlClient.SqlDataAdapter("Select * from #temp_tributos order by tributo", conn_temp)
            dataadapaterTributos.Fill(ds_tributos)
            ' Each tax is handled on its own, and the interest working values are reset for each
            ' one.
            For Each dr As DataRow In ds_tributos.Tables(0).Rows
                vrepetir_parc = 0
                pc = 0
                vvalcor = 0
                jurospar = 0

                ' With a single installment, interest applies only when WkJuros_Parc_Parcela is
                ' exactly 1, at the plain rate. For example, a rate of 2 on a corrected value of
                ' 500 gives round(500*2/100+500,2) = 510, so jurospar is 10.
                If QtdParcela = 1 Then
                    If WkJuros_Parcelamento > 0 And WkJuros_Parc_Parcela = 1 Then

                        pc = WkJuros_Parcelamento * 1

                        vvalcor = dr("valorcorrigido") 'quando calcula parcelas vem com o desconto já feito no saldo devedor

                        ' The total is rounded to two decimals first, and subtracting vvalcor
                        ' afterwards leaves only the interest part.
                        jurospar = System.Math.Round(((vvalcor * pc) / 100) + vvalcor, 2)

                        jurospar = jurospar - vvalcor

                    End If

                    vparcelamento = dr("valorcorrigido") + jurospar
                    vparc_correcao = dr("correcao_parcelamento") + jurospar
                    vparc_multa = dr("multa_parcelamento") + jurospar
                    vparc_juros = dr("juros_parcelamento") + jurospar
                    vparc_desconto = dr("desconto_parcelamento")
                    vparc_honorario = dr("honorario_parcelamento")

                    ' Written as installment 1 for the year and month of Vencimento. The value and
                    ' interest columns carry jurospar. Correction, fine, discount and fees come
                    ' straight from the temp row.
                    wstate = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Vencimento), Month(Vencimento), 1, ParcCdDivida, ParcCdSubDivida, dr("tributo").ToString, vparcelamento, Vencimento, dr("correcao_parcelamento").ToString, dr("multa_parcelamento").ToString, vparc_juros, dr("desconto_parcelamento").ToString, dr("honorario_parcelamento").ToString())

                Else
                    Dim ParcArraySeparaValores As New ArrayList
                    Dim contador_nrparcelas As Integer
                    Dim varqparc As Decimal = 0
                    Dim varqparcvencimento As Decimal = 0
                    Dim varqcorrecao As Decimal = 0
                    Dim varqcorrecaovencimento As Decimal = 0
                    Dim varqmulta As Decimal = 0
                    Dim varqmultavencimento As Decimal = 0
                    Dim varqjuros As Decimal = 0
                    Dim varqjurosvencimento As Decimal = 0
                    Dim varqdesconto As Decimal = 0
                    Dim varqdescontovencimento As Decimal = 0
                    Dim varqhonorario As Decimal = 0
                    Dim varqhonorariovencimento As Decimal = 0
                    Dim wvencimento As Date
                    wvencimento = Vencimento

                    ' ValorParcelas splits each component across QtdParcela installments. Below,
                    ' item 1 is used for the first installment and item 0 for all the others, so
                    ' the first installment's amount can differ from the rest. Every component is
                    ' split the same way, so the columns line up installment by installment.
                    ParcArraySeparaValores = objGeral.ValorParcelas(dr("valorcorrigido").ToString, QtdParcela, 0)
                    varqparc = ParcArraySeparaValores(0)
                    varqparcvencimento = ParcArraySeparaValores(1)
                    ParcArraySeparaValores = objGeral.ValorParcelas(dr("correcao_parcelamento").ToString, QtdParcela, 0)
                    varqcorrecao = ParcArraySeparaValores(0)
                    varqcorrecaovencimento = ParcArraySeparaValores(1)
                    ParcArraySeparaValores = objGeral.ValorParcelas(dr("multa_parcelamento").ToString, QtdParcela, 0)
                    varqmulta = ParcArraySeparaValores(0)
                    varqmultavencimento = ParcArraySeparaValores(1)
                    ParcArraySeparaValores = objGeral.ValorParcelas(dr("juros_parcelamento").ToString, QtdParcela, 0)
                    varqjuros = ParcArraySeparaValores(0)
                    varqjurosvencimento = ParcArraySeparaValores(1)
                    ParcArraySeparaValores = objGeral.ValorParcelas(dr("desconto_parcelamento").ToString, QtdParcela, 0)
                    varqdesconto = ParcArraySeparaValores(0)
                    varqdescontovencimento = ParcArraySeparaValores(1)
                    ParcArraySeparaValores = objGeral.ValorParcelas(dr("honorario_parcelamento").ToString, QtdParcela, 0)
                    varqhonorario = ParcArraySeparaValores(0)
                    varqhonorariovencimento = ParcArraySeparaValores(1)

                    For contador_nrparcelas = 1 To QtdParcela
                        'validar juros de parcelamento

                        vrepetir_parc = 0
                        pc = 0
                        vvalcor = 0
                        jurospar = 0
                        ' On the first installment the interest base is the first-installment
                        ' amount. When WkJuros_Parc_Parcela is 1, vrepetir_parc is 0 and pc equals
                        ' the plain rate.
                        If contador_nrparcelas = 1 Then
                            If WkJuros_Parcelamento > 0 And contador_nrparcelas >= WkJuros_Parc_Parcela Then
                                vrepetir_parc = contador_nrparcelas - WkJuros_Parc_Parcela

                                pc = WkJuros_Parcelamento * (contador_nrparcelas - vrepetir_parc)

                                vvalcor = varqparcvencimento 'quando calcula parcelas vem com o desconto já feito no saldo devedor

                                jurospar = System.Math.Round(((vvalcor * pc) / 100) + vvalcor, 2)

                                jurospar = jurospar - vvalcor

                            End If

                            wstate = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(wvencimento), Month(wvencimento), contador_nrparcelas, ParcCdDivida, ParcCdSubDivida, dr("tributo").ToString, varqparcvencimento + jurospar, wvencimento, varqcorrecaovencimento, varqmultavencimento, varqjurosvencimento + jurospar, varqdescontovencimento, varqhonorariovencimento)
                        Else


                            ' On later installments the interest grows by one rate step per
                            ' installment from WkJuros_Parc_Parcela onward. For example, with rate
                            ' 1, start 2 and installments of 100: installment 2 gets pc 1 (1.00),
                            ' installment 3 gets pc 2 (2.00), and installment 4 gets pc 3 (3.00).
                            If WkJuros_Parcelamento > 0 And contador_nrparcelas >= WkJuros_Parc_Parcela Then
                                vrepetir_parc = contador_nrparcelas - WkJuros_Parc_Parcela
                                vrepetir_parc = vrepetir_parc + 1
                                pc = WkJuros_Parcelamento * vrepetir_parc

                                ' The base is the regular installment amount (item 0), not the
                                ' first-installment amount.
                                vvalcor = varqparc 'quando calcula parcelas vem com o desconto já feito no saldo devedor

                                jurospar = System.Math.Round(((vvalcor * pc) / 100) + vvalcor, 2)

                                jurospar = jurospar - vvalcor

                            End If

                            wstate = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(wvencimento), Month(wvencimento), contador_nrparcelas, ParcCdDivida, ParcCdSubDivida, dr("tributo").ToString, varqparc + jurospar, wvencimento, varqcorrecao, varqmulta, varqjuros + jurospar, varqdesconto, varqhonorario)
                        End If

                        ' The next due date is always counted from the original Vencimento, not
                        ' from the previous one, so installment k+1 falls k months after the
                        ' first. AddMonths keeps the day but stops at month end, so Jan 31 plus
                        ' one month becomes Feb 28 or 29. With vencimento_unico set, every
                        ' installment keeps the first due date, and because ano and mes come from
                        ' that date, they share those values too.
                        If vencimento_unico = False Then
                            wvencimento = Vencimento.AddMonths(contador_nrparcelas)
                        Else
                            wvencimento = Vencimento
                        End If
                    Next
                End If
            Next
            Return ""

        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Returns the next sub-debt code for one debt of a registration. It gives 1 when the debt has
    ''' no rows yet, and otherwise the highest existing cdsubdivida plus 1 (max 3 gives 4). Any
    ''' exception returns 0, a value that is never a valid code here.
    ''' </summary>
    Public Function BuscaCdSubDivida(sistema As Integer, seqsistema As Double, cddivida As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim cmd2 As New SqlCommand("", conn)
            Dim contador As Integer
            Dim vcontador As Integer
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.Float).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' The count runs first so that max() is only queried when rows exist. With no rows,
            ' max() yields NULL, which would fail the +1 below and fall into the catch.
            contador = cmd.ExecuteScalar
            conn.Close()

            If contador > 0 Then
                cmd2.CommandText = "Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida"
                cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd2.Parameters.Add("@seqsistema", SqlDbType.Float).Value = seqsistema
                cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd2.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                vcontador = cmd2.ExecuteScalar + 1
                conn.Close()


                Return vcontador
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Works like BuscaCdSubDivida, but searches every row of the taxpayer instead of one
    ''' registration. The new code is therefore higher than any existing one for that taxpayer and
    ''' debt code.
    ''' </summary>
    Public Function BuscaCdSubDividaVarios(sistema As Integer, contribuinte As Double, cddivida As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim cmd2 As New SqlCommand("", conn)
            Dim contador As Integer
            Dim vcontador As Integer
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and contribuinte = @contribuinte and cddivida = @cddivida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@contribuinte", SqlDbType.Float).Value = contribuinte
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            contador = cmd.ExecuteScalar
            conn.Close()

            If contador > 0 Then
                cmd2.CommandText = "Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = @sistema and contribuinte = @contribuinte and cddivida = @cddivida"
                cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd2.Parameters.Add("@contribuinte", SqlDbType.Float).Value = contribuinte
                cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd2.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                vcontador = cmd2.ExecuteScalar + 1
                conn.Close()


                Return vcontador
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the next debt code taken from the grid: the highest cddivida among ticked rows, plus
    ''' 1. With nothing ticked it returns 1. For example, ticked rows with codes 2 and 5 give 6.
    ''' Only the grid is read, not the database.
    ''' </summary>
    Public Function BuscaCdDivida()
        Dim cddivida As Integer = 0
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If row.Cells("cddivida").Value > cddivida Then
                    cddivida = row.Cells("cddivida").Value
                End If
            End If
        Next

        Return cddivida + 1
    End Function

    ''' <summary>
    ''' Creates the table that collects amounts per tax. A # table lives only in its SQL Server
    ''' session, so conn_temp must stay open across this call, InserirTributo and
    ''' GravaParcelamentoSeq. None of these methods opens it. Errors, such as the table already
    ''' existing, are swallowed.
    ''' </summary>
    Public Sub CriarTempTributos()
        Dim cmd As New SqlCommand("", conn_temp)
        Try

            cmd.CommandText = "create table #temp_tributos(tributo int,valor decimal(18,2),valorcorrigido decimal(18,2),correcao_parcelamento decimal(18,2),multa_parcelamento decimal(18,2),juros_parcelamento decimal(18,2),desconto_parcelamento decimal(18,2),honorario_parcelamento decimal(18,2))"
            cmd.Connection = conn_temp
            cmd.ExecuteNonQuery()


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Adds one tax's amounts into #temp_tributos. The first time a tributo code appears it inserts
    ''' a row; later calls add to every column of that row, so there is at most one row per tributo.
    ''' For example, tributo 10 sent with valor 50 and then 30 ends at 80. Errors show their message and
    ''' leave the totals unchanged.
    ''' </summary>
    Public Sub InserirTributo(tributo As Integer, valor As Decimal, valorcorrigido As Decimal, correcao_parcelamento As Decimal, multa_parcelamento As Decimal, juros_parcelamento As Decimal, desconto_parcelamento As Decimal, honorario_parcelamento As Decimal)
        Dim cmd As New SqlCommand("", conn_temp)
        Dim cmd2 As New SqlCommand("", conn_temp)
        Dim vcont As Integer = 0
        Try

            cmd2.CommandText = "Select count(*) from #temp_tributos where tributo = @tributo"
            cmd2.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            ' Runs on conn_temp as it stands, with no open call, so the connection must already be
            ' open.
            vcont = cmd2.ExecuteScalar


            If vcont = 0 Then
                cmd.CommandText = "insert into #temp_tributos(tributo,valor,valorcorrigido,correcao_parcelamento,multa_parcelamento,juros_parcelamento,desconto_parcelamento,honorario_parcelamento) values (@tributo,@valor,@valorcorrigido,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento,@desconto_parcelamento,@honorario_parcelamento)"
            Else
                cmd.CommandText = "update #temp_tributos set valor = valor + @valor,valorcorrigido = valorcorrigido + @valorcorrigido,correcao_parcelamento = correcao_parcelamento + @correcao_parcelamento,multa_parcelamento = multa_parcelamento + @multa_parcelamento,juros_parcelamento = juros_parcelamento + @juros_parcelamento,desconto_parcelamento = desconto_parcelamento + @desconto_parcelamento,honorario_parcelamento = honorario_parcelamento + @honorario_parcelamento where tributo = @tributo"
            End If

            ' The parameters are added after the SQL is chosen, because both statements use the
            ' same names.
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@valorcorrigido", SqlDbType.Decimal).Value = valorcorrigido
            cmd.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
            cmd.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
            cmd.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
            cmd.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
            cmd.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento

            cmd.Connection = conn_temp
            cmd.ExecuteNonQuery()


        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub


End Class
