' Reconciles installment-plan records in SQL Server through two button handlers. Button3 realigns
' payment dates: for each plan group it asks verificaDataParc for the earliest payment among the
' debts inscribed on the plan's date, and when that is earlier it rewrites the plan's pagamento
' and then, through AtualizaDataDivida, the debts' data_inscricao_divida. Button4 compares each
' active plan's original amount with the Soma* totals, splits any per-tribute excess across
' installments and then rolls the seq-table correction, penalty and interest sums back with the
' Finan*Parcto methods. Every query shares CadSis.conn, and several methods call Open without
' checking state, so it must be closed between calls.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button4 uses it to split a tribute's difference into per-installment values through
    ''' ValorParcelas.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Adds diferenca to the stored multa_parcelamento instead of replacing it, so a negative value
    ''' lowers it. The row is matched on all eight keys. If nothing matches, nothing changes and no
    ''' error arises. Open is called without a state check, so the shared connection must be closed
    ''' on entry. Finally closes it even when the update throws.
    ''' </summary>
    Sub atualiza_multa(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal tributo As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal diferenca As Decimal)
        Dim strSQL As New SqlCommand("", CadSis.conn)
        strSQL.CommandText = "update tb_cadastro_financeiro_seq set multa_parcelamento = multa_parcelamento  + @diferenca where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and tributo=@tributo and cddivida=@cddivida and cdsubdivida = @cdsubdivida"
        strSQL.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        strSQL.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        strSQL.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        strSQL.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        strSQL.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        strSQL.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        strSQL.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        strSQL.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        strSQL.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = diferenca
        CadSis.conn.Open()
        Try
            strSQL.ExecuteNonQuery()
        Finally
            strSQL = Nothing
            CadSis.conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Walks every plan group and moves its payment date back to the earliest payment of the debts
    ''' inscribed on that date, keeping the debts' inscription date in step.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim dsPesquisa As New DataSet
        Dim strsql As String = ""
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim contribuinte As Double = 0
        Dim data_correta As Date
        Dim sdata As String = ""
        Dim data_parcelamento As Date

        ' Grouping makes each distinct key combination one row. Because pagamento is part of the
        ' group, a plan with several payment dates is visited once per date. The fixed cutoff on
        ' data_parcelamento limits which plans are checked.
        strsql = "select contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,pagamento from tb_cadastro_financeiro where data_parcelamento > '2014-01-01' group by contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,pagamento"
        Dim da As New SqlDataAdapter(strsql, CadSis.conn)
        ' The whole list is loaded before the loop, so updates made inside the loop do not change
        ' which groups are visited.
        da.Fill(dsPesquisa)
        For Each dt As DataRow In dsPesquisa.Tables(0).Rows
            ' Values are converted straight to Integer, Double and Date. A NULL in any of these
            ' columns raises InvalidCastException and ends the loop, while updates already made
            ' for earlier groups stay in place.
            cddivida = dt("cddivida_parc")
            cdsubdivida = dt("cdsubdivida_parc")
            sistema = dt("sistema")
            seqsistema = dt("seqsistema")
            contribuinte = dt("contribuinte")
            data_parcelamento = dt("pagamento")

            ' The plan's pagamento is passed as the inscription date. The lookup matches debts
            ' whose cddivida and cdsubdivida equal the plan's cddivida_parc and cdsubdivida_parc.
            ' It returns "" when no debt matches or when the earliest payment is NULL.
            sdata = verificaDataParc(contribuinte, sistema, seqsistema, cddivida, cdsubdivida, data_parcelamento)
            If sdata <> "" Then
                ' The date comes back as a String and is converted to Date here under the current
                ' culture, the same culture verificaDataParc used to turn it into text.
                data_correta = sdata
                ' Dates only move earlier. For example, with a group pagamento on day 10 and an
                ' earliest debt payment on day 3, the rows are rewritten to day 3. An equal or
                ' later date leaves them untouched.
                If data_correta < data_parcelamento Then
                    ' The modal box halts the loop at every correction until the user dismisses
                    ' it.
                    MsgBox("erro")

                    Dim cmdSQL As New SqlCommand("", CadSis.conn)
                    ' The old pagamento is part of the match, so rows of the same plan that have
                    ' other payment dates keep their own.
                    cmdSQL.CommandText = "update tb_cadastro_financeiro set pagamento = @data_correta where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and cddivida_parc = @cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and pagamento=@pagamento"
                    cmdSQL.Parameters.Add("@data_correta", SqlDbType.Date).Value = data_correta
                    cmdSQL.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
                    cmdSQL.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
                    cmdSQL.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                    cmdSQL.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida
                    cmdSQL.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida
                    cmdSQL.Parameters.Add("@pagamento", SqlDbType.Date).Value = data_parcelamento
                    CadSis.conn.Open()
                    Try
                        cmdSQL.ExecuteNonQuery()
                    Finally
                        cmdSQL = Nothing
                        CadSis.conn.Close()
                    End Try
                    ' Afterwards the plan's pagamento and its debts' data_inscricao_divida both
                    ' hold data_correta, which is the pairing verificaDataParc matches on.
                    AtualizaDataDivida(contribuinte, sistema, seqsistema, cddivida, cdsubdivida, data_parcelamento, data_correta)

                End If
            End If

            ' Processes pending window messages between groups so the form keeps repainting during
            ' a long run.
            My.Application.DoEvents()
        Next

        ' Shown after the loop whether or not any row was changed.
        MsgBox("Conversão Gerada com Sucesso!", 0 + 64, Nothing)
    End Sub

    ''' <summary>
    ''' Only rows still holding the old inscription date are rewritten, so a repeat call with the
    ''' same arguments changes nothing. Open is unconditional, so the connection must be closed on
    ''' entry.
    ''' </summary>
    Sub AtualizaDataDivida(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_inscricao_divida As Date, ByVal data_correta As Date)
        Dim strSQL As New SqlCommand("", CadSis.conn)
        strSQL.CommandText = "update tb_cadastro_financeiro set data_inscricao_divida=@data_correta where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_inscricao_divida=@data_inscricao_divida"
        strSQL.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        strSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        strSQL.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        strSQL.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        strSQL.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        strSQL.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
        strSQL.Parameters.Add("@data_correta", SqlDbType.Date).Value = data_correta
        CadSis.conn.Open()
        Try
            strSQL.ExecuteNonQuery()
        Finally
            strSQL = Nothing
            CadSis.conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' No return type is declared, so the result is an Object holding a String. Ascending order
    ''' puts the earliest payment first. SQL Server sorts NULL before any date, so a single NULL
    ''' payment among the matches yields "" even when other rows have dates.
    ''' </summary>
    Public Function verificaDataParc(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_inscricao_divida As Date)
        Dim maxpagamento As String = ""
        Try
            Dim strsql As String
            Dim dsPesquisa As New DataSet
            Dim dt As DataRow
            strsql = "Select pagamento from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_inscricao_divida=@data_inscricao_divida order by pagamento"
            Dim da As New SqlDataAdapter(strsql, CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.SelectCommand.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            da.Fill(dsPesquisa)


            If dsPesquisa.Tables.Count > 0 AndAlso dsPesquisa.Tables(0).Rows.Count > 0 Then
                ' An empty result skips this block and returns the same "" as a NULL date.
                dt = dsPesquisa.Tables(0).Rows(0)
                If Not IsDBNull(dt("pagamento")) Then
                    ' Assigning the Date to a String formats it with the current culture.
                    maxpagamento = dt("pagamento")
                End If
                Return (maxpagamento)
            End If
        Catch ex As Exception
            ' Rethrows the original exception unchanged, so a query failure reaches Button3
            ' instead of looking like "no date".
            Throw
        End Try
        Return (maxpagamento)
    End Function

    ''' <summary>
    ''' For each active plan from the chosen date onward, checks that the new totals cover the
    ''' original debt. When the extra amount differs from what the seq records hold, it tops up each
    ''' tribute whose seq total exceeds its stored value and then recomputes the plan's rolled-up
    ''' columns.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim dsPesquisa As New DataSet
        Dim strsql As String = ""
        Dim contribuinte As Double = 0
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0
        Dim cddivida_parc As Integer = 0
        Dim cdsubdivida_parc As Integer = 0
        Dim qtd_parcela As Integer = 0
        Dim data_parcelamento As Date
        Dim valor As Decimal = 0
        Dim valorSeq As Decimal = 0
        Dim corre_juros_multa_parcto As Decimal = 0
        Dim NumIdParc As Decimal = 0
        Dim valadiconar As Decimal = 0
        Dim diferenca As Decimal = 0
        Dim valorNaoConvertido As Decimal = 0
        Dim SeqParcelamento As Integer = 0
        Dim codTributo As Integer = 0
        Dim listValorSeqAtualiza As New ArrayList
        Dim valorparcela As New ArrayList
        Dim valorNaCadfin As Decimal = 0
        Dim ValorTributoCadfinSeq As Decimal = 0
        Dim ValorOriginalCadfinSeq As Decimal = 0
        ' Excluded plans (data_exclusao set) are skipped. TxtParcelamento's date is an inclusive
        ' lower bound.
        strsql = "select * from tb_parcelamento where data_exclusao is null and data_parcelamento >= @data_parcelamento order by id"
        Dim da As New SqlDataAdapter(strsql, CadSis.conn)
        da.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = TxtParcelamento.Value.Date
        da.Fill(dsPesquisa)

        For Each dt As DataRow In dsPesquisa.Tables(0).Rows
            ' These two are reset for each plan, while diferenca and valorNaoConvertido carry over
            ' across plans.
            SeqParcelamento = 0
            ValorTributoCadfinSeq = 0
            contribuinte = dt("contribuinte")
            sistema = dt("sistema")
            ' The plan's cadastro is what the helpers receive as their seqsistema argument.
            cadastro = dt("cadastro")
            cddivida_parc = dt("cddivida_parc")
            cdsubdivida_parc = dt("cdsubdivida_parc")
            qtd_parcela = dt("qtd_parcela")
            data_parcelamento = dt("data_parcelamento")

            ' valor sums the original records of this plan date. The correction, interest and
            ' penalty sum covers every plan date with the same keys.
            valor = SomaValorParcelado(contribuinte, sistema, cadastro, cddivida_parc, cdsubdivida_parc, data_parcelamento)
            corre_juros_multa_parcto = SomaCorreJurMul_Parcto(contribuinte, sistema, cadastro, cddivida_parc, cdsubdivida_parc)
            valorSeq = SomaValorParceladoNovo(contribuinte, sistema, cadastro, cddivida_parc, cdsubdivida_parc)
            ' A shortfall is only accumulated and the plan is skipped. For example, valor 1000 and
            ' valorSeq 950 add 50 to valorNaoConvertido.
            If valorSeq < valor Then
                MsgBox("Parcelamento Menor que divida Original, montar Relatorio!")
                valorNaoConvertido = valorNaoConvertido + (valor - valorSeq)
            Else
                ' Excess of the new total over the original, plus correction, interest and
                ' penalty. For example, valorSeq 1100, valor 1000 and a 30 sum give 130.
                NumIdParc = valorSeq - valor
                valadiconar = SomaCorreValorParceladoNovo(sistema, cadastro, cddivida_parc, cdsubdivida_parc)
                If Not corre_juros_multa_parcto = 0 Then
                    NumIdParc = NumIdParc + corre_juros_multa_parcto
                End If
                ' Exact Decimal equality: a plan whose figure matches valadiconar to the cent is
                ' left alone.
                If NumIdParc <> valadiconar Then
                    listValorSeqAtualiza = TributoOrigem(sistema, cadastro, cddivida_parc, cdsubdivida_parc, data_parcelamento)

                    For Each itemTributo As Object In listValorSeqAtualiza

                        ' Each item is "seq-value". For "3-150.25", InStr gives 2, so the sequence
                        ' is "3" and the value is "150.25". An item without "-" makes InStr return
                        ' 0, and Mid with length -1 then throws.
                        codTributo = InStr(itemTributo, "-")
                        SeqParcelamento = Mid(itemTributo, 1, codTributo - 1)
                        ' Up to 90 characters after the first "-" are taken. The text is converted
                        ' to Decimal under the current culture.
                        valorNaCadfin = Mid(itemTributo, codTributo + 1, 90)

                        ValorTributoCadfinSeq = SomaValorSeqTrib(sistema, cadastro, cddivida_parc, cdsubdivida_parc, SeqParcelamento)


                        ' Only a tribute whose seq total exceeds the stored value is adjusted. An
                        ' equal or smaller total leaves it as it is.
                        If ValorTributoCadfinSeq > valorNaCadfin Then

                            diferenca = ValorTributoCadfinSeq - valorNaCadfin
                            ' The first element of the returned list goes to
                            ' AtualizaValoresParcela1, and the second goes to
                            ' AtualizaValoresParcela2 only when the plan has more than one
                            ' installment.
                            valorparcela = objGeral.ValorParcelas(diferenca, qtd_parcela, 0)

                            AtualizaValoresParcela1(sistema, cadastro, cddivida_parc, cdsubdivida_parc, SeqParcelamento, valorparcela(0))
                            If qtd_parcela > 1 Then
                                AtualizaValoresParcela2(sistema, cadastro, cddivida_parc, cdsubdivida_parc, SeqParcelamento, valorparcela(1))
                            End If
                        End If

                    Next
                    ' The three rollups run once per plan, after the tribute loop, so each
                    ' recomputes totals after all of that plan's adjustments.
                    FinanCorreParcto(sistema, cadastro, cddivida_parc, cdsubdivida_parc)
                    FinanMultaParcto(sistema, cadastro, cddivida_parc, cdsubdivida_parc)
                    FinanJurosParcto(sistema, cadastro, cddivida_parc, cdsubdivida_parc)
                End If


            End If
            My.Application.DoEvents()
        Next
        ' diferenca here is the last difference computed in the run, or 0 if none was.
        ' valorNaoConvertido is the sum of every shortfall.
        MsgBox("Conversão Gerada com Sucesso: " & diferenca & " parcelamento menor: " & valorNaoConvertido, 0 + 64, Nothing)
    End Sub

    ''' <summary>
    ''' Overwrites correcao_parcelamento on the plan's financial rows with the sum of the matching
    ''' seq rows. The sum is grouped by installment and ignores tributo, so all tributes of an
    ''' installment add together.
    ''' </summary>
    Sub FinanCorreParcto(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try

            Dim strSQL As New SqlCommand("", CadSis.conn)
            ' Seq rows of 10 and 5 for the same sistema, seqsistema, ano, mes, parcela and debt
            ' set the row to 15. Rows with no seq match are skipped by the inner join and keep
            ' their value. A group whose values are all NULL sums to NULL and writes NULL.
            strSQL.CommandText = "UPDATE t1 SET t1.correcao_parcelamento = t2.field2Sum FROM tb_cadastro_financeiro t1 INNER JOIN (SELECT sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida, SUM(correcao_parcelamento) AS field2Sum FROM tb_cadastro_financeiro_seq GROUP BY sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida) AS t2 ON t2.sistema = t1.sistema AND t2.seqsistema = t1.seqsistema AND t2.ano = t1.ano AND t2.mes = t1.mes and t2.parcela = t1.parcela and  t2.cddivida = t1.cddivida and  t2.cdsubdivida = t1.cdsubdivida  WHERE t1.sistema =@sistema AND t1.seqsistema =@seqsistema AND t1.cddivida =@cddivida AND t1.cdsubdivida =@cdsubdivida"

            strSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            strSQL.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            strSQL.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            strSQL.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            strSQL.Connection = CadSis.conn
            ' Opens only when closed, so this also works if the caller left the connection open.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            strSQL.ExecuteNonQuery()
            CadSis.conn.Close()
        Catch ex As Exception
            Throw
        Finally
            ' Closing an already closed connection has no effect, so the second Close after a
            ' successful run is harmless.
            CadSis.conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same rollup as FinanCorreParcto, applied to multa_parcelamento.
    ''' </summary>
    Sub FinanMultaParcto(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try

            Dim strSQL As New SqlCommand("", CadSis.conn)
            strSQL.CommandText = "UPDATE t1 SET t1.multa_parcelamento = t2.field2Sum FROM tb_cadastro_financeiro t1 INNER JOIN ( SELECT sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, SUM (multa_parcelamento) AS field2Sum FROM tb_cadastro_financeiro_seq GROUP BY sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida ) AS t2 ON t2.sistema = t1.sistema AND t2.seqsistema = t1.seqsistema AND t2.ano = t1.ano AND t2.mes= t1.mes and t2.parcela = t1.parcela and  t2.cddivida = t1.cddivida and  t2.cdsubdivida = t1.cdsubdivida WHERE t1.sistema =@sistema AND t1.seqsistema =@seqsistema AND t1.cddivida =@cddivida AND t1.cdsubdivida =@cdsubdivida"
            strSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            strSQL.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            strSQL.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            strSQL.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            strSQL.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            strSQL.ExecuteNonQuery()
            CadSis.conn.Close()
        Catch ex As Exception
            Throw
        Finally
            CadSis.conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same rollup as FinanCorreParcto, applied to juros_parcelamento.
    ''' </summary>
    Sub FinanJurosParcto(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try

            Dim strSQL As New SqlCommand("", CadSis.conn)
            strSQL.CommandText = "UPDATE t1 SET t1.juros_parcelamento = t2.field2Sum FROM tb_cadastro_financeiro t1 INNER JOIN ( SELECT sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, SUM (juros_parcelamento) AS field2Sum FROM tb_cadastro_financeiro_seq GROUP BY sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida ) AS t2 ON t2.sistema = t1.sistema AND t2.seqsistema = t1.seqsistema AND t2.ano = t1.ano AND t2.mes= t1.mes and t2.parcela = t1.parcela and  t2.cddivida = t1.cddivida and  t2.cdsubdivida = t1.cdsubdivida WHERE t1.sistema =@sistema AND t1.seqsistema =@seqsistema AND t1.cddivida =@cddivida AND t1.cdsubdivida =@cdsubdivida"
            strSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            strSQL.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            strSQL.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            strSQL.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            strSQL.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            strSQL.ExecuteNonQuery()
            CadSis.conn.Close()
        Catch ex As Exception
            Throw
        Finally
            CadSis.conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Total valor of the records this plan covers on the given plan date, returned as an Object
    ''' holding a Decimal.
    ''' </summary>
    Public Function SomaValorParcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date)
        Dim valor As Decimal = 0
        Try
            Dim strsql As String
            Dim dsPesquisa As New DataSet
            Dim dt As DataRow
            strsql = "select sum(valor) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento"
            Dim da As New SqlDataAdapter(strsql, CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            da.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            da.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento

            da.Fill(dsPesquisa)


            ' A SUM without GROUP BY always yields one row, and that row holds NULL when nothing
            ' matches, so Rows(0) exists and the NULL branch gives 0.
            If dsPesquisa.Tables.Count > 0 Then
                dt = dsPesquisa.Tables(0).Rows(0)
                If Not IsDBNull(dt(0)) Then
                    valor = dt(0)
                Else
                    valor = 0
                End If
            Else
                valor = 0
            End If
            Return (valor)
        Catch ex As Exception
            ' A query failure is passed on to the caller rather than read as having no records.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Like SomaValorParcelado, but each row's valor is reduced by its correction, interest and
    ''' penalty. For example, valor 130, correction 20, interest NULL and penalty 10 contribute 100.
    ''' </summary>
    Public Function SomaValorParcelado1(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date)
        Dim valor As Decimal = 0
        Try
            Dim strsql As String
            Dim dsPesquisa As New DataSet
            Dim dt As DataRow
            ' ISNULL makes a missing correction, interest or penalty count as zero here.
            ' SomaCorreJurMul_Parcto treats them the same way.
            strsql = "select sum(valor - (isnull(correcao_parcelamento,0) + isnull(juros_parcelamento,0) + isnull(multa_parcelamento,0))) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento"
            Dim da As New SqlDataAdapter(strsql, CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            da.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            da.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento

            da.Fill(dsPesquisa)


            If dsPesquisa.Tables.Count > 0 Then
                dt = dsPesquisa.Tables(0).Rows(0)
                If Not IsDBNull(dt(0)) Then
                    valor = dt(0)
                Else
                    valor = 0
                End If
            Else
                valor = 0
            End If
            Return (valor)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sum of correction, interest and penalty for rows matched only by sistema and wcoddivlan,
    ''' with no plan keys. No rows gives 0.
    ''' </summary>
    Public Function SomaCorreJurMul_ParctoNovo(ByVal sistema As Integer, ByVal wcoddivlan As Double)
        Dim valor As Decimal = 0
        Try
            Dim strsql As String
            Dim dsPesquisa As New DataSet
            Dim dt As DataRow
            ' ISNULL makes a NULL component count as zero, as in SomaCorreJurMul_Parcto.
            strsql = "select sum(isnull(correcao_parcelamento,0) + isnull(juros_parcelamento,0) + isnull(multa_parcelamento,0)) from tb_cadastro_financeiro where sistema=@sistema and wcoddivlan= @wcoddivlan"
            Dim da As New SqlDataAdapter(strsql, CadSis.conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@wcoddivlan", SqlDbType.BigInt).Value = wcoddivlan
            da.Fill(dsPesquisa)


            If dsPesquisa.Tables.Count > 0 Then
                dt = dsPesquisa.Tables(0).Rows(0)
                If Not IsDBNull(dt(0)) Then
                    valor = dt(0)
                Else
                    valor = 0
                End If
            Else
                valor = 0
            End If
            Return (valor)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Correction, interest and penalty total for a plan's records. Button4 adds it to the excess
    ''' before comparing.
    ''' </summary>
    Public Function SomaCorreJurMul_Parcto(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer)
        Dim valor As Decimal = 0
        Try
            Dim strsql As String
            Dim dsPesquisa As New DataSet
            Dim dt As DataRow
            ' ISNULL makes a NULL column count as zero, so the other columns of that row still
            ' count. For example, correction 10, interest NULL and penalty 5 adds 15. Unlike
            ' SomaValorParcelado, this has no data_parcelamento filter, so it
            ' covers every plan date with the same keys.
            strsql = "select sum(isnull(correcao_parcelamento,0) + isnull(juros_parcelamento,0) + isnull(multa_parcelamento,0)) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc"
            Dim da As New SqlDataAdapter(strsql, CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            da.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            da.Fill(dsPesquisa)


            If dsPesquisa.Tables.Count > 0 Then
                dt = dsPesquisa.Tables(0).Rows(0)
                If Not IsDBNull(dt(0)) Then
                    valor = dt(0)
                Else
                    valor = 0
                End If
            Else
                valor = 0
            End If
            Return (valor)
        Catch ex As Exception
            ' Any failure is reported as 0 instead of rethrown, so in Button4 the excess is then
            ' compared without the correction, interest and penalty.
            Return (0)
        End Try
    End Function

    ''' <summary>
    ''' Sums the non-excluded tb_calculo_iptu values for the exercise ano and the cadastro given as
    ''' seqsistema. No rows gives 0.
    ''' </summary>
    Public Function SomaCalculo(ByVal seqsistema As Double, ByVal ano As Integer, ByVal valor As Decimal)
        Dim numerodois As Decimal = 0
        Try
            Dim strsql As String
            Dim dsPesquisa As New DataSet
            Dim dt As DataRow
            strsql = "select sum(valor) from tb_calculo_iptu where exercicio=@exercicio and cadastro=@cadastro and data_exclusao is null"
            Dim da As New SqlDataAdapter(strsql, CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            da.Fill(dsPesquisa)


            If dsPesquisa.Tables.Count > 0 Then
                dt = dsPesquisa.Tables(0).Rows(0)
                If Not IsDBNull(dt(0)) Then
                    numerodois = dt(0)
                Else
                    numerodois = 0
                End If
            Else
                numerodois = 0
            End If
            Return (numerodois)
        Catch ex As Exception
            ' Any query error also yields 0, indistinguishable from an empty sum.
            Return (0)
        End Try
    End Function

End Class
