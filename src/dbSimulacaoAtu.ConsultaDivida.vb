' Builds the debt simulation grid for one contribuinte and then fits the grid to a requested
' total. ConsultaDivida queries the financial installments and the summed agreement add-ons for
' each one. It computes correcao, multa and juros up to the payment date through objGeral. It
' writes one checked row per installment into FrmSimulacaoAtu.GridItens and ends by calling
' SomarValorGrid. NovoValor works on the selected rows of that same grid by column name: it scales
' correcao, multa and juros by a percentage, then re-totals and adjusts again until
' TxtValorCorrigido equals the requested value. It therefore needs ConsultaDivida to have filled
' the grid first.
Imports System.Data.SqlClient
Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Every string filter left empty is omitted from both the WHERE clause and the parameter list.
    ''' cadastro and cadastrofinal together form an inclusive range, and either one alone is an
    ''' exact match. ano and anofinal are independent lower and upper bounds. corrente set to True
    ''' keeps rows whose data_inscricao_divida is null; False keeps rows where it is filled.
    ''' </summary>
    Sub ConsultaDivida(ByVal contribuinte As Integer, ByVal sistema As String, ByVal cadastro As String, ByVal cadastrofinal As String, ByVal ano As String, ByVal anofinal As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal desconto As Decimal, ByVal corrente As Boolean)
        Dim Dias As Integer = 0
        Dim Correcao As Decimal = 0.0
        Dim ValSoco As Decimal = 0.0
        Dim ValCor As Decimal = 0.0
        Dim ValJur As Decimal = 0.0
        Dim Vencimento As Date
        Dim Valoriginal As Decimal = 0.0
        Dim ValoCancelado As Decimal = 0.0
        Dim Cancelamento As String = ""

        Dim ValDesconto As Decimal = 0.0
        Dim ValorDebDesconto As Decimal = 0.0
        Dim ValorDebCorrecao As Decimal = 0.0
        Dim ValorDebMulta As Decimal = 0.0
        Dim ValorDebJuros As Decimal = 0.0
        Dim ValCorPar As Decimal = 0.0
        Dim ValMulPar As Decimal = 0.0
        Dim ValJurPar As Decimal = 0.0
        Dim UtilizaIncentivos As Integer = 0

        ' A result of 0 for the payment year asks the user whether to go on. The default button is
        ' No, so pressing Enter aborts before any query runs.
        UtilizaIncentivos = objGeral.CadastroMultaJuros(Year(Pagamento))
        If UtilizaIncentivos = 0 Then
            If MsgBox("Cadastro de Multa e Juros não Encontrado para o Exercicio de Vencimento, deseja Continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Dim ChekListem As DataGridViewCheckBoxCell
        Dim Coluna1 As DataGridViewCell
        Dim Coluna2 As DataGridViewCell
        Dim Coluna3 As DataGridViewCell
        Dim Coluna4 As DataGridViewCell
        Dim Coluna5 As DataGridViewCell
        Dim Coluna6 As DataGridViewCell
        Dim Coluna7 As DataGridViewCell
        Dim Coluna8 As DataGridViewCell
        Dim Coluna9 As DataGridViewCell
        Dim Coluna10 As DataGridViewCell
        Dim Coluna11 As DataGridViewCell
        Dim Coluna12 As DataGridViewCell
        Dim Coluna13 As DataGridViewCell
        Dim Coluna14 As DataGridViewCell
        Dim Coluna15 As DataGridViewCell
        Dim Coluna16 As DataGridViewCell
        Dim Coluna17 As DataGridViewCell
        Dim Coluna18 As DataGridViewCell
        Dim Coluna19 As DataGridViewCell
        Dim Coluna20 As DataGridViewCell
        Dim Coluna21 As DataGridViewCell
        Dim Coluna22 As DataGridViewCell
        Dim Coluna23 As DataGridViewCell
        Dim Coluna24 As DataGridViewCell
        Dim ds As New DataSet
        ' Rows are restricted to parcela > 0 for the given contribuinte. The inner join to the seq
        ' table lets the SUMs give each installment its total agreement correcao, multa, juros and
        ' desconto. An installment with no matching seq row is dropped by the join.
        Dim SelectConsulta As String = "Select finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao," & _
                                                "sum(seq.correcao_parcelamento) as corre_parcto,sum(seq.multa_parcelamento) as multa_parcto,sum(seq.juros_parcelamento) as juros_parcto,sum(seq.desconto_parcelamento) as desconto from tb_cadastro_financeiro as finan inner join tb_cadastro_financeiro_seq as seq on finan.sistema=seq.sistema and finan.seqsistema=seq.seqsistema and finan.ano=seq.ano and finan.mes = seq.mes and finan.parcela=seq.parcela and finan.cddivida=seq.cddivida and finan.cdsubdivida=seq.cdsubdivida where finan.parcela > 0 and finan.contribuinte = @contribuinte"

        If corrente = False Then
            SelectConsulta &= " and not finan.data_inscricao_divida is null"
        Else
            SelectConsulta &= " and  finan.data_inscricao_divida is null"
        End If

        If sistema <> "" Then
            SelectConsulta &= " and finan.sistema = @sistema"
        End If

        ' When both bounds are filled, this block and the next produce a >= and <= pair. When only
        ' one is filled, the matching block falls back to equality on that value.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                SelectConsulta &= " and finan.seqsistema = @cadastro"
            Else
                SelectConsulta &= " and finan.seqsistema >= @cadastro"
            End If
        End If

        If cadastrofinal <> "" Then
            If cadastro = "" Then
                SelectConsulta &= " and finan.seqsistema = @cadastrofinal"
            Else
                SelectConsulta &= " and finan.seqsistema <= @cadastrofinal"
            End If
        End If

        If ano <> "" Then
            SelectConsulta &= " and finan.ano >= @ano"
        End If

        If anofinal <> "" Then
            SelectConsulta &= " and finan.ano <= @anofinal"
        End If

        If mes <> "" Then
            SelectConsulta &= " and finan.mes = @mes"
        End If

        If parcela <> "" Then
            SelectConsulta &= " and finan.parcela = @parcela"
        End If
        If coddivida <> "" Then
            SelectConsulta &= " and finan.cddivida = @coddivida"
        End If

        If codsubdivida <> "" Then
            SelectConsulta &= " and finan.cdsubdivida = @codsubdivida"
        End If

        ' The GROUP BY repeats every non-aggregated column of the select list, which SQL Server
        ' requires alongside the SUMs. Ordering by vencimento keeps each cadastro's installments
        ' in due-date order in the grid.
        SelectConsulta &= " GROUP BY finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao  order by finan.sistema,finan.seqsistema,finan.vencimento"

        Try
            Dim da As New SqlClient.SqlDataAdapter(SelectConsulta, conn)
            ' Parameters are added under exactly the same conditions as the clauses above, so
            ' every placeholder in the text gets a value. The string filters are converted to
            ' BigInt or Int by SqlClient when the command runs, so a non-numeric entry fails at
            ' Fill and ends in the Catch.
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If

            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If

            If cadastrofinal <> "" Then
                da.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            End If

            If ano <> "" Then
                da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If

            If anofinal <> "" Then
                da.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
            End If

            If mes <> "" Then
                da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela <> "" Then
                da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida <> "" Then
                da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            da.Fill(ds)

            ' The grid is cleared only after Fill has succeeded, so a failed query leaves the
            ' previous rows visible.
            FrmSimulacaoAtu.GridItens.Rows.Clear()
            For Each item As DataRow In ds.Tables(0).Rows
                ' DoEvents lets the form repaint and respond while many installments are
                ' processed.
                My.Application.DoEvents()
                ' ValDesconto is reset for each row because the firm-specific rule further down
                ' can set it to zero for a single row.
                ValDesconto = desconto
                Dim l As New Windows.Forms.DataGridViewRow
                If Not IsDBNull(item.Item("valor_cancelado")) Then
                    ValoCancelado = item.Item("valor_cancelado").ToString
                Else
                    ValoCancelado = 0.0
                End If

                If Not IsDBNull(item.Item("data_inscricao_divida")) Then
                    Cancelamento = item.Item("data_inscricao_divida").ToString
                Else
                    Cancelamento = ""
                End If

                ' The value used for every calculation is valor net of any cancelled amount. For
                ' example, 500.00 with 100.00 cancelled gives 400.00.
                Valoriginal = CDec(item.Item("valor").ToString)
                Valoriginal = Valoriginal - ValoCancelado
                Vencimento = CDate(item.Item("vencimento").ToString)

                ' These per-row values are zeroed so that an installment that is not overdue, or
                ' has no discount, does not inherit figures from the previous row.
                ValorDebDesconto = 0.0
                ValorDebCorrecao = 0.0
                ValorDebMulta = 0.0
                ValorDebJuros = 0.0
                If Not IsDBNull(item.Item("corre_parcto")) Then
                    ValCorPar = CDec(item.Item("corre_parcto").ToString)
                Else
                    ValCorPar = 0.0
                End If
                If Not IsDBNull(item.Item("multa_parcto")) Then
                    ValMulPar = CDec(item.Item("multa_parcto").ToString)
                Else
                    ValMulPar = 0.0
                End If
                If Not IsDBNull(item.Item("juros_parcto")) Then
                    ValJurPar = CDec(item.Item("juros_parcto").ToString)
                Else
                    ValJurPar = 0.0
                End If

                ' Only an installment paid after its due date accrues charges. ValSoco builds up
                ' the running total: net value plus correcao, then multa, then juros.
                If Pagamento > Vencimento Then
                    If chcorrecao = True Then
                        Correcao = objGeral.CalculaCorrecao(Vencimento, Pagamento, Valoriginal)
                        ValorDebCorrecao = Correcao
                        ValSoco = Valoriginal + Correcao
                    Else
                        ValSoco = Valoriginal
                    End If

                    Dias = DateDiff(DateInterval.Day, Vencimento, Pagamento)
                    '     Funcao que ira verificar se o ultimo dia util deve ser Sabado ou 2ª Feira(Efisco)
                    If Dias <= 2 Then
                        ' Weekday counts Sunday as 1 and Saturday as 7. An installment due
                        ' Saturday and paid Monday has 2 - 2 = 0 late days. One due Sunday and
                        ' paid Monday has 1 - 1 = 0. One due Saturday and paid Sunday gives -1,
                        ' which is clamped to 0.
                        Dim Weeks As Integer = Weekday(Vencimento)
                        If Weeks = 1 Then
                            Dias = Dias - 1
                        End If
                        If Weeks = 7 Then
                            Dias = Dias - 2
                        End If
                        If Dias < 0 Then
                            Dias = 0
                        End If
                    End If

                    If chmulta = True Then
                        ' The multa is calculated twice, once without the discount and once with
                        ' ValDesconto, and the difference is recorded as the discount given. For
                        ' example, 20.00 full and 15.00 discounted gives ValorDebDesconto 5.00,
                        ' while ValCor, the 15.00, is what enters the total.
                        ValorDebMulta = objGeral.CalculaMulta(Vencimento, Pagamento, ValSoco, Dias, Cancelamento, 0, Valoriginal)
                        ValCor = objGeral.CalculaMulta(Vencimento, Pagamento, ValSoco, Dias, Cancelamento, ValDesconto, Valoriginal)
                        If ValorDebMulta > ValCor Then
                            ValorDebDesconto = ValorDebMulta - ValCor
                        End If
                    Else
                        ValCor = 0.0
                    End If
                    ValSoco = ValSoco + ValCor
                    ' For WkCodFirma 62 with a positive desconto, a payment on or before a fixed
                    ' cutoff date gets no juros discount. The multa has already been calculated,
                    ' so only juros is affected.
                    If WkCodFirma = 62 And desconto > 0 Then
                        If Pagamento <= CDate("2015-10-31") Then
                            ValDesconto = 0
                        End If
                    End If

                    If chjuros = True Then
                        ' When WkAcumulaMulta starts with "1", juros is charged on ValSoco -
                        ' ValCor, which is the net value plus correcao without the multa, and the
                        ' juros discount is added to ValorDebDesconto. Otherwise juros is charged
                        ' on a base that includes the multa, and its discount is not added to
                        ' ValorDebDesconto.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            ValorDebJuros = objGeral.CalculaJuros(Vencimento, Pagamento, ValSoco - ValCor, Dias, Cancelamento, 0.0)
                            ValJur = objGeral.CalculaJuros(Vencimento, Pagamento, ValSoco - ValCor, Dias, Cancelamento, ValDesconto)
                            If ValorDebJuros > ValJur Then
                                ValorDebDesconto = ValorDebDesconto + (ValorDebJuros - ValJur)
                            End If
                        Else
                            ValorDebJuros = objGeral.CalculaJuros(Vencimento, Pagamento, ValSoco, Dias, Cancelamento, 0.0)
                            ValJur = objGeral.CalculaJuros(Vencimento, Pagamento, ValSoco, Dias, Cancelamento, ValDesconto)
                        End If
                    Else
                        ValJur = 0.0
                    End If
                    ValSoco = ValSoco + ValJur
                Else
                    ' The ValorDeb values were already zeroed for this row, so only the displayed
                    ' amounts need resetting here.
                    Dias = 0
                    Correcao = 0.0
                    ValCor = 0.0
                    ValJur = 0.0
                    ValSoco = Valoriginal
                End If

                ' When the agreements carry a positive desconto and VerificaCancelamentoDesconto
                ' returns "S" for this debt on the payment date, that summed desconto is added
                ' back into both juros and the total.
                If Not IsDBNull(item.Item("desconto")) Then
                    If item.Item("desconto") > 0 AndAlso objGeral.VerificaCancelamentoDesconto(item.Item("sistema"), item.Item("seqsistema"), item.Item("cddivida"), item.Item("cdsubdivida"), Pagamento) = "S" Then
                        ValJur = ValJur + item.Item("desconto")
                        ValSoco = ValSoco + item.Item("desconto")
                    End If
                End If

                ' Cells are added in the grid's column order: the selection check box, created
                ' checked, followed by 24 text cells. Adding, removing or reordering a cell must
                ' keep that order matching the grid's columns, because NovoValor reads those
                ' columns by name.
                ChekListem = New DataGridViewCheckBoxCell
                ChekListem.Value = True
                l.Cells.Add(ChekListem)

                Coluna1 = New DataGridViewTextBoxCell
                Coluna1.Value = item.Item("sistema").ToString
                l.Cells.Add(Coluna1)

                Coluna2 = New DataGridViewTextBoxCell
                Coluna2.Value = item.Item("seqsistema").ToString
                l.Cells.Add(Coluna2)

                Coluna3 = New DataGridViewTextBoxCell
                Coluna3.Value = item.Item("ano").ToString
                l.Cells.Add(Coluna3)

                Coluna4 = New DataGridViewTextBoxCell
                Coluna4.Value = item.Item("mes").ToString
                l.Cells.Add(Coluna4)

                Coluna5 = New DataGridViewTextBoxCell
                Coluna5.Value = item.Item("parcela").ToString
                l.Cells.Add(Coluna5)

                Coluna6 = New DataGridViewTextBoxCell
                Coluna6.Value = item.Item("cddivida").ToString
                l.Cells.Add(Coluna6)

                Coluna7 = New DataGridViewTextBoxCell
                Coluna7.Value = item.Item("cdsubdivida").ToString
                l.Cells.Add(Coluna7)

                Coluna8 = New DataGridViewTextBoxCell
                Coluna8.Value = Valoriginal
                l.Cells.Add(Coluna8)

                Coluna9 = New DataGridViewTextBoxCell
                Coluna9.Value = Correcao
                l.Cells.Add(Coluna9)

                Coluna10 = New DataGridViewTextBoxCell
                Coluna10.Value = ValCor
                l.Cells.Add(Coluna10)

                Coluna11 = New DataGridViewTextBoxCell
                Coluna11.Value = ValJur
                l.Cells.Add(Coluna11)

                Coluna12 = New DataGridViewTextBoxCell
                Coluna12.Value = ValSoco
                l.Cells.Add(Coluna12)

                Coluna13 = New DataGridViewTextBoxCell
                Coluna13.Value = item.Item("vencimento").ToString
                l.Cells.Add(Coluna13)

                Coluna14 = New DataGridViewTextBoxCell
                Coluna14.Value = item.Item("data_inscricao_divida").ToString
                l.Cells.Add(Coluna14)

                Coluna15 = New DataGridViewTextBoxCell
                Coluna15.Value = item.Item("ano_certidao").ToString
                l.Cells.Add(Coluna15)

                Coluna16 = New DataGridViewTextBoxCell
                Coluna16.Value = item.Item("numero_certidao").ToString
                l.Cells.Add(Coluna16)

                Coluna17 = New DataGridViewTextBoxCell
                ' This column is always written as zero here.
                Coluna17.Value = 0
                l.Cells.Add(Coluna17)

                Coluna18 = New DataGridViewTextBoxCell
                Coluna18.Value = ValorDebDesconto
                l.Cells.Add(Coluna18)

                Coluna19 = New DataGridViewTextBoxCell
                Coluna19.Value = ValorDebCorrecao
                l.Cells.Add(Coluna19)

                Coluna20 = New DataGridViewTextBoxCell
                Coluna20.Value = ValorDebMulta
                l.Cells.Add(Coluna20)

                Coluna21 = New DataGridViewTextBoxCell
                Coluna21.Value = ValorDebJuros
                l.Cells.Add(Coluna21)

                Coluna22 = New DataGridViewTextBoxCell
                Coluna22.Value = ValCorPar
                l.Cells.Add(Coluna22)

                Coluna23 = New DataGridViewTextBoxCell
                Coluna23.Value = ValMulPar
                l.Cells.Add(Coluna23)

                Coluna24 = New DataGridViewTextBoxCell
                Coluna24.Value = ValJurPar
                l.Cells.Add(Coluna24)

                FrmSimulacaoAtu.GridItens.Rows.Add(l)
                l = Nothing
            Next
            ' The grid is totalled once, after every row has been added.
            SomarValorGrid()
        Catch ex As Exception
            ' Any failure during the query or the row building is only shown as a message. Rows
            ' added before the failure stay in the grid, and SomarValorGrid is not called.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Spreads the drop from valoratual to novovalor over the selected grid rows. correjuromula is
    ''' the total of the add-ons to be scaled; when it is positive the drop is expressed as a
    ''' percentage of it, otherwise as a percentage of valororiginal.
    ''' </summary>
    Sub NovoValor(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)
        Dim DifValor As Decimal = 0.0
        Dim ValPorcent As Decimal = 0.0
        Dim ValorDado As Decimal = 0.0
        Dim ValCorRed As Decimal = 0.0
        Dim ValMulRed As Decimal = 0.0
        Dim ValJurRed As Decimal = 0.0

        DifValor = valoratual - novovalor
        If correjuromula > 0 Then
            ' Example: valoratual 1200, novovalor 1100 and correjuromula 200 give DifValor 100 and
            ' ValPorcent 50.00, so each positive add-on of a selected row is halved. With no
            ' add-ons and valororiginal 1000, the result is 10.00. A zero valororiginal with no
            ' positive correjuromula raises a division error, and nothing in this method catches
            ' it.
            ValPorcent = Math.Round(((DifValor * 100) / correjuromula), 2)
        Else
            ValPorcent = Math.Round(((DifValor * 100) / valororiginal), 2)
        End If
        Dim Listemns As Windows.Forms.DataGridViewRow
        For Each Listemns In FrmSimulacaoAtu.GridItens.Rows
            If Listemns.Cells("seleciona").Value = True Then
                ' With no add-ons, correcao is overwritten with a negative amount equal to
                ' ValPorcent percent of valor: valor 300 at 10.00 gives correcao -30.00. This test
                ' is for exactly zero, so a negative correjuromula takes the reduction branch
                ' below, using a percentage computed from valororiginal.
                If correjuromula = 0 Then
                    If CDec(Listemns.Cells("valor").Value) > 0 Then
                        Listemns.Cells("correcao").Value = Math.Round(Listemns.Cells("valor").Value / 100 * ValPorcent, 2) * (-1)
                    End If
                Else
                    ' Each positive component is reduced by its own share, rounded to cents. The
                    ' rounding leaves small residues that the reconciliation loop below removes.
                    If CDec(Listemns.Cells("correcao").Value) > 0 Then
                        Listemns.Cells("correcao").Value = Listemns.Cells("correcao").Value - Math.Round(Listemns.Cells("correcao").Value / 100 * ValPorcent, 2)
                    End If

                    If CDec(Listemns.Cells("multa").Value) > 0 Then
                        Listemns.Cells("multa").Value = Listemns.Cells("multa").Value - Math.Round(Listemns.Cells("multa").Value / 100 * ValPorcent, 2)
                    End If

                    If CDec(Listemns.Cells("juros").Value) > 0 Then
                        Listemns.Cells("juros").Value = Listemns.Cells("juros").Value - Math.Round(Listemns.Cells("juros").Value / 100 * ValPorcent, 2)
                    End If

                End If
                ' corrigido is always recomputed as the sum of valor, correcao, multa and juros,
                ' so the grid total reflects the new components.
                Listemns.Cells("corrigido").Value = CDec(Listemns.Cells("valor").Value) + CDec(Listemns.Cells("correcao").Value) + CDec(Listemns.Cells("multa").Value) + CDec(Listemns.Cells("juros").Value)
            End If
        Next
' Reconciliation loop: re-total the grid, compare the total with novovalor, absorb the difference
' in the selected rows, then jump back. It stops only when the re-totalled difference is zero.
NovaBaixa:
        SomarValorGrid()
        DifValor = 0.0
        ' The total is read from TxtValorCorrigido after SomarValorGrid has refreshed it. A
        ' positive DifValor means the grid is above the target, a negative one means it is below.
        DifValor = CDec(FrmSimulacaoAtu.TxtValorCorrigido.Text) - novovalor
        If DifValor <> 0 Then
            For Each Listemns In FrmSimulacaoAtu.GridItens.Rows
                If Listemns.Cells("seleciona").Value = True Then
                    If DifValor <> 0 Then
                        ' An excess is taken from correcao, then multa, then juros of each
                        ' selected row in grid order until it is used up. For example, DifValor
                        ' 0.02 against a first row whose correcao is 5.00 leaves correcao at 4.98
                        ' and DifValor at zero.
                        If DifValor > 0 Then
                            If DifValor <> 0 Then
                                If CDec(Listemns.Cells("correcao").Value) > 0 Then
                                    If CDec(Listemns.Cells("correcao").Value) >= DifValor Then
                                        Listemns.Cells("correcao").Value = CDec(Listemns.Cells("correcao").Value) - DifValor
                                        DifValor = 0
                                    Else
                                        DifValor = DifValor - Listemns.Cells("correcao").Value
                                        Listemns.Cells("correcao").Value = 0
                                    End If
                                End If
                            End If

                            If DifValor <> 0 Then
                                If CDec(Listemns.Cells("multa").Value) > 0 Then
                                    If CDec(Listemns.Cells("multa").Value) >= DifValor Then
                                        Listemns.Cells("multa").Value = CDec(Listemns.Cells("multa").Value) - DifValor
                                        DifValor = 0
                                    Else
                                        DifValor = DifValor - Listemns.Cells("multa").Value
                                        Listemns.Cells("multa").Value = 0
                                    End If
                                End If
                            End If

                            If DifValor <> 0 Then
                                If CDec(Listemns.Cells("juros").Value) > 0 Then
                                    If CDec(Listemns.Cells("juros").Value) >= DifValor Then
                                        Listemns.Cells("juros").Value = CDec(Listemns.Cells("juros").Value) - DifValor
                                        DifValor = 0
                                    Else
                                        DifValor = DifValor - Listemns.Cells("juros").Value
                                        Listemns.Cells("juros").Value = 0
                                    End If
                                End If
                            End If
                        Else
                            ' A shortfall is made positive and added in full to the correcao of
                            ' the first selected row, even when that correcao is negative.
                            DifValor = DifValor * (-1)
                            If DifValor <> 0 Then
                                Listemns.Cells("correcao").Value = CDec(Listemns.Cells("correcao").Value) + DifValor
                                DifValor = 0
                            End If
                        End If
                        ' corrigido is recomputed only for rows reached while some difference was
                        ' still left; rows after that point keep their values.
                        Listemns.Cells("corrigido").Value = CDec(Listemns.Cells("valor").Value) + CDec(Listemns.Cells("correcao").Value) + CDec(Listemns.Cells("multa").Value) + CDec(Listemns.Cells("juros").Value)
                    End If
                End If
            Next
            ' What no selected row could absorb is taken from the correcao of the first
            ' selected row, which may then go below zero.
            If DifValor > 0 Then
                For Each Listemns In FrmSimulacaoAtu.GridItens.Rows
                    If Listemns.Cells("seleciona").Value = True Then
                        If DifValor > 0 Then
                            Listemns.Cells("correcao").Value = CDec(Listemns.Cells("correcao").Value) - DifValor
                            Listemns.Cells("corrigido").Value = CDec(Listemns.Cells("valor").Value) + CDec(Listemns.Cells("correcao").Value) + CDec(Listemns.Cells("multa").Value) + CDec(Listemns.Cells("juros").Value)
                            DifValor = 0
                        End If
                    End If
                Next
            End If
            ' Jumping back re-totals the grid, so the changes made in this pass are checked
            ' against novovalor before the method returns.
            GoTo NovaBaixa
        End If
    End Sub

End Class
