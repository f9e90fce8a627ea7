' Issues direct-revenue guides. The user builds a list of tax items in GridItens, then saves a
' guide for a contributor and receiving bank. Saving also writes a paid financial entry and the
' item sequence. The form can also search past guides, reload or delete one, and print its receipt
' through a Stimulsoft report. Lookups, grid totals and persistence are handed to
' objReceitas_Diretas, and objGeral writes the financial entry. Paired handlers keep the tributo
' and contribuinte code boxes in step with their combos, and CadSis supplies toolbar states and
' the open/closed movement checks used by save and delete.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports MySql.Data.MySqlClient
Public Class FrmReceitas_Diretas
    ''' <summary>
    ''' Shared by every handler, which hands it the loading, validation, grid and database work; it
    ''' lives as long as the form.
    ''' </summary>
    Protected objReceitas_Diretas As New dbReceitas_Diretas
    Protected objGeral As New dbGeral()
    Dim Status As String = ""

    ''' <summary>
    ''' Adds one tax item to GridItens. The checks run in order (tributo, quantity, value,
    ''' duplicate) and stop at the first failure, putting focus on the field at fault.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        If CmbTributo.Text = "" Then
            MsgBox("Tributo Inválido!")
            CmbTributo.Focus()
            Exit Sub
        End If

        If TxtQuantidade.Text = "" Or TxtQuantidade.Text = "0" Then
            MsgBox("Quantidade Inválida!")
            TxtQuantidade.Focus()
            Exit Sub
        End If

        ' The comparison is on text, so it depends on TxtValor holding the comma-decimal form
        ' written by Utils.TextBoxMoeda.
        If TxtValor.Text = "0,00" Then
            MsgBox("Valor Inválido!")
            TxtValor.Focus()
            Exit Sub
        End If

        ' The duplicate check uses the typed code in TxtTributo, while the item below uses
        ' CmbTributo.SelectedValue; the sync handlers keep the two equal.
        If objReceitas_Diretas.VerificaTributo(TxtTributo.Text) = "Erro" Then
            MsgBox("Tributo Duplicado!")
            Exit Sub
        End If


        objReceitas_Diretas.AdicionaItem(CmbTributo.SelectedValue, CmbTributo.Text, TxtQuantidade.Text, TxtValor.Text)

        ' The total is recomputed after every add here and after every removal in Button3_Click,
        ' so the guide total always reflects the current rows.
        objReceitas_Diretas.SomarValorGrid()


        ' Clearing the tributo fields and refocusing the code box readies the form for the next
        ' item.
        objReceitas_Diretas.LimparTributo()

        TxtTributo.Focus()


    End Sub

    ''' <summary>
    ''' The four lookups are filled before Limpar so that clearing can reset combos that already
    ''' have data, then the toolbar is put in its idle state.
    ''' </summary>
    Private Sub FrmReceitas_Diretas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objReceitas_Diretas.AlimentaTributo()
        objReceitas_Diretas.AlimentaContribuinte()
        objReceitas_Diretas.AlimentaContribuinteCons()
        objReceitas_Diretas.AlimentaBanco()

        objReceitas_Diretas.Limpar()

        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtTributo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTributo.LostFocus

        If TxtTributo.Text <> "" Then
            ' BuscaTributo returns an empty string when the code is found; any other return is
            ' treated as an unknown code.
            If objReceitas_Diretas.BuscaTributo(TxtTributo.Text) = "" Then
                CmbTributo.SelectedValue = TxtTributo.Text
            Else
                MsgBox("Tributo Inválido!")
                ' Emptying TxtTributo also fires TxtTributo_TextChanged, which clears the
                ' tributo's dependent fields.
                CmbTributo.SelectedValue = -1
                TxtTributo.Text = ""
                TxtTributo.Focus()
            End If
        End If

    End Sub

    Private Sub TxtTributo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTributo.TextChanged

        ' Only the empty case is handled; a non-empty code is resolved later, on LostFocus.
        If TxtTributo.Text = "" Then
            CmbTributo.SelectedValue = -1
            objReceitas_Diretas.LimparDadosTributo()
            Exit Sub
        End If

    End Sub

    Private Sub CmbTributo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTributo.SelectedIndexChanged

        Dim x As Exception
        Try
            ' Writing the code back fires TxtTributo_TextChanged, which does nothing for a
            ' non-empty code.
            TxtTributo.Text = CmbTributo.SelectedValue

            If TxtTributo.Text <> "" Then
                objReceitas_Diretas.BuscaTributo(TxtTributo.Text)
            End If

        Catch x


        End Try

    End Sub

    Private Sub TxtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        Dim keypress As Short
        keypress = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key; marking the event handled keeps that character
        ' out of the box. The other KeyPress handlers below use the same filter.
        keypress = ValidaTextBox.SoNumeros(keypress)
        If keypress = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor.TextChanged
        ' Reformats the value as currency on every change.
        Utils.TextBoxMoeda(TxtValor)
    End Sub

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim keypress As Short
        keypress = Asc(e.KeyChar)
        keypress = ValidaTextBox.SoNumeros(keypress)
        If keypress = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' A typed contributor code selects the matching combo entry.
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
        End If
    End Sub

    Private Sub CmbContribuinte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.GotFocus

        ' The contributor list is reloaded only when FrmContribuinte.salvo is True, so a
        ' contributor added through BtAdcContrib appears without reloading on every focus.
        If FrmContribuinte.salvo Then
            objReceitas_Diretas.AlimentaContribuinte()
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Dim x As Exception

        Try

            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            ' Clearing salvo on a selection change stops later focus events from reloading the
            ' list again.
            FrmContribuinte.salvo = False
        Catch x
        End Try
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
            Exit Sub
        End If

    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' The "N" status marks a new guide being entered; Limpar empties the fields before the
        ' toolbar switches to edit mode.
        Status = "N"
        objReceitas_Diretas.Limpar()
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

        TxtDataEmissao.Focus()
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objReceitas_Diretas.Limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Saves the guide in three steps (guide header, paid financial entry, item sequence). Each
    ''' later step runs only if the earlier ones succeeded.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Dim wk_caixa As Integer = 0
        Dim wk_caixa_transacao As Integer = 0
        Dim wk_guia As String = ""
        Dim wk_erro As String = ""


        If CmbContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If TxtDescricao.Text = "" Then
            MsgBox("Descrição da Guia Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If CmbBanco.Text = "" Then
            MsgBox("Local do Recebimento Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If GridItens.Rows.Count = 0 Then
            MsgBox("Nenhum tributo encontrado para geração da guia!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The movement state is refreshed before it is checked, so a movement opened or closed
        ' elsewhere is seen here.
        CadSis.VerificaMovimento()

        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If


        ' The emission date must be strictly after the closing date. For example, with a close on
        ' the 31st, an emission on the 31st is rejected and one on the 1st of the next month is
        ' accepted.
        If TxtDataEmissao.Value.Date <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If


        ' Gravar returns the new guide number as text, or "Erro" on failure.
        wk_guia = objReceitas_Diretas.Gravar(CDate(TxtDataEmissao.Text), CmbContribuinte.SelectedValue, CDec(TxtValorTotal.Text), TxtDescricao.Text, CmbBanco.SelectedValue)


        If wk_guia <> "Erro" Then
            'GRAVA MOVIMENTO
            wk_erro = objGeral.GravarFinanceiroPago(TxtContribuinte.Text, 66, wk_guia, Year(TxtDataEmissao.Text), Month(TxtDataEmissao.Text), 1, 0, 0, CDec(TxtValorTotal.Text), TxtDataEmissao.Text, CDec(TxtValorTotal.Text), 0, 0, 0, 0, 0, TxtDataEmissao.Value.Date, CmbBanco.SelectedValue, TxtDataEmissao.Value.Date)


            ' GravarFinanceiroPago and GravaItensSeq both report success with an empty string, so
            ' the item sequence is written only after the financial entry succeeds.
            If wk_erro = "" Then

                wk_erro = objReceitas_Diretas.GravaItensSeq(wk_guia, CDate(TxtDataEmissao.Text))

            End If


        End If


        ' A failed header and a failed later step give the same message.
        If wk_guia = "Erro" OrElse wk_erro <> "" Then

            MsgBox("Ocorreu Algum Erro de Gravação!, Contate o Suporte Urgente!")

        Else

            MsgBox("Guia Numero: " & wk_guia & " gerada com sucesso!")
            Call CadSis.BotaoInicio(ToolBotoes, Frame)


            ' The new number goes into TxtGuia because printing and deletion read the guide from
            ' that box.
            TxtGuia.Text = wk_guia

            If MsgBox("Deseja Emitir Recibo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If TxtGuia.Text <> "" Then


                    Dim ParamRep As New StiReport

                    ' The template is loaded from wk_caminho_rel. Its databases are replaced by
                    ' one named "fonte_dados" that uses the rel_caminho connection, and nguia
                    ' selects the guide. Compile must come before Show so the parameter is
                    ' applied.
                    ParamRep.Load(wk_caminho_rel & "\receitas_diretas.mrt")
                    ParamRep.Dictionary.Databases.Clear()
                    ParamRep.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    ParamRep.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

                    ParamRep("nguia") = CInt(TxtGuia.Text)


                    ParamRep.Compile()


                    ParamRep.Show()

                End If

            End If

        End If

    End Sub

    Private Sub CmbContribuinteCons_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinteCons.KeyUp

        ' Delete empties the contributor filter, so the next search passes no selected contributor
        ' to AlimentaGrid.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = -1
        End If

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Fills the search grid from the date range and the optional contributor filter.
        objReceitas_Diretas.AlimentaGrid(DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CmbContribuinteCons.SelectedValue)

    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        ' The same button opens and closes the search panel, switching the toolbar between search
        ' and idle states.
        If PainelConsulta.Visible = False Then

            ' Columns are cleared so the next search rebuilds them from scratch.
            DtGrid.Columns.Clear()

            PainelConsulta.Top = 30
            PainelConsulta.Left = 3

            Call CadSis.BotaoPesquisa(ToolBotoes, Frame)

            PainelConsulta.Visible = True

        Else

            Call CadSis.BotaoInicio(ToolBotoes, Frame)

            PainelConsulta.Visible = False

        End If

    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DtGrid.CellFormatting

    End Sub


    ''' <summary>
    ''' Loads the selected row into the form, then closes the search panel.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick

        Carregar()

        Call CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False

    End Sub

    ''' <summary>
    ''' Takes the first selected row's first cell as the key to load. Val turns non-numeric text
    ''' into 0, and with no selection nothing is loaded.
    ''' </summary>
    Sub Carregar()

        Dim wk_linha As Integer
        Dim wk_contribuinte As Integer

        Try

            wk_linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If wk_linha > -1 Then
                wk_contribuinte = Val(DtGrid.Rows(wk_linha).Cells(0).Value)
                Call objReceitas_Diretas.Carregar(wk_contribuinte)
            End If

        Catch ex As Exception
            ' Any failure while reading the row or loading the record ends in this one message.
            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try

    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub


    ''' <summary>
    ''' Deletes the loaded guide after a confirmation whose default button is No. It first blocks
    ''' deletion when the guide's settlement falls in a closed period, then applies the same
    ''' movement checks as saving.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        Dim wk_ValorGuia As Integer = 0
        Dim wk_LancamentoBaixado As String = ""

        If TxtGuia.Text <> "" Then
            If MsgBox("Confirma Exclusão da Guia: " & TxtGuia.Text & "?", vbDefaultButton2 + vbYesNo) = vbYes Then

                ' VerificaPagamento returns the settlement date as text, or an empty string when
                ' there is none to check.
                wk_LancamentoBaixado = objReceitas_Diretas.VerificaPagamento(TxtContribuinte.Text, TxtGuia.Text, TxtDataEmissao.Value.Year, TxtDataEmissao.Value.Month)

                If wk_LancamentoBaixado <> "" Then
                    ' A settlement dated on or before the closing date blocks deletion.
                    If CadSis.WkEncerrado >= CDate(wk_LancamentoBaixado) Then
                        MsgBox("Erro na Exclusão!, Movimento Encerrado!")
                        Exit Sub
                    End If
                End If

                CadSis.VerificaMovimento()

                If IsNothing(CadSis.WkMovimento) Then
                    MsgBox("Favor Abrir Movimento!")
                    Exit Sub
                End If


                If TxtDataEmissao.Value.Date <= CadSis.WkEncerrado Then
                    MsgBox("Erro na Exclusão, movimento encerrado!")
                    Exit Sub
                End If

                ' The guide record is removed first, then its financial entry for the emission
                ' year and month.
                objReceitas_Diretas.ExclusaoGuia(CDbl(TxtGuia.Text))
                objReceitas_Diretas.DeletaFinanSeq(TxtContribuinte.Text, TxtGuia.Text, TxtDataEmissao.Value.Year, TxtDataEmissao.Value.Month)
                MsgBox("Exclusão Efetuada com Sucesso!")

                Status = ""
                objReceitas_Diretas.Limpar()
                Call CadSis.BotaoInicio(ToolBotoes, Frame)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reprints the receipt for the guide in TxtGuia, using the same report setup as after a save.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click

        If TxtGuia.Text <> "" Then

            Dim ParamRep As New StiReport

            ParamRep.Load(wk_caminho_rel & "\receitas_diretas.mrt")
            ParamRep.Dictionary.Databases.Clear()
            ParamRep.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            ParamRep.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

            ParamRep("nguia") = CInt(TxtGuia.Text)

            ParamRep.Compile()

            ParamRep.Show()

        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If GridItens.Rows.Count > 0 Then
            ' Removes the current row, then recomputes the total so it matches the remaining
            ' items.
            GridItens.Rows.Remove(GridItens.CurrentRow)
            objReceitas_Diretas.SomarValorGrid()
        End If
    End Sub

    Private Sub TxtTributo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTributo.KeyPress

        Dim keypress As Short
        keypress = Asc(e.KeyChar)
        keypress = ValidaTextBox.SoNumeros(keypress)
        If keypress = 0 Then e.Handled = True


    End Sub

    Private Sub TxtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim keypress As Short
        keypress = Asc(e.KeyChar)
        keypress = ValidaTextBox.SoNumeros(keypress)
        If keypress = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorTotal.KeyPress
        Dim keypress As Short
        keypress = Asc(e.KeyChar)
        keypress = ValidaTextBox.SoNumeros(keypress)
        If keypress = 0 Then e.Handled = True
    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Dim x As Exception

        Try

            ' Typing in the combo also syncs the code box, and any exception from that is ignored.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch x
        End Try
    End Sub

    Private Sub BtAdcContrib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdcContrib.Click
        ' Shown modally; when focus next reaches CmbContribuinte, its GotFocus handler reloads the
        ' list if FrmContribuinte.salvo is True.
        FrmContribuinte.ShowDialog()
    End Sub


End Class
