' Spreads a discount over the selected rows of FrmSimulacaoAtu.GridItens so that their corrected
' total reaches a target, and splits a fee across those rows. NovoValorDesc and NovoValorDesc1
' first set each selected row's discount in proportion to its valor. They then loop:
' SomarValorGrid totals the grid into the form's text boxes, and any gap between TxtValorCorrigido
' and the target is pushed into one row's discount. State is shared only through the grid cells
' and text boxes, so SomarValorGrid must run after cell changes before TxtValorCorrigido is read.
' Other helpers read the last identity value on conn and check whether the rows' cadastro or
' sistema values differ.
Imports System.Data.SqlClient
Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Clears correction, fine and interest on the selected rows first, so the discount alone must
    ''' bring the total down. valoratual and correjuromula are not read, and valororiginal must be
    ''' nonzero.
    ''' </summary>
    Public Sub NovoValorDesc(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)

        Dim diferenca As Decimal = 0
        Dim porc As Decimal = 0
        'rotina de regularizacao de juros, multa e correção

        zerar_multas()


        diferenca = valororiginal - novovalor
        ' Example: with valororiginal 1000 and novovalor 900, porc is 10.00, so a row with valor
        ' 250 gets a discount of 25.00.
        porc = Math.Round(((diferenca * 100) / valororiginal), 2)

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                dr.Cells("desconto").Value = Math.Round((dr.Cells("valor").Value / 100) * porc, 2)
                ' The subtraction sits inside the last CDec, but the sum is the same: valor +
                ' correcao + multa + juros - desconto.
                dr.Cells("corrigido").Value = (CDec(dr.Cells("valor").Value) + CDec(dr.Cells("correcao").Value) + CDec(dr.Cells("multa").Value) + CDec(dr.Cells("juros").Value - CDec(dr.Cells("desconto").Value)))
            End If
        Next


ver:
        ' The loop repeats until the re-summed total matches novovalor. Because TxtValorCorrigido
        ' includes TxtHonorario, the fee is also absorbed into the discount.
        SomarValorGrid()


        diferenca = 0

        ' Rounding leaves a residue. Rows of 333.33, 333.33 and 333.34 at 10% get discounts of
        ' 33.33 each, giving 900.01. The 0.01 gap goes to the first row, whose discount becomes
        ' 33.34, and the next pass finds 900.00.
        diferenca = CDec(FrmSimulacaoAtu.TxtValorCorrigido.Text) - novovalor

        If diferenca = 0 Then
            GoTo vai
        End If

        ' Only the first selected row takes the whole gap, because diferenca is zeroed after it is
        ' applied.
        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                If diferenca <> 0 Then
                    If diferenca > 0 Then
                        If diferenca <> 0 Then
                            dr.Cells("desconto").Value = (CDec(dr.Cells("desconto").Value) + diferenca)
                            diferenca = 0
                        End If
                    Else
                        ' The shortfall is taken off the discount of the first selected row, even
                        ' one that is zero or negative, and the remaining rows skip.
                        diferenca = (diferenca * -1)

                        If diferenca <> 0 Then
                            dr.Cells("desconto").Value = (CDec(dr.Cells("desconto").Value) - diferenca)
                            diferenca = 0
                        End If
                    End If
                    ' The row's corrigido is rewritten here so that the SomarValorGrid call at ver
                    ' sees the adjusted discount.
                    dr.Cells("corrigido").Value = (CDec(dr.Cells("valor").Value) + CDec(dr.Cells("correcao").Value) + CDec(dr.Cells("multa").Value) + CDec(dr.Cells("juros").Value) - CDec(dr.Cells("desconto").Value))

                End If
            End If
        Next
        GoTo ver

vai:

    End Sub

    ''' <summary>
    ''' Keeps the existing correction, fine and interest. The percentage is the gap between the
    ''' current total and the target, scaled by the original principal. With valororiginal 1000,
    ''' valoratual 1200 and novovalor 1100, porc is 10.00.
    ''' </summary>
    Public Sub NovoValorDesc1(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)

        Dim diferenca As Decimal = 0
        Dim porc As Decimal = 0
        'rotina de regularizacao de juros, multa e correção
        diferenca = valoratual - novovalor
        porc = Math.Round(((diferenca * 100) / valororiginal), 2)

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                dr.Cells("desconto").Value = Math.Round((dr.Cells("valor").Value / 100) * porc, 2)
                dr.Cells("corrigido").Value = (CDec(dr.Cells("valor").Value) + CDec(dr.Cells("correcao").Value) + CDec(dr.Cells("multa").Value) + CDec(dr.Cells("juros").Value - CDec(dr.Cells("desconto").Value)))
            End If
        Next


ver:
        SomarValorGrid()


        diferenca = 0
        diferenca = CDec(FrmSimulacaoAtu.TxtValorCorrigido.Text) - novovalor

        If diferenca = 0 Then
            GoTo vai
        End If

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                If diferenca <> 0 Then
                    If diferenca > 0 Then
                        If diferenca <> 0 Then
                            dr.Cells("desconto").Value = (CDec(dr.Cells("desconto").Value) + diferenca)
                            diferenca = 0
                        End If
                    Else
                        diferenca = (diferenca * -1)

                        If diferenca <> 0 Then
                            dr.Cells("desconto").Value = (CDec(dr.Cells("desconto").Value) - diferenca)
                            diferenca = 0
                        End If
                    End If
                    dr.Cells("corrigido").Value = (CDec(dr.Cells("valor").Value) + CDec(dr.Cells("correcao").Value) + CDec(dr.Cells("multa").Value) + CDec(dr.Cells("juros").Value) - CDec(dr.Cells("desconto").Value))

                End If
            End If
        Next
        GoTo ver

vai:

    End Sub

    ''' <summary>
    ''' Sums each column over the selected rows only and writes each total to its box with two
    ''' decimals.
    ''' </summary>
    Public Sub SomarValorGrid()

        Dim valor As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim subtotal As Decimal = 0
        Dim desconto As Decimal = 0
        Dim valor_desconto As Decimal = 0
        Dim correcao_original As Decimal = 0
        Dim multa_original As Decimal = 0
        Dim juros_original As Decimal = 0

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                valor += dr.Cells("valor").Value
                correcao += dr.Cells("correcao").Value
                multa += dr.Cells("multa").Value
                juros += dr.Cells("juros").Value
                desconto += dr.Cells("desconto").Value
                subtotal += dr.Cells("corrigido").Value
                valor_desconto += dr.Cells("valor_desconto").Value
                correcao_original += dr.Cells("correcao_original").Value
                multa_original += dr.Cells("multa_original").Value
                juros_original += dr.Cells("juros_original").Value
            End If
        Next

        FrmSimulacaoAtu.TxtValor.Text = FormatNumber(valor, 2)
        FrmSimulacaoAtu.TxtCorrecao.Text = FormatNumber(correcao, 2)
        FrmSimulacaoAtu.TxtMulta.Text = FormatNumber(multa, 2)
        FrmSimulacaoAtu.TxtJuros.Text = FormatNumber(juros, 2)
        FrmSimulacaoAtu.TxtVlDesc.Text = FormatNumber(desconto, 2)
        ' This is the figure both NovoValorDesc routines compare with the target: the corrected
        ' subtotal plus the fee already in TxtHonorario. CDec throws if that box is not numeric.
        FrmSimulacaoAtu.TxtValorCorrigido.Text = CDbl(FormatNumber(subtotal, 2)) + System.Convert.ToDouble(CDec(FrmSimulacaoAtu.TxtHonorario.Text))
        FrmSimulacaoAtu.txtvalor_desconto.Text = FormatNumber(valor_desconto, 2)
        FrmSimulacaoAtu.TxtCorrecao_Original.Text = FormatNumber(correcao_original, 2)
        FrmSimulacaoAtu.TxtMulta_Original.Text = FormatNumber(multa_original, 2)
        FrmSimulacaoAtu.TxtJuros_Original.Text = FormatNumber(juros_original, 2)

    End Sub
    ''' <summary>
    ''' Zeroes both the current and the original correction, fine and interest, in the cells and in
    ''' the totals. corrigido and TxtValorCorrigido are left as they were; NovoValorDesc rewrites
    ''' them right after this call.
    ''' </summary>
    Public Sub zerar_multas()

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                dr.Cells("correcao").Value = 0
                dr.Cells("multa").Value = 0
                dr.Cells("juros").Value = 0

                dr.Cells("correcao_original").Value = 0
                dr.Cells("multa_original").Value = 0
                dr.Cells("juros_original").Value = 0
            End If
        Next

        FrmSimulacaoAtu.TxtCorrecao.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtMulta.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtJuros.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtCorrecao_Original.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtMulta_Original.Text = FormatNumber(0, 2)
        FrmSimulacaoAtu.TxtJuros_Original.Text = FormatNumber(0, 2)

    End Sub

    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet

            ' @@IDENTITY gives the last identity value generated in conn's session. When it is
            ' NULL, the empty string makes Integer.Parse throw, and the method returns -99, as it
            ' does for any failure.
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try

    End Function

    ''' <summary>
    ''' Compares each row's cadastro with the one before it over all rows, selected or not. It
    ''' returns "S" on any mismatch and "N" otherwise. The first row, and any row that follows a
    ''' zero, is not compared: 5,7 gives "S", but 0,7 gives "N".
    ''' </summary>
    Public Function VerificaCadastros()
        Dim cadastros As String = "N"
        Dim valor As Double = 0

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If valor <> 0 Then
                If valor <> dr.Cells("cadastro").Value Then
                    cadastros = "S"
                End If
            End If
            valor = dr.Cells("cadastro").Value
        Next

        Return cadastros

    End Function

    ''' <summary>
    ''' Same neighbour check as VerificaCadastros, on the sistema cell held as an Integer.
    ''' </summary>
    Public Function VerificaSistemas()
        Dim cadastros As String = "N"
        Dim valor As Integer = 0

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If valor <> 0 Then
                If valor <> dr.Cells("sistema").Value Then
                    cadastros = "S"
                End If
            End If
            valor = dr.Cells("sistema").Value
        Next

        Return cadastros
    End Function
    ''' <summary>
    ''' Each selected row's fee comes from CalculaClasse. The rounding excess of the summed fees
    ''' over honorario is then taken from one row, so the fees add up to honorario.
    ''' </summary>
    Public Sub gera_honorario_grid(ByVal honorario As Decimal, ByVal soma_valor As Decimal)

        Dim valor As Decimal = 0
        Dim hono As Decimal = 0
        Dim subtotal As Decimal = 0
        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                'atualiza cada parcela
                hono = 0
                valor = dr.Cells("valor").Value
                hono = CalculaClasse(soma_valor, valor, honorario)
                dr.Cells("honorario").Value = hono
            End If
        Next

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                subtotal = subtotal + CDec(dr.Cells("honorario").Value)
            End If
        Next

        ' Example: three fees of 33.34 total 100.02 against a honorario of 100, so diferenca is
        ' 0.02 and the first qualifying row drops to 33.32. A negative diferenca raises that row
        ' instead.
        Dim diferenca As Decimal = subtotal - honorario

        For Each dr As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                ' A row whose fee is below the difference is skipped so that its fee does not go
                ' negative. The loop stops after the first row it adjusts.
                If Not CDec(dr.Cells("honorario").Value) < diferenca Then
                    dr.Cells("honorario").Value = CDec(dr.Cells("honorario").Value) - diferenca
                    Exit For
                End If
            End If
        Next


    End Sub
End Class
