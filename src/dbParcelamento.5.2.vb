' Records a debt installment agreement in SQL Server through the shared connection conn.
' GravaTbParcelamento inserts the agreement header and returns its new id. AtualizaRegistrosFinan
' and AtualizaRegistrosFinanSeq stamp each row ticked in the seleciona column of
' FrmParcelamento.GridItens with a payment date, and the first also links that row to the
' agreement. GravaParcelamentoSeq splits each tax row of the session temp table #temp_tributos
' into installments with due dates and optional rising interest, while GravaFinan sums
' tb_cadastro_financeiro_seq per installment to write the final financial records and, when a
' process number is present, process links through GravaProcessoParcelas. Each writer opens conn
' only when it is closed and closes it after its statement, so the state shared between calls
' lives in the database and in module values such as WkCodUsuario, wlei and the WkJuros_*
' settings.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Partial Public Class dbParcelamento

    ''' <summary>
    ''' Inserts one tb_parcelamento header row. The insert date and time come from Now, the user
    ''' from WkCodUsuario and the law text from wlei, none of which are parameters. With no declared
    ''' return type the result is an Object: the value from fIdentity when a row was inserted, 0
    ''' when ExecuteNonQuery reports no affected row, or the string "Erro" after the message is
    ''' shown.
    ''' </summary>
    Public Function GravaTbParcelamento(ByVal data_parcelamento As Date, ByVal vencimento As Date, ByVal qtd_parcela As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal cadastro As Double,
                                       ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal valor_corrigido As Decimal,
                                        ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal desconto As Decimal,
                                         ByVal valor_desconto As Decimal, ByVal correcao_original As Decimal, ByVal multa_original As Decimal, ByVal juros_original As Decimal, honorario As Decimal)
        Dim cmd As New SqlCommand("", conn)
        Dim id As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_parcelamento(data,hora,data_parcelamento,vencimento,qtd_parcela,contribuinte,sistema,cadastro,valor,correcao,multa,juros,valor_corrigido,cddivida_parc,cdsubdivida_parc,usuario,desconto,valor_desconto,correcao_original,multa_original,juros_original,honorario,lei) " & _
                              "VALUES (@data,@hora,@data_parcelamento,@vencimento,@qtd_parcela,@contribuinte,@sistema,@cadastro,@valor,@correcao,@multa,@juros,@valor_corrigido,@cddivida_parc,@cdsubdivida_parc,@usuario,@desconto,@valor_desconto,@correcao_original,@multa_original,@juros_original,@honorario,@lei)"
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = Now
            ' hora is stored as text in the long time format of the current culture, so its exact
            ' shape follows the machine's regional settings.
            cmd.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = FormatDateTime(Now, DateFormat.LongTime)
            cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
            cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
            cmd.Parameters.Add("@correcao_original", SqlDbType.Decimal).Value = correcao_original
            cmd.Parameters.Add("@multa_original", SqlDbType.Decimal).Value = multa_original
            cmd.Parameters.Add("@juros_original", SqlDbType.Decimal).Value = juros_original
            cmd.Parameters.Add("@honorario", SqlDbType.Decimal).Value = honorario
            cmd.Parameters.Add("@lei", SqlDbType.VarChar, 255).Value = wlei
            ' The connection is opened only if closed, but it is closed again below on success in
            ' either case, so a caller that had it open finds it closed afterwards.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteNonQuery returns the affected row count. Only when at least one row was
            ' inserted is id replaced by fIdentity(), which is called before conn is closed.
            id = cmd.ExecuteNonQuery
            If id > 0 Then
                id = fIdentity()
            End If
            conn.Close()
            Return id
        Catch ex As Exception
            ' Errors are shown to the user and turned into the string "Erro", so callers must
            ' check the result before treating it as an id.
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Links the financial record of each selected grid row in tb_cadastro_financeiro to agreement
    ''' parcelamento. Both pagamento and data_parcelamento receive the pagamento date, and
    ''' cddivida_parc and cdsubdivida_parc receive the new debt codes. Rows are matched by the full
    ''' seven-part key read from the grid. There is no Try, so a failing update ends the loop and
    ''' propagates to the caller, and rows updated before it stay updated.
    ''' </summary>
    Public Sub AtualizaRegistrosFinan(ByVal pagamento As Date,
                              ByVal cddivida_parc As Integer, cdsubdivida_parc As Integer, ByVal parcelamento As Double)
        Dim sistema = 0
        Dim seqsistema = 0.0
        Dim ano = 0
        Dim mes = 0
        Dim parcela = 0
        Dim cddivida = 0
        Dim cdsubdivida = 0

        Dim sql As String = ""
        ' FrmParcelamento is used through its default form instance, so the rows read are those of
        ' that instance's GridItens.
        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            ' Only rows whose seleciona value compares equal to True are processed. The comparison
            ' is late-bound, so an empty cell converts to False and is skipped.
            If row.Cells("seleciona").Value = True Then
                sistema = row.Cells("sistema").Value
                ' The key column seqsistema is filled from the grid column named cadastro, not
                ' from a column of the same name.
                seqsistema = row.Cells("cadastro").Value
                ano = row.Cells("ano").Value
                mes = row.Cells("mes").Value
                parcela = row.Cells("parcela").Value
                cddivida = row.Cells("cddivida").Value
                cdsubdivida = row.Cells("cdsubdivida").Value


                Dim cmdx As New SqlCommand("", conn)

                ' Each selected row gets its own command with a 120-second timeout. The connection
                ' is opened and closed once per row, not once for the whole loop.
                cmdx.CommandTimeout = 120
                sql = "update tb_cadastro_financeiro set pagamento=@pagamento,data_parcelamento=@pagamento,cddivida_parc = @cddivida_parc,cdsubdivida_parc=@cdsubdivida_parc,nrparcelamento=@nrparcelamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"

                cmdx.CommandText = sql
                cmdx.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmdx.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmdx.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmdx.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmdx.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmdx.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmdx.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

                cmdx.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                cmdx.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
                cmdx.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc

                cmdx.Parameters.Add("@nrparcelamento", SqlDbType.BigInt).Value = parcelamento
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                cmdx.ExecuteNonQuery()
                conn.Close()

                cmdx = Nothing

            End If
        Next

    End Sub
    Public Sub AtualizaCadastroParc(ByVal id As Double)
        Dim cmd As New SqlCommand("", conn)
        Dim sql As String = ""
        sql = "update tb_parcelamento set cadastro=id WHERE id = @id"
        cmd.CommandText = sql
        cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Walks the selected grid rows in the same way as AtualizaRegistrosFinan but updates
    ''' tb_cadastro_financeiro_seq. It sets only pagamento and does not link rows to an agreement.
    ''' As there, an exception propagates, and rows already updated keep their change.
    ''' </summary>
    Public Sub AtualizaRegistrosFinanSeq(ByVal pagamento As Date)
        Dim sistema = 0
        Dim seqsistema = 0.0
        Dim ano = 0
        Dim mes = 0
        Dim parcela = 0
        Dim cddivida = 0
        Dim cdsubdivida = 0
        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                sistema = row.Cells("sistema").Value
                seqsistema = row.Cells("cadastro").Value
                ano = row.Cells("ano").Value
                mes = row.Cells("mes").Value
                parcela = row.Cells("parcela").Value
                cddivida = row.Cells("cddivida").Value
                cdsubdivida = row.Cells("cdsubdivida").Value

                Dim cmdx As New SqlCommand("", conn)

                cmdx.CommandTimeout = 120
                cmdx.CommandText = "update tb_cadastro_financeiro_seq set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                cmdx.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmdx.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmdx.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmdx.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmdx.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmdx.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmdx.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmdx.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmdx.ExecuteNonQuery()
                conn.Close()

                cmdx = Nothing
            End If
        Next


    End Sub

    ''' <summary>
    ''' Builds the final financial records for one debt. It sums tb_cadastro_financeiro_seq per
    ''' installment key (year, month, installment, due date), so several tax lines of the same
    ''' installment become one row. Each grouped row is written by objGeral.GravarFinanceiroParc.
    ''' The method returns "" on success or "Erro" after showing the message.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal ValorTotal As Decimal,
                               ByVal Data_Inscricao_Divida As String)
        Dim botao_manual As String = ""

        Dim nparcelamento As Integer
        Dim ds As New DataSet
        Dim dtCertidao As New ArrayList

        Try
            ' The list from BuscaNCertidao is read by position. Elements 0 and 1 are passed on to
            ' every financial record, and element 2, when nonzero, is the najuizamento used for
            ' process links.
            dtCertidao = BuscaNCertidao()

            ' The GROUP BY includes vencimento, so two seq rows of the same installment with
            ' different due dates produce two grouped rows and two records.
            Dim da As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor,sum(correcao_parcelamento) as correcao,sum(multa_parcelamento) as multa, sum(juros_parcelamento) as juros,sum(honorario_parcelamento) as honorario,sum(desconto_parcelamento) as desconto from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.VarChar, 14).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.VarChar, 14).Value = seqsistema
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.VarChar, 14).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.VarChar, 14).Value = cdsubdivida
            da.Fill(ds)
            For Each dr As DataRow In ds.Tables(0).Rows

                ' A new number is fetched inside the loop, so each grouped installment is written
                ' with its own nparcelamento.
                nparcelamento = objGeral.BuscaNossoNumero

                objGeral.GravarFinanceiroParc(contribuinte, sistema, seqsistema, dr("ano").ToString, dr("mes").ToString, dr("parcela").ToString, cddivida, cdsubdivida, dr("valor").ToString, dr("vencimento").ToString,
                                              nparcelamento, Data_Inscricao_Divida, dr("correcao").ToString, dr("multa").ToString, dr("juros").ToString, dr("honorario").ToString, dtCertidao(1), dtCertidao(0), dr("desconto").ToString)

                ' A process link is written only when element 2 is nonzero. It carries the grouped
                ' valor but zero correcao, multa and juros.
                If dtCertidao(2) <> 0 Then
                    GravaProcessoParcelas(dtCertidao(2), sistema, seqsistema, dr("ano").ToString, dr("mes").ToString, dr("parcela").ToString, cddivida, cdsubdivida, dr("valor").ToString, 0.0, 0.0, 0.0)
                End If

            Next
            Return botao_manual
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts one process link for an installment with situacao 0 and today's date. It returns ""
    ''' on success. Exceptions are caught and turned into "Erro" after showing the message.
    ''' </summary>
    Public Function GravaProcessoParcelas(ByVal najuizamento As Integer, ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal ano As Integer,
                                             ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                             ByVal cdsubdivida As Integer, ByVal valor_parcela As Decimal, correcao As Decimal, multa As Decimal, juros As Decimal)
        Try
            Dim data_situacao As Date = Now.Date
            Dim cmd1 As New SqlCommand("", conn)
            cmd1.CommandText = "insert into tb_processo_parcelas(najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor_parcela,correcao,multa,juros,situacao,data_situacao) values (@najuizamento,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor_parcela,@correcao,@multa,@juros,@situacao,@data_situacao) "
            cmd1.Parameters.Add("@najuizamento", SqlDbType.Int).Value = najuizamento
            cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd1.Parameters.Add("@valor_parcela", SqlDbType.Decimal).Value = valor_parcela
            cmd1.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd1.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd1.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd1.Parameters.Add("@situacao", SqlDbType.Int).Value = 0
            cmd1.Parameters.Add("@data_situacao", SqlDbType.Date).Value = Now
            cmd1.Connection = conn
            ' Like the other writers, it manages conn itself: it opens conn only if it is closed
            ' and closes it after the insert, so callers need no connection setup.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd1.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Splits each tax row of #temp_tributos into QtdParcela installments and writes each one
    ''' through objGeral.GravarFinanceiroSeqParcelamento. Interest depends on two module values:
    ''' WkJuros_Parcelamento is the percentage added per step, and WkJuros_Parc_Parcela is the
    ''' installment number from which that percentage applies. The method returns "" on success or
    ''' "Erro" after showing the message.
    ''' </summary>
    Public Function GravaParcelamentoSeq(Sistema As Integer, SeqSistema As Double, Vencimento As Date, ParcCdDivida As Integer, ParcCdSubDivida As Integer, QtdParcela As Integer, vencimento_unico As Boolean)
        Dim botao_manual As String
        Dim valorcorrigido_parc As Decimal = 0
        Dim juros_parc As Decimal = 0
        Dim ajuste_juros As Integer = 0
        Dim percentual_juros As Decimal = 0
        Dim valor_juros As Decimal = 0
        Dim valor_unitario_juros As Decimal = 0
        Try

            Dim ds As New DataSet
            ' #temp_tributos is a session-local temporary table, so it can be read only through
            ' conn_temp, and it must already have been filled in that same connection session.
            Dim da As New SqlDataAdapter("Select * from #temp_tributos order by tributo", conn_temp)

            da.Fill(ds)
            For Each dr As DataRow In ds.Tables(0).Rows
                ' The interest work values are reset for each tax row, so interest from one tax
                ' row is never added to the next.
                ajuste_juros = 0
                percentual_juros = 0
                valor_juros = 0
                valor_unitario_juros = 0
                ' With a single installment, interest is added only when it starts at installment
                ' 1. Example with WkJuros_Parcelamento 2 and valorcorrigido 100.00: Round(100 × 2
                ' / 100 + 100, 2) = 102.00, so valor_juros is 2.00, and both the corrected value
                ' and juros_parcelamento grow by 2.00.
                If QtdParcela = 1 Then
                    If WkJuros_Parcelamento > 0 And WkJuros_Parc_Parcela = 1 Then
                        percentual_juros = WkJuros_Parcelamento * 1
                        valor_unitario_juros = dr("valorcorrigido")
                        ' Rounding the raised total and then subtracting the base keeps the
                        ' interest at two decimals. With base 33.33 and 1.5%, 33.82995 rounds to
                        ' 33.83, so the interest is 0.50.
                        valor_juros = Math.Round(((valor_unitario_juros * percentual_juros / 100) + valor_unitario_juros), 2)
                        valor_juros = valor_juros - valor_unitario_juros
                    End If
                    valorcorrigido_parc = dr("valorcorrigido") + valor_juros
                    juros_parc = dr("juros_parcelamento") + valor_juros
                    ' The single record is installment number 1, filed under the year and month of
                    ' Vencimento itself.
                    botao_manual = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Vencimento), Month(Vencimento), 1, ParcCdDivida, ParcCdSubDivida,
                                                    dr("tributo").ToString, valorcorrigido_parc, Vencimento, dr("correcao_parcelamento").ToString, dr("multa_parcelamento").ToString, juros_parc, dr("desconto_parcelamento").ToString, dr("honorario_parcelamento").ToString)
                Else
                    Dim cArray As New ArrayList
                    Dim i As Integer
                    Dim valor_principal As Decimal = 0
                    Dim resto_principal As Decimal = 0
                    Dim valor_correcao As Decimal = 0
                    Dim resto_correcao As Decimal = 0
                    Dim valor_multa As Decimal = 0
                    Dim resto_multa As Decimal = 0
                    Dim valor_juros_parc As Decimal = 0
                    Dim resto_juros As Decimal = 0
                    Dim valor_desconto As Decimal = 0
                    Dim resto_desconto As Decimal = 0
                    Dim valor_honorarios As Decimal = 0
                    Dim resto_honorarios As Decimal = 0

                    Dim wv As Date
                    wv = Vencimento
                    ' ValorParcelas is read by position. Element 0 is the amount of installment 1
                    ' and element 1 is the amount of every later installment, and the same holds
                    ' for all six components.
                    cArray = objGeral.ValorParcelas(dr("valorcorrigido").ToString, QtdParcela, 0)
                    valor_principal = cArray(0)
                    resto_principal = cArray(1)
                    cArray = objGeral.ValorParcelas(dr("correcao_parcelamento").ToString, QtdParcela, 0)
                    valor_correcao = cArray(0)
                    resto_correcao = cArray(1)
                    cArray = objGeral.ValorParcelas(dr("multa_parcelamento").ToString, QtdParcela, 0)
                    valor_multa = cArray(0)
                    resto_multa = cArray(1)
                    cArray = objGeral.ValorParcelas(dr("juros_parcelamento").ToString, QtdParcela, 0)
                    valor_juros_parc = cArray(0)
                    resto_juros = cArray(1)
                    cArray = objGeral.ValorParcelas(dr("desconto_parcelamento").ToString, QtdParcela, 0)
                    valor_desconto = cArray(0)
                    resto_desconto = cArray(1)
                    cArray = objGeral.ValorParcelas(dr("honorario_parcelamento").ToString, QtdParcela, 0)
                    valor_honorarios = cArray(0)
                    resto_honorarios = cArray(1)
                    ' wv holds the due date of the current installment. It starts at Vencimento
                    ' and, after each write, becomes Vencimento plus i months, so installment i
                    ' falls i − 1 months after Vencimento. With vencimento_unico, every
                    ' installment keeps Vencimento.
                    For i = 1 To QtdParcela
                        ajuste_juros = 0
                        percentual_juros = 0
                        valor_juros = 0
                        valor_unitario_juros = 0
                        ' When WkCodFirma is 60, the agreement date is before a fixed cut-off and
                        ' the discount box shows something other than "0,00", the first four
                        ' installments get fixed calendar due dates. Later installments count
                        ' months from the fourth. The parameter Vencimento itself is overwritten,
                        ' so the change carries into the date step after each write and into the
                        ' following tax rows.
                        If WkCodFirma = 60 And FrmParcelamento.TxtDataParcelamento.Value < "2026-09-21" And (Not (FrmParcelamento.TxtDesconto.Text = "0,00")) Then
                            If i = 1 Then
                                Vencimento = "2026-09-21"
                            End If
                            If i = 2 Then
                                Vencimento = "2026-10-20"
                            End If
                            If i = 3 Then
                                Vencimento = "2026-11-20"
                            End If
                            If i = 4 Then
                                Vencimento = "2026-12-21"
                            End If
                            ' From installment 5 on, wv is the fourth fixed date plus i − 4
                            ' months, so installment 6 falls two months after it. With
                            ' vencimento_unico, installments stay on the fixed date currently in
                            ' Vencimento.
                            If i > 4 And vencimento_unico = False Then
                                wv = Vencimento.AddMonths(i - 4)
                            Else
                                wv = Vencimento
                            End If

                        End If
                        ' Installment 1 uses the first-installment amounts. Its rate is J × P
                        ' percent, where J is WkJuros_Parcelamento and P is WkJuros_Parc_Parcela,
                        ' because ajuste_juros = 1 − P. The branch runs only when P is 1 or less,
                        ' so with P = 1 the rate is simply J.
                        If i = 1 Then
                            If WkJuros_Parcelamento > 0 And i >= WkJuros_Parc_Parcela Then
                                ajuste_juros = i - WkJuros_Parc_Parcela
                                percentual_juros = WkJuros_Parcelamento * (i - ajuste_juros)
                                valor_unitario_juros = valor_principal
                                valor_juros = Math.Round(((valor_unitario_juros * percentual_juros / 100) + valor_unitario_juros), 2)
                                valor_juros = valor_juros - valor_unitario_juros
                            End If
                            botao_manual = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(wv), Month(wv), i, ParcCdDivida, ParcCdSubDivida, dr("tributo").ToString, valor_principal + valor_juros, wv,
                                            valor_correcao, valor_multa, valor_juros_parc + valor_juros, valor_desconto, valor_honorarios)
                        Else
                            ' Later installments use the remaining-installment amounts, and the
                            ' rate grows by J for each installment from P on: percent = J × (i − P
                            ' + 1). With J = 1 and P = 2, installment 2 gets 1%, 3 gets 2% and 4
                            ' gets 3%, each applied to resto_principal. Installments below P get
                            ' no interest.
                            If WkJuros_Parcelamento > 0 And i >= WkJuros_Parc_Parcela Then
                                ajuste_juros = i - WkJuros_Parc_Parcela
                                ajuste_juros = ajuste_juros + 1
                                percentual_juros = WkJuros_Parcelamento * (ajuste_juros)
                                valor_unitario_juros = resto_principal
                                valor_juros = Math.Round(((valor_unitario_juros * percentual_juros / 100) + valor_unitario_juros), 2)
                                valor_juros = valor_juros - valor_unitario_juros
                            End If
                            ' The interest increment is added both to the principal written and to
                            ' the juros component, so the record's juros is the split interest
                            ' share plus this increment.
                            botao_manual = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(wv), Month(wv), i, ParcCdDivida, ParcCdSubDivida, dr("tributo").ToString, resto_principal + valor_juros, wv,
                                            resto_correcao, resto_multa, resto_juros + valor_juros, resto_desconto, resto_honorarios)
                        End If
                        ' Computed after the write, this is the due date of installment i + 1
                        ' unless the fixed-date branch above replaces it.
                        If vencimento_unico = False Then
                            wv = Vencimento.AddMonths(i)
                        Else
                            wv = Vencimento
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

End Class
