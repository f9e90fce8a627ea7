' Builds a per-user summary of payments on registered debt for a date range and writes it into
' tb_rel_resumo as one row per account and amount. GerarRelatorio reads the joined payment rows
' and nets each one against its installment-agreement amounts and discounts. It also resolves the
' row's system code through BuscaSistema and BuscaOrigemSistema100, then passes the amounts to
' GravaPlano. GravaPlano maps each amount to an account id from tb_tributos, checks the id with
' BuscaIDPlanoLocal and inserts rows through GravarRelResumo, tagged with the random code that
' GerarRelatorio returns. The WErro field is shared between GerarRelatorio and GravaPlano, and
' every method uses the shared conn, opening it when closed and closing it after its command.
Imports MySql.Data.MySqlClient
Public Class dbRelResumoDivida
    ''' <summary>
    ''' Empty means no account-classification failure in the current run. GravaPlano sets it to
    ''' "sim", and GerarRelatorio clears it at the start of each run.
    ''' </summary>
    Public WErro As String
    Sub New()
        WErro = ""
    End Sub
    ''' <summary>
    ''' Removes every summary row of the given user, whatever generation code the rows carry.
    ''' </summary>
    Sub DeletaDados(id_usuario As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "delete from tb_rel_resumo WHERE usuario = @usuario"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Looks up the system of a tb_parcelamento record by its id and returns it converted to a
    ''' number. Any failure, including no matching row (Rows(0) then throws), is caught and returns
    ''' 0.
    ''' </summary>
    Function BuscaSistema(cadastro As Double)
        Dim retorno = 0, listaCmd As SqlClient.SqlDataAdapter, ds As DataSet, ds_rs As DataRow
        Try
            retorno = 0
            ds = New DataSet
            listaCmd = New SqlClient.SqlDataAdapter("Select sistema from tb_parcelamento where id = @cadastro", conn)
            listaCmd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            listaCmd.Fill(ds)
            ds_rs = ds.Tables(0).Rows(0)
            retorno = ds_rs("sistema").ToString
            Return retorno
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Finds the system that an agreement of system 100 was made from, using the distinct sistema
    ''' values in tb_parcelamento_det for that id.
    ''' </summary>
    Function BuscaOrigemSistema100(cadastro As Double)
        Dim retorno = 0, listaCmd As SqlClient.SqlDataAdapter, ds As DataSet, ds_rs As DataRow
        Try
            retorno = 0
            ds = New DataSet
            listaCmd = New SqlClient.SqlDataAdapter("Select distinct sistema from tb_parcelamento_det where id = @cadastro", conn)
            listaCmd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            listaCmd.Fill(ds)
            ' Two or more distinct systems can't be resolved to one origin, so the user is warned
            ' and 0 is returned. No rows makes Rows(0) throw, which the Catch also turns into 0.
            If ds.Tables(0).Rows.Count() > 1 Then
                MsgBox("Parcelamento Sistema 100 Seq: " & cadastro & " com dois sistemas parcelados! Erro")
            Else
                ds_rs = ds.Tables(0).Rows(0)
                retorno = ds_rs("sistema").ToString
            End If
            Return retorno
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Fills tb_rel_resumo with one set of rows per qualifying payment and returns the generation
    ''' code that tags them. tipo_pagamento "P" filters and sorts by the payment date, and any other
    ''' value uses the credit date. chdivida is passed to GravaPlano to decide whether correction,
    ''' fine, interest and fee rows are written as well as the principal.
    ''' </summary>
    Function GerarRelatorio(tipo_pagamento As String, data_inicial As Date, data_final As Date, chdivida As Boolean)
        Dim rnd As New Random,
            controle = 0, sistema = 0, vltotal As Decimal = 0, vlmulta As Decimal = 0, vlcorrecao As Decimal = 0,
            vljuros As Decimal = 0, vldesconto As Decimal = 0, vlhonorarios As Decimal = 0, data_inscricao As String = "",
            w_parcelas = 0, dropbanco = 0, seqsistema As Double = 0,
            sqlString As String,
            vlcorrecao_pac As Decimal = 0, vlmulta_pac As Decimal = 0, vljuros_pac As Decimal = 0, vlhonorarios_pac As Decimal = 0, vldesconto_pac As Decimal = 0, w_credito As Date, vlrestante As Decimal = 0,
            erroPlano As String = "", ds_parc As DataSet, ad_parc As SqlClient.SqlDataAdapter, drParcelas As DataRow
        WErro = ""
        ' The generation code is in the range 0 to 998. It marks this run's rows together with the
        ' user id, and PagamentoFalse and BancoFalse select rows by the same pair.
        controle = rnd.Next(999)
        ds_parc = New DataSet
        If tipo_pagamento = "P" Then
            sqlString = "Select seq.sistema,seq.seqsistema,seq.tributo,seq.valor_pago,seq.valor_desconto,seq.valor_correcao,seq.valor_multa,seq.valor_juros,seq.valor_outros,seq.valor_honorarios," &
                        "seq.correcao_parcelamento,seq.multa_parcelamento,seq.juros_parcelamento,seq.honorario_parcelamento,seq.desconto_parcelamento," &
                        "finan.pagamento,finan.id_banco_baixa,finan.data_inscricao_divida from tb_cadastro_financeiro_seq as seq " &
                        "inner join tb_cadastro_financeiro as finan on seq.sistema=finan.sistema and seq.seqsistema=finan.seqsistema and " &
                        "seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida " &
                        "and seq.cdsubdivida = finan.cdsubdivida where finan.pagamento between @dataini and @datafin " &
                        "and finan.valor_pago > 0 and not finan.data_inscricao_divida is null"
            ' Only paid rows (valor_pago > 0) with a debt-registration date are selected. The
            ' ordering makes rows reach GravaPlano in date order.
            sqlString = sqlString & " order by finan.pagamento"
        Else
            sqlString = "Select seq.sistema,seq.seqsistema,seq.tributo,seq.valor_pago,seq.valor_desconto,seq.valor_correcao,seq.valor_multa,seq.valor_juros,seq.valor_outros,seq.valor_honorarios," &
                        "seq.correcao_parcelamento,seq.multa_parcelamento,seq.juros_parcelamento,seq.honorario_parcelamento,seq.desconto_parcelamento," &
                        "finan.data_credito,finan.id_banco_baixa,finan.data_inscricao_divida from tb_cadastro_financeiro_seq as seq " &
                        "inner join tb_cadastro_financeiro as finan on seq.sistema=finan.sistema and seq.seqsistema=finan.seqsistema and " &
                        "seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida " &
                        "and seq.cdsubdivida = finan.cdsubdivida where finan.data_credito between @dataini and @datafin " &
                        "and finan.valor_pago > 0 and not finan.data_inscricao_divida is null"
            sqlString = sqlString & " order by finan.data_credito"
        End If
        ad_parc = New SqlClient.SqlDataAdapter(sqlString, conn)
        ' Allows 120 seconds for the join, which can cover many payment rows over a wide date
        ' range.
        ad_parc.SelectCommand.CommandTimeout = 120

        ad_parc.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_inicial
        ad_parc.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_final

        ad_parc.Fill(ds_parc)
        For Each drParcelas In ds_parc.Tables(0).Rows
            ' Every accumulator is reset per row, so nothing from the previous payment or from a
            ' skipped row carries over.
            seqsistema = 0 : sistema = 0 : w_parcelas = 0 : data_inscricao = "" : dropbanco = 0
            vltotal = 0 : vlcorrecao = 0 : vlmulta = 0 : vljuros = 0 : vlhonorarios = 0 : vldesconto = 0
            vlcorrecao_pac = 0 : vlmulta_pac = 0 : vljuros_pac = 0 : vlhonorarios_pac = 0 : vldesconto_pac = 0 : vlrestante = 0
            sistema = drParcelas("sistema").ToString()
            seqsistema = drParcelas("seqsistema").ToString()
            ' The date used for the year checks and stored as the row's pagamento follows the same
            ' choice of column as the query filter.
            If tipo_pagamento = "P" Then
                w_credito = drParcelas("pagamento").ToString()
            Else
                w_credito = drParcelas("data_credito").ToString()
            End If
            If Not IsDBNull(drParcelas.Item("data_inscricao_divida")) Then
                data_inscricao = drParcelas("data_inscricao_divida")
            Else
                data_inscricao = ""
            End If
            w_parcelas = drParcelas("tributo")
            If Not IsDBNull(drParcelas.Item("id_banco_baixa")) Then
                dropbanco = drParcelas.Item("id_banco_baixa")
            Else
                dropbanco = 0
            End If

            If Not IsDBNull(drParcelas.Item("correcao_parcelamento")) Then
                vlcorrecao_pac = drParcelas("correcao_parcelamento")
            Else
                vlcorrecao_pac = 0
            End If
            If Not IsDBNull(drParcelas.Item("multa_parcelamento")) Then
                vlmulta_pac = drParcelas("multa_parcelamento")
            Else
                vlmulta_pac = 0
            End If
            If Not IsDBNull(drParcelas.Item("juros_parcelamento")) Then
                vljuros_pac = drParcelas("juros_parcelamento")
            Else
                vljuros_pac = 0
            End If
            If Not IsDBNull(drParcelas.Item("honorario_parcelamento")) Then
                vlhonorarios_pac = drParcelas("honorario_parcelamento")
            Else
                vlhonorarios_pac = 0
            End If

            If Not IsDBNull(drParcelas.Item("desconto_parcelamento")) Then
                vldesconto_pac = drParcelas("desconto_parcelamento")
            Else
                vldesconto_pac = 0
            End If
            If Not IsDBNull(drParcelas.Item("valor_pago")) Then
                vltotal = drParcelas("valor_pago")
            Else
                ' A payment row without a paid value is skipped entirely, and nothing is written
                ' for it.
                GoTo Proximo
            End If
            ' Firm codes 19 and 21 exclude system 6, and firm 96 excludes system 1. These rows
            ' skip to the next one before any amount is written.
            If WkCodFirma = 19 Or WkCodFirma = 21 Then
                If drParcelas("SISTEMA") = 6 Then
                    GoTo Proximo
                End If
            End If
            If WkCodFirma = 96 Then
                If drParcelas("SISTEMA") = 1 Then
                    GoTo Proximo
                End If
            End If
            If Not IsDBNull(drParcelas.Item("valor_correcao")) Then
                vlcorrecao = drParcelas("valor_correcao")
            Else
                vlcorrecao = 0
            End If
            If Not IsDBNull(drParcelas.Item("valor_multa")) Then
                vlmulta = drParcelas("valor_multa")
            Else
                vlmulta = 0
            End If

            If Not IsDBNull(drParcelas.Item("valor_juros")) Then
                vljuros = drParcelas("valor_juros")
            Else
                vljuros = 0
            End If
            If Not IsDBNull(drParcelas.Item("valor_outros")) Then
                ' Other charges are folded into interest, so they are classified and written with
                ' the interest account.
                vljuros = vljuros + drParcelas("valor_outros")
            End If
            If Not IsDBNull(drParcelas.Item("valor_honorarios")) Then
                vlhonorarios = drParcelas("valor_honorarios")
            Else
                vlhonorarios = 0
            End If

            If Not IsDBNull(drParcelas.Item("valor_desconto")) Then
                vldesconto = drParcelas("valor_desconto")
            Else
                vldesconto = 0
            End If

            ' The agreement discount is used up against interest first, then fine, then
            ' correction. For example, with a discount of 50, correction 30, fine 20 and interest
            ' 10: 50 is not above 60 but is above 30, so fine and interest become 0, 20 of
            ' discount is left, and correction becomes 10.
            If vldesconto_pac > 0 Then
                ' When the discount is larger than all three amounts, those amounts are zeroed and
                ' only the leftover discount remains. For example, 70 against 30+20+10 leaves 10.
                If vldesconto_pac > vlcorrecao_pac + vlmulta_pac + vljuros_pac Then
                    vldesconto_pac = vldesconto_pac - (vlcorrecao_pac + vlmulta_pac + vljuros_pac)
                    vlcorrecao_pac = 0
                    vlmulta_pac = 0
                    vljuros_pac = 0
                    ' The leftover discount lowers the principal only for credit dates before
                    ' 2019. From 2019 on, the principal keeps the full paid value in this branch.
                    If Year(w_credito) < 2019 Then
                        vltotal = vltotal - vldesconto_pac
                    End If
                Else
                    If vldesconto_pac > vlmulta_pac + vljuros_pac Then
                        vldesconto_pac = vldesconto_pac - (vljuros_pac + vlmulta_pac)
                        vlmulta_pac = 0
                        vljuros_pac = 0
                        vlcorrecao_pac = vlcorrecao_pac - vldesconto_pac
                    Else
                        If vldesconto_pac > vljuros_pac Then
                            vldesconto_pac = vldesconto_pac - vljuros_pac
                            vljuros_pac = 0
                            vlmulta_pac = vlmulta_pac - vldesconto_pac
                        Else
                            If vldesconto_pac <= vljuros_pac Then
                                vljuros_pac = vljuros_pac - vldesconto_pac
                            End If
                        End If
                    End If
                End If

            End If
            ' The principal is net of whatever agreement correction, fine, interest and fees
            ' remain after the discount. For example, a payment of 200 with 10 correction left and
            ' 5 in fees becomes 185.
            vltotal = vltotal - (vlcorrecao_pac + vlmulta_pac + vljuros_pac + vlhonorarios_pac)
            ' A negative accessory lowers the principal only when the three amounts sum below
            ' zero. For example, correction -5, fine 2 and interest 1 sum to -2, so 2 is
            ' subtracted. Correction -5 with fine 6 changes nothing.
            If vlcorrecao < 0 Or vlmulta < 0 Or vljuros < 0 Then
                vlrestante = vlcorrecao + vlmulta + vljuros
                If vlrestante < 0 Then
                    vlrestante = vlrestante * -1
                    vltotal = vltotal - vlrestante
                End If
            End If
            ' The lookup order matters. A missing system is first taken from the agreement record,
            ' and if that gives 100 the next check resolves the original system from the agreement
            ' details.
            If sistema = 0 Then
                sistema = BuscaSistema(seqsistema)
            End If
            If sistema = 100 Then
                sistema = BuscaOrigemSistema100(seqsistema)
            End If
            ' A credit earlier than the year of registration is treated as not being debt.
            ' GravaPlano then uses the ordinary accounts and writes no rows, because every insert
            ' there needs a debt date.
            If Year(w_credito) < Year(data_inscricao) Then
                data_inscricao = ""
            End If

            erroPlano = GravaPlano(controle,
                                      sistema,
                                      w_parcelas,
                                      w_credito,
                                      data_inscricao,
                                      dropbanco,
                                      vltotal,
                                      vlcorrecao,
                                      vlmulta,
                                      vljuros,
                                      vldesconto,
                                      vlcorrecao_pac,
                                      vlmulta_pac,
                                      vljuros_pac,
                                      vlhonorarios_pac, chdivida, vlhonorarios)

Proximo:
            ' Lets the window keep processing messages during a long loop, since this runs on the
            ' calling thread.
            My.Application.DoEvents()
        Next
        Return controle
    End Function
    ''' <summary>
    ''' Replaces the payment date with the 01-01-0001 value on every row of the given run for the
    ''' current user.
    ''' </summary>
    Sub PagamentoFalse(controle As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "update tb_rel_resumo set pagamento = '01-01-0001' where codigo_geracao = @controle and usuario = @usuario"
        cm.Parameters.Add("@controle", SqlDbType.Int).Value = controle
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Sets the bank to 0 on every row of the given run for the current user.
    ''' </summary>
    Sub BancoFalse(controle As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "update tb_rel_resumo set id_banco = 0 where codigo_geracao = @controle and usuario = @usuario"
        cm.Parameters.Add("@controle", SqlDbType.Int).Value = controle
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Classifies one payment's amounts to accounts and inserts them into tb_rel_resumo. It returns
    ''' "" when it finishes, "Erro" after an exception, and no value when it stops on a missing
    ''' account. The tb_tributos row is chosen by the current exercise (WkExercicio), the system and
    ''' the tax code.
    ''' </summary>
    Function GravaPlano(CodigoGeracao As Integer, sistema As Integer, tributo As Integer, pagamento As Date,
                        divida As String, id_banco As Integer, valor As Decimal, correcao As Decimal,
                        multa As Decimal, juros As Decimal, desconto As Decimal, correcao_parcelamento As Decimal,
                        multa_parcelamento As Decimal, juros_parcelamento As Decimal, honorario_parcelamento As Decimal, chmultajuros As Boolean, valor_honorarios As Decimal)
        Dim ds_habil As DataSet, ad_habil As SqlClient.SqlDataAdapter, habil As DataRow,
            valorl = 0, correcaol = 0, multal = 0, honorario_l = 0,
                juroal = 0
        Try
            valorl = 0
            correcaol = 0
            multal = 0
            juroal = 0
            honorario_l = 0

            ds_habil = New DataSet
            ' Only the first matching tb_tributos row is used if several match.
            ad_habil = New SqlClient.SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio " &
                                                    "and sistema = @sistema and tributo = @tributo", conn)
            ad_habil.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            ad_habil.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ad_habil.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            ad_habil.Fill(ds_habil)
            If ds_habil.Tables(0).Rows.Count > 0 Then
                habil = ds_habil.Tables(0).Rows(0)
                ' An empty debt date selects the ordinary account columns, and a filled one
                ' selects the debt-specific columns. Each NULL column gives account 0.
                If divida = "" Then
                    If Not IsDBNull(habil.Item("plano")) Then
                        valorl = habil("plano").ToString
                    Else
                        valorl = 0
                    End If
                    If Not IsDBNull(habil.Item("correcao")) Then
                        correcaol = habil("correcao").ToString
                    Else
                        correcaol = 0
                    End If
                    If Not IsDBNull(habil.Item("multa")) Then
                        multal = habil("multa").ToString
                    Else
                        multal = 0
                    End If
                    If Not IsDBNull(habil.Item("juros")) Then
                        juroal = habil("juros").ToString
                    Else
                        juroal = 0
                    End If
                    If Not IsDBNull(habil.Item("honorario")) Then
                        honorario_l = habil("honorario").ToString
                    Else
                        honorario_l = 0
                    End If
                Else
                    If Not IsDBNull(habil.Item("dividaativa")) Then
                        valorl = habil("dividaativa").ToString
                    Else
                        MsgBox("Favor classificar plano Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                        valorl = 0
                    End If
                    If Not IsDBNull(habil.Item("correcao_Div")) Then
                        correcaol = habil("correcao_Div").ToString
                    Else
                        correcaol = 0
                    End If
                    If Not IsDBNull(habil.Item("multa_Div")) Then
                        multal = habil("multa_Div").ToString
                    Else
                        multal = 0
                    End If
                    If Not IsDBNull(habil.Item("juros_Div")) Then
                        juroal = habil("juros_Div").ToString
                    Else
                        juroal = 0
                    End If
                End If
                ' The fee account comes from the same honorario column in both branches.
                If Not IsDBNull(habil.Item("honorario")) Then
                    honorario_l = habil("honorario").ToString
                Else
                    honorario_l = 0
                End If
            Else
                ' With no tb_tributos row every account stays 0. The check below then stops on the
                ' first non-zero amount.
                MsgBox("Erro no cadastramento do Tributo: " & tributo & " Sistema: " & sistema & " Exercício: " & WkExercicio)
            End If
            ' Each non-zero amount needs its account to exist in tb_planolocal for the exercise.
            ' The first missing one warns the user, sets WErro and leaves without writing
            ' anything. While WErro stays "sim", these checks are skipped on later calls in the
            ' same run.
            If valor <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(valorl, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Plano\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If
            If correcao <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(correcaol, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Correção\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If
            If (multa) <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(multal, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Multa\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If
            If (juros) <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(juroal, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Juros\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If
            If (valor_honorarios) <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(honorario_l, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Honorários\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If
            ' The same interest-then-fine-then-correction cascade as the agreement discount,
            ' applied to the row's own discount. Any leftover beyond all three lowers the
            ' principal here with no year condition. For example, a discount of 15 against
            ' interest 10 leaves interest 0 and lowers the fine by 5.
            If desconto > 0 Then
                If desconto > correcao + multa + juros Then
                    desconto = desconto - (correcao + multa + juros)
                    correcao = 0
                    multa = 0
                    juros = 0
                    valor = valor - desconto
                Else
                    If desconto > multa + juros Then
                        desconto = desconto - (juros + multa)
                        multa = 0
                        juros = 0
                        correcao = correcao - desconto
                    Else
                        If desconto > juros Then
                            desconto = desconto - juros
                            juros = 0
                            multa = multa - desconto
                        Else
                            If desconto <= juros Then
                                juros = juros - desconto
                            End If
                        End If
                    End If
                End If

            End If
            ' Rows are inserted only for payments with a debt date, so a call with an empty date
            ' only checks accounts.
            If divida <> "" Then
                If valor <> 0 Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, valorl, valor, id_banco, pagamento)
                End If
            End If
            ' Correction, fine, interest and fee rows are added only when the caller asks for
            ' them. Each non-zero amount becomes its own row under its own account.
            If chmultajuros Then
                If divida <> "" Then
                    If correcao <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, correcaol, correcao, id_banco, pagamento)
                    End If
                End If
                If divida <> "" Then
                    If multa <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, multal, multa, id_banco, pagamento)
                    End If
                End If
                If divida <> "" Then
                    If juros <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, juroal, juros, id_banco, pagamento)
                    End If
                End If
                If divida <> "" Then
                    If valor_honorarios <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, honorario_l, valor_honorarios, id_banco, pagamento)
                    End If
                End If
            End If
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns how many tb_planolocal rows have this id and exercise, and callers treat 0 as a
    ''' missing account. An exception is shown and also returns 0, so a database error reads the
    ''' same as a missing account.
    ''' </summary>
    Function BuscaIDPlanoLocal(id As Integer, exercicio As Integer)
        Try
            Dim cmd = New SqlClient.SqlCommand("", conn), retorno = 0
            cmd.CommandText = "Select count(*) from tb_planolocal where id = @id and exercicio = @exercicio"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            retorno = cmd.ExecuteScalar
            conn.Close()
            Return retorno
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Inserts one summary row under the current user (WkCodUsuario). The pagamento value is stored
    ''' as a date only, so the time part is dropped.
    ''' </summary>
    Sub GravarRelResumo(codigo_geracao As Integer, exercicio As Integer, sistema As Integer, plano As Integer,
                        valor As Decimal, id_banco As Integer, pagamento As DateTime)
        Dim cm = New SqlClient.SqlCommand("", conn), existe = 0
        cm.CommandText = "INSERT INTO tb_rel_resumo(usuario,codigo_geracao,exercicio," &
                             "sistema,plano,valor,id_banco,pagamento) values " &
                             "(@usuario,@codigo_geracao,@exercicio,@sistema,@plano,@valor,@id_banco,@pagamento)"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
        cm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cm.Parameters.Add("@plano", SqlDbType.Int).Value = plano
        cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cm.Parameters.Add("@id_banco", SqlDbType.Int).Value = id_banco
        cm.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub
End Class
