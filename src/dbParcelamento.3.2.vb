' Adjusts the selected rows of the FrmParcelamento grid so that the form's corrected total equals
' a requested new value. NovoValor does this by scaling each row's correcao, multa and juros,
' while NovoValorDesc and NovoValorDesc1 set a per-row desconto instead. Each method first spreads
' a percentage over the selected rows. It then loops: SomarValorGrid writes the column totals of
' selected rows into the form's text boxes, the total is read back from TxtValorCorrigido, and the
' rounding remainder is pushed into row cells until none is left. A row takes part only when its
' seleciona cell is True.
Partial Public Class dbParcelamento

    ''' <summary>
    ''' Scales the charges of selected rows by the percentage the new value cuts from the base.
    ''' Example: valoratual 1200, novovalor 1000 and correjuromula 200 give diferenca 200 and
    ''' porcentagem 100, so every positive correcao, multa and juros drops to zero. A positive
    ''' diferenca lowers amounts, and a negative one raises them.
    ''' </summary>
    Public Sub NovoValor(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)

        Dim diferenca As New Decimal

        Dim porcentagem As New Decimal
        Dim valorcorrecao As New Decimal
        Dim valormulta As New Decimal
        Dim valorjuros As New Decimal

        diferenca = valoratual - novovalor
        ' The charges total is the base when there is one; otherwise valor itself is the base.
        ' Decimal division throws DivideByZeroException if the chosen base is zero.
        If correjuromula > 0 Then
            porcentagem = Math.Round((diferenca * 100) / correjuromula, 2) 'pegar a porcetagem do novo valor do acordo com o corrigido
        Else
            porcentagem = Math.Round((diferenca * 100) / valororiginal, 2) 'pegar a porcetagem do novo valor do acordo com o valor original
        End If


        For Each item As DataGridViewRow In FrmParcelamento.GridItens.Rows

            If item.Cells("seleciona").Value = True Then
                ' With no charges to shrink, the reduction is written into correcao as a negative
                ' share of valor, replacing whatever correcao held. Example: valor 500 and
                ' porcentagem 20 give correcao -100.
                If correjuromula = 0 Then
                    If item.Cells("valor").Value > 0 Then
                        item.Cells("correcao").Value = Math.Round((item.Cells("valor").Value / 100 * porcentagem), 2) * -1
                    End If
                Else
                    ' Only positive charges are reduced, each by its own share, so zero or
                    ' negative cells are left as they are.
                    If item.Cells("correcao").Value > 0 Then
                        item.Cells("correcao").Value = item.Cells("correcao").Value - Math.Round((item.Cells("correcao").Value / 100 * porcentagem), 2)
                    End If

                    If item.Cells("multa").Value > 0 Then
                        item.Cells("multa").Value = item.Cells("multa").Value - Math.Round((item.Cells("multa").Value / 100 * porcentagem), 2)
                    End If

                    If item.Cells("juros").Value > 0 Then
                        item.Cells("juros").Value = item.Cells("juros").Value - Math.Round((item.Cells("juros").Value / 100 * porcentagem), 2)
                    End If
                End If

                ' This row total leaves out desconto and honorario. Honorario enters only the form
                ' total built by SomarValorGrid.
                item.Cells("corrigido").Value = item.Cells("valor").Value + item.Cells("correcao").Value + item.Cells("multa").Value + item.Cells("juros").Value

            End If

        Next

' Rounding each row to two places can leave the grid total a few cents off novovalor. Control
' returns here after every correction pass and leaves only when the re-summed total matches
' exactly.
nv0:
        SomarValorGrid()
        diferenca = 0
        ' TxtValorCorrigido includes TxtHonorario, so the honorario counts toward the total
        ' compared with novovalor.
        diferenca = CDec(FrmParcelamento.TxtValorCorrigido.Text) - novovalor


        If diferenca <> 0 Then

            For Each item As DataGridViewRow In FrmParcelamento.GridItens.Rows

                If item.Cells("seleciona").Value = True Then

                    ' Once the difference is absorbed it is set to zero, so every later row in
                    ' this pass is left untouched.
                    If diferenca <> 0 Then
                        ' When the total is too high, the excess is taken from correcao, then
                        ' multa, then juros of each selected row in grid order. No amount goes
                        ' below zero in this step.
                        If diferenca > 0 Then


                            If diferenca <> 0 Then
                                If item.Cells("correcao").Value > 0 Then
                                    ' Not (x < d) means the cell holds at least the remaining
                                    ' difference, so it can take all of it and stay at or above
                                    ' zero.
                                    If Not (item.Cells("correcao").Value < diferenca) Then
                                        item.Cells("correcao").Value = item.Cells("correcao").Value - diferenca
                                        diferenca = 0
                                    Else
                                        diferenca = diferenca - item.Cells("correcao").Value
                                        item.Cells("correcao").Value = 0 'zero a correcao
                                    End If

                                End If

                            End If

                            If diferenca <> 0 Then
                                If item.Cells("multa").Value > 0 Then
                                    If Not (item.Cells("multa").Value < diferenca) Then
                                        item.Cells("multa").Value = item.Cells("multa").Value - diferenca
                                        diferenca = 0
                                    Else
                                        diferenca = diferenca - item.Cells("multa").Value
                                        item.Cells("multa").Value = 0
                                    End If
                                End If

                            End If

                            If diferenca <> 0 Then
                                If item.Cells("juros").Value > 0 Then
                                    If Not (item.Cells("juros").Value < diferenca) Then
                                        item.Cells("juros").Value = item.Cells("juros").Value - diferenca
                                        diferenca = 0
                                    Else
                                        diferenca = diferenca - item.Cells("juros").Value
                                        item.Cells("juros").Value = 0
                                    End If
                                End If

                            End If

                        Else 'SE FOR NEGATIVO
                            ' When the total is too low, the shortfall is added to the correcao of
                            ' the first selected row, even when that correcao is negative.
                            diferenca = diferenca * -1

                            If diferenca <> 0 Then

                                item.Cells("correcao").Value = item.Cells("correcao").Value + diferenca
                                diferenca = 0
                            End If

                        End If

                        ' This runs only for rows reached while a difference was still pending.
                        ' Rows after that keep their existing corrigido.
                        item.Cells("corrigido").Value = item.Cells("valor").Value + item.Cells("correcao").Value + item.Cells("multa").Value + item.Cells("juros").Value

                    End If

                End If

            Next

            ' What no selected row could absorb is taken from the correcao of the first
            ' selected row, which may then go below zero.
            If diferenca > 0 Then
                For Each item As DataGridViewRow In FrmParcelamento.GridItens.Rows
                    If item.Cells("seleciona").Value = True Then
                        If diferenca > 0 Then
                            item.Cells("correcao").Value = item.Cells("correcao").Value - diferenca
                            item.Cells("corrigido").Value = item.Cells("valor").Value + item.Cells("correcao").Value + item.Cells("multa").Value + item.Cells("juros").Value
                            diferenca = 0
                        End If
                    End If
                Next
            End If

            ' Jumps back to re-sum the grid and test the total again after this pass's changes.
            GoTo nv0

        End If

    End Sub

    ''' <summary>
    ''' Zeroes the charges of the selected rows, then gives each a desconto proportional to its
    ''' valor. Example: valororiginal 1000 and novovalor 900 give porcentagem 10, so a row with
    ''' valor 400 gets desconto 40 and corrigido 360.
    ''' </summary>
    Public Sub NovoValorDesc(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)

        Dim diferenca As New Decimal
        'pegar todos os marcados e zerar as multas

        Dim porcentagem As New Decimal
        Dim valorcorrecao As New Decimal
        Dim valormulta As New Decimal
        Dim valorjuros As New Decimal

        ' Charges must be cleared before corrigido is computed, so that each row's corrigido is
        ' simply valor minus desconto.
        zerar_multas()
        diferenca = valororiginal - novovalor
        porcentagem = Math.Round((diferenca * 100) / valororiginal, 2) 'pegar a porcetagem do novo valor do acordo com o valor original
        For Each item As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If item.Cells("seleciona").Value = True Then
                ' This replaces any earlier desconto rather than adding to it.
                item.Cells("desconto").Value = Math.Round((item.Cells("valor").Value / 100 * porcentagem), 2)
                ' Writing juros minus desconto is the same as subtracting desconto from the row
                ' sum.
                item.Cells("corrigido").Value = item.Cells("valor").Value + item.Cells("correcao").Value + item.Cells("multa").Value + (item.Cells("juros").Value - item.Cells("desconto").Value)
            End If
        Next
nv0:
        SomarValorGrid()
        diferenca = 0
        ' What remains here is the rounding leftover from the per-row desconto, plus anything that
        ' honorario adds to the form total.
        diferenca = CDec(FrmParcelamento.TxtValorCorrigido.Text) - novovalor


        If diferenca <> 0 Then

            For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows

                If dr.Cells("seleciona").Value = True Then

                    If diferenca <> 0 Then
                        ' A total above novovalor raises the desconto of the first selected row by
                        ' the excess. A total below it lowers that desconto by the shortfall.
                        ' Either way the whole difference lands on one row.
                        If diferenca > 0 Then

                            If diferenca <> 0 Then
                                dr.Cells("desconto").Value = dr.Cells("desconto").Value + diferenca
                                diferenca = 0

                            End If

                        Else 'SE FOR NEGATIVO
                            diferenca = diferenca * -1

                            If diferenca <> 0 Then

                                dr.Cells("desconto").Value = dr.Cells("desconto").Value - diferenca
                                diferenca = 0
                            End If
                        End If
                        ' Unlike NovoValor, this row total subtracts desconto.
                        dr.Cells("corrigido").Value = dr.Cells("valor").Value + dr.Cells("correcao").Value + dr.Cells("multa").Value + dr.Cells("juros").Value - dr.Cells("desconto").Value
                    End If
                End If
            Next

            ' Re-sums the grid after the correction; the next pass should find a zero difference
            ' unless the total still fails to match.
            GoTo nv0
        End If

    End Sub


    ''' <summary>
    ''' Works like NovoValorDesc but keeps the existing charges. The percentage comes from
    ''' valoratual minus novovalor, taken over valororiginal. Example: valoratual 1300, novovalor
    ''' 1000 and valororiginal 1000 give porcentagem 30, so a row with valor 1000 gets desconto 300
    ''' while its charges stay in corrigido.
    ''' </summary>
    Public Sub NovoValorDesc1(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)

        Dim diferenca As New Decimal

        Dim porcentagem As New Decimal
        Dim valorcorrecao As New Decimal
        Dim valormulta As New Decimal
        Dim valorjuros As New Decimal

        diferenca = valoratual - novovalor
        porcentagem = Math.Round((diferenca * 100) / valororiginal, 2) 'pegar a porcetagem do novo valor do acordo com o valor original

        For Each item As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If item.Cells("seleciona").Value = True Then
                ' As in NovoValorDesc, any previous desconto is replaced.
                item.Cells("desconto").Value = Math.Round((item.Cells("valor").Value / 100 * porcentagem), 2)
                item.Cells("corrigido").Value = item.Cells("valor").Value + item.Cells("correcao").Value + item.Cells("multa").Value + (item.Cells("juros").Value - item.Cells("desconto").Value)
            End If
        Next
nv0:
        SomarValorGrid()
        diferenca = 0
        ' The remainder is settled on the first selected row's desconto, the same way as in
        ' NovoValorDesc.
        diferenca = CDec(FrmParcelamento.TxtValorCorrigido.Text) - novovalor


        If diferenca <> 0 Then

            For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows

                If dr.Cells("seleciona").Value = True Then

                    If diferenca <> 0 Then
                        If diferenca > 0 Then

                            If diferenca <> 0 Then
                                dr.Cells("desconto").Value = dr.Cells("desconto").Value + diferenca
                                diferenca = 0

                            End If

                        Else 'SE FOR NEGATIVO
                            diferenca = diferenca * -1

                            If diferenca <> 0 Then

                                dr.Cells("desconto").Value = dr.Cells("desconto").Value - diferenca
                                diferenca = 0
                            End If
                        End If
                        dr.Cells("corrigido").Value = dr.Cells("valor").Value + dr.Cells("correcao").Value + dr.Cells("multa").Value + dr.Cells("juros").Value - dr.Cells("desconto").Value
                    End If
                End If
            Next

            GoTo nv0
        End If

    End Sub

    ''' <summary>
    ''' Sums each grid column over the selected rows only and writes the totals to the form's text
    ''' boxes, formatted to two decimal places. With no row selected, every total is zero. All three
    ''' adjustment methods rely on the TxtValorCorrigido it writes as their loop test.
    ''' </summary>
    Sub SomarValorGrid()
        Dim valor As New Decimal
        Dim correcao As New Decimal
        Dim multa As New Decimal
        Dim juros As New Decimal
        Dim desconto As New Decimal
        Dim valorcorrigido As New Decimal

        Dim valordesconto As New Decimal

        Dim correcao_orignal As New Decimal
        Dim multa_original As New Decimal
        Dim juros_original As New Decimal

        For Each item As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If item.Cells("seleciona").Value = True Then

                valor += item.Cells("valor").Value
                correcao += item.Cells("correcao").Value
                multa += item.Cells("multa").Value
                juros += item.Cells("juros").Value
                desconto += item.Cells("desconto").Value

                valorcorrigido += item.Cells("corrigido").Value

                valordesconto += item.Cells("valor_desconto").Value

                correcao_orignal += item.Cells("correcao_original").Value
                multa_original += item.Cells("multa_original").Value
                juros_original += item.Cells("juros_original").Value
            End If
        Next

        FrmParcelamento.TxtValor.Text = FormatNumber(valor, 2)
        FrmParcelamento.TxtCorrecao.Text = FormatNumber(correcao, 2)
        FrmParcelamento.TxtMulta.Text = FormatNumber(multa, 2)
        FrmParcelamento.TxtJuros.Text = FormatNumber(juros, 2)
        FrmParcelamento.TxtVlDesc.Text = FormatNumber(desconto, 2)
        ' The honorario from TxtHonorario is added on top of the sum of corrigido, so the form
        ' total is more than the grid rows alone.
        FrmParcelamento.TxtValorCorrigido.Text = FormatNumber(valorcorrigido, 2) + CDec(FrmParcelamento.TxtHonorario.Text)


        FrmParcelamento.txtvalor_desconto.Text = FormatNumber(valordesconto, 2)
        FrmParcelamento.TxtCorrecao_Original.Text = FormatNumber(correcao_orignal, 2)
        FrmParcelamento.TxtMulta_Original.Text = FormatNumber(multa_original, 2)
        FrmParcelamento.TxtJuros_Original.Text = FormatNumber(juros_original, 2)
    End Sub

    ''' <summary>
    ''' Sets correcao, multa and juros, and their _original columns, to zero on selected rows, and
    ''' shows 0.00 in the matching totals. It leaves desconto, valor_desconto, corrigido and
    ''' TxtValorCorrigido alone, so the caller must recompute corrigido and call SomarValorGrid
    ''' afterwards.
    ''' </summary>
    Sub zerar_multas()
        Dim correcao As New Decimal
        Dim multa As New Decimal
        Dim juros As New Decimal
        Dim desconto As New Decimal
        Dim valorcorrigido As New Decimal

        For Each item As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If item.Cells("seleciona").Value = True Then
                item.Cells("correcao").Value = 0
                item.Cells("multa").Value = 0
                item.Cells("juros").Value = 0
                item.Cells("correcao_original").Value = 0
                item.Cells("multa_original").Value = 0
                item.Cells("juros_original").Value = 0
            End If
        Next

        ' These boxes are set directly because the charge totals of the selected rows are now
        ' known to be zero.
        FrmParcelamento.TxtCorrecao.Text = FormatNumber(0, 2)
        FrmParcelamento.TxtMulta.Text = FormatNumber(0, 2)
        FrmParcelamento.TxtJuros.Text = FormatNumber(0, 2)

        FrmParcelamento.TxtCorrecao_Original.Text = FormatNumber(0, 2)
        FrmParcelamento.TxtMulta_Original.Text = FormatNumber(0, 2)
        FrmParcelamento.TxtJuros_Original.Text = FormatNumber(0, 2)
    End Sub

End Class
