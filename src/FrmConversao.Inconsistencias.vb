' Reconciles the installment sequence table tb_cadastro_financeiro_seq against
' tb_cadastro_financeiro in two separate runs started from the form. Gerar_Inconsistencia walks
' the parceled installments and has verifica copy each one's cddivida/cdsubdivida onto its
' matching seq row. Button2_Click groups parceled rows by debt code and payment date. For each
' group it compares the original debt total minus the parceled total with the correction, interest
' and fine already recorded. Any gap, with its percentage, goes to CorrigirMultaJurosSeq, which
' spreads it over the seq rows through the atualiza_* helpers. Every method shares the form's conn
' with no transaction, so updates already run stay in place when a later step fails.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads every installment with tp_par above zero, ordered by plan, debt, year, month and
    ''' installment, and lets verifica align each one. DoEvents keeps the form and the status label
    ''' responsive during the long loop. The success message appears however many rows verifica
    ''' failed on, because verifica swallows its own errors.
    ''' </summary>
    Public Sub Gerar_Inconsistencia()
        Dim sTabela As New DataSet
        Dim s01 As String = ""
        Dim valor_total_parcelamento As Decimal = 0
        Dim valor_correcao As Decimal = 0
        s01 = "select * from tb_cadastro_financeiro where tp_par > 0 order by tp_par,wcddivida,ano,mes,parcela"
        Dim DA As New SqlDataAdapter(s01, conn)
        DA.Fill(sTabela)

        For Each row As DataRow In sTabela.Tables(0).Rows
            valor_total_parcelamento = 0
            valor_correcao = 0

            verifica(row("tp_par"), row("wcddivida"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"))

            Application.DoEvents()
        Next
        MsgBox("Conversão Gerada com Sucesso!", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Finds the seq row with the same plan, debt code, year, month and installment, and rewrites
    ''' its cddivida/cdsubdivida when either differs from the financial row. If no seq row matches,
    ''' Rows(0) throws, the Catch closes the connection and the installment is passed over without a
    ''' status update. Any other failure takes the same path.
    ''' </summary>
    Public Sub verifica(ByVal tp_par As Integer, ByVal cod_divida As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida_finan As Integer, ByVal cdsubdivida_finan As Integer)
        Try
            'selecionar divida
            Dim sTabela2 As New DataSet
            Dim DA2 As New SqlDataAdapter("Select cddivida,cdsubdivida from tb_cadastro_financeiro_seq where tp_par=@sistema and cod_divida=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela", conn)
            DA2.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = tp_par
            DA2.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cod_divida
            DA2.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            DA2.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            DA2.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            DA2.Fill(sTabela2)
            If sTabela2.Tables.Count > 0 Then
                Dim objTabela As DataRow = sTabela2.Tables(0).Rows(0)
                ' Or evaluates both comparisons, and a single differing code is enough to rewrite
                ' both columns of the seq row.
                If objTabela("cddivida") <> cddivida_finan Or objTabela("cdsubdivida") <> cdsubdivida_finan Then
                    Dim cmd As New SqlCommand("", conn)
                    cmd.CommandText = "update tb_cadastro_financeiro_seq set cddivida = @cddivida,cdsubdivida = @cdsubdivida where tp_par=@sistema and cod_divida=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela"
                    cmd.Parameters.Add("@sistema", SqlDbType.BigInt).Value = tp_par
                    cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cod_divida
                    cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida_finan
                    cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida_finan
                    ' The adapter leaves the connection as it found it, so the connection is
                    ' opened here only for the update and closed straight after it.
                    conn.Open()
                    cmd.ExecuteNonQuery()
                    cmd = Nothing
                    conn.Close()
                End If
            End If
            ' The status shows plan, debt code and installment, and is repainted at once because
            ' the loop in Gerar_Inconsistencia holds the UI thread.
            lblstatus.Text = tp_par & "-" & cod_divida & " Parcela: " & parcela
            lblstatus.Refresh()
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' For each debt code, system and payment date, the original debt total minus the parceled
    ''' total should equal the charges booked on the original rows plus those on the new
    ''' installments. Groups where this fails get the signed gap written back through
    ''' CorrigirMultaJurosSeq.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim sTabela As New DataSet
        Dim s01 As String = ""
        Dim valor_total_parcelamento As Decimal = 0
        Dim diferenca_parc As Decimal = 0
        Dim sistema_resulta As Integer = 0
        Dim codigo_sequencial_resulta As Double = 0
        Dim data_inscricao_divida_resulta As Date
        Dim soma_valor As Decimal = 0
        Dim soma_valor_orig_div As Decimal = 0
        Dim diferenca_orig_div As Decimal = 0
        Dim somaValor_new As Decimal = 0
        Dim soma_parc_novo As Decimal = 0
        Dim valor_diferenca As Decimal = 0
        Dim porcentagem_diferenca As Decimal = 0
        ' Each result row is one debt code and system at one payment date, with total_parcelado
        ' the sum of the parceled values; only rows from a fixed payment date onward, with a
        ' parceling date and a debt code, take part.
        s01 = "select wcoddivlan,sistema,pagamento,sum(valor) as total_parcelado from tb_cadastro_financeiro where pagamento>='2014-01-01' and not data_parcelamento is null and not wcoddivlan is null group by wcoddivlan,sistema,pagamento order by pagamento"
        Dim DA As New SqlDataAdapter(s01, conn)
        DA.Fill(sTabela)

        ' The button stays disabled for the whole run, and the Finally re-enables it even when
        ' SomaValor or SomaValorCorreMultaJur rethrows; such an exception ends the loop and skips
        ' the final message.
        Button2.Enabled = False
        Try
        For Each row As DataRow In sTabela.Tables(0).Rows

            valor_total_parcelamento = 0
            diferenca_parc = 0
            sistema_resulta = row("sistema")
            codigo_sequencial_resulta = row("wcoddivlan")
            data_inscricao_divida_resulta = row("pagamento")
            soma_valor = row("total_parcelado")

            ' The payment date is passed as data_inscricao_divida and the group code as wcddivida,
            ' so this totals the original debt rows that the installment plan replaced.
            soma_valor_orig_div = SomaValor(sistema_resulta, codigo_sequencial_resulta, data_inscricao_divida_resulta)

            ' Skipping zero totals also keeps valorpocentagem from dividing by zero.
            If soma_valor_orig_div = 0 Then
                'dividas Zeradas
                Application.DoEvents()
                Continue For
            End If
            If codigo_sequencial_resulta = 13129 Then
                MsgBox("f")
            End If
            ' Example: original rows 1000.00 and parceled 900.00 give a gap of 100.00 before
            ' charges are considered.
            diferenca_orig_div = soma_valor_orig_div - soma_valor

            somaValor_new = SomaValorCorreMultaJur(sistema_resulta, codigo_sequencial_resulta, data_inscricao_divida_resulta)
            ' Charges already booked on the new installments are added to the gap before it is
            ' compared with the original charges.
            soma_parc_novo = SomaCorreJurMul_ParctoNovo(sistema_resulta, codigo_sequencial_resulta)
            If soma_parc_novo <> 0 Then
                diferenca_orig_div = diferenca_orig_div + soma_parc_novo
            End If
            ' The test is exact Decimal equality, so even a one-cent gap goes on to correction.
            If diferenca_orig_div = somaValor_new Then
                'correcao ok
                Application.DoEvents()
                Continue For
            End If

            ' valor_diferenca adds up the signed gaps of all corrected groups and is used only in
            ' the closing message.
            valor_diferenca = valor_diferenca + (diferenca_orig_div - somaValor_new)
            diferenca_parc = (diferenca_orig_div - somaValor_new)
            ' Example: original 1000.00, gap 100.00 and charges 90.00 give diferenca_parc 10.00;
            ' valorpocentagem returns -1, made 1 below.
            porcentagem_diferenca = valorpocentagem(soma_valor_orig_div, diferenca_parc)
            ' Only the size of the percentage is used further on; the sign of diferenca_parc alone
            ' tells CorrigirMultaJurosSeq which way to adjust.
            If porcentagem_diferenca < 0 Then
                porcentagem_diferenca = porcentagem_diferenca * -1
            End If
            'grava correcao
            CorrigirMultaJurosSeq(sistema_resulta, codigo_sequencial_resulta, diferenca_parc, porcentagem_diferenca)
            Application.DoEvents()
        Next
        Finally
            Button2.Enabled = True
        End Try
        MsgBox("Conversão Gerada com Sucesso: " & valor_diferenca, MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Returns the negated share of diferenca in valor_parc as a percentage. Example: valor_parc
    ''' 1000.00 and diferenca 10.00 give -1. The return type is left undeclared, so the value comes
    ''' back as Object.
    ''' </summary>
    Public Function valorpocentagem(valor_parc As Decimal, diferenca As Decimal)
        Dim valorporcentagem As Decimal = 0
        diferenca = diferenca * -1
        valorporcentagem = (diferenca * 100) / valor_parc
        Return valorporcentagem
    End Function
    ''' <summary>
    ''' Sums valor over the rows of one system, debt code and inscription date, returning 0 when
    ''' nothing matches.
    ''' </summary>
    Public Function SomaValor(sistema As Integer, wcddivida As Double, data_inscricao_divida As DateTime)
        Dim resultado As Decimal = 0
        Try
            'selecionar divida
            Dim sTabela2 As New DataSet
            Dim DA2 As New SqlDataAdapter("select sum(valor) from tb_cadastro_financeiro where sistema= @sistema and wcddivida=@wcddivida and data_inscricao_divida=@data_inscricao_divida", conn)
            DA2.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            DA2.SelectCommand.Parameters.Add("@wcddivida", SqlDbType.BigInt).Value = wcddivida
            DA2.SelectCommand.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            DA2.Fill(sTabela2)
            If sTabela2.Tables.Count > 0 Then
                Dim objTabela As DataRow = sTabela2.Tables(0).Rows(0)
                ' SUM over no rows yields NULL, which is read here as zero so the caller's zero
                ' test catches it.
                If Not IsDBNull(objTabela(0)) Then
                    resultado = CDec(objTabela(0))
                Else
                    resultado = 0
                End If
            Else
                resultado = 0
            End If
            Return resultado
        Catch ex As Exception
            ' Errors are rethrown unchanged; Button2_Click has no Catch of its own, so the whole
            ' run stops.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as SomaValor, but sums the correction, interest and fine charges of the original
    ''' debt rows instead of their values.
    ''' </summary>
    Public Function SomaValorCorreMultaJur(sistema As Integer, wcddivida As Double, data_inscricao_divida As DateTime)
        Dim resultado As Decimal = 0
        Try
            'selecionar divida
            Dim sTabela2 As New DataSet
            ' ISNULL makes a NULL charge count as zero, so the other charges of that row still count.
            Dim DA2 As New SqlDataAdapter("select sum(isnull(correcao_parcelamento,0) + isnull(juros_parcelamento,0) + isnull(multa_parcelamento,0)) from tb_cadastro_financeiro where sistema= @sistema and wcddivida=@wcddivida and data_inscricao_divida=@data_inscricao_divida", conn)
            DA2.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            DA2.SelectCommand.Parameters.Add("@wcddivida", SqlDbType.BigInt).Value = wcddivida
            DA2.SelectCommand.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            DA2.Fill(sTabela2)
            If sTabela2.Tables.Count > 0 Then
                Dim objTabela As DataRow = sTabela2.Tables(0).Rows(0)
                If Not IsDBNull(objTabela(0)) Then
                    resultado = CDec(objTabela(0))
                Else
                    resultado = 0
                End If
            Else
                resultado = 0
            End If
            Return resultado
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Walks the seq rows of one debt and changes their charges until diferenca is used up. A
    ''' negative gap is taken from interest, then fine, then correction, each limited to what the
    ''' row holds. A positive gap is added to correction, all at once when the row has room, else in
    ''' slices of the row's room times porcentagem.
    ''' </summary>
    Public Function CorrigirMultaJurosSeq(sistema As Integer, wcddivida As Double, diferenca As Decimal, porcentagem As Decimal)
        Dim resultado As Decimal = 0
        Dim diferencaparc As Decimal = 0
        Dim multaval As Decimal = 0
        Dim juroVal As Decimal = 0
        Dim ok As String = ""
        Try
            'selecionar divida
            Dim sTabela2 As New DataSet
            ' The join keeps only seq rows whose full key matches a financial row of this debt.
            ' There is no ORDER BY, so the order the server returns decides which rows absorb the
            ' gap first.
            Dim DA2 As New SqlDataAdapter("select tb_cadastro_financeiro_seq.* from tb_cadastro_financeiro INNER JOIN tb_cadastro_financeiro_seq ON tb_cadastro_financeiro.sistema = tb_cadastro_financeiro_seq.sistema AND tb_cadastro_financeiro.seqsistema = tb_cadastro_financeiro_seq.seqsistema AND tb_cadastro_financeiro.ano = tb_cadastro_financeiro_seq.ano AND tb_cadastro_financeiro.mes = tb_cadastro_financeiro_seq.mes AND tb_cadastro_financeiro.parcela = tb_cadastro_financeiro_seq.parcela AND tb_cadastro_financeiro.cddivida = tb_cadastro_financeiro_seq.cddivida AND tb_cadastro_financeiro.cdsubdivida = tb_cadastro_financeiro_seq.cdsubdivida where tb_cadastro_financeiro.sistema= @sistema and tb_cadastro_financeiro.wcddivida=@wcddivida", conn)
            DA2.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            DA2.SelectCommand.Parameters.Add("@wcddivida", SqlDbType.BigInt).Value = wcddivida
            DA2.Fill(sTabela2)
            For Each row As DataRow In sTabela2.Tables(0).Rows
                ' Once diferenca reaches zero, every remaining row is passed over.
                If diferenca <> 0 Then
                    If ok = "S" Then
                        Exit For
                        'já conseguiu verificar o valor maximo.
                    End If
                    If diferenca < 0 Then
                        'correcao menor,diferenca maior. atualizar juro,multa,correcao
                        If diferenca < 0 Then

                            ' juroVal holds the part of a negative gap still to remove, set once
                            ' from the first row and carried from row to row.
                            If juroVal = 0 Then
                                juroVal = diferenca * -1
                            End If
                            'tentar diminuir juros
                            If juroVal > row("juros_parcelamento") Then

                                juroVal = juroVal - row("juros_parcelamento")
                                atualiza_juros(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), row("juros_parcelamento") * -1)
                                diferenca = diferenca + row("juros_parcelamento")
                            Else
                                juroVal = 0
                                atualiza_juros(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), diferenca)
                                diferenca = 0
                            End If
                            If juroVal <> 0 Then
                                'tentar diminuir multa
                                If juroVal > row("multa_parcelamento") Then
                                    juroVal = juroVal - row("multa_parcelamento")
                                    atualiza_multa(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), row("multa_parcelamento") * -1)
                                    diferenca = diferenca + row("multa_parcelamento")
                                Else
                                    juroVal = 0
                                    atualiza_multa(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), diferenca)
                                    diferenca = 0
                                End If
                            End If
                            If juroVal <> 0 Then
                                'tentar diminuir correcao
                                If juroVal > row("correcao_parcelamento") Then
                                    juroVal = juroVal - row("correcao_parcelamento")
                                    atualiza_correcao(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), row("correcao_parcelamento") * -1)
                                    diferenca = diferenca + row("correcao_parcelamento")
                                Else
                                    juroVal = 0
                                    atualiza_correcao(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), diferenca)
                                    diferenca = 0
                                End If
                            End If

                        Else
                            'aumentar correcao
                            If diferenca <> 0 Then
                                atualiza_correcao(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), diferenca)
                            End If
                            diferenca = 0

                        End If
                    Else
                        'correcao maior,diferenca menor. atualizar correcao
                        ' Room left in this row: its value minus its charges. Example: valor
                        ' 500.00 with charges 120.00 leaves 380.00.
                        diferencaparc = row("valor") - (row("correcao_parcelamento") + row("multa_parcelamento") + row("juros_parcelamento"))
                        ' If the gap fits within the row's room, all of it goes to this row's
                        ' correction and the walk ends.
                        If diferenca < diferencaparc Then
                            atualiza_correcao(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), diferenca)
                            diferenca = 0
                            Exit For
                        Else
                            ' Example: room 380.00, gap 400.00 and porcentagem 2 give a slice of
                            ' 7.60, leaving a gap of 392.40 for the next rows.
                            multaval = Math.Round((diferencaparc / 100) * porcentagem, 2)
                            If diferenca < 0 Then
                                diferenca = diferenca + multaval
                                multaval = multaval * -1
                                If multaval < diferenca Then
                                    multaval = diferenca
                                    diferenca = 0
                                End If
                            Else
                                ' The slice is capped at the gap, so a positive gap never goes
                                ' below zero.
                                If multaval > diferenca Then
                                    multaval = diferenca
                                End If
                                diferenca = diferenca - multaval
                            End If
                            'correcao menor que o valor.
                            atualiza_correcao(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("tributo"), row("cddivida"), row("cdsubdivida"), multaval)
                            ' Once the gap is gone, the flag ends the loop at the next row.
                            If diferenca = 0 Then ok = "S"
                        End If

                    End If
                End If
            Next

            ' resultado is never assigned, so the function returns 0 on every path and its caller
            ' ignores the value.
            Return resultado
        Catch ex As Exception
            ' Any exception ends the walk and returns 0; charge updates already made stay, because
            ' each helper runs its own statement.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Adds a signed amount to correcao_parcelamento of the one seq row matched by its full key,
    ''' including tributo. A negative amount lowers the correction.
    ''' </summary>
    Public Sub atualiza_correcao(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, tributo As Integer, cddivida As Integer, cdsubdivida As Integer, diferenca As Decimal)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_financeiro_seq set correcao_parcelamento = correcao_parcelamento  + @diferenca where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and tributo=@tributo and cddivida=@cddivida and cdsubdivida = @cdsubdivida"
        cmd.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = diferenca
        ' The connection is opened only if it is closed, and the Finally closes it in every case,
        ' even if a caller had left it open.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            cmd = Nothing
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as atualiza_correcao, adding a signed amount to juros_parcelamento;
    ''' CorrigirMultaJurosSeq passes negative values to clear or reduce interest.
    ''' </summary>
    Public Sub atualiza_juros(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, tributo As Integer, cddivida As Integer, cdsubdivida As Integer, diferenca As Decimal)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_financeiro_seq set juros_parcelamento = juros_parcelamento  + @diferenca where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and tributo=@tributo and cddivida=@cddivida and cdsubdivida = @cdsubdivida"
        cmd.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = diferenca
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            cmd = Nothing
            conn.Close()
        End Try
    End Sub
End Class
