Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Rebalances the selected rows of FrmSimulacaoAtu.GridItens so that their summed corrigido,
    ''' plus the fee box, equals an agreed amount, and keeps the form's total boxes in step.
    ''' NovoValorDesc clears correction, fine and interest through zerar_multas, while
    ''' NovoValorDesc1 keeps them. Both spread a percentage discount over each row's valor, then
    ''' loop: each pass calls SomarValorGrid and nudges single rows' desconto until
    ''' TxtValorCorrigido matches. The grid is the shared state, and only rows whose seleciona cell
    ''' is True take part, except in VerificaCadastros and VerificaSistemas, which scan every row.
    ''' gera_honorario_grid splits a fee across selected rows and pushes the rounding remainder onto
    ''' one row, and fIdentity reads the last SQL Server identity value on conn.
    ''' </summary>
    Sub NovoValorDesc(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)
        Dim valor_desconto, valor_desc_atu, novo_valor_desc, porc_desc, soma_desconto, sobra_desconto As Decimal
        Dim desconto1, desconto2, valor_novo_correcao, valor_novo_juros, valor_novo_multa As Decimal
        valor_desconto = 0 : valor_desc_atu = 0 : novo_valor_desc = 0 : porc_desc = 0 : soma_desconto = 0 : sobra_desconto = 0
        desconto1 = 0 : desconto2 = 0 : valor_novo_correcao = 0 : valor_novo_juros = 0 : valor_novo_multa = 0
        ' Runs before any discount is set, so the corrigido values built below carry no
        ' correction, fine or interest.
        zerar_multas()

        'Busca valor de desconto
        valor_desconto = valororiginal - novovalor
        'Porcentagem de desconto
        porc_desc = Math.Round((valor_desconto * 100) / valororiginal, 2)

        ' Example: valororiginal 1000 and novovalor 900 give a discount of 100 and porc_desc
        ' 10.00, so a selected row with valor 250 gets desconto 25.00. A valororiginal of zero
        ' makes the Decimal division above throw before this loop is reached.
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                row.Cells("desconto").Value = Math.Round(((row.Cells("valor").Value / 100) * porc_desc), 2)
                ' corrigido is valor plus correction, fine and interest minus the discount; with
                ' those zeroed it reduces to valor minus desconto, 225.00 in the example.
                row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec((row.Cells("juros").Value - CDec(row.Cells("desconto").Value)))
            End If
        Next
        ' Rounding each row to cents can leave the total a few cents off novovalor, so each pass
        ' recomputes the totals and corrects the gap on one row. There is no pass limit: the loop
        ' ends only when the recomputed gap is exactly zero.
        Do While 1
            SomarValorGrid()
            desconto1 = 0
            ' The gap is read back from the text box that SomarValorGrid just filled, which
            ' includes TxtHonorario, so any fee in that box is part of what must match novovalor.
            ' A positive gap means the total is too high.
            desconto1 = CDec(FrmSimulacaoAtu.TxtValorCorrigido.Text) - novovalor
            If desconto1 = 0 Then
                Exit Do
            End If
            For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If row.Cells("seleciona").Value = True Then
                    If desconto1 <> 0 Then
                        If desconto1 > 0 Then

                            If desconto1 <> 0 Then
                                ' A positive gap is added in full to the discount of the first
                                ' selected row, even one that is zero or negative: a gap of 0.01
                                ' on a desconto of 25.00 gives 25.01, lowering that row's
                                ' corrigido, and so the total, by 0.01.
                                row.Cells("desconto").Value = CDec(row.Cells("desconto").Value) + desconto1
                                desconto1 = 0
                            End If
                        Else
                            ' A negative gap, such as a total of 899.99 against 900 (gap -0.01),
                            ' is made positive and taken off the discount of the first selected
                            ' row, even one that is zero or negative, raising its corrigido by
                            ' 0.01. Clearing desconto1 makes the remaining rows skip.
                            desconto1 = desconto1 * -1
                            If desconto1 <> 0 Then
                                row.Cells("desconto").Value = CDec(row.Cells("desconto").Value) - desconto1
                                desconto1 = 0
                            End If
                        End If

                        ' Every selected row's corrigido is rebuilt here, including rows left
                        ' unchanged, so the next SomarValorGrid pass sees the adjusted discounts.
                        row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)
                    End If
                End If
            Next
        Loop

    End Sub
    ''' <summary>
    ''' Uses the same balancing as NovoValorDesc but keeps each row's correction, fine and interest.
    ''' The discount comes from valoratual while the division still uses valororiginal:
    ''' valororiginal 1000, valoratual 1200 and novovalor 900 give porc_desc 30.00, applied to each
    ''' row's valor only.
    ''' </summary>
    Sub NovoValorDesc1(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)
        Dim valor_desconto, valor_desc_atu, novo_valor_desc, porc_desc, soma_desconto, sobra_desconto, total As Decimal
        Dim desconto1, desconto2, valor_novo_correcao, valor_novo_juros, valor_novo_multa As Decimal
        valor_desconto = 0 : valor_desc_atu = 0 : novo_valor_desc = 0 : porc_desc = 0 : soma_desconto = 0 : sobra_desconto = 0
        desconto1 = 0 : desconto2 = 0 : valor_novo_correcao = 0 : valor_novo_juros = 0 : valor_novo_multa = 0

        'Busca valor de desconto
        valor_desconto = valoratual - novovalor
        'Porcentagem de desconto
        porc_desc = Math.Round((valor_desconto * 100) / valororiginal, 2)

        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                row.Cells("desconto").Value = Math.Round(((row.Cells("valor").Value / 100) * porc_desc), 2)
                ' Here corrigido keeps the row's existing correction, fine and interest, so only
                ' desconto moves it.
                row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec((row.Cells("juros").Value - CDec(row.Cells("desconto").Value)))
            End If
        Next
        ' Runs the same gap-correction loop as NovoValorDesc: it repeats until the recomputed
        ' total, fee included, equals novovalor, with no pass limit.
        Do While 1
            SomarValorGrid()
            desconto1 = 0

            desconto1 = CDec(FrmSimulacaoAtu.TxtValorCorrigido.Text) - novovalor
            If desconto1 = 0 Then
                Exit Do
            End If
            For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows

                If row.Cells("seleciona").Value = True Then
                    If desconto1 <> 0 Then

                        If desconto1 > 0 Then
                            If desconto1 <> 0 Then
                                row.Cells("desconto").Value = CDec(row.Cells("desconto").Value) + desconto1
                                desconto1 = 0
                            End If
                        Else
                            desconto1 = desconto1 * -1
                            If desconto1 <> 0 Then
                                row.Cells("desconto").Value = CDec(row.Cells("desconto").Value) - desconto1
                                desconto1 = 0
                            End If
                        End If

                        row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)
                    End If
                End If

            Next
        Loop
    End Sub
    ''' <summary>
    ''' Changes only selected rows, and unselected rows keep their amounts, yet the form boxes below
    ''' are set to zero regardless.
    ''' </summary>
    Sub zerar_multas()
        Dim valor_desconto, valor_desc_atu, novo_valor_desc, porc_desc, soma_desconto, sobra_desconto As Decimal
        Dim desconto1, desconto2, valor_novo_correcao, valor_novo_juros, valor_novo_multa As Decimal
        valor_desconto = 0 : valor_desc_atu = 0 : novo_valor_desc = 0 : porc_desc = 0 : soma_desconto = 0 : sobra_desconto = 0
        desconto1 = 0 : desconto2 = 0 : valor_novo_correcao = 0 : valor_novo_juros = 0 : valor_novo_multa = 0
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                row.Cells("correcao").Value = 0
                row.Cells("multa").Value = 0
                row.Cells("juros").Value = 0
                row.Cells("correcao_original").Value = 0
                row.Cells("multa_original").Value = 0
                row.Cells("juros_original").Value = 0
            End If
        Next
        ' These boxes are zeroed directly; the next SomarValorGrid call rewrites them from the
        ' selected rows.
        FrmSimulacaoAtu.TxtCorrecao.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtMulta.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtJuros.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtCorrecao_Original.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtMulta_Original.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtJuros_Original.Text = FormatNumber(0, 2)

    End Sub

    ''' <summary>
    ''' Totals each column over selected rows only and writes the results to the form. NovoValorDesc
    ''' and NovoValorDesc1 depend on it to refresh TxtValorCorrigido on every pass.
    ''' </summary>
    Sub SomarValorGrid()
        Dim soma_valor, soma_correcao, soma_multa, soma_juros, soma_desconto, soma_corrigido, soma_ValorDesc, soma_correcao_original, soma_multa_original, soma_juros_original As Decimal
        soma_valor = 0 : soma_correcao = 0 : soma_multa = 0 : soma_juros = 0 : soma_desconto = 0 : soma_corrigido = 0 : soma_ValorDesc = 0 : soma_correcao_original = 0 : soma_multa_original = 0 : soma_juros_original = 0
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                soma_valor = soma_valor + row.Cells("valor").Value
                soma_correcao = soma_correcao + row.Cells("correcao").Value
                soma_multa = soma_multa + row.Cells("multa").Value
                soma_juros = soma_juros + row.Cells("juros").Value
                soma_desconto = soma_desconto + row.Cells("desconto").Value
                soma_corrigido = soma_corrigido + row.Cells("corrigido").Value
                soma_ValorDesc = soma_ValorDesc + row.Cells("valor_desconto").Value
                soma_correcao_original = soma_correcao_original + row.Cells("correcao_original").Value
                soma_multa_original = soma_multa_original + row.Cells("multa_original").Value
                soma_juros_original = soma_juros_original + row.Cells("juros_original").Value
            End If
        Next

        FrmSimulacaoAtu.TxtValor.Text = FormatNumber(soma_valor, 2)
        FrmSimulacaoAtu.TxtCorrecao.Text = FormatNumber(soma_correcao, 2)
        FrmSimulacaoAtu.TxtMulta.Text = FormatNumber(soma_multa, 2)
        FrmSimulacaoAtu.TxtJuros.Text = FormatNumber(soma_juros, 2)
        FrmSimulacaoAtu.TxtVlDesc.Text = FormatNumber(soma_desconto, 2)
        ' The corrected total is the sum of row corrigido plus the fee already in TxtHonorario, so
        ' changing TxtHonorario changes the amount the balancing loops aim the discounts at.
        FrmSimulacaoAtu.TxtValorCorrigido.Text = FormatNumber(soma_corrigido, 2) + CDec(FrmSimulacaoAtu.TxtHonorario.Text)
        FrmSimulacaoAtu.txtvalor_desconto.Text = FormatNumber(soma_ValorDesc, 2)
        FrmSimulacaoAtu.TxtCorrecao_Original.Text = FormatNumber(soma_correcao_original, 2)
        FrmSimulacaoAtu.TxtMulta_Original.Text = FormatNumber(soma_multa_original, 2)
        FrmSimulacaoAtu.TxtJuros_Original.Text = FormatNumber(soma_juros_original, 2)

    End Sub
    Function fIdentity() As Integer
        Try
            Dim Ds As New DataSet
            Dim comando As String = "Select @@IDENTITY"
            Dim Da As New SqlDataAdapter(comando, conn)
            Da.Fill(Ds)
            Return Integer.Parse(Ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Returns "S" when any two consecutive grid rows carry different cadastro values and "N"
    ''' otherwise, checking every row whether selected or not. A previous value of 0 skips the
    ''' comparison, so 0 followed by 7 gives "N" while 7 followed by 0 gives "S".
    ''' </summary>
    Function VerificaCadastros()
        Dim Cadastros As String = "N"
        Dim SomaCadastros As Double = 0
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If SomaCadastros <> 0 Then
                If SomaCadastros <> row.Cells("cadastro").Value Then
                    Cadastros = "S"
                End If
            End If
            SomaCadastros = row.Cells("cadastro").Value
        Next
        Return Cadastros
    End Function
    ''' <summary>
    ''' Applies the same consecutive-row check as VerificaCadastros to the sistema cell, held as an
    ''' Integer, so adjacent rows from different systems give "S".
    ''' </summary>
    Function VerificaSistemas()
        Dim Sistemas As String = "N"
        Dim SomaSistema As Integer = 0
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If SomaSistema <> 0 Then
                If SomaSistema <> row.Cells("sistema").Value Then
                    Sistemas = "S"
                End If
            End If
            SomaSistema = row.Cells("sistema").Value
        Next
        Return Sistemas
    End Function

    ''' <summary>
    ''' Each selected row first gets CalculaClasse(soma_valor, its valor, honorario) as its fee. The
    ''' shares are then summed, and the difference from honorario is pushed onto one row so that the
    ''' row fees add up exactly to honorario.
    ''' </summary>
    Sub gera_honorario_grid(honorario As Decimal, soma_valor As Decimal)
        Dim CalculoHonorario, CalculoClasse, TotalHonorario, valor_novo_honorario As Decimal
        CalculoHonorario = 0 : CalculoClasse = 0 : TotalHonorario = 0 : valor_novo_honorario = 0

        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                CalculoClasse = 0
                CalculoHonorario = row.Cells("valor").Value
                CalculoClasse = CalculaClasse(soma_valor, CalculoHonorario, honorario)
                row.Cells("honorario").Value = CalculoClasse
            End If
        Next
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                TotalHonorario = TotalHonorario + CDec(row.Cells("honorario").Value)
            End If
        Next
        ' The difference is positive when the shares overshoot and negative when they fall short.
        ' Example: honorario 100 split as 33.33 three times totals 99.99, giving -0.01, and the
        ' first selected row becomes 33.34.
        valor_novo_honorario = TotalHonorario - honorario
        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                ' Only the first selected row whose fee is at least the difference is adjusted,
                ' and then the loop stops; if no row qualifies, the shares stay as computed.
                If CDec(dr.Cells("honorario").Value) >= valor_novo_honorario Then
                    dr.Cells("honorario").Value = CDec(dr.Cells("honorario").Value) - valor_novo_honorario
                    Exit For
                End If
            End If
        Next
    End Sub
End Class
