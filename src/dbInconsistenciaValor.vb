Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Reconciles installments in tb_cadastro_financeiro against their breakdown rows in
''' tb_cadastro_financeiro_seq, all through the shared conn connection. Every query method opens
''' conn only when it is closed and closes it after running, so on success each call leaves conn
''' closed. The form FrmInconsistenciaValor is read and updated through its default instance.
''' </summary>
Public Class dbInconsistenciaValor
    ''' <summary>
    ''' Its only use here is in atualiza, which calls GravarFinanceiroSeq or GravarFinanceiroSeqPago
    ''' on it to create a breakdown row when an installment has none.
    ''' </summary>
    Protected objGeral As dbGeral

    ''' <summary>
    ''' The helper is created once per instance, so every call to atualiza on the same object shares
    ''' it.
    ''' </summary>
    Public Sub New()
        objGeral = New dbGeral
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to -1 leaves the system combo with nothing selected.
    ''' </summary>
    Public Sub LIMPAR()
        With FrmInconsistenciaValor
            .cmbSistema.SelectedIndex = -1
        End With
    End Sub

    ''' <summary>
    ''' Binds the system combo to tb_sistemas, so ValueMember holds the numeric codigo and the list
    ''' shows "codigo - descricao". Any exception is swallowed, which leaves the combo unbound and
    ''' shows no error.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' In SQL Server, CAST to VARCHAR(MAX) keeps the whole description in the combo.
            Dim dr As SqlDataAdapter = New SqlDataAdapter("SELECT codigo, (CAST(codigo AS VARCHAR) + ' - ' +  CAST(descricao AS VARCHAR(MAX))) AS descricao FROM tb_sistemas ORDER BY codigo", conn)
            Dim ds As DataSet = New DataSet
            dr.Fill(ds)
            With FrmInconsistenciaValor.cmbSistema
                .DataSource = ds.Tables(0).DefaultView
                .DisplayMember = "descricao"
                .ValueMember = "codigo"

            End With
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs at the start of every Gerar_Inconsistencia variant so that each run starts from an
    ''' empty tb_tmp_posicao. The DELETE has no WHERE, so it removes every row in the table,
    ''' whatever usuario is passed.
    ''' </summary>
    Public Sub Delete_Temp(ByVal usuario As Integer)
        Dim sql As SqlCommand
        sql = New SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sql.Connection = conn
            ' This has to finish before any Gravar_Temp call, or differences from an earlier run
            ' would be mixed into the next atualiza.
            sql.CommandText = "DELETE FROM tb_tmp_posicao"
            sql.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao Apagar o Temporário!")
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Records one inconsistent installment, keyed by the same seven columns atualiza later joins
    ''' on, together with the signed difference to apply. A failure shows a warning and the caller's
    ''' loop goes on to the next row.
    ''' </summary>
    Public Sub Gravar_Temp(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal diferenca As Decimal)
        Try
            Dim sql As SqlCommand
            sql = New SqlCommand("", conn)
            sql.CommandText = "INSERT INTO tb_tmp_posicao (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, usuario,diferenca) VALUES (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @usuario,@diferenca)"
            With sql.Parameters
                .Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                .Add("@sistema", SqlDbType.Int).Value = sistema
                .Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                .Add("@ano", SqlDbType.Int).Value = ano
                .Add("@mes", SqlDbType.Int).Value = mes
                .Add("@parcela", SqlDbType.Int).Value = parcela
                .Add("@cddivida", SqlDbType.Int).Value = cddivida
                .Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                ' The stored usuario comes from the global WkCodUsuario, not from a parameter of
                ' this method.
                .Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                .Add("@diferenca", SqlDbType.Decimal).Value = diferenca
            End With
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sql.ExecuteNonQuery()
            conn.Close()
            sql = Nothing
        Catch ex As Exception
            MsgBox("Erro ao Gerar Temporário!", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Reverses a payment. It clears every payment field on the installment and then on its
    ''' breakdown rows that have no data_cancelamento, with both updates running on the same open
    ''' connection. After this runs, atualiza reads pagamento as null for the installment and so
    ''' takes the unpaid branch.
    ''' </summary>
    Public Sub EstornaFinan(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim sql As SqlCommand
            sql = New SqlCommand("", conn)
            ' This filter includes contribuinte. The breakdown update below cannot use it, because
            ' it matches on the seven-part installment key only.
            sql.CommandText = "update tb_cadastro_financeiro set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null,id_banco_baixa = null,id_usuario_baixa = null,hora_baixa = null,data_credito = null,tipo_baixa = null,codigo_movimento = null,valor_sugerido = null where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            sql.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sql.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sql.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            sql.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sql.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sql.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sql.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sql.Connection = conn
            sql.ExecuteNonQuery()
            Dim sqlSeq As SqlCommand
            sqlSeq = New SqlCommand("", conn)
            ' Breakdown rows that have a data_cancelamento keep their payment fields.
            sqlSeq.CommandText = "update tb_cadastro_financeiro_seq set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null"
            sqlSeq.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sqlSeq.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlSeq.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            sqlSeq.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sqlSeq.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlSeq.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sqlSeq.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqlSeq.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqlSeq.Connection = conn
            sqlSeq.ExecuteNonQuery()


            conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao Gerar Estorno!", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Writes a print sequence into tb_codigo_de_barras. It walks cadastro rows for a fixed
    ''' exercicio in street order and gives each matching barcode row the next number, starting at
    ''' 0. It returns an empty string on success and "Erro" on any exception; rows updated before
    ''' the failure keep their new numbers.
    ''' </summary>
    Public Function gerar_ordemimpressao()
        Try
            Dim i As Double = 0
            Dim cadAtual As Double = 0
            Dim sql As SqlCommand
            sql = New SqlCommand("", conn)
            Dim pesquisa As New DataSet
            ' The ORDER BY is what fixes the sequence. For example, cadastros at numbers 10, 2 and
            ' 7 on the same codigo_logradouro sort numerically as 2, 7, 10 and get 0, 1, 2. A
            ' numero that cannot be cast to int makes the Fill throw, which returns "Erro" before
            ' any update runs.
            Dim dr1 As New SqlDataAdapter("Select exercicio,cadastro,codigo_logradouro,numero from tb_cadastro_iptu where exercicio=2014 order by codigo_logradouro,cast(numero as int)", conn)
            dr1.Fill(pesquisa)
            For Each myrow As DataRow In pesquisa.Tables(0).Rows
                cadAtual = myrow("cadastro")
                ' Every barcode row whose seqsistema equals the cadastro number gets the same
                ' ordem_impressao.
                sql.CommandText = "update tb_codigo_de_barras set ordem_impressao = " & i & " where seqsistema = " & cadAtual
                sql.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                sql.ExecuteNonQuery()
                conn.Close()
                ' The counter goes up once per cadastro row, even when the UPDATE matched no
                ' barcode rows, so gaps can appear in the sequence.
                i = i + 1
                My.Application.DoEvents()
            Next
            MsgBox("Fim")

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Detects installments whose valor differs from the sum of their breakdown valor and stores
    ''' each difference in tb_tmp_posicao for atualiza. Optional filters narrow the rows: a system
    ''' code, rows already entered as debt (divida), an exact payment date (wPagto with wpagamento),
    ''' and a year typed in TxtAno. The year is checked against pagamento when wPagto is set and
    ''' against vencimento otherwise.
    ''' </summary>
    Public Sub Gerar_Inconsistencia(ByVal sistema As String, ByVal divida As Boolean, ByVal wPagto As Boolean, ByVal wpagamento As Date)
        Dim SelectSql As String = ""
        Dim dsPesquisa As New DataSet
        Dim somaFinanceiro As Decimal = 0
        Dim Diferenca As Decimal = 0
        Delete_Temp(WkCodUsuario)
        ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string, so
        ' both Nothing and "" take the no-system branch.
        If sistema <> Nothing Then
            SelectSql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro where sistema=@sistema"

            If divida = True Then
                SelectSql = SelectSql & " and not data_inscricao_divida is null"
            End If
            If wPagto = True Then
                SelectSql = SelectSql & " and pagamento = @pagamento"
            End If
        Else
            ' With no system filter the base query has no WHERE, so the first condition added must
            ' open one. That is why the divida and wPagto branches here add their own "where".
            SelectSql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro"
            If divida = True Then
                SelectSql = SelectSql & " where not data_inscricao_divida is null"
                If wPagto = True Then
                    SelectSql = SelectSql & " and pagamento = @pagamento"
                End If
            Else
                If wPagto = True Then
                    SelectSql = SelectSql & " where pagamento = @pagamento"
                End If

            End If
        End If
        ' The year condition is appended with " and", or with " where" when no earlier condition
        ' has opened the WHERE clause.
        If FrmInconsistenciaValor.TxtAno.Text <> "" Then
            If wPagto = True Then
                SelectSql = SelectSql & " and year(pagamento) = @anofiltro"
            Else
                SelectSql = SelectSql & If(SelectSql.Contains(" where "), " and", " where") & " year(vencimento) = @anofiltro"
            End If

        End If
        Dim dr As SqlDataAdapter = New SqlDataAdapter(SelectSql, conn)
        If sistema <> Nothing Then
            dr.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        If wPagto = True Then
            dr.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = wpagamento
        End If
        If FrmInconsistenciaValor.TxtAno.Text <> "" Then
            dr.SelectCommand.Parameters.Add("@anofiltro", SqlDbType.Int).Value = FrmInconsistenciaValor.TxtAno.Text
        End If
        ' Allows up to 240 seconds for the query, because with no filters it scans the whole
        ' financial table.
        dr.SelectCommand.CommandTimeout = 240
        dr.Fill(dsPesquisa)

        ' Each row runs its own breakdown query and, when the values differ, its own insert. Run
        ' time therefore grows with the number of rows returned.
        For Each myrow As DataRow In dsPesquisa.Tables(0).Rows
            somaFinanceiro = 0
            Diferenca = 0

            somaFinanceiro = SomaValorSeq(myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"))
            ' SomaValorSeq returns 0 both when there are no breakdown rows and when its query
            ' fails. Either way the row is only reported with a message box and is never written
            ' to the temp table.
            If somaFinanceiro = 0 Then
                MsgBox("erro")
            Else

                ' An installment with a null valor is skipped quietly.
                If Not IsDBNull(myrow("valor")) Then
                    If somaFinanceiro <> myrow("valor") Then

                        ' The difference is valor minus the breakdown sum. For example, valor
                        ' 100.00 with breakdown 60.00 + 38.50 = 98.50 stores +1.50. A breakdown
                        ' that sums above valor stores a negative difference.
                        Diferenca = myrow("valor") - somaFinanceiro
                        Gravar_Temp(myrow("contribuinte"), myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"), Diferenca)
                    End If
                Else
                End If

            End If
            ' DoEvents keeps the form responsive during the loop, but it also lets the user click
            ' controls that start another run while this one is still going.
            My.Application.DoEvents()
        Next

        MsgBox("Inconsistência Gerada com Sucesso!", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Inserts one breakdown row for an installment. Its tributo comes from buscatrib, which is the
    ''' lowest tributo found for the system and year across all installments. Errors are not caught
    ''' here, and the exception goes to the caller.
    ''' </summary>
    Public Sub inserirtributo(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date)
        Dim sqlX As SqlCommand
        sqlX = New SqlCommand("", conn)
        Dim tributo As Integer
        ' buscatrib runs before the INSERT and opens and closes conn itself. The check below opens
        ' it again.
        tributo = buscatrib(sistema, ano)
        sqlX.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) values (@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@vencimento)"
        sqlX.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sqlX.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        sqlX.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        sqlX.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlX.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        sqlX.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        sqlX.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        sqlX.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        sqlX.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        sqlX.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlX.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Paid-amount variant of Gerar_Inconsistencia. For installments with a positive valor_pago, it
    ''' compares valor with the sum of the breakdown rows paid on the installment's payment date
    ''' (wpagamento when wPagto is set). When the "estorna" checkbox is ticked, it also reverses the
    ''' payment of each mismatched installment before recording the difference.
    ''' </summary>
    Public Sub Gerar_Inconsistencia1(ByVal sistema As String, ByVal divida As Boolean, ByVal wPagto As Boolean, ByVal wpagamento As Date)
        Dim SelectSql As String = ""
        Dim dsPesquisa As New DataSet
        Dim somaFinanceiro As Decimal = 0
        Dim Diferenca As Decimal = 0
        Delete_Temp(WkCodUsuario)
        If sistema <> Nothing Then
            SelectSql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,pagamento from tb_cadastro_financeiro where sistema=@sistema"

            If divida = True Then
                SelectSql = SelectSql & " and not data_inscricao_divida is null"
            End If
            If wPagto = True Then
                SelectSql = SelectSql & " and pagamento = @pagamento"
            End If
        Else
            SelectSql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,pagamento from tb_cadastro_financeiro"
            If divida = True Then
                SelectSql = SelectSql & " where not data_inscricao_divida is null"
                If wPagto = True Then
                    SelectSql = SelectSql & " and pagamento = @pagamento"
                End If
            Else
                If wPagto = True Then
                    SelectSql = SelectSql & " where pagamento = @pagamento"
                End If

            End If
        End If
        ' Limits the installments to those with a positive paid amount.
        SelectSql = SelectSql & If(SelectSql.Contains(" where "), " and", " where") & " valor_pago>0"
        Dim dr As SqlDataAdapter = New SqlDataAdapter(SelectSql, conn)
        If sistema <> Nothing Then
            dr.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        If wPagto = True Then
            dr.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = wpagamento
        End If
        dr.Fill(dsPesquisa)
        For Each myrow As DataRow In dsPesquisa.Tables(0).Rows
            somaFinanceiro = 0
            Diferenca = 0
            ' The breakdown sum filters on wpagamento when wPagto is True, and otherwise on the
            ' installment's own pagamento, so only breakdown rows paid on that date are counted.
            Try
                somaFinanceiro = SomaValorSeqPago(If(wPagto OrElse IsDBNull(myrow("pagamento")), wpagamento, myrow("pagamento")), myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"))
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            ' A paid installment with no breakdown rows paid on that date sums to 0. It is
            ' therefore always recorded here, with the full valor as the difference, and atualiza
            ' later creates its breakdown row.
            If somaFinanceiro <> myrow("valor") Then
                ' The reversal is applied before Gravar_Temp, so a failed insert still leaves the
                ' payment reversed.
                If FrmInconsistenciaValor.chestorna.Checked = True Then
                    EstornaFinan(myrow("contribuinte"), myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"))
                End If
                Diferenca = myrow("valor") - somaFinanceiro
                Gravar_Temp(myrow("contribuinte"), myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"), Diferenca)
            End If
            My.Application.DoEvents()


        Next
        MsgBox("Inconsistência Gerada com Sucesso!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Returns the total breakdown valor for one installment key, or 0 when no breakdown rows
    ''' exist, when they sum to null, or when the query throws. Callers cannot tell these cases
    ''' apart.
    ''' </summary>
    Public Function SomaValorSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim criterio As DataSet
            Dim somaValor As Decimal = 0
            criterio = New DataSet
            ' SUM with no matching rows still returns one row holding NULL, which the IsDBNull
            ' check below turns into 0.
            Dim dr As New SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            dr.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            dr.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dr.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dr.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dr.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dr.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dr.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            dr.Fill(criterio)
            ' The Rows(0) access depends on the query returning a table; an aggregate SELECT
            ' always returns exactly one row.
            If criterio.Tables.Count > 0 Then
                Dim dw As DataRow = criterio.Tables(0).Rows(0)
                If Not IsDBNull(dw(0)) Then
                    somaValor = dw(0)
                Else
                    somaValor = 0
                End If
            Else
                somaValor = 0
            End If

            Return somaValor
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same as SomaValorSeq, but it counts only breakdown rows paid on the given date with a
    ''' positive valor_pago, and a query error reaches the caller. It still sums valor, not
    ''' valor_pago.
    ''' </summary>
    Public Function SomaValorSeqPago(ByVal pagamento As Date, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim criterio As DataSet
            Dim somaValor As Decimal = 0
            criterio = New DataSet
            ' Rows with a null or zero valor_pago, or paid on another date, are left out of the
            ' sum.
            Dim dr As New SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and pagamento=@pagamento and valor_pago > 0", conn)
            dr.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            dr.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            dr.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dr.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dr.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dr.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dr.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dr.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            dr.Fill(criterio)
            If criterio.Tables.Count > 0 Then
                Dim dw As DataRow = criterio.Tables(0).Rows(0)
                If Not IsDBNull(dw(0)) Then
                    somaValor = dw(0)
                Else
                    somaValor = 0
                End If
            Else
                somaValor = 0
            End If

            Return somaValor
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the amount actually received for an installment from its breakdown rows paid on the
    ''' given date. The total is paid minus discount plus correction, fine, interest and other
    ''' charges, and each null sum counts as 0; a query error reaches the caller.
    ''' </summary>
    Public Function SomaValorSeqPagoPago(ByVal pagamento As Date, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim criterio As DataSet
            Dim somaValor As Decimal = 0
            criterio = New DataSet
            ' Example: sums of valor_pago 100, desconto 5, correcao 2, multa 1, juros 3 and outros
            ' null give 100 - 5 + 2 + 1 + 3 + 0 = 101.
            Dim dr As New SqlDataAdapter("Select sum(valor_pago),sum(valor_desconto),sum(valor_correcao),sum(valor_multa),sum(valor_juros),sum(valor_outros) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and pagamento=@pagamento and valor_pago > 0", conn)
            dr.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            dr.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            dr.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dr.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dr.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dr.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dr.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dr.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            dr.Fill(criterio)
            If criterio.Tables.Count > 0 Then
                Dim dw As DataRow = criterio.Tables(0).Rows(0)
                ' The columns are read by position, so the order of the SELECT list decides which
                ' sum is subtracted and which are added.
                If Not IsDBNull(dw(0)) Then
                    somaValor = dw(0)
                Else
                    somaValor = 0
                End If
                If Not IsDBNull(dw(1)) Then
                    somaValor = somaValor - dw(1)
                Else
                    somaValor = somaValor - 0
                End If
                If Not IsDBNull(dw(2)) Then
                    somaValor = somaValor + dw(2)
                Else
                    somaValor = somaValor + 0
                End If
                If Not IsDBNull(dw(3)) Then
                    somaValor = somaValor + dw(3)
                Else
                    somaValor = somaValor + 0
                End If
                If Not IsDBNull(dw(4)) Then
                    somaValor = somaValor + dw(4)
                Else
                    somaValor = somaValor + 0
                End If
                If Not IsDBNull(dw(5)) Then
                    somaValor = somaValor + dw(5)
                Else
                    somaValor = somaValor + 0
                End If

            Else
                somaValor = 0
            End If

            Return somaValor
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies the differences stored by a Gerar_Inconsistencia run. An installment with no
    ''' breakdown rows gets a new row with tributo 1 holding the whole difference. Otherwise the
    ''' difference is added to its breakdown row with the lowest tributo. Whether valor_pago is also
    ''' adjusted depends on the installment's current pagamento.
    ''' </summary>
    Public Sub atualiza()
        Dim SelectSql As String = ""
        Dim dsPesquisa As New DataSet
        Dim valor As Decimal = 0
        Dim cont As Integer = 0
        Dim tributo As Integer = 0
        ' The join reads the installment's current state, so a payment reversed by EstornaFinan
        ' now shows a null pagamento here.
        SelectSql = "select finan.*,posi.diferenca from tb_tmp_posicao as posi inner join tb_cadastro_financeiro as finan on posi.sistema=finan.sistema and posi.seqsistema=finan.seqsistema and posi.ano=finan.ano and posi.mes=finan.mes and posi.parcela=finan.parcela and posi.cddivida=finan.cddivida and posi.cdsubdivida=finan.cdsubdivida   order by posi.sistema,posi.seqsistema,posi.ano,posi.mes,posi.parcela,posi.cddivida,posi.cdsubdivida"
        Dim drDel As SqlDataAdapter = New SqlDataAdapter(SelectSql, conn)
        drDel.Fill(dsPesquisa)
        For Each myrow As DataRow In dsPesquisa.Tables(0).Rows
            valor = myrow("diferenca")
            ' The count picks the branch. The row is created when there is none, and adjusted when
            ' one exists.
            cont = contar(myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"))
            ' Example of a new row: a temp row with diferenca 250.00 and no breakdown creates one
            ' breakdown row, tributo 1, valor 250.00. If pagamento is set, GravarFinanceiroSeqPago
            ' also receives that date.
            If cont = 0 Then
                If IsDBNull(myrow("pagamento")) Then
                    objGeral.GravarFinanceiroSeq(myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"), 1, valor, myrow("vencimento"))
                Else
                    objGeral.GravarFinanceiroSeqPago(myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"), 1, valor, myrow("vencimento"), myrow("pagamento"))
                End If

            Else
                ' Example of an adjustment: breakdown rows tributo 3 = 60.00 and tributo 5 = 38.50
                ' with diferenca +1.50 make tributo 3 = 61.50, so the sum matches valor 100.00.
                tributo = buscatributo(myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"))
                If IsDBNull(myrow("pagamento")) Then
                    ' The unpaid branch changes only valor. The paid branch below also moves
                    ' valor_pago by the same amount.
                    atualizavalor(myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"), tributo, valor)
                Else
                    atualizavalorPago(myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"), tributo, valor)
                End If


            End If
            My.Application.DoEvents()
        Next
        MsgBox("Atualização Concluida!", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Counts the breakdown rows for one installment key. The key values are written straight into
    ''' the SQL text, so seqsistema is formatted from a Double by Visual Basic's string conversion.
    ''' </summary>
    Public Function contar(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim sqlX As SqlCommand
        sqlX = New SqlCommand("", conn)
        Dim results As Integer = 0

        sqlX.CommandText = "Select count(*) from tb_cadastro_financeiro_seq where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida= " & cddivida & " and cdsubdivida = " & cdsubdivida

        sqlX.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        results = sqlX.ExecuteScalar()
        conn.Close()
        Return results
    End Function
    ''' <summary>
    ''' Returns the lowest tributo among an installment's breakdown rows. atualiza calls it only
    ''' after contar has found rows, so the MIN is never NULL on that path.
    ''' </summary>
    Public Function buscatributo(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim sqlX As SqlCommand
        sqlX = New SqlCommand("", conn)
        Dim results As Integer = 0


        sqlX.CommandText = "Select min(tributo) from tb_cadastro_financeiro_seq where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida= " & cddivida & " and cdsubdivida = " & cdsubdivida

        sqlX.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        results = sqlX.ExecuteScalar()
        conn.Close()
        Return results
    End Function
    ''' <summary>
    ''' Adds a signed amount to the valor of the breakdown rows matching the installment key and
    ''' tributo; a negative difference lowers it. Only the amount is passed as a parameter, and the
    ''' key values are written into the SQL text.
    ''' </summary>
    Public Function atualizavalor(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal)
        Dim sqlX As SqlCommand
        sqlX = New SqlCommand("", conn)

        ' If two breakdown rows share the same lowest tributo, both receive the full difference.
        sqlX.CommandText = "update tb_cadastro_financeiro_seq set valor = valor + @valor where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida= " & cddivida & " and cdsubdivida = " & cdsubdivida & " and tributo = " & tributo
        sqlX.Parameters.Add("valor", SqlDbType.Decimal).Value = valor
        sqlX.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        tributo = sqlX.ExecuteScalar()
        conn.Close()
        Return tributo
    End Function
    ''' <summary>
    ''' Paid version of atualizavalor. It adds the same amount to valor and to valor_pago, so a paid
    ''' row stays fully paid after the correction. When valor_pago is null, SQL makes the new
    ''' valor_pago null too.
    ''' </summary>
    Public Function atualizavalorPago(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal)
        Dim sqlX As SqlCommand
        sqlX = New SqlCommand("", conn)

        ' Both column updates use the one @valor parameter, so they always move by the same
        ' amount.
        sqlX.CommandText = "update tb_cadastro_financeiro_seq set valor = valor + @valor,valor_pago = valor_pago + @valor where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida= " & cddivida & " and cdsubdivida = " & cdsubdivida & " and tributo = " & tributo
        sqlX.Parameters.Add("valor", SqlDbType.Decimal).Value = valor
        sqlX.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        tributo = sqlX.ExecuteScalar()
        conn.Close()
        Return tributo
    End Function
    ''' <summary>
    ''' Variant of Gerar_Inconsistencia1 that compares the installment's valor_pago with the
    ''' received amount rebuilt by SomaValorSeqPagoPago, rather than with the breakdown valor. It
    ''' shares the same optional reversal and the same temp-table output.
    ''' </summary>
    Public Sub Gerar_Inconsistencia1Pago(ByVal sistema As String, ByVal divida As Boolean, ByVal wPagto As Boolean, ByVal wpagamento As Date)
        Dim SelectSql As String = ""
        Dim dsPesquisa As New DataSet
        Dim somaFinanceiro As Decimal = 0
        Dim Diferenca As Decimal = 0
        Delete_Temp(WkCodUsuario)
        If sistema <> Nothing Then
            SelectSql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,pagamento from tb_cadastro_financeiro where sistema=@sistema"

            If divida = True Then
                SelectSql = SelectSql & " and not data_inscricao_divida is null"
            End If
            If wPagto = True Then
                SelectSql = SelectSql & " and pagamento = @pagamento"
            End If
        Else
            SelectSql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,pagamento from tb_cadastro_financeiro"
            If divida = True Then
                SelectSql = SelectSql & " where not data_inscricao_divida is null"
                If wPagto = True Then
                    SelectSql = SelectSql & " and pagamento = @pagamento"
                End If
            Else
                If wPagto = True Then
                    SelectSql = SelectSql & " where pagamento = @pagamento"
                End If

            End If
        End If
        SelectSql = SelectSql & If(SelectSql.Contains(" where "), " and", " where") & " valor_pago>0"
        Dim dr As SqlDataAdapter = New SqlDataAdapter(SelectSql, conn)
        If sistema <> Nothing Then
            dr.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        If wPagto = True Then
            dr.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = wpagamento
        End If
        dr.Fill(dsPesquisa)
        For Each myrow As DataRow In dsPesquisa.Tables(0).Rows
            somaFinanceiro = 0
            Diferenca = 0
            ' Discounts and charges are included here, so an installment paid 101 on a 100 valor
            ' matches when its breakdown sums to 101, counting fees and discounts. Without wPagto
            ' the breakdown is read on the installment's own pagamento.
            Try
                somaFinanceiro = SomaValorSeqPagoPago(If(wPagto OrElse IsDBNull(myrow("pagamento")), wpagamento, myrow("pagamento")), myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"))
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try

            ' The check is an exact decimal comparison, so a rounding difference of 0.01 is enough
            ' to count as a mismatch.
            If somaFinanceiro <> myrow("valor_pago") Then

                ' This reads the checkbox state at every row, so unticking it while DoEvents runs
                ' stops reversals for the rows that follow.
                If FrmInconsistenciaValor.chestorna.Checked = True Then
                    EstornaFinan(myrow("contribuinte"), myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"))
                End If
                Diferenca = myrow("valor_pago") - somaFinanceiro
                Gravar_Temp(myrow("contribuinte"), myrow("sistema"), myrow("seqsistema"), myrow("ano"), myrow("mes"), myrow("parcela"), myrow("cddivida"), myrow("cdsubdivida"), Diferenca)
            End If
            My.Application.DoEvents()
        Next
        MsgBox("Inconsistência Gerada com Sucesso!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Returns the lowest tributo used by any breakdown row of the given system and year, whatever
    ''' the installment. If no such row exists, the MIN is NULL.
    ''' </summary>
    Public Function buscatrib(ByVal sistema As Integer, ByVal ano As Integer)
        Dim sqlX As SqlCommand
        sqlX = New SqlCommand("", conn)
        Dim results As Integer = 0

        ' Only sistema and ano filter this query, so one year's tributo is shared by every
        ' installment of that system.
        sqlX.CommandText = "Select min(tributo) from tb_cadastro_financeiro_seq where sistema = " & sistema & " and ano = " & ano


        sqlX.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        results = sqlX.ExecuteScalar()
        conn.Close()
        Return results
    End Function

End Class
