Partial Public Class FrmCadastro_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clearing the street code also clears the street combo; -1 matches no item, so the combo is
    ''' left with no selection. The same empty-text pattern is used for the taxpayer, CNAE, message,
    ''' ISS item and activity fields.
    ''' </summary>
    Private Sub TxtLogradouro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLogradouro.TextChanged
        If TxtLogradouro.Text = "" Then
            CmbLogradouro.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtContribuinte_RightToLeftChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtContribuinte.RightToLeftChanged

    End Sub
    ''' <summary>
    ''' The paired combo's TextChanged handler fills this box from the combo's SelectedValue, so
    ''' clearing the box here clears the combo as well.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If

    End Sub

    Private Sub txtCNAE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCNAE.TextChanged

        If txtCNAE.Text = "" Then
            cmbCNAE.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Typing a message code and leaving the field selects the matching combo entry. A code with no
    ''' matching entry leaves the combo as it was.
    ''' </summary>
    Private Sub TxtCodigo_Mensagem_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodigo_Mensagem.LostFocus
        If TxtCodigo_Mensagem.Text <> "" Then
            CmbCodigo_Mensagem.SelectedValue = CInt(Val(TxtCodigo_Mensagem.Text))
        End If
    End Sub

    Private Sub TxtCodigo_Mensagem_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodigo_Mensagem.TextChanged
        If TxtCodigo_Mensagem.Text = "" Then
            CmbCodigo_Mensagem.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' The Delete key empties the office combo, so the user can leave this optional field blank.
    ''' </summary>
    Private Sub CmbCodigo_Escritorio_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Escritorio.KeyUp

        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Escritorio.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCodigo_Isencao_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Isencao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Isencao.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Keystrokes go through SoNumeros, and a zero result marks the key as rejected. When the text
    ''' is 2 or 5 characters long and the key is not backspace (8), a slash is added before the
    ''' typed character is inserted. Typing 1, 2, 0 gives "12/0", and going on gives "12/05/2020".
    ''' </summary>
    Private Sub TxtData_Cancelamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtData_Cancelamento.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If

        ' The slash is added before the control inserts the key, and the caret is put at the end
        ' so the digit lands after the slash.
        If (Len(TxtData_Cancelamento.Text) = 2 Or Len(TxtData_Cancelamento.Text) = 5) And (A <> 8) And (A <> 0) Then
            TxtData_Cancelamento.Text = TxtData_Cancelamento.Text & "/"
            TxtData_Cancelamento.SelectionStart = Len(TxtData_Cancelamento.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' IsDate parses with the current culture, so the dd/MM/yyyy mask above depends on a culture
    ''' that reads day first. An invalid date is cleared and focus is returned to the field.
    ''' </summary>
    Private Sub TxtData_Cancelamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtData_Cancelamento.LostFocus
        If TxtData_Cancelamento.Text <> "" Then
            If False = IsDate(TxtData_Cancelamento.Text) Then
                MsgBox("Data Inválida!")
                TxtData_Cancelamento.Text = ""
                TxtData_Cancelamento.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextBoxMoeda reformats the text as a money value on every change, while the KeyPress handler
    ''' lets only the keys SoNumeros accepts reach the box.
    ''' </summary>
    Private Sub TxtArea_Predio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtArea_Predio.TextChanged
        TextBoxMoeda(TxtArea_Predio)
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Carregar loads the chosen record. The toolbar is then reset to its idle state, and Frame1 is
    ''' locked or unlocked to match TxtCadastro.ReadOnly so the edit state agrees with the loaded
    ''' record. Finally the search panel is hidden.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridConsulta.DoubleClick


        Carregar()


        Call BotaoInicio(ToolBotoes, Frame)
        If TxtCadastro.ReadOnly = True Then
            Call SetTravar(Frame1)

        Else
            Call SetDestravar(Frame1)

        End If


        PainelConsulta.Visible = False

    End Sub

    Private Sub TxtQtd_Funcionario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQtd_Funcionario.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Validation picks CNPJ or CPF from the first letter of the person-type combo: "J" selects the
    ''' CNPJ check, and anything else, including an empty combo, selects the CPF check. A failing
    ''' number is cleared and focus is returned to the field.
    ''' </summary>
    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus

        If TxtCpfCnpj.Text <> "" Then
            If Mid(CmbPessoa.Text, 1, 1) = "J" Then
                If False = objUtil.ValidaCNPJ(TxtCpfCnpj.Text) Then
                    MsgBox("Cnpj Inválido!")
                    TxtCpfCnpj.Text = ""
                    TxtCpfCnpj.Focus()
                End If
            Else
                If False = objUtil.ValidaCPF(TxtCpfCnpj.Text) Then
                    MsgBox("CPF Inválido!")
                    TxtCpfCnpj.Text = ""
                    TxtCpfCnpj.Focus()
                End If

            End If
        End If
    End Sub

    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    ''' <summary>
    ''' Tab index 2 holds the ISS service items. It can be opened only when a record is loaded and
    ''' the toolbar is not in insert or edit mode, because BtNovo is disabled in those modes;
    ''' otherwise the user is sent back to the first tab. On entry, the record's CPF/CNPJ and name
    ''' are copied into the item tab, and that CPF/CNPJ keys the grid.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click

        If TabControl1.SelectedIndex = 2 Then
            If BtNovo.Enabled = False Or TxtCadastro.Text = "" Then
                MsgBox("Favor Consultar/Gravar Cadastro para Inclusão de Itens de ISS")
                TabControl1.SelectedIndex = 0
            Else
                ' The fiscal toolbar layout replaces the normal one while this tab is open. Frame1
                ' keeps the same lock state as the main record.
                Call BotaoInicioFiscal(ToolBotoes, Frame)
                If TxtCadastro.ReadOnly = True Then
                    Call SetTravar(Frame1)

                Else
                    Call SetDestravar(Frame1)

                End If

                TxtCpfCnpjItem.Text = TxtCpfCnpj.Text
                TxtRazaoItem.Text = TxtRazaoSocial.Text

                ' GlVersaoNotaEletronica chooses the storage: "local" reads items from the local
                ' tables, and any other value uses the other AtualizaGrid path.
                If GlVersaoNotaEletronica = "local" Then
                    objCadastro_Fiscal.AtualizaGridLocal(DataGridView1, TxtCpfCnpjItem.Text)
                Else

                    objCadastro_Fiscal.AtualizaGrid(DataGridView1, TxtCpfCnpjItem.Text)

                End If
            End If
        Else

            ' When both New and Save are disabled, the fiscal toolbar from the items tab is still
            ' showing, so leaving that tab restores the normal toolbar.
            If BtNovo.Enabled = False And BtSalvar.Enabled = False Then
                Call BotaoInicio(ToolBotoes, Frame)
                If TxtCadastro.ReadOnly = True Then
                    Call SetTravar(Frame1)

                Else
                    Call SetDestravar(Frame1)

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' The combo's SelectedValue is copied into the item code box. Any exception is ignored, for
    ''' example while the combo is still being bound, and the box is then left unchanged.
    ''' </summary>
    Private Sub CmbDescricaoItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDescricaoItem.SelectedIndexChanged
        Try
            TxtItem.Text = CmbDescricaoItem.SelectedValue
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the item code box selects the item with that code in the description combo, which
    ''' keeps the code and the description in step. The activity details (AlimentaDetalhes) are
    ''' valued by their int codigo, the other item lists by text.
    ''' </summary>
    Private Sub TxtItem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtItem.LostFocus
        If TxtItem.Text <> "" Then
            CmbDescricaoItem.SelectedValue = If(CmbDescricaoItem.ValueMember = "codigo", CObj(CInt(Val(TxtItem.Text))), TxtItem.Text)
        End If
    End Sub

    Private Sub TxtItem_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtItem.TextChanged
        If TxtItem.Text = "" Then
            CmbDescricaoItem.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' An item is added only when both a code and a description are present. In local mode a
    ''' 3-character code is padded to 4, so "701" becomes "0701". It is then turned into a key for
    ''' the current exercise through BuscaItemLC. In the other mode the key is the bare item code,
    ''' or, when an activity is chosen, "activity-item", so activity 6201 and item 0107 give
    ''' "6201-0107".
    ''' </summary>
    Private Sub btIncluirItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluirItem.Click

        If TxtItem.Text <> "" And CmbDescricaoItem.Text <> "" Then

            If GlVersaoNotaEletronica = "local" Then

                Dim Item As String = TxtItem.Text
                If Len(Item) = 3 Then
                    Item = "0" & Item
                End If

                Dim ChaveItem As String = objCadastro_Fiscal.BuscaItemLC(WkExercicio, Item)

                ' The add is followed by a grid refresh from the same source, so the list shows
                ' the stored state.
                objCadastro_Fiscal.AdicionaItemLocal(TxtCpfCnpjItem.Text, ChaveItem)
                objCadastro_Fiscal.AtualizaGridLocal(DataGridView1, TxtCpfCnpjItem.Text)

            Else
                If CmbAtividades.Text <> "" Then
                    objCadastro_Fiscal.AdicionaItem(TxtCpfCnpjItem.Text, TxtAtividades.Text + "-" + TxtItem.Text)
                Else
                    objCadastro_Fiscal.AdicionaItem(TxtCpfCnpjItem.Text, TxtItem.Text)
                End If

                objCadastro_Fiscal.AtualizaGrid(DataGridView1, TxtCpfCnpjItem.Text)
            End If

        Else

            MsgBox("Favor Selecionar um item para inclusão!")

        End If

    End Sub

    ''' <summary>
    ''' The row to delete is the first selected row, and its column 0 is passed as the item key.
    ''' DeletaItem is called the same way in both modes; only the grid refresh depends on
    ''' GlVersaoNotaEletronica.
    ''' </summary>
    Private Sub btExcluirItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcluirItem.Click

        Dim linha As Integer = -1

        linha = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)

        If linha > -1 Then

            If MsgBox("Confirma exclusão do item selecionado?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                objCadastro_Fiscal.DeletaItem(TxtCpfCnpjItem.Text, DataGridView1.Rows.Item(linha).Cells(0).Value)
                If GlVersaoNotaEletronica = "local" Then
                    objCadastro_Fiscal.AtualizaGridLocal(DataGridView1, TxtCpfCnpjItem.Text)
                Else

                    objCadastro_Fiscal.AtualizaGrid(DataGridView1, TxtCpfCnpjItem.Text)
                End If

            End If

        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' A partner is added only when the combo has text. VerificaContribuinte returning "Erro" means
    ''' this taxpayer is already a partner, and the add is then cancelled.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If CmbSocio.Text <> "" Then

            If objCadastro_Fiscal.VerificaContribuinte(CmbSocio.SelectedValue) = "Erro" Then
                MsgBox("Contribuinte Duplicado!")
                Exit Sub
            Else
                objCadastro_Fiscal.AdicionaSocio(CmbSocio.SelectedValue, CmbSocio.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The row the cursor is on is removed from the partners grid. The change stays in the grid and
    ''' is not written here.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If GridItens.Rows.Count > 0 Then
            GridItens.Rows.Remove(GridItens.CurrentRow)
        End If
    End Sub

    ''' <summary>
    ''' The revenue inputs form a cascade: system fills the tax list, tax fills the item list, and
    ''' item fills the base value. Changing the system clears the tax choice and resets the base to
    ''' "0,00", with a comma decimal for the currency format. Exceptions during binding are ignored.
    ''' </summary>
    Private Sub CmbSistema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            objCadastro_Fiscal.AlimentaTributo(CmbSistema.SelectedValue)
            CmbTributo.SelectedValue = -1
            TxtValorBase.Text = "0,00"
        Catch Ex As Exception

        End Try
    End Sub

    Private Sub TxtValorBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValorBase.TextChanged
        TextBoxMoeda(TxtValorBase)

    End Sub

    ''' <summary>
    ''' System and tax are required, and the item may be empty. A non-empty result from
    ''' VerificaReceita marks the combination as already present, so the grid's current row is
    ''' removed before the new entry is added. The add must run before LimparReceitas, because it
    ''' reads the combos and the base value as they stand.
    ''' </summary>
    Private Sub BtIncluirRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtIncluirRec.Click

        Dim Controle As String = ""

        If CmbSistema.Text = "" Then
            MsgBox("Sistema Inválido!")
            Exit Sub

        ElseIf CmbTributo.Text = "" Then
            MsgBox("Tributo Inválido!")
            Exit Sub
        Else

            Controle = objCadastro_Fiscal.VerificaReceita(CmbSistema.SelectedValue, CmbTributo.SelectedValue, CmbItem.SelectedValue)

            If Controle <> "" Then
                GridItensCalc.Rows.Remove(GridItensCalc.CurrentRow)
            End If

            objCadastro_Fiscal.AdicionaReceita(CmbSistema.SelectedValue, CmbTributo.SelectedValue, CmbItem.SelectedValue, CmbItem.Text, TxtValorBase.Text, ChPiso.Checked)
            objCadastro_Fiscal.LimparReceitas()

        End If
    End Sub

    ''' <summary>
    ''' DefaultButton2 makes "No" the default answer, so pressing Enter keeps the revenue row.
    ''' </summary>
    Private Sub BtExcluirRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluirRec.Click
        If GridItensCalc.Rows.Count > 0 Then
            If MsgBox("Confirma exclusão da receita selecionada?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                GridItensCalc.Rows.Remove(GridItensCalc.CurrentRow)
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged

    End Sub

    ''' <summary>
    ''' A permit can be issued only for a saved record in browse mode. A record with a cancellation
    ''' date is refused. The permit screen receives the registration number and opens as a modal
    ''' dialog.
    ''' </summary>
    Private Sub btAlvara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlvara.Click
        If BtNovo.Enabled = True And TxtCadastro.Text <> "" Then

            If TxtData_Cancelamento.Text = "" Then
                FrmFiscalAlvara.TxtCadastroOrigem.Text = TxtCadastro.Text
                FrmFiscalAlvara.ShowDialog()
            Else
                MsgBox("Cadastro Cancelado para Emissão do Alvará!")
                Exit Sub
            End If

        End If

    End Sub

    Private Sub GridItensCalc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        CarregaItem()
    End Sub

    ''' <summary>
    ''' The row to load is the first selected row of the revenue grid. Columns 0 and 1 are turned
    ''' into numbers with Val, which gives 0 for text that is not numeric, and are passed with the
    ''' registration number to load that revenue into the inputs. Any failure shows a generic error
    ''' message.
    ''' </summary>
    Sub CarregaItem()
        Dim Linha As Integer = -1

        Try
            Linha = GridItensCalc.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Linha > -1 Then
                objCadastro_Fiscal.CarregaReceitasCadastro(TxtCadastro.Text, Val(GridItensCalc.Rows.Item(Linha).Cells(0).Value), Val(GridItensCalc.Rows.Item(Linha).Cells(1).Value))
            End If

        Catch Ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub OptCodigo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OptDescricao_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RaTodos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A new tax rebuilds the item list for the current system, clears the item choice and resets
    ''' the base value to zero.
    ''' </summary>
    Private Sub CmbTributo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTributo.SelectedIndexChanged
        Try
            objCadastro_Fiscal.AlimentaItem(CmbSistema.SelectedValue, CmbTributo.SelectedValue)
            CmbItem.SelectedValue = -1
            TxtValorBase.Text = "0,00"
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The tooltip shows the full item text, which may not fit in the combo's width.
    ''' </summary>
    Private Sub CmbItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbItem.MouseEnter
        ToolTip1.SetToolTip(CmbItem, CmbItem.Text)
    End Sub

    ''' <summary>
    ''' Choosing an item fills the base value from the system, tax and item trio. The box's
    ''' TextChanged handler then reformats it as money.
    ''' </summary>
    Private Sub CmbItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbItem.SelectedIndexChanged
        Try

            TxtValorBase.Text = objCadastro_Fiscal.BuscaValorItem(CmbSistema.SelectedValue, CmbTributo.SelectedValue, CmbItem.SelectedValue)
        Catch Ex As Exception

        End Try
    End Sub

    Private Sub TxtArea_Predio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtArea_Predio.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTel_Residencial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Residencial.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTel_Comercial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Comercial.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCelular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCelular.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorBase_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorBase.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Delete key empties the registration-type combo.
    ''' </summary>
    Private Sub CmbTipoCadastro_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTipoCadastro.KeyUp

        If e.KeyCode = Keys.Delete Then
            CmbTipoCadastro.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' The address is imported from the taxpayer code in TxtContribuinte, while the check is on the
    ''' combo's text. The combo's TextChanged handler keeps the two in step.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If CmbContribuinte.Text = "" Then
            MsgBox("Contribuinte Inválido!")
            Exit Sub

        Else

            objCadastro_Fiscal.ImportaEndereco(TxtContribuinte.Text)

        End If
    End Sub

    ''' <summary>
    ''' ProcessCmdKey runs before the focused control sees the key. Returning True consumes the key.
    ''' That is why Ctrl+X and Ctrl+A act as Cancel and Edit on the toolbar even inside a text box,
    ''' instead of cut and select-all.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef m As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Control Or Keys.N 'novo

                BtNovo.PerformClick()
                Return True
            Case Keys.Control Or Keys.S 'salvar
                BtSalvar.PerformClick()
                Return True
            Case Keys.Control Or Keys.X 'cancela
                BtCancela.PerformClick()
                Return True

            Case Keys.Control Or Keys.A 'Alterar
                BtAlterar.PerformClick()
                Return True
            Case Keys.Control Or Keys.Up 'Primeiro
                BtPrimeiro.PerformClick()
                Return True

            Case Keys.Control Or Keys.Left 'Anterior
                BtAnterior.PerformClick()
                Return True
            Case Keys.Control Or Keys.Right 'Proximo
                BtProximo.PerformClick()
                Return True
            Case Keys.Control Or Keys.Down 'Ultimo
                BtUltimo.PerformClick()
                Return True

            ' Tab is swallowed when focus is on a shape container or on the form itself, or on a
            ' text box while New is enabled (browse mode). In edit mode Tab moves between fields
            ' as usual.
            Case Keys.Tab 'Desabilita botao TAB para navegação
                If TypeOf ActiveControl Is PowerPacks.ShapeContainer And keyData = Keys.Tab Then
                    Return True
                End If

                If TypeOf ActiveControl Is Form And keyData = Keys.Tab Then
                    Return True
                End If

                If TypeOf ActiveControl Is TextBox And keyData = Keys.Tab And BtNovo.Enabled = True Then
                    Return True
                End If

                Return MyBase.ProcessCmdKey(m, keyData)

            ' Plain arrow keys follow the same rule as Tab. They are consumed on shape containers,
            ' and on text boxes in browse mode; otherwise they go to the base handling.
            Case Keys.Up
                If TypeOf ActiveControl Is PowerPacks.ShapeContainer And keyData = Keys.Up Then
                    Return True
                End If

                If TypeOf ActiveControl Is TextBox And keyData = Keys.Up And BtNovo.Enabled = True Then
                    Return True
                End If

                Return MyBase.ProcessCmdKey(m, keyData)

            Case Keys.Down
                If TypeOf ActiveControl Is PowerPacks.ShapeContainer And keyData = Keys.Down Then
                    Return True
                End If

                If TypeOf ActiveControl Is TextBox And keyData = Keys.Down And BtNovo.Enabled = True Then
                    Return True
                End If

                Return MyBase.ProcessCmdKey(m, keyData)

            Case Keys.Left
                If TypeOf ActiveControl Is PowerPacks.ShapeContainer And keyData = Keys.Left Then
                    Return True
                End If

                If TypeOf ActiveControl Is TextBox And keyData = Keys.Left And BtNovo.Enabled = True Then
                    Return True
                End If

                Return MyBase.ProcessCmdKey(m, keyData)

            Case Keys.Right
                If TypeOf ActiveControl Is PowerPacks.ShapeContainer And keyData = Keys.Right Then
                    Return True
                End If

                If TypeOf ActiveControl Is TextBox And keyData = Keys.Right And BtNovo.Enabled = True Then
                    Return True
                End If

                Return MyBase.ProcessCmdKey(m, keyData)

        End Select
        ' Any key not listed is passed to the base method.
        Return MyBase.ProcessCmdKey(m, keyData)
    End Function

    ''' <summary>
    ''' An empty company name is filled with the chosen taxpayer's name when the field gets focus. A
    ''' name that has already been typed is kept.
    ''' </summary>
    Private Sub TxtRazaoSocial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRazaoSocial.GotFocus
        If TxtRazaoSocial.Text = "" And CmbContribuinte.Text <> "" Then
            TxtRazaoSocial.Text = CmbContribuinte.Text
        End If
    End Sub

    Private Sub TxtRazaoSocial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRazaoSocial.TextChanged


    End Sub

    ''' <summary>
    ''' Notes are opened only for a saved record in browse mode. They are keyed by the registration
    ''' number and system code 3, the same code the PDF import uses.
    ''' </summary>
    Private Sub BtObservacoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtObservacoes.Click

        If TxtCadastro.Text <> "" And BtNovo.Enabled = True Then
            FrmObservacoes.TxtSistema.Text = 3
            FrmObservacoes.TxtCadastro.Text = TxtCadastro.Text
            FrmObservacoes.ShowDialog()
        End If

    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub TxtConsCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' This uses the same digit filter and slash mask as the cancellation date: a slash is added
    ''' after 2 and 5 characters unless the key is backspace.
    ''' </summary>
    Private Sub TxtData_Mei_Simples_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtData_Mei_Simples.KeyPress
        Dim A As Short = Asc(e.KeyChar)
        A = SoNumeros(A)

        If A = 0 Then
            e.Handled = True
        End If

        If (Len(TxtData_Mei_Simples.Text) = 2 Or Len(TxtData_Mei_Simples.Text) = 5) And (A <> 8) And (A <> 0) Then
            TxtData_Mei_Simples.Text = TxtData_Mei_Simples.Text & "/"
            TxtData_Mei_Simples.SelectionStart = Len(TxtData_Mei_Simples.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' The date is parsed with the current culture. An invalid date is cleared and focus is
    ''' returned to the field.
    ''' </summary>
    Private Sub TxtData_Mei_Simples_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtData_Mei_Simples.LostFocus
        If TxtData_Mei_Simples.Text <> "" Then
            If False = IsDate(TxtData_Mei_Simples.Text) Then
                MsgBox("Data Inválida!")
                TxtData_Mei_Simples.Text = ""
                TxtData_Mei_Simples.Focus()
            End If
        End If

    End Sub

    Private Sub Frame_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Frame.Paint

    End Sub

    ''' <summary>
    ''' The combo's SelectedValue is copied into the taxpayer code box on every text change.
    ''' Exceptions are ignored, for example when nothing is selected yet, and the box is then left
    ''' as it was.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue

        Catch Ex As Exception

        End Try
    End Sub

    Private Sub BtAdcContribuinte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdcContribuinte.Click
        FrmContribuinte.ShowDialog()
    End Sub

    ''' <summary>
    ''' PDF import needs a registration number. It passes that number and system code 3 to the
    ''' import screen, which opens as a modal dialog.
    ''' </summary>
    Private Sub importaPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles importaPDF.Click
        If TxtCadastro.Text <> "" Then
            FrmImporta_PDF.txtCadastro.Text = TxtCadastro.Text
            FrmImporta_PDF.txtSistema.Text = 3
            FrmImporta_PDF.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the activity code box selects the matching activity. When the activity combo is set,
    ''' btIncluirItem builds an "activity-item" key from TxtAtividades.
    ''' </summary>
    Private Sub TxtAtividades_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAtividades.LostFocus
        If TxtAtividades.Text <> "" Then
            CmbAtividades.SelectedValue = CInt(Val(TxtAtividades.Text))
        End If
    End Sub

    Private Sub TxtAtividades_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAtividades.TextChanged
        If TxtAtividades.Text = "" Then
            CmbAtividades.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Adds the chosen CNAE code to the record's list, once; the list is saved with the record.
    ''' </summary>
    Private Sub btnCNAEAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCNAEAdd.Click
        If txtCNAE.Text = "" Or cmbCNAE.Text = "" Then
            MsgBox("Favor Selecionar um CNAE para inclusão!")
            Exit Sub
        End If
        If objCadastro_Fiscal.ContarItemGrid(GridCNAE, txtCNAE.Text) > 0 Then
            MsgBox("CNAE já incluído!")
            Exit Sub
        End If
        objCadastro_Fiscal.AdicionaCNAE(txtCNAE.Text, cmbCNAE.Text)
    End Sub

    ''' <summary>
    ''' The first column's image removes the CNAE from the list.
    ''' </summary>
    Private Sub GridCNAE_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridCNAE.CellClick
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            GridCNAE.Rows.RemoveAt(e.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Searches the taxpayer; a taxpayer added in the search is put in the list before it is chosen.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim f As New FrmPesquisaContribuinte
        f.ShowDialog()
        If f.codContrib = Nothing Or f.codContrib = "" Then
            TxtContribuinte.Focus()
        Else
            If f.WNOVO = "S" Then objCadastro_Fiscal.AlimentaContribuinte()
            TxtContribuinte.Text = f.codContrib
            CmbContribuinte.SelectedValue = CInt(Val(f.codContrib))
        End If
    End Sub

    ''' <summary>
    ''' Searches the street; a street added in the search is put in the list before it is chosen.
    ''' </summary>
    Private Sub btConsLogr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btConsLogr.Click
        Dim f As New FrmPesquisaLogradouro
        f.ShowDialog()
        If f.codContrib = Nothing Or f.codContrib = "" Then
            CmbLogradouro.Focus()
        Else
            If f.WNOVO = "S" Then objCadastro_Fiscal.AlimentaLogradouro()
            TxtLogradouro.Text = f.codContrib
            CmbLogradouro.SelectedValue = CInt(Val(f.codContrib))
            TxtNumero.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The activity (or, in local mode, the service group) chosen lists its items for the ISS tab.
    ''' </summary>
    Private Sub CmbAtividades_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbAtividades.SelectedIndexChanged
        Try
            TxtAtividades.Text = CmbAtividades.SelectedValue
            If TxtAtividades.Text = "" Then Exit Sub
            If GlVersaoNotaEletronica = "local" Then
                objCadastro_Fiscal.AlimentaItensGrupo(TxtAtividades.Text)
            Else
                objCadastro_Fiscal.AlimentaDetalhes(TxtAtividades.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the web password of the business's CPF/CNPJ (Geração de Senha para Internet) for a
    ''' saved record.
    ''' </summary>
    Private Sub BtAcessoInternet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAcessoInternet.Click
        If TxtCadastro.Text <> "" And TxtCpfCnpj.Text <> "" And BtNovo.Enabled = True Then
            FrmNotaEletronica_Senha_Prestador.Show()
            FrmNotaEletronica_Senha_Prestador.TxtCpfCnpj.Text = TxtCpfCnpj.Text
            FrmNotaEletronica_Senha_Prestador.TxtSenha.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The search's two filters redo an open search at once.
    ''' </summary>
    Private Sub ChAtivas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChAtivas.CheckedChanged, ChViaRapida.CheckedChanged
        If PainelConsulta.Visible Then
            objCadastro_Fiscal.AlimentaGrid(GridConsulta, GridView1, ChAtivas.Checked, ChViaRapida.Checked)
        End If
    End Sub

End Class
