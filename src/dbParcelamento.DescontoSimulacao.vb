Imports System.Data.SqlClient


Partial Public Class dbParcelamento

#Region "GERAR DESCONTO"
    ''' <summary>
    ''' Applies the three percentages to every selected grid row and writes each row's discount and
    ''' corrected amount back into the grid. It then shows the summed discount and the new corrected
    ''' total in the form's text boxes. Rates are whole percentages: 10 means 10%. It reads and
    ''' writes FrmParcelamento directly, so the grid columns and total boxes must already be loaded.
    ''' </summary>
    Public Sub GerarDesconto(ByVal DescCorrecao As Decimal, ByVal DescMulta As Decimal, ByVal DescJuros As Decimal, ByVal corrente As String, ByVal parcelamento As String)
        ' These values are declared once, outside the loop, so a value computed for one row is
        ' kept into later rows. Each rate is the same for every row, so the value is either
        ' recomputed per row (rate above zero) or stays 0.
        Dim desc_correcao As Decimal = 0
        Dim desc_multa As Decimal = 0
        Dim desc_juros As Decimal = 0
        Dim total_desconto As Decimal = 0
        Dim nova_corre_parcto As Decimal = 0
        Dim nova_multa_parcto As Decimal = 0
        Dim nova_juros_parcto As Decimal = 0
        Dim desc_total_parcto As Decimal = 0
        ' This sums the discounts of all processed rows and ends up in
        ' TxtVlDesc. TxtValorCorrigido is then the screen's valor + correcao + multa + juros +
        ' honorario minus that sum, so those boxes must hold decimals parseable in the current
        ' culture. The per-row corrigido leaves honorario out; only the screen total includes it.
        Dim total_descontos As Decimal = 0

        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            ' Only checked rows are processed, and a row with an empty divida cell is also skipped
            ' unless corrente = "S". Skipped rows keep their previous desconto and corrigido and
            ' add nothing to the totals.
            If row.Cells("seleciona").Value = True Then

                'GERAR O VALOR DO DESCONTO DA CORRECAO
                If row.Cells("divida").Value <> "" Or corrente = "S" Then

                    If DescCorrecao > 0 Then
                        ' Math.Round on a Decimal uses banker's rounding. Correcao 150.00 at rate
                        ' 10 gives 15.00, while a raw 0.125 would round to 0.12.
                        desc_correcao = Math.Round(((CDec(row.Cells("correcao").Value) * DescCorrecao) / 100), 2)
                    End If

                    'GERAR O VALOR DO DESCONTO DA MULTA
                    If DescMulta > 0 Then
                        desc_multa = Math.Round(((CDec(row.Cells("multa").Value) * DescMulta) / 100), 2)
                    End If

                    'GERAR O VALOR DO DESCONTO DOS JUROS
                    If DescJuros > 0 Then
                        desc_juros = Math.Round(((CDec(row.Cells("juros").Value) * DescJuros) / 100), 2)
                    End If

                    'PARCELAMENTO
                    If parcelamento = "S" Then
                        wDesc_CorreParcto = DescCorrecao
                        wDesc_MultaParcto = DescMulta
                        wDesc_JurosParcto = DescJuros
                    End If

                    ' For a row with a debt code when parcelamento = "S", a second discount is
                    ' taken from the *_origem columns and added on top of the one above. A row's
                    ' desconto can therefore hold two parts per component. Example: correcao
                    ' 200.00, correcao_origem 180.00 and rate 10 give 20.00 + 18.00 = 38.00 for
                    ' correction.
                    If CInt(row.Cells("cddivida").Value) > 0 And parcelamento = "S" Then

                        'VALOR DO DESCONTO DA CORRECAO - PARCELAMENTO
                        If DescCorrecao > 0 Then
                            ' The cell receives the discount amount, not the reduced original
                            ' value.
                            nova_corre_parcto = Math.Round(((CDec(row.Cells("correcao_origem").Value) * DescCorrecao) / 100), 2)
                            row.Cells("nova_corre_parcto").Value = nova_corre_parcto
                        Else
                            ' With a zero rate the cell gets the full original amount, but the
                            ' local variable stays 0, so that amount is not added to the row's
                            ' desconto.
                            row.Cells("nova_corre_parcto").Value = CDec(row.Cells("correcao_origem").Value)
                        End If

                        'VALOR DO DESCONTO DA MULTA - PARCELAMENTO
                        If DescMulta > 0 Then
                            nova_multa_parcto = Math.Round(((CDec(row.Cells("multa_origem").Value) * DescMulta) / 100), 2)
                            row.Cells("nova_multa_parcto").Value = nova_multa_parcto
                        Else
                            row.Cells("nova_multa_parcto").Value = CDec(row.Cells("multa_origem").Value)
                        End If

                        'VALOR DO DESCONTO DOS JUROS - PARCELAMENTO
                        If DescJuros > 0 Then
                            nova_juros_parcto = Math.Round(((CDec(row.Cells("juros_origem").Value) * DescJuros) / 100), 2)
                            row.Cells("nova_juros_parcto").Value = nova_juros_parcto
                        Else
                            row.Cells("nova_juros_parcto").Value = CDec(row.Cells("juros_origem").Value)
                        End If
                    Else
                        ' Resetting here keeps an earlier qualifying row's *_origem discount from
                        ' being added to a row without a debt code, or to any row when
                        ' parcelamento is not "S".
                        nova_corre_parcto = 0
                        nova_multa_parcto = 0
                        nova_juros_parcto = 0
                        desc_total_parcto = 0
                    End If

                    'GERAR O TOTAL DESCONTOS
                    row.Cells("desconto").Value = desc_multa + desc_juros + desc_correcao + nova_corre_parcto + nova_multa_parcto + nova_juros_parcto

                    'TOTAL DESCONTADO
                    total_desconto = desc_multa + desc_juros + desc_correcao + nova_multa_parcto + nova_juros_parcto + nova_corre_parcto
                    'GERAR O TOTAL DESCONTADO DAS PARCELAS SELECIONADAS
                    total_descontos = total_descontos + total_desconto

                    'GERAR O TOTAL CORRIGIDO
                    row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)

                End If
            End If
        Next

        'GERAR O VALOR TOTAL DO DESCONTO NA TELA
        FrmParcelamento.TxtVlDesc.Text = total_descontos

        'PARCELAMENTO
        'GERAR O VALOR TOTAL CORRIGIDO
        FrmParcelamento.TxtValorCorrigido.Text = (CDec(FrmParcelamento.TxtValor.Text) + CDec(FrmParcelamento.TxtCorrecao.Text) + CDec(FrmParcelamento.TxtMulta.Text) + CDec(FrmParcelamento.TxtJuros.Text) + CDec(FrmParcelamento.TxtHonorario.Text)) - CDec(FrmParcelamento.TxtVlDesc.Text)

    End Sub
#End Region

#Region "GERAR DESCONTO PARA A SIMULACAO"
    ''' <summary>
    ''' Runs the same per-row calculation as GerarDesconto, then stores one detail record of the
    ''' resulting screen totals for the simulation key, installment count and lei. The totals are
    ''' read back from the text boxes just written, so they go through the current culture's text
    ''' conversion before being stored.
    ''' </summary>
    Public Sub GerarDescontoSimulacao(ByVal DescCorrecao As Decimal, ByVal DescMulta As Decimal, ByVal DescJuros As Decimal, ByVal corrente As String, ByVal parcelamento As String, ByVal chave As String, ByVal parcela As Integer, ByVal lei As String)
        Dim desc_correcao As Decimal = 0
        Dim desc_multa As Decimal = 0
        Dim desc_juros As Decimal = 0
        Dim total_desconto As Decimal = 0
        Dim nova_corre_parcto As Decimal = 0
        Dim nova_multa_parcto As Decimal = 0
        Dim nova_juros_parcto As Decimal = 0
        Dim desc_total_parcto As Decimal = 0
        Dim total_descontos As Decimal = 0

        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If row.Cells("seleciona").Value = True Then

                'GERAR O VALOR DO DESCONTO DA CORRECAO
                If row.Cells("divida").Value <> "" Or corrente = "S" Then

                    If DescCorrecao > 0 Then
                        ' The per-row rules match GerarDesconto: a zero rate leaves its value at
                        ' 0, and the *_origem discount is added for debt-coded rows when
                        ' parcelamento = "S".
                        desc_correcao = Math.Round(((CDec(row.Cells("correcao").Value) * DescCorrecao) / 100), 2)
                    End If

                    'GERAR O VALOR DO DESCONTO DA MULTA
                    If DescMulta > 0 Then
                        desc_multa = Math.Round(((CDec(row.Cells("multa").Value) * DescMulta) / 100), 2)
                    End If

                    'GERAR O VALOR DO DESCONTO DOS JUROS
                    If DescJuros > 0 Then
                        desc_juros = Math.Round(((CDec(row.Cells("juros").Value) * DescJuros) / 100), 2)
                    End If

                    'PARCELAMENTO
                    If parcelamento = "S" Then
                        wDesc_CorreParcto = DescCorrecao
                        wDesc_MultaParcto = DescMulta
                        wDesc_JurosParcto = DescJuros
                    End If

                    If CInt(row.Cells("cddivida").Value) > 0 And parcelamento = "S" Then

                        'VALOR DO DESCONTO DA CORRECAO - PARCELAMENTO
                        If DescCorrecao > 0 Then
                            nova_corre_parcto = Math.Round(((CDec(row.Cells("correcao_origem").Value) * DescCorrecao) / 100), 2)
                            row.Cells("nova_corre_parcto").Value = nova_corre_parcto
                        Else
                            row.Cells("nova_corre_parcto").Value = CDec(row.Cells("correcao_origem").Value)
                        End If

                        'VALOR DO DESCONTO DA MULTA - PARCELAMENTO
                        If DescMulta > 0 Then
                            nova_multa_parcto = Math.Round(((CDec(row.Cells("multa_origem").Value) * DescMulta) / 100), 2)
                            row.Cells("nova_multa_parcto").Value = nova_multa_parcto
                        Else
                            row.Cells("nova_multa_parcto").Value = CDec(row.Cells("multa_origem").Value)
                        End If

                        'VALOR DO DESCONTO DOS JUROS - PARCELAMENTO
                        If DescJuros > 0 Then
                            nova_juros_parcto = Math.Round(((CDec(row.Cells("juros_origem").Value) * DescJuros) / 100), 2)
                            row.Cells("nova_juros_parcto").Value = nova_juros_parcto
                        Else
                            row.Cells("nova_juros_parcto").Value = CDec(row.Cells("juros_origem").Value)
                        End If
                    Else
                        nova_corre_parcto = 0
                        nova_multa_parcto = 0
                        nova_juros_parcto = 0
                        desc_total_parcto = 0
                    End If

                    'GERAR O TOTAL DESCONTOS
                    row.Cells("desconto").Value = desc_multa + desc_juros + desc_correcao + nova_corre_parcto + nova_multa_parcto + nova_juros_parcto

                    'TOTAL DESCONTADO
                    total_desconto = desc_multa + desc_juros + desc_correcao + nova_multa_parcto + nova_juros_parcto + nova_corre_parcto
                    'GERAR O TOTAL DESCONTADO DAS PARCELAS SELECIONADAS
                    total_descontos = total_descontos + total_desconto

                    'GERAR O TOTAL CORRIGIDO
                    row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)

                End If
            End If
        Next

        'GERAR O VALOR TOTAL DO DESCONTO NA TELA
        FrmParcelamento.TxtVlDesc.Text = total_descontos

        'PARCELAMENTO
        'GERAR O VALOR TOTAL CORRIGIDO
        FrmParcelamento.TxtValorCorrigido.Text = (CDec(FrmParcelamento.TxtValor.Text) + CDec(FrmParcelamento.TxtCorrecao.Text) + CDec(FrmParcelamento.TxtMulta.Text) + CDec(FrmParcelamento.TxtJuros.Text) + CDec(FrmParcelamento.TxtHonorario.Text)) - CDec(FrmParcelamento.TxtVlDesc.Text)

        ' Must run after the screen totals are updated, because it takes every amount from those
        ' text boxes. The three percentages are stored with them, so each simulated installment
        ' count keeps the discount rates that produced its figures.
        GravarTmpSimulacaoDet(chave, parcela, lei, CDec(FrmParcelamento.TxtValor.Text), CDec(FrmParcelamento.TxtCorrecao.Text), CDec(FrmParcelamento.TxtMulta.Text), CDec(FrmParcelamento.TxtJuros.Text), CDec(FrmParcelamento.TxtHonorario.Text), CDec(FrmParcelamento.TxtVlDesc.Text), CDec(FrmParcelamento.TxtValorCorrigido.Text), DescCorrecao, DescMulta, DescJuros)
    End Sub
#End Region

#Region "ALTERACAO DO DESCONTO"
    ''' <summary>
    ''' Recomputes discounts, including one on the principal (valor), with every rate applied
    ''' unconditionally. It then adjusts a single row so the summed discount equals
    ''' valor_do_desconto exactly, absorbing the cents lost or gained by rounding each row
    ''' separately.
    ''' </summary>
    Public Sub GerarDescontoAlteracao(ByVal valor_do_desconto As Decimal, ByVal DescValor As Decimal, ByVal DescCorrecao As Decimal, ByVal DescMulta As Decimal, ByVal DescJuros As Decimal, ByVal corrente As String, ByVal parcelamento As String)
        Dim desc_valor As Decimal = 0
        Dim desc_correcao As Decimal = 0
        Dim desc_multa As Decimal = 0
        Dim desc_juros As Decimal = 0
        Dim total_desconto As Decimal = 0
        Dim total_descontos As Decimal = 0

        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If row.Cells("seleciona").Value = True Then

                'GERAR O VALOR DO DESCONTO DA CORRECAO
                If row.Cells("divida").Value <> "" Or corrente = "S" Then

                    ' There is no rate check here, so a zero rate simply yields 0. Example: valor
                    ' 1000.00 at rate 5 gives 50.00.
                    desc_valor = Math.Round(((CDec(row.Cells("valor").Value) * DescValor) / 100), 2)
                    desc_correcao = Math.Round(((CDec(row.Cells("correcao").Value) * DescCorrecao) / 100), 2)
                    desc_multa = Math.Round(((CDec(row.Cells("multa").Value) * DescMulta) / 100), 2)
                    desc_juros = Math.Round(((CDec(row.Cells("juros").Value) * DescJuros) / 100), 2)

                    'GERAR O TOTAL DESCONTOS
                    row.Cells("desconto").Value = desc_valor + desc_multa + desc_juros + desc_correcao

                    'TOTAL DESCONTADO
                    total_desconto = desc_valor + desc_multa + desc_juros + desc_correcao
                    'GERAR O TOTAL DESCONTADO DAS PARCELAS SELECIONADAS
                    total_descontos = total_descontos + total_desconto

                    'GERAR O TOTAL CORRIGIDO
                    row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)
                End If
            End If
        Next

        'PROGRAMA AS DIFERENCAS DE VALOR PARA SER DESCONTADO COMO UM TODO.
        If valor_do_desconto <> total_descontos Then
            ' diferenca is positive when the rounded row discounts overshoot the target. Example:
            ' target 100.00 and a row sum of 100.03 give diferenca = 0.03. The first selected row
            ' with a discount of at least 0.03 then drops by 0.03, and the total becomes 100.00.
            Dim diferenca As Decimal = total_descontos - valor_do_desconto

            For Each companhia As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If companhia.Cells("seleciona").Value = True AndAlso (companhia.Cells("divida").Value <> "" Or corrente = "S") Then
                    ' Only the first row meeting this test is changed; if none does, the total
                    ' keeps its mismatch. When diferenca is negative every discount passes, so the
                    ' first counted row takes the shortfall as an increase.
                    If CDec(companhia.Cells("desconto").Value) >= diferenca Then
                        companhia.Cells("desconto").Value = CDec(companhia.Cells("desconto").Value) - diferenca
                        companhia.Cells("corrigido").Value = CDec(companhia.Cells("valor").Value) + CDec(companhia.Cells("correcao").Value) + CDec(companhia.Cells("multa").Value) + CDec(companhia.Cells("juros").Value) - CDec(companhia.Cells("desconto").Value)
                        total_descontos = total_descontos - diferenca
                        Exit For
                    End If

                End If
            Next
        End If
        'GERAR O VALOR TOTAL DO DESCONTO NA TELA
        FrmParcelamento.TxtVlDesc.Text = total_descontos

        'GERAR O VALOR TOTAL CORRIGIDO
        FrmParcelamento.TxtValorCorrigido.Text = (CDec(FrmParcelamento.TxtValor.Text) + CDec(FrmParcelamento.TxtCorrecao.Text) + CDec(FrmParcelamento.TxtMulta.Text) + CDec(FrmParcelamento.TxtJuros.Text) + CDec(FrmParcelamento.TxtHonorario.Text)) - CDec(FrmParcelamento.TxtVlDesc.Text)
    End Sub
#End Region

#Region "GERAR SIMULAÇÃO"
    ''' <summary>
    ''' Builds a simulation for the selected debts in three steps. Each checked row is written to
    ''' the temporary table under a fresh random key, the taxpayer's person type is looked up, and
    ''' parameter sets are generated for every installment count. The function has no declared type,
    ''' so it returns an Object holding the key as a String. It returns "" when parameters are
    ''' missing or any step throws.
    ''' </summary>
    Public Function GerarSimulacao(ByVal data_parcelamento As Date, ByVal vencimento As Date, ByVal contribuinte As Double, ByVal sistema As String, ByVal parametros_par As String)

        Try
            If parametros_par = "S" Then

                ' DoEvents lets the wait form paint before the long loop blocks the UI thread.
                DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
                Application.DoEvents()

                ' The key groups this simulation's rows. It is a number of at most five digits
                ' stored as text, which fits the VarChar(10) chave parameter.
                Dim rnd As New System.Random

                'GERAR NÚMERO ALEATÓRIO ENTRE 0 E 99998
                Dim chave_numero As String = rnd.Next(99999)
                Dim endereco As String = ""

                'APAGAR SIMULAÇÃO DO TEMPORÁRIO ANTES DE RECARREGAR
                DeletarTmpSimulacao()

                ' Each checked row becomes one temporary record. The last amount passed is the
                ' row's valor + correcao + multa + juros + honorario, so unlike the grid's
                ' corrigido it includes honorario and ignores any discount.
                For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
                    If row.Cells("seleciona").Value = True Then
                        ' The location text is looked up per row from the taxpayer, the row's
                        ' sistema and its cadastro.
                        endereco = endereco_parcelado(contribuinte, CInt(row.Cells("sistema").Value), CStr(row.Cells("cadastro").Value))
                        GravarTmpSimulacao(chave_numero, data_parcelamento, vencimento, contribuinte, CInt(row.Cells("sistema").Value), CDbl(row.Cells("cadastro").Value), CInt(row.Cells("ano").Value), CInt(row.Cells("mes").Value), CInt(row.Cells("parcela").Value), CInt(row.Cells("cddivida").Value), CInt(row.Cells("cdsubdivida").Value), CDec(row.Cells("valor").Value), CDec(row.Cells("correcao").Value), CDec(row.Cells("multa").Value), CDec(row.Cells("juros").Value), CDec(row.Cells("honorario").Value), CDec(row.Cells("valor").Value + row.Cells("correcao").Value + row.Cells("multa").Value + row.Cells("juros").Value + row.Cells("honorario").Value), endereco)
                    End If
                Next

                ' BuscaTipoPessoa receives contribuinte converted to Integer. The returned person
                ' type narrows which parameter row SimularParametros selects.
                Dim pessoa As String = ""
                'Buscar o tipo da pessoa
                pessoa = BuscaTipoPessoa(CInt(contribuinte))

                'GERAR PARAMENTROS
                SimularParametros(vencimento, sistema, chave_numero, pessoa)

                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False, True)
                ' Runs only on the successful path, after the wait form is closed, and resets the
                ' installment count box to 1.
                FrmParcelamento.TxtQtdParcela.Value = 1
                Return chave_numero
            End If

            ' Reached only when parametros_par is not "S". The caller gets "" and no temporary
            ' rows are written.
            MsgBox("Parâmetros de desconto não cadastrado!")
            Return ""

        Catch ex As Exception
            ' Any exception, including one from the database writes, is shown to the user and
            ' turns into an empty key, so callers must treat "" as failure.
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False, True)
            MsgBox(ex.Message)
            Return ""
        End Try


    End Function
#End Region

#Region "CALCULO O NUMERO DAS PARCELAS ATÉ A ULTIMA E GERA OS PARAMETROS"
    ''' <summary>
    ''' Selects one parameter row and runs CalculaParametrosSimulacao for every installment count
    ''' from its parcela_final down to 1, all under the same key. Example: parcela_final 12 leads to
    ''' 12 calls, for 12, 11, ..., 1.
    ''' </summary>
    Public Sub SimularParametros(ByVal vencimento As Date, ByVal sistema As String, ByVal chave As String, ByVal pessoa As String)
        Dim DsTable_parametro As New DataSet
        Dim DaTable_parametro As SqlDataAdapter
        Dim parcela_atual As Integer = 0

        ' Filters by the current exercise WkExercicio, a data_limite on or after the due date, and
        ' a person type equal to pessoa or left generic (null, 'T' or empty). TOP 1 with ORDER BY
        ' parcela_final DESC keeps the row allowing the most installments. If no row matches, the
        ' loop below does nothing.
        DaTable_parametro = New SqlDataAdapter("SELECT top 1 * from tb_parcelamento_parametros where data_exclusao is null and exercicio=@exercicio and data_limite >= @vencimento and (pessoa = @pessoa or pessoa is null or pessoa='T' or pessoa = '') order by parcela_final desc", conn)
        DaTable_parametro.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        DaTable_parametro.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        DaTable_parametro.SelectCommand.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa
        ' Fill opens the shared conn if it is closed and returns it to its earlier state
        ' afterwards.
        DaTable_parametro.Fill(DsTable_parametro)

        ' The query returns at most one row, so this outer loop runs zero or one time.
        For Each row As DataRow In DsTable_parametro.Tables(0).Rows
            parcela_atual = CInt(row("parcela_final").ToString)
            For parcelas As Integer = parcela_atual To 1 Step -1
                CalculaParametrosSimulacao(parcelas, vencimento, sistema, chave)
            Next
        Next
    End Sub
#End Region

#Region "GRAVAR TEMPORÁRIO PARA SIMULAÇÃO"
    ''' <summary>
    ''' Inserts one debt of a simulation into tb_tmp_simulacao_parc under key chave, stamped with
    ''' the current user WkCodUsuario and the current time. GerarSimulacao calls it once for each
    ''' checked row.
    ''' </summary>
    Public Sub GravarTmpSimulacao(ByVal chave As String, ByVal data_parcelamento As Date, ByVal vencimento As Date, ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal outros As Decimal, ByVal valor_corrigido As Decimal, ByVal localizacao As String)

        Dim grava As New SqlCommand("", conn)
        grava.CommandText = "insert into tb_tmp_simulacao_parc(chave,data_parcelamento,vencimento,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,correcao,multa,juros,outros,valor_corrigido,usuario,data_geracao,localizacao) " & _
        "values (@chave,@data_parcelamento,@vencimento,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@correcao,@multa,@juros,@outros,@valor_corrigido,@usuario,@data_geracao,@localizacao)"
        grava.Parameters.Add("@chave", SqlDbType.VarChar, 10).Value = chave
        grava.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
        grava.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        ' contribuinte and seqsistema arrive as Double and are written as BigInt.
        grava.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        grava.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        grava.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        grava.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        grava.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        grava.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        grava.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        grava.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        grava.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        grava.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
        grava.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        grava.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        grava.Parameters.Add("@outros", SqlDbType.Decimal).Value = outros
        grava.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
        grava.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        grava.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
        grava.Parameters.Add("@localizacao", SqlDbType.VarChar, 255).Value = localizacao
        ' The shared connection is opened only if closed, but it is closed after the insert even
        ' if it was open on entry. A failing insert throws to the caller, which in GerarSimulacao
        ' ends with an empty key.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            grava.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub
#End Region

End Class
