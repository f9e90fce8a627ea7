''' <summary>
''' Issues and manages miscellaneous revenue guides. The user picks a contributor, adds tax items to
''' GridItens, and saving records the guide and its installments, then opens FrmEmissaoBoleto to
''' print it. Most lookups, list filling, totals, saving and loading go through the single
''' objReceitas_Diversas instance; objGeral is used only for single-installment financial records.
''' Each code text box is paired with a combo: a valid typed code selects the combo item on
''' LostFocus, and choosing a combo item writes its code back. A search panel lists guides in
''' DtGrid, and double-clicking a row loads that guide into the form.
''' </summary>
Public Class FrmReceitas_Diversas

    ''' <summary>
    ''' Created with the form and shared by every handler, so whatever it holds lasts as long as
    ''' this form instance.
    ''' </summary>
    Protected objReceitas_Diversas As New dbReceitas_Diversas()
    ''' <summary>
    ''' Used only by the single-installment branch of BtSalvar_Click, for BuscaNossoNumero and
    ''' GravarFinanceiro.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Set to "N" by BtNovo_Click and reset to "" by BtCancela_Click and after a successful
    ''' deletion.
    ''' </summary>
    Dim Status As String = ""

    ''' <summary>
    ''' Adds one tax item to GridItens. Checks run in order: tributo, then quantity. Only empty text
    ''' or the literal "0" is rejected as a quantity, so "00" passes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If CmbTributo.Text = "" Then
            MsgBox("Tributo Inválido!")
            CmbTributo.Focus()
            Exit Sub
        ElseIf TxtQuantidade.Text = "" Or TxtQuantidade.Text = "0" Then
            MsgBox("Quantidade Inválida!")
            TxtQuantidade.Focus()
            Exit Sub
        End If

        ' VerificaTributo answers "Erro" when the code in TxtTributo is already an item, so each
        ' tax appears once per guide.
        If objReceitas_Diversas.VerificaTributo(TxtTributo.Text) = "Erro" Then
            MsgBox("Tributo Duplicado!")
            Exit Sub
        End If

        ' The combo's SelectedValue is the item code and its Text is the description; the amount
        ' fields are passed as raw text. SomarValorGrid recomputes the total after the new row,
        ' and LimparTributo empties the item fields for the next entry.
        objReceitas_Diversas.AdicionaItem(CmbTributo.SelectedValue, CmbTributo.Text, TxtQuantidade.Text, TxtValor.Text, TxtValorBase.Text, TxtAliquota.Text)
        objReceitas_Diversas.SomarValorGrid()

        objReceitas_Diversas.LimparTributo()

        TxtTributo.Focus()

    End Sub


    ''' <summary>
    ''' The tax, contributor, search-contributor and UF lists are filled before Limpar resets the
    ''' fields. BotaoInicio then puts ToolBotoes and Frame into their initial state.
    ''' </summary>
    Private Sub FrmReceitas_Diversas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call objReceitas_Diversas.AlimentaTributo()
        Call objReceitas_Diversas.AlimentaContribuinte()
        Call objReceitas_Diversas.AlimentaContribuinteCons()
        Call objReceitas_Diversas.AlimentaUF()
        Call objReceitas_Diversas.Limpar()
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' BuscaTributo returns "" when the code exists. Selecting the combo by CInt of the code then
    ''' raises CmbTributo_SelectedIndexChanged. On failure, clearing the text raises
    ''' TxtTributo_TextChanged, which clears the dependent tax data.
    ''' </summary>
    Private Sub TxtTributo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTributo.LostFocus
        If TxtTributo.Text <> "" Then
            If objReceitas_Diversas.BuscaTributo(TxtTributo.Text) = "" Then
                CmbTributo.SelectedValue = CInt(TxtTributo.Text)
            Else
                MsgBox("Tributo Inválido!")
                CmbTributo.SelectedValue = -1
                TxtTributo.Text = ""
                TxtTributo.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emptying the code deselects the combo (-1) and clears the tax fields, so no stale
    ''' description or price remains.
    ''' </summary>
    Private Sub TxtTributo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTributo.TextChanged
        If TxtTributo.Text = "" Then
            CmbTributo.SelectedValue = -1
            objReceitas_Diversas.LimparDadosTributo()
        End If
    End Sub

    ''' <summary>
    ''' Writing the code back and calling BuscaTributo again keeps both controls and the tax data in
    ''' step. Any exception, such as while SelectedValue is not yet set, is ignored.
    ''' </summary>
    Private Sub CmbTributo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTributo.SelectedIndexChanged
        Try
            TxtTributo.Text = CmbTributo.SelectedValue

            If TxtTributo.Text <> "" Then
                objReceitas_Diversas.BuscaTributo(TxtTributo.Text)
            End If
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects, and setting Handled drops that character. The
    ''' other numeric-only boxes below use the same pattern.
    ''' </summary>
    Private Sub TxtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Reformats the value as currency on every change through Utils.TextBoxMoeda.
    ''' </summary>
    Private Sub TxtValor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor.TextChanged
        Utils.TextBoxMoeda(TxtValor)
    End Sub

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Same code-to-combo check as the tributo box, using BuscaContribuinte; an empty answer means
    ''' the contributor exists.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            If objReceitas_Diversas.BuscaContribuinte(TxtContribuinte.Text) = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte Inválido!")
                CmbContribuinte.SelectedValue = -1
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' FrmContribuinte.salvo is read as a flag after BtAdcContribuinte opens that dialog. When it
    ''' is True, the contributor list is reloaded the next time the combo gets focus, so a newly
    ''' added contributor can be chosen.
    ''' </summary>
    Private Sub CmbContribuinte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.GotFocus
        If FrmContribuinte.salvo = True Then
            Call objReceitas_Diversas.AlimentaContribuinte()
        End If
    End Sub

    ''' <summary>
    ''' Resets FrmContribuinte.salvo after a selection, so later focus events do not reload the list
    ''' again until another contributor is saved.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue

            If TxtContribuinte.Text <> "" Then
                objReceitas_Diversas.BuscaContribuinte(TxtContribuinte.Text)
            End If
            FrmContribuinte.salvo = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An empty code deselects the contributor combo and clears the contributor data shown on the
    ''' form.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
            objReceitas_Diversas.LimparDadosContribuinte()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Selecting all text on focus makes a typed digit replace the installment count instead of
    ''' appending to it.
    ''' </summary>
    Private Sub TxtQtdParcela_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQtdParcela.GotFocus
        TxtQtdParcela.SelectAll()
    End Sub

    Private Sub TxtQtdParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQtdParcela.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each UF change reloads the city list for that UF. Errors while the combo is still being
    ''' bound are ignored.
    ''' </summary>
    Private Sub CmbUf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            objReceitas_Diversas.AlimentaCidade(CmbUf.SelectedValue)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Starts a new guide: clears the form, switches the toolbar and Frame to editing through
    ''' BotaoNovoAlterar, and focuses the issue date.
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"

        objReceitas_Diversas.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtDataEmissao.Focus()
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objReceitas_Diversas.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Validation order: contributor, description, installment count (empty or "0"), then at least
    ''' one row in GridItens. The first failure aborts with a critical message.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Dim op As Object
        Dim qtd As Integer = 0
        Dim wkSeq As Integer = 0
        Dim retorno As String = ""
        Dim retorno1 As String = ""
        Dim codImovel As Double = 0
        If CmbContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf TxtDescricao.Text = "" Then
            MsgBox("Descrição da Guia Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf TxtQtdParcela.Text = "" Or TxtQtdParcela.Text = "0" Then
            MsgBox("Quantidade de Parcelas Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub

        ElseIf GridItens.Rows.Count = 0 Then
            MsgBox("Nenhum tributo encontrado para geração da guia!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' VerificaMovimento fills WkMovimento and WkEncerrado. With no open movement nothing is
        ' saved. With a closing date, a due date whose year is earlier than the closing year is
        ' refused: closed in year Y, a due date in Y-1 is refused, while Y or later passes.
        Call VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        ElseIf IsDate(WkEncerrado) Then
            If Year(TxtVencimento.Value) < Year(WkEncerrado.Value) Then
                MsgBox("Data do Vencimento Inválida, movimento encerrado!")
                Exit Sub
            End If
        End If


        ' An empty property field is sent as 0; otherwise the text is converted implicitly to
        ' Double.
        If TxtImovel.Text = "" Then
            codImovel = 0
        Else
            codImovel = TxtImovel.Text
        End If

        ' Gravar returns the new guide number as text, or "Erro". That number is then used as the
        ' sequence for the financial records, the item records and the boleto.
        retorno = objReceitas_Diversas.Gravar(TxtDataEmissao.Text, CmbContribuinte.SelectedValue, TxtValorTotal.Text, TxtDescricao.Text, TxtVencimento.Text, TxtQtdParcela.Text, codImovel)


        If retorno <> "Erro" Then 'Gerou número da guia, verificar número de parcelas e gerar financeiro
            qtd = TxtQtdParcela.Text

            ' One installment: takes a new sequence from BuscaNossoNumero and writes one financial
            ' record with system code 6, the guide, the due date's year and month, installment 1,
            ' the total and the due date. Only when that returns "" are the items written with
            ' GravaItensSeq.
            If qtd = 1 Then

                wkSeq = objGeral.BuscaNossoNumero()
                'Grava Financeiro
                retorno1 = objGeral.GravarFinanceiro(TxtContribuinte.Text, 6, retorno, Year(TxtVencimento.Text), Month(TxtVencimento.Text), 1, 0, 0, TxtValorTotal.Text, TxtVencimento.Text, wkSeq)
                If retorno1 = "" Then
                    'Grava Itens Financeiro
                    retorno1 = objReceitas_Diversas.GravaItensSeq(CInt(retorno), qtd, TxtVencimento.Text)

                End If
            Else
                If retorno1 = "" Then
                    ' Several installments: GravaFinanSeq receives the guide, the count, the first
                    ' due date and ChRepeteVencto.Checked. GravaFinan then runs with the
                    ' contributor and the guide.
                    retorno1 = objReceitas_Diversas.GravaFinanSeq(retorno, qtd, TxtVencimento.Text, ChRepeteVencto.Checked)
                End If

                Call objReceitas_Diversas.GravaFinan(CmbContribuinte.SelectedValue, retorno)

            End If

        End If

        ' The save counts as failed if Gravar answered "Erro" or any financial step returned
        ' non-empty text. On success the guide number is shown.
        If retorno = "Erro" Or retorno1 <> "" Then
            MsgBox("Ocorreu Algum Erro de Gravação!, Contate o Suporte Urgente!")
            Exit Sub
        Else
            MsgBox("Guia Numero: " + retorno + " gerada com sucesso!")
        End If

        Call BotaoInicio(ToolBotoes, Frame)

        ' Putting the guide number in TxtGuia lets BtImprimir and BtExcluir act on the guide just
        ' created.
        TxtGuia.Text = retorno

        ' FrmEmissaoBoleto is used through its default instance, so its fields keep old values
        ' between openings. The collection type is overwritten only when one is returned. Year,
        ' month, installment and debt fields are blanked so the boleto is built from system 6 and
        ' the guide number alone.
        op = objReceitas_Diversas.VerificaTipoArrecadacao
        If op <> "" Then
            FrmEmissaoBoleto.TxtTipoArrecadacao.Text = op
        End If
        FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
        FrmEmissaoBoleto.TxtSistema.Text = 6
        FrmEmissaoBoleto.TxtSeqSistema.Text = TxtGuia.Text

        FrmEmissaoBoleto.TxtAno.Text = ""
        FrmEmissaoBoleto.TxtMes.Text = ""
        FrmEmissaoBoleto.TxtParcela.Text = ""
        FrmEmissaoBoleto.TxtCdDivida.Text = ""
        FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
        FrmEmissaoBoleto.TxtDescricao_Debito.Text = TxtDescricao.Text
        FrmEmissaoBoleto.TxtTipo.Text = "diversos"
        FrmEmissaoBoleto.TxtDataDocumento.Text = TxtDataEmissao.Value

        FrmEmissaoBoleto.ShowDialog()

    End Sub

    ''' <summary>
    ''' The Delete key clears the search-contributor selection, so AlimentaGrid then receives an
    ''' empty SelectedValue.
    ''' </summary>
    Private Sub CmbContribuinteCons_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Lists guides in DtGrid using the selected contributor, the guide number typed in the
        ' search box and the include-deleted checkbox.
        Call objReceitas_Diversas.AlimentaGrid(DtGrid, CmbContribuinteCons.SelectedValue, TxtGuiaCons.Text, ChExcluidas.Checked)

    End Sub

    ''' <summary>
    ''' Toggles the search panel. Before it opens, old result columns are cleared and the panel is
    ''' placed at a fixed position; closing it restores the initial toolbar state.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            Call BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DtGrid.CellFormatting

    End Sub

    ''' <summary>
    ''' Loads the selected guide, then closes the search panel and resets the toolbar.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Call Carregar()
        Call BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    ''' <summary>
    ''' coluna holds a row index; GetFirstRow returns -1 when no row is selected. Val of the first
    ''' cell gives the guide number, and non-numeric text becomes 0. Any failure shows a generic
    ''' error message.
    ''' </summary>
    Sub Carregar()
        Dim coluna As Integer
        Try
            coluna = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If coluna > -1 Then
                Call objReceitas_Diversas.Carregar(Val(DtGrid.Rows(coluna).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    ''' <summary>
    ''' Editing a saved guide is refused; a guide can only be deleted and issued again.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    ''' <summary>
    ''' Does nothing without a loaded guide. The confirmation dialog defaults to No.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        Dim pagamento As Integer = 0
        If TxtGuia.Text = "" Then
        Else
            If MsgBox("Confirma Exclusão da Guia: " + TxtGuia.Text + "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ' VerificaPagamento counts payments or active-debt entries for the contributor,
                ' the guide and the due date's year and month; any count above 0 blocks the
                ' deletion.
                pagamento = objReceitas_Diversas.VerificaPagamento(TxtContribuinte.Text, TxtGuia.Text, TxtVencimento.Value.Year, TxtVencimento.Value.Month)

                If pagamento > 0 Then
                    MsgBox("Erro na Exclusão!, Guia consta Pagamento ou Incrita em dívida ativa!")
                    Exit Sub
                End If

                ' Same movement rules as saving. AndAlso keeps WkEncerrado.Value from being read
                ' when there is no closing date.
                Call VerificaMovimento()
                If IsNothing(WkMovimento) Then
                    MsgBox("Favor Abrir Movimento!")
                    Exit Sub
                ElseIf IsDate(WkEncerrado) AndAlso Year(TxtVencimento.Value) < Year(WkEncerrado.Value) Then
                    MsgBox("Erro na Exclusão, movimento encerrado!")
                    Exit Sub
                End If

                ' The guide is removed first, then its financial sequence, keyed by contributor,
                ' guide, and the due date's year and month.
                objReceitas_Diversas.ExclusaoGuia(TxtGuia.Text)
                objReceitas_Diversas.DeletaFinanSeq(TxtContribuinte.Text, TxtGuia.Text, TxtVencimento.Value.Year, TxtVencimento.Value.Month)

                MsgBox("Exclusão Efetuada com Sucesso!")

                Status = ""

                objReceitas_Diversas.Limpar()
                Call BotaoInicio(ToolBotoes, Frame)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reprints the loaded guide, filling FrmEmissaoBoleto exactly as after a save.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click
        Dim op As String = ""
        If TxtGuia.Text = "" Then
        Else

            op = objReceitas_Diversas.VerificaTipoArrecadacao()
            If op <> "" Then
                FrmEmissaoBoleto.TxtTipoArrecadacao.Text = op
            End If
            FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
            FrmEmissaoBoleto.TxtSistema.Text = 6
            FrmEmissaoBoleto.TxtSeqSistema.Text = TxtGuia.Text

            FrmEmissaoBoleto.TxtAno.Text = ""
            FrmEmissaoBoleto.TxtMes.Text = ""
            FrmEmissaoBoleto.TxtParcela.Text = ""
            FrmEmissaoBoleto.TxtCdDivida.Text = ""
            FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
            FrmEmissaoBoleto.TxtDescricao_Debito.Text = TxtDescricao.Text
            FrmEmissaoBoleto.TxtTipo.Text = "diversos"
            FrmEmissaoBoleto.TxtDataDocumento.Text = TxtDataEmissao.Value

            FrmEmissaoBoleto.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Removes the current item row and recomputes the total, so TxtValorTotal matches the grid
    ''' again.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If GridItens.Rows.Count > 0 Then
            GridItens.Rows.Remove(GridItens.CurrentRow)
            objReceitas_Diversas.SomarValorGrid()
        End If
    End Sub

    Private Sub TxtTributo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTributo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorTotal.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQuantidade.LostFocus
        ' TxtValor1 holds the tax's unit price. When a tax is chosen, its price is not "0,00" and
        ' a quantity is present, the value becomes price × quantity: 12,50 × 3 gives 37,50.
        If TxtTributo.Text <> "" And TxtValor1.Text <> "0,00" And TxtQuantidade.Text <> "" Then
            If CDec(TxtValor1.Text) > 0 Then
                Dim wkValor As Decimal = TxtValor1.Text
                TxtValor.Text = wkValor * CInt(TxtQuantidade.Text)
            End If
        End If
    End Sub

    Private Sub TxtQuantidade_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQuantidade.TextChanged

    End Sub

    Private Sub TxtAliquota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAliquota.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Value = base / 100 × rate, rounded to 2 places: base 1.000,00 and rate 2,50 give 25,00. If
    ''' either is zero, TxtValor keeps its current text. The same formula runs on key release in the
    ''' base field.
    ''' </summary>
    Private Sub TxtAliquota_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAliquota.KeyUp
        Dim wkValor As Decimal = Nothing
        Dim wkPorc As Decimal = Nothing

        wkValor = TxtValorBase.Text
        wkPorc = TxtAliquota.Text

        If wkValor <> 0 And wkPorc <> 0 Then
            TxtValor.Text = Math.Round(((wkValor / 100) * wkPorc), 2)
        End If
    End Sub

    ''' <summary>
    ''' Applies the currency mask to the rate so it is read with two decimals.
    ''' </summary>
    Private Sub TxtAliquota_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAliquota.TextChanged
        Utils.TextBoxMoeda(TxtAliquota)

    End Sub

    Private Sub TxtValorBase_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorBase.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the rate handler, so the value follows edits to either field.
    ''' </summary>
    Private Sub TxtValorBase_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtValorBase.KeyUp
        Dim wkValor As Decimal = Nothing
        Dim wkPorc As Decimal = Nothing

        wkValor = TxtValorBase.Text
        wkPorc = TxtAliquota.Text

        If wkValor <> 0 And wkPorc <> 0 Then
            TxtValor.Text = Math.Round(((wkValor / 100) * wkPorc), 2)
        End If

    End Sub

    Private Sub TxtValorBase_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorBase.TextChanged
        Utils.TextBoxMoeda(TxtValorBase)
    End Sub


    Private Sub GridItens_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub TxtGuiaCons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGuiaCons.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtGuiaCons_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGuiaCons.TextChanged

    End Sub

    ''' <summary>
    ''' Does the same as the contributor SelectedIndexChanged handler, but leaves
    ''' FrmContribuinte.salvo unchanged.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue

            If TxtContribuinte.Text <> "" Then
                objReceitas_Diversas.BuscaContribuinte(TxtContribuinte.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtAdcContribuinte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdcContribuinte.Click
        FrmContribuinte.ShowDialog()
    End Sub

    ''' <summary>
    ''' Despite its name, opens the contributor search dialog. An empty or Nothing codContrib
    ''' returns focus to the code box; otherwise the code and the combo are set.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim cod_contrib As String = ""
        Dim formula As New FrmPesquisaContribuinte
        Dim result As DialogResult = formula.ShowDialog
        cod_contrib = formula.codContrib
        If cod_contrib = Nothing Or cod_contrib = "" Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = cod_contrib
            CmbContribuinte.SelectedValue = CInt(cod_contrib)
        End If
    End Sub

    ''' <summary>
    ''' Same search dialog, but the result goes only to the search-panel contributor combo.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim cod_contrib As String = ""
        Dim formula As New FrmPesquisaContribuinte
        Dim result As DialogResult = formula.ShowDialog
        cod_contrib = formula.codContrib
        If cod_contrib = Nothing Or cod_contrib = "" Then
            TxtContribuinte.Focus()
        Else
            CmbContribuinteCons.SelectedValue = CInt(cod_contrib)
        End If
    End Sub

    Private Sub TxtCodContrib_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodContrib.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validates the search-panel code with BuscaContribuinte and selects the matching entry in
    ''' CmbContribuinteCons; an unknown code is cleared.
    ''' </summary>
    Private Sub TxtCodContrib_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodContrib.LostFocus
        If TxtCodContrib.Text <> "" Then
            Dim retorno As String = ""
            retorno = objReceitas_Diversas.BuscaContribuinte(TxtCodContrib.Text)
            If retorno = "" Then
                CmbContribuinteCons.SelectedValue = CInt(TxtCodContrib.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtCodContrib.Text = ""
                TxtCodContrib.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty search code deselects the search-panel contributor.
    ''' </summary>
    Private Sub TxtCodContrib_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodContrib.TextChanged
        If TxtCodContrib.Text = "" Then
            CmbContribuinteCons.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the selected search contributor into its code box, ignoring errors while
    ''' SelectedValue is unset.
    ''' </summary>
    Private Sub CmbContribuinteCons_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinteCons.SelectedIndexChanged

        Try
            TxtCodContrib.Text = CmbContribuinteCons.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the property search; codContribA is written to TxtImovel, which BtSalvar_Click sends
    ''' to Gravar as codImovel.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim cod_contrib As String = ""
        Dim formula As New FrmPesquisaIptu
        Dim result As DialogResult = formula.ShowDialog
        cod_contrib = formula.codContribA
        If cod_contrib = Nothing Or cod_contrib = "" Then
            TxtImovel.Focus()
        Else
            TxtImovel.Text = cod_contrib
        End If
    End Sub

    Private Sub TxtImovel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtImovel.TextChanged

    End Sub

    Private Sub TxtImovel_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtImovel.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
