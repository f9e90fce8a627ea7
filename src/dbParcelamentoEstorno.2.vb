' Reverses installment agreements in a SQL Server database and fills the Windows Forms screen that
' lists and details them. VoltarDebitosOrigem walks the financial rows tied to an agreement and
' recreates the unpaid part one sub-debt code higher, using GravarFinanceiroInclusao,
' GravarFinanceiroSeq, SomaValorSeq and AlterarFinanceiroSeq. atualizaParcelamento marks the
' agreement itself as excluded. Consulta, DetalhamentoParcelamento and the Alimenta methods bind
' query results to the form's grids and combo boxes. endereco_parcelado clears the class fields
' and then has one of the Busca methods refill them from the record behind the agreement. Most
' methods open the connection conn only if it is closed, close it after the command, and turn
' failures into a returned "Erro" string or a swallowed exception.
Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Holds no connection of its own; every query goes through the external connection conn, and the
''' address fields below are the only state kept between calls.
''' </summary>
Public Class dbParcelamentoEstorno
    ''' <summary>
    ''' These fields are shared scratch state: endereco_parcelado clears them, then one of
    ''' BuscaDadosAgua, BuscaDadosIptu, BuscaDadosFiscal or BuscaContribuinteParc fills them, and
    ''' endereco_parcelado reads endereco and razao_social back.
    ''' </summary>
    Dim cpf_cnpj As String = ""
    Dim rg_inscrestadual As String = ""
    Dim endereco As String = ""
    Dim bairro As String = ""
    Dim complemento As String = ""
    ''' <summary>
    ''' cidade and estado are Integer, but several loaders assign a ToString result to them, which
    ''' VB converts implicitly; a non-numeric column value raises a conversion error at that
    ''' assignment.
    ''' </summary>
    Dim cidade As Integer = 0
    Dim estado As Integer = 0
    Dim cep As String = ""
    Dim setor As String = ""
    Dim quadra As String = ""
    Dim lote As String = ""
    Dim razao_social As String = ""

    ''' <summary>
    ''' Marks one tb_parcelamento row as reversed by stamping the exclusion date, the user
    ''' WkCodUsuario and estorno = 'Sim'. Returns "" on success and "Erro" on any exception; an id
    ''' that matches no row updates nothing and still returns "".
    ''' </summary>
    Public Function atualizaParcelamento(ByVal id As Integer, ByVal data_exclusao As Date)

        Dim cmd As New SqlCommand("", conn)

        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.Connection = conn

            ' The id is concatenated into the command text, while the date and user go in as typed
            ' parameters.
            cmd.CommandText = "update tb_parcelamento set data_exclusao = @data_exclusao,usuario_exclusao = @usuario_exclusao,estorno = 'Sim' where id = " & id
            cmd.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            cmd.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Recreates the unpaid part of an agreement's debts. It loads the financial rows created by
    ''' the agreement (same sistema, seqsistema = cadastro, cddivida_parc, cdsubdivida_parc and
    ''' data_parcelamento) in ano, mes, parcela, cddivida, cdsubdivida order and spends valor_pago
    ''' against them in that order. Rows the payment fully covers get nothing. The row where the
    ''' payment runs out gets a new row for its uncovered remainder, and every later row is
    ''' recreated in full. New rows go under cdsubdivida + 1. Returns "" or "Erro".
    ''' </summary>
    Public Function VoltarDebitosOrigem(ByVal sistema As Integer, ByVal cadastro As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date, ByVal valor_pago As Decimal) As Object

        Try

            ' wvalor is the part of the paid amount not yet matched against a row. It only
            ' decreases and reaches 0 at the row where the payment runs out.
            Dim wvalor As Decimal = valor_pago
            Dim Wvalor_gravado As Decimal = 0
            Dim wvalorPago As Decimal = 0
            Dim wvalortot As Decimal = 0
            Dim w_percent As Decimal = 0
            Dim wdiferenca As Decimal = 0

            Dim tabela As New DataSet
            Dim sqladaptador As New SqlDataAdapter("SELECT * from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@cadastro and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento order by ano,mes,parcela,cddivida,cdsubdivida", conn)
            sqladaptador.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqladaptador.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqladaptador.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            sqladaptador.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            sqladaptador.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            sqladaptador.Fill(tabela)
            For Each linha As DataRow In tabela.Tables(0).Rows
                If wvalor > 0 Then
                    ' A row whose value is at or below what is left of the payment counts as fully
                    ' paid. No new row is written for it, and its value is taken off the remaining
                    ' payment.
                    If wvalor >= linha("valor") Then
                        wvalor = wvalor - linha("valor")
                    Else
                        ' This is the partial row. For example, with a row valor of 200 and 50
                        ' left: w_percent = 150 (the unpaid amount, despite its name), and
                        ' wdiferenca = round(150 * 100 / 200, 2) = 75.00 percent. The branch is
                        ' reached only when 0 < wvalor < valor, so wvalortot is positive and the
                        ' division cannot be by zero.
                        wvalortot = linha("valor")
                        w_percent = linha("valor") - wvalor
                        wvalor = 0
                        wdiferenca = Math.Round(((w_percent * 100) / wvalortot), 2)
                        ' Inserts the unpaid 150 as a new row one sub-debt code higher. Date.Now
                        ' goes to both date arguments; the second parameter is a String, so it
                        ' arrives as non-empty text and is stored instead of NULL. nossonumero is
                        ' 0.
                        If GravarFinanceiroInclusao(linha("contribuinte"), linha("sistema"), linha("seqsistema"), linha("ano"), linha("mes"), linha("parcela"), linha("cddivida"), linha("cdsubdivida") + 1, w_percent, linha("vencimento"), Date.Now, Date.Now, 0) <> "" Then Return "Erro"
                        ' Copies this row's detail lines to cdsubdivida + 1, each scaled to
                        ' wdiferenca percent, so 75.00 turns a 40.00 line into 30.00.
                        If GravarFinanceiroSeq(linha("sistema"), linha("seqsistema"), linha("ano"), linha("mes"), linha("parcela"), linha("cddivida"), linha("cdsubdivida"), wdiferenca) <> "" Then Return "Erro"
                        ' Each copied line is rounded separately, so their sum can miss the new
                        ' row's value by a few cents. Reading the sum back here lets the next step
                        ' reconcile the two.
                        Wvalor_gravado = SomaValorSeq(linha("sistema"), linha("seqsistema"), linha("ano"), linha("mes"), linha("parcela"), linha("cddivida"), linha("cdsubdivida") + 1)
                        ' For example, copied lines summing to 150.01 against a target of 150 give
                        ' wvalorPago = 0.01. AlterarFinanceiroSeq then takes that from the largest
                        ' copied line; a negative difference adds to it instead.
                        If Wvalor_gravado <> w_percent Then
                            wvalorPago = Wvalor_gravado - w_percent
                            ' AlterarFinanceiroSeq is a Sub that swallows its own errors, so a
                            ' failure here does not stop the loop or change the result.
                            AlterarFinanceiroSeq(linha("sistema"), linha("seqsistema"), linha("ano"), linha("mes"), linha("parcela"), linha("cddivida"), linha("cdsubdivida") + 1, wvalorPago)
                        End If
                    End If
                Else
                    ' Once the payment is used up, or when valor_pago was zero or negative from
                    ' the start, every row is recreated at its full value. Its detail lines are
                    ' copied unscaled, because a percentage of 0 selects the copy-as-is branch in
                    ' GravarFinanceiroSeq.
                    If GravarFinanceiroInclusao(linha("contribuinte"), linha("sistema"), linha("seqsistema"), linha("ano"), linha("mes"), linha("parcela"), linha("cddivida"), linha("cdsubdivida") + 1, linha("valor"), linha("vencimento"), Date.Now, Date.Now, 0) <> "" Then Return "Erro"
                    If GravarFinanceiroSeq(linha("sistema"), linha("seqsistema"), linha("ano"), linha("mes"), linha("parcela"), linha("cddivida"), linha("cdsubdivida"), 0) <> "" Then Return "Erro"
                End If
            Next
            ' A helper write that reports an error stops the loop with "Erro".
            Return ""
        Catch ex As Exception
            ' Rows inserted before the failure remain in the tables, because the loop is not
            ' wrapped in a transaction.
            Return "Erro"
        End Try


    End Function

    ''' <summary>
    ''' Subtracts diferenca from a single tb_cadastro_financeiro_seq line: the one holding the
    ''' largest valor for the given key. When several lines share that maximum, top(1) updates just
    ''' one of them, and SQL Server does not fix which. Exceptions are swallowed, so callers get no
    ''' signal of failure.
    ''' </summary>
    Public Sub AlterarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal diferenca As Decimal)

        Dim tributo As Object = DBNull.Value
        Try
            ' The subquery picks the maximum among lines with the same seven key values, so the
            ' adjustment lands on the largest share, where a cent changes the proportion least.
            Dim cmm As New SqlCommand("Update top(1) tb_cadastro_financeiro_seq set valor = valor - @valor_atual where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and valor = (select max(valor) from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida)", conn)
            cmm.Parameters.Add("@valor_atual", SqlDbType.Decimal).Value = diferenca
            cmm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmm.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmm.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the sum of valor over the detail lines of one debt key, as a Decimal in an Object.
    ''' SUM over no rows yields NULL, which is mapped to 0, and any exception also returns 0.
    ''' </summary>
    Public Function SomaValorSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim TotRec As Decimal = 0
        Try
            Dim tabela As New DataSet
            Dim sqladaptador As New SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            sqladaptador.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            sqladaptador.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqladaptador.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sqladaptador.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqladaptador.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sqladaptador.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqladaptador.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqladaptador.Fill(tabela)
            ' An aggregate query without GROUP BY always returns exactly one row, so Rows(0)
            ' exists whenever the table was filled.
            If tabela.Tables.Count > 0 Then
                Dim dr As DataRow = tabela.Tables(0).Rows(0)
                If Not IsDBNull(dr.Item(0)) Then
                    TotRec = dr.Item(0)
                Else
                    TotRec = 0
                End If
            Else
                TotRec = 0
            End If
            Return TotRec
        Catch erro As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Copies every tb_cadastro_financeiro_seq line of the given key to cdsubdivida + 1 with a
    ''' single INSERT ... SELECT. When porcentagem &gt; 0, each valor becomes round(valor / 100 *
    ''' porcentagem, 2); for example, 40.00 at 75 gives 30.00. When porcentagem is 0 or negative,
    ''' the value is copied unchanged. If no source lines exist, nothing is inserted and "" is still
    ''' returned.
    ''' </summary>
    Public Function GravarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal porcentagem As Decimal)
        Dim cmm As New SqlCommand("", conn)
        Dim sql As String = ""
        Try

            ' The two statements differ only in the valor expression; the other columns, including
            ' tributo and vencimento, are copied as they are.
            If porcentagem > 0 Then
                sql = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) " & _
                "select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida + 1,tributo,round(valor / 100 * @porcentagem,2),vencimento from tb_cadastro_financeiro_seq " & _
                "where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Else
                sql = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) " & _
           "select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida + 1,tributo,valor,vencimento from tb_cadastro_financeiro_seq " & _
           "where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            End If


            cmm.CommandText = sql
            cmm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' @porcentagem is added only when the chosen statement references it, so the parameter
            ' list always matches the SQL text.
            If porcentagem > 0 Then
                cmm.Parameters.Add("@porcentagem", SqlDbType.Decimal).Value = porcentagem
            End If

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            ' The caller only tests for a non-empty result, so the wording of this message is not
            ' relied on.
            Return "Erro Gravação FinanceiroSeq"
        End Try
    End Function

    ''' <summary>
    ''' Inserts one tb_cadastro_financeiro row with status 'ORI' from the values passed in. Returns
    ''' "" on success or "Erro" on any exception.
    ''' </summary>
    Public Function GravarFinanceiroInclusao(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal data_inclusao_divida As Date, ByVal data_inscricao_divida As String, ByVal nossonumero As Integer)

        Dim cmm As New SqlCommand("", conn)
        Dim reg As Integer = 0
        Try
            cmm.CommandText = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inclusao_divida,data_inscricao_divida,nossonumero,status) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@data_inclusao_divida,@data_inscricao_divida,@nossonumero,'ORI')"
            cmm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmm.Parameters.Add("@data_inclusao_divida", SqlDbType.Date).Value = data_inclusao_divida
            ' An empty data_inscricao_divida is stored as NULL. Any other text is handed to a Date
            ' parameter and converted when the command runs, so unparseable text fails the insert
            ' and returns "Erro".
            If data_inscricao_divida = "" Then
                cmm.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = DBNull.Value
            Else
                cmm.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            End If
            cmm.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try


    End Function

    ''' <summary>
    ''' Closes every still-open entry (pagamento is null) of one sistema, cadastro, debt and
    ''' sub-debt by setting both pagamento and data_cancelamento to the cancellation date. Returns
    ''' "" or "Erro".
    ''' </summary>
    Public Function GravaCancelamentoFinan(ByVal sistema As Integer, ByVal cadastro As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal data_cancelamento As String)
        Dim cmm As New SqlCommand("", conn)
        Dim sql As String = ""

        Try

            sql = "update tb_cadastro_financeiro set pagamento = @data_cancelamento,data_cancelamento=@data_cancelamento where pagamento is null and sistema = @sistema and seqsistema = @cadastro " & _
                            " and cddivida = @coddivida and cdsubdivida = @codsubdivida"
            cmm.CommandText = sql
            cmm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' The SQL always references @cadastro, @coddivida and @codsubdivida. When one of these
            ' arguments is empty, its parameter is not added, SQL Server rejects the command, and
            ' the method returns "Erro".
            If cadastro <> "" Then
                cmm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If coddivida <> "" Then
                cmm.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                cmm.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            ' With an empty date, both columns are set to NULL, so the matched rows still have
            ' pagamento null and stay open afterwards.
            If data_cancelamento = "" Then
                cmm.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmm.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Does to the tb_cadastro_financeiro_seq lines what GravaCancelamentoFinan does to the main
    ''' rows: each unpaid line of the key gets wdata as both payment and cancellation date. The key
    ''' values are concatenated into the SQL text; only the date is a parameter.
    ''' </summary>
    Public Function CancelarSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal wdata As Date)
        Dim sql As String = ""
        Dim cmm As New SqlCommand("", conn)

        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmm.Connection = conn
            sql = "update tb_cadastro_financeiro_seq set pagamento=@data,data_cancelamento=@data where sistema = " & sistema & _
                   " and seqsistema = " & seqsistema & _
                   " and cddivida = " & cddivida & _
                   " and cdsubdivida = " & cdsubdivida & _
                   " and pagamento is null"
            cmm.CommandText = sql
            cmm.Parameters.Add("@data", SqlDbType.Date).Value = wdata
            cmm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Sums, over paid rows (valor_pago &gt; 0) of one debt key, valor minus the agreement add-ons
    ''' (correcao + multa + juros + honorario - desconto). For example, valor 110 with correcao 5,
    ''' multa 3, juros 2 and no honorario or desconto contributes 100. A row with any NULL add-on
    ''' yields NULL and is ignored by SUM.
    ''' </summary>
    Public Function SomaValorPago(ByVal sistema As Integer, ByVal cadastro As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim TotRec As Decimal = 0
        Try
            Dim tabela As New DataSet
            Dim sqladaptador As New SqlDataAdapter("Select sum(valor-(correcao_parcelamento+multa_parcelamento+juros_parcelamento+honorario_parcelamento-desconto_parcelamento)) from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@cadastro and cddivida=@cddivida and cdsubdivida=@cdsubdivida and valor_pago > 0", conn)
            sqladaptador.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqladaptador.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqladaptador.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqladaptador.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqladaptador.Fill(tabela)
            ' The aggregate returns one row. When no row qualifies, the sum is NULL and ToString
            ' gives "", which cannot be converted to Decimal; the exception is caught and the
            ' method returns 0.
            For Each linha As DataRow In tabela.Tables(0).Rows
                TotRec = linha.Item(0).ToString
            Next
            Return TotRec
        Catch erro As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds one line of text listing the debts in agreement id as
    ''' ano/mes/parcela/cddivida/cdsubdivida entries, each followed by " -- ". With no detail rows,
    ''' only the prefix is returned; on failure, "Erro".
    ''' </summary>
    Public Function LerParcelados(ByVal id As Double)

        Try
            Dim tabela As New DataSet
            Dim retorno As String = "Débitos: Ano/Mês/Parcela/D/SB: "
            Dim sqladaptador As New SqlDataAdapter("Select * from tb_parcelamento_det where id = @id order by cddivida,cdsubdivida,ano,mes,parcela", conn)
            sqladaptador.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            sqladaptador.Fill(tabela)
            For Each linha As DataRow In tabela.Tables(0).Rows
                retorno = retorno & linha.Item("ano").ToString & "/" & linha.Item("mes").ToString & "/" & linha.Item("parcela").ToString & "/" & linha.Item("cddivida").ToString & "/" & linha.Item("cdsubdivida").ToString & " -- "
            Next
            Return retorno

        Catch ex As Exception
            Return "Erro"
        End Try


    End Function

    ''' <summary>
    ''' Resets the filter controls on the form's default instance so the next Consulta runs without
    ''' criteria.
    ''' </summary>
    Public Sub Limpar()

        FrmParcelamentoEstorno.CmbSistema.SelectedValue = -1
        FrmParcelamentoEstorno.TxtCadastro.Text = ""
        FrmParcelamentoEstorno.TxtDataIni.Text = ""
        FrmParcelamentoEstorno.TxtDataFin.Text = ""
        FrmParcelamentoEstorno.TxtContribuinte.Text = ""
        FrmParcelamentoEstorno.CmbContribuinte.SelectedValue = -1

    End Sub
    ''' <summary>
    ''' Binds the contributor combo box to contributors without an exclusion date, ordered by name,
    ''' showing nome and holding codigo. On failure the combo keeps whatever it had.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim dad As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim tab As New DataSet
            dad.Fill(tab)
            FrmParcelamentoEstorno.CmbContribuinte.DataSource = tab.Tables(0).DefaultView
            FrmParcelamentoEstorno.CmbContribuinte.DisplayMember = "nome"
            FrmParcelamentoEstorno.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no tb_contribuinte row has this codigo and "" when at least one does. It
    ''' has no Try, so connection or query errors reach the caller.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim cmm As New SqlCommand("", conn)
        cmm.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim reg As Integer = cmm.ExecuteScalar
        conn.Close()
        If reg = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Binds the system combo box, showing each system as "codigo - descricao" and holding codigo
    ''' as the value. Errors are swallowed.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim dad As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12 " & _
                                          "  FROM tb_sistemas order by codigo", conn)
            Dim tab As New DataSet
            dad.Fill(tab)
            FrmParcelamentoEstorno.CmbSistema.DataSource = tab.Tables(0).DefaultView
            FrmParcelamentoEstorno.CmbSistema.DisplayMember = "coluna12"
            FrmParcelamentoEstorno.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lists agreements that have not been excluded and have at least one overdue, unpaid
    ''' installment. For each agreement, two subqueries count paid installments and unpaid ones past
    ''' due. They match financial rows by cadastro and cddivida_parc/cdsubdivida_parc, and by
    ''' sistema, or sistema 0 when cddivida_parc is 99. Each non-empty argument adds a condition.
    ''' The result is bound to grid with fixed column sizes and headers.
    ''' </summary>
    Public Sub Consulta(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal sistema As String, ByVal cadastro As String, ByVal contribuinte As String, ByVal parcelamento As String)

        Try
            Dim tabela As New DataSet
            Dim sql As String
            sql = "select * from (SELECT tb_parcelamento.id, tb_parcelamento.data_parcelamento, tb_parcelamento.vencimento, tb_parcelamento.qtd_parcela," & _
            "(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc " & _
            " and not finan.pagamento is null) as Qtd_Paga," & _
            "(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc " & _
            " and finan.pagamento is null and finan.vencimento < getdate()) as Qtd_Atraso," & _
            " tb_parcelamento.contribuinte, tb_contribuinte.nome, tb_parcelamento.sistema, tb_parcelamento.cadastro, tb_parcelamento.valor, tb_parcelamento.correcao, tb_parcelamento.multa, tb_parcelamento.juros, tb_parcelamento.valor_corrigido, tb_parcelamento.cddivida_parc, tb_parcelamento.cdsubdivida_parc, tb_parcelamento.usuario, tb_parcelamento.data_exclusao, tb_parcelamento.usuario_exclusao FROM tb_parcelamento inner join tb_contribuinte on tb_parcelamento.contribuinte = tb_contribuinte.codigo where not tb_parcelamento.id is null"

            ' Only datainicial decides whether the date range is applied; datafinal is then used
            ' as the upper bound, and BETWEEN includes both ends.
            If datainicial <> "" Then
                sql = sql & " and tb_parcelamento.data_parcelamento BETWEEN @datainicial and @datafinal"
            End If
            If contribuinte <> "" Then
                sql = sql & " and tb_parcelamento.contribuinte = @contribuinte"
            End If

            If cadastro <> "" Then
                sql = sql & " and tb_parcelamento.cadastro = @cadastro"
            End If

            If sistema <> "" Then
                sql = sql & " and tb_parcelamento.sistema = @sistema"
            End If
            If parcelamento <> "" Then
                sql = sql & " and tb_parcelamento.id = @parcelamento"
            End If

            ' The filter on qtd_atraso sits outside the derived table, because the alias
            ' Qtd_Atraso cannot be used in the WHERE clause of the SELECT that defines it.
            sql = sql & " and tb_parcelamento.data_exclusao is null) as tbl where qtd_atraso > 0"

            sql = sql & " order by tbl.id"

            Dim cmd As New SqlCommand(sql, conn)
            ' Parameters are added under the same conditions that appended their placeholders, so
            ' every @name in the text has a value.
            If datainicial <> "" Then
                ' Reorders day/month/year text into year-month-day by position: characters 7–10
                ' are the year, 4–5 the month and 1–2 the day. It therefore expects two-digit day
                ' and month separated by single characters.
                cmd.Parameters.Add("@datainicial", SqlDbType.VarChar).Value = Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2)
                cmd.Parameters.Add("@datafinal", SqlDbType.VarChar).Value = Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2)
            End If
            If contribuinte <> "" Then
                cmd.Parameters.Add("@contribuinte", SqlDbType.VarChar).Value = contribuinte
            End If
            If cadastro <> "" Then
                cmd.Parameters.Add("@cadastro", SqlDbType.VarChar).Value = cadastro
            End If
            If sistema <> "" Then
                cmd.Parameters.Add("@sistema", SqlDbType.VarChar).Value = sistema
            End If
            If parcelamento <> "" Then
                cmd.Parameters.Add("@parcelamento", SqlDbType.VarChar).Value = parcelamento
            End If
            Try
                Try
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    Dim sqlDA As New SqlDataAdapter(cmd)
                    tabela.EnforceConstraints = False
                    sqlDA.Fill(tabela)

                Catch ExceptionOleDb As OleDbException
                    Throw New Exception("Erro BD : " & ExceptionOleDb.Message)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            ' If the fill failed, Tables(0) does not exist, and the resulting exception is
            ' swallowed by the outer Catch, leaving the grid unformatted.
            grid.DataSource = tabela
            grid.DataMember = tabela.Tables(0).ToString
            grid.RowHeadersVisible = False

            ' Column indexes follow the SELECT order (id, data_parcelamento, vencimento,
            ' qtd_parcela, Qtd_Paga, Qtd_Atraso, then contribuinte to usuario_exclusao), 20
            ' columns in total. Changing the SELECT list requires changing these widths and the
            ' headers below.
            grid.Columns(0).Width = 110
            grid.Columns(1).Width = 125
            grid.Columns(2).Width = 80
            grid.Columns(3).Width = 95
            grid.Columns(4).Width = 95
            grid.Columns(5).Width = 80
            grid.Columns(6).Width = 70
            grid.Columns(7).Width = 150
            grid.Columns(8).Width = 70
            grid.Columns(9).Width = 70
            grid.Columns(10).Width = 70
            grid.Columns(11).Width = 70
            grid.Columns(12).Width = 70
            grid.Columns(13).Width = 70
            grid.Columns(14).Width = 110
            grid.Columns(15).Width = 70
            grid.Columns(16).Width = 70
            grid.Columns(17).Width = 80
            grid.Columns(18).Width = 110
            grid.Columns(19).Width = 120

            grid.Columns(0).HeaderText = "Nº Parcelamento"
            grid.Columns(1).HeaderText = "Data Parcelamento"
            grid.Columns(2).HeaderText = "Vencimento"
            grid.Columns(3).HeaderText = "Qtd Parcelas"
            grid.Columns(4).HeaderText = "Parcelas Pg."
            grid.Columns(5).HeaderText = "em atraso"
            grid.Columns(6).HeaderText = "Contribuinte"
            grid.Columns(7).HeaderText = "Nome"
            grid.Columns(8).HeaderText = "Sistema"
            grid.Columns(9).HeaderText = "Cadastro"
            grid.Columns(10).HeaderText = "Valor"
            grid.Columns(11).HeaderText = "Correção"
            grid.Columns(12).HeaderText = "Multa"
            grid.Columns(13).HeaderText = "Juros"
            grid.Columns(14).HeaderText = "Valor Corrigido"
            grid.Columns(15).HeaderText = "cddivida_parc"
            grid.Columns(16).HeaderText = "cdsubdivida_parc"
            grid.Columns(17).HeaderText = "Usuário"
            grid.Columns(18).HeaderText = "Data Exclusão"
            grid.Columns(19).HeaderText = "Usuário Exclusão"

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns a reference text with the address behind an agreement. It clears the shared fields
    ''' and picks a loader by sistema: 1 for water connections, 2 for the IPTU record of exercise
    ''' WkExercicio, 3 or 4 for the fiscal record, and 6 for the contributor's own registry. Systems
    ''' 1–4 need a non-empty seqsistema; any other sistema leaves the fields empty, giving "Ref.
    ''' Contrib\Imovel: End.:  - ".
    ''' </summary>
    Public Function endereco_parcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As String)

        endereco = ""
        bairro = ""
        complemento = ""
        cidade = 0
        estado = 0
        cep = ""
        setor = ""
        quadra = ""
        lote = ""
        razao_social = ""

        Try
            ' seqsistema is a String passed to Double parameters, so non-numeric text raises a
            ' conversion error, which the Catch here turns into "".
            If seqsistema <> "" Then
                If sistema = 1 Then
                    BuscaDadosAgua(seqsistema)
                End If
                If sistema = 2 Then
                    ' BuscaDadosIptu has no Try, and BuscaContribuinteParc rethrows, so their
                    ' failures end here with "". BuscaDadosAgua and BuscaDadosFiscal show a
                    ' message and return normally, so the text is still built.
                    BuscaDadosIptu(WkExercicio, seqsistema)
                End If
                If sistema = 3 Or sistema = 4 Then
                    BuscaDadosFiscal(seqsistema)
                End If
            End If
            If sistema = 6 Then
                BuscaContribuinteParc(contribuinte)
            End If
            Return "Ref. Contrib\Imovel: End.: " & endereco & " - " & razao_social
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Binds the detail rows of one agreement to grid, ordered by cddivida, cdsubdivida, ano and
    ''' parcela, with fixed widths and headers for its 14 columns.
    ''' </summary>
    Public Sub DetalhamentoParcelamento(ByVal grid As DataGridView, ByVal parcelamento As String)

        Try
            Dim tabela As New DataSet
            Dim sql As String
            sql = "SELECT tb_parcelamento_det.id, tb_parcelamento_det.sistema, tb_parcelamento_det.cadastro, tb_parcelamento_det.ano, tb_parcelamento_det.mes, tb_parcelamento_det.parcela, tb_parcelamento_det.cddivida, tb_parcelamento_det.cdsubdivida, tb_parcelamento_det.vencimento, tb_parcelamento_det.valor, tb_parcelamento_det.correcao, tb_parcelamento_det.multa, tb_parcelamento_det.juros,tb_parcelamento_det.valor_corrigido from tb_parcelamento_det where tb_parcelamento_det.id= @parcelamento"
            sql = sql & " order by tb_parcelamento_det.cddivida,tb_parcelamento_det.cdsubdivida,tb_parcelamento_det.ano,tb_parcelamento_det.parcela"
            Dim cmd As New SqlCommand(sql, conn)
            cmd.Parameters.Add("@parcelamento", SqlDbType.VarChar).Value = parcelamento
            Try
                Try
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    Dim sqlDA As New SqlDataAdapter(cmd)
                    ' Setting the timeout after creating the adapter still takes effect, because
                    ' the adapter uses this same command object when filling.
                    cmd.CommandTimeout = 240
                    tabela.EnforceConstraints = False
                    sqlDA.Fill(tabela)

                Catch ExceptionOleDb As OleDbException
                    Throw New Exception("Erro BD : " & ExceptionOleDb.Message)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = tabela
            grid.DataMember = tabela.Tables(0).ToString
            grid.RowHeadersVisible = False

            ' Indexes follow the 14 columns of the SELECT above, from id to valor_corrigido; the
            ' two lists must change together.
            grid.Columns(0).Width = 110
            grid.Columns(1).Width = 110
            grid.Columns(2).Width = 110
            grid.Columns(3).Width = 50
            grid.Columns(4).Width = 40
            grid.Columns(5).Width = 60
            grid.Columns(6).Width = 70
            grid.Columns(7).Width = 70
            grid.Columns(8).Width = 80
            grid.Columns(9).Width = 70
            grid.Columns(10).Width = 70
            grid.Columns(11).Width = 70
            grid.Columns(12).Width = 70
            grid.Columns(13).Width = 100

            grid.Columns(0).HeaderText = "Nº Parcelamento"
            grid.Columns(1).HeaderText = "Sistema"
            grid.Columns(2).HeaderText = "Cadastro"
            grid.Columns(3).HeaderText = "Ano"
            grid.Columns(4).HeaderText = "Mês"
            grid.Columns(5).HeaderText = "Parcela"
            grid.Columns(6).HeaderText = "cddivida"
            grid.Columns(7).HeaderText = "cdsubdivida"
            grid.Columns(8).HeaderText = "Vencimento"
            grid.Columns(9).HeaderText = "Valor"
            grid.Columns(10).HeaderText = "Correção"
            grid.Columns(11).HeaderText = "Multa"
            grid.Columns(12).HeaderText = "Juros"
            grid.Columns(13).HeaderText = "Valor Corrigido"

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Loads the first tb_cadlig_agua row for the registration into the shared fields. Fields are
    ''' assigned in order, so an error midway, including Rows(0) on an empty result, leaves the
    ''' earlier fields set and shows the message. razao_social is always cleared.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double)

        Try
            Dim tabela1 As New DataSet
            Dim sqldata1 As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            sqldata1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqldata1.Fill(tabela1)
            Dim siste As DataRow = tabela1.Tables(0).Rows(0)

            ' Each contributor lookup runs its own query on the same contributor code.
            cpf_cnpj = BuscaCPFCNPJContribuinte(siste.Item("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(siste.Item("contribuinte"))
            ' BuscaLogradouro returns "Erro" when no active street matches, so that text then
            ' appears at the start of endereco.
            endereco = BuscaLogradouro(siste.Item("cod_logradouro")) & ", N.º " & siste.Item("numero").ToString
            bairro = siste.Item("bairro").ToString
            complemento = siste.Item("complemento").ToString
            If Not IsDBNull(siste.Item("cidade")) Then
                cidade = siste.Item("cidade").ToString
            End If
            If Not IsDBNull(siste.Item("uf")) Then
                estado = siste.Item("uf").ToString
            End If
            cep = siste.Item("cep").ToString
            setor = siste.Item("cod_setor").ToString
            quadra = siste.Item("quadra").ToString
            lote = siste.Item("lote").ToString
            razao_social = ""

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the first tb_cadastro_fiscal row into the shared fields. The contributor's CPF/CNPJ
    ''' and RG are read first; the fiscal record's own cpfcnpj and inscr_estadual replace them when
    ''' not null. Unlike the other loaders, it takes razao_social from the record and clears setor,
    ''' quadra and lote.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)

        Try
            Dim tabela1 As New DataSet
            Dim sqldata1 As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            sqldata1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqldata1.Fill(tabela1)
            Dim siste As DataRow = tabela1.Tables(0).Rows(0)

            cpf_cnpj = BuscaCPFCNPJContribuinte(siste.Item("contribuinte"))
            If Not IsDBNull(siste.Item("cpfcnpj")) Then
                cpf_cnpj = siste.Item("cpfcnpj")
            End If
            rg_inscrestadual = BuscaRGContribuinte(siste.Item("contribuinte"))
            If Not IsDBNull(siste.Item("inscr_estadual")) Then
                rg_inscrestadual = siste.Item("inscr_estadual")
            End If
            endereco = BuscaLogradouro(siste.Item("logradouro")) & ", N.º " & siste.Item("numero").ToString
            bairro = siste.Item("bairro").ToString
            complemento = siste.Item("complemento").ToString
            If Not IsDBNull(siste.Item("cidade")) Then
                cidade = siste.Item("cidade")
            End If
            If Not IsDBNull(siste.Item("uf")) Then
                estado = siste.Item("uf")
            End If
            cep = siste.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = siste.Item("razaosocial").ToString

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the IPTU record for one exercise and registration into the shared fields. It has no
    ''' Try, so an empty result or a conversion error propagates to the caller. Bairro, cidade and
    ''' estado are assigned only when not null, so otherwise they keep their earlier values; cep is
    ''' never set here.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim tabela1 As New DataSet
        Dim sqldata1 As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        sqldata1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sqldata1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

        sqldata1.Fill(tabela1)
        Dim siste As DataRow = tabela1.Tables(0).Rows(0)
        cpf_cnpj = BuscaCPFCNPJContribuinte(siste.Item("contribuinte"))
        rg_inscrestadual = BuscaRGContribuinte(siste.Item("contribuinte"))
        endereco = BuscaLogradouro(siste.Item("codigo_logradouro").ToString) & ", N.º " & siste.Item("numero").ToString
        If Not IsDBNull(siste.Item("bairro")) Then
            bairro = siste.Item("bairro").ToString
        End If
        complemento = siste.Item("complemento").ToString
        If Not IsDBNull(siste.Item("cidade")) Then
            cidade = siste.Item("cidade").ToString
        End If

        If Not IsDBNull(siste.Item("uf")) Then
            estado = siste.Item("uf").ToString
        End If
        setor = siste.Item("codigo_setor").ToString
        quadra = siste.Item("quadra").ToString
        lote = siste.Item("lote_inscricao").ToString
        razao_social = ""
    End Sub
    ''' <summary>
    ''' Returns the contributor's name, "" when the name is NULL, or "Erro" when no row exists or
    ''' the query fails.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Dim wrk_contribuinte As String
        Try
            wrk_contribuinte = ""
            Dim tab_Contribuinte As New DataSet
            Dim sql = New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            sql.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sql.Fill(tab_Contribuinte)
            Dim contrib As DataRow = tab_Contribuinte.Tables(0).Rows(0)

            If Not IsDBNull(contrib.Item("nome")) Then
                wrk_contribuinte = contrib.Item("nome").ToString
            End If
            Return wrk_contribuinte
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor's CPF, replaced by the CNPJ when that is present and non-empty.
    ''' Returns "" when both are missing, the contributor does not exist or the query fails.
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Dim wrk_parcelamento As String
        Try
            wrk_parcelamento = ""
            Dim tab_Contribuinte As New DataSet
            Dim sql = New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            sql.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sql.Fill(tab_Contribuinte)
            Dim contrib As DataRow = tab_Contribuinte.Tables(0).Rows(0)

            If Not IsDBNull(contrib.Item("cpf")) Then
                wrk_parcelamento = contrib.Item("cpf").ToString
            End If

            ' And evaluates both operands, but a NULL cnpj gives "" from ToString, so the
            ' condition is false in that case without raising an error.
            If Not IsDBNull(contrib.Item("cnpj")) And contrib.Item("cnpj").ToString <> "" Then
                wrk_parcelamento = contrib.Item("cnpj").ToString
            End If
            Return wrk_parcelamento
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor's RG, or "" when it is NULL, the contributor does not exist or the
    ''' query fails.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Dim wrk_parcelamento As String
        Try
            wrk_parcelamento = ""
            Dim tab_Contribuinte As New DataSet
            Dim sql = New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            sql.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sql.Fill(tab_Contribuinte)
            Dim contrib As DataRow = tab_Contribuinte.Tables(0).Rows(0)

            If Not IsDBNull(contrib.Item("rg")) Then
                wrk_parcelamento = contrib.Item("rg").ToString
            End If
            Return wrk_parcelamento
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Fills the shared fields from the contributor's own registry for agreements of system 6. The
    ''' street comes from the logradouro column as stored, without going through BuscaLogradouro.
    ''' RG, CPF/CNPJ, cidade and estado are overwritten only when not null. Errors are rethrown to
    ''' the caller.
    ''' </summary>
    Public Sub BuscaContribuinteParc(ByVal Contribuinte As Integer)

        Try
            Dim tab_Contribuinte As New DataSet
            Dim sql = New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            sql.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sql.Fill(tab_Contribuinte)
            Dim contrib As DataRow = tab_Contribuinte.Tables(0).Rows(0)
            If Not IsDBNull(contrib.Item("rg")) Then
                rg_inscrestadual = contrib.Item("rg").ToString
            End If

            If Not IsDBNull(contrib.Item("cpf")) Then
                cpf_cnpj = contrib.Item("cpf").ToString
            End If

            If Not IsDBNull(contrib.Item("cnpj")) And contrib.Item("cnpj").ToString <> "" Then
                cpf_cnpj = contrib.Item("cnpj").ToString
            End If
            endereco = contrib.Item("logradouro").ToString & ", N.º " & contrib.Item("numero").ToString
            bairro = contrib.Item("bairro").ToString
            complemento = contrib.Item("complemento").ToString
            If Not IsDBNull(contrib.Item("cidade")) Then
                cidade = contrib.Item("cidade").ToString
            End If
            If Not IsDBNull(contrib.Item("uf")) Then
                estado = contrib.Item("uf").ToString
            End If
            cep = contrib.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the name of an active street (dt_exclusao null) with this code, or "Erro" when none
    ''' matches or the query fails. BuscaDadosIptu passes text here, which VB converts to the
    ''' Integer parameter.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Dim wrk_parcelamento As String
        Try
            wrk_parcelamento = ""
            Dim tab_logradouro As New DataSet
            Dim sql = New SqlDataAdapter("Select nome from tb_logradouro where dt_exclusao is null and codigo = @codigo", conn)
            sql.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sql.Fill(tab_logradouro)
            Dim contrib As DataRow = tab_logradouro.Tables(0).Rows(0)

            If Not IsDBNull(contrib.Item("nome")) Then
                wrk_parcelamento = contrib.Item("nome").ToString
            End If
            Return wrk_parcelamento
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
