' Handles payment dates and installment (parcelamento) financial records for a simulation screen,
' reading the selected rows of FrmSimulacaoAtu.GridItens and writing through objGeral helpers.
' Amounts are first summed per tributo in the session temp table #temp_tributos. CriarTempTributos
' creates it and InserirTributo adds to it on conn_temp, and GravaParcelamentoSeq reads it back on
' that same connection to split each tributo into installments, so conn_temp must stay open across
' all three. GravaFinan reads grouped installment rows from tb_cadastro_financeiro_seq by debt key
' and writes one financial record per installment. The methods that use conn open it when it is
' closed and close it after each statement.
Imports System.Data.SqlClient

Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Stamps the same payment date on every selected grid row, matching each row in
    ''' tb_cadastro_financeiro_seq by its full key of sistema, seqsistema, ano, mes, parcela,
    ''' cddivida and cdsubdivida.
    ''' </summary>
    Public Sub AtualizaRegistrosFinanSeq(ByVal pagamento As Date)
        Dim Sistema As Integer = 0
        Dim SeqSistema As Double = 0
        Dim Ano As Integer = 0
        Dim Mes As Integer = 0
        Dim Parcela As Integer = 0
        Dim CdDivida As Integer = 0
        Dim CdSubDivida As Integer = 0
        For Each objLinha As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            ' Rows whose seleciona cell is not checked are skipped, so with nothing selected no
            ' update runs.
            If objLinha.Cells("seleciona").Value = True Then
                Sistema = objLinha.Cells("sistema").Value
                SeqSistema = objLinha.Cells("cadastro").Value
                Ano = objLinha.Cells("ano").Value
                Mes = objLinha.Cells("mes").Value
                Parcela = objLinha.Cells("parcela").Value
                CdDivida = objLinha.Cells("cddivida").Value
                CdSubDivida = objLinha.Cells("cdsubdivida").Value
                Dim cmd As New SqlCommand("", conn)
                cmd.CommandTimeout = 120
                cmd.CommandText = "update tb_cadastro_financeiro_seq set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = Sistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = SeqSistema
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = Ano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = Mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = Parcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = CdDivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = CdSubDivida
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                ' The connection is opened only when it is closed and is closed again after each
                ' row, so every selected row costs its own open, execute and close round trip.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmd.ExecuteNonQuery()
                conn.Close()
                cmd = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one financial record for each installment of a debt, using the grouped sums from
    ''' tb_cadastro_financeiro_seq. It returns an empty string on success, or "Erro" after showing
    ''' the exception message.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ValorTotal As Decimal, ByVal Data_Inscricao_Divida As String)
        Dim resultado As String = ""
        Dim varnnumero As Integer
        Dim dsFin As New DataSet
        Dim ArrCert As New ArrayList
        Try
            ' The certificate data is fetched once and shared by every installment row; element 1
            ' is passed before element 0 in the call below.
            ArrCert = BuscaNCertidao()
            ' Grouping by the installment key and due date collapses the per-tributo rows into one
            ' row per installment. Each amount column is summed, so correcao, multa, juros,
            ' honorario and desconto are installment totals.
            Dim da As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor,sum(correcao_parcelamento) as correcao,sum(multa_parcelamento) as multa, sum(juros_parcelamento) as juros,sum(honorario_parcelamento) as honorario,sum(desconto_parcelamento) as desconto from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.VarChar, 14).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.VarChar, 14).Value = seqsistema
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.VarChar, 14).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.VarChar, 14).Value = cdsubdivida
            da.Fill(dsFin)
            For Each destino As DataRow In dsFin.Tables(0).Rows
                ' A new nosso numero is requested for every installment row, so each written
                ' record gets its own number.
                varnnumero = objGeral.BuscaNossoNumero()
                ' Every amount is passed as text from the DataRow, and the cddivida and
                ' cdsubdivida arguments are the method's inputs rather than the row's columns.
                objGeral.GravarFinanceiroParc(contribuinte, sistema, seqsistema, destino("ano").ToString, destino("mes").ToString, destino("parcela").ToString, cddivida, cdsubdivida, destino("valor").ToString, destino("vencimento").ToString, varnnumero, Data_Inscricao_Divida, destino("correcao").ToString, destino("multa").ToString, destino("juros").ToString, destino("honorario").ToString, ArrCert(1), ArrCert(0), destino("desconto").ToString)
            Next
            Return resultado
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Splits each tributo held in #temp_tributos into QtdParcela installments under the given debt
    ''' codes, adding interest when WkJuros_Parcelamento is positive. It returns an empty string on
    ''' success, or "Erro" after showing the message.
    ''' </summary>
    Public Function GravaParcelamentoSeq(ByVal Sistema As Integer, ByVal SeqSistema As Double, ByVal Vencimento As Date, ByVal ParcCdDivida As Integer, ByVal ParcCdSubDivida As Integer, ByVal QtdParcela As Integer, ByVal vencimento_unico As Boolean)
        Dim resultado As String
        Dim ValorTotal As Decimal = 0.0
        Dim CorrecaoParcelamento As Decimal = 0.0
        Dim JurosParcelamento As Decimal = 0.0
        Dim MultaParcelamento As Decimal = 0.0
        Dim Desconto As Decimal = 0.0
        Dim HonorarioParcelamento As Decimal = 0.0
        Try
            Dim marca_juros As Integer = 0
            Dim taxa_juros As Decimal
            Dim valor_calculo_juros As Decimal
            Dim valor_juros As Decimal
            Dim valor_juros_diff As Decimal
            Dim dsFin As New DataSet
            ' Reads the temp table through conn_temp, the connection that created and filled it,
            ' since #temp_tributos is visible only to that session.
            Dim da As New SqlDataAdapter("Select * from #temp_tributos order by tributo", conn_temp)
            da.Fill(dsFin)
            For Each destino As DataRow In dsFin.Tables(0).Rows
                marca_juros = 0
                taxa_juros = 0
                valor_calculo_juros = 0
                valor_juros = 0
                valor_juros_diff = 0
                ' Single payment: interest applies only when a rate is set and
                ' WkJuros_Parc_Parcela is 1, and then the rate is used once.
                If QtdParcela = 1 Then
                    If WkJuros_Parcelamento > 0 And WkJuros_Parc_Parcela = 1 Then
                        taxa_juros = WkJuros_Parcelamento * 1
                        valor_calculo_juros = destino("valorcorrigido")
                        ' Worked example: with valorcorrigido 1000 and a rate of 2, valor_juros =
                        ' round(1000 × 2 / 100 + 1000, 2) = 1020, so valor_juros_diff is 20.
                        valor_juros = Math.Round(CDec(((valor_calculo_juros * taxa_juros) / 100) + valor_calculo_juros), 2)
                        valor_juros_diff = CDec(valor_juros - valor_calculo_juros)
                    End If
                    ValorTotal = destino("valorcorrigido") + valor_juros_diff
                    ' This value is juros plus the interest difference, passed in the same
                    ' argument slot where the multi-installment branch passes JurosParc.
                    CorrecaoParcelamento = destino("juros_parcelamento") + valor_juros_diff
                    resultado = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Vencimento), Month(Vencimento), 1, ParcCdDivida, ParcCdSubDivida, destino("tributo").ToString, ValorTotal, Vencimento, destino("correcao_parcelamento").ToString, destino("multa_parcelamento").ToString, CorrecaoParcelamento, destino("desconto_parcelamento").ToString, destino("honorario_parcelamento").ToString)
                Else
                    Dim ArrParc As New ArrayList
                    Dim parcela As Integer
                    Dim ValorTotalParc, ValorTotalParcUlt, CorrecaoParc, CorrecaoParcUlt, MultaParc, MultaParcUlt, JurosParc, JurosParcUlt, DescontoParc, DescontoParcUlt, HonorarioParc, HonorarioParcUlt As Decimal
                    Dim Data_Vencimento As Date
                    Data_Vencimento = Vencimento
                    ' ValorParcelas is called once per amount column. Element 0 is used for
                    ' installment 1 and element 1 for every later installment.
                    ArrParc = objGeral.ValorParcelas(destino("valorcorrigido").ToString, QtdParcela, 0)
                    ValorTotalParc = ArrParc(0)
                    ValorTotalParcUlt = ArrParc(1)
                    ArrParc = objGeral.ValorParcelas(destino("correcao_parcelamento").ToString, QtdParcela, 0)
                    CorrecaoParc = ArrParc(0)
                    CorrecaoParcUlt = ArrParc(1)
                    ArrParc = objGeral.ValorParcelas(destino("multa_parcelamento").ToString, QtdParcela, 0)
                    MultaParc = ArrParc(0)
                    MultaParcUlt = ArrParc(1)
                    ArrParc = objGeral.ValorParcelas(destino("juros_parcelamento").ToString, QtdParcela, 0)
                    JurosParc = ArrParc(0)
                    JurosParcUlt = ArrParc(1)
                    ArrParc = objGeral.ValorParcelas(destino("desconto_parcelamento").ToString, QtdParcela, 0)
                    DescontoParc = ArrParc(0)
                    DescontoParcUlt = ArrParc(1)
                    ArrParc = objGeral.ValorParcelas(destino("honorario_parcelamento").ToString, QtdParcela, 0)
                    HonorarioParc = ArrParc(0)
                    HonorarioParcUlt = ArrParc(1)
                    For parcela = 1 To QtdParcela
                        marca_juros = 0
                        taxa_juros = 0
                        valor_calculo_juros = 0
                        valor_juros = 0
                        valor_juros_diff = 0
                        If parcela = 1 Then
                            ' Here parcela is 1, so parcela − marca_juros equals
                            ' WkJuros_Parc_Parcela and the rate works out to WkJuros_Parcelamento
                            ' × WkJuros_Parc_Parcela. The branch runs only when that setting is at
                            ' most 1.
                            If WkJuros_Parcelamento > 0 And parcela >= WkJuros_Parc_Parcela Then
                                marca_juros = parcela - WkJuros_Parc_Parcela
                                taxa_juros = WkJuros_Parcelamento * (parcela - marca_juros)
                                valor_calculo_juros = ValorTotalParc
                                valor_juros = Math.Round(CDec(((valor_calculo_juros * taxa_juros) / 100) + valor_calculo_juros), 2)
                                valor_juros_diff = CDec(valor_juros - valor_calculo_juros)
                            End If
                            resultado = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Data_Vencimento), Month(Data_Vencimento), parcela, ParcCdDivida, ParcCdSubDivida, destino("tributo").ToString, ValorTotalParc + valor_juros_diff, Data_Vencimento, CorrecaoParc, MultaParc, JurosParc + valor_juros_diff, DescontoParc, HonorarioParc)
                        Else
                            If WkJuros_Parcelamento > 0 And parcela >= WkJuros_Parc_Parcela Then
                                ' The rate grows by one step per installment from
                                ' WkJuros_Parc_Parcela on. With a rate of 1 and a start of 3,
                                ' installment 5 gets marca_juros 3, or 3%, so 100 becomes 103 and
                                ' 3 is added to both the value and juros.
                                marca_juros = parcela - WkJuros_Parc_Parcela
                                marca_juros = marca_juros + 1
                                taxa_juros = WkJuros_Parcelamento * (marca_juros)
                                valor_calculo_juros = ValorTotalParcUlt
                                valor_juros = Math.Round(CDec(((valor_calculo_juros * taxa_juros) / 100) + valor_calculo_juros), 2)
                                valor_juros_diff = CDec(valor_juros - valor_calculo_juros)
                            End If
                            resultado = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Data_Vencimento), Month(Data_Vencimento), parcela, ParcCdDivida, ParcCdSubDivida, destino("tributo").ToString, ValorTotalParcUlt + valor_juros_diff, Data_Vencimento, CorrecaoParcUlt, MultaParcUlt, JurosParcUlt + valor_juros_diff, DescontoParcUlt, HonorarioParcUlt)
                        End If
                        ' After installment n is written, the next due date becomes Vencimento
                        ' plus n months. With vencimento_unico set, every installment keeps
                        ' Vencimento, so they share ano and mes and differ only by parcela.
                        If vencimento_unico = False Then
                            Data_Vencimento = Vencimento.AddMonths(parcela)
                        Else
                            Data_Vencimento = Vencimento
                        End If

                    Next
                End If
            Next
            Return ""
        Catch ex As Exception
            ' Any failure shows the message and returns "Erro"; installments already passed to
            ' GravarFinanceiroSeqParcelamento before the failure are not undone here.
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the next cdsubdivida for a sistema, seqsistema and cddivida: max(cdsubdivida) + 1
    ''' when rows exist, otherwise 1. Stored values 1, 2 and 4 give 5.
    ''' </summary>
    Public Function BuscaCdSubDivida(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim novo As Integer
            ' The filter values are concatenated into the SQL text, so seqsistema is turned into
            ' text by its Double string conversion.
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & " and cddivida = " & cddivida
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim reg As Integer = cmd.ExecuteScalar
            conn.Close()
            ' The count is taken first so that the max query runs only when at least one matching
            ' row exists.
            If reg > 0 Then
                cmd.CommandText = "Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & " and cddivida = " & cddivida
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                novo = cmd.ExecuteScalar + 1
                conn.Close()
                Return novo
            Else
                Return 1
            End If
        Catch ex As Exception
            ' Any error returns 0, which differs from the 1 returned when no rows match.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same next-cdsubdivida rule as BuscaCdSubDivida, but rows are matched by contribuinte instead
    ''' of seqsistema.
    ''' </summary>
    Public Function BuscaCdSubDividaVarios(ByVal sistema As Integer, ByVal contribuinte As Double, ByVal cddivida As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim novo As Integer
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = " & sistema & " and contribuinte = " & contribuinte & " and cddivida = " & cddivida
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim reg As Integer = cmd.ExecuteScalar
            conn.Close()
            If reg > 0 Then
                cmd.CommandText = "Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = " & sistema & " and contribuinte = " & contribuinte & " and cddivida = " & cddivida
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                novo = cmd.ExecuteScalar + 1
                conn.Close()
                Return novo
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Computes the next cddivida from the grid alone: the highest cddivida among selected rows
    ''' plus 1. Selected values 3 and 7 give 8, and no selection gives 1.
    ''' </summary>
    Public Function BuscaCdDivida()
        Dim cddivida As Integer = 0
        For Each objLinha As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If objLinha.Cells("seleciona").Value = True Then
                If objLinha.Cells("cddivida").Value > cddivida Then
                    cddivida = objLinha.Cells("cddivida").Value
                End If
            End If
        Next
        Return cddivida + 1
    End Function

    ''' <summary>
    ''' Creates the session temp table that InserirTributo fills and GravaParcelamentoSeq reads.
    ''' conn_temp must already be open, because this method does not open it.
    ''' </summary>
    Public Sub CriarTempTributos()
        Dim cmd As New SqlCommand("", conn_temp)
        Try
            cmd.CommandText = "create table #temp_tributos(" & _
            "tributo int," & _
            "valor decimal(18,2)," & _
            "valorcorrigido decimal(18,2)," & _
            "correcao_parcelamento decimal(18,2)," & _
            "multa_parcelamento decimal(18,2)," & _
            "juros_parcelamento decimal(18,2)," & _
            "desconto_parcelamento decimal(18,2)," & _
            "honorario_parcelamento decimal(18,2))"
            cmd.Connection = conn_temp
            ' Errors are swallowed without notice. If #temp_tributos already exists on this
            ' session, the create fails and the table keeps its earlier contents, which later
            ' InserirTributo calls then add to.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds the amounts to the row for this tributo, creating the row on the first call, so
    ''' repeated calls for one tributo add up. conn_temp must already be open, and errors show
    ''' their message.
    ''' </summary>
    Public Sub InserirTributo(ByVal tributo As Integer, ByVal valor As Decimal, ByVal valorcorrigido As Decimal, ByVal correcao_parcelamento As Decimal, ByVal multa_parcelamento As Decimal, ByVal juros_parcelamento As Decimal, ByVal desconto_parcelamento As Decimal, ByVal honorario_parcelamento As Decimal)
        Dim cmd As New SqlCommand("", conn_temp)
        Dim cmd1 As New SqlCommand("", conn_temp)
        Dim reg As Integer = 0
        Try
            ' The count decides between insert and update. Every amount column is decimal(18,2),
            ' so each stored sum is rounded to two places.
            cmd1.CommandText = "Select count(*) from #temp_tributos where tributo = " & tributo
            reg = cmd1.ExecuteScalar
            If reg = 0 Then
                cmd.CommandText = "insert into #temp_tributos(tributo,valor,valorcorrigido,correcao_parcelamento,multa_parcelamento,juros_parcelamento,desconto_parcelamento,honorario_parcelamento) " & _
                "values (@tributo,@valor,@valorcorrigido,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento,@desconto_parcelamento,@honorario_parcelamento)"

            Else
                cmd.CommandText = "update #temp_tributos set valor = valor + @valor,valorcorrigido = valorcorrigido + @valorcorrigido,correcao_parcelamento = correcao_parcelamento + @correcao_parcelamento,multa_parcelamento = multa_parcelamento + @multa_parcelamento,juros_parcelamento = juros_parcelamento + @juros_parcelamento,desconto_parcelamento = desconto_parcelamento + @desconto_parcelamento,honorario_parcelamento = honorario_parcelamento + @honorario_parcelamento where tributo = @tributo"
            End If
            ' Parameters are added after the statement is chosen; both the insert and the update
            ' use these same names, so one set serves either path.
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
