''' <summary>
''' Edits an electronic invoice chosen in the movement grid of FrmNotaEletronica_Movimentacao. On
''' load it uses that grid's current row to fill the fields through objAlteraNotaFiscal. The Alterar
''' button switches the toolbar to edit mode, Cancela returns it to the start state, and Salvar
''' sends every editable text box to AtualizaNota. While a rate is typed, its handler recomputes
''' that tax's retained value and the total of all five retentions.
''' </summary>
Public Class FrmAlteraNotaFiscal

    ''' <summary>
    ''' Loads contributor and invoice data, toggles field editing and persists changes, so every
    ''' button handler works through this one instance.
    ''' </summary>
    Protected objAlteraNotaFiscal As New dbAlteraNotaFiscal
    ''' <summary>
    ''' Set to "A" while editing and cleared on cancel.
    ''' </summary>
    Dim Status As String = ""

    Private Sub FrmAlteraNotaFiscal_Load(sender As Object, e As EventArgs) Handles Me.Load

        Call CadSis.BotaoInicio(ToolBotoes, Frame)
        ' Requires a current row in the other form's grid. Cell 2 selects the contributor and cell
        ' 0 the invoice, and the contributor is loaded before the invoice.
        Call objAlteraNotaFiscal.carregaDadosContribuinte(FrmNotaEletronica_Movimentacao.DataGridView1.CurrentRow.Cells(2).Value)
        Call objAlteraNotaFiscal.carrega_nota(FrmNotaEletronica_Movimentacao.DataGridView1.CurrentRow.Cells(0).Value)

    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        Me.Status = "A"
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        Call objAlteraNotaFiscal.Somenteleitura()

    End Sub

    Private Sub BtCancela_Click_1(sender As Object, e As EventArgs) Handles BtCancela.Click
        Me.Status = ""
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        ' Arguments are positional, so their order must match AtualizaNota's parameters. The
        ' computed tax values and the retention total are not sent.
        Call objAlteraNotaFiscal.AtualizaNota(txtNumeroControle.Text, txtRazaoSocial.Text, txtCPF_CNPJ_Tomador.Text, txtInscMunicipal.Text, txtEndereco.Text, txtCidade.Text, txtInscEstadual_Tomador.Text, txtBairro_Tomador.Text, txtCEP_Tomador.Text, txtTelefone_Tomador.Text, txtObservacoesAdc.Text, txtVrBasePIS.Text, txtVrBaseCOFINS.Text, txtVrBaseCSLL.Text, txtVrBaseINSS.Text, txtVrBaseIRRF.Text, txtVrAliqPIS.Text, txtVrAliqCOFINS.Text, txtVrAliqCSLL.Text, txtVrAliqINSS.Text, txtVrAliqIRRF.Text, txtVrDescontoIncond.Text, txtVrOutrosDesc.Text, txtInfoAdc.Text)
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub


    Private Sub txtVrAliqPIS_TextChanged(sender As Object, e As EventArgs) Handles txtVrAliqPIS.TextChanged

        TextBoxMoeda(txtVrAliqPIS)
        objAlteraNotaFiscal.InicializaVrTotal()

        If (txtVrAliqPIS.Text <> "") Then
            ' Retained value is base times rate percent, rounded to two decimals. For example,
            ' base 1000 and rate 0,65 give 1000 × 0.0065 = 6.5. An empty rate shows "0,00"
            ' instead, a comma-decimal text that the CDbl calls read back as zero.
            txtVrPIS.Text = Math.Round(((CDbl(txtVrBasePIS.Text)) * ((CDbl(txtVrAliqPIS.Text)) / 100)), 2)
        Else : txtVrPIS.Text = "0,00"
        End If

        ' Adds all five retained values, not just PIS. For example, 6,5 + 30 + 10 + 0 + 15 gives
        ' 61,5. Each rate handler repeats this, so the total stays current whichever rate changes
        ' last.
        txtVrTotalRetencoesF.Text = Math.Round((CDbl(txtVrPIS.Text) + CDbl(txtVrCOFINS.Text) + CDbl(txtVrCSLL.Text) + CDbl(txtVrINSS.Text) + CDbl(txtVrIRRF.Text)), 2)


    End Sub

    Private Sub txtVrAliqCOFINS_TextChanged(sender As Object, e As EventArgs) Handles txtVrAliqCOFINS.TextChanged

        TextBoxMoeda(txtVrAliqCOFINS)
        objAlteraNotaFiscal.InicializaVrTotal()

        If (txtVrAliqCOFINS.Text <> "") Then
            ' Same rule as PIS, applied to COFINS.
            txtVrCOFINS.Text = Math.Round(((CDbl(txtVrBaseCOFINS.Text)) * ((CDbl(txtVrAliqCOFINS.Text)) / 100)), 2)
        Else : txtVrCOFINS.Text = "0,00"
        End If

        txtVrTotalRetencoesF.Text = Math.Round((CDbl(txtVrPIS.Text) + CDbl(txtVrCOFINS.Text) + CDbl(txtVrCSLL.Text) + CDbl(txtVrINSS.Text) + CDbl(txtVrIRRF.Text)), 2)

    End Sub

    Private Sub txtVrAliqCSLL_TextChanged(sender As Object, e As EventArgs) Handles txtVrAliqCSLL.TextChanged

        TextBoxMoeda(txtVrAliqCSLL)
        objAlteraNotaFiscal.InicializaVrTotal()

        If (txtVrAliqCSLL.Text <> "") Then
            ' Same rule, applied to CSLL.
            txtVrCSLL.Text = Math.Round(((CDbl(txtVrBaseCSLL.Text)) * ((CDbl(txtVrAliqCSLL.Text)) / 100)), 2)
        Else : txtVrCSLL.Text = "0,00"
        End If

        txtVrTotalRetencoesF.Text = Math.Round((CDbl(txtVrPIS.Text) + CDbl(txtVrCOFINS.Text) + CDbl(txtVrCSLL.Text) + CDbl(txtVrINSS.Text) + CDbl(txtVrIRRF.Text)), 2)

    End Sub

    Private Sub txtVrAliqINSS_TextChanged(sender As Object, e As EventArgs) Handles txtVrAliqINSS.TextChanged

        TextBoxMoeda(txtVrAliqINSS)
        objAlteraNotaFiscal.InicializaVrTotal()

        If (txtVrAliqINSS.Text <> "") Then
            ' Same rule, applied to INSS.
            txtVrINSS.Text = Math.Round(((CDbl(txtVrBaseINSS.Text)) * ((CDbl(txtVrAliqINSS.Text)) / 100)), 2)
        Else : txtVrINSS.Text = "0,00"
        End If

        txtVrTotalRetencoesF.Text = Math.Round((CDbl(txtVrPIS.Text) + CDbl(txtVrCOFINS.Text) + CDbl(txtVrCSLL.Text) + CDbl(txtVrINSS.Text) + CDbl(txtVrIRRF.Text)), 2)

    End Sub

    Private Sub txtVrAliqIRRF_TextChanged(sender As Object, e As EventArgs) Handles txtVrAliqIRRF.TextChanged

        TextBoxMoeda(txtVrAliqIRRF)
        objAlteraNotaFiscal.InicializaVrTotal()

        If (txtVrAliqIRRF.Text <> "") Then
            ' Same rule, applied to IRRF.
            txtVrIRRF.Text = Math.Round(((CDbl(txtVrBaseIRRF.Text)) * ((CDbl(txtVrAliqIRRF.Text)) / 100)), 2)
        Else : txtVrIRRF.Text = "0,00"
        End If

        txtVrTotalRetencoesF.Text = Math.Round((CDbl(txtVrPIS.Text) + CDbl(txtVrCOFINS.Text) + CDbl(txtVrCSLL.Text) + CDbl(txtVrINSS.Text) + CDbl(txtVrIRRF.Text)), 2)


    End Sub

    Private Sub txtVrBasePIS_TextChanged(sender As Object, e As EventArgs) Handles txtVrBasePIS.TextChanged
        ' Base boxes are only formatted. A tax's retained value is recomputed only when its rate
        ' box changes.
        TextBoxMoeda(txtVrBasePIS)

    End Sub

    Private Sub txtVrBaseCOFINS_TextChanged(sender As Object, e As EventArgs) Handles txtVrBaseCOFINS.TextChanged
        TextBoxMoeda(txtVrBaseCOFINS)
    End Sub

    Private Sub txtVrBaseCSLL_TextChanged(sender As Object, e As EventArgs) Handles txtVrBaseCSLL.TextChanged
        TextBoxMoeda(txtVrBaseCSLL)
    End Sub

    Private Sub txtVrBaseINSS_TextChanged(sender As Object, e As EventArgs) Handles txtVrBaseINSS.TextChanged
        TextBoxMoeda(txtVrBaseINSS)
    End Sub

    Private Sub txtVrBaseIRRF_TextChanged(sender As Object, e As EventArgs) Handles txtVrBaseIRRF.TextChanged
        TextBoxMoeda(txtVrBaseIRRF)

    End Sub

    Private Sub txtVrDescontoIncond_TextChanged(sender As Object, e As EventArgs) Handles txtVrDescontoIncond.TextChanged
        ' Discounts are formatted here and only reach storage through Salvar. They play no part in
        ' the retention total.
        TextBoxMoeda(txtVrDescontoIncond)
    End Sub

    Private Sub txtVrOutrosDesc_TextChanged(sender As Object, e As EventArgs) Handles txtVrOutrosDesc.TextChanged
        TextBoxMoeda(txtVrOutrosDesc)
    End Sub
End Class
