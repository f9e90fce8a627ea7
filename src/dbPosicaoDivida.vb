''' <summary>
''' Holds the routines that fill the position-report temporary tables. Every query and write uses
''' the shared connection conn. GerarDivida, or the two cancellation routines, fill tb_tmp_posicao
''' first. GerarTmpTributo then reads this user's rows back to build per-tax totals in
''' tb_tmp_posicao_tributo.
''' </summary>
Public Class dbPosicaoDivida
    ''' <summary>
    ''' Calculator used only by the detailed branch of GravarTemp. It supplies the correction, fine
    ''' and interest that accrue from a due date up to the report's final date.
    ''' </summary>
    Protected objGeral As dbGeral

    Sub New()
        objGeral = New dbGeral
    End Sub
    ''' <summary>
    ''' For every installment agreement made between datainicial and datafinal on inscribed debt,
    ''' compares the consolidated amount with the sum of the new agreement's own debt rows. When the
    ''' new rows total less, the shortfall goes to tb_tmp_posicao via GravarTemp_Cancel. The
    ''' sistema, tipo and parcelamento arguments are not read here.
    ''' </summary>
    Sub GerarCancelamento(ByVal datainicial As Date, ByVal datafinal As Date, ByVal sistema As String, ByVal tipo As String, ByVal parcelamento As String)
        Dim wkds As New DataSet()
        Dim sSQL As String = ""
        Dim wcontribuinte As Double = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wvalor As Decimal = 0
        Dim wvalorbanco As Decimal = 0
        Dim wvalor_separado As Decimal = 0
        Dim wdatavencimento As Date
        Dim wdatapagamento As Date
        Dim diferenca As Decimal = 0
        Dim wdatap As Date
        Dim wdev As Date
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wdasua As Date
        Dim wdias As Integer = 0
        Dim wdivida As Decimal = 0
        Dim wdesconto As Decimal = 0
        Dim wcdusuario As Integer = 0
        Dim wstatus As Integer = 0
        Dim wcorrecao_parcelamento As Decimal = 0
        Dim wjuros_parcelamento As Decimal = 0
        Dim wmulta_parcelamento As Decimal = 0
        Dim wdesconto_parcelamento As Decimal = 0
        Dim wtotalpago As Decimal = 0
        Dim wdatacancelamento As Date
        Dim wvalorparcelamento As Decimal = 0
        Dim wvalorparceladonovo As Decimal = 0
        Dim wdatainscricaodivida As Date
        ' Empties this user's rows in tb_tmp_posicao before collecting.
        deletetmp()
        ' When the firm code is 96, rows of sistema 1 are left out. Otherwise all systems are
        ' included.
        If CInt(CadSis.WkCodFirma) = 96 Then
            ' The GROUP BY turns the many original debt rows consolidated into one agreement into
            ' a single row per contribuinte, sistema, seqsistema, agreement codes and agreement
            ' date.
            sSQL = "select contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento from tb_cadastro_financeiro where data_parcelamento BETWEEN @dataini and @datafin and not data_inscricao_divida is null and not data_parcelamento is null and sistema <> 1 group by contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento"
        Else
            sSQL = "select contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento from tb_cadastro_financeiro where data_parcelamento BETWEEN @dataini and @datafin and not data_inscricao_divida is null and not data_parcelamento is null group by contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento"
        End If
        Dim wdata_parc As Date
        Dim adpt As New SqlClient.SqlDataAdapter(sSQL, conn)
        adpt.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        adpt.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
        ' Raises the timeout to 120 seconds because this grouping scans the financial table over
        ' the whole date range.
        adpt.SelectCommand.CommandTimeout = 120
        adpt.Fill(wkds)
        For Each wkrow As DataRow In wkds.Tables(0).Rows
            wcontribuinte = CDbl(wkrow("contribuinte"))
            wsistema = CInt(wkrow("sistema"))
            wseqsistema = CDbl(wkrow("seqsistema"))
            wcddivida = CInt(wkrow("cddivida_parc"))
            wcdsubdivida = CInt(wkrow("cdsubdivida_parc"))
            wdata_parc = CDate(wkrow("data_parcelamento"))
            ' The consolidated value is the sum of valor over the original rows that carry this
            ' agreement's codes and date. The helpers return Object, so CDec converts their
            ' results.
            wvalorparcelamento = CDec(SomaValorParcelado(wcontribuinte, wsistema, wseqsistema, wcddivida, wcdsubdivida, wdata_parc))
            ' Correction, interest, fine and fee recorded on the agreement are taken out, so the
            ' comparison below is made on principal only.
            wcorrecao_parcelamento = CDec(SomaCorreJurMul_Parcto(wcontribuinte, wsistema, wseqsistema, wcddivida, wcdsubdivida))
            If wcorrecao_parcelamento > 0 Then
                ' Example: 1000.00 consolidated with 150.00 of add-ons gives 850.00 to compare. A
                ' zero or negative add-on sum leaves the value untouched.
                wvalorparcelamento = wvalorparcelamento - wcorrecao_parcelamento
            End If
            ' Sums the rows whose own cddivida/cdsubdivida equal the agreement codes and that are
            ' inscribed, i.e. the new installments created by the agreement.
            wvalorparceladonovo = CDec(SomaValorParceladoNovo(wcontribuinte, wsistema, wseqsistema, wcddivida, wcdsubdivida))
            ' A zero sum is treated as "no new installments found", and nothing is recorded. This
            ' also covers a query error, because the helper returns 0 on failure.
            If wvalorparceladonovo > 0 Then
                If wvalorparceladonovo < wvalorparcelamento Then
                    ' Example: 850.00 consolidated against 800.00 in new installments gives a
                    ' diferenca of 50.00.
                    diferenca = wvalorparcelamento - wvalorparceladonovo
                    ' Written with ano, mes and parcela as 0 because the difference belongs to the
                    ' agreement as a whole, not to one installment.
                    GravarTemp_Cancel(CDbl(wkrow("contribuinte")), CInt(wkrow("sistema")), CDbl(wkrow("seqsistema")), 0, 0, 0, CInt(wkrow("cddivida_parc")), CInt(wkrow("cdsubdivida_parc")), diferenca)
                End If
            End If
            ' Lets the form process pending window messages so it keeps repainting during a long
            ' loop.
            My.Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Finds inscribed debts paid within the period for less than their value that were neither put
    ''' into an agreement nor cancelled. The unpaid remainder is recorded in tb_tmp_posicao. It does
    ''' not clear the table first, so its rows add to whatever is already there, such as the output
    ''' of GerarCancelamento.
    ''' </summary>
    Sub GerarCancelamentoDebitoOrigem(ByVal datainicial As Date, ByVal datafinal As Date, ByVal sistema As String, ByVal tipo As String, ByVal parcelamento As String)
        Dim wkds As New DataSet()
        Dim sSQL As String = ""
        Dim wcontribuinte As Double = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wvalor As Decimal = 0
        Dim wvalorbanco As Decimal = 0
        Dim wvalor_separado As Decimal = 0
        Dim wdatavencimento As Date
        Dim wdatapagamento As Date
        Dim diferenca As Decimal = 0
        Dim wdatap As Date
        Dim wdev As Date
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wdasua As Date
        Dim wdias As Integer = 0
        Dim wdivida As Decimal = 0
        Dim wdesconto As Decimal = 0
        Dim wcdusuario As Integer = 0
        Dim wstatus As Integer = 0
        Dim wcorrecao_parcelamento As Decimal = 0
        Dim wjuros_parcelamento As Decimal = 0
        Dim wmulta_parcelamento As Decimal = 0
        Dim wdesconto_parcelamento As Decimal = 0
        Dim wtotalpago As Decimal = 0
        Dim wdatacancelamento As Date
        Dim wvalorparcelamento As Decimal = 0
        Dim wvalorparceladonovo As Decimal = 0
        Dim wdatainscricaodivida As Date

        ' The same firm-code-96 rule as above excludes sistema 1.
        If CInt(CadSis.WkCodFirma) = 96 Then
            ' valor_pago < valor in SQL already limits the set to underpaid rows. A null
            ' valor_pago makes the comparison unknown, so those rows are not returned.
            sSQL = "select * from tb_cadastro_financeiro where pagamento BETWEEN @dataini and @datafin and not data_inscricao_divida is null and valor_pago < valor and data_parcelamento is null and data_cancelamento is null and sistema <> 1"
        Else
            sSQL = "select * from tb_cadastro_financeiro where pagamento BETWEEN @dataini and @datafin and not data_inscricao_divida is null and valor_pago < valor and data_parcelamento is null and data_cancelamento is null"
        End If
        Dim wdata_parc As Date
        Dim adpt As New SqlClient.SqlDataAdapter(sSQL, conn)
        adpt.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        adpt.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
        ' No CommandTimeout is set here, so the ADO.NET default of 30 seconds applies to this
        ' query.
        adpt.Fill(wkds)
        For Each wkrow As DataRow In wkds.Tables(0).Rows
            wcontribuinte = CDbl(wkrow("contribuinte"))
            wsistema = CInt(wkrow("sistema"))
            wseqsistema = CDbl(wkrow("seqsistema"))
            wcddivida = CInt(wkrow("cddivida"))
            wcdsubdivida = CInt(wkrow("cdsubdivida"))
            wdata_parc = CDate(wkrow("pagamento"))
            wvalor = CDec(wkrow("valor"))
            ' The paid amount is held in wvalorparceladonovo and compared against the row's valor.
            wvalorparceladonovo = CDec(wkrow("valor_pago"))
            If wvalorparceladonovo < wvalor Then
                ' Example: valor 200.00 with valor_pago 150.00 records a diferenca of 50.00.
                diferenca = wvalor - wvalorparceladonovo
                ' Unlike the agreement case, the row's real ano, mes, parcela and debt codes are
                ' stored, so each underpaid installment is a separate entry.
                GravarTemp_Cancel(CDbl(wkrow("contribuinte")), CInt(wkrow("sistema")), CDbl(wkrow("seqsistema")), CInt(wkrow("ano")), CInt(wkrow("mes")), CInt(wkrow("parcela")), CInt(wkrow("cddivida")), CInt(wkrow("cdsubdivida")), diferenca)
            End If
            My.Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Returns, as Object, the total correction, interest, fine and fee recorded on all original
    ''' rows consolidated into the given agreement codes. Null columns count as zero.
    ''' </summary>
    Function SomaCorreJurMul_Parcto(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer)
        Dim somavalor As Decimal = 0
        Try
            Dim wkds4 As New DataSet()
            ' Unlike SomaValorParcelado, this query has no agreement-date filter. Rows with the
            ' same codes from any date are added in.
            Dim adpt4 As New SqlClient.SqlDataAdapter("select sum(isnull(correcao_parcelamento,0) + isnull(juros_parcelamento,0) + isnull(multa_parcelamento,0) + isnull(honorario_parcelamento,0)) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc", conn)
            adpt4.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            adpt4.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpt4.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            adpt4.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            adpt4.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            adpt4.Fill(wkds4)
            ' SUM without GROUP BY always yields one row. When nothing matches, that row holds
            ' NULL, which is turned into 0 here.
            If wkds4.Tables.Count > 0 Then
                Dim wkrow4 As DataRow = wkds4.Tables(0).Rows(0)
                If Not IsDBNull(wkrow4(0)) Then
                    somavalor = CDec(wkrow4(0))
                Else
                    somavalor = 0
                End If
            Else
                somavalor = 0
            End If
            Return somavalor
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the total valor of inscribed rows whose own cddivida/cdsubdivida equal the agreement
    ''' codes, or 0 when there are none or on error.
    ''' </summary>
    Function SomaValorParceladoNovo(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer)
        Dim somavalor As Decimal = 0
        Try
            Dim wkds4 As New DataSet()
            Dim adpt4 As New SqlClient.SqlDataAdapter("select sum(valor) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida=@cddivida_parc and cdsubdivida=@cdsubdivida_parc and not data_inscricao_divida is null", conn)
            adpt4.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            adpt4.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpt4.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            adpt4.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            adpt4.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            adpt4.Fill(wkds4)
            If wkds4.Tables.Count > 0 Then
                Dim wkrow4 As DataRow = wkds4.Tables(0).Rows(0)
                If Not IsDBNull(wkrow4(0)) Then
                    somavalor = CDec(wkrow4(0))
                Else
                    somavalor = 0
                End If
            Else
                somavalor = 0
            End If
            Return somavalor
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the total valor of original rows consolidated under the agreement codes on the given
    ''' agreement date, or 0 when there are none or on error.
    ''' </summary>
    Function SomaValorParcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date)
        Dim somavalor As Decimal = 0
        Try
            Dim wkds4 As New DataSet()
            Dim adpt4 As New SqlClient.SqlDataAdapter("select sum(valor) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento", conn)
            adpt4.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            adpt4.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpt4.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            adpt4.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            adpt4.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            adpt4.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            adpt4.Fill(wkds4)
            If wkds4.Tables.Count > 0 Then
                Dim wkrow4 As DataRow = wkds4.Tables(0).Rows(0)
                If Not IsDBNull(wkrow4(0)) Then
                    somavalor = CDec(wkrow4(0))
                Else
                    somavalor = 0
                End If
            Else
                somavalor = 0
            End If
            Return somavalor
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Resolves the system of a row stored with sistema 0 by looking up tb_parcelamento with id
    ''' equal to the given value (callers pass seqsistema). With no matching row, Rows(0) throws and
    ''' the catch returns 0.
    ''' </summary>
    Function BuscaSistema(ByVal cadastro As Double)
        Try
            Dim wsistema As Integer = 0
            Dim wkds4 As New DataSet()
            Dim adpt4 As New SqlClient.SqlDataAdapter("Select sistema from tb_parcelamento where id = @cadastro", conn)
            adpt4.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adpt4.Fill(wkds4)
            Dim wkrow4 As DataRow = wkds4.Tables(0).Rows(0)
            ' Goes through ToString before CInt. A NULL sistema becomes an empty string, which
            ' fails conversion and also ends in 0.
            wsistema = CInt(wkrow4("sistema").ToString())
            Return wsistema
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Selects the debts for the report according to tipo and the filters, then writes each one
    ''' through GravarTemp. Depending on the form's checkbox, that fills tb_tmp_posicao or the
    ''' detailed table. Returns "" on success, or "Erro" after showing the exception message.
    ''' </summary>
    Function GerarDivida(ByVal datainicial As Date, ByVal datafinal As Date, ByVal sistema As String, ByVal tipo As String, ByVal parcelamento As String, ByVal wcertidao As Boolean, ByVal wprescrito As Boolean, ByVal exercicio As String, ByVal wajuizados As Boolean)
        Try
            Dim wgrava As String = ""
            Dim wkds As New DataSet()
            Dim sSQL As String = ""
            Dim wsistemainc As Integer = 0
            ' The limit for the prescrito filter is five years before the final date. A final date
            ' in year N gives the same day and month in year N-5.
            Dim wdatalimite As Date = datafinal.AddYears(-5)
            deletetmp()
            ' Both temporary tables are emptied at the start because GravarTemp writes to only one
            ' of them, depending on the form's mode.
            deletetmpDetalhada()
            ' tipo must equal one of the four labels exactly. Otherwise sSQL stays empty, only the
            ' appended filters make up the query text, and the Fill fails into the catch.
            If tipo = "à receber" Then
                If wajuizados = False Then
                    sSQL = "Select * from tb_cadastro_financeiro where not data_inscricao_divida is null and parcela <> 0 and data_inscricao_divida BETWEEN @dataini and @datafin"
                Else
                    ' For judicial debts, only rows whose certificate year and number match a
                    ' process are returned. Processes with a data_extorno are excluded. The left
                    ' join to process installments does not remove rows.
                    sSQL = "Select * from tb_cadastro_financeiro inner join tb_processo p on tb_cadastro_financeiro.ano_certidao = p.ano_certidao and tb_cadastro_financeiro.numero_certidao = p.n_certidao left outer join tb_processo_parcelas as processo on (tb_cadastro_financeiro.sistema = processo.sistema and tb_cadastro_financeiro.seqsistema=processo.seqsistema and tb_cadastro_financeiro.ano=processo.ano and tb_cadastro_financeiro.mes=processo.mes and tb_cadastro_financeiro.parcela=processo.parcela and tb_cadastro_financeiro.cddivida=processo.cddivida and tb_cadastro_financeiro.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where p.data_extorno is null and not data_inscricao_divida is null and tb_cadastro_financeiro.parcela <> 0 and data_inscricao_divida BETWEEN @dataini and @datafin"
                End If
            End If
            If tipo = "Paga(s)" Then
                ' Paid debts are chosen by payment date inside the period rather than by
                ' inscription date.
                sSQL = "Select * from tb_cadastro_financeiro where not data_inscricao_divida is null and (valor_pago <> 0 and not valor_pago is null) and pagamento BETWEEN @dataini and @datafin"
            End If
            If tipo = "Cancelada(s)" Then
                sSQL = "Select * from tb_cadastro_financeiro where not data_inscricao_divida is null and data_cancelamento BETWEEN @dataini and @datafin"
            End If
            If tipo = "Inscrita(s)" Then
                ' Inscribed debts require an inclusion date and are chosen by inscription date.
                sSQL = "Select * from tb_cadastro_financeiro where not data_inclusao_divida is null and data_inscricao_divida BETWEEN @dataini and @datafin"
            End If
            ' "N" keeps only debts not linked to an agreement (cddivida = 0), and "P" keeps only
            ' agreement debts. Any other value applies no filter.
            If parcelamento = "N" Then
                sSQL = sSQL & " and tb_cadastro_financeiro.cddivida = 0"
            End If
            If parcelamento = "P" Then
                sSQL = sSQL & " and tb_cadastro_financeiro.cddivida > 0"
            End If
            If exercicio <> "" Then
                sSQL = sSQL & " and tb_cadastro_financeiro.ano = @exercicio"
            End If
            If sistema <> "" Then
                ' Rows stored with sistema 0 always pass this filter. Their real system is
                ' resolved and re-checked later in GerarTmpTributo.
                sSQL = sSQL & " and (tb_cadastro_financeiro.sistema = @sistema or tb_cadastro_financeiro.sistema=0)"
            End If
            ' Firm-specific exclusions. Firms 19 and 21 drop sistema 6, firm 15 drops sistema 5
            ' and firm 96 drops sistema 1.
            If CInt(CadSis.WkCodFirma) = 19 Or CInt(CadSis.WkCodFirma) = 21 Then
                sSQL = sSQL & " and tb_cadastro_financeiro.sistema <> 6"
            End If
            If CInt(CadSis.WkCodFirma) = 15 Then
                sSQL = sSQL & " and tb_cadastro_financeiro.sistema <> 5"
            End If
            If CInt(CadSis.WkCodFirma) = 96 Then
                sSQL = sSQL & " and tb_cadastro_financeiro.sistema <> 1"
            End If
            ' Keeps only debts that already have a certificate number.
            If wcertidao = True Then
                sSQL = sSQL & " and not tb_cadastro_financeiro.numero_certidao is null"
            End If
            ' Keeps uncertified debts whose due date is on or before the five-year limit. For firm
            ' 96 the due date must also be after a fixed cutoff.
            If wprescrito = True Then
                If CInt(CadSis.WkCodFirma) = 96 Then
                    sSQL = sSQL & " and tb_cadastro_financeiro.vencimento > '2014-12-31' and tb_cadastro_financeiro.vencimento <= @prescrito and tb_cadastro_financeiro.numero_certidao is null"
                Else
                    sSQL = sSQL & " and tb_cadastro_financeiro.vencimento <= @prescrito and tb_cadastro_financeiro.numero_certidao is null"
                End If
            End If
            Dim adpt As New SqlClient.SqlDataAdapter(sSQL, conn)
            adpt.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
            adpt.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
            ' Each parameter is added only when its placeholder was appended above. The set of
            ' parameters therefore always matches the query text.
            If exercicio <> "" Then
                adpt.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            End If
            If sistema <> "" Then
                adpt.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            End If
            If wprescrito = True Then
                adpt.SelectCommand.Parameters.Add("@prescrito", SqlDbType.Date).Value = wdatalimite
            End If
            adpt.SelectCommand.CommandTimeout = 120
            adpt.Fill(wkds)
            For Each wkrow As DataRow In wkds.Tables(0).Rows
                ' "à receber" applies extra checks in memory that the SQL cannot express.
                If tipo = "à receber" Then
                    ' A debt paid on or before the final date is no longer receivable. Example: a
                    ' final date at month end and a payment on the 10th of that month skips the
                    ' row.
                    If Not IsDBNull(wkrow("pagamento")) AndAlso wkrow("pagamento") <= datafinal Then GoTo 100
                    If Not IsDBNull(wkrow("data_inclusao_divida")) Then
                        ' When an inclusion date exists, it must also fall inside the period. A
                        ' null inclusion date does not exclude the row.
                        If wkrow("data_inclusao_divida") < datainicial Then GoTo 100
                        If wkrow("data_inclusao_divida") > datafinal Then GoTo 100
                    End If
                    ' Repeats the inscription-date range check because the judicial query joins
                    ' extra tables. GoTo 100 skips the write but still reaches DoEvents.
                    If wkrow("data_inscricao_divida") < datainicial Or wkrow("data_inscricao_divida") > datafinal Then GoTo 100
                End If
                wsistemainc = CInt(wkrow("sistema"))
                ' When GravarTemp fails, the run stops with a message and returns "Erro".
                wgrava = GravarTemp(CDbl(wkrow("contribuinte")), wsistemainc, CDbl(wkrow("seqsistema")), CInt(wkrow("ano")), CInt(wkrow("mes")), CInt(wkrow("parcela")), CInt(wkrow("cddivida")), CInt(wkrow("cdsubdivida")), CDate(wkrow("data_inscricao_divida")))
                If wgrava = "Erro" Then Throw New Exception("Erro ao gravar o temporário!")
100:
                My.Application.DoEvents()

            Next
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Builds per-tax totals for the current user from the rows that GerarDivida left in
    ''' tb_tmp_posicao, joined to their tax breakdown. It must run after that table is filled.
    ''' wksistema filters resolved systems, and wexercicio folds years together.
    ''' </summary>
    Function GerarTmpTributo(ByVal wksistema As String, ByVal wexercicio As String)
        Dim wgrava As String = ""
        Dim wkds As New DataSet()
        Dim valorreduzido As Decimal = 0
        Dim wsistema As Integer = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wdesconto As Decimal = 0
        Dim wvalor_original As Decimal = 0
        Dim wexerc As Integer = 0
        Dim whonorario As Decimal = 0
        Dim sSQL As String = ""
        ' Empties this user's rows in tb_tmp_posicao_tributo before rebuilding it.
        deletetmptributo()
        ' Only tb_tmp_posicao rows tagged with this user's code are read. The inner join drops
        ' summary rows that have no tax breakdown.
        sSQL = "SELECT dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.seqsistema, dbo.tb_cadastro_financeiro_seq.ano, dbo.tb_cadastro_financeiro_seq.mes, dbo.tb_cadastro_financeiro_seq.parcela, dbo.tb_cadastro_financeiro_seq.cddivida, dbo.tb_cadastro_financeiro_seq.cdsubdivida, dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_cadastro_financeiro_seq.valor, dbo.tb_cadastro_financeiro_seq.correcao_parcelamento, dbo.tb_cadastro_financeiro_seq.multa_parcelamento, dbo.tb_cadastro_financeiro_seq.juros_parcelamento,dbo.tb_cadastro_financeiro_seq.desconto_parcelamento,dbo.tb_cadastro_financeiro_seq.honorario_parcelamento,dbo.tb_tmp_posicao.data_inscricao_divida FROM dbo.tb_tmp_posicao INNER JOIN dbo.tb_cadastro_financeiro_seq ON dbo.tb_tmp_posicao.sistema = dbo.tb_cadastro_financeiro_seq.sistema AND dbo.tb_tmp_posicao.seqsistema = dbo.tb_cadastro_financeiro_seq.seqsistema AND dbo.tb_tmp_posicao.ano = dbo.tb_cadastro_financeiro_seq.ano AND dbo.tb_tmp_posicao.mes = dbo.tb_cadastro_financeiro_seq.mes AND dbo.tb_tmp_posicao.parcela = dbo.tb_cadastro_financeiro_seq.parcela AND dbo.tb_tmp_posicao.cddivida = dbo.tb_cadastro_financeiro_seq.cddivida AND dbo.tb_tmp_posicao.cdsubdivida = dbo.tb_cadastro_financeiro_seq.cdsubdivida where dbo.tb_tmp_posicao.usuario=@usuario"
        Dim adpt As New SqlClient.SqlDataAdapter(sSQL, conn)
        adpt.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        adpt.SelectCommand.CommandTimeout = 120
        adpt.Fill(wkds)
        For Each wkrow As DataRow In wkds.Tables(0).Rows
            ' The add-ons and the year are reset on every row so values never carry over between
            ' taxes.
            wcorrecao = 0
            wmulta = 0
            wjuros = 0
            wdesconto = 0
            whonorario = 0
            wexerc = 0
            wsistema = CInt(wkrow("sistema"))
            ' A row with sistema 0 takes its system from BuscaSistema. It is skipped when a system
            ' filter is set and the resolved system differs, so agreement rows of other systems
            ' are left out.
            If wkrow("sistema") = 0 Then
                wsistema = CInt(BuscaSistema(CDbl(wkrow("seqsistema"))))
                If wksistema <> "" AndAlso wsistema <> CDbl(wksistema) Then GoTo Proximo
            End If
            If Not IsDBNull(wkrow("correcao_parcelamento")) Then
                wcorrecao = CDec(wkrow("correcao_parcelamento"))
            End If
            If Not IsDBNull(wkrow("multa_parcelamento")) Then
                wmulta = CDec(wkrow("multa_parcelamento"))
            End If
            If Not IsDBNull(wkrow("juros_parcelamento")) Then
                wjuros = CDec(wkrow("juros_parcelamento"))
            End If
            If Not IsDBNull(wkrow("desconto_parcelamento")) Then
                wdesconto = CDec(wkrow("desconto_parcelamento"))
            End If
            ' data_inscricao_divida is checked before conversion, because rows written by
            ' GravarTemp_Cancel leave it null. The fee counts only for inscriptions from a fixed year
            ' onward.
            If Not IsDBNull(wkrow("honorario_parcelamento")) AndAlso Not IsDBNull(wkrow("data_inscricao_divida")) AndAlso Year(CDate(wkrow("data_inscricao_divida"))) >= 2017 Then
                whonorario = CDec(wkrow("honorario_parcelamento"))
            End If
            If Not IsDBNull(wkrow("valor")) Then
                ' Example: valor 500.00 with correction 50, fine 10, interest 20 and discount 5
                ' gives 500 - 75 = 425.00. A fee of 25 then lowers it to 400.00. Only a positive
                ' fee is subtracted.
                valorreduzido = CDec(wkrow("valor") - (wcorrecao + wmulta + wjuros - wdesconto))
                If whonorario > 0 Then
                    valorreduzido = valorreduzido - whonorario
                End If
                ' With a numeric wexercicio, years up to it fold into it. Later years keep their
                ' own year, but are capped at the final date's year. Example: wexercicio 2010 and
                ' final year 2011 map 2008 to 2010, 2011 to 2011 and 2012 to 2011. A non-numeric
                ' wexercicio leaves wexerc at 0.
                If wexercicio <> "" Then
                    If IsNumeric(wexercicio) Then
                        If wkrow("ano") <= CInt(wexercicio) Then
                            wexerc = CInt(wexercicio)
                        Else
                            ' Reads the final date straight from the form, so FrmPosicaoDivida
                            ' must be loaded when this runs.
                            If wkrow("ano") > FrmPosicaoDivida.TxtDataFinal.Value.Year Then
                                wexerc = FrmPosicaoDivida.TxtDataFinal.Value.Year
                            Else
                                wexerc = CInt(wkrow("ano"))
                            End If
                        End If
                    End If
                Else
                    wexerc = CInt(wkrow("ano"))
                End If

                ' valor is stored as it is, and the reduced value goes into valor_original. Rows
                ' whose valor is null are skipped entirely.
                wgrava = GravarTempTributo(wsistema, wexerc, wkrow("tributo"), CDec(wkrow("valor")), valorreduzido, wcorrecao, wmulta, wjuros, wdesconto, whonorario)
            End If

Proximo:
            My.Application.DoEvents()

        Next
        Return ""
    End Function
    ''' <summary>
    ''' Opens the shared connection only when it is closed and closes it afterwards, even on error,
    ''' so later calls find it closed. Errors are shown in a message box rather than raised.
    ''' </summary>
    Sub deletetmp()
        Dim com As New SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            com.Connection = conn
            com.CommandText = "delete from tb_tmp_posicao where usuario=@usuario"
            com.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            com.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao apagar o temporário! " & ex.Message)
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as deletetmp, for the per-tax table.
    ''' </summary>
    Sub deletetmptributo()
        Dim com As New SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            com.Connection = conn
            com.CommandText = "delete from tb_tmp_posicao_tributo where usuario=@usuario"
            com.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            com.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao apagar o temporário! " & ex.Message)
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as deletetmp, for the detailed table.
    ''' </summary>
    Sub deletetmpDetalhada()
        Dim com As New SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            com.Connection = conn
            com.CommandText = "delete from tb_tmp_posicao_detalhada where usuario=@usuario"
            com.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            com.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao apagar o temporário!" & ex.Message)
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one per-tax line tagged with the current user code. The connection is closed after
    ''' each insert. Returns "" on success or "Erro" on any exception.
    ''' </summary>
    Function GravarTempTributo(ByVal sistema As Integer, ByVal exercicio As Integer, ByVal tributo As Integer, ByVal valor As Decimal, ByVal valor_original As Decimal, ByVal correcao_parcelamento As Decimal, ByVal multa_parcelamento As Decimal, ByVal juros_parcelamento As Decimal, ByVal desconto_parcelamento As Decimal, ByVal honorario_parcelamento As Decimal)
        Try
            Dim com As New SqlClient.SqlCommand("", conn)
            com.CommandText = "insert into tb_tmp_posicao_tributo(sistema,exercicio,tributo,valor,valor_original,correcao_parcelamento,multa_parcelamento,juros_parcelamento,desconto_parcelamento,honorario_parcelamento,usuario) values (@sistema,@exercicio,@tributo,@valor,@valor_original,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento,@desconto_parcelamento,@honorario_parcelamento,@usuario)"
            com.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            com.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            com.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            com.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            com.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
            com.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
            com.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
            com.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
            com.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento
            com.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            com.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            com.ExecuteNonQuery()
            conn.Close()
            com = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Has two modes chosen by the form's ChAtualizado checkbox. When unchecked, it writes one
    ''' summary row per installment to tb_tmp_posicao and returns. When checked, it writes one row
    ''' per tax to tb_tmp_posicao_detalhada, with correction, fine and interest updated to the final
    ''' date, and no summary row.
    ''' </summary>
    Function GravarTemp(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_inscricao_divida As Date)
        Try
            If FrmPosicaoDivida.ChAtualizado.Checked = False Then
                Dim com As New SqlClient.SqlCommand("", conn)
                com.CommandText = "insert into tb_tmp_posicao(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,usuario,data_inscricao_divida) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@usuario,@data_inscricao_divida)"
                com.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                com.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                com.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                com.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                com.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                com.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                com.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                com.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                com.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
                com.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
                com.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                com.ExecuteNonQuery()
                conn.Close()
                com = Nothing
                Return ""
            End If
            'grava detalhada
            Dim wdatainicial As Date
            ' The reference date for the update is read from the form's final-date box, despite
            ' the variable's name.
            wdatainicial = CDate(FrmPosicaoDivida.TxtDataFinal.Text)
            Dim wtributo As Integer = 0
            Dim wvalor As Decimal = 0
            Dim wvencimento As Date
            Dim wcorrecao As Decimal = 0
            Dim wmulta As Decimal = 0
            Dim wjuros As Decimal = 0
            Dim whonorario As Decimal = 0
            Dim wdesconto As Decimal = 0
            Dim wdias As Integer = 0
            Dim wcorrecaoA As Decimal = 0
            Dim wvalorA As Decimal = 0
            Dim wmultaA As Decimal = 0
            Dim wjurosA As Decimal = 0
            Dim sSQL As String = ""
            Dim wkds As New DataSet()

            ' One row per tax of the installment, ordered by tax code, so each tax gets its own
            ' detailed line.
            sSQL = "select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento,correcao_parcelamento,multa_parcelamento,juros_parcelamento,honorario_parcelamento,desconto_parcelamento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida order by tributo"

            Dim adpt As New SqlClient.SqlDataAdapter(sSQL, conn)
            adpt.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpt.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            adpt.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adpt.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adpt.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adpt.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            adpt.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            adpt.Fill(wkds)
            For Each wkrow As DataRow In wkds.Tables(0).Rows
                wtributo = wkrow("tributo")
                wvalor = CDec(wkrow("valor"))
                wvencimento = CDate(wkrow("vencimento"))
                If Not IsDBNull(wkrow("correcao_parcelamento")) Then
                    wcorrecao = CDec(wkrow("correcao_parcelamento"))
                Else
                    wcorrecao = 0
                End If
                If Not IsDBNull(wkrow("multa_parcelamento")) Then
                    wmulta = CDec(wkrow("multa_parcelamento"))
                Else
                    wmulta = 0
                End If
                If Not IsDBNull(wkrow("juros_parcelamento")) Then
                    wjuros = CDec(wkrow("juros_parcelamento"))
                Else
                    wjuros = 0
                End If
                If Not IsDBNull(wkrow("honorario_parcelamento")) Then
                    whonorario = CDec(wkrow("honorario_parcelamento"))
                Else
                    whonorario = 0
                End If
                If Not IsDBNull(wkrow("desconto_parcelamento")) Then
                    wdesconto = CDec(wkrow("desconto_parcelamento"))
                Else
                    wdesconto = 0
                End If

                ' Correction, fine and interest are computed only for positive amounts already due
                ' before the reference date.
                wcorrecaoA = 0
                wmultaA = 0
                wjurosA = 0
                If wvencimento < wdatainicial And wvalor > 0 Then
                    wcorrecaoA = CDec(objGeral.CalculaCorrecao(wvencimento, wdatainicial, wvalor))
                    ' The fine is applied on top of the corrected value, so correction must be
                    ' computed first.
                    wvalorA = wvalor + wcorrecaoA

                    ' Day count from the due date to the reference date, passed to the fine and
                    ' interest calculations.
                    wdias = DateDiff(DateInterval.Day, wvencimento, wdatainicial)
                    If wdias > 2 Then
                    Else
                        ' For delays of two days or less, a due date on Sunday or Saturday
                        ' (Weekday 1 or 7) resets the count to 0.
                        Select Case Weekday(wvencimento)
                            Case 1, 7
                                wdias = 0
                        End Select
                    End If
                    wmultaA = CDec(objGeral.CalculaMulta(wvencimento, wdatainicial, wvalorA, wdias, "Sim", 0, wvalor))
                    wvalorA = wvalorA + wmultaA

                    ' When the first character of WkAcumulaMulta is "1", interest is computed on
                    ' the corrected value without the fine. Otherwise it is computed on corrected
                    ' value plus fine.
                    If Mid(CadSis.WkAcumulaMulta, 1, 1) = "1" Then
                        wjurosA = CDec(objGeral.CalculaJuros(wvencimento, wdatainicial, wvalorA - wmultaA, wdias, "Sim", 0))
                    Else
                        wjurosA = CDec(objGeral.CalculaJuros(wvencimento, wdatainicial, wvalorA, wdias, "Sim", 0))
                    End If
                End If

                ' The stored principal excludes the agreement add-ons and adds back the discount.
                ' Example: valor 300 with correction 20, fine 5, interest 10, fee 15 and discount
                ' 10 gives 300 - 40 = 260.
                wvalor = wvalor - (wcorrecao + wmulta + wjuros + whonorario - wdesconto)

                ' Resolving overwrites the sistema parameter, so the lookup runs once and later
                ' taxes of the same installment reuse the resolved value.
                If sistema = 0 Then
                    sistema = CInt(BuscaSistema(CDbl(wkrow("seqsistema"))))
                End If

                Dim com As New SqlClient.SqlCommand("", conn)
                com.CommandText = "insert into tb_tmp_posicao_detalhada(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,valor,correcao,multa,juros,usuario) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@vencimento,@valor,@correcao,@multa,@juros,@usuario)"
                com.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                com.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                com.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                com.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                com.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                com.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                com.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                com.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                com.Parameters.Add("@tributo", SqlDbType.Int).Value = wtributo
                com.Parameters.Add("@vencimento", SqlDbType.Date).Value = wvencimento
                com.Parameters.Add("@valor", SqlDbType.Decimal).Value = wvalor
                ' The updated correction, fine and interest go to the table, not the agreement
                ' amounts that were read.
                com.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecaoA
                com.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmultaA
                com.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjurosA
                com.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
                com.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                com.ExecuteNonQuery()
                conn.Close()
                com = Nothing
                My.Application.DoEvents()
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Writes a difference row for the current user into tb_tmp_posicao, leaving
    ''' data_inscricao_divida unset. Returns "" on success, or shows the error and returns "Erro".
    ''' </summary>
    Function GravarTemp_Cancel(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal diferenca As Decimal)
        Try
            Dim com As New SqlClient.SqlCommand("", conn)
            com.CommandText = "insert into tb_tmp_posicao(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,usuario,diferenca) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@usuario,@diferenca)"
            com.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            com.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            com.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            com.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            com.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            com.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            com.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            com.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            com.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            com.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = diferenca
            com.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            com.ExecuteNonQuery()
            conn.Close()
            com = Nothing
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills the system combo with each code followed by its description. The code is the selected
    ''' value. Any error is swallowed and leaves the combo unchanged.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim wadap As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dss As New DataSet
            wadap.Fill(dss)
            FrmPosicaoDivida.CmbSistema.DataSource = dss.Tables(0).DefaultView
            FrmPosicaoDivida.CmbSistema.DisplayMember = "coluna12"
            FrmPosicaoDivida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Resets the form's system and type selections.
    ''' </summary>
    Sub limpar()
        FrmPosicaoDivida.CmbSistema.SelectedValue = -1
        FrmPosicaoDivida.CmbTipo.SelectedItem = 0
    End Sub
End Class
