Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Data.OleDb


Partial Public Class dbParcelamento

    ''' <summary>
    ''' Reads every tax in #temp_tributos and either records a one-installment debt through objGeral
    ''' or adds each tax's share of every installment into GridSimulacao, so each grid row ends up
    ''' as the sum over all taxes for that installment number. It depends on WkJuros_Parcelamento
    ''' and WkJuros_Parc_Parcela, which CalculaParametros loads, so that should run first. Returns
    ''' "" when it finishes and "Erro" when anything throws.
    ''' </summary>
    Public Function SimularSeq(ByVal Sistema As Integer, ByVal SeqSistema As Double, ByVal Vencimento As Date, ByVal ParcCdDivida As Integer, ByVal ParcCdSubDivida As Integer, ByVal QtdParcela As Integer, ByVal honorario As Decimal)

        Dim wParc As String
        Dim parc_principal As Decimal = 0
        Dim parc_juros As Decimal = 0
        Dim parc_corrigido As Decimal = 0
        Dim parc_magro As Decimal
        Dim parc_indice As Integer
        Dim wjurexp As Decimal
        Dim wjurpar As Decimal
        Dim wvlr_entrada As Decimal
        Dim cellParcela As DataGridViewCell
        Dim cellValor As DataGridViewCell

        ' The loop adds into existing p_valor cells, so without this clear a second simulation
        ' would pile its totals onto the previous one.
        FrmParcelamento.GridSimulacao.Rows.Clear()

        Try
            Dim sqlTributo_cmd As DataSet = New DataSet
            ' A # table is a SQL Server local temporary table, visible only to the session that
            ' created it, so this query must go through that same connection, conn_temp.
            Dim daTributo As New SqlClient.SqlDataAdapter("Select * from #temp_tributos order by tributo", conn_temp)

            daTributo.Fill(sqlTributo_cmd)
            For Each rowTrib As DataRow In sqlTributo_cmd.Tables(0).Rows
                ' Interest working values are reset per tax so one tax's surcharge never carries
                ' into the next.
                parc_indice = 0
                wjurexp = 0
                wjurpar = 0
                parc_principal = 0
                parc_corrigido = 0
                parc_magro = 0

                If QtdParcela = 1 Then

                    ' With a single installment, interest is added only when the rule starts
                    ' interest at installment 1.
                    If WkJuros_Parcelamento > 0 And WkJuros_Parc_Parcela = 1 Then
                        '***************************** Juros para a primeira parcela ******************************************

                        ' ALTERADO EM JULHO
                        wjurexp = WkJuros_Parcelamento * 1
                        wjurpar = rowTrib("valorcorrigido")
                        ' Example: valorcorrigido 1000 at a 1% rate gives 1000 * 1 / 100 + 1000 =
                        ' 1010.00, so parc_magro is 10.00.
                        parc_corrigido = Math.Round(((wjurpar * wjurexp) / 100) + wjurpar, 2)
                        parc_magro = parc_corrigido - wjurpar


                    End If


                    ' The interest surcharge is added both to the principal and to the interest
                    ' column, so the recorded installment total and its interest part both include
                    ' it.
                    parc_principal = rowTrib("valorcorrigido") + parc_magro

                    parc_juros = rowTrib("juros_parcelamento") + parc_magro

                    ' Records installment 1 in the year and month of Vencimento; the value
                    ' returned is kept only as a string and not examined.
                    wParc = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Vencimento), Month(Vencimento), 1, ParcCdDivida, ParcCdSubDivida, rowTrib("tributo").ToString, parc_principal, Vencimento, rowTrib("correcao_parcelamento").ToString, rowTrib("multa_parcelamento").ToString, parc_juros, rowTrib("desconto_parcelamento"), CDec(rowTrib("honorario_parcelamento")))


                Else


                    Dim ValorArray = New ArrayList

                    Dim contador As Integer

                    Dim parc_principal_00 As Decimal = 0
                    Dim parc_principal_10 As Decimal = 0

                    Dim parc_correcao_00 As Decimal = 0
                    Dim parc_correcao_10 As Decimal = 0

                    Dim parc_multa_00 As Decimal = 0
                    Dim parc_multa_10 As Decimal = 0

                    Dim parc_juros_00 As Decimal = 0
                    Dim parc_juros_10 As Decimal = 0
                    Dim venct_parc As Date = Vencimento

                    ' Index 0 of the returned list is used as the first installment's share and
                    ' index 1 as the share of every later installment.
                    ValorArray = objGeral.ValorParcelas(CDec(rowTrib("valorcorrigido").ToString), QtdParcela, 0)

                    parc_principal_00 = CDec(ValorArray(0))
                    parc_principal_10 = CDec(ValorArray(1))

                    ValorArray = objGeral.ValorParcelas(CDec(rowTrib("correcao_parcelamento").ToString), QtdParcela, 0)

                    parc_correcao_00 = CDec(ValorArray(0))
                    parc_correcao_10 = CDec(ValorArray(1))

                    ValorArray = objGeral.ValorParcelas(CDec(rowTrib("multa_parcelamento").ToString), QtdParcela, 0)

                    parc_multa_00 = CDec(ValorArray(0))
                    parc_multa_10 = CDec(ValorArray(1))


                    ValorArray = objGeral.ValorParcelas(CDec(rowTrib("juros_parcelamento").ToString), QtdParcela, 0)

                    parc_juros_00 = CDec(ValorArray(0))
                    parc_juros_10 = CDec(ValorArray(1))


                    ' The first tax creates rows 1..QtdParcela; every later tax finds the row at
                    ' the same index and adds its own share to p_valor.
                    For contador = 1 To QtdParcela

                        Dim row1 As New DataGridViewRow

                        parc_indice = 0
                        wjurexp = 0
                        wjurpar = 0
                        parc_principal = 0
                        parc_corrigido = 0
                        parc_magro = 0

                        Dim nregistro As Decimal = 0
                        Dim temparc As Integer = 0
                        If FrmParcelamento.GridSimulacao.Rows.Count >= contador Then
                            temparc = FrmParcelamento.GridSimulacao.Rows(contador - 1).Cells("n_parcela").Value
                            nregistro = FrmParcelamento.GridSimulacao.Rows(contador - 1).Cells("p_valor").Value
                        End If

                        ' The first installment uses the _00 share, and all others use the _10
                        ' share.
                        If contador = 1 Then

                            If WkJuros_Parcelamento > 0 And contador >= WkJuros_Parc_Parcela Then
                                '***************************** Juros para a primeira parcela ******************************************

                                parc_indice = contador - WkJuros_Parc_Parcela

                                ' parc_indice is 1 - WkJuros_Parc_Parcela here, so the rate is
                                ' multiplied by WkJuros_Parc_Parcela itself; with parc_moratorio 1
                                ' and a 1% rate the first installment gets 1%.
                                wjurexp = WkJuros_Parcelamento * ((contador - parc_indice))
                                wjurpar = parc_principal_00
                                parc_corrigido = Math.Round(((wjurpar * wjurexp) / 100) + wjurpar, 2)
                                parc_magro = parc_corrigido - wjurpar

                            End If


                            ' Cells are added by position, so the grid's first two columns must be
                            ' n_parcela and p_valor, which the code later reads by name.
                            cellParcela = New DataGridViewTextBoxCell
                            cellParcela.Value = contador
                            row1.Cells.Add(cellParcela)
                            cellValor = New DataGridViewTextBoxCell
                            ' The new cell starts empty, so its value is just the first share plus
                            ' its interest.
                            cellValor.Value = cellValor.Value + parc_principal_00 + parc_magro
                            row1.Cells.Add(cellValor)
                            ' An existing row means an earlier tax already created this
                            ' installment, so the share is added to its total instead of adding a
                            ' duplicate row.
                            If FrmParcelamento.GridSimulacao.Rows.Count >= contador Then
                                temparc = FrmParcelamento.GridSimulacao.Rows(contador - 1).Cells("n_parcela").Value
                                nregistro = FrmParcelamento.GridSimulacao.Rows(contador - 1).Cells("p_valor").Value

                                FrmParcelamento.GridSimulacao.Rows(contador - 1).Cells("p_valor").Value = nregistro + parc_principal_00 + parc_magro
                            Else
                                FrmParcelamento.GridSimulacao.Rows.Add(row1)
                            End If
                            row1 = Nothing
                        Else
                            ' Later installments get interest only from installment
                            ' WkJuros_Parc_Parcela onward, and the rate grows by one step per
                            ' installment.
                            If WkJuros_Parcelamento > 0 And contador >= WkJuros_Parc_Parcela Then

                                parc_indice = contador - WkJuros_Parc_Parcela
                                parc_indice = parc_indice + 1

                                ' Example: a 1% rate starting at installment 2 gives 1% on
                                ' installment 2, 2% on installment 3 and 3% on installment 4; a
                                ' 200.00 share at 3% becomes 206.00 with parc_magro 6.00.
                                wjurexp = WkJuros_Parcelamento * parc_indice
                                wjurpar = parc_principal_10
                                parc_corrigido = Math.Round(((wjurpar * wjurexp) / 100) + wjurpar, 2)
                                parc_magro = parc_corrigido - wjurpar

                            End If


                            cellParcela = New DataGridViewTextBoxCell
                            cellParcela.Value = contador
                            row1.Cells.Add(cellParcela)
                            cellValor = New DataGridViewTextBoxCell
                            cellValor.Value = cellValor.Value + parc_principal_10 + parc_magro
                            row1.Cells.Add(cellValor)
                            If FrmParcelamento.GridSimulacao.Rows.Count >= contador Then
                                temparc = FrmParcelamento.GridSimulacao.Rows(contador - 1).Cells("n_parcela").Value
                                nregistro = FrmParcelamento.GridSimulacao.Rows(contador - 1).Cells("p_valor").Value
                                FrmParcelamento.GridSimulacao.Rows(contador - 1).Cells("p_valor").Value = nregistro + parc_principal_10 + parc_magro
                            Else
                                FrmParcelamento.GridSimulacao.Rows.Add(row1)
                            End If


                            row1 = Nothing


                        End If

                        venct_parc = Vencimento.AddMonths(contador)

                    Next


                End If

            Next

            ' A down payment applies only to multi-installment plans and when the box differs from
            ' the literal "0,00". Any other text, including an empty box, goes through to the
            ' conversion below, and a failed conversion ends in "Erro".
            If FrmParcelamento.TxtVlrEntrada.Text <> "0,00" And QtdParcela > 1 Then
                wvlr_entrada = FrmParcelamento.TxtVlrEntrada.Text
                ' If #temp_tributos had no rows, the grid is empty, Rows(0) throws and the method
                ' returns "Erro".
                Dim valor_primeira As Decimal = CDec(FrmParcelamento.GridSimulacao.Rows(0).Cells("p_valor").Value)
                If wvlr_entrada <> valor_primeira Then
                    If wvlr_entrada > valor_primeira Then
                        ' Both branches set the first installment to the down payment and subtract
                        ' the same difference from the last row, keeping the plan total unchanged.
                        ' Example: a payment of 300 against 250 lowers the last row by 50, and a
                        ' payment of 200 raises it by 50.
                        wdiferencagrid = wvlr_entrada - valor_primeira
                        FrmParcelamento.GridSimulacao.Rows(0).Cells("p_valor").Value = wvlr_entrada
                        ' The grid was cleared and then filled with exactly QtdParcela rows, so
                        ' QtdParcela - 1 is the last installment.
                        FrmParcelamento.GridSimulacao.Rows(QtdParcela - 1).Cells("p_valor").Value += (wdiferencagrid * -1)
                    Else
                        wdiferencagrid = wvlr_entrada - valor_primeira
                        FrmParcelamento.GridSimulacao.Rows(0).Cells("p_valor").Value = wvlr_entrada
                        FrmParcelamento.GridSimulacao.Rows(QtdParcela - 1).Cells("p_valor").Value += (wdiferencagrid * -1)
                    End If

                End If
            End If


            Return ""

        Catch ex As Exception
            Return ("Erro")

        End Try

    End Function

    ''' <summary>
    ''' Returns "S" when any selected row of GridItens has a numero_certidao other than "0" or
    ''' empty, and "" otherwise or when a cell comparison throws.
    ''' </summary>
    Public Function VerificaCertidao()
        Dim wflaguma As String = ""
        Dim ncertidao As String = ""
        Dim qtd_parc As String = ""
        Try

            For Each Row As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If Row.Cells("seleciona").Value = True Then

                    If (Row.Cells("numero_certidao").Value <> "0" And Row.Cells("numero_certidao").Value <> "") Then
                        If wflaguma = "" Then
                            wflaguma = "S"
                        End If


                    End If


                End If
            Next
            Return wflaguma

        Catch ex As Exception
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Collects, from the selected rows, the first usable certificate number, certificate year and
    ''' ajuizamento value. Each is taken independently, so the three can come from different rows.
    ''' Returns an ArrayList of exactly three items in that order, or the string "" if an exception
    ''' occurs.
    ''' </summary>
    Public Function BuscaNCertidao()
        Dim wflaguma As String = ""
        Dim anocertidao As String = ""
        Dim ajuizamento As String = ""
        Dim Array_Certidao As New ArrayList

        Try

            For Each Row As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If Row.Cells("seleciona").Value = True Then
                    If (Row.Cells("numero_certidao").Value <> "0" And Row.Cells("numero_certidao").Value <> "") Then
                        If wflaguma = "" Then
                            wflaguma = Row.Cells("numero_certidao").Value
                        End If
                    End If

                    If (Row.Cells("ano_certidao").Value <> "0" And Row.Cells("ano_certidao").Value <> "") Then
                        If anocertidao = "" Then
                            anocertidao = Row.Cells("ano_certidao").Value
                        End If
                    End If

                    If (Row.Cells("ajuizamento").Value <> "0" And Row.Cells("ajuizamento").Value <> "") Then
                        If ajuizamento = "" Then
                            ajuizamento = Row.Cells("ajuizamento").Value
                        End If
                    End If

                End If
            Next


            ' Found values are added as the cell's own value, and missing ones as the Integer 0,
            ' so callers see mixed element types.
            If wflaguma <> "" Then

                Array_Certidao.Add(wflaguma)
            Else

                Array_Certidao.Add(0)
            End If

            If anocertidao <> "" Then

                Array_Certidao.Add(anocertidao)
            Else

                Array_Certidao.Add(0)
            End If


            If ajuizamento <> "" Then

                Array_Certidao.Add(ajuizamento)
            Else

                Array_Certidao.Add(0)
            End If


            Return Array_Certidao

        Catch ex As Exception
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Sets every row's seleciona cell to opcao and then calls SomarValorGrid, so whatever it
    ''' recomputes reflects the new selection.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)

        For Each Row As DataGridViewRow In FrmParcelamento.GridItens.Rows

            If opcao = True Then
                Row.Cells("seleciona").Value = True
            Else
                Row.Cells("seleciona").Value = False
            End If

        Next

        SomarValorGrid()


    End Sub

    ''' <summary>
    ''' Returns "S" when at least one active parameter row (data_exclusao null) exists for this
    ''' system with a data_limite on or after the due date. Returns "N" when none exists or when the
    ''' query fails.
    ''' </summary>
    Public Function VerSistemaParametro(ByVal sistema As Integer, ByVal vencimento As Date)

        Try
            Dim wflaguma As String = ""
            Dim sqlCmd As New SqlCommand("", conn)
            sqlCmd.CommandText = "Select count(*) from tb_parcelamento_parametros where data_exclusao is null and sistema=@sistema and data_limite >= @vencimento"
            sqlCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlCmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento


            sqlCmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteScalar returns an Object holding the count, so this comparison is late-bound.
            If sqlCmd.ExecuteScalar > 0 Then
                wflaguma = "S"
            Else
                wflaguma = "N"
            End If
            conn.Close()

            Return wflaguma

        Catch ex As Exception
            Return "N"

        End Try

    End Function

    ''' <summary>
    ''' Picks the parameter rule for the current exercicio (WkExercicio) that covers the due date,
    ''' the installment count and the person type. It writes the discounts and limit to the form and
    ''' loads the moratorium interest globals that SimularSeq reads. When no rule matches, it warns
    ''' the user and steps TxtQtdParcela down by one.
    ''' </summary>
    Public Sub CalculaParametros(ByVal qtd_parcela As Integer, ByVal vencimento As Date, ByVal sistema As String, ByVal pessoa As String)

        Dim multa_p As Decimal = 0
        Dim juro_p As Decimal = 0
        Dim correcao_p As Decimal = 0
        Dim corrente As String = ""
        Dim veioparcelamento As String = ""
        Dim valor_meta As Decimal = 0
        Dim sql As String = ""
        Dim wsistema As String = "N"

        ' max_parcela acts as the lower bound and parcela_final as the upper bound of the accepted
        ' count. Example: max_parcela 1 and parcela_final 12 accept 1 to 12 installments. Rows for
        ' "T", empty or null pessoa apply to everyone.
        sql = "SELECT top 1 * from tb_parcelamento_parametros where data_exclusao is null and exercicio=@exercicio and data_limite >= @vencimento and max_parcela <= @parcela and parcela_final >=@parcela and (pessoa = @pessoa or pessoa is null or pessoa='T' or pessoa = '')"

        If sistema <> "" Then
            ' sistema is converted to Integer for this call, so a non-numeric value throws here,
            ' outside VerSistemaParametro's own Try.
            wsistema = VerSistemaParametro(sistema, vencimento)
        End If

        ' VerSistemaParametro ignores exercicio, installment count and pessoa. A system with any
        ' live rule is therefore restricted to its own rows and never falls back to the rules with
        ' a null sistema.
        If wsistema = "S" Then
            sql = sql & " and sistema = @sistema"
        Else
            sql = sql & " and sistema is null"
        End If
        ' With top 1, ordering by data_limite picks the rule whose deadline is nearest to the due
        ' date.
        sql = sql & " order by data_limite"

        Dim sqlCmd As New DataSet
        Dim dad As New SqlClient.SqlDataAdapter(sql, conn)
        dad.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        dad.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        dad.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        dad.SelectCommand.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa
        If wsistema = "S" Then
            dad.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        dad.Fill(sqlCmd)

        If sqlCmd.Tables(0).Rows.Count > 0 Then

            With sqlCmd.Tables(0).Rows(0)

                ' Null discount columns leave the percentage at 0.
                If Not IsDBNull(.Item("desc_correcao")) Then
                    correcao_p = CDec(.Item("desc_correcao").ToString)
                End If
                If Not IsDBNull(.Item("desc_multa")) Then
                    multa_p = CDec(.Item("desc_multa").ToString)
                End If
                If Not IsDBNull(.Item("desc_juros")) Then
                    juro_p = CDec(.Item("desc_juros").ToString)
                    FrmParcelamento.TxtDesconto.Text = CStr(juro_p)
                Else
                    FrmParcelamento.TxtDesconto.Text = "0,00"
                End If

                If Not IsDBNull(.Item("corrente")) Then
                    corrente = .Item("corrente").ToString
                End If

                If Not IsDBNull(.Item("parcelamento")) Then
                    veioparcelamento = .Item("parcelamento").ToString
                End If

                If Not IsDBNull(.Item("valor_limite")) Then
                    valor_meta = CDec(.Item("valor_limite").ToString)
                End If

                ' A null parc_moratorio means interest starts at installment 1. When
                ' juros_moratorio is null the rate becomes 0 and WkJuros_Parc_Parcela keeps its
                ' old value, which SimularSeq ignores because it requires a rate above 0.
                If Not IsDBNull(.Item("juros_moratorio")) Then
                    WkJuros_Parcelamento = CDec(.Item("juros_moratorio").ToString)

                    If Not IsDBNull(.Item("parc_moratorio")) Then

                        WkJuros_Parc_Parcela = CInt(.Item("parc_moratorio"))
                    Else

                        WkJuros_Parc_Parcela = 1
                    End If
                Else
                    WkJuros_Parcelamento = 0
                End If

                If Not IsDBNull(.Item("lei")) Then
                    wlei = .Item("lei").ToString
                Else
                    wlei = ""
                End If


            End With


            FrmParcelamento.TxtValorLimite.Text = CStr(valor_meta)
            ' Passes the three discount percentages and the corrente and parcelamento values of
            ' the chosen rule to GerarDesconto.
            GerarDesconto(correcao_p, multa_p, juro_p, corrente, veioparcelamento)

        Else
            MsgBox("Numero de Parcela Inválida para este vencimento!")
            ' The count is lowered by one but never below 1.
            If FrmParcelamento.TxtQtdParcela.Value > 1 Then
                FrmParcelamento.TxtQtdParcela.Value = FrmParcelamento.TxtQtdParcela.Value - 1
            End If
            FrmParcelamento.TxtValorLimite.Text = 0

        End If

    End Sub


End Class
