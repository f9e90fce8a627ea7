' Calculates discounts and instalment simulations for a debt-parcelling screen, reading and
' writing the grid and text boxes of FrmParcelamento directly. The three discount routines apply
' percentage rates to each selected grid row, write each row's discount and corrected amount back
' into that row, and then rebuild the form's discount and corrected totals from its text boxes.
' GerarDescontoSimulacao also saves those totals for a simulation key, and GerarDescontoAlteracao
' forces the summed discount to match a total typed by the user. GerarSimulacao creates a random
' key, stores every selected row through GravarTmpSimulacao, and hands the key to
' SimularParametros, which runs CalculaParametrosSimulacao once for each instalment count. All of
' these routines share the form, the conn connection and globals such as WkExercicio, wkCodUsuario
' and the wDesc_ rates.
Imports System.Data.SqlClient
Imports System.Data
Imports DevExpress.XtraSplashScreen
Partial Public Class dbParcelamento

    ''' <summary>
    ''' Each percentage is a plain percent of its component. For example, correcao 200.00 at
    ''' DescCorrecao 10 gives 20.00, and multa 55.55 at 15 gives 8.3325, which rounds to 8.33. The
    ''' rates stay the same for the whole call, so a zero rate leaves its running figure at 0 on
    ''' every row, and nothing carries over from earlier rows.
    ''' </summary>
    Public Sub GerarDesconto(DescCorrecao As Decimal, DescMulta As Decimal, DescJuros As Decimal, corrente As String, parcelamento As String)

        Dim total_corre, total_multa, total_juros, tot_desc_corre, tot_desc_multa, tot_desc_juros, tot_desc_corre_parcto, tot_desc_multa_parcto, tot_desc_juros_parcto, correcao, multa, juros, desconto As Decimal

        total_corre = 0
        total_multa = 0
        total_juros = 0
        tot_desc_corre = 0
        tot_desc_multa = 0
        tot_desc_juros = 0
        tot_desc_corre_parcto = 0
        tot_desc_multa_parcto = 0
        tot_desc_juros_parcto = 0
        desconto = 0
        ' A row counts only if it is ticked in "seleciona" and either its "divida" cell is
        ' non-empty or corrente is "S". Every other row keeps the discount and corrected values it
        ' already had.
        For Each tmp_dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If tmp_dr.Cells("seleciona").Value = True Then
                If ((tmp_dr.Cells("divida").Value <> "" Or corrente = "S")) Then
                    If DescCorrecao > 0 Then
                        tot_desc_corre = Math.Round((CDec(tmp_dr.Cells("correcao").Value) * DescCorrecao) / 100, 2)
                    End If
                    If DescMulta > 0 Then
                        tot_desc_multa = Math.Round((CDec(tmp_dr.Cells("multa").Value) * DescMulta) / 100, 2)
                    End If
                    If DescJuros > 0 Then
                        tot_desc_juros = Math.Round((CDec(tmp_dr.Cells("juros").Value) * DescJuros) / 100, 2)
                    End If

                    ' These globals only receive the rates when at least one row passes the
                    ' filters above. They are reassigned with the same values on each counted row.
                    If parcelamento = "S" Then
                        wDesc_CorreParcto = DescCorrecao
                        wDesc_MultaParcto = DescMulta
                        wDesc_JurosParcto = DescJuros
                    End If

                    ' Rows with cddivida above zero get a second discount when parcelamento is
                    ' "S". That discount is calculated on the *_origem columns. For each
                    ' component, nova_*_parcto receives the discount amount when the rate is
                    ' positive, and the untouched origin amount when it is not.
                    If CInt(tmp_dr.Cells("cddivida").Value) > 0 And parcelamento = "S" Then 'origem do débito parcelado
                        If DescCorrecao > 0 Then
                            tot_desc_corre_parcto = Math.Round((CDec(tmp_dr.Cells("correcao_origem").Value) * DescCorrecao) / 100, 2)
                            tmp_dr.Cells("nova_corre_parcto").Value = tot_desc_corre_parcto
                        Else
                            tmp_dr.Cells("nova_corre_parcto").Value = CDec(tmp_dr.Cells("correcao_origem").Value)
                        End If
                        If DescMulta > 0 Then
                            tot_desc_multa_parcto = Math.Round((CDec(tmp_dr.Cells("multa_origem").Value) * DescMulta) / 100, 2)
                            tmp_dr.Cells("nova_multa_parcto").Value = tot_desc_multa_parcto
                        Else
                            tmp_dr.Cells("nova_multa_parcto").Value = CDec(tmp_dr.Cells("multa_origem").Value)
                        End If
                        If DescJuros > 0 Then
                            tot_desc_juros_parcto = Math.Round((CDec(tmp_dr.Cells("juros_origem").Value) * DescJuros) / 100, 2)
                            tmp_dr.Cells("nova_juros_parcto").Value = tot_desc_juros_parcto
                        Else
                            tmp_dr.Cells("nova_juros_parcto").Value = CDec(tmp_dr.Cells("juros_origem").Value)
                        End If
                    Else
                        tot_desc_corre_parcto = 0
                        tot_desc_multa_parcto = 0
                        tot_desc_juros_parcto = 0
                        multa = 0
                    End If
                    ' The row discount adds the three base discounts and the three origin
                    ' discounts. For example, 20.00 + 8.33 + 0 with no origin part gives 28.33.
                    tmp_dr.Cells("desconto").Value = tot_desc_multa + tot_desc_juros + tot_desc_corre + tot_desc_corre_parcto + tot_desc_multa_parcto + tot_desc_juros_parcto
                    total_corre = tot_desc_multa + tot_desc_juros + tot_desc_corre + tot_desc_multa_parcto + tot_desc_juros_parcto + tot_desc_corre_parcto
                    desconto = desconto + CDec(total_corre)
                    ' The row's corrected value is valor + correcao + multa + juros minus the
                    ' discount. For example, 1000 + 200 + 55.55 + 0 − 28.33 = 1227.22. Honorario
                    ' is not part of the row figure.
                    tmp_dr.Cells("corrigido").Value = CDec(tmp_dr.Cells("valor").Value) + CDec(tmp_dr.Cells("correcao").Value) + CDec(tmp_dr.Cells("multa").Value) + CDec(tmp_dr.Cells("juros").Value) - CDec(tmp_dr.Cells("desconto").Value)

                End If
            End If
        Next

        ' The form totals are recalculated from the text boxes rather than from the grid.
        ' Honorario is included here, so TxtValor, TxtCorrecao, TxtMulta, TxtJuros and
        ' TxtHonorario must already hold numbers, or CDec throws.
        FrmParcelamento.TxtVlDesc.Text = desconto
        FrmParcelamento.TxtValorCorrigido.Text = (CDec(FrmParcelamento.TxtValor.Text) + CDec(FrmParcelamento.TxtCorrecao.Text) + CDec(FrmParcelamento.TxtMulta.Text) + CDec(FrmParcelamento.TxtJuros.Text) + CDec(FrmParcelamento.TxtHonorario.Text) - CDec(FrmParcelamento.TxtVlDesc.Text))

    End Sub

    ''' <summary>
    ''' The calculation is the same as in GerarDesconto. The extra parameters only matter at the
    ''' end, where the resulting form totals and the three rates are saved under chave, parcela and
    ''' lei.
    ''' </summary>
    Public Sub GerarDescontoSimulacao(DescCorrecao As Decimal, DescMulta As Decimal, DescJuros As Decimal, corrente As String, parcelamento As String, chave As String, parcela As Integer, lei As String)

        Dim total_corre, total_multa, total_juros, tot_desc_corre, tot_desc_multa, tot_desc_juros, tot_desc_corre_parcto, tot_desc_multa_parcto, tot_desc_juros_parcto, correcao, multa, juros, desconto As Decimal

        total_corre = 0
        total_multa = 0
        total_juros = 0
        tot_desc_corre = 0
        tot_desc_multa = 0
        tot_desc_juros = 0
        tot_desc_corre_parcto = 0
        tot_desc_multa_parcto = 0
        tot_desc_juros_parcto = 0
        desconto = 0

        For Each tmp_dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If tmp_dr.Cells("seleciona").Value = True Then
                If ((tmp_dr.Cells("divida").Value <> "" Or corrente = "S")) Then
                    If DescCorrecao > 0 Then
                        tot_desc_corre = Math.Round((CDec(tmp_dr.Cells("correcao").Value) * DescCorrecao) / 100, 2)
                    End If
                    If DescMulta > 0 Then
                        tot_desc_multa = Math.Round((CDec(tmp_dr.Cells("multa").Value) * DescMulta) / 100, 2)
                    End If
                    If DescJuros > 0 Then
                        tot_desc_juros = Math.Round((CDec(tmp_dr.Cells("juros").Value) * DescJuros) / 100, 2)
                    End If

                    If parcelamento = "S" Then
                        wDesc_CorreParcto = DescCorrecao
                        wDesc_MultaParcto = DescMulta
                        wDesc_JurosParcto = DescJuros
                    End If

                    If CInt(tmp_dr.Cells("cddivida").Value) > 0 And parcelamento = "S" Then 'origem do débito parcelado
                        If DescCorrecao > 0 Then
                            tot_desc_corre_parcto = Math.Round((CDec(tmp_dr.Cells("correcao_origem").Value) * DescCorrecao) / 100, 2)
                            tmp_dr.Cells("nova_corre_parcto").Value = tot_desc_corre_parcto
                        Else
                            tmp_dr.Cells("nova_corre_parcto").Value = CDec(tmp_dr.Cells("correcao_origem").Value)
                        End If
                        If DescMulta > 0 Then
                            tot_desc_multa_parcto = Math.Round((CDec(tmp_dr.Cells("multa_origem").Value) * DescMulta) / 100, 2)
                            tmp_dr.Cells("nova_multa_parcto").Value = tot_desc_multa_parcto
                        Else
                            tmp_dr.Cells("nova_multa_parcto").Value = CDec(tmp_dr.Cells("multa_origem").Value)
                        End If
                        If DescJuros > 0 Then
                            tot_desc_juros_parcto = Math.Round((CDec(tmp_dr.Cells("juros_origem").Value) * DescJuros) / 100, 2)
                            tmp_dr.Cells("nova_juros_parcto").Value = tot_desc_juros_parcto
                        Else
                            tmp_dr.Cells("nova_juros_parcto").Value = CDec(tmp_dr.Cells("juros_origem").Value)
                        End If
                    Else
                        tot_desc_corre_parcto = 0
                        tot_desc_multa_parcto = 0
                        tot_desc_juros_parcto = 0
                        multa = 0
                    End If
                    tmp_dr.Cells("desconto").Value = tot_desc_multa + tot_desc_juros + tot_desc_corre + tot_desc_corre_parcto + tot_desc_multa_parcto + tot_desc_juros_parcto
                    total_corre = tot_desc_multa + tot_desc_juros + tot_desc_corre + tot_desc_multa_parcto + tot_desc_juros_parcto + tot_desc_corre_parcto
                    desconto = desconto + CDec(total_corre)
                    tmp_dr.Cells("corrigido").Value = CDec(tmp_dr.Cells("valor").Value) + CDec(tmp_dr.Cells("correcao").Value) + CDec(tmp_dr.Cells("multa").Value) + CDec(tmp_dr.Cells("juros").Value) - CDec(tmp_dr.Cells("desconto").Value)

                End If
            End If
        Next

        FrmParcelamento.TxtVlDesc.Text = desconto
        FrmParcelamento.TxtValorCorrigido.Text = (CDec(FrmParcelamento.TxtValor.Text) + CDec(FrmParcelamento.TxtCorrecao.Text) + CDec(FrmParcelamento.TxtMulta.Text) + CDec(FrmParcelamento.TxtJuros.Text) + CDec(FrmParcelamento.TxtHonorario.Text) - CDec(FrmParcelamento.TxtVlDesc.Text))
        ' This line reads the totals back from the text boxes that were just filled, so the saved
        ' detail matches what the user sees, including honorario and the recalculated discount.
        GravarTmpSimulacaoDet(chave, parcela, lei, CDec(FrmParcelamento.TxtValor.Text), CDec(FrmParcelamento.TxtCorrecao.Text), CDec(FrmParcelamento.TxtMulta.Text), CDec(FrmParcelamento.TxtJuros.Text), CDec(FrmParcelamento.TxtHonorario.Text), CDec(FrmParcelamento.TxtVlDesc.Text), CDec(FrmParcelamento.TxtValorCorrigido.Text), DescCorrecao, DescMulta, DescJuros)

    End Sub
    ''' <summary>
    ''' Unlike GerarDesconto, every counted row gets all four rates, including DescValor on the
    ''' principal, with no zero-rate check and no origin discount. valor_do_desconto is the total
    ''' discount the user expects. The second loop reconciles any rounding difference against it.
    ''' </summary>
    Public Sub GerarDescontoAlteracao(valor_do_desconto As Decimal, DescValor As Decimal, DescCorrecao As Decimal, DescMulta As Decimal, DescJuros As Decimal, corrente As String, parcelamento As String)

        Dim total_valor, total_corre, total_multa, total_juros, tot_desc_valor, tot_desc_corre, tot_desc_multa, tot_desc_juros, tot_desc_corre_parcto, tot_desc_multa_parcto, tot_desc_juros_parcto, valor, correcao, multa, juros, desconto As Decimal

        total_valor = 0
        total_corre = 0
        total_multa = 0
        total_juros = 0
        tot_desc_valor = 0
        tot_desc_corre = 0
        tot_desc_multa = 0
        tot_desc_juros = 0
        tot_desc_corre_parcto = 0
        tot_desc_multa_parcto = 0
        tot_desc_juros_parcto = 0
        desconto = 0

        For Each tmp_dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If tmp_dr.Cells("seleciona").Value = True Then
                If ((tmp_dr.Cells("divida").Value <> "" Or corrente = "S")) Then
                    ' Each component is rounded to cents separately. Because of this, the row sum
                    ' can drift from valor_do_desconto by a few cents, and that drift is what the
                    ' adjustment below handles.
                    tot_desc_valor = Math.Round((CDec(tmp_dr.Cells("valor").Value) * DescValor) / 100, 2)
                    tot_desc_corre = Math.Round((CDec(tmp_dr.Cells("correcao").Value) * DescCorrecao) / 100, 2)
                    tot_desc_multa = Math.Round((CDec(tmp_dr.Cells("multa").Value) * DescMulta) / 100, 2)
                    tot_desc_juros = Math.Round((CDec(tmp_dr.Cells("juros").Value) * DescJuros) / 100, 2)
                    tmp_dr.Cells("desconto").Value = tot_desc_valor + tot_desc_multa + tot_desc_juros + tot_desc_corre
                    total_corre = tot_desc_valor + tot_desc_multa + tot_desc_juros + tot_desc_corre
                    ' The running total builds the figure that is compared against
                    ' valor_do_desconto.
                    desconto = desconto + total_corre
                    tmp_dr.Cells("corrigido").Value = CDec(tmp_dr.Cells("valor").Value) + CDec(tmp_dr.Cells("correcao").Value) + CDec(tmp_dr.Cells("multa").Value) + CDec(tmp_dr.Cells("juros").Value) - CDec(tmp_dr.Cells("desconto").Value)
                End If
            End If
        Next

        'verifica se tem diferença entre o desconto concedido no total informado pelo usuário e o calculado por parcela
        'o valor ajustado está sendo descontado sobre o primeiro débito
        If valor_do_desconto <> desconto Then
            ' Spreads the rounding gap between the total the user typed and the sum of per-row
            ' discounts. Example: typed 100.00, rows sum to 100.02, so dif = 0.02 is taken off the
            ' first counted selected row whose discount is at least 0.02, and the total becomes
            ' 100.00. When dif is negative, the first counted selected row always qualifies and the
            ' gap is added to it instead. Only one row is ever adjusted.
            Dim dif As Decimal = desconto - valor_do_desconto
            ' The filters match the first loop, so only rows that received a discount can absorb
            ' the difference. If no counted row has a discount of at least dif, nothing changes,
            ' and the total shown keeps the difference.
            For Each tmp_dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If tmp_dr.Cells("seleciona").Value = True AndAlso (tmp_dr.Cells("divida").Value <> "" Or corrente = "S") Then
                    If Not CDec(tmp_dr.Cells("desconto").Value) < dif Then
                        tmp_dr.Cells("desconto").Value = CDec(tmp_dr.Cells("desconto").Value) - dif
                        ' The corrected value is recalculated straight away so that the row stays
                        ' consistent with its reduced or increased discount.
                        tmp_dr.Cells("corrigido").Value = CDec(tmp_dr.Cells("valor").Value) + CDec(tmp_dr.Cells("correcao").Value) + CDec(tmp_dr.Cells("multa").Value) + CDec(tmp_dr.Cells("juros").Value) - CDec(tmp_dr.Cells("desconto").Value)
                        ' Adjusting the running total by the same dif keeps TxtVlDesc equal to the
                        ' sum of the row discounts after the change.
                        desconto = desconto - dif
                        Exit For
                    End If
                End If
            Next
        End If


        FrmParcelamento.TxtVlDesc.Text = desconto
        FrmParcelamento.TxtValorCorrigido.Text = (CDec(FrmParcelamento.TxtValor.Text) + CDec(FrmParcelamento.TxtCorrecao.Text) + CDec(FrmParcelamento.TxtMulta.Text) + CDec(FrmParcelamento.TxtJuros.Text) + CDec(FrmParcelamento.TxtHonorario.Text) - CDec(FrmParcelamento.TxtVlDesc.Text))

    End Sub

    ''' <summary>
    ''' The function has no declared return type, so it returns an Object. That is the random key as
    ''' a string on success, or an empty string when the parameter flag is not "S" or when any step
    ''' throws.
    ''' </summary>
    Public Function GerarSimulacao(data_parcelamento As Date, vencimento As Date, contribuinte As Double, sistema As String, parametros_par As String)

        Try

            ' parametros_par must be "S" for a simulation to run. Any other value shows a message
            ' and returns an empty string without touching the temporary table.
            If parametros_par = "S" Then
                ' The wait form is shown before the slow inserts and calculations, and DoEvents
                ' lets it paint. Both the success path and the error path close it.
                SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
                Application.DoEvents()
                Dim rd As New Random
                ' rd.Next(99999) gives a value from 0 to 99998. Converted to text, it fits the
                ' VarChar(10) chave column, and it tags every row stored for this run.
                Dim r As String = rd.Next(99999)

                Dim cadastro_sistema As String = ""

                'deleta simulações já existentes
                DeletarTmpSimulacao()

                For Each tmp_dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
                    If tmp_dr.Cells("seleciona").Value = True Then
                        ' The location text is looked up per row from the contributor, system and
                        ' registration cells, and stored with the row as localizacao.
                        cadastro_sistema = endereco_parcelado(contribuinte, tmp_dr.Cells("sistema").Value, tmp_dr.Cells("cadastro").Value)
                        ' The stored valor_corrigido is the sum of the five components without any
                        ' discount. The discount is applied later by the parameter calculation.
                        GravarTmpSimulacao(r, data_parcelamento, vencimento, contribuinte, CInt(tmp_dr.Cells("sistema").Value), CDbl(tmp_dr.Cells("cadastro").Value), CInt(tmp_dr.Cells("ano").Value), CInt(tmp_dr.Cells("mes").Value), CInt(tmp_dr.Cells("parcela").Value), CInt(tmp_dr.Cells("cddivida").Value), CInt(tmp_dr.Cells("cdsubdivida").Value), CDec(tmp_dr.Cells("valor").Value), CDec(tmp_dr.Cells("correcao").Value), CDec(tmp_dr.Cells("multa").Value), CDec(tmp_dr.Cells("juros").Value), CDec(tmp_dr.Cells("honorario").Value), CDec(tmp_dr.Cells("valor").Value + tmp_dr.Cells("correcao").Value + tmp_dr.Cells("multa").Value + tmp_dr.Cells("juros").Value + tmp_dr.Cells("honorario").Value), cadastro_sistema)
                    End If
                Next

                Dim pessoa As String = ""
                ' The person type selects which parameter row SimularParametros may use. Generic
                ' rows are also accepted.
                pessoa = BuscaTipoPessoa(contribuinte)

                'pega os parâmetros de data e parcela e calcula listando na grade

                SimularParametros(vencimento, sistema, r, pessoa)

                SplashScreenManager.CloseForm(False, True)

                ' Resetting the instalment count to 1 happens only on success, after all simulated
                ' options have been calculated.
                FrmParcelamento.TxtQtdParcela.Value = 1
                Return r
            Else
                MsgBox("Parâmetros de desconto não cadastrado!")
                Return ""
            End If

        Catch ex As Exception
            ' The splash is closed here too, so an error never leaves the wait form on screen. The
            ' message is shown and an empty key is returned.
            SplashScreenManager.CloseForm(False, True)
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The query takes a single parameter row. That row must be for the current exercise
    ''' (WkExercicio), not deleted, still valid on the due date (data_limite on or after
    ''' vencimento), and either for this person type or generic. Ordering by parcela_final
    ''' descending picks the widest instalment range. If no row matches, no option is calculated.
    ''' </summary>
    Public Sub SimularParametros(vencimento As Date, sistema As String, chave As String, pessoa As String)

        Dim ds As New DataSet
        Dim parcela_final As Integer = 0

        Dim da_parcela As New SqlDataAdapter("SELECT top 1 * from tb_parcelamento_parametros where data_exclusao is null and exercicio=@exercicio and data_limite >= @vencimento and (pessoa = @pessoa or pessoa is null or pessoa='T' or pessoa = '') order by parcela_final desc", conn)
        da_parcela.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        da_parcela.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        da_parcela.SelectCommand.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa
        da_parcela.Fill(ds)
        For Each dr_parcela As DataRow In ds.Tables(0).Rows
            ' The value goes through ToString and is converted implicitly to Integer, so a
            ' non-numeric parcela_final would throw.
            parcela_final = dr_parcela("parcela_final").ToString
            ' Options are calculated from the largest instalment count down to 1. For example,
            ' parcela_final 12 calls CalculaParametrosSimulacao for 12, 11, …, 1. A value of 0 or
            ' less runs nothing.
            For i As Integer = parcela_final To 1 Step -1
                CalculaParametrosSimulacao(i, vencimento, sistema, chave)
            Next
        Next


    End Sub
    ''' <summary>
    ''' Writes one simulation row per call. The user code and the generation timestamp are taken
    ''' here, not from the caller. data_geracao uses Now, so rows from the same run carry slightly
    ''' different times.
    ''' </summary>
    Public Sub GravarTmpSimulacao(chave As String, data_parcelamento As Date, vencimento As Date, contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, correcao As Decimal, multa As Decimal, juros As Decimal, outros As Decimal, valor_corrigido As Decimal, localizacao As String)

        Dim myCmd As New SqlCommand("", conn)

        myCmd.CommandText = "insert into tb_tmp_simulacao_parc(chave,data_parcelamento,vencimento,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,correcao,multa,juros,outros,valor_corrigido,usuario,data_geracao,localizacao) values (@chave,@data_parcelamento,@vencimento,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@correcao,@multa,@juros,@outros,@valor_corrigido,@usuario,@data_geracao,@localizacao)"

        ' The VarChar(10) size caps the key. Longer values would be truncated or rejected by the
        ' server.
        myCmd.Parameters.Add("@chave", SqlDbType.VarChar, 10).Value = chave
        myCmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
        myCmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        ' contribuinte and seqsistema arrive as Double but are sent as BigInt. Any fractional part
        ' is lost in the conversion.
        myCmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        myCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        myCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        myCmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        myCmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        myCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        myCmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        myCmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        myCmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        myCmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
        myCmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        myCmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        myCmd.Parameters.Add("@outros", SqlDbType.Decimal).Value = outros
        myCmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
        myCmd.Parameters.Add("@usuario", SqlDbType.Int).Value = wkCodUsuario
        myCmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
        myCmd.Parameters.Add("@localizacao", SqlDbType.VarChar, 255).Value = localizacao

        ' The connection is opened only if it is closed. The Finally block closes it whatever its
        ' state was on entry, so callers cannot expect conn to stay open after this call.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            ' Any SQL error propagates after the connection is closed and the command disposed.
            ' Inside GerarSimulacao, that error lands in its Catch.
            myCmd.ExecuteNonQuery()
        Finally
            conn.Close()
            myCmd.Dispose()
        End Try

    End Sub
End Class
