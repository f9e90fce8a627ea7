' Windows Forms screen that validates and saves one record built from a contribuinte, a sistema,
' cadastro identifiers and a grid of tributo/valor items, then can pass it to FrmEmissaoBoleto for
' printing. Field handlers restrict keystrokes and keep each code text box in step with its combo
' box. The objInclusao_Divida helper fills the lists, clears fields and keeps the grid total in
' TxtValorTotal. BtSalvar runs its checks in a fixed order, then writes through
' objInclusao_Divida.Gravar and three objGeral calls, filling TxtNossoNumero on the way.
' BtImprimir only proceeds once that number is filled and BtSalvar is disabled.
Imports Arrecadacao.ValidaTextBox
Public Class FrmInclusao_Divida

    ''' <summary>
    ''' Form-level helper shared by every handler: it loads the combo lists, clears fields, adds
    ''' grid items, re-sums the total and performs the lookups and the first write.
    ''' </summary>
    Protected objInclusao_Divida As New dbInclusao_Divida
    ''' <summary>
    ''' Second helper used only by the save and number steps: the duplicate check, BuscaNossoNumero
    ''' and both financeiro writes.
    ''' </summary>
    Protected objGeral As New dbGeral
    Dim Status As String = ""

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' A keystroke is rejected only when ValidaTextBox.SoNumeros maps its code to 0. Any other
        ' return value lets the original character through, because the result is never written
        ' back to e.KeyChar.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Status is set here and cleared on cancel, but nothing in this form reads it.
        Status = "N"
        ' Clears the previous entry before BotaoNovoAlterar switches the toolbar and frame into
        ' editing.
        objInclusao_Divida.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtData_Inclusao.Focus()
    End Sub

    Private Sub FrmInclusao_Divida_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' KeyPreview is on, so pressing Delete while the item grid has focus removes the
            ' current item row and re-sums the total.
            If GridItens.Focused AndAlso GridItens.CurrentRow IsNot Nothing Then
                GridItens.Rows.Remove(GridItens.CurrentRow)
                objInclusao_Divida.SomarValorGrid()
            End If

        End If
    End Sub

    Private Sub FrmInclusao_Divida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The contribuinte and sistema lists are filled before Limpar. That way the cleared state
        ' applies to combos that already have data sources.
        objInclusao_Divida.AlimentaContribuinte()
        objInclusao_Divida.AlimentaSistema()
        objInclusao_Divida.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' An empty return from BuscaContribuinte counts as found, and the combo is selected by
            ' the typed code. Any other text shows the not-registered message and clears the box.
            Dim wknome As String = objInclusao_Divida.BuscaContribuinte(CInt(TxtContribuinte.Text))
            If wknome = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text

            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Assigning -1 clears the combo selection. The combo's own handlers then write an
            ' empty value back, which causes no further work here because the text is already
            ' empty.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        Try
            ' Copies the selected code into the text box. Any conversion exception is caught, and
            ' the text box keeps its previous value.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtAno_LostFocus(sender As Object, e As EventArgs) Handles TxtAno.LostFocus

    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label42_Click(sender As Object, e As EventArgs) Handles Label42.Click
        ' Only shows help text. It says that listing tributos needs a sistema together with the
        ' exercício.
        MsgBox("Tributo: para consulta do tributo favor selecionar um sistema junto com o exercício da dívida!", MsgBoxStyle.Information)
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            ' Changing sistema first runs Limpar1, then reloads the tributo list. The list is
            ' keyed on the session exercise CadSis.WkExercicio, not on TxtAno.
            objInclusao_Divida.Limpar1()
            objInclusao_Divida.AlimentaTributo(CadSis.WkExercicio, CmbSistema.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtTributo_LostFocus(sender As Object, e As EventArgs) Handles TxtTributo.LostFocus
        ' TxtAno must be filled for the lookup to run, but the lookup itself uses
        ' CadSis.WkExercicio. As with contribuinte, an empty return from BuscaTributo means the
        ' tributo is valid.
        If TxtTributo.Text <> "" And TxtAno.Text <> "" Then
            If objInclusao_Divida.BuscaTributo(CadSis.WkExercicio, CmbSistema.SelectedValue, CInt(TxtTributo.Text)) = "" Then
                CmbTributo.SelectedValue = TxtTributo.Text
            Else
                MsgBox("Tributo Inválido!")
                CmbTributo.SelectedValue = -1
                TxtTributo.Text = ""
                TxtTributo.Focus()

            End If
        End If
    End Sub

    Private Sub TxtTributo_TextChanged(sender As Object, e As EventArgs) Handles TxtTributo.TextChanged
        If TxtTributo.Text = "" Then
            CmbTributo.SelectedValue = -1
            ' Clearing the tributo code also resets the combo and the dependent tributo fields, so
            ' a stale selection cannot be added to the grid.
            objInclusao_Divida.LimparDadosTributo()
        End If
    End Sub

    Private Sub CmbTributo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTributo.SelectedIndexChanged
        Try
            TxtTributo.Text = CmbTributo.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If CmbTributo.Text = "" Then
            MsgBox("Tributo Inválido!")
            CmbTributo.Focus()
            Exit Sub

        End If
        ' The zero check compares the text with the literal "0,00".
        If TxtValor.Text = "0,00" Then
            MsgBox("Valor Inválido!")
            TxtValor.Focus()
            Exit Sub
        End If
        ' VerificaTributo returning "Erro" means this code is already in the grid. Otherwise the
        ' item is appended, the total is re-summed into TxtValorTotal, and the entry fields are
        ' cleared for the next item.
        If objInclusao_Divida.VerificaTributo(CInt(TxtTributo.Text)) = "Erro" Then
            MsgBox("Tributo Duplicado!")
        Else
            objInclusao_Divida.AdicionaItem(CmbTributo.SelectedValue, CmbTributo.Text, TxtValor.Text)
            objInclusao_Divida.SomarValorGrid()
            objInclusao_Divida.LimparTributo()
            TxtTributo.Focus()

        End If

    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        ' Runs on every change, so each keystroke reformats the box through Utils.TextBoxMoeda.
        Utils.TextBoxMoeda(TxtValor)
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click

        If MsgBox("Deseja realmente cancelar?", vbYesNo, "Cancelar") = vbYes Then
            Status = ""
            objInclusao_Divida.Limpar()
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
        End If

    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Dim wkerro As String
        Dim wkcodinclusao As Integer
        ' VerificaMovimento refreshes CadSis.WkMovimento and WkEncerrado. The two checks that
        ' follow rely on those values being current.
        CadSis.VerificaMovimento()
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        ' An inclusion date on or before the closing date CadSis.WkEncerrado is refused.
        If CDate(TxtData_Inclusao.Text) <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        ' The grid total is checked numerically here and again as the text "0,00" further down.
        Dim wktotal As Decimal = CDec(TxtValorTotal.Text)
        If wktotal = 0 Then
            MsgBox("Valor Total Inválido, favor inserir tributo!")
            Exit Sub
        End If
        If CmbContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!")
            TxtContribuinte.Focus()
            Exit Sub
        End If
        If CmbSistema.SelectedValue < 0 Then
            MsgBox("Sistema Obrigatório!")
            CmbSistema.Focus()
            Exit Sub
        End If
        If TxtCadastro.Text = "" Or TxtAno.Text = "" Or TxtMes.Text = "" Or TxtParcela.Text = "" Or TxtCodDivida.Text = "" Or TxtCodSubDivida.Text = "" Then
            MsgBox("Cadastro,Ano,Mês,Parcela,Código da Divida e Código da SubDivida Obrigatório!")
            TxtCadastro.Focus()
            Exit Sub
        End If
        If TxtValorTotal.Text = "0,00" Then
            MsgBox("Valor Inválido para Inclusão!")
            Exit Sub
        End If
        Dim wkexercicio As Integer = CInt(TxtAno.Text)

        Dim wkinclusao As String
        ' Only an Ano earlier than the session exercise sends the inclusion date on to
        ' GravarFinanceiroInclusao. For example, an Ano one below CadSis.WkExercicio passes
        ' TxtData_Inclusao.Text, while an equal or later Ano passes an empty string.
        If wkexercicio < CadSis.WkExercicio Then
            wkinclusao = TxtData_Inclusao.Text
        Else
            wkinclusao = ""
        End If

        ' The duplicate check runs before any write. "Erro" means the
        ' sistema/cadastro/ano/mês/parcela/dívida/subdívida key already exists.
        wkerro = objGeral.VerificaDuplicidadeFinanceiro(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)
        If wkerro = "Erro" Then
            MsgBox("Divida Duplicada, inclusão com problemas!")
            Exit Sub
        End If

        ' Gravar returns an empty string on success; any other text aborts the save.
        wkerro = objInclusao_Divida.Gravar(Now, TimeOfDay, CadSis.WkUsuario, TxtData_Inclusao.Text, TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text,
                                           TxtCodDivida.Text, TxtCodSubDivida.Text, TxtValorTotal.Text, TxtObservacao.Text)

        If wkerro <> "" Then
            MsgBox("Erro de gravação na tabela inclusao_divida, contate o suporte!")
            Exit Sub
        End If

        ' The number is fetched after Gravar and shown in TxtNossoNumero. It is also passed to
        ' GravarFinanceiroInclusao, and BtImprimir later relies on it.
        wkcodinclusao = objGeral.BuscaNossoNumero()
        TxtNossoNumero.Text = CInt(wkcodinclusao)

        wkerro = objGeral.GravarFinanceiroInclusao(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text,
                                                       TxtCodDivida.Text, TxtCodSubDivida.Text, TxtValorTotal.Text, TxtVencimento.Text, TxtData_Inclusao.Text, wkinclusao, wkcodinclusao)
        If wkerro <> "" Then
            MsgBox("Problemas na gravação do financeiro, contate o suporte técnico!")
            Exit Sub
        End If

        ' LANÇAMENTO DE TODOS OS ITENS NA TABELA FINANCEIROSEQ

        For Each row As DataGridViewRow In GridItens.Rows


            ' Each grid row is written under the same key as the header. The row's "tributo" and
            ' "valor" cells are sent as the item fields, with the header's due date.
            wkerro = objGeral.GravarFinanceiroSeq(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text,
                                                       TxtCodDivida.Text, TxtCodSubDivida.Text, row.Cells.Item("tributo").Value, row.Cells.Item("valor").Value, TxtVencimento.Text)
            ' A failing item shows a message and stops the save before the success message.
            If wkerro <> "" Then
                MsgBox("Erro na gravação do FinanceiroSeq, entre em contato com o suporte técnico!")
                Exit Sub
            End If

        Next
        MsgBox("Inclusão Efetuada com Sucesso!")
        ' Runs only after every item has been written. It returns the toolbar to its starting
        ' state.
        CadSis.BotaoInicio(ToolBotoes, Frame)


    End Sub

    Private Sub TxtTributo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTributo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        Dim wkseqsistema As String = ""

        ' Printing needs the save button to be disabled and a nosso número to be present. Both
        ' conditions are met only after the save path above has run to completion.
        If BtSalvar.Enabled = True Or TxtNossoNumero.Text = "" Then
            MsgBox("Nenhum Registro encontrado para Impressão!")
            Exit Sub
        End If
        ' Runs before the confirmation prompt, so the user's prior data is deleted even when the
        ' guia is declined.
        objInclusao_Divida.DeletaDados(CadSis.WkCodUsuario)

        If MsgBox("Confirma Emissão da Guia?", vbYesNo) = vbYes Then
            ' GerarGuia returns "Erro" on failure. Otherwise it returns the sequence that
            ' FrmEmissaoBoleto receives as TxtSeqSistema.
            wkseqsistema = objInclusao_Divida.GerarGuia(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text),
                                                   CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text), CDec(TxtValorTotal.Text), TxtVencimento.Text, TxtNossoNumero.Text)
            If wkseqsistema <> "Erro" Then
                FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
                ' Sistema is sent as "0" and the per-installment fields are blanked, so the boleto
                ' form works from the sequence alone. It is shown modally as a "PAGAMENTO".
                FrmEmissaoBoleto.TxtSistema.Text = "0"
                FrmEmissaoBoleto.TxtSeqSistema.Text = wkseqsistema
                FrmEmissaoBoleto.TxtAno.Text = ""
                FrmEmissaoBoleto.TxtMes.Text = ""
                FrmEmissaoBoleto.TxtParcela.Text = ""
                FrmEmissaoBoleto.TxtCdDivida.Text = ""
                FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
                FrmEmissaoBoleto.TxtDescricao_Debito.Text = ""
                FrmEmissaoBoleto.TxtDescricao.Text = TxtObservacao.Text
                FrmEmissaoBoleto.TxtTipo.Text = "PAGAMENTO"
                FrmEmissaoBoleto.ShowDialog()
            Else
                MsgBox("Problemas na geração!")
            End If

        End If

    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            ' A return of 0 means no contribuinte is linked to this sistema and cadastro, and the
            ' current contribuinte is left as it is. Any other value fills both the text box and
            ' the combo.
            Dim wkcontribuinte As Integer = objInclusao_Divida.BuscaContribuinteCadastro(CmbSistema.SelectedValue, CDbl(TxtCadastro.Text))
            If wkcontribuinte <> 0 Then
                TxtContribuinte.Text = wkcontribuinte
                CmbContribuinte.SelectedValue = wkcontribuinte


            End If

        End If

    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged

    End Sub
End Class
