Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Security
Imports System.Math


Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Builds a filtered query over the taxpayer's debts and prices each returned debt as of
    ''' Pagamento. Correction is applied first, then the fine on the corrected value, then interest.
    ''' Each debt becomes one grid row, and the totals are refreshed at the end. Empty filter
    ''' strings add no condition. corrente True keeps only debts with no inscription date; False
    ''' keeps only inscribed ones.
    ''' </summary>
    Sub ConsultaDivida(ByVal contribuinte As Integer, ByVal sistema As String, ByVal cadastro As String, ByVal cadastrofinal As String, ByVal ano As String, ByVal anofinal As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal desconto As Decimal, ByVal corrente As Boolean)
        Dim dias As Integer
        Dim correcao, corrigido, multa, juros, valorpago, valoratual, valor, descontomula, correcaoparc, multaparc, jurosparc As Decimal
        Dim datainscricao As String = ""
        Dim vencimento As Date
        Dim mcorrecao As Decimal = 0
        Dim corrigidomulta As Decimal = 0
        Dim corrigidojuros As Decimal = 0
        Dim mes_cad As Integer = 0
        ' A result of zero means no fine and interest setup exists for the payment year. The user
        ' must then confirm, and the No button is the default so a stray Enter aborts.
        mes_cad = objGeral.CadastroMultaJuros(Year(Pagamento))
        If mes_cad = 0 Then
            If MsgBox("Cadastro de Multa e Juros não Encontrado para o Exercicio de Vencimento, deseja Continuar?", vbYesNo + vbDefaultButton2) = vbNo Then
                Exit Sub
            End If
        End If

        Dim dsconsulta As New DataSet
        Dim wstrsql As String
        ' The inner join keeps only debts with at least one seq row, and parcela > 0 drops
        ' installment zero. The SUMs add up the installment correction, fine, interest and
        ' discount held in seq for each debt.
        wstrsql = "Select finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao,sum(seq.correcao_parcelamento) as corre_parcto,sum(seq.multa_parcelamento) as multa_parcto,sum(seq.juros_parcelamento) as juros_parcto,sum(seq.desconto_parcelamento) as desconto from tb_cadastro_financeiro as finan inner join tb_cadastro_financeiro_seq as seq on finan.sistema=seq.sistema and finan.seqsistema=seq.seqsistema and finan.ano=seq.ano and finan.mes = seq.mes and finan.parcela=seq.parcela and finan.cddivida=seq.cddivida and finan.cdsubdivida=seq.cdsubdivida where finan.parcela > 0 and finan.contribuinte = @contribuinte"
        If corrente = False Then
            wstrsql &= " and not finan.data_inscricao_divida is null"
        Else
            wstrsql &= " and  finan.data_inscricao_divida is null"
        End If
        If sistema <> "" Then
            wstrsql &= " and finan.sistema = @sistema"
        End If
        ' If only one of cadastro and cadastrofinal is given, it is matched exactly. If both are
        ' given they form an inclusive range. For example, "10" alone gives seqsistema = 10, while
        ' "10" and "20" give 10 to 20.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                wstrsql &= " and finan.seqsistema = @cadastro"
            Else
                wstrsql &= " and finan.seqsistema >= @cadastro"
            End If
        End If
        If cadastrofinal <> "" Then
            If cadastro = "" Then
                wstrsql &= " and finan.seqsistema = @cadastrofinal"
            Else
                wstrsql &= " and finan.seqsistema <= @cadastrofinal"
            End If
        End If
        ' The year bounds are independent, so either one alone leaves the other side open.
        If ano <> "" Then
            wstrsql &= " and finan.ano >= @ano"
        End If
        If anofinal <> "" Then
            wstrsql &= " and finan.ano <= @anofinal"
        End If
        If mes <> "" Then
            wstrsql &= " and finan.mes = @mes"
        End If
        If parcela <> "" Then
            wstrsql &= " and finan.parcela = @parcela"
        End If
        If coddivida <> "" Then
            wstrsql &= " and finan.cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            wstrsql &= " and finan.cdsubdivida = @codsubdivida"
        End If
        ' The GROUP BY lists every selected finan column so the SUMs collapse to one row per debt.
        ' The ordering fixes the grid order, and NovoValor's residue loop walks rows in that
        ' order.
        wstrsql &= " GROUP BY finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao  order by finan.sistema,finan.seqsistema,finan.vencimento"

        Dim dacnsconsulta As SqlDataAdapter
        Try
            dacnsconsulta = New SqlDataAdapter(wstrsql, CadSis.conn)
            ' Each parameter is added under exactly the same condition that appended it to the
            ' SQL, so the text and the parameter list stay matched. The string filters are
            ' converted when Fill runs. A non-numeric value makes Fill throw, and the Catch below
            ' then ends the method with the grid untouched.
            dacnsconsulta.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            If sistema <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastrofinal <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            End If
            If ano <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If anofinal <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
            End If
            If mes <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                dacnsconsulta.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            dacnsconsulta.Fill(dsconsulta)
            ' The grid is cleared only after Fill has succeeded, so a failed query leaves the
            ' previous rows visible.
            FrmSimulacaoAtu.GridItens.Rows.Clear()
            For Each drProdutos As DataRow In dsconsulta.Tables(0).Rows
                ' Lets the form repaint while many debts are priced one by one.
                My.Application.DoEvents()
                ' The discount is restored for every row because a later step can zero
                ' descontomula for the current debt only.
                descontomula = desconto
                Dim dgvNewRow As New DataGridViewRow
                If Not IsDBNull(drProdutos("valor_cancelado")) Then
                    valorpago = drProdutos("valor_cancelado").ToString
                Else
                    valorpago = 0
                End If
                If Not IsDBNull(drProdutos("data_inscricao_divida")) Then
                    datainscricao = drProdutos("data_inscricao_divida").ToString
                Else
                    datainscricao = ""
                End If
                ' The open base is the original value minus any cancelled part. For example, valor
                ' 150.00 with valor_cancelado 50.00 gives 100.00.
                valoratual = drProdutos("valor").ToString
                valoratual -= valorpago
                vencimento = drProdutos("vencimento").ToString
                ' These are reset per row because they are assigned only inside the overdue
                ' branch. mcorrecao can collect amounts from both the fine and the interest.
                mcorrecao = 0
                corrigido = 0
                corrigidomulta = 0
                corrigidojuros = 0
                If Not IsDBNull(drProdutos("corre_parcto")) Then
                    correcaoparc = drProdutos("corre_parcto").ToString
                Else
                    correcaoparc = 0
                End If
                If Not IsDBNull(drProdutos("multa_parcto")) Then
                    multaparc = drProdutos("multa_parcto").ToString
                Else
                    multaparc = 0
                End If
                If Not IsDBNull(drProdutos("juros_parcto")) Then
                    jurosparc = drProdutos("juros_parcto").ToString
                Else
                    jurosparc = 0
                End If
                ' Charges apply only when payment falls after the due date. A payment on or before
                ' it keeps valor equal to the open base.
                If Pagamento > vencimento Then
                    If chcorrecao = True Then
                        ' Correction is computed on the open base, and valor then carries base
                        ' plus correction into the fine calculation.
                        correcao = objGeral.CalculaCorrecao(vencimento, Pagamento, valoratual)
                        corrigido = correcao
                        valor = valoratual + correcao
                    Else
                        valor = valoratual
                    End If
                    ' Delays of up to two days are shortened when the due date is a weekend. With
                    ' the default week start, Weekday 1 is Sunday and 7 is Saturday. For example,
                    ' due Saturday and paid Monday gives 2 - 2 = 0, and due Sunday and paid Monday
                    ' gives 1 - 1 = 0.
                    dias = DateDiff(DateInterval.Day, vencimento, Pagamento)
                    If dias <= 2 Then
                        Dim Dia_Semana = Weekday(vencimento)
                        If Dia_Semana = 1 Then
                            dias = dias - 1
                        End If
                        If Dia_Semana = 7 Then
                            dias = dias - 2
                        End If
                        If dias < 0 Then
                            dias = 0
                        End If
                    End If
                    If chmulta = True Then
                        ' The fine is computed twice, once without discount and once with it. When
                        ' the undiscounted fine is larger, the gap is the amount forgiven. For
                        ' example, 10.00 against 7.00 stores 3.00 in mcorrecao.
                        corrigidomulta = objGeral.CalculaMulta(vencimento, Pagamento, valor, dias, datainscricao, 0, valoratual)
                        multa = objGeral.CalculaMulta(vencimento, Pagamento, valor, dias, datainscricao, descontomula, valoratual)
                        If corrigidomulta > multa Then
                            mcorrecao = corrigidomulta - multa
                        End If
                    Else
                        multa = 0
                    End If
                    ' From here valor holds base, correction and fine. The interest base below
                    ' depends on whether the fine is stripped out again.
                    valor += multa
                    ' For this firm code, with a discount requested and payment on or before the
                    ' fixed cutoff, interest is computed without discount. The fine above has
                    ' already used the discount.
                    If CadSis.WkCodFirma = 62 And desconto > 0 Then
                        If Pagamento <= CDate("2015-10-31") Then
                            descontomula = 0
                        End If
                    End If
                    If chjuros = True Then
                        ' When the first character of WkAcumulaMulta is "1", interest is charged
                        ' on base plus correction only, and the interest forgiven by the discount
                        ' is added to mcorrecao. Otherwise the fine is part of the interest base,
                        ' and the forgiven interest is not added to mcorrecao.
                        If Mid(CadSis.WkAcumulaMulta, 1, 1) = "1" Then
                            corrigidojuros = objGeral.CalculaJuros(vencimento, Pagamento, valor - multa, dias, datainscricao, 0)
                            juros = objGeral.CalculaJuros(vencimento, Pagamento, valor - multa, dias, datainscricao, descontomula)
                            If corrigidojuros > juros Then
                                mcorrecao += corrigidojuros - juros
                            End If
                        Else
                            corrigidojuros = objGeral.CalculaJuros(vencimento, Pagamento, valor, dias, datainscricao, 0)
                            juros = objGeral.CalculaJuros(vencimento, Pagamento, valor, dias, datainscricao, descontomula)
                        End If
                    Else
                        juros = 0
                    End If
                    valor += juros
                Else
                    ' correcao is zeroed here as well, so the grid shows no correction for debts
                    ' that are not overdue.
                    dias = 0
                    correcao = 0
                    multa = 0
                    juros = 0
                    valor = valoratual
                End If

                ' This runs whether or not the debt is overdue. When a past discount exists and
                ' VerificaCancelamentoDesconto answers "S", the discount is charged back as
                ' interest. For example, a desconto sum of 20.00 raises both juros and valor by
                ' 20.00.
                If Not IsDBNull(drProdutos("desconto")) Then
                    If drProdutos("desconto") > 0 Then
                        If objGeral.VerificaCancelamentoDesconto(drProdutos("sistema"), drProdutos("seqsistema"), drProdutos("cddivida"), drProdutos("cdsubdivida"), Pagamento) = "S" Then
                            juros += drProdutos("desconto")
                            valor += drProdutos("desconto")
                        End If
                    End If
                End If
                ' Cells are added by position, so this order must match the column order of
                ' GridItens. NovoValor later reads these cells by column name.
                Dim selecao As New DataGridViewCheckBoxCell
                ' Every debt starts selected, so NovoValor includes it unless the user clears the
                ' box.
                selecao.Value = True
                dgvNewRow.Cells.Add(selecao)

                Dim sistemaval As New DataGridViewTextBoxCell
                sistemaval.Value = drProdutos("sistema").ToString
                dgvNewRow.Cells.Add(sistemaval)

                Dim cadastroval As New DataGridViewTextBoxCell
                cadastroval.Value = drProdutos("seqsistema").ToString
                dgvNewRow.Cells.Add(cadastroval)

                Dim anoval As New DataGridViewTextBoxCell
                anoval.Value = drProdutos("ano").ToString
                dgvNewRow.Cells.Add(anoval)

                Dim mesval As New DataGridViewTextBoxCell
                mesval.Value = drProdutos("mes").ToString
                dgvNewRow.Cells.Add(mesval)

                Dim parcelaval As New DataGridViewTextBoxCell
                parcelaval.Value = drProdutos("parcela").ToString
                dgvNewRow.Cells.Add(parcelaval)

                Dim divida As New DataGridViewTextBoxCell
                divida.Value = drProdutos("cddivida").ToString
                dgvNewRow.Cells.Add(divida)

                Dim subdivida As New DataGridViewTextBoxCell
                subdivida.Value = drProdutos("cdsubdivida").ToString
                dgvNewRow.Cells.Add(subdivida)

                Dim valorori As New DataGridViewTextBoxCell
                ' The original-value column shows the open base after cancellations, not the raw
                ' valor.
                valorori.Value = valoratual
                dgvNewRow.Cells.Add(valorori)

                Dim correcaoval As New DataGridViewTextBoxCell
                correcaoval.Value = correcao
                dgvNewRow.Cells.Add(correcaoval)

                Dim multaval As New DataGridViewTextBoxCell
                multaval.Value = multa
                dgvNewRow.Cells.Add(multaval)

                Dim jurosval As New DataGridViewTextBoxCell
                jurosval.Value = juros
                dgvNewRow.Cells.Add(jurosval)

                Dim valornovo As New DataGridViewTextBoxCell
                ' The new-value column holds base plus correction, fine, interest and any
                ' charged-back discount.
                valornovo.Value = valor
                dgvNewRow.Cells.Add(valornovo)

                Dim vencimentoval As New DataGridViewTextBoxCell
                vencimentoval.Value = drProdutos("vencimento").ToString
                dgvNewRow.Cells.Add(vencimentoval)

                Dim datainsc As New DataGridViewTextBoxCell
                datainsc.Value = drProdutos("data_inscricao_divida").ToString
                dgvNewRow.Cells.Add(datainsc)

                Dim anocert As New DataGridViewTextBoxCell
                anocert.Value = drProdutos("ano_certidao").ToString
                dgvNewRow.Cells.Add(anocert)

                Dim nrcert As New DataGridViewTextBoxCell
                nrcert.Value = drProdutos("numero_certidao").ToString
                dgvNewRow.Cells.Add(nrcert)

                Dim nrparc As New DataGridViewTextBoxCell
                ' The installment number always starts at zero here.
                nrparc.Value = 0
                dgvNewRow.Cells.Add(nrparc)

                Dim vlcorrigido As New DataGridViewTextBoxCell
                ' This column holds the amount forgiven by the discount on fine and, in
                ' accumulating mode, on interest.
                vlcorrigido.Value = mcorrecao
                dgvNewRow.Cells.Add(vlcorrigido)

                Dim correcao_calc As New DataGridViewTextBoxCell
                correcao_calc.Value = corrigido
                dgvNewRow.Cells.Add(correcao_calc)

                Dim multa_correcao As New DataGridViewTextBoxCell
                multa_correcao.Value = corrigidomulta
                dgvNewRow.Cells.Add(multa_correcao)

                Dim juros_correcao As New DataGridViewTextBoxCell
                juros_correcao.Value = corrigidojuros
                dgvNewRow.Cells.Add(juros_correcao)

                Dim vlcorrecao As New DataGridViewTextBoxCell
                ' The installment sums from the seq table are only displayed and take no part in
                ' the calculation above.
                vlcorrecao.Value = correcaoparc
                dgvNewRow.Cells.Add(vlcorrecao)

                Dim vlmulta As New DataGridViewTextBoxCell
                vlmulta.Value = multaparc
                dgvNewRow.Cells.Add(vlmulta)

                Dim vljuros As New DataGridViewTextBoxCell
                vljuros.Value = jurosparc
                dgvNewRow.Cells.Add(vljuros)

                FrmSimulacaoAtu.GridItens.Rows.Add(dgvNewRow)
                dgvNewRow = Nothing
            Next
            ' The totals are refreshed after all rows are in place. NovoValor reads the resulting
            ' TxtValorCorrigido.
            SomarValorGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Spreads the gap between valoratual and novovalor over the selected rows. A proportional pass
    ''' runs first, then a loop removes the rounding residue until the grid total equals novovalor.
    ''' correjuromula is the total of charges. When it is zero the cut goes into correcao as a share
    ''' of each row's valor. valororiginal must then be non-zero, since Decimal division by zero
    ''' throws.
    ''' </summary>
    Sub NovoValor(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)
        Dim diferenca, multiplicador, dif, tcorrecao, tmulta, tjuros As Decimal
        diferenca = 0
        dif = 0
        multiplicador = 0
        tcorrecao = 0
        tmulta = 0
        tjuros = 0
        ' A positive difference means the total must drop, and a negative one means it must rise.
        diferenca = valoratual - novovalor

        ' The multiplier is the gap as a percentage of the charges, or of the original value when
        ' there are no charges. For example, valoratual 1200, novovalor 1100 and correjuromula 200
        ' give 50.00, so each positive charge is halved.
        If correjuromula > 0 Then
            multiplicador = Round(((diferenca * 100) / correjuromula), 2)
        Else
            multiplicador = Round(((diferenca * 100) / valororiginal), 2)
        End If
        For Each drgrid As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If drgrid.Cells("seleciona").Value = True Then
                If correjuromula = 0 Then
                    ' Without charges, correcao is overwritten with a negative amount that acts as
                    ' a cut on the principal. For example, a multiplier of 10.00 and a row valor
                    ' of 300 give a correcao of -30.
                    If CDec(drgrid.Cells("valor").Value) > 0 Then
                        drgrid.Cells("correcao").Value = Round(((drgrid.Cells("valor").Value / 100) * multiplicador), 2) * -1
                    End If
                Else
                    If CDec(drgrid.Cells("correcao").Value) > 0 Then
                        ' Only positive charges are scaled, so zero or negative ones keep their
                        ' value.
                        drgrid.Cells("correcao").Value -= Round(((drgrid.Cells("correcao").Value / 100) * multiplicador), 2)
                    End If
                    If CDec(drgrid.Cells("multa").Value) > 0 Then
                        drgrid.Cells("multa").Value -= Round(((drgrid.Cells("multa").Value / 100) * multiplicador), 2)
                    End If
                    If CDec(drgrid.Cells("juros").Value) > 0 Then
                        drgrid.Cells("juros").Value -= Round(((drgrid.Cells("juros").Value / 100) * multiplicador), 2)
                    End If
                End If
                ' The row total is rebuilt from its four parts. Unselected rows keep their
                ' previous total.
                drgrid.Cells("corrigido").Value = CDec(drgrid.Cells("valor").Value) + CDec(drgrid.Cells("correcao").Value) + CDec(drgrid.Cells("multa").Value) + CDec(drgrid.Cells("juros").Value)
            End If

        Next

        ' Per-row rounding to cents leaves a small residue. The loop ends only when the summed
        ' total equals novovalor exactly.
        Do
            SomarValorGrid()
            diferenca = 0
            ' Parsing the textbox follows the current culture, so it depends on how SomarValorGrid
            ' formats the total.
            diferenca = CDec(FrmSimulacaoAtu.TxtValorCorrigido.Text) - novovalor
            If diferenca = 0 Then Exit Do
            For Each drgrid As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If drgrid.Cells("seleciona").Value = True Then
                    ' Once the residue is used up, the remaining rows pass through unchanged
                    ' within this sweep.
                    If diferenca <> 0 Then
                        If (diferenca > 0) Then
                            If diferenca <> 0 Then
                                ' A surplus is taken in grid order from correcao, then multa, then
                                ' juros, with each cell clamped at zero. For example, a residue of
                                ' 0.03 against a first-row correcao of 0.02 zeroes it and takes
                                ' 0.01 from that row's fine.
                                If CDec(drgrid.Cells("correcao").Value) > 0 Then
                                    If CDec(drgrid.Cells("correcao").Value) >= diferenca Then
                                        drgrid.Cells("correcao").Value = CDec(drgrid.Cells("correcao").Value) - diferenca
                                        diferenca = 0
                                    Else
                                        diferenca -= drgrid.Cells("correcao").Value
                                        drgrid.Cells("correcao").Value = 0
                                    End If
                                End If
                            End If
                            If diferenca <> 0 Then
                                If CDec(drgrid.Cells("multa").Value) > 0 Then
                                    If CDec(drgrid.Cells("multa").Value) >= diferenca Then
                                        drgrid.Cells("multa").Value = CDec(drgrid.Cells("multa").Value) - diferenca
                                        diferenca = 0
                                    Else
                                        diferenca -= drgrid.Cells("multa").Value
                                        drgrid.Cells("multa").Value = 0
                                    End If
                                End If
                            End If
                            If diferenca <> 0 Then
                                If CDec(drgrid.Cells("juros").Value) > 0 Then
                                    If CDec(drgrid.Cells("juros").Value) >= diferenca Then
                                        drgrid.Cells("juros").Value = CDec(drgrid.Cells("juros").Value) - diferenca
                                        diferenca = 0
                                    Else
                                        diferenca -= drgrid.Cells("juros").Value
                                        drgrid.Cells("juros").Value = 0
                                    End If
                                End If
                            End If
                        Else
                            ' A shortfall is made positive and added entirely to the first
                            ' selected row, even when its correcao is negative.
                            diferenca = diferenca * -1
                            If diferenca <> 0 Then
                                drgrid.Cells("correcao").Value = CDec(drgrid.Cells("correcao").Value) + diferenca
                                diferenca = 0
                            End If
                        End If
                        ' The row total is rebuilt after each adjustment, so the next
                        ' SomarValorGrid sees the new values.
                        drgrid.Cells("corrigido").Value = CDec(drgrid.Cells("valor").Value) + CDec(drgrid.Cells("correcao").Value) + CDec(drgrid.Cells("multa").Value) + CDec(drgrid.Cells("juros").Value)
                    End If
                End If
            Next
            ' What no selected row could absorb is taken from the correcao of the first
            ' selected row, which may then go below zero.
            If diferenca > 0 Then
                For Each drgrid As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                    If drgrid.Cells("seleciona").Value = True Then
                        If diferenca > 0 Then
                            drgrid.Cells("correcao").Value = CDec(drgrid.Cells("correcao").Value) - diferenca
                            drgrid.Cells("corrigido").Value = CDec(drgrid.Cells("valor").Value) + CDec(drgrid.Cells("correcao").Value) + CDec(drgrid.Cells("multa").Value) + CDec(drgrid.Cells("juros").Value)
                            diferenca = 0
                        End If
                    End If
                Next
            End If
        Loop
    End Sub
End Class
