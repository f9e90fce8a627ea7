' Queries the financial register (tb_cadastro_financeiro) and related tables over the shared
' connection CadSis.conn, and imports automatic-debit return rows as payments. Each lookup follows
' the same pattern: fill a DataSet with a parameterized query, read the first row, and turn any
' exception, including an empty result, into 0. The functions declare no return type, so callers
' receive Object and must convert it. Baixar_debitoautomatico drives the import for one return
' header. It parses each row's uso_empresa field into key parts and resolves them to a nossonumero
' with BuscaNossoNumeroDebito. It then checks for an existing payment with BuscaPagamento, imports
' through objBaixa.Importar and records the outcome per row with GravarDetalhes_debito.
' Firm-specific branches depend on CadSis.WkCodFirma, and the closed-period check depends on
' CadSis.WkEncerrado, so both must be set before calling.
Imports System.Data.SqlClient

Partial Public Class dbImportaBaixas
    ''' <summary>
    ''' Returns the nossonumero of the financial row matching cod_divida and parcela, or 0 when no
    ''' row exists or the value cannot be read.
    ''' </summary>
    Function BuscaNossoNumero(ByVal nossonumero As Integer, ByVal parcela As Integer)
        Try
            Dim iReturn As Double
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where cod_divida = @nossonumero and parcela=@parcela", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            adpBusca.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adpBusca.Fill(dsBusca)

            ' With no matching row, Rows(0) throws and the Catch returns 0; with several matches,
            ' only the first row the server returns is used.
            Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
            ' A DBNull nossonumero becomes an empty string, and converting that to Double throws,
            ' so a row without a number also ends in 0.
            iReturn = drwBusca("nossonumero").ToString

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Finds the first-installment base entry (parcela 1, cddivida and cdsubdivida 0) for a
    ''' cadastro and year/month, returning its nossonumero or 0.
    ''' </summary>
    Function BuscaNossoNumeroAguaLorritec(ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer)
        Try
            Dim iReturn As Double
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select nossonumero from tb_cadastro_financeiro where seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=1 and cddivida=0 and cdsubdivida=0", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
            adpBusca.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adpBusca.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adpBusca.Fill(dsBusca)

            Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
            iReturn = drwBusca("nossonumero").ToString

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns how many financial rows carry this nossonumero, so 0 means none and more than 1
    ''' means duplicates; errors also give 0.
    ''' </summary>
    Function BuscaNossoNumeroFinanceiro(ByVal nossonumero As Double)
        Try
            Dim iReturn As Double
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where nossonumero = @nossonumero", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            adpBusca.Fill(dsBusca)

            Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
            ' count(*) comes back in column 0 of the single result row; it goes through a string
            ' before becoming Double.
            iReturn = drwBusca(0).ToString

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts the return rows of one header that have code '00' and no observacao yet; 0 on error.
    ''' </summary>
    Function BuscaErroImportacaoDebitoAutomatico(ByVal id As Double)
        Try
            Dim iReturn As Double
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select count(*) from tb_debitoautomatico_retorno where id_header_retorno = @id and observacao is null and retorno= '00'", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            adpBusca.Fill(dsBusca)

            Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
            iReturn = drwBusca(0).ToString

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the count of financial rows matching the nossonumero and, depending on the firm and
    ''' the due date given, also the due date and value; 0 on error.
    ''' </summary>
    Function VerificaNossoNumero(ByVal nossonumero As Double, ByVal vencimento As String, ByVal valor_orig As Decimal)
        Try
            Dim faz As String = ""

            Dim iReturn As Integer
            Dim dsBusca As New DataSet
            Dim adpBusca As SqlClient.SqlDataAdapter
            ' An empty vencimento means only the nossonumero is checked, for every firm.
            If vencimento <> "" Then
                If CadSis.WkCodFirma = 113 Then
                    ' Firm 113 accepts either an exact value match or a parcela 0 row on the same
                    ' due date.
                    faz = "Select count(*) from tb_cadastro_financeiro where nossonumero = @nossonumero and vencimento=@vencimento and (valor=@valor or parcela=0)"
                Else
                    ' For firm 96 with one specific hard-coded due date, the date filter is
                    ' dropped and only the nossonumero is compared.
                    If CadSis.WkCodFirma = 96 And vencimento = "15/02/2023" Then
                        faz = "Select count(*) from tb_cadastro_financeiro where nossonumero = @nossonumero"
                    Else
                        faz = "Select count(*) from tb_cadastro_financeiro where nossonumero = @nossonumero and vencimento=@vencimento"
                    End If
                End If
            Else
                faz = "Select count(*) from tb_cadastro_financeiro where nossonumero = @nossonumero"
            End If

            ' The adapter is built only after the query text is chosen, so the parameters added
            ' below must mirror the branches above.
            adpBusca = New SqlClient.SqlDataAdapter(faz, CadSis.conn)

            adpBusca.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            ' This condition repeats the firm 96 date exception from the query choice so that
            ' @vencimento is not bound when the query has no such placeholder.
            If CadSis.WkCodFirma = 96 And vencimento = "15/02/2023" Then
            Else
                If vencimento <> "" Then
                    ' The string is converted to a Date parameter using the current culture, so
                    ' vencimento must be in a format that culture parses.
                    adpBusca.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                End If
            End If
            ' @valor is bound for every firm 113 call, matching the firm 113 query, which
            ' references it.
            If CadSis.WkCodFirma = 113 Then
                adpBusca.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor_orig
            End If
            ' The timeout is 120 seconds, longer than the default, for this count over the whole
            ' register.
            adpBusca.SelectCommand.CommandTimeout = 120
            adpBusca.Fill(dsBusca)

            Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
            iReturn = drwBusca(0).ToString

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Looks up the nossonumero by matricula_div, parcela, sistema_div and ano; no match returns 0
    ''' without raising an exception.
    ''' </summary>
    Function BuscaNossoNumeroWdivida(ByVal matricula_div As Double, ByVal parcela As Integer, ByVal sistema As Integer, ByVal ano As Integer)
        Try
            Dim iReturn As Double = 0
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where matricula_div = @matricula_div and parcela=@parcela and sistema_div=@sistema and ano=@ano", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@matricula_div", SqlDbType.BigInt).Value = matricula_div
            ' Parameters are bound by name, so the order they are added in does not need to follow
            ' the SQL text.
            adpBusca.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpBusca.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adpBusca.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adpBusca.Fill(dsBusca)
            If dsBusca.Tables(0).Rows.Count > 0 Then
                Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
                iReturn = drwBusca("nossonumero").ToString
            End If

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Resolves a nossonumero and value recorded in tb_nossonumero to the nossonumero now held by
    ''' the matching financial row, or 0.
    ''' </summary>
    Function BuscaNossoNumeroExtornado(ByVal nossonumero As Double, ByVal valor As Decimal)
        Try
            Dim iReturn As Double = 0
            Dim dsBusca As New DataSet
            ' The join uses all seven key columns: sistema, seqsistema, ano, mes, parcela,
            ' cddivida and cdsubdivida. A tb_nossonumero entry therefore maps to exactly the
            ' financial row it was issued for.
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select finan.nossonumero from tb_nossonumero as nosso inner join tb_cadastro_financeiro as finan on nosso.sistema=finan.sistema and nosso.seqsistema=finan.seqsistema and nosso.ano=finan.ano and nosso.mes=finan.mes and nosso.parcela=finan.parcela and nosso.cddivida=finan.cddivida and nosso.cdsubdivida=finan.cdsubdivida  where nosso.nossonumero = @nossonumero and nosso.valor=@valor", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            adpBusca.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            adpBusca.Fill(dsBusca)
            If dsBusca.Tables(0).Rows.Count > 0 Then
                Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
                iReturn = drwBusca("nossonumero").ToString
            End If
            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Translates a formatted nossonumero and guide value into nossonumero_bw through
    ''' tb_nossonumero_depara. A miss returns 0.
    ''' </summary>
    Function BuscaNossoNumeroDepara(ByVal nossonumero As Double, ByVal valor As Decimal)
        Try
            Dim iReturn As Double = 0
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select nossonumero_bw from tb_nossonumero_depara where nossonumero_formatado=@nossonumero and valor_guia = @valor", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            adpBusca.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            adpBusca.Fill(dsBusca)
            If dsBusca.Tables(0).Rows.Count > 0 Then
                Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
                iReturn = drwBusca("nossonumero_bw").ToString
            End If

            Return iReturn
        Catch ex As Exception
            ' An exception returns an empty string instead of 0, so callers can receive either
            ' value for "not found".
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Finds a financial row by seqsistema, parcela, sistema, ano and mes and returns its
    ''' nossonumero. When that column is null, a number is assigned first. No match or an error
    ''' returns 0.
    ''' </summary>
    Function BuscaNossoNumeroWdividaBW1(ByVal matricula_div As Double, ByVal parcela As Integer, ByVal sistema As Integer, ByVal ano As Integer, ByVal mes As Integer)
        Try
            Dim iReturn As Double = 0
            Dim dNossoNumero As Double = 0
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where seqsistema = @matricula_div and parcela=@parcela and sistema=@sistema and ano=@ano and mes=@mes", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@matricula_div", SqlDbType.BigInt).Value = matricula_div
            adpBusca.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpBusca.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adpBusca.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adpBusca.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adpBusca.Fill(dsBusca)
            If dsBusca.Tables(0).Rows.Count > 0 Then
                Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
                ' For a null nossonumero, a number is taken from objGeral.BuscaNossoNumero and
                ' passed to GravarNossoNumeroFinanceiro with the row's seven key columns. That
                ' number is then returned.
                If IsDBNull(drwBusca("nossonumero")) Then
                    dNossoNumero = objGeral.BuscaNossoNumero
                    objGeral.GravarNossoNumeroFinanceiro(drwBusca("sistema"), drwBusca("seqsistema"), drwBusca("ano"), drwBusca("mes"), drwBusca("parcela"), drwBusca("cddivida"), drwBusca("cdsubdivida"), dNossoNumero)
                    iReturn = dNossoNumero
                Else
                    iReturn = drwBusca("nossonumero").ToString
                End If
            End If

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Function BuscaNossoNumeroWdividaBW(ByVal matricula_div As Double, ByVal parcela As Integer, ByVal sistema As Integer, ByVal ano As Integer, ByVal mes As Integer)
        Try
            Dim iReturn As Double = 0
            Dim dNossoNumero As Double = 0
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where wcddivida = @matricula_div and parcela=@parcela and tp_par=@sistema and ano=@ano and mes=@mes", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@matricula_div", SqlDbType.BigInt).Value = matricula_div
            adpBusca.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpBusca.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adpBusca.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adpBusca.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adpBusca.Fill(dsBusca)
            If dsBusca.Tables(0).Rows.Count > 0 Then
                Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
                ' A null nossonumero is filled here in the same way, keyed by the row's own
                ' sistema/seqsistema key rather than by the wcddivida and tp_par values searched.
                If IsDBNull(drwBusca("nossonumero")) Then
                    dNossoNumero = objGeral.BuscaNossoNumero
                    objGeral.GravarNossoNumeroFinanceiro(drwBusca("sistema"), drwBusca("seqsistema"), drwBusca("ano"), drwBusca("mes"), drwBusca("parcela"), drwBusca("cddivida"), drwBusca("cdsubdivida"), dNossoNumero)
                    iReturn = dNossoNumero
                Else
                    iReturn = drwBusca("nossonumero").ToString
                End If
            End If

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the nossonumero of the base entry (cddivida and cdsubdivida 0) for the given key; no
    ''' match or a null number gives 0.
    ''' </summary>
    Function BuscaNossoNumeroBW(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer)
        Try
            Dim iReturn As Double
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select nossonumero from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=0 and cdsubdivida=0", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpBusca.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            adpBusca.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adpBusca.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adpBusca.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adpBusca.Fill(dsBusca)

            Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
            iReturn = drwBusca("nossonumero").ToString

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Imports every accepted detail row of one automatic-debit return header. Each row gets a
    ''' recorded result, and the function returns "" when all rows finish or "Erro" if any step
    ''' throws. After an error, rows already processed keep their recorded results and the rest are
    ''' left unhandled.
    ''' </summary>
    Function Baixar_debitoautomatico(ByVal id As Double, ByVal encerrado As Date, ByVal id_banco As Integer, ByVal wsobrescrever As String, ByVal movimento As String)
        Try
            Dim wfirma As Double = 0
            Dim wcod_divida As Double = 0
            Dim waux As Integer = 0
            Dim wValor As Decimal
            wValor = 0
            Dim wsequencia As Double = 0
            Dim wporesta As String = ""
            Dim idbanco_deb As String = ""
            Dim wvalor2 As Decimal = 0
            wvalor2 = 0
            Dim wjuros2 As Decimal = 0
            wjuros2 = 0
            Dim wacrescimo As Decimal = 0
            Dim wusoempresa As String = ""
            Dim datapagamento As Date
            Dim datavencimento As Date
            Dim wsistema As Integer = 0
            Dim wcadastro As Double = 0
            Dim wano As Integer = 0
            Dim wmes As Integer = 0
            Dim wparcela As Integer = 0
            Dim wsubdivida As Integer = 0

            Dim dsBusca As New DataSet
            ' Only detail records (codigo_registro 'F') with return code '00' or '31' are
            ' processed, in sequencia order.
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select * from tb_debitoautomatico_retorno where id_header_retorno = @id and (retorno = '00' or retorno = '31') and codigo_registro='F' order by sequencia", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            adpBusca.Fill(dsBusca)
            For Each drwBusca As DataRow In dsBusca.Tables(0).Rows
                wsequencia = drwBusca("sequencia").ToString
                idbanco_deb = id_banco
                ' valor is a fixed-width digit string with two implied decimals. For example,
                ' "000000000123450" becomes "0000000001234,50", which is 1234.50 under a culture
                ' that uses the comma as decimal separator.
                wValor = Mid(drwBusca("valor"), 1, 13) & "," & Mid(drwBusca("valor"), 14, 2)
                ' dt_debito holds the year in characters 1–4, the month in 5–6 and the day in 7–8.
                ' It is rearranged to day/month/year before the Date conversion, and both payment
                ' and due date receive the same value.
                datapagamento = Mid(drwBusca("dt_debito"), 7, 2) & "/" & Mid(drwBusca("dt_debito"), 5, 2) & "/" & Mid(drwBusca("dt_debito"), 1, 4)
                datavencimento = Mid(drwBusca("dt_debito"), 7, 2) & "/" & Mid(drwBusca("dt_debito"), 5, 2) & "/" & Mid(drwBusca("dt_debito"), 1, 4)
                wusoempresa = drwBusca("uso_empresa").ToString
                ' Reset per row so a message from the previous row cannot block this one.
                wporesta = ""
                ' movimento arrives as text; only "False" turns on the check that skips rows dated
                ' on or before the closing date CadSis.WkEncerrado.
                If movimento = "False" Then
                    If datavencimento <= CadSis.WkEncerrado Then
                        GravarDetalhes_debito(id, wsequencia, "Não", "Não Importado, movimento encerrado.")
                        GoTo proximo
                    End If
                End If
                Dim wusoemp As String = drwBusca("uso_empresa")
                ' For firm 145, a "/" at position 56 marks a layout where the client comes from
                ' the cliente column. The month is read from positions 54–55 and the year from
                ' 57–60, with parcela and subdivision fixed at 1.
                If Mid(drwBusca("uso_empresa"), 56, 1) = "/" And CadSis.WkCodFirma = 145 Then
                    wfirma = drwBusca("cliente")
                    wano = Mid(drwBusca("uso_empresa"), 57, 4)
                    wmes = Mid(drwBusca("uso_empresa"), 54, 2)
                    wsubdivida = 1
                    wparcela = 1
                Else
                    ' Without a "-", uso_empresa is fixed-width: parcela in 1–2, year in 3–6,
                    ' month in 7–8, subdivision in 9–10, and the trimmed client in 11–40.
                    Dim waux2 As Integer = InStr(drwBusca("uso_empresa"), "-")
                    If waux2 = 0 Then
                        wfirma = Trim(Mid(drwBusca("uso_empresa"), 11, 30))
                        wano = Mid(drwBusca("uso_empresa"), 3, 4)
                        wmes = Mid(drwBusca("uso_empresa"), 7, 2)
                        wsubdivida = Mid(drwBusca("uso_empresa"), 9, 2)
                        wparcela = Mid(drwBusca("uso_empresa"), 1, 2)
                    Else
                        wfirma = 0
                        wano = 0
                        wmes = 0
                        wsubdivida = 0
                        wparcela = 0
                        ' Dash-separated parts fill parcela, client, year and month in turn, and
                        ' each part goes to the first of these still equal to 0. A part that
                        ' converts to 0 leaves that field open, so "0-345-7-9" gives parcela 345,
                        ' client 7, year 9 and month 0. A non-numeric part throws and ends the
                        ' whole import with "Erro".
                        Dim partes = wusoemp.Split("-")
                        For Each temp As String In partes
                            If wparcela = 0 Then
                                wparcela = temp
                                GoTo li
                            End If

                            If wfirma = 0 Then
                                wfirma = temp
                                GoTo li
                            End If
                            If wano = 0 Then
                                wano = temp
                                GoTo li
                            End If

                            If wmes = 0 Then
                                wmes = temp
                                GoTo li
                            End If
                            GoTo li
li:
                        Next
                        ' The dash layout carries no subdivision, so it is fixed at 1.
                        wsubdivida = 1
                    End If
                End If
                ' The parsed parts are resolved to a nossonumero; a lookup that finds nothing
                ' yields 0, which is still passed on below.
                wcod_divida = BuscaNossoNumeroDebito(wparcela, wfirma, wano, wmes, wsubdivida)
                ' An empty wsobrescrever makes BuscaPagamento check for an existing payment first.
                ' Any text it returns blocks the import and is recorded as the reason.
                If wsobrescrever = "" Then
                    wporesta = BuscaPagamento(wcod_divida, datapagamento, datavencimento, idbanco_deb, "", wsequencia, id, wValor, "Debito Automatico ", 0)
                End If

                ' The import runs with mode 3 and the same value as both amounts; its returned
                ' text is stored as the row's detail with "Sim".
                If wporesta = "" Then
                    wporesta = objBaixa.Importar(wcod_divida, datapagamento, datavencimento, wValor, idbanco_deb, wValor, "", "", 3, wsobrescrever)
                    GravarDetalhes_debito(id, wsequencia, "Sim", wporesta)
                Else
                    GravarDetalhes_debito(id, wsequencia, "Não", wporesta)
                End If
' Rows skipped by the closed-period check jump here, so they are never imported; DoEvents keeps
' the interface responsive between rows.
proximo:
999:            My.Application.DoEvents()

            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the nossonumero of the base entry (cddivida and cdsubdivida 0) for sistema,
    ''' cadastro, ano, mes and parcela; a miss returns 0.
    ''' </summary>
    Function BuscaNossoNumeroDebito(ByVal sistema As Integer, ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer)
        Try
            Dim iReturn As Double
            Dim dsBusca As New DataSet
            Dim adpBusca As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @cadastro and ano=@ano and mes=@mes and parcela=@parcela and cddivida=0 and cdsubdivida=0", CadSis.conn)
            adpBusca.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpBusca.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adpBusca.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adpBusca.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adpBusca.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adpBusca.Fill(dsBusca)

            Dim drwBusca As DataRow = dsBusca.Tables(0).Rows(0)
            iReturn = drwBusca("nossonumero").ToString

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Maps a water-connection account number to its cadastro code through tb_cadlig_agua, using
    ''' the first matching row; a miss returns 0.
    ''' </summary>
    Function BuscaCadastro(ByVal numero_conta As String)
        Try
            Dim iReturn As Double
            Dim ds As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select cadastro from tb_cadlig_agua where numero_conta=@numero_conta", CadSis.conn)
            adp.SelectCommand.Parameters.Add("@numero_conta", SqlDbType.VarChar).Value = numero_conta
            adp.Fill(ds)

            Dim drwBusca As DataRow = ds.Tables(0).Rows(0)
            iReturn = drwBusca("cadastro").ToString

            Return iReturn
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
