Imports Arrecadacao.GlobalizationResources
Imports Microsoft.VisualBasic.FileIO
Imports Stimulsoft.Report
Imports System.Windows.Forms

Partial Public Class dbParcelamento

#Region "Novo Parcelamento"
    ''' <summary>
    ''' Counts active installment-rule rows (data_exclusao null) for the year that apply either to
    ''' the given person type or to everyone (pessoa null, 'T' or empty). The function returns "S"
    ''' when at least one row exists, and "" when there are none or when anything fails. Callers
    ''' therefore get the same answer for "no rules" and "query error".
    ''' </summary>
    Public Function VerificaParametros(exercicio As Integer, pessoa As String)
        Try
            Dim TotalRegistros As Integer
            Dim sql As New SqlClient.SqlCommand("", conn)
            sql.CommandText = ("Select count(*) from tb_parcelamento_parametros where data_exclusao is null and (pessoa = @pessoa or pessoa is null or pessoa='T' or pessoa = '') and exercicio = " & exercicio)

            ' The parameter is sized to one character, so only the first character of pessoa is
            ' sent for the comparison.
            sql.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa

            sql.Connection = conn

            ' The connection is opened only if it is closed, but it is always closed after the
            ' count. A connection that was already open when this method was called ends up
            ' closed.
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteScalar returns count(*) as an Object, which is converted to Integer here.
            TotalRegistros = sql.ExecuteScalar

            conn.Close()

            If TotalRegistros = 0 Then
                Return ""
            End If
            Return "S"

        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses the same "S"/"" protocol as VerificaParametros. The result is "S" only when
    ''' tb_parametros has a row for the year whose parcelamento_fatura_agua is exactly 'Sim'.
    ''' </summary>
    Public Function VerificaParametrosFaturaAgua(exercicio As Integer)
        Try
            Dim TotalRegistros As Integer
            Dim sql As New SqlClient.SqlCommand("", conn)
            sql.CommandText = ("Select count(*) from tb_parametros where exercicio = " & exercicio & " and parcelamento_fatura_agua = " & "'" & "Sim" & "'")
            sql.Connection = conn

            ' Follows the same open-if-closed pattern as VerificaParametros, and the connection is
            ' always left closed afterwards.
            If conn.State = ConnectionState.Closed Then conn.Open()
            TotalRegistros = sql.ExecuteScalar

            conn.Close()

            If TotalRegistros = 0 Then
                Return ""
            End If
            Return "S"

        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the contribuinte that owns a registration, or 0 when no row matches. For sistema 2
    ''' it reads tb_cadastro_iptu for the year held in WkExercicio. Every other sistema is resolved
    ''' through tb_cadastro_financeiro by sistema and seqsistema.
    ''' </summary>
    Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim TmpContribuinte As Integer = 0
        Dim TmpDS As New DataSet
        Dim RowDS As DataRow
        Dim x As SqlClient.SqlDataAdapter

        Dim obs As String = ""

        If sistema = 2 Then
            x = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            ' Because the year comes from WkExercicio and not from a parameter, sistema 2 lookups
            ' depend on the year currently set in the application.
            x.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            x.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            x = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            x.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            x.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        ' There is no Try here, so a database error reaches the caller instead of turning into 0
        ' as in the other methods.
        x.Fill(TmpDS)

        If TmpDS.Tables(0).Rows.Count > 0 Then
            RowDS = TmpDS.Tables(0).Rows(0)
            ' Only the first returned row is used. The query has no ORDER BY, so when several rows
            ' match, the one picked is whichever the server returns first.
            TmpContribuinte = RowDS("contribuinte").ToString
        End If

        Return TmpContribuinte
    End Function

    ''' <summary>
    ''' Rebuilds FrmParcelamento.GridItens with one row per unpaid installment of the contribuinte,
    ''' valued at the Pagamento date. Each text filter left blank ("") applies no filter.
    ''' chcorrecao, chmulta and chjuros switch correction, fine and interest on or off, and desconto
    ''' is the discount handed to the fine and interest calculations. When corrente is True only
    ''' debts not yet inscribed (data_inscricao_divida null) are listed; when False only inscribed
    ''' ones are. The grid totals are recomputed by SomarValorGrid at the end.
    ''' </summary>
    Sub ConsultaDivida(contribuinte As Integer, sistema As String, cadastro As String, cadastrofinal As String, ano As String, anofinal As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, desconto As Decimal, corrente As Boolean)
        Dim i As Integer
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim corrigido As Decimal = 0
        Dim vencimento As Date
        Dim mensal As Decimal = 0
        Dim datainscricao As String = ""
        Dim pago As Decimal = 0
        Dim correcao_acumulada As Decimal = 0
        Dim multa_acumulada As Decimal = 0

        Dim multa_ant As Decimal = 0
        Dim juros_ant As Decimal = 0
        Dim semdesconto As Decimal = 0

        Dim corre_parcto As Decimal = 0
        Dim multa_parcto As Decimal = 0
        Dim juros_parcto As Decimal = 0

        Dim exercicio_multa_juros As Integer = 0

        ' A result of 0 means no fine-and-interest registry was found for the payment year. The
        ' prompt's default button is No, so pressing Enter aborts, and only Yes lets the
        ' calculation go on.
        exercicio_multa_juros = objGeral.CadastroMultaJuros(Year(Pagamento))

        If exercicio_multa_juros = 0 Then
            If MsgBox("Cadastro de Multa e Juros não Encontrado para o Exercicio de Vencimento, deseja Continuar?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        'Contribuinte do Cadastro Consultado

        Dim ds As New DataSet

        ' Selects unpaid rows (pagamento null) with parcela above 0. The inner join to
        ' tb_cadastro_financeiro_seq means a debt with no seq row is not listed. The GROUP BY
        ' collapses its seq rows into sums of earlier agreement correction, fine, interest and
        ' discount. najuizamento comes through the process tables only when the debt's certidão
        ' matches a process whose data_extorno is null.
        Dim sql As String = "Select finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao,processo.najuizamento,sum(seq.correcao_parcelamento) as corre_parcto,sum(seq.multa_parcelamento) as multa_parcto,sum(seq.juros_parcelamento) as juros_parcto,sum(seq.desconto_parcelamento) as desconto from tb_cadastro_financeiro as finan inner join tb_cadastro_financeiro_seq as seq on finan.sistema=seq.sistema and finan.seqsistema=seq.seqsistema and finan.ano=seq.ano and finan.mes = seq.mes and finan.parcela=seq.parcela and finan.cddivida=seq.cddivida and finan.cdsubdivida=seq.cdsubdivida left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where finan.parcela > 0 and finan.pagamento is null  and finan.contribuinte = @contribuinte"

        If corrente = False Then
            sql += " and not finan.data_inscricao_divida is null"
        Else
            sql += " and  finan.data_inscricao_divida is null"
        End If


        If sistema <> "" Then
            sql += " and finan.sistema = @sistema"
        End If

        ' A seqsistema range is applied when both bounds are given. Cadastro "10" with
        ' cadastrofinal "20" keeps 10 through 20 inclusive. A lone bound is an exact match: "10"
        ' with "" keeps only seqsistema 10.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                sql += " and finan.seqsistema = @cadastro"
            Else
                sql += " and finan.seqsistema >= @cadastro"
            End If
        End If

        If cadastrofinal <> "" Then
            If cadastro = "" Then
                sql += " and finan.seqsistema = @cadastrofinal"
            Else
                sql += " and finan.seqsistema <= @cadastrofinal"
            End If
        End If

        ' Year bounds are open-ended. ano alone keeps that year and every later one, while mes and
        ' parcela are exact matches.
        If ano <> "" Then
            sql += " and finan.ano >= @ano"
        End If

        If anofinal <> "" Then
            sql += " and finan.ano <= @anofinal"
        End If

        If mes <> "" Then
            sql += " and finan.mes = @mes"
        End If

        If parcela <> "" Then
            sql += " and finan.parcela = @parcela"
        End If

        If coddivida <> "" Then
            sql += " and finan.cddivida = @coddivida"
        End If

        If codsubdivida <> "" Then
            sql += " and finan.cdsubdivida = @codsubdivida"
        End If

        ' Every non-aggregated column in the select must appear in this GROUP BY. The ordering
        ' groups the grid by registration and then by due date.
        sql += " GROUP BY finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao,processo.najuizamento  order by finan.sistema,finan.seqsistema,finan.vencimento"

        Try
            Dim x As New SqlClient.SqlDataAdapter(sql, conn)

            ' Each parameter is added under the same condition that appended its clause, so the
            ' text and the parameters stay in step. String values are converted to the declared
            ' SQL types only when Fill runs.
            x.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte

            If sistema <> "" Then
                x.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If

            If cadastro <> "" Then
                x.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If

            If cadastrofinal <> "" Then
                x.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            End If


            If ano <> "" Then
                x.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If

            If anofinal <> "" Then
                x.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
            End If

            If mes <> "" Then
                x.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela <> "" Then
                x.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida <> "" Then
                x.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida <> "" Then
                x.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            x.Fill(ds)

            ' The grid is cleared only after Fill succeeds. If the query throws, the previous rows
            ' stay on screen and the Catch shows the error message.
            FrmParcelamento.GridItens.Rows.Clear()

            For Each RowDS As DataRow In ds.Tables(0).Rows

                ' Lets the form repaint and react while a long list is being built row by row.
                My.Application.DoEvents()

                ' The discount is restored from the argument for every row, because the branch
                ' further down can set semdesconto to zero for one row.
                semdesconto = desconto

                Dim DataGridViewRow1 As New DataGridViewRow()

                ' The cancelled amount is taken off the installment value. For example, valor 100
                ' with valor_cancelado 30 gives mensal 70.
                If Not IsDBNull(RowDS("valor_cancelado")) Then
                    pago = CDec(RowDS("valor_cancelado").ToString)
                Else
                    pago = 0
                End If

                If Not IsDBNull(RowDS("data_inscricao_divida")) Then
                    datainscricao = RowDS("data_inscricao_divida").ToString
                Else
                    datainscricao = ""
                End If


                mensal = CDec(RowDS("valor").ToString)
                mensal = mensal - pago
                vencimento = CDate(RowDS("vencimento").ToString)

                ' These accumulators are reset for each row, so a row whose due date has not
                ' passed shows zero in them.
                multa_ant = 0
                juros_ant = 0
                multa_acumulada = 0
                correcao_acumulada = 0

                If Not IsDBNull(RowDS("corre_parcto")) Then
                    corre_parcto = CDec(RowDS("corre_parcto").ToString)
                Else
                    corre_parcto = 0
                End If

                If Not IsDBNull(RowDS("multa_parcto")) Then
                    multa_parcto = CDec(RowDS("multa_parcto").ToString)
                Else
                    multa_parcto = 0
                End If

                If Not IsDBNull(RowDS("juros_parcto")) Then
                    juros_parcto = CDec(RowDS("juros_parcto").ToString)
                Else
                    juros_parcto = 0
                End If

                ' Charges are added only when the payment date is after the due date. Otherwise
                ' the row shows mensal as its total, with no correction, fine or interest.
                If Pagamento > vencimento Then
                    If chcorrecao = True Then
                        ' The correction runs from the due date to the payment date on mensal. The
                        ' corrected value, not mensal, becomes the base for the fine.
                        correcao = objGeral.CalculaCorrecao(vencimento, Pagamento, mensal)
                        correcao_acumulada = correcao
                        corrigido = mensal + correcao
                    Else
                        corrigido = mensal
                    End If


                    ' i is the number of days late. When at most two days have passed, a due date
                    ' on Sunday (Weekday 1) loses one day and one on Saturday (Weekday 7) loses
                    ' two. For example, due Saturday and paid Monday gives 2 - 2 = 0.
                    i = DateDiff(DateInterval.Day, vencimento, Pagamento)

                    If i <= 2 Then
                        Select Case Weekday(vencimento)
                            Case 1
                                i -= 1
                            Case 7
                                i -= 2
                        End Select
                    End If

                    If chmulta = True Then
                        ' The fine is computed twice, once with no discount and once with
                        ' semdesconto. When the discount lowers it, the difference is kept as
                        ' multa_acumulada. For example, 10 without the discount and 6 with it
                        ' gives 4.
                        multa_ant = objGeral.CalculaMulta(vencimento, Pagamento, corrigido, i, datainscricao, 0, mensal)

                        multa = objGeral.CalculaMulta(vencimento, Pagamento, corrigido, i, datainscricao, semdesconto, mensal)

                        If multa_ant > multa Then
                            multa_acumulada = multa_ant - multa
                        End If
                    Else
                        multa = 0
                    End If
                    ' The fine is added before interest, so in the default branch interest is
                    ' charged on value plus correction plus fine.
                    corrigido += multa

                    ' For this WkCodFirma value, when a discount was given and the payment date is
                    ' on or before the date fixed here, interest is computed with no discount.
                    If WkCodFirma = 62 And desconto > 0 Then
                        If Pagamento <= CDate("2015-10-31") Then
                            semdesconto = 0
                        End If
                    End If

                    If chjuros = True Then

                        ' When WkAcumulaMulta starts with "1", interest is charged on the
                        ' corrected value without the fine. The interest the discount removes is
                        ' added to multa_acumulada: for example, 8 without the discount and 5 with
                        ' it adds 3. In the other branch the fine is part of the base and that
                        ' difference is not recorded.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            juros_ant = objGeral.CalculaJuros(vencimento, Pagamento, corrigido - multa, i, datainscricao, 0)
                            juros = objGeral.CalculaJuros(vencimento, Pagamento, corrigido - multa, i, datainscricao, semdesconto)
                            If juros_ant > juros Then
                                multa_acumulada += juros_ant - juros
                            End If
                        Else
                            juros_ant = objGeral.CalculaJuros(vencimento, Pagamento, corrigido, i, datainscricao, 0)
                            juros = objGeral.CalculaJuros(vencimento, Pagamento, corrigido, i, datainscricao, semdesconto)
                        End If
                    Else
                        juros = 0
                    End If

                    corrigido += juros
                Else
                    i = 0
                    correcao = 0
                    multa = 0
                    juros = 0
                    corrigido = mensal
                End If

                ' The summed discount from earlier agreements is added back to interest and to the
                ' total only when it is positive and VerificaCancelamentoDesconto answers "S" for
                ' this debt at the payment date.
                If Not IsDBNull(RowDS("desconto")) Then
                    If RowDS("desconto") > 0 Then
                        If objGeral.VerificaCancelamentoDesconto(RowDS("sistema"), RowDS("seqsistema"), RowDS("cddivida"), RowDS("cdsubdivida"), Pagamento) = "S" Then
                            juros += RowDS("desconto")
                            corrigido += RowDS("desconto")
                        End If
                    End If
                End If

                ' Cells are added in the grid's column order, so changing the order here or in the
                ' grid's columns misaligns every value. The check cell starts True, so every
                ' listed debt begins selected.
                Dim ColCheck As New DataGridViewCheckBoxCell()
                ColCheck.Value = True
                DataGridViewRow1.Cells.Add(ColCheck)

                Dim ColDS As New DataGridViewTextBoxCell()
                ColDS.Value = RowDS("sistema").ToString
                DataGridViewRow1.Cells.Add(ColDS)

                Dim ColSeq As New DataGridViewTextBoxCell()
                ColSeq.Value = RowDS("seqsistema").ToString
                DataGridViewRow1.Cells.Add(ColSeq)

                Dim ColAno As New DataGridViewTextBoxCell()
                ColAno.Value = RowDS("ano").ToString
                DataGridViewRow1.Cells.Add(ColAno)

                Dim ColMes As New DataGridViewTextBoxCell()
                ColMes.Value = RowDS("mes").ToString
                DataGridViewRow1.Cells.Add(ColMes)

                Dim ColParcela As New DataGridViewTextBoxCell()
                ColParcela.Value = RowDS("parcela").ToString
                DataGridViewRow1.Cells.Add(ColParcela)

                Dim ColDiv As New DataGridViewTextBoxCell()
                ColDiv.Value = RowDS("cddivida").ToString
                DataGridViewRow1.Cells.Add(ColDiv)

                Dim ColSubDiv As New DataGridViewTextBoxCell()
                ColSubDiv.Value = RowDS("cdsubdivida").ToString
                DataGridViewRow1.Cells.Add(ColSubDiv)

                Dim ColMensal As New DataGridViewTextBoxCell()
                ColMensal.Value = mensal
                DataGridViewRow1.Cells.Add(ColMensal)

                Dim ColCorrecao As New DataGridViewTextBoxCell()
                ColCorrecao.Value = correcao
                DataGridViewRow1.Cells.Add(ColCorrecao)

                Dim ColMulta As New DataGridViewTextBoxCell()
                ColMulta.Value = multa
                DataGridViewRow1.Cells.Add(ColMulta)

                Dim ColJuros As New DataGridViewTextBoxCell()
                ColJuros.Value = juros
                DataGridViewRow1.Cells.Add(ColJuros)

                Dim ColTotal As New DataGridViewTextBoxCell()
                ColTotal.Value = corrigido
                DataGridViewRow1.Cells.Add(ColTotal)

                Dim ColVenc As New DataGridViewTextBoxCell()
                ColVenc.Value = RowDS("vencimento").ToString
                DataGridViewRow1.Cells.Add(ColVenc)

                Dim ColAtivo As New DataGridViewTextBoxCell()
                ColAtivo.Value = RowDS("data_inscricao_divida").ToString
                DataGridViewRow1.Cells.Add(ColAtivo)

                Dim ColAnoCert As New DataGridViewTextBoxCell()
                ColAnoCert.Value = RowDS("ano_certidao").ToString
                DataGridViewRow1.Cells.Add(ColAnoCert)

                Dim ColNumCert As New DataGridViewTextBoxCell()
                ColNumCert.Value = RowDS("numero_certidao").ToString
                DataGridViewRow1.Cells.Add(ColNumCert)

                ' This method writes zero into the discount cell and the four SemMulta cells and
                ' never changes them later.
                Dim ColDesconto As New DataGridViewTextBoxCell()
                ColDesconto.Value = 0
                DataGridViewRow1.Cells.Add(ColDesconto)

                Dim ColMultaAcumulada As New DataGridViewTextBoxCell()
                ColMultaAcumulada.Value = multa_acumulada
                DataGridViewRow1.Cells.Add(ColMultaAcumulada)

                Dim ColCorreAcumulada As New DataGridViewTextBoxCell()
                ColCorreAcumulada.Value = correcao_acumulada
                DataGridViewRow1.Cells.Add(ColCorreAcumulada)

                ' Despite the cell names, these two cells hold multa_ant and juros_ant, the fine
                ' and interest computed with no discount.
                Dim ColMultaJurosParcto As New DataGridViewTextBoxCell()
                ColMultaJurosParcto.Value = multa_ant
                DataGridViewRow1.Cells.Add(ColMultaJurosParcto)

                Dim ColCorreJurosParcto As New DataGridViewTextBoxCell()
                ColCorreJurosParcto.Value = juros_ant
                DataGridViewRow1.Cells.Add(ColCorreJurosParcto)

                ' These three cells carry the correction, fine and interest summed from
                ' tb_cadastro_financeiro_seq for this debt.
                Dim ColCorreCorreParcto As New DataGridViewTextBoxCell()
                ColCorreCorreParcto.Value = corre_parcto
                DataGridViewRow1.Cells.Add(ColCorreCorreParcto)

                Dim ColMultaCorreParcto As New DataGridViewTextBoxCell()
                ColMultaCorreParcto.Value = multa_parcto
                DataGridViewRow1.Cells.Add(ColMultaCorreParcto)

                Dim ColJurosCorreParcto As New DataGridViewTextBoxCell()
                ColJurosCorreParcto.Value = juros_parcto
                DataGridViewRow1.Cells.Add(ColJurosCorreParcto)

                Dim ColSemMulta As New DataGridViewTextBoxCell()
                ColSemMulta.Value = 0
                DataGridViewRow1.Cells.Add(ColSemMulta)

                Dim ColJurosSemMulta As New DataGridViewTextBoxCell()
                ColJurosSemMulta.Value = 0
                DataGridViewRow1.Cells.Add(ColJurosSemMulta)

                Dim ColMultaSemMulta As New DataGridViewTextBoxCell()
                ColMultaSemMulta.Value = 0
                DataGridViewRow1.Cells.Add(ColMultaSemMulta)

                Dim ColCorrecSemMulta As New DataGridViewTextBoxCell()
                ColCorrecSemMulta.Value = 0
                DataGridViewRow1.Cells.Add(ColCorrecSemMulta)

                ' This cell is blank unless the debt's certidão matched a process whose
                ' data_extorno is null.
                Dim ColProcesso As New DataGridViewTextBoxCell()
                If Not IsDBNull(RowDS("najuizamento")) Then
                    ColProcesso.Value = RowDS("najuizamento").ToString
                Else
                    ColProcesso.Value = ""
                End If
                DataGridViewRow1.Cells.Add(ColProcesso)

                FrmParcelamento.GridItens.Rows.Add(DataGridViewRow1)

                DataGridViewRow1 = Nothing
            Next

            ' Totals are recomputed only after every row has been added. It is not reached if
            ' anything in the loop throws.
            SomarValorGrid()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Counts the distinct contribuintes with unpaid debts, using the same optional filters and the
    ''' same range rules as ConsultaDivida. Unlike ConsultaDivida, it has no parcela above 0
    ''' condition and no inscribed or not-inscribed condition. The result is 0 when no debtor
    ''' matches or the query fails.
    ''' </summary>
    Function ContarDevedores(contribuinte As Integer, sistema As String, cadastro As String, cadastrofinal As String, ano As String, anofinal As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Pagamento As Date)
        Dim TmpTotalDevedores As Integer = 0

        Dim ds As New DataSet

        Dim sql As String = "Select count(distinct contribuinte) from tb_cadastro_financeiro where pagamento is null "

        If sistema <> "" Then
            sql += " and sistema = @sistema"
        End If

        ' With both bounds given this is an inclusive range; with only one, it is an exact
        ' seqsistema match.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                sql += " and seqsistema = @cadastro"
            Else
                sql += " and seqsistema >= @cadastro"
            End If
        End If

        If cadastrofinal <> "" Then
            If cadastro = "" Then
                sql += " and seqsistema = @cadastrofinal"
            Else
                sql += " and seqsistema <= @cadastrofinal"
            End If
        End If

        If ano <> "" Then
            sql += " and ano >= @ano"
        End If

        If anofinal <> "" Then
            sql += " and ano <= @anofinal"
        End If

        If mes <> "" Then
            sql += " and mes = @mes"
        End If

        If parcela <> "" Then
            sql += " and parcela = @parcela"
        End If

        If coddivida <> "" Then
            sql += " and cddivida = @coddivida"
        End If

        If codsubdivida <> "" Then
            sql += " and cdsubdivida = @codsubdivida"
        End If

        Try
            Dim x As New SqlClient.SqlDataAdapter(sql, conn)

            ' Parameters are added under the same conditions as their clauses and converted to the
            ' declared SQL types when Fill runs.
            If sistema <> "" Then
                x.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If

            If cadastro <> "" Then
                x.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If

            If cadastrofinal <> "" Then
                x.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            End If


            If ano <> "" Then
                x.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If

            If anofinal <> "" Then
                x.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
            End If

            If mes <> "" Then
                x.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela <> "" Then
                x.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida <> "" Then
                x.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida <> "" Then
                x.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            x.Fill(ds)

            ' count(distinct) yields a single row, so the loop reads that one value.
            For Each RowDS As DataRow In ds.Tables(0).Rows

                TmpTotalDevedores = RowDS(0).ToString

            Next

            Return TmpTotalDevedores

        Catch ex As Exception
            ' An error gives the same 0 as "no debtors".
            Return 0
        End Try

    End Function

#End Region


End Class
