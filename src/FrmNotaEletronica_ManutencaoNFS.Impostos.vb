' Keeps the federal tax amounts and the invoice's net amount in step with what the user types. For
' each of PIS, COFINS, CSLL, INSS and IRFF, editing either the base box or the rate box recomputes
' that tax's value box as base × rate / 100. A KeyPress filter on each of those boxes drops keys
' that ValidaTextBox.SoNumeros rejects. Writing a value box raises its own TextChanged, whose
' handler recomputes the net amount, so control runs base or rate → tax value → net amount in one
' chain. The gross value, unconditional discount and other retentions boxes feed the same
' net-amount formula directly.
Imports DevExpress.XtraGrid.Views.Base
Imports System.Math
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraReports.Wizards.Templates
Imports Newtonsoft.Json.Linq

Partial Public Class FrmNotaEletronica_ManutencaoNFS
    Inherits System.Windows.Forms.Form

    '################################################## Confirma valor nos campos #####################################################

#Region "Tributos federais"
    ''' <summary>
    ''' Recomputes the PIS value from base and rate. CDbl and the f2 format both follow the current
    ''' culture, so with a comma culture a base of 1000,00 and a rate of 0,65 give 1000 × 0,65 / 100
    ''' = 6,5, shown as 6,50. The f2 format rounds to two places: 333,33 × 1,5 / 100 = 4,99995
    ''' becomes 5,00.
    ''' </summary>
    Private Sub txtBaseCalculoPIS_TextChanged(sender As Object, e As EventArgs) Handles txtBaseCalculoPIS.TextChanged
        ' Utils.TextBoxMoeda is applied before the text is read, so the emptiness test and CDbl
        ' below see the box's text as that call leaves it.
        Utils.TextBoxMoeda(txtBaseCalculoPIS)
        ' Both boxes must hold text before the product is taken; And evaluates both comparisons,
        ' which only read Text.
        If txtBaseCalculoPIS.Text <> "" And txtAliquotaPIS.Text <> "" Then
            txtValorPIS.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoPIS.Text) * CDbl(txtAliquotaPIS.Text)) / 100))
        Else
            ' If either box is empty, the value is set to zero rather than left stale; when this
            ' changes the text it raises txtValorPIS.TextChanged, so the net amount is refreshed
            ' too.
            txtValorPIS.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Same calculation as the base handler, so editing either operand yields the same PIS value; a
    ''' change to the formula has to be made in both handlers.
    ''' </summary>
    Private Sub txtAliquotaPIS_TextChanged(sender As Object, e As EventArgs) Handles txtAliquotaPIS.TextChanged
        Utils.TextBoxMoeda(txtAliquotaPIS)
        If txtBaseCalculoPIS.Text <> "" And txtAliquotaPIS.Text <> "" Then
            txtValorPIS.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoPIS.Text) * CDbl(txtAliquotaPIS.Text)) / 100))
        Else
            txtValorPIS.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' COFINS follows the PIS pattern: a base of 1000,00 at a rate of 3,00 gives 30,00, which flows
    ''' on to the net amount through txtValorCOFINS.TextChanged.
    ''' </summary>
    Private Sub txtBaseCalculoCOFINS_TextChanged(sender As Object, e As EventArgs) Handles txtBaseCalculoCOFINS.TextChanged
        Utils.TextBoxMoeda(txtBaseCalculoCOFINS)
        If txtBaseCalculoCOFINS.Text <> "" And txtAliquotaCOFINS.Text <> "" Then
            txtValorCOFINS.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoCOFINS.Text) * CDbl(txtAliquotaCOFINS.Text)) / 100))
        Else
            txtValorCOFINS.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Rate-side twin of the COFINS base handler.
    ''' </summary>
    Private Sub txtAliquotaCOFINS_TextChanged(sender As Object, e As EventArgs) Handles txtAliquotaCOFINS.TextChanged
        Utils.TextBoxMoeda(txtAliquotaCOFINS)
        If txtBaseCalculoCOFINS.Text <> "" And txtAliquotaCOFINS.Text <> "" Then
            txtValorCOFINS.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoCOFINS.Text) * CDbl(txtAliquotaCOFINS.Text)) / 100))
        Else
            txtValorCOFINS.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' CSLL value as base × rate / 100; a base of 1000,00 at 1,00 gives 10,00.
    ''' </summary>
    Private Sub txtBaseCalculoCSLL_TextChanged(sender As Object, e As EventArgs) Handles txtBaseCalculoCSLL.TextChanged
        Utils.TextBoxMoeda(txtBaseCalculoCSLL)
        If txtBaseCalculoCSLL.Text <> "" And txtAliquotaCSLL.Text <> "" Then
            txtValorCSLL.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoCSLL.Text) * CDbl(txtAliquotaCSLL.Text)) / 100))
        Else
            txtValorCSLL.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Keeps txtValorCSLL current when only the rate is edited.
    ''' </summary>
    Private Sub txtAliquotaCSLL_TextChanged(sender As Object, e As EventArgs) Handles txtAliquotaCSLL.TextChanged
        Utils.TextBoxMoeda(txtAliquotaCSLL)
        If txtBaseCalculoCSLL.Text <> "" And txtAliquotaCSLL.Text <> "" Then
            txtValorCSLL.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoCSLL.Text) * CDbl(txtAliquotaCSLL.Text)) / 100))
        Else
            txtValorCSLL.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' INSS value from base and rate; a rate of 0,00 yields 0,00, which produces a zero INSS
    ''' deduction in the net amount.
    ''' </summary>
    Private Sub txtBaseCalculoINSS_TextChanged(sender As Object, e As EventArgs) Handles txtBaseCalculoINSS.TextChanged
        Utils.TextBoxMoeda(txtBaseCalculoINSS)
        If txtBaseCalculoINSS.Text <> "" And txtAliquotaINSS.Text <> "" Then
            txtValorINSS.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoINSS.Text) * CDbl(txtAliquotaINSS.Text)) / 100))
        Else
            txtValorINSS.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the same INSS product when the rate box changes.
    ''' </summary>
    Private Sub txtAliquotaINSS_TextChanged(sender As Object, e As EventArgs) Handles txtAliquotaINSS.TextChanged
        Utils.TextBoxMoeda(txtAliquotaINSS)
        If txtBaseCalculoINSS.Text <> "" And txtAliquotaINSS.Text <> "" Then
            txtValorINSS.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoINSS.Text) * CDbl(txtAliquotaINSS.Text)) / 100))
        Else
            txtValorINSS.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' IRFF value as base × rate / 100; a base of 1000,00 at 1,50 gives 15,00.
    ''' </summary>
    Private Sub txtBaseCalculoIRFF_TextChanged(sender As Object, e As EventArgs) Handles txtBaseCalculoIRFF.TextChanged
        Utils.TextBoxMoeda(txtBaseCalculoIRFF)
        If txtBaseCalculoIRFF.Text <> "" And txtAliquotaIRFF.Text <> "" Then
            txtValorIRFF.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoIRFF.Text) * CDbl(txtAliquotaIRFF.Text)) / 100))
        Else
            txtValorIRFF.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Rate-side twin of the IRFF base handler.
    ''' </summary>
    Private Sub txtAliquotaIRFF_TextChanged(sender As Object, e As EventArgs) Handles txtAliquotaIRFF.TextChanged
        Utils.TextBoxMoeda(txtAliquotaIRFF)
        If txtBaseCalculoIRFF.Text <> "" And txtAliquotaIRFF.Text <> "" Then
            txtValorIRFF.Text = String.Format("{0:f2}", ((CDbl(txtBaseCalculoIRFF.Text) * CDbl(txtAliquotaIRFF.Text)) / 100))
        Else
            txtValorIRFF.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Key filter for the PIS base. The typed character's code goes through
    ''' ValidaTextBox.SoNumeros, and a return of 0 marks the event handled, so the character is
    ''' never inserted. Any nonzero return lets the original key through, because the returned code
    ''' is not written back to e.KeyChar.
    ''' </summary>
    Private Sub txtBaseCalculoPIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseCalculoPIS.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter, applied to the PIS rate box.
    ''' </summary>
    Private Sub txtAliquotaPIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaPIS.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter for the COFINS base box.
    ''' </summary>
    Private Sub txtBaseCalculoCOFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseCalculoCOFINS.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter for the COFINS rate box.
    ''' </summary>
    Private Sub txtAliquotaCOFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaCOFINS.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter for the CSLL base box.
    ''' </summary>
    Private Sub txtBaseCalculoCSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseCalculoCSLL.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtAliquotaCSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaCSLL.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter for the INSS base box.
    ''' </summary>
    Private Sub txtBaseCalculoINSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseCalculoINSS.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtAliquotaINSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaINSS.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Same filter for the IRFF base box.
    ''' </summary>
    Private Sub txtBaseCalculoIRFF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseCalculoIRFF.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter for the IRFF rate box.
    ''' </summary>
    Private Sub txtAliquotaIRFF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaIRFF.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Recomputes the net amount when the gross value changes. The same formula is repeated
    ''' verbatim in the handlers for the discount, the other retentions and each tax value, so an
    ''' edit to any of the nine inputs recomputes the net amount, and a change to the formula must
    ''' be made in all of them.
    ''' </summary>
    Private Sub txtValor_BaseCalculo_TextChanged(sender As Object, e As EventArgs) Handles txtValor_BaseCalculo.TextChanged
        ' As with the tax boxes, Utils.TextBoxMoeda runs before the text is parsed.
        Utils.TextBoxMoeda(txtValor_BaseCalculo)
        Try
            ' Only the gross value is tested for emptiness; the other eight boxes are left to
            ' Decimal.Parse.
            If txtValor_BaseCalculo.Text <> "" Then
                ' Net amount = gross value − (unconditional discount + other retentions + PIS +
                ' COFINS + CSLL + INSS + IRFF + ISSQN). Example: 1000,00 − (50,00 + 0,00 + 6,50 +
                ' 30,00 + 10,00 + 0,00 + 15,00 + 20,00) = 868,50. All nine fields must parse. If
                ' any one is empty or is not a decimal in the current culture, Decimal.Parse
                ' throws and the Catch clears the net amount, so no outdated value is shown.
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                ' With no gross value the net amount is shown as zero whatever the deductions
                ' hold; an empty gross with a 50,00 discount still shows 0,00.
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try

    End Sub

    ''' <summary>
    ''' Discount edits recompute the net amount with the same formula; raising the discount from
    ''' 50,00 to 60,00 lowers 868,50 to 858,50.
    ''' </summary>
    Private Sub txtValorDescIncodicional_TextChanged(sender As Object, e As EventArgs) Handles txtValorDescIncodicional.TextChanged
        Utils.TextBoxMoeda(txtValorDescIncodicional)
        Try
            If txtValor_BaseCalculo.Text <> "" Then
                ' Decimal keeps the scale of its operands, so inputs with two decimals give a
                ' two-decimal result such as 868,50 without an explicit format; the Decimal
                ' becomes text by implicit conversion.
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Edits to other retentions recompute the net amount the same way; 25,00 here takes 868,50
    ''' down to 843,50.
    ''' </summary>
    Private Sub txtValorOutrasRetencoes_TextChanged(sender As Object, e As EventArgs) Handles txtValorOutrasRetencoes.TextChanged
        Utils.TextBoxMoeda(txtValorOutrasRetencoes)
        Try
            If txtValor_BaseCalculo.Text <> "" Then
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Runs both when the PIS value is typed and when a PIS base or rate handler writes it, which
    ''' is how tax changes reach the net amount. Unlike the gross, discount and retentions handlers,
    ''' it does not call Utils.TextBoxMoeda.
    ''' </summary>
    Private Sub txtValorPIS_TextChanged(sender As Object, e As EventArgs) Handles txtValorPIS.TextChanged
        Try
            If txtValor_BaseCalculo.Text <> "" Then
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Reached from the COFINS base and rate handlers as well as from direct edits.
    ''' </summary>
    Private Sub txtValorCOFINS_TextChanged(sender As Object, e As EventArgs) Handles txtValorCOFINS.TextChanged
        Try
            If txtValor_BaseCalculo.Text <> "" Then
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the net amount on a CSLL value change, like the PIS value handler.
    ''' </summary>
    Private Sub txtValorCSLL_TextChanged(sender As Object, e As EventArgs) Handles txtValorCSLL.TextChanged
        Try
            If txtValor_BaseCalculo.Text <> "" Then
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the net amount from all nine boxes on an INSS value change.
    ''' </summary>
    Private Sub txtValorINSS_TextChanged(sender As Object, e As EventArgs) Handles txtValorINSS.TextChanged
        Try
            If txtValor_BaseCalculo.Text <> "" Then
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Fed by the IRFF base and rate handlers.
    ''' </summary>
    Private Sub txtValorIRFF_TextChanged(sender As Object, e As EventArgs) Handles txtValorIRFF.TextChanged
        Try
            If txtValor_BaseCalculo.Text <> "" Then
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try
    End Sub


    ''' <summary>
    ''' Unlike the other five taxes, ISSQN has no base or rate handlers here, so its value reaches
    ''' the net amount only when this box's own text changes.
    ''' </summary>
    Private Sub txtValorISSQN_TextChanged(sender As Object, e As EventArgs) Handles txtValorISSQN.TextChanged
        Try
            If txtValor_BaseCalculo.Text <> "" Then
                txtValorLiquidoNotaFiscal.Text = Decimal.Subtract(Decimal.Parse(txtValor_BaseCalculo.Text), Decimal.Parse(txtValorDescIncodicional.Text) + Decimal.Parse(txtValorOutrasRetencoes.Text) + Decimal.Parse(txtValorPIS.Text) + Decimal.Parse(txtValorCOFINS.Text) + Decimal.Parse(txtValorCSLL.Text) + Decimal.Parse(txtValorINSS.Text) + Decimal.Parse(txtValorIRFF.Text) + Decimal.Parse(txtValorISSQN.Text))
            Else
                txtValorLiquidoNotaFiscal.Text = "0,00"
            End If
        Catch ex As Exception
            txtValorLiquidoNotaFiscal.Text = ""
        End Try
    End Sub

End Class
