Partial Public Class dbCalculoIptu
#Region "Declarations"

#End Region

#Region "Calculo"
    ''' <summary>
    ''' Writes the tax's payment entries for one registration. It first lowers QtdParcela until each
    ''' instalment reaches ValorMinimo. Then, for each tributo total, it writes either one payment
    ''' or QtdParcela instalments, plus a parcela 0 single-payment entry when Unica is given.
    ''' Finally GravaFinan turns the sequence rows into billing records. The return value is the
    ''' message from the last GravarFinanceiroSeq call, GravaFinan's error string when it fails, or
    ''' "Erro" if any exception occurs inside the Try.
    ''' </summary>
    Public Function GravaTributosSeq(ByVal exercicio As Integer, ByVal Sistema As Integer, cadastro As Double, ByVal Vencimento As ArrayList, QtdParcela As Integer, ByVal Unica As String, VlrExpFinan As Decimal, ValorMinimo As Decimal)
        Dim msgRetorno As String = ""
        Dim iFalha As Integer = 0


        Dim dValor As Decimal = 0
        Dim contribuinte As Double = 0
        Dim data As Date
        Dim ValorPagto As Decimal = 0

        ' This conversion runs before the Try, so a non-date Unica raises to the caller instead of
        ' yielding "Erro"; an empty Unica leaves data unset and skips the single-payment entries.
        If Unica <> "" Then data = CDate(Unica)
        Try
333:        Do While ValorMinimo <> 0 And QtdParcela > 1
                ' The total is fetched again on every pass. Example: total 100.00, QtdParcela 10,
                ' ValorMinimo 15 gives 10.00, 11.11, 12.50 and 14.29 for 10 to 7 instalments, then
                ' 16.67 at 6, which ends the loop with 6. A ValorMinimo of 0 skips the loop, and
                ' it never goes below 1 instalment.
                Dim ValorTotal As Decimal = SomaTotalCalculo(exercicio, cadastro)
                Dim vlr_a_cobrar As Decimal = ValorTotal / CDec(QtdParcela)
                vlr_a_cobrar = Math.Round(vlr_a_cobrar, 2)
                If vlr_a_cobrar < ValorMinimo Then
                    QtdParcela = QtdParcela - 1
                Else
                    Exit Do
                End If
            Loop

            Dim ds As New DataSet
            ' Live rows (data_exclusao null) are summed per tributo, so each tributo yields one
            ' row. The rows are ordered by tributo, which sets the order in which entries are
            ' written.
            Dim da As New SqlClient.SqlDataAdapter("Select exercicio,cadastro,tributo,sum(valor) as vvalor from tb_calculo_iptu where exercicio=@exercicio and cadastro = @cadastro and data_exclusao is null group by exercicio,cadastro,tributo order by tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            For Each myrow As DataRow In ds.Tables(0).Rows
                iFalha = 0
                dValor = 0

                ' The single-payment case takes year and month from the first due date, while the
                ' instalment branch below uses exercicio as the year.
                If QtdParcela = 1 Then
                    '1 PAGAMENTO
                    ValorPagto = myrow("vvalor")
                    ' VlrExpFinan is added only to the row whose tributo is "99", and only when it
                    ' is non-zero.
                    If myrow("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        ValorPagto = ValorPagto + VlrExpFinan
                    End If
                    ' The result overwrites msgRetorno, so only the last write's message reaches
                    ' the caller.
                    msgRetorno = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(CDate(Vencimento.Item(0))), Month(CDate(Vencimento.Item(0))), 1, 0, 0, myrow("tributo").ToString, ValorPagto, CDate(Vencimento.Item(0)))
                Else
                    'PARCELA
                    Dim valor As New ArrayList
                    Dim i As Integer
                    Dim vlr1 As Decimal = 0
                    Dim vlr2 As Decimal = 0

                    ValorPagto = myrow("vvalor")
                    ' Only the first two elements of the split are used: index 0 for instalment 1
                    ' and index 1 for every later instalment.
                    valor = objGeral.ValorParcelas(ValorPagto, QtdParcela, 0)
                    If myrow("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        ' Here VlrExpFinan is added to every instalment, so with 4 instalments and
                        ' VlrExpFinan 2.00 the tributo "99" entries carry 8.00 extra, whereas the
                        ' single-payment paths add it once.
                        vlr1 = valor(0) + VlrExpFinan
                        vlr2 = valor(1) + VlrExpFinan
                    Else
                        vlr1 = valor(0)
                        vlr2 = valor(1)
                    End If
                    ' Vencimento must hold at least QtdParcela dates, since instalment i uses item
                    ' i-1 for both its month and its due date.
                    For i = 1 To QtdParcela
                        If i = 1 Then
                            msgRetorno = objGeral.GravarFinanceiroSeq(Sistema, cadastro, exercicio, Month(CDate(Vencimento.Item(i - 1))), i, 0, 0, myrow("tributo").ToString, vlr1, CDate(Vencimento.Item(i - 1)))
                        Else
                            msgRetorno = objGeral.GravarFinanceiroSeq(Sistema, cadastro, exercicio, Month(CDate(Vencimento.Item(i - 1))), i, 0, 0, myrow("tributo").ToString, vlr2, CDate(Vencimento.Item(i - 1)))
                        End If
                        ' Pumps pending Windows Forms messages between writes so the UI stays
                        ' responsive during long runs; UI events can therefore fire mid-loop.
                        My.Application.DoEvents()
                    Next
                End If
                '=====================================================================================

                'AVISTA
                If Unica <> "" Then
                    ' The single-payment entry is written as parcela 0 with the full tributo
                    ' total, in addition to the instalments or single payment already written for
                    ' this row.
                    ValorPagto = myrow("vvalor")
                    If myrow("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        ValorPagto = ValorPagto + VlrExpFinan
                    End If
                    msgRetorno = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(data), Month(data), 0, 0, 0, myrow("tributo").ToString, ValorPagto, data)
                End If
            Next

            '===================================================================================================================
            contribuinte = BuscaContribuinteIptu(exercicio, cadastro)

            ' Runs only after every sequence entry exists, because GravaFinan reads them back; a
            ' non-empty return value is passed back to the caller.
            Dim msgFinan As String = GravaFinan(contribuinte, Sistema, cadastro, exercicio, 0, 0)
            If msgFinan <> "" Then Return msgFinan
            Return msgRetorno

        Catch exp As Exception
            ' No transaction wraps the writes, so entries saved before the exception remain in the
            ' database.
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Reads tb_cadastro_financeiro_seq for one registration, year and debt codes, grouped by
    ''' month, parcela and due date. This sums the tributo rows into one amount per instalment, so
    ''' tributos at 50.00 and 10.00 for parcela 2 become one 60.00 record. Each group is written
    ''' through GravarFinanceiro.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim msg As String = ""
        Dim iNossoNumero As Integer
        Dim ds As New DataSet
        Dim da As SqlClient.SqlDataAdapter
        Try
            da = New SqlClient.SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano=@ano and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' The aggregate query is allowed 120 seconds instead of the default command timeout.
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            For Each myrow As DataRow In ds.Tables(0).Rows
                ' A fresh number is fetched for every grouped row, so each billing record gets its
                ' own number.
                iNossoNumero = objGeral.BuscaNossoNumero()
                objGeral.GravarFinanceiro(contribuinte, sistema, seqsistema, myrow("ano").ToString, myrow("mes").ToString, myrow("parcela").ToString, cddivida, cdsubdivida, myrow("valor").ToString, myrow("vencimento").ToString, iNossoNumero)
            Next
            ' An empty string means success; records written before a failure are kept when "Erro"
            ' is returned.
            Return msg
        Catch sqlexp As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts distinct registrations with regular entries (cddivida and cdsubdivida 0) that have no
    ''' data_inclusao_divida. With both filters empty it counts every registration for the year.
    ''' With only cadastro it matches one registration, and with both it uses an inclusive range.
    ''' </summary>
    Public Function ContaGeracaoFinanceiro(sistema As Integer, ano As Integer, cadastro As String, cadastro1 As String)
        Dim sql As New SqlClient.SqlCommand("", conn)
        Dim iTotal As Integer
        Dim vsql As String = ""
        vsql = "Select count(distinct seqsistema) from tb_cadastro_financeiro where sistema = @sistema and ano=@ano and cddivida=0 and cdsubdivida=0 and data_inclusao_divida is null"
        If cadastro <> "" And cadastro1 = "" Then
            vsql = vsql & " and seqsistema=@seqsistema"
        End If
        If cadastro <> "" And cadastro1 <> "" Then
            vsql = vsql & " and seqsistema>=@seqsistema and seqsistema<=@seqsistema1"
        End If
        sql.CommandText = vsql
        sql.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
        sql.Parameters.Add("ano", SqlDbType.Int).Value = ano
        If cadastro <> "" Then
            ' The string is passed to a BigInt parameter and converted when the command executes,
            ' so a non-numeric value fails at ExecuteScalar.
            sql.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = cadastro
        End If
        If cadastro1 <> "" Then
            sql.Parameters.Add("seqsistema1", SqlDbType.BigInt).Value = cadastro1
        End If
        sql.Connection = conn
        ' The shared connection is opened only if closed but is always closed afterwards, even
        ' when the caller had it open.
        If conn.State = ConnectionState.Closed Then conn.Open()
        iTotal = sql.ExecuteScalar
        conn.Close()
        Return iTotal
    End Function
    ''' <summary>
    ''' Counts paid entries (pagamento not null) that are not yet in debt, for one registration or
    ''' an inclusive range of them.
    ''' </summary>
    Public Function VerificaPagtoFinanceiro(sistema As Integer, ano As Integer, cadastro As String, cadastro1 As String)
        Dim sql As New SqlClient.SqlCommand("", conn)
        Dim iTotal As Integer
        Dim vsql As String = ""
        If cadastro <> "" And cadastro1 = "" Then
            vsql = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and ano=@ano and cddivida=0 and cdsubdivida=0 and seqsistema=@seqsistema" & _
                    " and not pagamento is null and data_inclusao_divida is null"
        End If
        If cadastro <> "" And cadastro1 <> "" Then
            vsql = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and ano=@ano and cddivida=0 and cdsubdivida=0 and (seqsistema>=@seqsistema and seqsistema <=@seqsistema1)" & _
                    " and not pagamento is null and data_inclusao_divida is null"
        End If
        sql.CommandText = vsql

        sql.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
        sql.Parameters.Add("ano", SqlDbType.Int).Value = ano
        ' This parameter is always added, unlike the optional seqsistema1.
        sql.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = cadastro
        If cadastro1 <> "" Then
            sql.Parameters.Add("seqsistema1", SqlDbType.BigInt).Value = cadastro1
        End If
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        iTotal = sql.ExecuteScalar
        conn.Close()
        Return iTotal
    End Function
    ''' <summary>
    ''' Looks up tb_iptu_indice by codigo alone; exercicio, cadastro and tipo are used only in the
    ''' inconsistency message. A NULL valor returns an empty string. A missing row makes Rows(0)
    ''' throw, which logs the inconsistency and returns 0.
    ''' </summary>
    Public Function ValorIndiceInterno(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal codigo As Integer, ByVal tipo As String)
        Dim valor As String = ""
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select valor from tb_iptu_indice where codigo = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            '===================================================================================
            With ds.Tables(0).Rows(0)
                If IsDBNull(.Item("valor")) = False Then
                    valor = .Item("valor")
                End If
            End With
            Return valor
        Catch exp As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, tipo & ": " & codigo & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the subponto for the registration's point in that year, or 0 when it is NULL. A
    ''' missing row throws inside the Try, which logs a "Ponto" inconsistency and returns 0.
    ''' </summary>
    Public Function ValorSubPontos(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal ponto As Integer)
        Dim dValor As Decimal = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select subponto from tb_cadastro_iptu_pontos where exercicio=@exercicio and cadastro=@cadastro and ponto = @ponto", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            da.Fill(ds)
            '===================================================================================
            With ds.Tables(0).Rows(0)
                If IsDBNull(.Item("subponto")) = False Then
                    dValor = .Item("subponto")
                End If
            End With
            Return dValor
        Catch exp As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Ponto: " & ponto & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Counts live calculation rows for the inscription in the year; callers can test it against 0
    ''' or 1 to detect absent or shared inscriptions.
    ''' </summary>
    Public Function VerificaInscricao(ByVal exercicio As Integer, ByVal inscricao As String)
        Dim sql As New SqlClient.SqlCommand("", conn)
        Dim iTotal As Integer
        Dim vsql As String = ""
        vsql = "Select count(*) from tb_calculo_iptu where exercicio = @exercicio and inscricao=@inscricao and data_exclusao is null"
        sql.CommandText = vsql

        sql.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("inscricao", SqlDbType.VarChar).Value = inscricao

        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        iTotal = sql.ExecuteScalar
        conn.Close()
        Return iTotal
    End Function
    ''' <summary>
    ''' Picks the lowest cadastro among the inscription's live rows. When no row exists,
    ''' ExecuteScalar returns Nothing, which converts to 0 here.
    ''' </summary>
    Public Function BuscaCadastroPrincipal(ByVal exercicio As Integer, ByVal inscricao As String)
        Dim sql As New SqlClient.SqlCommand("", conn)
        Dim vsql As String = ""
        Dim cadastro As Double = 0
        vsql = "Select top 1 cadastro from tb_calculo_iptu where exercicio = @exercicio and inscricao=@inscricao and data_exclusao is null order by cadastro"
        sql.CommandText = vsql

        sql.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("inscricao", SqlDbType.VarChar).Value = inscricao

        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cadastro = sql.ExecuteScalar
        conn.Close()
        Return cadastro
    End Function
    ''' <summary>
    ''' Counts live rows matching registration, inscription and tributo, so a result above 0 means
    ''' that tributo is already calculated.
    ''' </summary>
    Public Function VerificaInscricaoTributo(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal inscricao As String, ByVal tributo As Integer)
        Dim sql As New SqlClient.SqlCommand("", conn)
        Dim iTotal As Integer
        Dim vsql As String = ""
        vsql = "Select count(*) from tb_calculo_iptu where exercicio = @exercicio and cadastro=@cadastro and inscricao=@inscricao and tributo=@tributo and data_exclusao is null"
        sql.CommandText = vsql

        sql.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("cadastro", SqlDbType.Int).Value = cadastro
        sql.Parameters.Add("inscricao", SqlDbType.VarChar).Value = inscricao
        sql.Parameters.Add("tributo", SqlDbType.Int).Value = tributo

        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        iTotal = sql.ExecuteScalar
        conn.Close()
        Return iTotal
    End Function
    ''' <summary>
    ''' Shifts exercicio back five years before querying, then counts regular entries for that year
    ''' that match both the taxpayer and the registration.
    ''' </summary>
    Public Function VerificaCincoAnos(ByVal exercicio As Integer, ByVal contribuinte As Double, ByVal cadastro As Double)
        Dim sql As New SqlClient.SqlCommand("", conn)
        Dim iTotal As Integer
        Dim vsql As String = ""
        exercicio = exercicio - 5
        vsql = "Select count(*) from tb_cadastro_financeiro where sistema = 2 and ano = @exercicio and contribuinte = @contribuinte and seqsistema=@seqsistema and cddivida= 0 and cdsubdivida = 0"
        sql.CommandText = vsql
        sql.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = cadastro
        sql.Parameters.Add("contribuinte", SqlDbType.BigInt).Value = contribuinte
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        iTotal = sql.ExecuteScalar
        conn.Close()
        Return iTotal
    End Function
    ''' <summary>
    ''' Returns the earliest year with a regular entry for the registration, or 0 when none exists.
    ''' Only seqsistema filters the query.
    ''' </summary>
    Public Function VerificaTempoEdific(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim sql As New SqlClient.SqlCommand("", conn)
        Dim iTotal As Integer
        Dim vsql As String = ""
        vsql = "Select top 1 ano from tb_cadastro_financeiro where sistema = 2 and seqsistema=@seqsistema and cddivida= 0 and cdsubdivida = 0 order by ano"
        sql.CommandText = vsql
        sql.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = cadastro
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        iTotal = sql.ExecuteScalar
        conn.Close()

        Return iTotal
    End Function
    ''' <summary>
    ''' Returns the ufm column for the year and tributo as a string; a NULL value, a missing row or
    ''' any error all give an empty string.
    ''' </summary>
    Public Function VerificaUFM(ByVal exercicio As Integer, ByVal tributo As Double)
        Dim valor As String = ""
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select ufm from tb_itens_iptu where exercicio = @exercicio and tributo=@tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.Fill(ds)
            '===================================================================================
            With ds.Tables(0).Rows(0)
                If IsDBNull(.Item("ufm")) = False Then
                    valor = .Item("ufm")
                End If
            End With
            Return valor
        Catch exp As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses its own connection built from StringConexao, so the shared conn state is untouched. An
    ''' update that matches no row raises no error.
    ''' </summary>
    Public Sub GravarValorReferencia(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal valor_referencia As Decimal)
        Dim SqlBase As SqlClient.SqlConnection
        Dim comBase As SqlClient.SqlCommand
        SqlBase = New SqlClient.SqlConnection(StringConexao)
        comBase = New SqlClient.SqlCommand("", SqlBase)
        comBase.CommandText = "update tb_cadastro_iptu set valor_referencia = @valor_referencia" & _
                                " where exercicio=@exercicio and cadastro=@cadastro"

        comBase.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comBase.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        comBase.Parameters.Add("@valor_referencia", SqlDbType.Decimal).Value = valor_referencia

        SqlBase.Open()
        Try
            comBase.ExecuteNonQuery()
        Finally
            SqlBase.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the latest month's tb_ufm row for the year. If none exists, it inserts a high-priority
    ''' reminder naming the year and the current month, then returns 1. Otherwise it returns
    ''' referencia, or 0 when that is NULL or any exception occurs.
    ''' </summary>
    Public Function VerificaUltimaUFMcalculo(ByVal exercicio As Integer)
        Try
            Dim ufm_atual_nao_cadastrado
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_ufm where exercicio = @exercicio order by mes desc", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            ' The reminder is inserted on every call while the year has no rows, so repeated calls
            ' add repeated reminders.
            If ds.Tables(0).Rows.Count = 0 Then
                Dim sql As New SqlClient.SqlCommand("", conn)
                sql.CommandText = "insert into tb_lembrete(lembrete,prioridade) values (@lembrete,@prioridade)"
                sql.Parameters.Add("@lembrete", SqlDbType.VarChar, 200).Value = "Favor cadastrar UFM para o Exercicio " & exercicio & " Mês: " & Month(Now)
                sql.Parameters.Add("@prioridade", SqlDbType.VarChar, 20).Value = "Alta"
                sql.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                sql.ExecuteNonQuery()
                conn.Close()
                Return 1
            End If
            '===================================================================================
            With ds.Tables(0).Rows(0)
                If IsDBNull(.Item("referencia")) = False Then
                    ufm_atual_nao_cadastrado = .Item("referencia")
                Else
                    ufm_atual_nao_cadastrado = 0
                End If
            End With
            Return ufm_atual_nao_cadastrado
        Catch exp As Exception
            Return 0
        End Try
    End Function
End Class
