''' <summary>
''' The money rules every part shares: fine, interest and monetary correction of a late debt, the
''' financial records (tb_cadastro_financeiro and its per-tax rows in tb_cadastro_financeiro_seq),
''' nosso número, calculation inconsistencies and the cashier's authentication. Every method uses
''' the shared conn, opening it only when closed and closing it afterwards. Writers answer "" when
''' the row was written and "Erro" when it was not.
''' </summary>
Public Class dbGeral

#Region "Multa, juros e correção"
    ''' <summary>
    ''' Counts the fine and interest rows (FrmIndice, tb_indice) in force for the year; 0 means the
    ''' year has none, and the callers ask before going on.
    ''' </summary>
    Public Function CadastroMultaJuros(ByVal exercicio As Integer) As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_indice where exercicio = @exercicio and dt_exclusao is null", conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar()
            conn.Close()
            Return qtd
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The tb_indice row that applies to a debt paid on pagamento after dias days late: the year of
    ''' the payment, "Sim" for a debt inscribed in dívida ativa (divida holds its inscription date
    ''' or "S") and "Não" otherwise, and the highest qtd_dias the delay has reached. Nothing when
    ''' no row applies.
    ''' </summary>
    Private Function BuscaIndice(ByVal pagamento As Date, ByVal divida As String, ByVal dias As Integer) As DataRow
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select top 1 multa,juros,multa_diaria,limite_multa from tb_indice where exercicio = @exercicio and divida = @divida and qtd_dias <= @dias and dt_exclusao is null order by qtd_dias desc", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = Year(pagamento)
        da.SelectCommand.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = If(Trim(divida) = "", "Não", "Sim")
        da.SelectCommand.Parameters.Add("@dias", SqlDbType.Int).Value = dias
        da.Fill(ds)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)
    End Function

    ''' <summary>
    ''' Fine on valor (the corrected value) for dias days late. A fixed fine is multa percent; a
    ''' daily one (multa_diaria "Sim") is multa percent per day. When limite_multa is set, the fine
    ''' stops at that percentage of valor_original, the debt before correction. desconto is a
    ''' percentage taken off the fine. No delay, or no row in tb_indice, gives 0. sistema and
    ''' cddivida name the debt for the callers that pass them; the rate does not depend on them.
    ''' </summary>
    Public Function CalculaMulta(ByVal vencimento As Date, ByVal pagamento As Date, ByVal valor As Decimal, ByVal dias As Integer, ByVal divida As String,
                                 ByVal desconto As Decimal, ByVal valor_original As Decimal, Optional ByVal sistema As Integer = 0, Optional ByVal cddivida As Integer = 0) As Decimal
        Try
            If dias <= 0 Or pagamento <= vencimento Then Return 0
            Dim indice As DataRow = BuscaIndice(pagamento, divida, dias)
            If indice Is Nothing Then Return 0
            Dim percentual As Decimal = ParaValor(indice("multa"))
            If indice("multa_diaria").ToString = "Sim" Then percentual = percentual * dias
            Dim multa As Decimal = Math.Round(valor * percentual / 100, 2)
            Dim limite As Decimal = ParaValor(indice("limite_multa"))
            If limite > 0 And multa > Math.Round(valor_original * limite / 100, 2) Then multa = Math.Round(valor_original * limite / 100, 2)
            Return multa - Math.Round(multa * desconto / 100, 2)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Interest on valor: juros percent of the tb_indice row for each month of delay, a month begun
    ''' counting whole (due on the 10th and paid on the 11th of the next month is two months).
    ''' desconto is a percentage taken off the interest. No delay, or no row, gives 0. sistema and
    ''' cddivida name the debt for the callers that pass them.
    ''' </summary>
    Public Function CalculaJuros(ByVal vencimento As Date, ByVal pagamento As Date, ByVal valor As Decimal, ByVal dias As Integer, ByVal divida As String,
                                 Optional ByVal desconto As Decimal = 0, Optional ByVal sistema As Integer = 0, Optional ByVal cddivida As Integer = 0) As Decimal
        Try
            If dias <= 0 Or pagamento <= vencimento Then Return 0
            Dim indice As DataRow = BuscaIndice(pagamento, divida, dias)
            If indice Is Nothing Then Return 0
            Dim meses As Integer = DateDiff(DateInterval.Month, vencimento, pagamento)
            If pagamento.Day > vencimento.Day Then meses += 1
            Dim juros As Decimal = Math.Round(valor * ParaValor(indice("juros")) * meses / 100, 2)
            Return juros - Math.Round(juros * desconto / 100, 2)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Monetary correction of valor from the due month to the payment month, from the monthly
    ''' references of tb_referencia (FrmReferencia). WkTipoCorrecao 0 ("Índice de Atualizações"):
    ''' each reference is an index and the value grows by index(payment) / index(due), the latest
    ''' published index standing in for a month not yet entered. WkTipoCorrecao 1 ("Inflação
    ''' Acumulada"): each reference is that month's inflation in percent, compounded over the months
    ''' after the due month up to the payment month. Returns the increase only, 0 when paid on time.
    ''' </summary>
    Public Function CalculaCorrecao(ByVal vencimento As Date, ByVal pagamento As Date, ByVal valor As Decimal) As Decimal
        Try
            If pagamento <= vencimento Or valor = 0 Then Return 0
            Dim inicio As Integer = Year(vencimento) * 100 + Month(vencimento)
            Dim fim As Integer = Year(pagamento) * 100 + Month(pagamento)
            Dim fator As Decimal = 1
            Dim ds As New DataSet
            If WkTipoCorrecao = 1 Then
                Dim da As New SqlClient.SqlDataAdapter("Select referencia from tb_referencia where exercicio * 100 + mes > @inicio and exercicio * 100 + mes <= @fim", conn)
                da.SelectCommand.Parameters.Add("@inicio", SqlDbType.Int).Value = inicio
                da.SelectCommand.Parameters.Add("@fim", SqlDbType.Int).Value = fim
                da.Fill(ds)
                For Each row As DataRow In ds.Tables(0).Rows
                    fator = fator * (1 + ParaValor(row("referencia")) / 100)
                Next
            Else
                Dim indice_vencimento As Decimal = BuscaReferencia(inicio)
                Dim indice_pagamento As Decimal = BuscaReferencia(fim)
                If indice_vencimento <= 0 Or indice_pagamento <= 0 Then Return 0
                fator = indice_pagamento / indice_vencimento
            End If
            Return Math.Round(valor * fator - valor, 2)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The index of the month anomes (yyyymm), or of the latest month before it that has one; 0
    ''' when there is none.
    ''' </summary>
    Private Function BuscaReferencia(ByVal anomes As Integer) As Decimal
        Dim cmd As New SqlClient.SqlCommand("Select top 1 referencia from tb_referencia where exercicio * 100 + mes <= @anomes order by exercicio desc, mes desc", conn)
        cmd.Parameters.Add("@anomes", SqlDbType.Int).Value = anomes
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim referencia As Object = cmd.ExecuteScalar()
        conn.Close()
        Return ParaValor(referencia)
    End Function

    ''' <summary>
    ''' "S" when the installment plan the debt belongs to (sistema, seqsistema, cddivida and
    ''' cdsubdivida of its installments) has lost its discount on data: the plan's parameters
    ''' (tb_parcelamento_parametros for the plan's year, date and number of installments) set
    ''' anula_desc_parcela_atraso, and at least that many installments are unpaid past their due
    ''' date. "N" otherwise. The callers then charge the discount back as interest.
    ''' </summary>
    Public Function VerificaCancelamentoDesconto(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data As Date) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("Select top 1 pp.anula_desc_parcela_atraso from tb_parcelamento p inner join tb_parcelamento_parametros pp on pp.exercicio = year(p.data_parcelamento) and pp.data_limite >= p.data_parcelamento and pp.max_parcela <= p.qtd_parcela and pp.parcela_final >= p.qtd_parcela and pp.data_exclusao is null " &
                                                "where p.sistema = @sistema and p.cadastro = @seqsistema and p.cddivida_parc = @cddivida and p.cdsubdivida_parc = @cdsubdivida and p.data_exclusao is null order by p.id desc, pp.data_limite", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim atraso_maximo As Integer = ParaValor(cmd.ExecuteScalar())
            If atraso_maximo <= 0 Then
                conn.Close()
                Return "N"
            End If
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida and parcela > 0 and pagamento is null and vencimento < @data"
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = data
            Dim atrasadas As Integer = cmd.ExecuteScalar()
            conn.Close()
            Return If(atrasadas >= atraso_maximo, "S", "N")
        Catch ex As Exception
            conn.Close()
            Return "N"
        End Try
    End Function
#End Region

#Region "Registros financeiros"
    ''' <summary>
    ''' Amounts come as Decimal, as text from DataRow.ToString, or as DBNull; an empty one is zero.
    ''' </summary>
    Private Function ParaValor(ByVal v As Object) As Decimal
        If v Is Nothing OrElse IsDBNull(v) OrElse Trim(v.ToString) = "" Then Return 0
        Return CDec(v)
    End Function

    ''' <summary>
    ''' A date given as Date or text; empty text or DBNull is stored as NULL.
    ''' </summary>
    Private Function ParaData(ByVal v As Object) As Object
        If v Is Nothing OrElse IsDBNull(v) OrElse Not IsDate(v) Then Return DBNull.Value
        Return CDate(v)
    End Function

    ''' <summary>
    ''' Adds the seven-part key of a financial record (sistema, seqsistema, ano, mes, parcela,
    ''' cddivida, cdsubdivida) as parameters.
    ''' </summary>
    Private Sub Chave(ByVal cmd As SqlClient.SqlCommand, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
    End Sub

    Private Const ChaveWhere As String = " where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"

    ''' <summary>
    ''' Runs a write and answers "" when it touched a row, "Erro" when it touched none or failed.
    ''' </summary>
    Private Function Executar(ByVal cmd As SqlClient.SqlCommand) As String
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim linhas As Integer = cmd.ExecuteNonQuery()
            conn.Close()
            Return If(linhas > 0, "", "Erro")
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Writes an open debt (one installment) and its nosso número in tb_nossonumero, which the
    ''' bank remittance and the slip read.
    ''' </summary>
    Public Function GravarFinanceiro(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                                     ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal nossonumero As Double) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,nossonumero) VALUES (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@nossonumero)", conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        Dim retorno As String = Executar(cmd)
        If retorno = "" Then retorno = GravarTbNossoNumero(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero)
        Return retorno
    End Function

    ''' <summary>
    ''' Writes a debt already inscribed, or included late, in dívida ativa: data_inclusao_divida and
    ''' data_inscricao_divida (empty text for none) beside the open-debt columns.
    ''' </summary>
    Public Function GravarFinanceiroInclusao(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                                             ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal data_inclusao_divida As Date,
                                             ByVal data_inscricao_divida As String, ByVal nossonumero As Double) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inclusao_divida,data_inscricao_divida,nossonumero) VALUES (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@data_inclusao_divida,@data_inscricao_divida,@nossonumero)", conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@data_inclusao_divida", SqlDbType.Date).Value = data_inclusao_divida
        cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = ParaData(data_inscricao_divida)
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        Dim retorno As String = Executar(cmd)
        If retorno = "" Then retorno = GravarTbNossoNumero(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero)
        Return retorno
    End Function

    ''' <summary>
    ''' Writes one installment of an installment plan with the correction, fine, interest, fees
    ''' and discount it carries, the inscription date (empty text for none) and the certificate
    ''' (ano_certidao, numero_certidao) of the debts it replaces.
    ''' </summary>
    Public Function GravarFinanceiroParc(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                                         ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Object, ByVal vencimento As Date, ByVal nossonumero As Double, ByVal data_inscricao_divida As String,
                                         ByVal correcao As Object, ByVal multa As Object, ByVal juros As Object, ByVal honorario As Object, ByVal ano_certidao As Object, ByVal numero_certidao As Object, ByVal desconto As Object) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,nossonumero,data_inscricao_divida,correcao_parcelamento,multa_parcelamento,juros_parcelamento,honorario_parcelamento,ano_certidao,numero_certidao,desconto_parcelamento) " &
                                            "VALUES (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@nossonumero,@data_inscricao_divida,@correcao,@multa,@juros,@honorario,@ano_certidao,@numero_certidao,@desconto)", conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = ParaValor(valor)
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = ParaData(data_inscricao_divida)
        cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = ParaValor(correcao)
        cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = ParaValor(multa)
        cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = ParaValor(juros)
        cmd.Parameters.Add("@honorario", SqlDbType.Decimal).Value = ParaValor(honorario)
        cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = CInt(ParaValor(ano_certidao))
        cmd.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = CInt(ParaValor(numero_certidao))
        cmd.Parameters.Add("@desconto", SqlDbType.Decimal).Value = ParaValor(desconto)
        Dim retorno As String = Executar(cmd)
        If retorno = "" Then retorno = GravarTbNossoNumero(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, ParaValor(valor), vencimento, nossonumero)
        Return retorno
    End Function

    ''' <summary>
    ''' Writes a debt paid when it is recorded (direct receipts, imported DAF): the open-debt
    ''' columns plus the payment, bank and credit date, with the current user and cashier movement.
    ''' </summary>
    Public Function GravarFinanceiroPago(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                                         ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal valor_pago As Decimal, ByVal valor_desconto As Decimal,
                                         ByVal valor_juros As Decimal, ByVal valor_multa As Decimal, ByVal valor_correcao As Decimal, ByVal valor_outros As Decimal, ByVal pagamento As Date,
                                         ByVal banco As Integer, ByVal credito As Date) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,valor_desconto,valor_juros,valor_multa,valor_correcao,valor_outros,pagamento,id_banco_baixa,id_usuario_baixa,hora_baixa,data_credito,tipo_baixa,codigo_movimento) " &
                                            "VALUES (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@valor_pago,@valor_desconto,@valor_juros,@valor_multa,@valor_correcao,@valor_outros,@pagamento,@banco,@usuario,@hora,@credito,0,@movimento)", conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
        cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
        cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
        cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
        cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = valor_outros
        cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        cmd.Parameters.Add("@banco", SqlDbType.Int).Value = banco
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@hora", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@credito", SqlDbType.Date).Value = credito
        cmd.Parameters.Add("@movimento", SqlDbType.Int).Value = WkCodigoMovimento
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' Writes the part of a debt that belongs to one tax (tributo).
    ''' </summary>
    Public Function GravarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                        ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal, ByVal vencimento As Date) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) VALUES (@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@vencimento)", conn)
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' The per-tax part of one installment of an installment plan, with the correction, fine,
    ''' interest, discount and fees it carries.
    ''' </summary>
    Public Function GravarFinanceiroSeqParcelamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                                    ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Object, ByVal vencimento As Date, ByVal correcao As Object, ByVal multa As Object,
                                                    ByVal juros As Object, ByVal desconto As Object, ByVal honorario As Object) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,valor,desconto_parcelamento,honorario_parcelamento,correcao_parcelamento,multa_parcelamento,juros_parcelamento) " &
                                            "VALUES (@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@vencimento,@valor,@desconto,@honorario,@correcao,@multa,@juros)", conn)
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = ParaValor(valor)
        cmd.Parameters.Add("@desconto", SqlDbType.Decimal).Value = ParaValor(desconto)
        cmd.Parameters.Add("@honorario", SqlDbType.Decimal).Value = ParaValor(honorario)
        cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = ParaValor(correcao)
        cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = ParaValor(multa)
        cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = ParaValor(juros)
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' The per-tax part of a debt that is already paid, paid in full at its value.
    ''' </summary>
    Public Function GravarFinanceiroSeqPago(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                            ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal pagamento As Date) As String
        Return GravarFinanceiroSeqPago(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, pagamento, valor, valor, 0, 0, 0, 0, 0)
    End Function

    ''' <summary>
    ''' The per-tax part of a debt that is already paid, with what was paid for it.
    ''' </summary>
    Public Function GravarFinanceiroSeqPago(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                            ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal vencimento As Date, ByVal pagamento As Date, ByVal valor As Decimal, ByVal valor_pago As Decimal,
                                            ByVal valor_desconto As Decimal, ByVal valor_juros As Decimal, ByVal valor_multa As Decimal, ByVal valor_correcao As Decimal, ByVal valor_outros As Decimal) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,pagamento,valor,valor_pago,valor_desconto,valor_juros,valor_multa,valor_correcao,valor_outros) " &
                                            "VALUES (@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@vencimento,@pagamento,@valor,@valor_pago,@valor_desconto,@valor_juros,@valor_multa,@valor_correcao,@valor_outros)", conn)
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
        cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
        cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
        cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
        cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = valor_outros
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' Settles an open debt: what was paid and how it splits (fees go with the other charges in
    ''' valor_outros), the payment and credit dates, bank, user, kind of settlement (tipo_baixa 0
    ''' manual, 2 manual DAM, other codes imported), cashier movement and the value suggested at
    ''' payment. The seven-part key picks the row; vencimento, nossonumero, contribuinte and origem
    ''' describe the payment to the callers and do not change it. "Erro" when no open row matched.
    ''' </summary>
    Public Function GravarPagamentoFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                              ByVal cdsubdivida As Integer, ByVal valor_pago As Decimal, ByVal valor_desconto As Decimal, ByVal valor_juros As Decimal, ByVal valor_multa As Decimal,
                                              ByVal valor_correcao As Decimal, ByVal valor_outros As Decimal, ByVal pagamento As Date, ByVal banco As Integer, ByVal usuario As Integer, ByVal credito As Date,
                                              ByVal valor_sugerido As Decimal, ByVal tipo_baixa As Integer, ByVal vencimento As Object, ByVal nossonumero As Object, ByVal contribuinte As Object,
                                              ByVal origem As String, ByVal honorarios As Decimal) As String
        Dim cmd As New SqlClient.SqlCommand("update tb_cadastro_financeiro set valor_pago = @valor_pago,valor_desconto = @valor_desconto,valor_juros = @valor_juros,valor_multa = @valor_multa,valor_correcao = @valor_correcao,valor_outros = @valor_outros," &
                                            "pagamento = @pagamento,id_banco_baixa = @banco,id_usuario_baixa = @usuario,hora_baixa = @hora,data_credito = @credito,tipo_baixa = @tipo_baixa,codigo_movimento = @movimento,valor_sugerido = @valor_sugerido" & ChaveWhere & " and pagamento is null", conn)
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
        cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
        cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
        cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
        cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = valor_outros + honorarios
        cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        cmd.Parameters.Add("@banco", SqlDbType.Int).Value = banco
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
        cmd.Parameters.Add("@hora", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@credito", SqlDbType.Date).Value = credito
        cmd.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = tipo_baixa
        cmd.Parameters.Add("@movimento", SqlDbType.Int).Value = WkCodigoMovimento
        cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' Settles the per-tax rows of a debt. As the cashier's own settlement does, each tax row is
    ''' paid at its own value and the discount, interest, fine, correction and other charges (fees
    ''' included) are shared out in proportion to the row's value, the last row taking the
    ''' rounding rest so each column adds up. valor_pago, the total paid, is their sum.
    ''' </summary>
    Public Function GravaPagamentoSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                      ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal valor_pago As Decimal, ByVal valor_desconto As Decimal, ByVal valor_juros As Decimal,
                                      ByVal valor_multa As Decimal, ByVal valor_correcao As Decimal, ByVal valor_outros As Decimal, ByVal pagamento As Date, ByVal honorarios As Decimal) As String
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select tributo,valor from tb_cadastro_financeiro_seq" & ChaveWhere & " and data_cancelamento is null order by tributo", conn)
            Chave(da.SelectCommand, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
            da.Fill(ds)
            Dim linhas As DataRowCollection = ds.Tables(0).Rows
            If linhas.Count = 0 Then Return "Erro"
            Dim total As Decimal = 0
            For Each row As DataRow In linhas
                total += ParaValor(row("valor"))
            Next
            Dim partes() As Decimal = {valor_desconto, valor_juros, valor_multa, valor_correcao, valor_outros + honorarios}
            Dim restos() As Decimal = CType(partes.Clone(), Decimal())
            For i As Integer = 0 To linhas.Count - 1
                Dim proporcao As Decimal = If(total = 0, 1D / linhas.Count, ParaValor(linhas(i)("valor")) / total)
                Dim parte(4) As Decimal
                For j As Integer = 0 To 4
                    parte(j) = If(i = linhas.Count - 1, restos(j), Math.Round(partes(j) * proporcao, 2))
                    restos(j) -= parte(j)
                Next
                Dim cmd As New SqlClient.SqlCommand("update tb_cadastro_financeiro_seq set valor_pago = @valor_pago,valor_desconto = @valor_desconto,valor_juros = @valor_juros,valor_multa = @valor_multa,valor_correcao = @valor_correcao,valor_outros = @valor_outros,pagamento = @pagamento" & ChaveWhere & " and tributo = @tributo", conn)
                Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
                cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = linhas(i)("tributo")
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = ParaValor(linhas(i)("valor"))
                cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = parte(0)
                cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = parte(1)
                cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = parte(2)
                cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = parte(3)
                cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = parte(4)
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                If Executar(cmd) <> "" Then Return "Erro"
            Next
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' "Erro" when a debt with this seven-part key already exists, "" when the key is free.
    ''' </summary>
    Public Function VerificaDuplicidadeFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_cadastro_financeiro" & ChaveWhere, conn)
            Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar()
            conn.Close()
            Return If(qtd > 0, "Erro", "")
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Splits valor into qtd_parcelas installments: item 1 is the amount of every installment but
    ''' one, item 0 the amount of that one, which takes the rounding rest (100,00 in 3 gives 33,34
    ''' and 33,33). With a valor_entrada above zero, item 0 is that down payment and the rest is
    ''' split over the others.
    ''' </summary>
    Public Function ValorParcelas(ByVal valor As Decimal, ByVal qtd_parcelas As Integer, ByVal valor_entrada As Decimal) As ArrayList
        Dim lista As New ArrayList
        If qtd_parcelas <= 1 Then
            lista.Add(valor)
            lista.Add(valor)
            Return lista
        End If
        Dim demais As Decimal
        If valor_entrada > 0 Then
            demais = Math.Round((valor - valor_entrada) / (qtd_parcelas - 1), 2)
        Else
            demais = Math.Round(valor / qtd_parcelas, 2)
        End If
        lista.Add(valor - demais * (qtd_parcelas - 1))
        lista.Add(demais)
        Return lista
    End Function

    ''' <summary>
    ''' The credit settings of a system (FrmDebitoCredito_Parametros, tb_param_debitocredito):
    ''' item 0 is "S" when credits are carried over, items 1 and 2 the due-date window they apply
    ''' to. "N" and empty dates when the system has none.
    ''' </summary>
    Public Function GerarCredito(ByVal sistema As Integer) As ArrayList
        Dim lista As New ArrayList
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select top 1 credito,vencimento_inicial,vencimento_final from tb_param_debitocredito where sistema = @sistema and data_exclusao is null order by id desc", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                lista.Add(Left(row("credito").ToString, 1))
                lista.Add(CDate(row("vencimento_inicial")))
                lista.Add(CDate(row("vencimento_final")))
                Return lista
            End If
        Catch ex As Exception
            lista.Clear()
        End Try
        lista.Add("N")
        lista.Add(Date.MinValue)
        lista.Add(Date.MinValue)
        Return lista
    End Function

    ''' <summary>
    ''' Records that a register moved from one taxpayer to another and returns the record's id
    ''' (0 when it was not written), which the transfer receipt prints.
    ''' </summary>
    Public Function GravarTransFerencia(ByVal sistema As Integer, ByVal exercicio As Integer, ByVal cadastro As Double, ByVal contribuinte As Integer, ByVal novo_contribuinte As Integer) As Double
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_transferencias_contribuinte(sistema,exercicio,cadastro,contribuinte,novo_contribuinte,data_transferencia,wkusuario) VALUES (@sistema,@exercicio,@cadastro,@contribuinte,@novo_contribuinte,@data,@usuario); SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@novo_contribuinte", SqlDbType.Int).Value = novo_contribuinte
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim id As Double = ParaValor(cmd.ExecuteScalar())
            conn.Close()
            Return id
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Copies book, page and inscription date from the register of dívida ativa (tb_livro_divida)
    ''' onto the debts that do not carry their book yet.
    ''' </summary>
    Public Sub AtualizarLivro()
        Dim cmd As New SqlClient.SqlCommand("UPDATE tb_cadastro_financeiro SET livro_numero = l.livro, livro_folha = l.folha, data_inscricao_divida = l.data_inscricao_divida FROM tb_cadastro_financeiro f INNER JOIN tb_livro_divida l ON f.sistema = l.sistema AND f.seqsistema = l.seqsistema AND f.ano = l.ano AND f.mes = l.mes AND f.parcela = l.parcela AND f.cddivida = l.cddivida AND f.cdsubdivida = l.cdsubdivida " &
                                            "WHERE l.dt_exclusao is null and f.livro_numero is null", conn)
        Executar(cmd)
    End Sub
#End Region

#Region "Nosso número"
    ''' <summary>
    ''' The next nosso número: the identity of a new row in tb_nossonumero_controle, so two
    ''' stations never get the same one. 0 when it could not be drawn.
    ''' </summary>
    Public Function BuscaNossoNumero() As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim numero As Integer = cmd.ExecuteScalar()
            conn.Close()
            Return numero
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The first nosso número above every one already given out, in the debts or in
    ''' tb_nossonumero; the seed of tb_nossonumero_controle when that table is created.
    ''' </summary>
    Public Function BuscaNossoNumeroAnt() As Double
        Try
            Dim cmd As New SqlClient.SqlCommand("Select isnull(max(nossonumero),0) from tb_cadastro_financeiro", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim maior As Double = ParaValor(cmd.ExecuteScalar())
            cmd.CommandText = "Select isnull(max(nossonumero),0) from tb_nossonumero"
            maior = Math.Max(maior, ParaValor(cmd.ExecuteScalar()))
            conn.Close()
            Return maior + 1
        Catch ex As Exception
            conn.Close()
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Records which debt a nosso número was given to (tb_nossonumero), with the current user.
    ''' </summary>
    Public Function GravarTbNossoNumero(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                                        ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal nossonumero As Double) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_nossonumero(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,nossonumero,usuario,data_geracao) VALUES (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@nossonumero,@usuario,@data_geracao)", conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' Gives a debt that has none its nosso número.
    ''' </summary>
    Public Function GravarNossoNumeroFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                                ByVal cdsubdivida As Integer, ByVal nossonumero As Double) As String
        Dim cmd As New SqlClient.SqlCommand("update tb_cadastro_financeiro set nossonumero = @nossonumero" & ChaveWhere, conn)
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' Records that a slip was printed (tb_controle_impressao): its nosso número, value, kind of
    ''' collection, user and time.
    ''' </summary>
    Public Function GravarControleImpressao(ByVal nossonumero As Double, ByVal valor_docto As Decimal, ByVal id_tipo_arrecadacao As Integer) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_controle_impressao(nossonumero,valor_docto,usuario,data_impressao,id_tipo_arrecadacao) values (@nossonumero,@valor_docto,@usuario,@data_impressao,@id_tipo_arrecadacao)", conn)
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmd.Parameters.Add("@valor_docto", SqlDbType.Decimal).Value = valor_docto
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@data_impressao", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' Records a slip issued under a registered bank collection (tb_emissao_titulo): kind (DAM,
    ''' NOTIFICACAO or the debt's own), issue date, nosso número, due date, value, the debt it
    ''' charges and whether it is a debt of tb_cadastro_financeiro ("S") or not ("N").
    ''' </summary>
    Public Function GravarEmissaoTitulo(ByVal tipo As String, ByVal data_emissao As Date, ByVal nossonumero As String, ByVal vencimento As Date, ByVal valor As Decimal, ByVal contribuinte As Double,
                                        ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                        ByVal cdsubdivida As Integer, ByVal id_tipo_arrecadacao As Integer, ByVal financeiro As String) As String
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_emissao_titulo(tipo,data_emissao,nossonumero,vencimento,valor,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,id_tipo_arrecadacao,financeiro,usuario) " &
                                            "VALUES (@tipo,@data_emissao,@nossonumero,@vencimento,@valor,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@id_tipo_arrecadacao,@financeiro,@usuario)", conn)
        cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
        cmd.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
        cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar, 20).Value = nossonumero
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        Chave(cmd, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
        cmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        cmd.Parameters.Add("@financeiro", SqlDbType.VarChar, 1).Value = financeiro
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Return Executar(cmd)
    End Function
#End Region

#Region "Inconsistências do cálculo"
    ''' <summary>
    ''' Logs a problem found while calculating a register (tipo 2: IPTU) in tb_inconsistencia,
    ''' which the inconsistency report of the calculation lists.
    ''' </summary>
    Public Sub GravarInconsistencia(ByVal tipo As Integer, ByVal exercicio As Integer, ByVal cadastro As Double, ByVal descricao As String)
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_inconsistencia(tipo,exercicio,cadastro,descricao,usuario,data) VALUES (@tipo,@exercicio,@cadastro,@descricao,@usuario,@data)", conn)
        cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 250).Value = Left(descricao, 250)
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        Executar(cmd)
    End Sub

    Public Function ContarRegistrosInconsistencia(ByVal tipo As Integer, ByVal exercicio As Integer) As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_inconsistencia where tipo = @tipo and exercicio = @exercicio", conn)
            cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar()
            conn.Close()
            Return qtd
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function

    Public Sub DeletaRegistrosInconsistencia(ByVal tipo As Integer, ByVal exercicio As Integer)
        Dim cmd As New SqlClient.SqlCommand("delete from tb_inconsistencia where tipo = @tipo and exercicio = @exercicio", conn)
        cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Executar(cmd)
    End Sub
#End Region

#Region "Autenticação"
    ''' <summary>
    ''' Authenticates a payment at the cashier: records it in tb_autenticacao and prints the
    ''' authentication line on the station's authenticator (FrmConfAutenticadora). tipo is stored
    ''' with a capital initial ("Baixa", "Dam", "Cert"), the form FrmAutenticar reads back. Given
    ''' the number of an earlier authentication, that one is printed again instead. Returns the
    ''' authentication number, 0 when it was not recorded.
    ''' </summary>
    Public Function Autenticar(ByVal tipo As String, ByVal nossonumero As String, ByVal seqsistema As String, ByVal ano As String, ByVal parcela As String, ByVal vencimento As String,
                               ByVal pagamento As String, ByVal valor_pago As String, ByVal sistema As String, ByVal mes As String, ByVal cddivida As String, ByVal cdsubdivida As String,
                               ByVal valor As String, ByVal contribuinte As String, ByVal autenticacao As String) As Double
        If IsNumeric(autenticacao) Then
            AutenticarReimpressao(tipo, nossonumero, seqsistema, ano, parcela, vencimento, pagamento, valor_pago, sistema, mes, cddivida, cdsubdivida, valor, contribuinte, autenticacao, Now)
            Return CDbl(autenticacao)
        End If
        Return GravarAutenticacao(StrConv(tipo, VbStrConv.ProperCase), nossonumero, seqsistema, ano, parcela, vencimento, pagamento, valor_pago, sistema, mes, cddivida, cdsubdivida, valor, contribuinte)
    End Function

    ''' <summary>
    ''' Authenticates the reversal of a payment: recorded as tipo "Extor", which the authentication
    ''' report separates from the payments, and printed.
    ''' </summary>
    Public Function AutenticarExtorno(ByVal tipo As String, ByVal nossonumero As String, ByVal seqsistema As String, ByVal ano As String, ByVal parcela As String, ByVal vencimento As String,
                                      ByVal pagamento As String, ByVal valor_pago As String, ByVal sistema As String, ByVal mes As String, ByVal cddivida As String, ByVal cdsubdivida As String,
                                      ByVal valor As String) As Double
        Return GravarAutenticacao("Extor", nossonumero, seqsistema, ano, parcela, vencimento, pagamento, valor_pago, sistema, mes, cddivida, cdsubdivida, valor, "0")
    End Function

    ''' <summary>
    ''' Prints an earlier authentication again, with its own number and time.
    ''' </summary>
    Public Sub AutenticarReimpressao(ByVal tipo As String, ByVal nossonumero As String, ByVal seqsistema As String, ByVal ano As String, ByVal parcela As String, ByVal vencimento As String,
                                     ByVal pagamento As String, ByVal valor_pago As String, ByVal sistema As String, ByVal mes As String, ByVal cddivida As String, ByVal cdsubdivida As String,
                                     ByVal valor As Decimal, ByVal contribuinte As String, ByVal autenticacao As String, ByVal data_hora As Date)
        Imprimir(TextoAutenticacao(Val(autenticacao), data_hora, tipo, nossonumero, ParaValor(valor_pago)))
    End Sub

    Private Function GravarAutenticacao(ByVal tipo As String, ByVal nossonumero As String, ByVal seqsistema As String, ByVal ano As String, ByVal parcela As String, ByVal vencimento As String,
                                        ByVal pagamento As String, ByVal valor_pago As String, ByVal sistema As String, ByVal mes As String, ByVal cddivida As String, ByVal cdsubdivida As String,
                                        ByVal valor As String, ByVal contribuinte As String) As Double
        Dim id As Double = 0
        Dim data_hora As Date = Now
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_autenticacao(tipo,nossonumero,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,pagamento,valor,valor_pago,data_hora,usuario,terminal) " &
                                                "VALUES (@tipo,@nossonumero,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@pagamento,@valor,@valor_pago,@data_hora,@usuario,@terminal); SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 10).Value = tipo
            cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar, 20).Value = nossonumero
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = CInt(Val(contribuinte))
            Chave(cmd, Val(sistema), Val(seqsistema), Val(ano), Val(mes), Val(parcela), Val(cddivida), Val(cdsubdivida))
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = ParaData(vencimento)
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = ParaData(pagamento)
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = If(IsNumeric(valor), CDec(valor), 0D)
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = If(IsNumeric(valor_pago), CDec(valor_pago), 0D)
            cmd.Parameters.Add("@data_hora", SqlDbType.DateTime).Value = data_hora
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@terminal", SqlDbType.VarChar, 20).Value = wautentic_terminal
            If conn.State = ConnectionState.Closed Then conn.Open()
            id = ParaValor(cmd.ExecuteScalar())
            conn.Close()
        Catch ex As Exception
            conn.Close()
            MsgBox("Erro ao gravar a autenticação: " & ex.Message)
            Return 0
        End Try
        Imprimir(TextoAutenticacao(id, data_hora, tipo, nossonumero, If(IsNumeric(valor_pago), CDec(valor_pago), 0D)))
        Return id
    End Function

    ''' <summary>
    ''' The authentication line: terminal, number, date and time, kind, nosso número and amount.
    ''' </summary>
    Friend Function TextoAutenticacao(ByVal id As Double, ByVal data_hora As Date, ByVal tipo As String, ByVal nossonumero As String, ByVal valor_pago As Decimal) As String
        Return Trim(wautentic_terminal & " " & Format(id, "00000000") & " " & Format(data_hora, "dd/MM/yyyy HH:mm") & " " & UCase(tipo) & " " & nossonumero & " R$ " & Format(valor_pago, "#,##0.00"))
    End Function

    ''' <summary>
    ''' Sends a line to the authenticator when the station has one (wautentic 1): types 2 and 3
    ''' print through Windows on the default printer, the others write the text straight to the
    ''' port (a COM port, or a printer device or file), followed by wsalto_imp line feeds.
    ''' </summary>
    Private Sub Imprimir(ByVal texto As String)
        If wautentic <> 1 Then Exit Sub
        Try
            Dim saida As String = texto & StrDup(Math.Max(wsalto_imp, 1), vbLf)
            If wautentic_tipo = 2 Or wautentic_tipo = 3 Then
                Dim documento As New Drawing.Printing.PrintDocument
                AddHandler documento.PrintPage, Sub(sender As Object, e As Drawing.Printing.PrintPageEventArgs)
                                                    e.Graphics.DrawString(texto, New Font("Courier New", 9), Brushes.Black, 0, 0)
                                                End Sub
                documento.Print()
            ElseIf UCase(wautentic_porta).StartsWith("COM") Then
                Using porta As New IO.Ports.SerialPort(wautentic_porta)
                    porta.Open()
                    porta.Write(saida)
                End Using
            Else
                IO.File.AppendAllText(wautentic_porta, saida)
            End If
        Catch ex As Exception
            MsgBox("Erro na impressão da autenticação: " & ex.Message)
        End Try
    End Sub
#End Region

End Class
