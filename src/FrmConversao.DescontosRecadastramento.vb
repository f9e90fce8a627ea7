' Runs two batch conversions from form buttons against the shared connection conn, which every
' write opens only if closed and closes right after. Button18 takes each tb_parcelamento record
' and, per tributo, compares the current sum in tb_cadastro_financeiro_seq with the original sum
' from TributoOrigem. It then writes the difference into correcao_parcelamento through
' AtualizaValoresParcela1 and AtualizaValoresParcela2, and ends with the FinanCorreParcto,
' FinanMultaParcto and FinanJurosParcto calls. Button19 compares recadastramento rows with
' tb_cadastro_iptu for a fixed exercicio and overwrites only the fields whose difference exceeds a
' tolerance, setting the lado flag as it goes. AtualizaDescontoFinanSeq separately spreads a
' discount percentage over each row's fine and interest and checks the total against an expected
' value.
Imports System.data.SqlClient
Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies a percentage discount to every tb_cadastro_financeiro_seq row of one sistema,
    ''' seqsistema, cddivida and cdsubdivida. It writes each row's share into desconto_parcelamento
    ''' and then compares the accumulated total with valordesconto.
    ''' </summary>
    Sub AtualizaDescontoFinanSeq(ByVal sistema As Int32, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal desconto As Decimal, ByVal valordesconto As Decimal)

        Dim ano1 As Integer = 0
        Dim mes1 As Integer = 0
        Dim parcela1 As Integer = 0
        Dim tributo1 As Integer = 0

        Dim multa_parc1 As Decimal = 0
        Dim juros_parc1 As Decimal = 0
        Dim desconto_calculado As Decimal = 0
        Dim desconto_total As Decimal = 0

        Dim data1 As DataSet = New DataSet
        ' The adapter fills while the connection is closed, so Fill opens and closes it itself;
        ' the loop below then reopens it for each update.
        Dim adp1 As SqlDataAdapter = New SqlDataAdapter("select * from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida order by tributo", conn)
        adp1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        adp1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        adp1.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        adp1.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        adp1.Fill(data1)

        For Each dtrow1 As DataRow In data1.Tables(0).Rows
            multa_parc1 = 0
            juros_parc1 = 0
            desconto_calculado = 0

            ' These four row values, together with the method's key arguments, form the WHERE
            ' clause that pins the update to exactly this row.
            ano1 = dtrow1("ano")
            mes1 = dtrow1("mes")
            parcela1 = dtrow1("parcela")
            tributo1 = dtrow1("tributo")

            multa_parc1 = dtrow1("multa_parcelamento")
            juros_parc1 = dtrow1("juros_parcelamento")

            ' The discount covers only multa plus juros, rounded per row before summing. For
            ' example, multa 10.00, juros 5.00 and desconto 20 give 15.00 * 20 / 100 = 3.00.
            ' Math.Round uses banker's rounding here, so 0.125 becomes 0.12.
            desconto_calculado = Math.Round(((((multa_parc1 + juros_parc1) * desconto) / 100)), 2)
            ' Rounding each row first means desconto_total can differ by a few cents from rounding
            ' the overall sum, and the final comparison is exact.
            desconto_total = desconto_total + desconto_calculado


            Dim cmd3 As SqlCommand = New SqlCommand("", conn)
            cmd3.CommandText = "update tb_cadastro_financeiro_seq set desconto_parcelamento=@desconto_parcelamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
            cmd3.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd3.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd3.Parameters.Add("@ano", SqlDbType.Int).Value = ano1
            cmd3.Parameters.Add("@mes", SqlDbType.Int).Value = mes1
            cmd3.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela1
            cmd3.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd3.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd3.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo1
            cmd3.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_calculado
            ' Opening only when closed tolerates a connection already left open; closing after
            ' each statement leaves conn closed for the next caller.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd3.ExecuteNonQuery()
            conn.Close()
            adp1 = Nothing

        Next


        ' Only a message is shown on mismatch; the rows already updated keep their new values.
        If valordesconto <> desconto_total Then
            MsgBox("Erro na conversao")
        End If
        Return
    End Sub

    ''' <summary>
    ''' Gives, per tributo, the original amount of one parcelamento: the sum of valor minus
    ''' correcao, juros and multa (nulls count as 0). It covers the seq rows whose
    ''' tb_cadastro_financeiro row matches on the full key and carries this cddivida_parc,
    ''' cdsubdivida_parc and data_parcelamento. It returns an ArrayList of strings "tributo-amount",
    ''' which Button18 splits at the first dash.
    ''' </summary>
    Function TributoOrigem(ByVal sistema As Int32, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date)
        Dim valor As Decimal = 0
        Dim lista As ArrayList = New ArrayList
        Try
            Dim data_tributo As DataSet = New DataSet
            Dim adp As SqlDataAdapter = New SqlDataAdapter("select tb_cadastro_financeiro_seq.tributo,sum(tb_cadastro_financeiro_seq.valor - (isnull(tb_cadastro_financeiro_seq.correcao_parcelamento,0) + isnull(tb_cadastro_financeiro_seq.juros_parcelamento,0) + isnull(tb_cadastro_financeiro_seq.multa_parcelamento,0))) from tb_cadastro_financeiro_Seq inner join tb_cadastro_financeiro on tb_cadastro_financeiro_seq.sistema=tb_cadastro_financeiro.sistema and tb_cadastro_financeiro_seq.seqsistema=tb_cadastro_financeiro.seqsistema and tb_cadastro_financeiro_seq.ano = tb_cadastro_financeiro.ano and tb_cadastro_financeiro_seq.mes = tb_cadastro_financeiro.mes and tb_cadastro_financeiro_seq.parcela=tb_cadastro_financeiro.parcela and tb_cadastro_financeiro_seq.cddivida = tb_cadastro_financeiro.cddivida and tb_cadastro_financeiro_seq.cdsubdivida=tb_cadastro_financeiro.cdsubdivida where tb_cadastro_financeiro.sistema= @sistema and tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.cddivida_parc=@cddivida_parc and tb_cadastro_financeiro.cdsubdivida_parc=@cdsubdivida_parc and tb_cadastro_financeiro.data_parcelamento=@data_parcelamento group by tributo", conn)
            adp.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adp.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            adp.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            adp.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            adp.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            adp.Fill(data_tributo)


            For Each dtrow_tributo As DataRow In data_tributo.Tables(0).Rows
                ' The string pairs the tributo with its amount; a negative amount such as
                ' "3--12.50" still parses, because the caller splits at the first dash only.
                lista.Add(dtrow_tributo(0) & "-" & dtrow_tributo(1))
            Next
            Return (lista)

        Catch ex As Exception

            ' Any error is passed on to the caller.
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Returns the current sum of valor for one tributo of the plan's key, or 0 when no row
    ''' matches.
    ''' </summary>
    Function SomaValorSeqTrib(ByVal sistema As Int32, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer)
        Dim valor As Decimal = 0
        Try
            Dim data As DataSet = New DataSet
            Dim adp As SqlDataAdapter = New SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo", conn)
            adp.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            adp.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            adp.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            adp.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            adp.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            adp.Fill(data)
            ' A SUM query always returns one row, so Rows(0) exists; the row holds DBNull when
            ' nothing matched, which is mapped to 0.
            If data.Tables.Count > 0 Then
                Dim dtrow As DataRow = data.Tables(0).Rows(0)
                If Not IsDBNull(dtrow(0)) Then
                    valor = dtrow(0)
                Else
                    valor = 0
                End If
            Else
                valor = 0
            End If

            Return (valor)
        Catch ex As Exception
            ' Any error is passed on to the caller.
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Overwrites correcao_parcelamento with valor on the parcela 1 rows of one tributo and zeroes
    ''' its multa, juros and desconto. Rows with parcela &gt; 1 are left to AtualizaValoresParcela2.
    ''' </summary>
    Sub AtualizaValoresParcela1(ByVal sistema As Int32, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal)
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            cmd.CommandText = "UPDATE tb_Cadastro_financeiro_Seq set correcao_parcelamento=@valor,multa_parcelamento=0,juros_parcelamento=0,desconto_parcelamento=0 where sistema=@sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo and parcela=1"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            ' Closing in the Catch keeps conn closed even when the update fails, before the
            ' exception reaches Button18.
            conn.Close()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears desconto_parcelamento on every row of the key, across all tributos and parcelas.
    ''' Button18 uses it before the Finan calls when the plan covers only part of the debt.
    ''' </summary>
    Sub AtualizaValoresZerando(ByVal sistema As Int32, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            cmd.CommandText = "UPDATE tb_Cadastro_financeiro_Seq set desconto_parcelamento=0 where sistema=@sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            conn.Close()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same update as AtualizaValoresParcela1, but for every parcela after the first, so all later
    ''' installments get the same value.
    ''' </summary>
    Sub AtualizaValoresParcela2(ByVal sistema As Int32, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal)
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            cmd.CommandText = "UPDATE tb_Cadastro_financeiro_Seq set correcao_parcelamento=@valor,multa_parcelamento=0,juros_parcelamento=0,desconto_parcelamento=0 where sistema=@sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo and parcela>1"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            conn.Close()
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' For each active parcelamento on or after the chosen date, rebuilds the per-tributo
    ''' correction so that the installment rows match the difference between current and original
    ''' amounts. The three Finan calls run afterwards on the same key.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim data As DataSet = New DataSet
        Dim sql As String = ""
        Dim contribuinte As Double = 0
        Dim sistema As Int32 = 0
        Dim seqsistema As Double = 0
        Dim cddivida As Int32 = 0
        Dim cdsubdivida As Int32 = 0
        Dim total As Decimal = 0
        Dim totalparcelando As Decimal = 0
        Dim parcialtributo As Decimal = 0
        Dim totalparcial As Decimal = 0
        Dim valor_por_parcela As Decimal = 0
        Dim diftrib As Decimal = 0
        Dim diferencaparc As Decimal = 0
        Dim multa_parc As Decimal = 0
        Dim restante As Decimal = 0


        Dim lista As ArrayList = New ArrayList
        Dim listaparcela As ArrayList = New ArrayList
        Dim qtdparcela As Integer = 0
        Dim tributo As Integer = 0
        Dim totalorigem As Decimal = 0
        Dim posicao As Integer = 0
        Dim totaltrib As Decimal = 0




        ' Only records with no data_exclusao are processed, in id order, starting from the date
        ' picked in TxtParcelamento.
        sql = "select * from tb_parcelamento where data_exclusao is null and data_parcelamento >= @data_parcelamento order by id"

        Dim adp As SqlDataAdapter = New SqlDataAdapter(sql, conn)
        adp.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = TxtParcelamento.Value.Date
        adp.Fill(data)

        Dim Dat_parc As DateTime

        For Each dtrow As DataRow In data.Tables(0).Rows
            tributo = 0
            totalorigem = 0
            contribuinte = dtrow("contribuinte")
            sistema = dtrow("sistema")
            seqsistema = dtrow("cadastro")
            cddivida = dtrow("cddivida_parc")
            cdsubdivida = dtrow("cdsubdivida_parc")
            qtdparcela = dtrow("qtd_parcela")
            Dat_parc = dtrow("data_parcelamento")

            ' total and totalparcelando are compared below to choose between a partial-debt case
            ' and a full per-tributo recalculation.
            total = SomaValorParcelado1(contribuinte, sistema, seqsistema, cddivida, cdsubdivida, Dat_parc)

            totalparcelando = SomaValorParceladoNovo(contribuinte, sistema, seqsistema, cddivida, cdsubdivida)
            'pegando o total do parcelamento
            If totalparcelando < total Then
                'Não esta pegando toda a divida , so uma parte , parcela paga , por exemplo

                AtualizaValoresZerando(sistema, seqsistema, cddivida, cdsubdivida)
                ' In the partial case no correction is rewritten; only the discounts are zeroed
                ' before the three Finan calls, which run in the same order as in the other
                ' branch.
                FinanCorreParcto(sistema, seqsistema, cddivida, cdsubdivida)
                FinanMultaParcto(sistema, seqsistema, cddivida, cdsubdivida)
                FinanJurosParcto(sistema, seqsistema, cddivida, cdsubdivida)

            Else


                ' The list has one entry per tributo that existed when the plan was made on
                ' Dat_parc.
                lista = TributoOrigem(sistema, seqsistema, cddivida, cdsubdivida, Dat_parc) 'chamando o tributo original do parcelamento
                'percorre a lista com o tributo e o total
                For Each vlista In lista
                    ' Splits "tributo-amount" at the first dash. Mid reads at most 90 characters
                    ' after it, which is enough for any decimal amount.
                    posicao = InStr(vlista, "-")
                    tributo = Mid(vlista, 1, posicao - 1)
                    totalorigem = Mid(vlista, posicao + 1, 90)
                    totaltrib = SomaValorSeqTrib(sistema, seqsistema, cddivida, cdsubdivida, tributo) 'SOMA O VALOR DE CADA TRIBUTO DO PARCELAMENTO  
                    ' diftrib is positive here and zero or negative in the Else branch, and both
                    ' branches store it the same way.
                    If totaltrib > totalorigem Then
                        'quando o total do tributo é maior calculdo pelo parcelamento
                        diftrib = totaltrib - totalorigem
                        ' ValorParcelas splits diftrib over qtdparcela installments. Element 0
                        ' goes to parcela 1 and element 1 to every later parcela, so, for example,
                        ' totaltrib 150 and totalorigem 100 give diftrib 50 spread over the plan.
                        listaparcela = objGeral.ValorParcelas(diftrib, qtdparcela, 0)
                        AtualizaValoresParcela1(sistema, seqsistema, cddivida, cdsubdivida, tributo, listaparcela(0))
                        ' With a single installment only element 0 is used, so element 1 is never
                        ' read.
                        If qtdparcela > 1 Then AtualizaValoresParcela2(sistema, seqsistema, cddivida, cdsubdivida, tributo, listaparcela(1))
                    Else
                        'quando o total do tributo é menor que o calculdo pelo parcelamento
                        diftrib = totaltrib - totalorigem
                        ' A negative diftrib is split the same way, so the correction lowers each
                        ' installment.
                        listaparcela = objGeral.ValorParcelas(diftrib, qtdparcela, 0)

                        AtualizaValoresParcela1(sistema, seqsistema, cddivida, cdsubdivida, tributo, listaparcela(0))
                        If qtdparcela > 1 Then AtualizaValoresParcela2(sistema, seqsistema, cddivida, cdsubdivida, tributo, listaparcela(1))
                    End If
                Next
                ' These run after all tributos of the plan have been rewritten, so they see the
                ' final correcao values and zeroed multa, juros and desconto.
                FinanCorreParcto(sistema, seqsistema, cddivida, cdsubdivida)
                FinanMultaParcto(sistema, seqsistema, cddivida, cdsubdivida)
                FinanJurosParcto(sistema, seqsistema, cddivida, cdsubdivida)
            End If
            ' Lets the form repaint and handle input between plans during a long run.
            My.Application.DoEvents()
        Next

        ' diftrib shows the value from the last tributo processed, not a sum over all plans.
        MsgBox("Conversão Gerada com Sucesso: " & diftrib & " parcelamento menor: " & restante, MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Compares every recadastramento row with its tb_cadastro_iptu record for the fixed exercicio.
    ''' It logs the change through GravarTabelaAlteracao, then updates each field whose difference
    ''' exceeds its tolerance, or marks lado 'N' when nothing differs.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim data As DataSet = New DataSet
        Dim sql As String = ""
        Dim testada As Decimal = 0
        Dim edificacao As Decimal = 0
        Dim terreno As Decimal = 0
        Dim terreno_iptu As Decimal = 0
        Dim edifi_iptu As Decimal = 0
        Dim testada_iptu As Decimal = 0
        Dim tipo_layout As Integer = 0
        Dim cadastro As Double = 0
        Dim tipo_imove As Integer = 0
        Dim diferenca As Decimal = 0

        Dim flagtipoconst As String = ""
        Dim flagterreno As String = ""
        Dim flagedifi As String = ""
        Dim flagtestada As String = ""

        sql = "select * from recadastramento order by cadastro"

        Dim adp As SqlDataAdapter = New SqlDataAdapter(sql, conn)
        adp.Fill(data)
        For Each dtrow As DataRow In data.Tables(0).Rows
            flagtipoconst = ""
            flagterreno = ""
            flagedifi = ""
            flagtestada = ""
            cadastro = dtrow("cadastro")
            testada = dtrow("testada")
            edificacao = dtrow("edificacao")
            terreno = dtrow("terreno")
            tipo_imove = dtrow("tipo_imove")
            Dim cmdcad As SqlCommand = New SqlCommand("", conn)
            Dim qtd As Integer = 0
            ' Counting first ensures that Rows(0) below exists; a missing record only triggers the
            ' message in the Else branch.
            cmdcad.CommandText = "Select count(*) from tb_cadastro_iptu where cadastro = @cadastro and exercicio = 2018"
            cmdcad.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmdcad.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            qtd = cmdcad.ExecuteScalar()
            conn.Close()
            If qtd > 0 Then
                Dim data_cad As DataSet = New DataSet
                Dim adp_cad As SqlDataAdapter = New SqlDataAdapter("Select codigo_tipodeconstrucao,terreno,edificacao,testada_imovel from tb_cadastro_iptu where cadastro = @codigo and exercicio=2018", conn)
                adp_cad.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = cadastro
                adp_cad.Fill(data_cad)
                ' Only the first matching row is compared when several exist for the same cadastro
                ' and exercicio.
                Dim dtrow_cad As DataRow = data_cad.Tables(0).Rows(0)
                ' Values go through ToString and then convert to Decimal; a DBNull becomes an
                ' empty string, which does not convert and raises an exception.
                terreno_iptu = dtrow_cad("terreno").ToString
                edifi_iptu = dtrow_cad("edificacao").ToString
                testada_iptu = dtrow_cad("testada_imovel").ToString
                ' A null construction type counts as 0, so it differs from any tipo_imove other
                ' than 0.
                If Not IsDBNull(dtrow_cad("codigo_tipodeconstrucao")) Then tipo_layout = dtrow_cad("codigo_tipodeconstrucao").ToString Else tipo_layout = 0
                diferenca = terreno_iptu - terreno
                ' The terreno tolerance is 10 on either side, with strict bounds: iptu 250 against
                ' survey 238 gives 12 and is flagged, while a difference of exactly 10 is not.
                If diferenca < -10 Or diferenca > 10 Then
                    flagterreno = "S"
                End If
                diferenca = edifi_iptu - edificacao
                ' Edificacao uses a tolerance of 5 and testada uses 0.5, with the same strict
                ' comparison.
                If diferenca < -5 Or diferenca > 5 Then
                    flagedifi = "S"
                End If
                diferenca = testada_iptu - testada
                If diferenca < -0.5 Or diferenca > 0.5 Then
                    flagtestada = "S"
                End If
                ' The construction type must match exactly; there is no tolerance.
                If tipo_layout <> tipo_imove Then
                    flagtipoconst = "S"
                End If
                If flagedifi = "S" Or flagterreno = "S" Or flagtestada = "S" Or flagtipoconst = "S" Then
                    ' The change is recorded once per cadastro, before any field is overwritten.
                    GravarTabelaAlteracao(2018, cadastro)
                    If flagedifi = "S" Then
                        ' Each flagged field is overwritten with the survey value, independently
                        ' of the others.
                        AtualizaEdificacao(cadastro, edificacao)

                    End If
                    If flagterreno = "S" Then
                        AtualizaTerreno(cadastro, terreno)

                    End If
                    If flagtestada = "S" Then
                        AtualizaTestada(cadastro, testada)

                    End If
                    If flagtipoconst = "S" Then
                        AtualizaTipoConstrucao(cadastro, tipo_imove)

                    End If
                Else
                    ' Reached only when all four values are within tolerance, and it sets lado to
                    ' 'N'.
                    AtualizaTipoFer(cadastro)
                End If

                ' Shows the cadastro just handled; Refresh repaints the label immediately.
                lblstatus.Text = cadastro
                lblstatus.Refresh()
            Else
                ' This message is modal, so the batch waits for each cadastro that is missing from
                ' tb_cadastro_iptu.
                MsgBox("Cadastro Nao Encontrado no Cadastro Imobiliario")
            End If

            My.Application.DoEvents()

        Next

        MsgBox("Final da Operação", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Sets lado to 'N' on the record of this cadastro for the fixed exercicio.
    ''' </summary>
    Sub AtualizaTipoFer(ByVal cadastro As Double)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_iptu set lado='N' where cadastro=@cadastro and exercicio=2018"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Writes the survey construction type and sets lado to 'S'.
    ''' </summary>
    Sub AtualizaTipoConstrucao(ByVal cadastro As Double, ByVal codigo As Int32)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_iptu set codigo_tipodeconstrucao = @codigo,lado='S' where cadastro=@cadastro and exercicio=2018"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Writes the survey terreno value and leaves lado unchanged.
    ''' </summary>
    Sub AtualizaTerreno(ByVal cadastro As Double, ByVal terreno As Decimal)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_iptu set terreno = @codigo where cadastro=@cadastro and exercicio=2018"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@codigo", SqlDbType.Decimal).Value = terreno
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Writes the survey edificacao value and leaves lado unchanged.
    ''' </summary>
    Sub AtualizaEdificacao(ByVal cadastro As Double, ByVal edificacao As Decimal)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_iptu set edificacao = @codigo where cadastro=@cadastro and exercicio=2018"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@codigo", SqlDbType.Decimal).Value = edificacao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Writes the survey testada into testada_imovel and sets lado to 'S'.
    ''' </summary>
    Sub AtualizaTestada(ByVal cadastro As Double, ByVal testada As Decimal)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_iptu set testada_imovel = @codigo,lado='S' where cadastro=@cadastro and exercicio=2018"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@codigo", SqlDbType.Decimal).Value = testada
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

End Class
