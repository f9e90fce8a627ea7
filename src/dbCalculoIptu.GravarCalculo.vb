' Turns an IPTU calculation into financial records and provides the lookups and checks the
' calculation relies on. GravaTributosSeq reads the per-tributo totals from tb_calculo_iptu,
' splits them into installments, and writes each through objGeral.GravarFinanceiroSeq into the
' sequential table. It then calls GravaFinan, which regroups those rows per installment and writes
' them to the main financial table with a nosso numero. The remaining functions count financial
' rows, read index, points and UFM values, and update valor_referencia. Most methods share the
' class-level conn: they open it only if closed and close it after their query, while
' GravarValorReferencia uses its own connection.
Imports System.Resources.ResXFileRef
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System
Imports System.Collections

Partial Public Class dbCalculoIptu


#Region "Gravar Calculo IPTU 2017"

#Region "Totais"

    ''' <summary>
    ''' First lowers QtdParcela until each installment reaches ValorMinimo, then writes every
    ''' tributo's installments, plus an optional single-payment record, and finally merges
    ''' everything through GravaFinan. Vencimento must hold at least QtdParcela dates, indexed from
    ''' 0. Example: total 300, QtdParcela 10, ValorMinimo 50 gives 30 &lt; 50, then 9 (33.33), 8
    ''' (37.5), 7 (42.86), 6 (50), and the loop stops at 6 installments.
    ''' </summary>
    Public Function GravaTributosSeq(ByVal exercicio As Integer, ByVal Sistema As Integer, ByVal cadastro As Double, ByVal Vencimento As ArrayList, ByVal QtdParcela As Integer, Unica As String, VlrExpFinan As Decimal, ValorMinimo As Decimal)
        Dim strRetorno As String = ""
        Dim intMes As Integer = 0
        Dim vlrParcela As Decimal = 0
        Dim ValorParcela As ArrayList

        Dim vlrTotal As Double = 0
        Dim CadastroPrinciapal As Double = 0
        Dim dtUnica As Date
        Dim vlrUnica As Decimal = 0

        ' An empty Unica means no single-payment record is written. The CDate conversion sits
        ' outside the Try, so a non-date string raises to the caller instead of returning "Erro".
        If Unica <> "" Then
            dtUnica = CDate(Unica)
        End If

        Try

            ' The total is divided and rounded to two decimals before the comparison, and the loop
            ' never goes below one installment. A ValorMinimo of 0 skips the reduction entirely.
            While ValorMinimo <> 0 And QtdParcela > 1
                vlrParcela = SomaTotalCalculo(exercicio, cadastro)
                vlrParcela = vlrParcela / QtdParcela
                vlrParcela = Math.Round(vlrParcela, 2)

                If vlrParcela < ValorMinimo Then
                    QtdParcela = QtdParcela - 1
                Else
                    Exit While
                End If
            End While

            Dim dsTributos As New DataSet
            ' Grouping by tributo gives one summed value per tributo, ignoring rows that have
            ' data_exclusao set. The ordering means records are written tributo by tributo in
            ' ascending code.
            Dim daTributos As New SqlClient.SqlDataAdapter("Select exercicio,cadastro,tributo,sum(valor) as vvalor from tb_calculo_iptu where exercicio=@exercicio and cadastro = @cadastro and data_exclusao is null group by exercicio,cadastro,tributo order by tributo", conn)
            daTributos.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daTributos.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daTributos.Fill(dsTributos)

            For Each rowTributos As DataRow In dsTributos.Tables(0).Rows
                intMes = 0
                vlrParcela = 0

                ' With a single installment, both the year and the month come from the first due
                ' date, and the record is written as parcela 1.
                If QtdParcela = 1 Then
                    vlrUnica = CDec(rowTributos("vvalor"))
                    ' Tributo 99 is matched on the column's text and is the only one that receives
                    ' VlrExpFinan on top of its sum.
                    If rowTributos("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        vlrUnica += VlrExpFinan
                    End If
                    strRetorno = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(CDate(Vencimento(0))), Month(CDate(Vencimento(0))), 1, 0, 0, CInt(rowTributos("tributo").ToString), vlrUnica, CDate(Vencimento(0)))
                Else
                    Dim vlrDescontado As New ArrayList
                    Dim ii As Integer
                    Dim vlrDescontadoParcela As Decimal = 0
                    Dim vlrDescontadoUnica As Decimal = 0
                    vlrUnica = CDec(rowTributos("vvalor"))
                    ' Element 0 of the returned list is used for installment 1 and element 1 for
                    ' every later installment. For tributo 99, VlrExpFinan is added to each of
                    ' them, not just once.
                    vlrDescontado = objGeral.ValorParcelas(vlrUnica, QtdParcela, 0)
                    If rowTributos("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        vlrDescontadoParcela = vlrDescontado(0) + VlrExpFinan
                        vlrDescontadoUnica = vlrDescontado(1) + VlrExpFinan
                    Else
                        vlrDescontadoParcela = vlrDescontado(0)
                        vlrDescontadoUnica = vlrDescontado(1)
                    End If
                    For ii = 1 To QtdParcela

                        If ii = 1 Then
                            ' In the multi-installment path the year is always exercicio, while
                            ' the month comes from that installment's due date. A due date in
                            ' another year therefore keeps the exercicio year.
                            strRetorno = objGeral.GravarFinanceiroSeq(Sistema, cadastro, exercicio, Month(CDate(Vencimento(ii - 1))), ii, 0, 0, CInt(rowTributos("tributo").ToString), vlrDescontadoParcela, CDate(Vencimento(ii - 1)))  'Gera Financeiro 
                        Else
                            strRetorno = objGeral.GravarFinanceiroSeq(Sistema, cadastro, exercicio, Month(CDate(Vencimento(ii - 1))), ii, 0, 0, CInt(rowTributos("tributo").ToString), vlrDescontadoUnica, CDate(Vencimento(ii - 1)))  'Gera Financeiro 
                        End If
                        ' Lets the UI process pending messages between writes, since a long run of
                        ' cadastros would otherwise freeze the window.
                        My.Application.DoEvents()


                    Next
                End If


                ' The single-payment record is parcela 0 and is written in addition to the
                ' installments, never instead of them. It holds the full tributo sum, plus
                ' VlrExpFinan for 99, dated at dtUnica.
                If Unica <> "" Then
                    vlrUnica = CDec(rowTributos("vvalor"))
                    If rowTributos("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        vlrUnica += VlrExpFinan
                    End If
                    strRetorno = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(dtUnica), Month(dtUnica), 0, 0, 0, CInt(rowTributos("tributo").ToString), vlrUnica, dtUnica)
                End If
            Next



            ' The contribuinte found here is passed to GravaFinan together with cddivida 0 and
            ' cdsubdivida 0, so only the regular rows just written are merged.
            CadastroPrinciapal = BuscaContribuinteIptu(exercicio, cadastro)
            ' A merge failure overrides whatever the last GravarFinanceiroSeq call returned.
            If CStr(GravaFinan(CadastroPrinciapal, Sistema, cadastro, exercicio, 0, 0)) = "Erro" Then
                strRetorno = "Erro"
            End If


            ' This is the result of the last GravarFinanceiroSeq call, or "" when there were no
            ' tributo rows, or "Erro" when the merge failed.
            GravaTributosSeq = strRetorno

        Catch ex As Exception
            ' Nothing in this method rolls back financial records written before the exception, so
            ' a partial run can leave some tributos or installments already stored.
            GravaTributosSeq = "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Sums the sequential rows per installment across all tributos and writes one main financial
    ''' record for each, with a new nosso numero. It returns "" on success or when no rows match,
    ''' and "Erro" if any write returns a non-empty result or an exception occurs.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim strRetorno As String = ""

        Dim nosso_numero As Integer
        Dim dlTotal As New DataSet
        Dim dtTotal As SqlClient.SqlDataAdapter

        Try

            ' Example: parcela 2 holds 40 for tributo 1 and 5 for tributo 99 with the same due
            ' date, so one row of 45 is produced. Because vencimento is part of the grouping, the
            ' same parcela with two different due dates yields two rows.
            dtTotal = New SqlClient.SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano=@ano and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", conn)
            dtTotal.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dtTotal.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dtTotal.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dtTotal.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dtTotal.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            ' Allows up to 120 seconds, because the grouped read over the sequential table can be
            ' slow for large cadastros.
            dtTotal.SelectCommand.CommandTimeout = 120
            dtTotal.Fill(dlTotal)

            For Each row As DataRow In dlTotal.Tables(0).Rows
                nosso_numero = objGeral.BuscaNossoNumero


                ' A failed write only marks the result as "Erro". The loop carries on, so the
                ' remaining installments are still written.
                If objGeral.GravarFinanceiro(contribuinte, sistema, seqsistema, CInt(row("ano").ToString), CInt(row("mes").ToString), CInt(row("parcela").ToString), cddivida, cdsubdivida, CDec(row("valor").ToString), CDate(row("vencimento").ToString), nosso_numero) <> "" Then strRetorno = "Erro"
            Next
            GravaFinan = strRetorno

        Catch ex As Exception
            GravaFinan = "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Counts distinct cadastros that have regular (cddivida 0) financial rows not yet moved to
    ''' divida. An empty cadastro counts all cadastros for sistema and ano, cadastro alone matches
    ''' one value, and cadastro together with cadastro1 gives an inclusive range.
    ''' </summary>
    Public Function ContaGeracaoFinanceiro(sistema As Integer, ano As Integer, cadastro As String, cadastro1 As String)
        Dim cmd_Count As New SqlCommand("", conn)
        Dim count As Integer
        Dim strSql As String

        strSql = ""

        strSql = "Select count(distinct seqsistema) from tb_cadastro_financeiro where sistema = @sistema and ano=@ano and cddivida=0 and cdsubdivida=0 and data_inclusao_divida is null"

        If cadastro <> "" And cadastro1 = "" Then
            strSql = strSql + " and seqsistema=@seqsistema"
        End If

        If cadastro <> "" And cadastro1 <> "" Then
            strSql = strSql + " and seqsistema>=@seqsistema and seqsistema<=@seqsistema1"
        End If

        cmd_Count.CommandText = strSql

        cmd_Count.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
        cmd_Count.Parameters.Add("ano", SqlDbType.Int).Value = ano

        If cadastro <> "" Then

            cmd_Count.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = cadastro

        End If

        If cadastro1 <> "" Then
            cmd_Count.Parameters.Add("seqsistema1", SqlDbType.BigInt).Value = cadastro1
        End If

        cmd_Count.Connection = conn

        ' The shared connection is always closed afterwards, even if it was open before the call,
        ' so callers must not rely on it staying open.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        count = CInt(cmd_Count.ExecuteScalar)
        conn.Close()

        ContaGeracaoFinanceiro = count
    End Function


    ''' <summary>
    ''' Counts paid, regular rows not yet moved to divida, either for one cadastro or for the
    ''' inclusive range cadastro to cadastro1. A query is built only when cadastro is non-empty.
    ''' </summary>
    Public Function VerificaPagtoFinanceiro(sistema As Integer, ano As Integer, cadastro As String, cadastro1 As String)
        Dim cmd_Count As New SqlCommand("", conn)
        Dim count As Integer
        Dim strSql As String

        strSql = ""

        If cadastro <> "" And cadastro1 = "" Then
            strSql = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and ano=@ano and cddivida=0 and cdsubdivida=0 and seqsistema=@seqsistema and not pagamento is null and data_inclusao_divida is null"
        End If

        If cadastro <> "" And cadastro1 <> "" Then
            strSql = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and ano=@ano and cddivida=0 and cdsubdivida=0 and (seqsistema>=@seqsistema and seqsistema <=@seqsistema1) and not pagamento is null and data_inclusao_divida is null"
        End If

        cmd_Count.CommandText = strSql

        cmd_Count.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
        cmd_Count.Parameters.Add("ano", SqlDbType.Int).Value = ano
        cmd_Count.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = cadastro

        If cadastro1 <> "" Then
            cmd_Count.Parameters.Add("seqsistema1", SqlDbType.BigInt).Value = cadastro1
        End If

        cmd_Count.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        count = CInt(cmd_Count.ExecuteScalar)
        conn.Close()

        VerificaPagtoFinanceiro = count
    End Function
#End Region


#Region "Valor Índice Interno"
    ''' <summary>
    ''' Reads the first valor for codigo from tb_iptu_indice and returns it as text. exercicio,
    ''' cadastro and tipo are used only in the inconsistency message. A NULL valor returns "". A
    ''' missing codigo makes Rows(0) throw, which logs the inconsistency and returns the number 0
    ''' instead of a string.
    ''' </summary>
    Public Function ValorIndiceInterno(exercicio As Integer, cadastro As Double, codigo As Integer, tipo As String)
        Dim strRetorno As String = ""
        Dim dtIndiceInterno As DataRow
        Dim dlIndiceInterno As New DataSet
        Dim daIndiceInterno As SqlClient.SqlDataAdapter
        Try
            daIndiceInterno = New SqlClient.SqlDataAdapter("Select valor from tb_iptu_indice where codigo = @codigo", conn)
            daIndiceInterno.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            daIndiceInterno.Fill(dlIndiceInterno)

            dtIndiceInterno = dlIndiceInterno.Tables(0).Rows(0)
            If Not IsDBNull(dtIndiceInterno("valor")) Then
                strRetorno = CStr(dtIndiceInterno("valor"))
            End If
            ValorIndiceInterno = strRetorno

        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, tipo & ": " & CStr(codigo) & " não cadastrado para o Exercício!")
            ValorIndiceInterno = 0
        End Try
    End Function
#End Region

#Region "Valor Sub Pontos"
    ''' <summary>
    ''' Returns the subponto recorded for this cadastro, exercicio and ponto, or 0 when the value is
    ''' NULL. A missing row throws at Rows(0), which logs an inconsistency and also returns 0.
    ''' </summary>
    Public Function ValorSubPontos(exercicio As Integer, cadastro As Double, ponto As Integer)
        Dim valor As Decimal = 0
        Dim dtIndiceInterno As DataRow
        Dim dlIndiceInterno As New DataSet
        Dim daIndiceInterno As SqlClient.SqlDataAdapter
        Try
            daIndiceInterno = New SqlClient.SqlDataAdapter("Select subponto from tb_cadastro_iptu_pontos where exercicio=@exercicio and cadastro=@cadastro and ponto = @ponto", conn)
            daIndiceInterno.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daIndiceInterno.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daIndiceInterno.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            daIndiceInterno.Fill(dlIndiceInterno)

            dtIndiceInterno = dlIndiceInterno.Tables(0).Rows(0)
            If Not IsDBNull(dtIndiceInterno("subponto")) Then
                valor = CDec(dtIndiceInterno("subponto"))
            End If
            ValorSubPontos = valor

        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Ponto: " & CStr(ponto) & " não cadastrado para o Exercício!")
            ValorSubPontos = 0
        End Try
    End Function
#End Region


#Region "Verifica Inscrição Incluida"
    ''' <summary>
    ''' Counts the active calculation rows for an inscricao, where active means data_exclusao is
    ''' null. Any count above zero means the inscricao was already calculated for this exercicio.
    ''' </summary>
    Public Function VerificaInscricao(exercicio As Integer, inscricao As String)
        Dim strSql As String
        Dim intcount As Integer = 0
        Dim cmd_count As New SqlCommand("", conn)
        Dim vlrAtualizado As Decimal = 0
        strSql = ""
        strSql = "Select count(*) from tb_calculo_iptu where exercicio = @exercicio and inscricao=@inscricao and data_exclusao is null"

        cmd_count.CommandText = strSql
        cmd_count.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        cmd_count.Parameters.Add("inscricao", SqlDbType.VarChar).Value = inscricao

        cmd_count.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        intcount = CInt(cmd_count.ExecuteScalar)
        conn.Close()

        VerificaInscricao = intcount
    End Function
#End Region

#Region "Busca Cadastro Principal"
    ''' <summary>
    ''' Returns the lowest cadastro among the active rows of the inscricao. When no row matches,
    ''' ExecuteScalar yields Nothing and CDbl(Nothing) gives 0.
    ''' </summary>
    Public Function BuscaCadastroPrincipal(exercicio As Integer, inscricao As String)
        Dim strSql As String
        Dim dblCadastro As Double = 0
        Dim cmd_count As New SqlCommand("", conn)

        strSql = ""
        strSql = "Select top 1 cadastro from tb_calculo_iptu where exercicio = @exercicio and inscricao=@inscricao and data_exclusao is null order by cadastro"

        cmd_count.CommandText = strSql
        cmd_count.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        cmd_count.Parameters.Add("inscricao", SqlDbType.VarChar).Value = inscricao

        cmd_count.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        dblCadastro = CDbl(cmd_count.ExecuteScalar)
        conn.Close()

        BuscaCadastroPrincipal = dblCadastro
    End Function
#End Region


#Region "Verifica Inscrição Incluida"
    ''' <summary>
    ''' Same check as VerificaInscricao, narrowed to one cadastro and one tributo. Here cadastro is
    ''' sent as an Int parameter rather than BigInt.
    ''' </summary>
    Public Function VerificaInscricaoTributo(exercicio As Integer, cadastro As Double, inscricao As String, tributo As Integer)
        Dim strSql As String
        Dim intcount As Integer = 0
        Dim cmd_count As New SqlCommand("", conn)
        Dim vlrAtualizado As Decimal = 0
        strSql = ""
        strSql = "Select count(*) from tb_calculo_iptu where exercicio = @exercicio and cadastro=@cadastro and inscricao=@inscricao and tributo=@tributo and data_exclusao is null"

        cmd_count.CommandText = strSql
        cmd_count.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        cmd_count.Parameters.Add("cadastro", SqlDbType.Int).Value = cadastro
        cmd_count.Parameters.Add("inscricao", SqlDbType.VarChar).Value = inscricao
        cmd_count.Parameters.Add("tributo", SqlDbType.Int).Value = tributo

        cmd_count.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        intcount = CInt(cmd_count.ExecuteScalar)
        conn.Close()

        VerificaInscricaoTributo = intcount
    End Function
#End Region

#Region "Verifica Cinco Anos Anteriores"
    ''' <summary>
    ''' Counts regular IPTU (sistema 2) financial rows of this contribuinte and cadastro in the year
    ''' five years before exercicio. For example, an exercicio of N reads year N - 5.
    ''' </summary>
    Public Function VerificaCincoAnos(exercicio As Integer, contribuinte As Double, cadastro As Double)
        Dim strSql As String
        Dim intcount As Integer = 0
        Dim cmd_count As New SqlCommand("", conn)
        Dim vlrAtualizado As Decimal = 0
        strSql = ""

        exercicio = exercicio - 5

        strSql = "Select count(*) from tb_cadastro_financeiro where sistema = 2 and ano = @exercicio and contribuinte = @contribuinte and seqsistema=@seqsistema and cddivida= 0 and cdsubdivida = 0"

        cmd_count.CommandText = strSql
        cmd_count.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        cmd_count.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = cadastro
        cmd_count.Parameters.Add("contribuinte", SqlDbType.BigInt).Value = contribuinte

        cmd_count.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        intcount = CInt(cmd_count.ExecuteScalar)
        conn.Close()

        VerificaCincoAnos = intcount
    End Function
#End Region

#Region "Verifica Últimos 20 anos de Construção de Edificação"
    ''' <summary>
    ''' Returns the earliest ano among the regular sistema 2 financial rows of the cadastro. When
    ''' none exist, CInt(Nothing) gives 0.
    ''' </summary>
    Public Function VerificaTempoEdific(exercicio As Integer, cadastro As Double)
        Dim strSql As String
        Dim anoEdifca As Integer
        Dim cmd_count As New SqlCommand("", conn)
        Dim vlrAtualizado As Decimal = 0
        strSql = ""

        strSql = "Select top 1 ano from tb_cadastro_financeiro where sistema = 2 and seqsistema=@seqsistema and cddivida= 0 and cdsubdivida = 0 order by ano"

        cmd_count.CommandText = strSql
        cmd_count.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        cmd_count.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = cadastro

        cmd_count.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        anoEdifca = CInt(cmd_count.ExecuteScalar)
        conn.Close()

        VerificaTempoEdific = anoEdifca
    End Function
#End Region

#Region "Verifica UFM Exercicio"
    ''' <summary>
    ''' Returns the ufm of the tb_itens_iptu row for this exercicio and tributo as text. It returns
    ''' "" when the value is NULL, the row is missing, or any error occurs.
    ''' </summary>
    Public Function VerificaUFM(exercicio As Integer, tributo As Double)
        Dim strRetorno As String = ""


        Dim dtUFM As DataRow
        Dim dlUFM As New DataSet
        Dim daUFM As SqlClient.SqlDataAdapter
        Try
            daUFM = New SqlClient.SqlDataAdapter("Select ufm from tb_itens_iptu where exercicio = @exercicio and tributo=@tributo", conn)
            daUFM.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daUFM.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            daUFM.Fill(dlUFM)

            dtUFM = dlUFM.Tables(0).Rows(0)
            If Not IsDBNull(dtUFM("ufm")) Then
                strRetorno = CStr(dtUFM("ufm"))
            End If
            VerificaUFM = strRetorno

        Catch ex As Exception
            VerificaUFM = ""
        End Try
    End Function
#End Region

#Region "Gravar Valor Referência"
    ''' <summary>
    ''' Uses its own connection built from StringConexao, so the shared conn is neither opened nor
    ''' closed here. The Finally closes the connection even when the update throws, and the
    ''' exception still reaches the caller. If no row matches, nothing is updated and no error is
    ''' raised.
    ''' </summary>
    Public Sub GravarValorReferencia(exercicio As Integer, cadastro As Double, valor_referencia As Decimal)
        Dim conn As SqlClient.SqlConnection = New SqlClient.SqlConnection(StringConexao)
        Dim comm1 As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

        comm1.CommandText = "update tb_cadastro_iptu set valor_referencia = @valor_referencia where exercicio=@exercicio and cadastro=@cadastro"


        comm1.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comm1.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        comm1.Parameters.Add("@valor_referencia", SqlDbType.Decimal).Value = valor_referencia

        conn.Open()

        Try
            comm1.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub
#End Region

#Region "Verifica Última UFM Cadastrada - Cálculo"
    ''' <summary>
    ''' Reads the referencia of the latest month's tb_ufm row for exercicio, returning 0 when it is
    ''' NULL. When the exercicio has no UFM at all, it inserts a high-priority reminder and returns
    ''' 1. Any exception returns 0.
    ''' </summary>
    Public Function VerificaUltimaUFMcalculo(exercicio As Integer)
        Dim vlrUFM As Object
        Try
            Dim dlUFM As New DataSet
            Dim daUFM As SqlClient.SqlDataAdapter
            daUFM = New SqlClient.SqlDataAdapter("Select top 1 * from tb_ufm where exercicio = @exercicio order by mes desc", conn)
            daUFM.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daUFM.Fill(dlUFM)

            If dlUFM.Tables(0).Rows.Count = 0 Then
                Dim cmdLembrete As New SqlClient.SqlCommand("", conn)

                cmdLembrete.CommandText = "insert into tb_lembrete(lembrete,prioridade) values (@lembrete,@prioridade)"

                ' The reminder names the current month taken from the system clock, not a month
                ' read from the table.
                cmdLembrete.Parameters.Add("@lembrete", SqlDbType.VarChar, 200).Value = "Favor cadastrar UFM para o Exercicio " & exercicio & " Mês: " & Month(Now)
                cmdLembrete.Parameters.Add("@prioridade", SqlDbType.VarChar, 20).Value = "Alta"

                cmdLembrete.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                cmdLembrete.ExecuteNonQuery()
                conn.Close()
                VerificaUltimaUFMcalculo = 1
                Exit Function
            Else

                Dim dtUFM As DataRow

                dtUFM = dlUFM.Tables(0).Rows(0)
                If Not IsDBNull(dtUFM("referencia")) Then
                    vlrUFM = dtUFM("referencia")
                Else
                    vlrUFM = 0
                End If
                VerificaUltimaUFMcalculo = vlrUFM
            End If

        Catch ex As Exception
            VerificaUltimaUFMcalculo = 0
        End Try
    End Function
#End Region

#End Region

End Class
