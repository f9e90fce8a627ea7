Imports Arrecadacao.Auxiliar.Global
Imports Arrecadacao.GeralCls
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Partial Public Class dbParcelamento

    ''' <summary>
    ''' Writes one financial entry per installment for every tax total in #temp_tributos, with all
    ''' of them under the same debt and sub-debt numbers. Returns an empty string when every write
    ''' has been issued, or "Erro" after showing the exception message; installments written before
    ''' a failure are not undone here.
    ''' </summary>
    Public Function GravaParcelamentoSeq(Sistema As Integer, SeqSistema As Double, Vencimento As Date,
                                         ParcCdDivida As Integer, ParcCdSubDivida As Integer, QtdParcela As Integer, vencimento_unico As Boolean)
        Try
            Dim wret, wvencimento As String
            Dim wvalor, wvalor_parc, wvalor_otmp, wcorrecao_parcelamento, wmulta_parcelamento, wjuros_parcelamento, wdesconto_parcelamento, whonorario_parcelamento, wvalor_parc1, wvalor_parcN As Decimal
            Dim wdesconto, wcorrecao_parcelamento_parc1, wcorrecao_parcelamento_parcN, wmulta_parcelamento_parc1, wmulta_parcelamento_parcN, wjuros_parcelamento_parc1, wjuros_parcelamento_parcN, wdesconto_parcelamento_parc1, wdesconto_parcelamento_parcN, whonorario_parcelamento_parc1, whonorario_parcelamento_parcN As Decimal
            wvalor = 0
            wcorrecao_parcelamento = 0
            wmulta_parcelamento = 0
            wjuros_parcelamento = 0
            wdesconto_parcelamento = 0
            whonorario_parcelamento = 0
            Dim whprlmtsb As Integer = 0
            Dim wjlmtsbc, wtaxa_juros, wvalor_base, wvalor_com_juros As Decimal
            wjlmtsbc = 0
            wtaxa_juros = 0
            wvalor_base = 0
            wvalor_com_juros = 0
            ' Declared once per call, not per tax, so it tracks the rounding difference across all
            ' taxes: empty means not yet applied, "S" means added to an installment 1, "C" means
            ' subtracted from a last installment.
            Dim wdiferenca_parcela_1_reparcela As String = ""


            Dim dsTributos As New DataSet

            ' Works on the conn_temp session, so CriarTempTributos and InserirTributo must already
            ' have filled the temporary table there; ordering by tributo means the lowest tax code
            ' gets the rounding difference.
            Dim daTributos As New SqlDataAdapter("Select * from #temp_tributos order by tributo", conn_temp)
            daTributos.Fill(dsTributos)
            For Each dr As DataRow In dsTributos.Tables(0).Rows

                ' Resets the interest work values so no amount carries over from the previous tax.
                whprlmtsb = 0
                wjlmtsbc = 0
                wtaxa_juros = 0
                wvalor_base = 0
                wvalor_com_juros = 0
                wvalor_otmp = 0


                ' A single installment takes the whole corrected value, and the rounding
                ' difference is never applied on this path.
                If QtdParcela = 1 Then

                    ' Interest applies here only when WkJuros_Parc_Parcela is exactly 1, and then
                    ' at one month's rate, e.g. 200.00 at 2 gives round(4.00 + 200.00, 2) =
                    ' 204.00, so 4.00 extra.
                    If WkJuros_Parcelamento > 0 And WkJuros_Parc_Parcela = 1 Then
                        wtaxa_juros = WkJuros_Parcelamento * 1
                        wvalor_base = dr("valorcorrigido")
                        wvalor_com_juros = Math.Round((wvalor_base * wtaxa_juros / 100) + wvalor_base, 2)
                        wvalor_otmp = wvalor_com_juros - wvalor_base
                    End If

                    wvalor = dr("valorcorrigido") + wvalor_otmp
                    ' The added interest goes into both the total value and the
                    ' installment-interest component, so the components still add up to the value.
                    wjuros_parcelamento = dr("juros_parcelamento") + wvalor_otmp
                    ' Correction, fine, discount and fee are passed as text and left unsplit,
                    ' since there is only one installment.
                    wret = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Vencimento), Month(Vencimento), 1, _
                                                               ParcCdDivida, ParcCdSubDivida, dr("tributo").ToString, _
                                                               wvalor, Vencimento, dr("correcao_parcelamento").ToString, _
                                                                dr("multa_parcelamento").ToString, wjuros_parcelamento, _
                                                                dr("desconto_parcelamento").ToString, dr("honorario_parcelamento").ToString)

                Else
                    Dim wvalores As ArrayList = New ArrayList
                    Dim wparcela As Integer
                    Dim wvalor_parcela1, wvalor_parcelaN, wcorrecao_parcelamento_parcela1, wcorrecao_parcelamento_parcelaN, wmulta_parcelamento_parcela1,
                        wmulta_parcelamento_parcelaN, wjuros_parcelamento_parcela1, wjuros_parcelamento_parcelaN, wdesconto_parcelamento_parcela1, wdesconto_parcelamento_parcelaN,
                        whonorario_parcelamento_parcela1, whonorario_parcelamento_parcelaN As Decimal
                    Dim wvencimentoN As Date
                    wvalor_parcela1 = 0
                    wvalor_parcelaN = 0
                    wcorrecao_parcelamento_parcela1 = 0
                    wcorrecao_parcelamento_parcelaN = 0
                    wmulta_parcelamento_parcela1 = 0
                    wmulta_parcelamento_parcelaN = 0
                    wjuros_parcelamento_parcela1 = 0
                    wjuros_parcelamento_parcelaN = 0
                    wdesconto_parcelamento_parcela1 = 0
                    wdesconto_parcelamento_parcelaN = 0
                    whonorario_parcelamento_parcela1 = 0
                    whonorario_parcelamento_parcelaN = 0
                    wvencimentoN = Vencimento

                    ' ValorParcelas returns two amounts for each component: item 0 is used for
                    ' installment 1 and item 1 for every later installment.
                    wvalores = objGeral.ValorParcelas(dr("valorcorrigido").ToString, QtdParcela, 0)
                    wvalor_parcela1 = wvalores.Item(0)
                    wvalor_parcelaN = wvalores.Item(1)

                    wvalores = objGeral.ValorParcelas(dr("correcao_parcelamento").ToString, QtdParcela, 0)
                    wcorrecao_parcelamento_parcela1 = wvalores.Item(0)
                    wcorrecao_parcelamento_parcelaN = wvalores.Item(1)

                    wvalores = objGeral.ValorParcelas(dr("multa_parcelamento").ToString, QtdParcela, 0)
                    wmulta_parcelamento_parcela1 = wvalores.Item(0)
                    wmulta_parcelamento_parcelaN = wvalores.Item(1)

                    wvalores = objGeral.ValorParcelas(dr("juros_parcelamento").ToString, QtdParcela, 0)
                    wjuros_parcelamento_parcela1 = wvalores.Item(0)
                    wjuros_parcelamento_parcelaN = wvalores.Item(1)

                    wvalores = objGeral.ValorParcelas(dr("desconto_parcelamento").ToString, QtdParcela, 0)
                    wdesconto_parcelamento_parcela1 = wvalores.Item(0)
                    wdesconto_parcelamento_parcelaN = wvalores.Item(1)

                    wvalores = objGeral.ValorParcelas(dr("honorario_parcelamento").ToString, QtdParcela, 0)
                    whonorario_parcelamento_parcela1 = wvalores.Item(0)
                    whonorario_parcelamento_parcelaN = wvalores.Item(1)

                    For wparcela = 1 To QtdParcela
                        whprlmtsb = 0
                        wjlmtsbc = 0
                        wtaxa_juros = 0
                        wvalor_base = 0
                        wvalor_com_juros = 0
                        wvalor_otmp = 0

                        ' For this firm code, when the installment date on the form falls before a
                        ' fixed cutoff and a discount was typed, installments 1 to 4 get fixed due
                        ' dates. Vencimento is overwritten, so later taxes and any installment
                        ' after the fourth count their months from the last fixed date.
                        If CadSis.WkCodFirma = 60 And FrmParcelamento.TxtDataParcelamento.Value < CDate("2026-09-21") _
                                And FrmParcelamento.TxtDesconto.Text <> "0,00" Then
                            If wparcela = 1 Then
                                Vencimento = "2026-09-21"
                            End If
                            If wparcela = 2 Then
                                Vencimento = "2026-10-20"
                            End If
                            If wparcela = 3 Then
                                Vencimento = "2026-11-20"
                            End If
                            If wparcela = 4 Then
                                Vencimento = "2026-12-21"
                            End If
                            If wparcela <= 4 Then
                                wvencimentoN = Vencimento
                            ElseIf vencimento_unico = False Then
                                wvencimentoN = Vencimento.AddMonths(wparcela - 4)
                            End If
                        End If

                        If wparcela = 1 Then
                            ' With wparcela = 1 this gives whprlmtsb = 1 - WkJuros_Parc_Parcela
                            ' and a rate of WkJuros_Parcelamento * WkJuros_Parc_Parcela, which is
                            ' one month's rate when interest starts at installment 1.
                            If WkJuros_Parcelamento > 0 And wparcela >= WkJuros_Parc_Parcela Then
                                whprlmtsb = wparcela - WkJuros_Parc_Parcela
                                wtaxa_juros = WkJuros_Parcelamento * (wparcela - whprlmtsb)

                                wvalor_base = wvalor_parcela1
                                ' Simple interest on this installment only, rounded to cents; only
                                ' the added part, wvalor_otmp, is kept.
                                wvalor_com_juros = Math.Round((wvalor_base * wtaxa_juros / 100) + wvalor_base, 2)
                                wvalor_otmp = wvalor_com_juros - wvalor_base
                            End If

                            ' The first installment of the first tax with a nonzero difference
                            ' takes the difference as a signed addition; the matching subtraction
                            ' on its last installment keeps that tax's total unchanged.
                            If wdiferencagrid <> 0 And wdiferenca_parcela_1_reparcela = "" Then
                                If wdiferencagrid < 0 Then
                                    wvalor_parcela1 = wvalor_parcela1 + wdiferencagrid
                                Else
                                    wvalor_parcela1 = wvalor_parcela1 + wdiferencagrid
                                End If
                                wdiferenca_parcela_1_reparcela = "S"
                            End If
                            ' The entry's year and month come from the installment's own due date,
                            ' and the interest is added to both the value and the
                            ' installment-interest component.
                            wret = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(wvencimentoN), Month(wvencimentoN), wparcela, ParcCdDivida,
                                                                        ParcCdSubDivida, dr("tributo").ToString, wvalor_parcela1 + wvalor_otmp, wvencimentoN, wcorrecao_parcelamento_parcela1,
                                                                        wmulta_parcelamento_parcela1, wjuros_parcelamento_parcela1 + wvalor_otmp, wdesconto_parcelamento_parcela1, whonorario_parcelamento_parcela1)
                        Else
                            ' Later installments get a rate that grows by one month per
                            ' installment, counting from WkJuros_Parc_Parcela. For example, with
                            ' interest from installment 2 at 1.5 and a base of 100.00, installment
                            ' 3 gives whprlmtsb = 2, a rate of 3.0 and 103.00 after rounding, so
                            ' 3.00 extra.
                            If WkJuros_Parcelamento > 0 And wparcela >= WkJuros_Parc_Parcela Then
                                whprlmtsb = wparcela - WkJuros_Parc_Parcela
                                whprlmtsb = whprlmtsb + 1
                                wtaxa_juros = WkJuros_Parcelamento * (whprlmtsb)
                                wvalor_base = wvalor_parcelaN
                                wvalor_com_juros = Math.Round((wvalor_base * wtaxa_juros / 100) + wvalor_base, 2)
                                wvalor_otmp = wvalor_com_juros - wvalor_base
                            End If

                            ' The difference is taken back only on the last installment, and only
                            ' after installment 1 of the same pass has set "S". Setting "C" stops
                            ' any further tax from adjusting.
                            If QtdParcela = wparcela Then

                                If wdiferencagrid <> 0 And wdiferenca_parcela_1_reparcela = "S" Then
                                    If wdiferencagrid < 0 Then
                                        wvalor_parcelaN = wvalor_parcelaN - wdiferencagrid
                                    Else
                                        wvalor_parcelaN = wvalor_parcelaN - wdiferencagrid
                                    End If
                                    wdiferenca_parcela_1_reparcela = "C"
                                End If
                            End If

                            ' Every installment after the first uses the item 1 amounts from
                            ' ValorParcelas plus its own interest.
                            wret = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(wvencimentoN), Month(wvencimentoN), wparcela, ParcCdDivida,
                                                                    ParcCdSubDivida, dr("tributo").ToString, wvalor_parcelaN + wvalor_otmp, wvencimentoN, wcorrecao_parcelamento_parcelaN,
                                                                   wmulta_parcelamento_parcelaN, wjuros_parcelamento_parcelaN + wvalor_otmp, wdesconto_parcelamento_parcelaN, whonorario_parcelamento_parcelaN)
                        End If
                        ' Each next date is Vencimento plus wparcela months, counted from the base
                        ' date and not chained. So a base date on day 31 gives day 28 or 29 in
                        ' February but day 31 again in March. With a single due date, every
                        ' installment keeps the base date.
                        If vencimento_unico = False Then
                            wvencimentoN = Vencimento.AddMonths(wparcela)
                        Else
                            wvencimentoN = Vencimento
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
    ''' Returns the next sub-debt number for a record and debt: 1 when no row exists, the highest
    ''' cdsubdivida plus 1 otherwise, and 0 when any exception occurs, so callers must treat 0 as a
    ''' failure.
    ''' </summary>
    Public Function BuscaCdSubDivida(sistema As Integer, seqsistema As Double, cddivida As Integer)
        Dim wprox As Integer
        Try
            Dim scSubDivida As New SqlCommand("", conn)
            ' Counting first avoids reading MAX over no rows, which SQL returns as NULL, so 1 is
            ' returned without a second query.
            scSubDivida.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and " & _
            "seqsistema = @seqsistema and cddivida = @cddivida"
            scSubDivida.Parameters.AddWithValue("@sistema", sistema)
            scSubDivida.Parameters.AddWithValue("@seqsistema", seqsistema)
            scSubDivida.Parameters.AddWithValue("@cddivida", cddivida)
            scSubDivida.Connection = conn
            ' Opens the shared connection only when it is closed and closes it after each scalar,
            ' so calls can be made one after another.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim wcont As Integer = scSubDivida.ExecuteScalar
            conn.Close()
            If wcont > 0 Then
                scSubDivida.CommandText = "Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = @sistema and " & _
                            "seqsistema = @seqsistema and cddivida = @cddivida"
                scSubDivida.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' The same command and parameters are reused with only the SQL text changed.
                wprox = scSubDivida.ExecuteScalar + 1
                conn.Close()
                Return wprox
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Same rule as BuscaCdSubDivida (1 when no row exists, max plus 1 otherwise, 0 on error), but
    ''' it numbers sub-debts per taxpayer instead of per record.
    ''' </summary>
    Public Function BuscaCdSubDividaVarios(ByVal sistema As Int32, ByVal contribuinte As Double, cddivida As Integer)
        Dim wprox As Integer
        Try
            Dim scSubDivida As New SqlCommand("", conn)
            scSubDivida.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and " & _
            "contribuinte = @contribuinte and cddivida = @cddivida"
            scSubDivida.Parameters.AddWithValue("@sistema", sistema)
            scSubDivida.Parameters.AddWithValue("@contribuinte", contribuinte)
            scSubDivida.Parameters.AddWithValue("@cddivida", cddivida)
            scSubDivida.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim wcont As Integer = scSubDivida.ExecuteScalar
            conn.Close()
            If wcont > 0 Then
                scSubDivida.CommandText = "Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = @sistema and " & _
                            "contribuinte = @contribuinte and cddivida = @cddivida"
                scSubDivida.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                wprox = scSubDivida.ExecuteScalar + 1
                conn.Close()
                Return wprox
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Next debt number taken from the form grid, not the database: the highest cddivida among the
    ''' checked rows plus 1, or 1 when no row is checked.
    ''' </summary>
    Public Function BuscaCdDivida()
        Dim wcddivida As Integer = 0
        For Each xrow As DataGridViewRow In FrmParcelamento.GridItens.Rows
            ' Only rows whose "seleciona" cell is True are counted, so unchecked debts never raise
            ' the number.
            If xrow.Cells("seleciona").Value = True Then
                If xrow.Cells("cddivida").Value > wcddivida Then
                    wcddivida = xrow.Cells("cddivida").Value
                End If
            End If
        Next
        Return wcddivida + 1
    End Function

    ''' <summary>
    ''' Creates the session-scoped #temp_tributos table on conn_temp. The connection must already be
    ''' open, because it is not opened here, and it must stay open for InserirTributo and
    ''' GravaParcelamentoSeq, since the table exists only in that session.
    ''' </summary>
    Public Sub CriarTempTributos()
        'Cria tabela temporaria
        Dim tt As New SqlCommand("", conn_temp)
        ' Any error, such as the table already existing in the session, is caught and ignored, so
        ' failure here is silent.
        Try
            With tt
                .CommandText = "create table #temp_tributos(tributo int,valor decimal(18,2),valorcorrigido decimal(18,2),correcao_parcelamento decimal(18,2),multa_parcelamento decimal(18,2),juros_parcelamento decimal(18,2),desconto_parcelamento decimal(18,2),honorario_parcelamento decimal(18,2))"
                .Connection = conn_temp
                .ExecuteNonQuery()
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Adds one debt's amounts to the running totals for its tax code, so #temp_tributos keeps at
    ''' most one row per tributo. For example, tax 5 sent with valor 10 and then 15 ends with valor
    ''' 25.
    ''' </summary>
    Public Sub InserirTributo(tributo As Integer, valor As Decimal, valorcorrigido As Decimal, correcao_parcelamento As Decimal, multa_parcelamento As Decimal, juros_parcelamento As Decimal, desconto_parcelamento As Decimal, honorario_parcelamento As Decimal)
        Dim sql As New SqlCommand("", conn_temp)
        Dim so As New SqlCommand("", conn_temp)
        Dim wcont As Integer = 0
        With so
            ' The existence check runs on a separate command because it needs only @tributo,
            ' while the write needs every parameter.
            .CommandText = "Select count(*) from #temp_tributos where tributo = @tributo"
            .Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            wcont = .ExecuteScalar
        End With
        With sql
            ' The first amount for a tax inserts a row, and each later one adds into every
            ' column of that row.
            If wcont = 0 Then
                .CommandText = "insert into #temp_tributos(tributo,valor,valorcorrigido,correcao_parcelamento,multa_parcelamento,juros_parcelamento,desconto_parcelamento,honorario_parcelamento) values (@tributo,@valor,@valorcorrigido,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento,@desconto_parcelamento,@honorario_parcelamento)"
            Else
                .CommandText = "update #temp_tributos set valor = valor + @valor,valorcorrigido = valorcorrigido + @valorcorrigido,correcao_parcelamento = correcao_parcelamento + @correcao_parcelamento,multa_parcelamento = multa_parcelamento + @multa_parcelamento,juros_parcelamento = juros_parcelamento + @juros_parcelamento,desconto_parcelamento = desconto_parcelamento + @desconto_parcelamento,honorario_parcelamento = honorario_parcelamento + @honorario_parcelamento where tributo = @tributo"
            End If
            ' The same parameter set serves both the insert and the update, since each names
            ' every column by parameter.
            .Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            .Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            .Parameters.Add("@valorcorrigido", SqlDbType.Decimal).Value = valorcorrigido
            .Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
            .Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
            .Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
            .Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
            .Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento
            ' Runs on conn_temp without opening it, so it relies on the connection
            ' CriarTempTributos used; errors are passed on to the caller, so totals are
            ' never left short without notice.
            .Connection = conn_temp
            .ExecuteNonQuery()
        End With
    End Sub

End Class
