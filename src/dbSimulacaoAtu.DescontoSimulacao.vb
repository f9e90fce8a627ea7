Imports MySql.Data.MySqlClient

Partial Public Class dbSimulacaoAtu

    '#####################################################
    '###                    SimulaăÆo                  ###
    '###          Gerar Valores do Desconto            ###
    '###                Simular Parametros             ###
    '###      Gerar DÚbito Principal e Parcelado       ###
    '#####################################################
    '

    ''' <summary>
    ''' Recomputes the discount for every selected grid row from three percentages and updates each
    ''' row's "desconto" and "corrigido" cells. It then refreshes the screen totals and writes one
    ''' summary row to tb_tmp_simulacao_parc_det for this chave and parcela limit.
    ''' </summary>
    Public Sub GerarDescontoSimulacao(DescCorrecao As Decimal, DescMulta As Decimal, DescJuros As Decimal, corrente As String, parcelamento As String, chave As String, parcela As Integer, lei As String)

        ' These accumulators are declared outside the loop, so they are not reset for each row.
        ' Each percentage is fixed for the whole call, so a zero percentage leaves its value at 0
        ' for every row.
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wtotal As Decimal = 0
        Dim wDev_Doc As Decimal = 0
        Dim Nwcorre_float As Decimal = 0
        Dim Nwmulta_float As Decimal = 0
        Dim Nwjuros_float As Decimal = 0
        Dim total_desconto As Decimal = 0

        ' Walks the grid on the default FrmSimulacaoAtu instance. Rows that are not selected keep
        ' whatever "desconto" and "corrigido" values they already had.
        For Each item As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows

            'verifica se o debito nao eh rural parcelado   
            If item.Cells("seleciona").Value = True Then
                ' A row takes part if it has a non-empty "divida" or if corrente is "S".
                If item.Cells("divida").Value <> "" Or corrente = "S" Then
                    If DescCorrecao > 0 Then
                        ' The percentage is applied to the current correction and rounded to cents
                        ' with Math.Round's default banker's rounding. For example, correcao
                        ' 150.00 at 20 gives 30.00, and an exact half cent such as 12.345 becomes
                        ' 12.34.
                        wcorrecao = Math.Round((CType(item.Cells("correcao").Value, Decimal) * DescCorrecao) / 100, 2)
                    End If
                    If DescMulta > 0 Then
                        wmulta = Math.Round((CType(item.Cells("multa").Value, Decimal) * DescMulta) / 100, 2)
                    End If
                    If DescJuros > 0 Then
                        wjuros = Math.Round((CType(item.Cells("juros").Value, Decimal) * DescJuros) / 100, 2)
                    End If
                    ' Keeps the percentages in the class fields only for an installment
                    ' simulation.
                    If parcelamento = "S" Then
                        wDesc_CorreParcto = DescCorrecao
                        wDesc_MultaParcto = DescMulta
                        wDesc_JurosParcto = DescJuros
                    End If

                    '   cddividisao (divida ativa)  e emissao (divida ativa/ nao parcelado)
                    If CInt(item.Cells("cddivida").Value) > 0 And parcelamento = "S" Then
                        '##########################################################################
                        '###                        correcao do parcelamento
                        '##########################################################################
                        If DescCorrecao > 0 Then
                            ' For rows with a positive cddivida under parcelamento "S", the same
                            ' percentage is also applied to the "_origem" amount. The result is
                            ' stored in "nova_corre_parcto" and added to the row discount on top
                            ' of wcorrecao.
                            Nwcorre_float = Math.Round((CType(item.Cells("correcao_origem").Value, Decimal) * DescCorrecao) / 100, 2)
                            item.Cells("nova_corre_parcto").Value = Nwcorre_float
                        Else
                            ' With no correction percentage, the new installment correction is the
                            ' full original amount. In that case Nwcorre_float stays 0, so nothing
                            ' is added to the discount.
                            item.Cells("nova_corre_parcto").Value = CType(item.Cells("correcao_origem").Value, Decimal)
                        End If
                        '#########################  multa do parcelamento ##########################
                        If DescMulta > 0 Then
                            Nwmulta_float = Math.Round((CType(item.Cells("multa_origem").Value, Decimal) * DescMulta) / 100, 2)
                            item.Cells("nova_multa_parcto").Value = Nwmulta_float
                        Else
                            item.Cells("nova_multa_parcto").Value = CType(item.Cells("multa_origem").Value, Decimal)
                        End If
                        '#########################  juros do parcelamento ##########################
                        If DescJuros > 0 Then
                            Nwjuros_float = Math.Round((CType(item.Cells("juros_origem").Value, Decimal) * DescJuros) / 100, 2)
                            item.Cells("nova_juros_parcto").Value = Nwjuros_float
                        Else
                            item.Cells("nova_juros_parcto").Value = CType(item.Cells("juros_origem").Value, Decimal)
                        End If
                    Else
                        ' Outside that case only the three discounts on the current amounts count
                        ' toward the row discount.
                        Nwcorre_float = 0
                        Nwmulta_float = 0
                        Nwjuros_float = 0
                        wDev_Doc = 0
                    End If
                    ' The row discount is the sum of the six parts. Honorario is not part of the
                    ' row figures.
                    item.Cells("desconto").Value = wmulta + wjuros + wcorrecao + Nwcorre_float + Nwmulta_float + Nwjuros_float
                    wtotal = wmulta + wjuros + wcorrecao + Nwmulta_float + Nwjuros_float + Nwcorre_float
                    total_desconto = total_desconto + wtotal
                    ' Example: valor 1000, correcao 150, multa 20 and juros 80, with 20% on
                    ' correction and 50% on fines, give a discount of 30 + 10 = 40. The corrected
                    ' value is then 1000 + 150 + 20 + 80 − 40 = 1210.
                    item.Cells("corrigido").Value = CType(item.Cells("valor").Value, Decimal) + CType(item.Cells("correcao").Value, Decimal) + CType(item.Cells("multa").Value, Decimal) + CType(item.Cells("juros").Value, Decimal) - CType(item.Cells("desconto").Value, Decimal)
                End If
            End If
        Next


        ' Only the discount total comes from the loop. The corrected total below reads the form's
        ' total boxes, including TxtHonorario, and parses them with CType, so a box holding
        ' non-numeric text throws. After that, these totals and the three percentages are written
        ' to the summary table.
        FrmSimulacaoAtu.TxtVlDesc.Text = total_desconto
        FrmSimulacaoAtu.TxtValorCorrigido.Text = CType(FrmSimulacaoAtu.TxtValor.Text, Decimal) + CType(FrmSimulacaoAtu.TxtCorrecao.Text, Decimal) + CType(FrmSimulacaoAtu.TxtMulta.Text, Decimal) + CType(FrmSimulacaoAtu.TxtJuros.Text, Decimal) + CType(FrmSimulacaoAtu.TxtHonorario.Text, Decimal) - CType(FrmSimulacaoAtu.TxtVlDesc.Text, Decimal)

        '    GRAVA OS DADOS CALCULADOS DO DESCONTO NO TOTAL DA TELA 

        GravarTmpSimulacaoDet(chave, parcela, lei, CType(FrmSimulacaoAtu.TxtValor.Text, Decimal), CType(FrmSimulacaoAtu.TxtCorrecao.Text, Decimal), _
                              CType(FrmSimulacaoAtu.TxtMulta.Text, Decimal), CType(FrmSimulacaoAtu.TxtJuros.Text, Decimal), CType(FrmSimulacaoAtu.TxtHonorario.Text, Decimal), _
                              CType(FrmSimulacaoAtu.TxtVlDesc.Text, Decimal), CType(FrmSimulacaoAtu.TxtValorCorrigido.Text, Decimal), DescCorrecao, DescMulta, DescJuros)

    End Sub

    ''' <summary>
    ''' Sets discounts from percentages that also cover the principal (DescValor), then forces the
    ''' grand total to equal valor_do_desconto. It updates only the grid and the screen totals and
    ''' writes nothing to the temporary tables.
    ''' </summary>
    Public Sub GerarDescontoAlteracao(valor_do_desconto As Decimal, DescValor As Decimal, DescCorrecao As Decimal, DescMulta As Decimal, DescJuros As Decimal, corrente As String, parcelamento As String)

        Dim wvalor As Decimal = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wtotal As Decimal = 0
        Dim total_desconto As Decimal = 0

        For Each item As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows

            'verifica se o debito nao eh rural parcelado   
            If item.Cells("seleciona").Value = True Then
                If item.Cells("divida").Value <> "" Or corrente = "S" Then
                    ' Unlike GerarDescontoSimulacao, every percentage is applied unconditionally.
                    ' A zero percentage simply yields 0.
                    wvalor = Math.Round((CType(item.Cells("valor").Value, Decimal) * DescValor) / 100, 2)
                    wcorrecao = Math.Round((CType(item.Cells("correcao").Value, Decimal) * DescCorrecao) / 100, 2)
                    wmulta = Math.Round((CType(item.Cells("multa").Value, Decimal) * DescMulta) / 100, 2)
                    wjuros = Math.Round((CType(item.Cells("juros").Value, Decimal) * DescJuros) / 100, 2)
                    item.Cells("desconto").Value = wvalor + wmulta + wjuros + wcorrecao
                    wtotal = wvalor + wmulta + wjuros + wcorrecao
                    total_desconto = total_desconto + wtotal
                    item.Cells("corrigido").Value = CType(item.Cells("valor").Value, Decimal) + CType(item.Cells("correcao").Value, Decimal) + CType(item.Cells("multa").Value, Decimal) + CType(item.Cells("juros").Value, Decimal) - CType(item.Cells("desconto").Value, Decimal)
                End If
            End If

        Next

        '   ajustar desconto final 
        '   ajustar valor do desconto solicitado 
        Dim diferenca As Decimal
        ' Per-row rounding can make the sum differ from the requested amount. The whole difference
        ' is pushed onto a single row.
        If valor_do_desconto <> total_desconto Then
            diferenca = total_desconto - valor_do_desconto
            ' The first selected row that counts and whose discount is at least the difference
            ' absorbs it. Example: total 100.03 against a request of 100.00 gives 0.03, taken off
            ' the first such row with a discount of 0.03 or more. A negative difference matches
            ' the first such row and raises its discount. If no row qualifies, the total stays as
            ' computed.
            For Each item As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If item.Cells("seleciona").Value = True Then
                    If (item.Cells("divida").Value <> "" Or corrente = "S") AndAlso CType(item.Cells("desconto").Value, Decimal) >= diferenca Then
                        item.Cells("desconto").Value = CType(item.Cells("desconto").Value, Decimal) - diferenca
                        item.Cells("corrigido").Value = CType(item.Cells("valor").Value, Decimal) + CType(item.Cells("correcao").Value, Decimal) + CType(item.Cells("multa").Value, Decimal) + CType(item.Cells("juros").Value, Decimal) - CType(item.Cells("desconto").Value, Decimal)
                        total_desconto = total_desconto - diferenca
                        Exit For
                    End If
                End If
            Next
        End If

        ' The screen total uses the adjusted discount, with the corrected total built from the
        ' form boxes exactly as in GerarDescontoSimulacao.
        FrmSimulacaoAtu.TxtVlDesc.Text = total_desconto
        FrmSimulacaoAtu.TxtValorCorrigido.Text = CType(FrmSimulacaoAtu.TxtValor.Text, Decimal) + CType(FrmSimulacaoAtu.TxtCorrecao.Text, Decimal) + CType(FrmSimulacaoAtu.TxtMulta.Text, Decimal) + CType(FrmSimulacaoAtu.TxtJuros.Text, Decimal) + CType(FrmSimulacaoAtu.TxtHonorario.Text, Decimal) - CType(FrmSimulacaoAtu.TxtVlDesc.Text, Decimal)

    End Sub

    ''' <summary>
    ''' Starts a simulation run. It clears this user's temporary rows, copies every selected grid
    ''' row into tb_tmp_simulacao_parc under a new random key, and returns that key. On any
    ''' exception it shows the message and returns an empty string.
    ''' </summary>
    Public Function GerarSimulacao(data_parcelamento As Date, vencimento As Date, contribuinte As Double, sistema As String, parametros_par As String)

        Try
            ' Shows the DevExpress wait form, and DoEvents lets it paint before the database work
            ' blocks the UI thread.
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
            Application.DoEvents()

            Dim rnd As New Random()
            ' Random.Next(99999) gives 0 to 99998. The number is converted to text so it fits the
            ' VarChar(10) chave column.
            Dim wchave As String = rnd.Next(99999)
            Dim wlocalizacao As String = ""

            ' Deletes by user, not by key, so each user holds only the rows of the latest run.
            DeletarTmpSimulacao()
            For Each item As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If item.Cells("seleciona").Value = True Then
                    wlocalizacao = endereco_parcelado(contribuinte, item.Cells("sistema").Value, item.Cells("cadastro").Value)

                    ' The stored corrected value is the plain sum of the five amounts with no
                    ' discount applied. Honorario is saved in the "outros" column.
                    GravarTmpSimulacao(wchave, data_parcelamento, vencimento, contribuinte, item.Cells("sistema").Value, item.Cells("cadastro").Value,
                                       item.Cells("ano").Value, item.Cells("mes").Value, item.Cells("parcela").Value, item.Cells("cddivida").Value,
                                       item.Cells("cdsubdivida").Value, item.Cells("valor").Value, item.Cells("correcao").Value, item.Cells("multa").Value,
                                       item.Cells("juros").Value, item.Cells("honorario").Value,
                                       item.Cells("valor").Value + item.Cells("correcao").Value + item.Cells("multa").Value + item.Cells("juros").Value + item.Cells("honorario").Value, wlocalizacao)

                End If
            Next

            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False, True)
            ' Callers pass this key on to SimularParametros and GerarDescontoSimulacao so the
            ' detail rows match these records.
            Return wchave

        Catch ex As Exception
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False, True)
            MsgBox(ex.Message)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Picks the single parameter row for the working year (WkExercicio) whose data_limite is not
    ''' before the due date, preferring the highest max_parcela. It then calls
    ''' CalculaParametrosSimulacao once for each installment count.
    ''' </summary>
    Public Sub SimularParametros(vencimento As Date, sistema As String, chave As String)

        Dim dsParam As New DataSet
        Dim wNparcela_limite As Integer = 0
        Dim dadosParam As New SqlClient.SqlDataAdapter("SELECT top 1 * from tb_parcelamento_parametros where exercicio=@exercicio and data_limite >= @vencimento order by max_parcela desc", conn)
        dadosParam.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        dadosParam.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        ' If no parameter row matches, the table is empty and no simulation is computed.
        dadosParam.Fill(dsParam)
        For Each wRowParametros As DataRow In dsParam.Tables(0).Rows
            ' max_parcela is turned to text and back to Integer by implicit conversion.
            wNparcela_limite = wRowParametros("max_parcela").ToString

            ' Counts down, for example 12, 11, … 1 for a max_parcela of 12. A limit of zero or
            ' less runs no iteration.
            For i As Integer = wNparcela_limite To 1 Step -1
                CalculaParametrosSimulacao(i, vencimento, sistema, chave)
            Next
        Next


    End Sub

    ''' <summary>
    ''' Inserts one selected debt into tb_tmp_simulacao_parc. The usuario column is stamped with
    ''' WkCodUsuario, which is what DeletarTmpSimulacao later filters on.
    ''' </summary>
    Public Sub GravarTmpSimulacao(chave As String, data_parcelamento As Date, vencimento As Date, contribuinte As Double, sistema As Integer, seqsistema As Double,
                                  ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal,
                                  correcao As Decimal, multa As Decimal, juros As Decimal, outros As Decimal, valor_corrigido As Decimal, localizacao As String)

        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "insert into tb_tmp_simulacao_parc(chave,data_parcelamento,vencimento,contribuinte,sistema,seqsistema,ano,mes,parcela," _
            & "cddivida,cdsubdivida,valor,correcao,multa,juros,outros,valor_corrigido,usuario,data_geracao,localizacao) values (@chave,@data_parcelamento," _
            & "@vencimento,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@correcao,@multa,@juros,@outros,@valor_corrigido,@usuario,@data_geracao,@localizacao)"

        comando.Parameters.Add("@chave", SqlDbType.VarChar, 10).Value = chave
        comando.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
        comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        comando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        comando.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        comando.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
        comando.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        comando.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        comando.Parameters.Add("@outros", SqlDbType.Decimal).Value = outros
        comando.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
        comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        ' Now is the local clock of the workstation, not the database server.
        comando.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
        comando.Parameters.Add("@localizacao", SqlDbType.VarChar, 255).Value = localizacao

        ' The shared connection is opened only if closed, but it is always closed after the
        ' insert. It therefore ends closed whatever its state was before.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comando.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Inserts the totals for one installment limit into tb_tmp_simulacao_parc_det, together with
    ''' the three discount percentages. Unlike the main table, no generation time is stored.
    ''' </summary>
    Public Sub GravarTmpSimulacaoDet(chave As String, parcela_limite As Integer, lei As String, valor As Decimal,
                                     correcao As Decimal, multa As Decimal, juros As Decimal, outros As Decimal, desconto As Decimal, valor_corrigido As Decimal,
                                     desconto_correcao As Decimal, desconto_multa As Decimal, desconto_juros As Decimal)

        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "insert into tb_tmp_simulacao_parc_det(chave,parcela_limite,lei,valor,correcao,multa,juros,outros,desconto,valor_corrigido,usuario,desconto_correcao,desconto_multa,desconto_juros) values (@chave,@parcela_limite,@lei,@valor,@correcao,@multa,@juros,@outros,@desconto,@valor_corrigido,@usuario,@desconto_correcao,@desconto_multa,@desconto_juros)"

        comando.Parameters.Add("@chave", SqlDbType.VarChar, 10).Value = chave
        comando.Parameters.Add("@parcela_limite", SqlDbType.Int).Value = parcela_limite
        comando.Parameters.Add("@lei", SqlDbType.VarChar, 50).Value = lei
        comando.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        comando.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
        comando.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        comando.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        comando.Parameters.Add("@outros", SqlDbType.Decimal).Value = outros
        comando.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
        comando.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
        comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comando.Parameters.Add("@desconto_correcao", SqlDbType.Decimal).Value = desconto_correcao
        comando.Parameters.Add("@desconto_multa", SqlDbType.Decimal).Value = desconto_multa
        comando.Parameters.Add("@desconto_juros", SqlDbType.Decimal).Value = desconto_juros

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comando.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Clears both temporary tables for the current user, regardless of chave. GerarSimulacao calls
    ''' it before writing new rows.
    ''' </summary>
    Public Sub DeletarTmpSimulacao()

        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "delete from tb_tmp_simulacao_parc where usuario=@usuario"
        comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comando.ExecuteNonQuery()
        conn.Close()
        ' Clearing the parameters before reusing the command keeps a single @usuario parameter for
        ' the second delete.
        comando.Parameters.Clear()
        comando.CommandText = "delete from tb_tmp_simulacao_parc_det where usuario=@usuario"
        comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comando.ExecuteNonQuery()
        conn.Close()
        comando = Nothing

    End Sub

End Class
