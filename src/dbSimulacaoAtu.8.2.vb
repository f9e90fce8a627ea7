' Computes discounts and corrected totals for the debt rows selected in the FrmSimulacaoAtu grid,
' and stages simulation data in temporary SQL Server tables tagged with the current user and a
' random key. GerarSimulacao clears the user's staged rows, writes one tb_tmp_simulacao_parc row
' per selected grid row and returns the key. SimularParametros then calls
' CalculaParametrosSimulacao once per installment count allowed by the year's parameter row.
' GerarDescontoSimulacao applies percentage discounts in the grid, refreshes the form totals and
' saves a summary row under that key, while GerarDescontoAlteracao fits the discounts to a target
' total without writing to the database. Every database call shares conn, opening it when closed
' and closing it after each statement.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors

Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Rates are percentages, so 10 means ten percent. The chave and parcela values are passed
    ''' through only to the summary insert at the end. wCorre, wMulta, wJuros and the _parcto
    ''' amounts are declared once outside the loop. Each is either assigned on every counted row or
    ''' never assigned, because the rate that controls it is the same for every row.
    ''' </summary>
    Public Sub GerarDescontoSimulacao(DescCorrecao As Decimal, DescMulta As Decimal, DescJuros As Decimal,
                                      corrente As String, parcelamento As String, chave As String, parcela As Integer, lei As String)
        Dim dr As DataGridViewRow
        Dim wCorre As Decimal = 0
        Dim wMulta As Decimal = 0
        Dim wJuros As Decimal = 0
        Dim wtotal As Decimal = 0
        Dim wcorre_parcto As Decimal = 0
        Dim wmulta_parcto As Decimal = 0
        Dim wjuros_parcto As Decimal = 0
        Dim wdespesa_parcto As Decimal = 0
        Dim wTotal_desconto As Decimal = 0

        For Each dr In FrmSimulacaoAtu.GridItens.Rows
            ' A row counts only if it is selected and either has a non-empty divida or the caller
            ' passes corrente "S". Rows that do not count keep their existing desconto and
            ' corrigido cells and add nothing to the total.
            If dr.Cells("seleciona").Value = True Then
                If dr.Cells("divida").Value <> "" Or (corrente = "S") Then
                    If DescCorrecao > 0 Then
                        ' Each part is rounded to cents separately. For example, correcao 200.00
                        ' at DescCorrecao 10 gives 20.00.
                        wCorre = Math.Round(CType(dr.Cells("correcao").Value, Decimal) * DescCorrecao / 100, 2)
                    End If
                    If DescMulta > 0 Then
                        wMulta = Math.Round(CType(dr.Cells("multa").Value, Decimal) * DescMulta / 100, 2)
                    End If
                    If DescJuros > 0 Then
                        wJuros = Math.Round(CType(dr.Cells("juros").Value, Decimal) * DescJuros / 100, 2)
                    End If
                    ' Stores the three rates in the class-level wDesc_*Parcto values for
                    ' installment mode. They are written again on every counted row, but the
                    ' values do not change between rows.
                    If parcelamento = "S" Then
                        wDesc_CorreParcto = DescCorrecao
                        wDesc_MultaParcto = DescMulta
                        wDesc_JurosParcto = DescJuros
                    End If
                    ' For a row with a positive cddivida in installment mode, the rates are also
                    ' applied to the *_origem amounts. When a rate is positive, the nova_*_parcto
                    ' cell receives the discount amount.
                    If CType(dr.Cells("cddivida").Value, Integer) > 0 And parcelamento = "S" Then
                        If DescCorrecao > 0 Then
                            wcorre_parcto = Math.Round(CType(dr.Cells("correcao_origem").Value, Decimal) * DescCorrecao / 100, 2)
                            dr.Cells("nova_corre_parcto").Value = wcorre_parcto
                        Else
                            ' When the rate is zero, the cell receives the full origem amount, and
                            ' wcorre_parcto stays 0, so nothing is added to the discount.
                            dr.Cells("nova_corre_parcto").Value = CType(dr.Cells("correcao_origem").Value, Decimal)
                        End If

                        If DescMulta > 0 Then
                            wmulta_parcto = Math.Round(CType(dr.Cells("multa_origem").Value, Decimal) * DescMulta / 100, 2)
                            dr.Cells("nova_multa_parcto").Value = wmulta_parcto
                        Else
                            dr.Cells("nova_multa_parcto").Value = CType(dr.Cells("multa_origem").Value, Decimal)
                        End If

                        If DescJuros > 0 Then
                            wjuros_parcto = Math.Round(CType(dr.Cells("juros_origem").Value, Decimal) * DescJuros / 100, 2)
                            dr.Cells("nova_juros_parcto").Value = wjuros_parcto
                        Else
                            dr.Cells("nova_juros_parcto").Value = CType(dr.Cells("juros_origem").Value, Decimal)
                        End If
                    Else
                        ' Rows without a debt code, or calls outside installment mode, add no
                        ' origem-based discount. wdespesa_parcto is reset here but is never added
                        ' to any sum.
                        wcorre_parcto = 0
                        wmulta_parcto = 0
                        wjuros_parcto = 0
                        wdespesa_parcto = 0

                    End If
                    ' The row discount adds the current-value parts and the origem-based parts.
                    ' Example: correcao 200, correcao_origem 150 at 10% gives 20 + 15 = 35, before
                    ' any multa or juros parts.
                    dr.Cells("desconto").Value = wMulta + wJuros + wCorre + wcorre_parcto + wmulta_parcto + wjuros_parcto
                    wtotal = wMulta + wJuros + wCorre + wmulta_parcto + wjuros_parcto + wcorre_parcto
                    wTotal_desconto = wTotal_desconto + wtotal
                    ' The row's corrected value leaves out honorario. Honorario is added only to
                    ' the form-level total below.
                    dr.Cells("corrigido").Value = CType(dr.Cells("valor").Value, Decimal) + CType(dr.Cells("correcao").Value, Decimal) + CType(dr.Cells("multa").Value, Decimal) + CType(dr.Cells("juros").Value, Decimal) - CType(dr.Cells("desconto").Value, Decimal)
                End If
            End If
        Next

        ' The form discount is the sum over counted rows only. The form's valor, correcao, multa,
        ' juros and honorario text boxes must already hold numeric text, or the conversions below
        ' throw.
        FrmSimulacaoAtu.TxtVlDesc.Text = wTotal_desconto
        ' The corrected total is the sum of the five amount boxes minus the discount. For example,
        ' 1000 + 200 + 20 + 33.33 + 0 − 35 gives 1218.33.
        FrmSimulacaoAtu.TxtValorCorrigido.Text = CType(FrmSimulacaoAtu.TxtValor.Text, Decimal) + CType(FrmSimulacaoAtu.TxtCorrecao.Text, Decimal) + CType(FrmSimulacaoAtu.TxtMulta.Text, Decimal) + CType(FrmSimulacaoAtu.TxtJuros.Text, Decimal) + CType(FrmSimulacaoAtu.TxtHonorario.Text, Decimal) - CType(FrmSimulacaoAtu.TxtVlDesc.Text, Decimal)

        ' Saves one summary row under chave: parcela goes in as parcela_limite, honorario as
        ' outros, and the three rates are stored as given. DescValor does not exist in this
        ' method, so no principal discount is recorded.
        GravarTmpSimulacaoDet(chave, parcela, lei, CType(FrmSimulacaoAtu.TxtValor.Text, Decimal), CType(FrmSimulacaoAtu.TxtCorrecao.Text, Decimal), CType(FrmSimulacaoAtu.TxtMulta.Text, Decimal), CType(FrmSimulacaoAtu.TxtJuros.Text, Decimal), CType(FrmSimulacaoAtu.TxtHonorario.Text, Decimal), CType(FrmSimulacaoAtu.TxtVlDesc.Text, Decimal), CType(FrmSimulacaoAtu.TxtValorCorrigido.Text, Decimal), DescCorrecao, DescMulta, DescJuros)
    End Sub

    ''' <summary>
    ''' Unlike GerarDescontoSimulacao, this method also discounts the principal (DescValor). It has
    ''' no positive-rate guards, so a zero rate simply contributes 0.00. Nothing is written to the
    ''' database.
    ''' </summary>
    Public Sub GerarDescontoAlteracao(valor_do_desconto As Decimal, DescValor As Decimal, DescCorrecao As Decimal, DescMulta As Decimal, DescJuros As Decimal,
                                      corrente As String, parcelamento As String)
        Dim dr As DataGridViewRow
        Dim wValor As Decimal = 0
        Dim wCorre As Decimal = 0
        Dim wMulta As Decimal = 0
        Dim wJuros As Decimal = 0
        Dim wtotal As Decimal = 0
        Dim wTotal_desconto As Decimal = 0

        For Each dr In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                If dr.Cells("divida").Value <> "" Or (corrente = "S") Then
                    ' The per-part rounding to cents is what the correction below compensates for.
                    ' Math.Round on Decimal rounds midpoints to even, so juros 33.33 at 50% gives
                    ' 16.665, which becomes 16.66.
                    wValor = Math.Round(CType(dr.Cells("valor").Value, Decimal) * DescValor / 100, 2)
                    wCorre = Math.Round(CType(dr.Cells("correcao").Value, Decimal) * DescCorrecao / 100, 2)
                    wMulta = Math.Round(CType(dr.Cells("multa").Value, Decimal) * DescMulta / 100, 2)
                    wJuros = Math.Round(CType(dr.Cells("juros").Value, Decimal) * DescJuros / 100, 2)

                    ' The discount is recomputed from scratch on every counted row, replacing any
                    ' earlier value in the cell.
                    dr.Cells("desconto").Value = wValor + wMulta + wJuros + wCorre
                    wtotal = wValor + wMulta + wJuros + wCorre
                    wTotal_desconto = wTotal_desconto + wtotal
                    ' As in GerarDescontoSimulacao, the row's corrected value excludes honorario.
                    dr.Cells("corrigido").Value = CType(dr.Cells("valor").Value, Decimal) + CType(dr.Cells("correcao").Value, Decimal) + CType(dr.Cells("multa").Value, Decimal) + CType(dr.Cells("juros").Value, Decimal) - CType(dr.Cells("desconto").Value, Decimal)
                End If
            End If
        Next
        ' Per-row rounding can make the summed discount differ from the requested total. dp is the
        ' difference (computed 150.03, target 150.00 gives dp 0.03). It goes whole onto the first
        ' selected row that counts and whose discount is at least dp, and no other row changes. If
        ' dp is negative, the first such row takes it and its discount grows. If no row qualifies, the total
        ' stays as computed.
        If valor_do_desconto <> wTotal_desconto Then
            Dim dp As Decimal
            dp = wTotal_desconto - valor_do_desconto
            For Each dr In FrmSimulacaoAtu.GridItens.Rows
                If dr.Cells("seleciona").Value = True Then
                    If (dr.Cells("divida").Value <> "" Or (corrente = "S")) AndAlso CType(dr.Cells("desconto").Value, Decimal) >= dp Then
                        dr.Cells("desconto").Value = CType(dr.Cells("desconto").Value, Decimal) - dp
                        dr.Cells("corrigido").Value = CType(dr.Cells("valor").Value, Decimal) + CType(dr.Cells("correcao").Value, Decimal) + CType(dr.Cells("multa").Value, Decimal) + CType(dr.Cells("juros").Value, Decimal) - CType(dr.Cells("desconto").Value, Decimal)
                        wTotal_desconto = wTotal_desconto - dp
                        Exit For
                    End If
                End If
            Next
        End If
        ' The form discount is the adjusted sum when a qualifying row absorbed the difference, and
        ' the unadjusted sum otherwise.
        FrmSimulacaoAtu.TxtVlDesc.Text = wTotal_desconto
        ' Same form-level formula as in GerarDescontoSimulacao, with honorario added back before
        ' the discount is subtracted.
        FrmSimulacaoAtu.TxtValorCorrigido.Text = CType(FrmSimulacaoAtu.TxtValor.Text, Decimal) + CType(FrmSimulacaoAtu.TxtCorrecao.Text, Decimal) + CType(FrmSimulacaoAtu.TxtMulta.Text, Decimal) + CType(FrmSimulacaoAtu.TxtJuros.Text, Decimal) + CType(FrmSimulacaoAtu.TxtHonorario.Text, Decimal) - CType(FrmSimulacaoAtu.TxtVlDesc.Text, Decimal)
    End Sub

    ''' <summary>
    ''' Returns the staging key as text, or an empty string when any step throws. Callers can treat
    ''' an empty result as failure. The sistema argument is not used; each row's own sistema cell is
    ''' used instead.
    ''' </summary>
    Public Function GerarSimulacao(ByVal data_parcelamento As Date, ByVal vencimento As Date, ByVal contribuinte As Double, ByVal sistema As String, parametros_par As String) As Object
        Try
            ' Shows a wait form while rows are written. Both the success path and the error path
            ' close it before returning.
            SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
            Application.DoEvents()

            Dim rd As New Random
            ' The key is a random integer from 0 to 99998, converted to text. It is only a tag for
            ' this run; the user's older rows are deleted first, so earlier keys do not linger.
            Dim chave As String = rd.Next(99999)
            Dim localizacao As String = ""

            ' Removes all of this user's rows from both staging tables, the summary table
            ' included, before new detail rows are written.
            DeletarTmpSimulacao()
            Dim dr As DataGridViewRow
            For Each dr In FrmSimulacaoAtu.GridItens.Rows
                If dr.Cells("seleciona").Value = True Then
                    ' Looks up a location text for each selected row from the contributor, its
                    ' sistema and its cadastro, and stores it with that row.
                    localizacao = endereco_parcelado(contribuinte, dr.Cells("sistema").Value, dr.Cells("cadastro").Value)
                    ' Writes one staging row per selected grid row; honorario goes into outros.
                    ' The corrected value passed here is the row's valor, correcao, multa, juros
                    ' and honorario summed, with no discount applied.
                    GravarTmpSimulacao(chave, data_parcelamento, vencimento, contribuinte, dr.Cells("sistema").Value,
                                      CType(dr.Cells("cadastro").Value, Double), dr.Cells("ano").Value, dr.Cells("mes").Value, dr.Cells("parcela").Value,
                                      dr.Cells("cddivida").Value, dr.Cells("cdsubdivida").Value, dr.Cells("valor").Value, dr.Cells("correcao").Value, dr.Cells("multa").Value,
                                          dr.Cells("juros").Value, dr.Cells("honorario").Value, dr.Cells("valor").Value + dr.Cells("correcao").Value + dr.Cells("multa").Value + dr.Cells("juros").Value + dr.Cells("honorario").Value, localizacao)
                End If
            Next
            SplashScreenManager.CloseForm(False, True)

            Return chave
        Catch ex As Exception
            SplashScreenManager.CloseForm(False, True)
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads at most one parameter row, for exercise WkExercicio and with data_limite on or after
    ''' the due date, choosing the one with the largest max_parcela. If no row matches, no
    ''' simulation is run.
    ''' </summary>
    Public Sub SimularParametros(ByVal vencimento As Date, sistema As String, chave As String)
        'rotina para calcular os valores e gerar ao final uma matriz de parametros para serem utilizados em um parcelamento
        Dim ds As New DataSet
        Dim parcela_limite As Integer = 0
        Dim da2 As New SqlDataAdapter("SELECT top 1 * from tb_parcelamento_parametros where exercicio=@exercicio and data_limite >= @vencimento order by max_parcela desc", conn)
        da2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        da2.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        da2.Fill(ds)

        Dim row2 As DataRow
        For Each row2 In ds.Tables(0).Rows
            ' max_parcela is converted through its text form to an Integer.
            parcela_limite = row2("max_parcela").ToString
            ' Runs the calculation for every installment count from the limit down to 1. A limit
            ' of 12 gives 12 calls, in the order 12, 11, …, 1. A limit of 0 or less gives no
            ' calls.
            For i As Integer = parcela_limite To 1 Step -1
                CalculaParametrosSimulacao(i, vencimento, sistema, chave)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Inserts one staging detail row, leaving conn closed when it finishes. Contributor and
    ''' seqsistema arrive as Double and are sent as BigInt parameters.
    ''' </summary>
    Sub GravarTmpSimulacao(chave As String, data_parcelamento As Date, vencimento As Date, contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer,
                           parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, correcao As Decimal, multa As Decimal,
                           juros As Decimal, outros As Decimal, valor_corrigido As Decimal, localizacao As String)
        Dim comm As SqlCommand = New SqlCommand("", conn)
        comm.CommandText = "insert into tb_tmp_simulacao_parc(chave,data_parcelamento,vencimento,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,correcao,multa,juros,outros,valor_corrigido,usuario,data_geracao,localizacao) values (@chave,@data_parcelamento,@vencimento,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@correcao,@multa,@juros,@outros,@valor_corrigido,@usuario,@data_geracao,@localizacao)"
        comm.Parameters.Add("@chave", SqlDbType.VarChar, 10).Value = chave
        comm.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
        comm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        comm.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        comm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        comm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        comm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        comm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        comm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        comm.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
        comm.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        comm.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        comm.Parameters.Add("@outros", SqlDbType.Decimal).Value = outros
        comm.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
        ' Every staged row carries the current user code. DeletarTmpSimulacao relies on this field
        ' to clear a user's rows.
        comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comm.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
        comm.Parameters.Add("@localizacao", SqlDbType.VarChar, 255).Value = localizacao
        ' Opens conn only if it is closed, so a connection that is already open is reused.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        ' The connection is closed after every insert, so a loop of inserts reopens it each time.
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts one summary row per call, tagged with chave and the current user. Nothing here
    ''' removes earlier summary rows for the same key.
    ''' </summary>
    Sub GravarTmpSimulacaoDet(chave As String, parcela_limite As Integer, lei As String, valor As Decimal, correcao As Decimal, multa As Decimal,
                           juros As Decimal, outros As Decimal, desconto As Decimal, valor_corrigido As Decimal, desconto_correcao As Decimal, desconto_multa As Decimal, desconto_juros As Decimal)
        Dim comm As SqlCommand = New SqlCommand("", conn)
        ' Unlike tb_tmp_simulacao_parc, this insert stores no generation date and no location.
        comm.CommandText = "insert into tb_tmp_simulacao_parc_det(chave,parcela_limite,lei,valor,correcao,multa,juros,outros,desconto,valor_corrigido,usuario,desconto_correcao,desconto_multa,desconto_juros) values (@chave,@parcela_limite,@lei,@valor,@correcao,@multa,@juros,@outros,@desconto,@valor_corrigido,@usuario,@desconto_correcao,@desconto_multa,@desconto_juros)"
        comm.Parameters.Add("@chave", SqlDbType.VarChar, 10).Value = chave
        comm.Parameters.Add("@parcela_limite", SqlDbType.Int).Value = parcela_limite
        comm.Parameters.Add("@lei", SqlDbType.VarChar, 50).Value = lei
        comm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        comm.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
        comm.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        comm.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        comm.Parameters.Add("@outros", SqlDbType.Decimal).Value = outros
        comm.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
        comm.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
        comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comm.Parameters.Add("@desconto_correcao", SqlDbType.Decimal).Value = desconto_correcao
        comm.Parameters.Add("@desconto_multa", SqlDbType.Decimal).Value = desconto_multa
        comm.Parameters.Add("@desconto_juros", SqlDbType.Decimal).Value = desconto_juros
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears both staging tables for the current user, whatever key the rows were saved under.
    ''' Rows belonging to other users are left untouched.
    ''' </summary>
    Sub DeletarTmpSimulacao()
        Dim comm As SqlCommand = New SqlCommand("", conn)
        comm.CommandText = "delete from tb_tmp_simulacao_parc where usuario=@usuario"
        comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()

        ' The same command object is reused, so the old parameter is cleared before @usuario is
        ' added again; adding it twice to one collection would fail.
        comm.Parameters.Clear()
        comm.CommandText = "delete from tb_tmp_simulacao_parc_det where usuario=@usuario"
        comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()

        comm = Nothing
    End Sub

End Class
