Partial Public Class dbParcelamento

    ''' <summary>
    ''' Works toward a requested total (novovalor) by changing the correction, penalty and interest
    ''' cells of the selected grid rows. First, every selected row is scaled by one shared
    ''' percentage. Then a loop removes or adds the remaining difference until the form's corrected
    ''' total equals the target.
    ''' </summary>
    Public Sub NovoValor(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)
        Dim mvalortemp As Decimal = 0
        Dim mporcentagem As Decimal = 0
        Dim mcorrecao3 As Decimal = 0
        Dim mmulta3 As Decimal = 0
        Dim mjuros1 As Decimal = 0
        Dim mcorrecao2 As Decimal = 0
        ' The percentage is the gap between the current and the requested total, measured against
        ' correjuromula when it is positive, otherwise against valororiginal. Example: gap 50 with
        ' correjuromula 200 gives 25.
        mvalortemp = valoratual - novovalor
        If correjuromula > 0 Then
            mporcentagem = Math.Round((mvalortemp * 100) / correjuromula, 2)
        Else
            mporcentagem = Math.Round((mvalortemp * 100) / valororiginal, 2)
        End If

        ' This first pass only approximates the target, because each row's share is rounded to two
        ' decimals; the loop below absorbs the rounding remainder.
        For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dw.Cells("seleciona").Value = True Then
                ' With no correction, interest or penalty base, the gap is charged as a negative
                ' correction on the principal. Example: valoratual 1000, novovalor 900,
                ' valororiginal 800 gives 12.5%, so a row with valor 400 gets correcao -50.
                If correjuromula = 0 Then
                    If CDec(dw.Cells("valor").Value) > 0 Then
                        dw.Cells("correcao").Value = Math.Round((dw.Cells("valor").Value / 100) * mporcentagem, 2) * -1
                    End If
                Else
                    ' Each positive component keeps (100 - percentage)% of itself. At 25%, a
                    ' correcao of 80 becomes 60. Components at zero or below are left unchanged.
                    If CDec(dw.Cells("correcao").Value) > 0 Then
                        dw.Cells("correcao").Value = dw.Cells("correcao").Value - Math.Round((dw.Cells("correcao").Value / 100) * mporcentagem, 2)
                    End If

                    If CDec(dw.Cells("multa").Value) > 0 Then
                        dw.Cells("multa").Value = dw.Cells("multa").Value - Math.Round((dw.Cells("multa").Value / 100) * mporcentagem, 2)
                    End If

                    If CDec(dw.Cells("juros").Value) > 0 Then
                        dw.Cells("juros").Value = dw.Cells("juros").Value - Math.Round((dw.Cells("juros").Value / 100) * mporcentagem, 2)
                    End If
                End If
                ' corrigido must be rebuilt after every change, because SomarValorGrid totals this
                ' cell and not the component cells.
                dw.Cells("corrigido").Value = CDec(dw.Cells("valor").Value) + CDec(dw.Cells("correcao").Value) + CDec(dw.Cells("multa").Value) + CDec(dw.Cells("juros").Value)
            End If
        Next

        ' The only way out is an exact match between the recomputed total and novovalor, compared
        ' to the cent.
        Do While True
            ' Refreshes TxtValorCorrigido before it is read. That total also includes
            ' TxtHonorario, so the target is compared against items plus fees.
            Call SomarValorGrid()
            mvalortemp = 0
            mvalortemp = CDec(FrmParcelamento.TxtValorCorrigido.Text) - novovalor

            If mvalortemp = 0 Then
                Exit Do
            End If
            For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If dw.Cells("seleciona").Value = True Then

                    ' A positive difference means the total is above target. It is drained from
                    ' correcao, then multa, then juros of each selected row in grid order, until
                    ' it reaches zero. Example: an excess of 30 on a row with correcao 20 and
                    ' multa 15 leaves correcao 0, multa 5 and an excess of 0.
                    If mvalortemp <> 0 Then
                        If mvalortemp > 0 Then
                            If mvalortemp <> 0 Then
                                If CDec(dw.Cells("correcao").Value) > 0 Then
                                    If CDec(dw.Cells("correcao").Value) >= mvalortemp Then
                                        dw.Cells("correcao").Value = CDec(dw.Cells("correcao").Value) - mvalortemp
                                        mvalortemp = 0
                                    Else
                                        mvalortemp = CDec(mvalortemp - dw.Cells("correcao").Value)
                                        dw.Cells("correcao").Value = 0
                                    End If
                                End If
                            End If

                            If mvalortemp <> 0 Then
                                If CDec(dw.Cells("multa").Value) > 0 Then
                                    If CDec(dw.Cells("multa").Value) >= mvalortemp Then
                                        dw.Cells("multa").Value = CDec(dw.Cells("multa").Value) - mvalortemp
                                        mvalortemp = 0
                                    Else
                                        mvalortemp = CDec(mvalortemp - dw.Cells("multa").Value)
                                        dw.Cells("multa").Value = 0
                                    End If
                                End If
                            End If

                            If mvalortemp <> 0 Then
                                If CDec(dw.Cells("juros").Value) > 0 Then
                                    If CDec(dw.Cells("juros").Value) >= mvalortemp Then
                                        dw.Cells("juros").Value = CDec(dw.Cells("juros").Value) - mvalortemp
                                        mvalortemp = 0
                                    Else
                                        mvalortemp = CDec(mvalortemp - dw.Cells("juros").Value)
                                        dw.Cells("juros").Value = 0
                                    End If
                                End If
                            End If
                        Else
                            'mvalortemp * -1 dava erro pq n multiplicava geral
                            mvalortemp = CDec(mvalortemp * -1)
                            If mvalortemp <> 0 Then
                                dw.Cells("correcao").Value = CDec(dw.Cells("correcao").Value) + mvalortemp
                                mvalortemp = 0
                            End If
                        End If
                        dw.Cells("corrigido").Value = CDec(dw.Cells("valor").Value) + CDec(dw.Cells("correcao").Value) + CDec(dw.Cells("multa").Value) + CDec(dw.Cells("juros").Value)
                    End If
                End If
            Next

            ' What no selected row could absorb is taken from the correcao of the first
            ' selected row, which may then go below zero.
            If mvalortemp > 0 Then
                For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
                    If dw.Cells("seleciona").Value = True Then
                        If mvalortemp > 0 Then
                            dw.Cells("correcao").Value = CDec(dw.Cells("correcao").Value) - mvalortemp
                            dw.Cells("corrigido").Value = CDec(dw.Cells("valor").Value) + CDec(dw.Cells("correcao").Value) + CDec(dw.Cells("multa").Value) + CDec(dw.Cells("juros").Value)
                            mvalortemp = 0
                        End If
                    End If
                Next
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Reaches the requested total through the desconto column instead of penalties and interest.
    ''' It is measured against the original value and runs after zerar_multas. Like NovoValor, it
    ''' spreads a proportional first guess and then loops on the remainder.
    ''' </summary>
    Public Sub NovoValorDesc(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)
        Dim mvalortemp As Decimal = 0
        Dim mporcentagem As Decimal = 0
        Dim mcorrecao3 As Decimal = 0
        Dim mmulta3 As Decimal = 0
        Dim mjuros1 As Decimal = 0
        Dim mcorrecao2 As Decimal = 0
        Call zerar_multas()
        ' Here the percentage comes from valororiginal, not valoratual. Example: valororiginal
        ' 1000 and novovalor 850 give 15%, so a row with valor 400 gets desconto 60.
        mvalortemp = valororiginal - novovalor
        mporcentagem = Math.Round((mvalortemp * 100) / valororiginal, 2)

        For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dw.Cells("seleciona").Value = True Then
                dw.Cells("desconto").Value = Math.Round((dw.Cells("valor").Value / 100) * mporcentagem, 2)
                ' Because of the bracketing, desconto is subtracted inside the juros conversion.
                ' The sum is the same as valor + correcao + multa + juros - desconto.
                dw.Cells("corrigido").Value = CDec(dw.Cells("valor").Value) + CDec(dw.Cells("correcao").Value) + CDec(dw.Cells("multa").Value) + CDec(dw.Cells("juros").Value - CDec(dw.Cells("desconto").Value))
            End If
        Next

        ' Same exact-match loop as in NovoValor. Every discount change is followed by a corrigido
        ' rebuild and a new SomarValorGrid, so the next round sees the updated total.
        Do While True
            Call SomarValorGrid()
            mvalortemp = 0
            mvalortemp = CDec(FrmParcelamento.TxtValorCorrigido.Text) - novovalor

            If mvalortemp = 0 Then
                Exit Do
            End If
            For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If dw.Cells("seleciona").Value = True Then

                    If mvalortemp <> 0 Then
                        If mvalortemp > 0 Then
                            If mvalortemp <> 0 Then
                                ' The first selected row absorbs the excess, whatever its
                                ' discount's sign: the discount grows by it, and corrigido drops
                                ' by that amount.
                                dw.Cells("desconto").Value = CDec(dw.Cells("desconto").Value) + mvalortemp
                                mvalortemp = 0
                            End If

                        Else
                            'mvalortemp * -1 dava erro pq n multiplicava geral
                            mvalortemp = CDec(mvalortemp * -1)
                            ' A shortfall lowers the discount of the first selected row, which
                            ' raises that row's corrigido by the same amount.
                            If mvalortemp <> 0 Then
                                dw.Cells("desconto").Value = CDec(dw.Cells("desconto").Value) - mvalortemp
                                mvalortemp = 0
                            End If
                        End If
                        dw.Cells("corrigido").Value = CDec(dw.Cells("valor").Value) + CDec(dw.Cells("correcao").Value) + CDec(dw.Cells("multa").Value) + CDec(dw.Cells("juros").Value) - CDec(dw.Cells("desconto").Value)
                    End If
                End If
            Next
        Loop
    End Sub

    ''' <summary>
    ''' Same discount-based adjustment as NovoValorDesc, but the gap is measured from valoratual,
    ''' and zerar_multas is not called. Penalties and interest already in the grid therefore stay
    ''' part of the total.
    ''' </summary>
    Public Sub NovoValorDesc1(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)
        Dim mvalortemp As Decimal = 0
        Dim mporcentagem As Decimal = 0
        Dim mcorrecao3 As Decimal = 0
        Dim mmulta3 As Decimal = 0
        Dim mjuros1 As Decimal = 0
        Dim mcorrecao2 As Decimal = 0
        ' Example: valoratual 1200, novovalor 1000 and valororiginal 800 give 25%, so a row with
        ' valor 400 gets desconto 100.
        mvalortemp = valoratual - novovalor
        mporcentagem = Math.Round((mvalortemp * 100) / valororiginal, 2)

        For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dw.Cells("seleciona").Value = True Then
                dw.Cells("desconto").Value = Math.Round((dw.Cells("valor").Value / 100) * mporcentagem, 2)
                dw.Cells("corrigido").Value = CDec(dw.Cells("valor").Value) + CDec(dw.Cells("correcao").Value) + CDec(dw.Cells("multa").Value) + CDec(dw.Cells("juros").Value - CDec(dw.Cells("desconto").Value))
            End If
        Next

        ' Repeats until TxtValorCorrigido equals novovalor. Excess and shortfall are handled on
        ' desconto exactly as in NovoValorDesc.
        Do While True
            Call SomarValorGrid()
            mvalortemp = 0
            mvalortemp = CDec(FrmParcelamento.TxtValorCorrigido.Text) - novovalor

            If mvalortemp = 0 Then
                Exit Do
            End If
            For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If dw.Cells("seleciona").Value = True Then

                    If mvalortemp <> 0 Then
                        If mvalortemp > 0 Then
                            If mvalortemp <> 0 Then
                                dw.Cells("desconto").Value = CDec(dw.Cells("desconto").Value) + mvalortemp
                                mvalortemp = 0
                            End If

                        Else
                            'mvalortemp * -1 dava erro pq n multiplicava geral
                            mvalortemp = CDec(mvalortemp * -1)
                            If mvalortemp <> 0 Then
                                dw.Cells("desconto").Value = CDec(dw.Cells("desconto").Value) - mvalortemp
                                mvalortemp = 0
                            End If
                        End If
                        dw.Cells("corrigido").Value = CDec(dw.Cells("valor").Value) + CDec(dw.Cells("correcao").Value) + CDec(dw.Cells("multa").Value) + CDec(dw.Cells("juros").Value) - CDec(dw.Cells("desconto").Value)
                    End If
                End If
            Next
        Loop
    End Sub

    ''' <summary>
    ''' Totals every amount column over the selected rows only and writes each total to its form
    ''' field. The adjustment loops above depend on this, since they read TxtValorCorrigido after
    ''' each pass.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim mvalor As Decimal = 0
        Dim mcorrecao As Decimal = 0
        Dim mmulta As Decimal = 0
        Dim mjuros As Decimal = 0
        Dim mcorrigido As Decimal = 0
        Dim mdesconto As Decimal = 0
        Dim mvalordesconto As Decimal = 0
        Dim mcorrecaooriginal As Decimal = 0
        Dim mmultaoriginal As Decimal = 0
        Dim mjurosoriginal As Decimal = 0

        ' Unticked rows contribute nothing, so with no selection every total is written as 0.00.
        For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dw.Cells("seleciona").Value = True Then
                ' Cell values are summed as they stand, so each summed cell must hold a number.
                mvalor = mvalor + dw.Cells("valor").Value
                mcorrecao = mcorrecao + dw.Cells("correcao").Value
                mmulta = mmulta + dw.Cells("multa").Value
                mjuros = mjuros + dw.Cells("juros").Value
                mdesconto = mdesconto + dw.Cells("desconto").Value
                ' The grand total comes from the corrigido cells, so a row whose corrigido was not
                ' rebuilt after editing its components would make this figure stale.
                mcorrigido = mcorrigido + dw.Cells("corrigido").Value
                mvalordesconto = mvalordesconto + dw.Cells("valor_desconto").Value
                mcorrecaooriginal = mcorrecaooriginal + dw.Cells("correcao_original").Value
                mmultaoriginal = mmultaoriginal + dw.Cells("multa_original").Value
                mjurosoriginal = mjurosoriginal + dw.Cells("juros_original").Value
            End If
        Next

        FrmParcelamento.TxtValor.Text = FormatNumber(mvalor, 2)
        FrmParcelamento.TxtCorrecao.Text = FormatNumber(mcorrecao, 2)
        FrmParcelamento.TxtMulta.Text = FormatNumber(mmulta, 2)
        FrmParcelamento.TxtJuros.Text = FormatNumber(mjuros, 2)
        FrmParcelamento.TxtVlDesc.Text = FormatNumber(mdesconto, 2)
        ' TxtHonorario must already hold a number, normally set by SomarHonorarioGrid. CDec on
        ' empty or non-numeric text throws, which aborts the whole adjustment.
        FrmParcelamento.TxtValorCorrigido.Text = FormatNumber(mcorrigido + CDec(FrmParcelamento.TxtHonorario.Text), 2)
        FrmParcelamento.txtvalor_desconto.Text = FormatNumber(mvalordesconto, 2)
        FrmParcelamento.TxtCorrecao_Original.Text = FormatNumber(mcorrecaooriginal, 2)
        FrmParcelamento.TxtMulta_Original.Text = FormatNumber(mmultaoriginal, 2)
        FrmParcelamento.TxtJuros_Original.Text = FormatNumber(mjurosoriginal, 2)
    End Sub

    ''' <summary>
    ''' Adds up the honorario cell of the selected rows, shows it in TxtHonorario and returns the
    ''' same sum. Calling it before SomarValorGrid lets the corrected total include the current
    ''' fees.
    ''' </summary>
    Public Function SomarHonorarioGrid()
        Dim mhonorario As Decimal = 0
        For Each dw As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dw.Cells("seleciona").Value = True Then
                mhonorario = mhonorario + dw.Cells("honorario").Value
            End If
        Next

        ' The fee total is stored as formatted text, and SomarValorGrid reads it back with CDec.
        FrmParcelamento.TxtHonorario.Text = FormatNumber(mhonorario, 2)
        Return mhonorario
    End Function

End Class
