Partial Public Class FrmParcelamento
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------------------------
    'Variáveis 
    '---------------------------------------------------------------------------------------------

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        ' Person type of the taxpayer, passed to CalculaParametros; it stays an empty string when
        ' no taxpayer code is typed, and CInt throws if the typed code is not numeric.
        Dim wTipo
        If TxtContribuinte.Text <> "" Then
            wTipo = objParcelamento.BuscaTipoPessoa(CInt(TxtContribuinte.Text))
        Else
            wTipo = ""
        End If
        If TxtQtdParcela.Value > 1 Then
            ' The 400,00 first-installment offer appears only for WkCodFirma 15, when no
            ' first-installment share is typed yet and WPorcentagemPrimeira is still empty,
            ' meaning the clerk has not declined the offer since the last single-installment run.
            If WkCodFirma = 15 And txtprimeira.Text = "" And WPorcentagemPrimeira = "" Then
                Dim wValorCorrigido As Decimal
                wValorCorrigido = CDec(TxtValorCorrigido.Text)
                If wValorCorrigido > 400 Then
                    If MsgBox("Calcular Primeira Parcela com valor de 400,00?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' Starts from the percentage that makes the first installment exactly 400
                        ' (40000 is 400 times 100), then climbs in 0,01 steps while the result is
                        ' still under 400. For 3000: 13,33% gives 399,90, so it moves to 13,34%,
                        ' giving 400,20, and stops.
                        Dim wPrmParcela As Decimal = Math.Round(40000 / wValorCorrigido, 2)
                        Dim x As Decimal
                        While True
                            x = (wValorCorrigido * wPrmParcela) / 100
                            If x < 400 Then
                                wPrmParcela = wPrmParcela + 0.01
                            Else
                                Exit While
                            End If
                        End While
                        txtprimeira.Text = wPrmParcela
                    Else
                        ' "N" remembers the refusal, so the question is not asked again until a
                        ' click with one installment or fewer clears it.
                        WPorcentagemPrimeira = "N"
                        txtprimeira.Text = ""
                    End If
                End If
            End If
            ' Runs after the 400,00 offer, so a down payment overwrites any share set there. The
            ' climb is the same, but the starting percentage is not rounded and each check rounds
            ' to cents: 250 on 1000 gives 25% and stops at once.
            If TxtVlrEntrada.Text <> "" Then
                If CDec(TxtVlrEntrada.Text) > 0 Then
                    Dim wValorCorrigido As Decimal = CDec(TxtValorCorrigido.Text)
                    Dim wPrmParcela As Decimal = (CDec(TxtVlrEntrada.Text) * 100) / wValorCorrigido
                    Dim x As Decimal
                    While True
                        x = Math.Round((wValorCorrigido * wPrmParcela) / 100, 2)
                        If x < CDec(TxtVlrEntrada.Text) Then
                            wPrmParcela = wPrmParcela + 0.01
                        Else
                            Exit While
                        End If
                    End While
                    txtprimeira.Text = wPrmParcela
                Else
                    ' A down payment of zero or less writes 0 as the share.
                    txtprimeira.Text = 0
                End If
            End If
            '*********************
            If WVerificaParametros = "S" Then
                objParcelamento.CalculaParametros(TxtQtdParcela.Value, TxtVencimento.Value.Date, CmbSistema.SelectedValue, wTipo)
            End If
            '*********************
            objParcelamento.CalcularSimulacaoCorreto(TxtDataParcelamento.Value, TxtVencimento.Value, TxtQtdParcela.Value, CmbContribuinte.SelectedValue, TxtValorCorrigido.Text, TxtHonorario.Text)
            PainelSimulacao.Visible = True

            Dim v_valor As Object = TxtValorLimite.Text

            '********************************
            If v_valor > 0 And TxtQtdParcela.Value > 1 Then
                If CDec(GridSimulacao.Rows(0).Cells("p_valor").Value) < v_valor Then
                    MsgBox("Valor da parcela inferior ao valor limite configurado no sistema!")
                    TxtQtdParcela.Value = TxtQtdParcela.Value - 1
                    TxtValorLimite.Text = 0
                End If
            End If
        Else
            ' With one installment or fewer, the share and the refusal flag are cleared and the
            ' simulation is hidden.
            txtprimeira.Text = ""
            WPorcentagemPrimeira = ""
            PainelSimulacao.Visible = False
            If WVerificaParametros = "S" Then
                objParcelamento.CalculaParametros(TxtQtdParcela.Value, TxtVencimento.Value.Date, CmbSistema.SelectedValue, wTipo)
            End If
            TxtValorLimite.Text = 0
        End If
        ' The down-payment panel closes after every click, whichever branch ran.
        FrameEntrada.Visible = False
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        ' The panel toggles only when there are items and the corrected value text is not "0,00";
        ' showing it moves focus to the down-payment field.
        If GridItens.Rows.Count = 0 Then Exit Sub
        If TxtValorCorrigido.Text <> "0,00" Then
            If FrameEntrada.Visible = True Then
                FrameEntrada.Visible = False
            Else
                FrameEntrada.Visible = True
                TxtVlrEntrada.Focus()
            End If
        End If
    End Sub

    Private Sub GridItens_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub TxtValorCorrigido_TextChanged(sender As Object, e As EventArgs) Handles TxtValorCorrigido.TextChanged

    End Sub

    Private Sub TxtVlDesc_TextChanged(sender As Object, e As EventArgs) Handles TxtVlDesc.TextChanged

    End Sub
End Class
