' Event handlers for the ITBI guide form: they pass user input to objItbi for lookups, saving,
' loading and deletion, to CadSis for toolbar state and open-movement checks, and to objGeral for
' the financial records behind each guide. Load fills the lookup lists and resets the screen, and
' Novo sets Status to "N" before a guide is entered. Saving either edits an existing guide or
' creates a new one, then writes a financial entry and its sequence row keyed by the returned
' guide number. A search panel lists guides in a grid, and double-clicking a row loads that guide
' back into the form.
Partial Public Class FrmItbi
    Inherits System.Windows.Forms.Form

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        ' SoNumeros returns 0 for a key it rejects, and marking the event handled then drops that
        ' key before it reaches the box.
        Dim vteclas As Short = Asc(e.KeyChar)
        vteclas = ValidaTextBox.SoNumeros(vteclas)
        If vteclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus

        ' The first character of the type combo picks the lookup: "1" searches the IPTU register
        ' and "2" the rural road register. Any other type, or an empty code, does no lookup.
        If Mid(CmbTipo_Itbi.Text, 1, 1) = "1" And TxtCadastro.Text <> "" Then
            objItbi.BuscaIptu(CDbl(TxtCadastro.Text))
        End If
        If Mid(CmbTipo_Itbi.Text, 1, 1) = "2" And TxtCadastro.Text <> "" Then
            objItbi.BuscaEstrada(CDbl(TxtCadastro.Text))
        End If

    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        ' Emptying the code clears the property data. Changing the type combo empties the code, so
        ' it reaches this path too.
        If TxtCadastro.Text = "" Then
            objItbi.LimparCadastro()
        End If
    End Sub

    Private Sub FrmItbi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every lookup list is filled before Limpar resets the fields, so the combos already hold
        ' their data when the form is cleared.
        objItbi.AlimentaCodigo_Cobranca()
        objItbi.AlimentaContribuinteComprador()
        objItbi.AlimentaContribuinteCorretor()
        objItbi.AlimentaContribuinte()
        objItbi.AlimentaContribuinteCons()
        objItbi.AlimentaCartorio()
        objItbi.Limpar()
        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    Private Sub CmbTipo_Itbi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTipo_Itbi.SelectedIndexChanged
        ' Clearing the text raises TextChanged, which calls LimparCadastro, so property data from
        ' the previous type never stays on screen.
        TxtCadastro.Text = ""
    End Sub

    Private Sub TxtContribuinte_Comprador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte_Comprador.KeyPress
        Dim vteclas As Short = Asc(e.KeyChar)
        vteclas = ValidaTextBox.SoNumeros(vteclas)
        If vteclas = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtContribuinte_Comprador_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtContribuinte_Comprador.Layout

    End Sub

    Private Sub TxtContribuinte_Comprador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte_Comprador.LostFocus
        If TxtContribuinte_Comprador.Text <> "" Then
            ' An empty string back from BuscaContribuinteComprador counts as a valid buyer, and
            ' the combo is then synced to the typed code. Any other return rejects the code and
            ' puts focus back in the box.
            If objItbi.BuscaContribuinteComprador(CInt(TxtContribuinte_Comprador.Text)) = "" Then
                CmbContribuinte_Comprador.SelectedValue = CInt(Val(TxtContribuinte_Comprador.Text))
            Else
                MsgBox("Contribuinte Inválido!")
                ' Setting the combo to -1 and then emptying the text also runs the TextChanged
                ' handler, which clears the buyer's data.
                CmbContribuinte_Comprador.SelectedValue = -1
                TxtContribuinte_Comprador.Text = ""
                TxtContribuinte_Comprador.Focus()

            End If
        End If
    End Sub

    Private Sub TxtContribuinte_Comprador_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte_Comprador.TextChanged
        If TxtContribuinte_Comprador.Text = "" Then
            CmbContribuinte_Comprador.SelectedValue = -1
            objItbi.LimparDadosComprador()
        End If
    End Sub

    Private Sub CmbContribuinte_Comprador_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte_Comprador.SelectedIndexChanged
        Try
            ' The combo's selected value is copied into the code box and the buyer is looked up
            ' again. Any exception from this copy or conversion is caught and ignored, so the
            ' selection change passes silently.
            TxtContribuinte_Comprador.Text = CmbContribuinte_Comprador.SelectedValue
            If TxtContribuinte_Comprador.Text <> "" Then
                objItbi.BuscaContribuinteComprador(CInt(TxtContribuinte_Comprador.Text))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAlqueires_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAlqueires.TextChanged
        ' The area fields use the Moeda6 formatter; the money fields below use TextBoxMoeda. Each
        ' one reformats the box on every text change.
        Utils.TextBoxMoeda6(Me.TxtAlqueires)
    End Sub

    Private Sub TxtHectares_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHectares.TextChanged
        Utils.TextBoxMoeda6(Me.TxtHectares)
    End Sub

    Private Sub TxtValorVenal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorVenal.TextChanged
        Utils.TextBoxMoeda(Me.TxtValorVenal)
    End Sub

    Private Sub TxtValorVenal_Proporcional_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorVenal_Instrumento.TextChanged
        Utils.TextBoxMoeda(Me.TxtValorVenal_Instrumento)
    End Sub

    Private Sub TxtValor_Recolher_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Recolher.TextChanged
        Utils.TextBoxMoeda(Me.TxtValor_Recolher)
    End Sub

    Private Sub TxtValor_Corretagem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Corretagem.TextChanged
        Utils.TextBoxMoeda(Me.TxtValor_Corretagem)
    End Sub

    Private Sub TxtValor_Proporcional_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Proporcional.TextChanged
        Utils.TextBoxMoeda(Me.TxtValor_Proporcional)
    End Sub

    Private Sub TxtValor_Financiado_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Financiado.TextChanged
        Utils.TextBoxMoeda(Me.TxtValor_Financiado)
    End Sub

    Private Sub TxtValor_Transacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Transacao.LostFocus

        ' Valores runs only when the transaction value field loses focus, because its TextChanged
        ' handler only reformats the text.
        Call Valores()

    End Sub

    Private Sub TxtValor_Transacao_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Transacao.TextChanged
        Utils.TextBoxMoeda(Me.TxtValor_Transacao)
    End Sub

    Private Sub CmbContribuinte_Corretor_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte_Corretor.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Pressing Delete clears the optional combos. The broker combo is reset by index,
            ' while financing type and notary are reset by value -1.
            CmbContribuinte_Corretor.SelectedIndex = -1
        End If

    End Sub

    Private Sub CmbTipo_Financiamento_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTipo_Financiamento.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbTipo_Financiamento.SelectedValue = -1
        End If

    End Sub

    Private Sub CmbCartorio_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCartorio.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCartorio.SelectedValue = -1
        End If
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' Status "N" marks a new guide. Cancel and a successful delete set it back to empty.
        Status = "N"
        objItbi.Limpar()
        CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        CmbTipo_Itbi.Focus()
    End Sub

    Private Sub Label40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label40.Click
        MsgBox("Comprador: Preencher com o Código do Contribuinte ou Pesquisa pelo Nome (Comprador).", MsgBoxStyle.Information)
    End Sub

    Private Sub Label41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label41.Click
        MsgBox("Valor Total da Transação: Indicar o valor total da transação, mesmo que parte tenha sido financiada pelo Sistema Financeiro de Habitação (SFH).", MsgBoxStyle.Information)
    End Sub

    Private Sub Label42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label42.Click
        MsgBox("Tipo de Instrumento: Indicar se é um instrumento público (lavrado em cartório) ou particular.", MsgBoxStyle.Information)
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Answering No leaves the fields and toolbar as they were.
        If MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar") = MsgBoxResult.Yes Then
            Status = ""
            objItbi.Limpar()
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            Exit Sub
        End If

    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click


        If TxtContribuinte.Text = "" Then
            MsgBox("Contribuinte Vendedor Inválido!")
            Exit Sub
        End If

        ' An integer result is compared with False, so a value of zero means no ITBI tax is
        ' registered and the save stops.
        Dim TributoItbi As Integer = objItbi.BuscaCoditoTributo()

        If TributoItbi = False Then
            MsgBox("Favor Cadastrar Tributo para o Módulo ITBI", MsgBoxStyle.OkOnly)
            Exit Sub
        End If


        ' When a property code, seller and guide number are all present, the guide already exists.
        ' Only the guide number, registration and property description are sent to Editar, and the
        ' method returns without creating financial records.
        If TxtCadastro.Text <> "" And TxtContribuinte.Text <> "" And TxtNumero_Guia.Text <> "" Then
            Dim editar As Integer = objItbi.Editar(TxtNumero_Guia.Text, TxtMatricula.Text, TxtDados_Imovel.Text)

            If editar = False Then
                MsgBox("Não foi possível editar a ITBI. Favor entrar em contato com o suporte", MsgBoxStyle.OkOnly)
            Else
                MsgBox("Guia ITBI alterada com sucesso!")
                CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            End If

            Exit Sub
        End If


        ' A new guide needs an open movement. VerificaMovimento fills WkMovimento, and Nothing
        ' there blocks the save.
        CadSis.VerificaMovimento()
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        ' The transaction date must be later than the closing date in WkEncerrado; a date on or
        ' before it is refused.
        If CDate(TxtData_Transacao.Text) <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Inválido!")
            TxtCadastro.Focus()
            Exit Sub
        End If
        If TxtEndereco.Text = "" Then
            MsgBox("Endereço do Imovel inválido!")
            Exit Sub
        End If
        If TxtContribuinte_Comprador.Text = "" Then
            MsgBox("Codigo do Contribuinte Comprador Inválido!")
            TxtContribuinte_Comprador.Focus()
            Exit Sub
        End If
        Dim TipoInstru As Integer
        ' Each radio pair maps to 1 when its first option is checked, otherwise to 2. For example,
        ' a private instrument checked gives TipoInstru = 2.
        If R_TipoInstru_1.Checked = True Then
            TipoInstru = 1
        Else
            TipoInstru = 2
        End If
        Dim Totalidade As Integer
        If R_totalidade_1.Checked = True Then
            Totalidade = 1
        Else
            Totalidade = 2
        End If
        Dim Corretagem As Integer
        If R_Corretagem_1.Checked = True Then
            Corretagem = 1
        Else
            Corretagem = 2
        End If

        Dim Financ As String

        ' Gravar returns either the text "Erro" or the new guide sequence. Every amount box is
        ' converted with CDec and the dates with CDate, so these fields must hold convertible text
        ' or the conversion throws before anything is saved.
        Financ = objItbi.Gravar(Me.CmbTipo_Itbi.SelectedIndex, CDbl(Me.TxtCadastro.Text), CInt(Me.CmbNatureza_Transacao.SelectedValue), Me.TxtEndereco.Text, Me.TxtNumero.Text, Me.TxtComplemento.Text, Me.TxtCidade.Text, Me.TxtUF.Text, Me.TxtCep.Text, CInt(Me.TxtContribuinte.Text), CDec(Me.TxtValor_Transacao.Text), CDec(Me.TxtValor_Financiado.Text), _
                                        CDec(Me.TxtValor_Proporcional.Text), CDec(Me.TxtValor_Recolher.Text), Me.CmbTipo_Financiamento.SelectedIndex, CDate(Me.TxtData_Transacao.Text), TipoInstru, Totalidade, _
                                        Corretagem, Me.CmbCartorio.SelectedValue, Me.TxtMatricula.Text, CDec(Me.TxtAlqueires.Text), CDec(Me.TxtHectares.Text), CDec(Me.TxtValorVenal.Text), CDec(Me.TxtValorVenal_Instrumento.Text), Me.TxtIncra.Text, CInt(Me.TxtContribuinte_Comprador.Text), _
                                        Me.CmbContribuinte_Corretor.SelectedValue, Me.TxtDados_Imovel.Text, CDec(Me.TxtValor_Corretagem.Text), Me.TxtBairro.Text, CDec(Me.TxtAliquotaInstrumento.Text), _
                                        CDec(Me.TxtAliquotaFinanciado.Text), CDec(Me.TxtAliquotaNaoFinanciado.Text))


        Dim WkNossoNumero As Integer
        ' The nosso numero is fetched before the Gravar result is checked, so it is requested even
        ' when the guide save failed.
        WkNossoNumero = objGeral.BuscaNossoNumero()

        If Financ = "Erro" Then
            MsgBox("Problemas na geração da guia!, entre em contato com o suporte técnico")
        Else
            ' The returned sequence text becomes the guide number. It is passed to both financial
            ' writes along with code 10, the same code the boleto form receives when this guide is
            ' printed.
            Dim WkSeq As Integer = Financ
            ' Year and month come from the transaction date. A date in month 3 of year Y writes
            ' year Y, month 3, parcel 1, with the amount to be collected as both value and
            ' due-date reference.
            Dim ret As String = objGeral.GravarFinanceiro(CInt(TxtContribuinte_Comprador.Text), 10, WkSeq, (Year(CDate(TxtData_Transacao.Text))), (Month(CDate(TxtData_Transacao.Text))), 1, 0, 0, CDec(TxtValor_Recolher.Text), CDate(TxtData_Transacao.Text), WkNossoNumero)
            If ret = "" Then ' grava o finseq
                ' The sequence row is written only if the financial entry returned empty. It
                ' carries the tax code found at the start of the save.
                ret = objGeral.GravarFinanceiroSeq(10, WkSeq, (Year(CDate(TxtData_Transacao.Text))), (Month(CDate(TxtData_Transacao.Text))), 1, 0, 0, TributoItbi, CDec(TxtValor_Recolher.Text), CDate(TxtData_Transacao.Text))
                If ret = "Erro" Then
                    MsgBox("Erro na gravação do financeiroseq, entre em contato com suporte técnico")
                Else
                    MsgBox("Guia Numero: " & WkSeq & " gerada com sucesso!")
                    ' The new guide number is shown on screen, so a later save with the same
                    ' fields takes the edit path above.
                    Me.TxtNumero_Guia.Text = WkSeq
                    CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
                End If
            Else
                MsgBox("Problemas na gravação do financeiro!, entre em contato com o suporte técnico")
            End If

        End If

    End Sub


    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        ' The same button opens and closes the search panel. Opening clears the grid's columns and
        ' turns off form scrolling; closing restores the start toolbar and scrolling.
        If PainelConsulta.Visible = False Then
            Me.DtGrid.Columns.Clear()
            Me.PainelConsulta.Top = 25
            Me.PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = True
            Me.AutoScroll = False
        Else
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = False
            Me.AutoScroll = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The grid is filled using the typed guide number and the selected contributor as filters.
        objItbi.AlimentaGrid(Me.DtGrid, TxtConsGuia.Text, CmbContribuinteCons.SelectedValue)

    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Me.PainelConsulta.Visible = False
        Me.AutoScroll = True

    End Sub

    Public Sub Carregar()
        Try


            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded. The
            ' first cell holds the guide number, read with Val.
            Dim Row As Integer = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Row > -1 Then
                objItbi.Carregar(Val(Me.DtGrid.Rows(Row).Cells(0).Value))
            End If
        Catch ex As Exception
            ' Any error while loading is caught and reported in a message box instead of being
            ' thrown.
            MsgBox("Erro na Consulta, Informar Exemplar Sistemas")
        End Try
    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If Me.TxtNumero_Guia.Text <> "" Then
            ' The boleto form's default instance is filled before it is shown modally. It gets the
            ' buyer, code 10 and the guide number as sequence, with year, month and parcel left
            ' blank and debt codes set to "0".
            FrmEmissaoBoleto.TxtContribuinte.Text = Me.CmbContribuinte_Comprador.SelectedValue
            FrmEmissaoBoleto.TxtSistema.Text = 10
            FrmEmissaoBoleto.TxtSeqSistema.Text = Me.TxtNumero_Guia.Text
            FrmEmissaoBoleto.TxtAno.Text = ""
            FrmEmissaoBoleto.TxtMes.Text = ""
            FrmEmissaoBoleto.TxtParcela.Text = ""
            FrmEmissaoBoleto.TxtCdDivida.Text = "0"
            FrmEmissaoBoleto.TxtCdSubDivida.Text = "0"
            FrmEmissaoBoleto.TxtDescricao_Debito.Text = "ITBI - " & Me.TxtNumero_Guia.Text & " - " & Me.TxtDados_Imovel.Text
            FrmEmissaoBoleto.TxtTipo.Text = "ITBI"
            FrmEmissaoBoleto.ShowDialog()
        Else
            MsgBox("Guia Inválida para Impressão!")
        End If

    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        Dim Pagamento As Integer = 0

        If Me.TxtNumero_Guia.Text <> "" Then


            ' The confirmation defaults to No. The payment and movement checks run only after the
            ' user confirms.
            If MsgBox("Confirma Exclusão da Guia: " & Me.TxtNumero_Guia.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                Pagamento = objItbi.VerificaPagamento(CDbl(Me.TxtNumero_Guia.Text))


                ' A guide with any recorded payment cannot be deleted.
                If Pagamento > 0 Then
                    MsgBox("Erro na Exclusão!, Guia consta Pagamento!")
                    Exit Sub
                End If

                CadSis.VerificaMovimento()
                If IsNothing(CadSis.WkMovimento) Then
                    MsgBox("Favor Abrir Movimento!")
                    Exit Sub
                End If

                ' The guide is removed first and its financial sequence rows second. Both use the
                ' guide number, and their results are not checked before the success message.
                objItbi.ExclusaoGuia(CDbl(Me.TxtNumero_Guia.Text))
                objItbi.DeletaFinanSeq(CDbl(Me.TxtNumero_Guia.Text))

                MsgBox("Exclusão Efetuada com Sucesso!")
                Status = ""
                objItbi.Limpar()
                CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            End If

        End If

    End Sub

    Private Sub TxtAliquotaInstrumento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAliquotaInstrumento.LostFocus
        ' Leaving the instrument rate field runs the same Valores recalculation as leaving the
        ' transaction value.
        Call Valores()
    End Sub


End Class
