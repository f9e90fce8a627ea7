''' <summary>
''' Runs the monthly water-charge calculation screen, with every database step going through the one
''' dbCalculo_Agua field. Exercise and month are required, and registration, street code, razão and
''' route narrow the search; leaving most of these fields reruns AlimentaGrid to refill DtGrid.
''' BtIncluir checks the period and the open movement, rebuilds readings, deletes the old base rows
''' and calculates again. BtDeletar removes base and financial rows behind a payment check or a
''' release code, and the grAlteracao panel edits one row's amounts. The registration and street
''' text boxes are kept in step with their combo boxes.
''' </summary>
Public Class FrmCalculo_Agua

    ''' <summary>
    ''' One instance serves every handler for the form's lifetime, so anything it keeps between
    ''' calls carries from one button to the next; GerarFinanceiro and DeletaFinan receive no
    ''' arguments from the form.
    ''' </summary>
    Protected dbCalculo_Agua As New dbCalculo_Agua

    Private Sub FrmCalculo_Agua_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The two lists are loaded before Limpar runs, so the clearing acts on combos that already
        ' have their items.
        dbCalculo_Agua.AlimentaCadastroAgua()
        dbCalculo_Agua.AlimentaLogradouro()
        dbCalculo_Agua.Limpar()

        ' The caption changes only when the setting is exactly "Sim"; any other value keeps the
        ' designer text.
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If

    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress

        ' Every numeric-only box uses this same pattern: the key's character code goes to
        ' ValidaTextBox.SoNumeros, and a result of 0 marks the key handled so the character never
        ' reaches the box.
        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtRazao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRazao.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtRota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRota.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus

        '-- Quando o cursor estiver no campo contribuinte, e for digitado o cadastro, deverá ser exibido o mesmo
        If TxtCadastro.Text <> "" Then
            ' Val reads the leading digits and CLng turns them into a Long to match against the
            ' combo's values, so "00123" selects value 123. Setting SelectedValue raises
            ' CmbContribuinte_SelectedIndexChanged, which writes the combo's value back into
            ' TxtCadastro.
            CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))
        Else
            CmbContribuinte.SelectedValue = -1
        End If

        ' The grid is refreshed only when both exercise and month are filled, because AlimentaGrid
        ' needs them as Integers and CInt would throw on empty text. This check is repeated in
        ' every search handler.
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            ' AlimentaGrid takes the street code before razão and route, while the Verifica and
            ' Deleta calls take it last or not at all, so keep that argument order when editing
            ' any of these calls.
            dbCalculo_Agua.AlimentaGrid(DtGrid,
                                        CInt(TxtExercicio.Text),
                                        CInt(TxtMes.Text),
                                        TxtCadastro.Text,
                                        TxtCod_Logradouro.Text,
                                        TxtRazao.Text,
                                        TxtRota.Text)
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged

        ' Clearing the registration also clears the contributor combo, so the two controls cannot
        ' show different people.
        If TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If

    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp

        ' Delete clears the combo selection, and the resulting SelectedIndexChanged then rewrites
        ' TxtCadastro from the empty selection.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
        End If

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        ' This handler and CmbContribuinte_TextChanged both copy the selected value into
        ' TxtCadastro, and the TextChanged handlers on the text box set the combo back. Conversion
        ' errors, for example while the list is still binding, are swallowed and leave the text
        ' unchanged.
        Try
            TxtCadastro.Text = CType((CmbContribuinte.SelectedValue), String)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub BtIncluir_Click(sender As Object, e As EventArgs) Handles BtIncluir.Click

        Dim Mensagem As String = ""

        ' And does not short-circuit, but both sides are simple text comparisons, so nothing here
        ' can throw.
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then

            If MsgBox("Confirma Cálculo da Água Referente ao Exercício: " + TxtExercicio.Text + " Mês: " + TxtMes.Text + "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The year is compared as text against CadSis.WkExercicio, so it must match exactly; a
            ' mismatch only warns and the user can still go on.
            If TxtExercicio.Text <> CadSis.WkExercicio Then
                If MsgBox("Exercício diferente do Exercício Atual, Continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' VerificaMovimento must run first so that WkMovimento holds the current movement; a
            ' Nothing value means none is open and the calculation stops before any data changes.
            Call CadSis.VerificaMovimento()

            If IsNothing(CadSis.WkMovimento) Then
                MsgBox("Favor Abrir Movimento!")
                Exit Sub
            End If

            '-- Antes de calcular, verifica se já há cálculo 
            If dbCalculo_Agua.VerificaCalculoAgua(CInt(TxtExercicio.Text),
                                                  CInt(TxtMes.Text),
                                                  TxtCadastro.Text,
                                                  TxtRazao.Text,
                                                  TxtRota.Text) > 0 Then
                ' DefaultButton2 makes No the default, so pressing Enter does not overwrite an
                ' existing calculation.
                If MsgBox("Consta Cálculo para o Exercício e Mês Informado, Deseja Recalcular?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            ' Refresh repaints the loading picture at once, because the database calls below block
            ' the UI thread and would otherwise keep it from appearing.
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            '-- Verifica se dados para cálculo do mês já foram gerados
            dbCalculo_Agua.VerificaLeitura(CInt(TxtExercicio.Text),
                                           CInt(TxtMes.Text),
                                           TxtCadastro.Text,
                                           TxtRazao.Text,
                                           TxtRota.Text,
                                           TxtCod_Logradouro.Text)

            ' Only exercise and month are passed here, so this step covers the whole period,
            ' whatever registration, route or street filter is set.
            dbCalculo_Agua.AtualizarLeitura(CInt(TxtExercicio.Text),
                                            CInt(TxtMes.Text))

            '-- Deleta cálculos já efetuados para atualizar valores
            dbCalculo_Agua.DeletaBaseAgua(CInt(TxtExercicio.Text),
                                          CInt(TxtMes.Text),
                                          TxtCadastro.Text,
                                          TxtRazao.Text,
                                          TxtRota.Text,
                                          TxtCod_Logradouro.Text)

            ' This fills the grid with the state after deletion and before calculating, so the
            ' user sees the cleared period while CalcularAgua runs.
            dbCalculo_Agua.AlimentaGrid(DtGrid,
                                        CInt(TxtExercicio.Text),
                                        CInt(TxtMes.Text),
                                        TxtCadastro.Text,
                                        TxtCod_Logradouro.Text,
                                        TxtRazao.Text,
                                        TxtRota.Text)

            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            '-- Calcular taxas e água
            Mensagem = dbCalculo_Agua.CalcularAgua(
                CInt(TxtExercicio.Text),
                CInt(TxtMes.Text),
                TxtCadastro.Text,
                TxtRazao.Text,
                TxtRota.Text, TxtVencimento.Text,
                TxtCod_Logradouro.Text)

            PictureCarregando.Visible = False
            PictureCarregando.Refresh()

            ' Refilled again so the grid shows the newly calculated rows before the result message
            ' blocks the form.
            dbCalculo_Agua.AlimentaGrid(DtGrid,
                                        CInt(TxtExercicio.Text),
                                        CInt(TxtMes.Text),
                                        TxtCadastro.Text,
                                        TxtCod_Logradouro.Text,
                                        TxtRazao.Text,
                                        TxtRota.Text)

            MsgBox(Mensagem)
        Else
            ' Without both fields nothing is checked or deleted; only this message is shown.
            MsgBox("Exercício e Mês Obrigatório para Cálculo Mensal da Água!")
        End If

    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus

        Try
            ' Text is compared with numbers by implicit conversion. Empty or non-numeric text
            ' throws and the Catch leaves the field alone, while "13" or "0" clears it and warns.
            ' Clearing empties the field, so the search below is skipped.
            If TxtMes.Text >= 1 And TxtMes.Text <= 12 And TxtMes.Text <> 0 Then
            Else
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try

        '-- Pesquisa
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            dbCalculo_Agua.AlimentaGrid(DtGrid,
                                        CInt(TxtExercicio.Text),
                                        CInt(TxtMes.Text),
                                        TxtCadastro.Text,
                                        TxtCod_Logradouro.Text,
                                        TxtRazao.Text,
                                        TxtRota.Text)
        End If


    End Sub


    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click

        Dim MsgA As String = ""

        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then

            ' With no registration the delete covers the whole period under the current filters,
            ' so it needs the release code. With a registration, the payment check below applies
            ' instead.
            If TxtCadastro.Text = "" Then

                MsgA = InputBox("Digite a senha para liberação da exclusão: ")

                If IsNumeric(MsgA) Then

                    ' The typed text is compared numerically with the day of the month times
                    ' SenhaLiberacao. For example, on day 15 with a setting of 7 the code is 105,
                    ' and it changes every day.
                    If MsgA <> Now.Day * My.Settings.SenhaLiberacao Then

                        MsgBox("Operação Cancelada!")

                        Exit Sub

                    End If

                Else

                    MsgBox("Senha Incorreta, Operação Cancelada!")

                    Exit Sub

                End If

            Else

                '-- Só deleta caso não haja pagamento (independente se é por Contribuinte ou ano base)

                If dbCalculo_Agua.VerificaPagamento(1, CDbl(TxtCadastro.Text), CInt(TxtExercicio.Text), CInt(TxtMes.Text), 1, 0, 0) > 0 Then

                    MsgBox("Operação Inválida!, Consta Pagamento para o registro abaixo ou Débito esta inscrito em Dívida ativa!")

                    Exit Sub

                End If

            End If

            ' DefaultButton2 makes No the default answer. Declining after a correct code or a
            ' clear payment check simply ends the handler.
            If MsgBox("Deseja Deletar os Registros Abaixo Referente ao Exercício: " + TxtExercicio.Text + " Mês: " + TxtMes.Text, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

                PictureCarregando.Visible = True
                PictureCarregando.Refresh()

                ' Base rows are removed first, with the same filters as the calculation, and then
                ' DeletaFinan runs without arguments. The grid is refreshed only after both calls.
                dbCalculo_Agua.DeletaBaseAgua(CInt(TxtExercicio.Text),
                                              CInt(TxtMes.Text),
                                              TxtCadastro.Text,
                                              TxtRazao.Text,
                                              TxtRota.Text,
                                              TxtCod_Logradouro.Text)

                dbCalculo_Agua.DeletaFinan()

                PictureCarregando.Visible = False
                PictureCarregando.Refresh()

                '-- Pesquisa
                dbCalculo_Agua.AlimentaGrid(DtGrid,
                                            CInt(TxtExercicio.Text),
                                            CInt(TxtMes.Text),
                                            TxtCadastro.Text,
                                            TxtCod_Logradouro.Text,
                                            TxtRazao.Text,
                                            TxtRota.Text)

            End If

        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim Mensagem As String = ""

        ' Generation is offered only when the grid shows at least one row, that is, after a search
        ' or calculation has filled it.
        If DtGrid.Rows.Count > 0 Then

            If MsgBox("Confirma Geração do Financeiro?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                PictureCarregando.Visible = True
                PictureCarregando.Refresh()

                '-- Gera Financeiro
                Mensagem = dbCalculo_Agua.GerarFinanceiro()

                PictureCarregando.Visible = False
                PictureCarregando.Refresh()

                ' GerarFinanceiro signals success with an empty string, and any other text is
                ' shown as the error.
                If Mensagem = "" Then

                    MsgBox("Geração do Financeiro com Sucesso!")

                Else

                    MsgBox(Mensagem)

                End If

            End If

        Else

            MsgBox("Nenhum Cálculo Encontrado para Geração do Financeiro!")

        End If

    End Sub

    Private Sub TxtCod_Logradouro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Unlike the registration box, an empty street code does nothing here;
    ''' TxtCod_Logradouro_TextChanged already resets the combo when the text empties.
    ''' </summary>
    Private Sub TxtCod_Logradouro_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.LostFocus


        If TxtCod_Logradouro.Text <> "" Then
            CmbLogradouro.SelectedValue = CInt(Val(TxtCod_Logradouro.Text))
        End If

    End Sub

    Private Sub TxtCod_Logradouro_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.TextChanged

        If TxtCod_Logradouro.Text = "" Then
            CmbLogradouro.SelectedValue = -1
        End If

    End Sub

    Private Sub CmbLogradouro_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbLogradouro.KeyUp

        If e.KeyCode = Keys.Delete Then
            CmbLogradouro.SelectedIndex = -1
        End If

    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedIndexChanged

        Try
            ' The code is copied into the text box before the search. The CInt conversions throw
            ' when exercise or month is empty, and the Catch skips the grid refresh while leaving
            ' the new code in place.
            TxtCod_Logradouro.Text = CType((CmbLogradouro.SelectedValue), String)
            dbCalculo_Agua.AlimentaGrid(DtGrid,
                                        CInt(TxtExercicio.Text),
                                        CInt(TxtMes.Text),
                                        TxtCadastro.Text,
                                        TxtCod_Logradouro.Text,
                                        TxtRazao.Text,
                                        TxtRota.Text)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TxtRota_LostFocus(sender As Object, e As EventArgs) Handles TxtRota.LostFocus

        '-- Pesquisa
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            dbCalculo_Agua.AlimentaGrid(DtGrid,
                                        CInt(TxtExercicio.Text),
                                        CInt(TxtMes.Text),
                                        TxtCadastro.Text,
                                        TxtCod_Logradouro.Text,
                                        TxtRazao.Text,
                                        TxtRota.Text)
        End If

    End Sub

    Private Sub TxtRota_TextChanged(sender As Object, e As EventArgs) Handles TxtRota.TextChanged

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged

        '-- Quando maca um contribuinte no combo, o cadastro deve ser informado
        Try
            ' The same copy as in SelectedIndexChanged, so typing a name in the combo also updates
            ' the registration once the selection resolves.
            TxtCadastro.Text = CType((CmbContribuinte.SelectedValue), String)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TxtMes_TextChanged(sender As Object, e As EventArgs) Handles TxtMes.TextChanged

    End Sub

    Private Sub TxtRazao_LostFocus(sender As Object, e As EventArgs) Handles TxtRazao.LostFocus

        '-- Pesquisa
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            dbCalculo_Agua.AlimentaGrid(DtGrid,
                                        CInt(TxtExercicio.Text),
                                        CInt(TxtMes.Text),
                                        TxtCadastro.Text,
                                        TxtCod_Logradouro.Text,
                                        TxtRazao.Text,
                                        TxtRota.Text)
        End If

    End Sub

    Private Sub TxtValorAgua_TextChanged(sender As Object, e As EventArgs) Handles TxtValorAgua.TextChanged

        ' Utils.TextBoxMoeda reformats the box as currency on every change; the other amount boxes
        ' do the same.
        Utils.TextBoxMoeda(TxtValorAgua)

        '-- Somente soma novamente se o painel estiver visível
        If grAlteracao.Visible = True Then
            dbCalculo_Agua.SomarAlteracoes()
        End If

    End Sub

    Private Sub TxtValorAgua_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorAgua.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorEsgoto_TextChanged(sender As Object, e As EventArgs) Handles TxtValorEsgoto.TextChanged

        Utils.TextBoxMoeda(TxtValorEsgoto)

        '-- Somente soma novamente se o painel estiver visível
        If grAlteracao.Visible = True Then
            dbCalculo_Agua.SomarAlteracoes()
        End If

    End Sub

    Private Sub TxtValorEsgoto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorEsgoto.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorServico_TextChanged(sender As Object, e As EventArgs) Handles TxtValorServico.TextChanged

        Utils.TextBoxMoeda(TxtValorServico)

        '-- Somente soma novamente se o painel estiver visível
        If grAlteracao.Visible = True Then
            dbCalculo_Agua.SomarAlteracoes()
        End If

    End Sub

    Private Sub TxtValorServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorServico.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorMultaJuros_TextChanged(sender As Object, e As EventArgs) Handles TxtValorMultaJuros.TextChanged

        Utils.TextBoxMoeda(TxtValorMultaJuros)

        '-- Somente soma novamente se o painel estiver visível
        If grAlteracao.Visible = True Then
            dbCalculo_Agua.SomarAlteracoes()
        End If

    End Sub

    Private Sub TxtValorMultaJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorMultaJuros.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorCredito_TextChanged(sender As Object, e As EventArgs) Handles TxtValorCredito.TextChanged

        Utils.TextBoxMoeda(TxtValorCredito)

        '-- Somente soma novamente se o painel estiver visível
        If grAlteracao.Visible = True Then
            dbCalculo_Agua.SomarAlteracoes()
        End If

    End Sub

    Private Sub TxtValorCredito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorCredito.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorExpediente_TextChanged(sender As Object, e As EventArgs) Handles TxtValorExpediente.TextChanged

        Utils.TextBoxMoeda(TxtValorExpediente)

        '-- Somente soma novamente se o painel estiver visível
        If grAlteracao.Visible = True Then
            dbCalculo_Agua.SomarAlteracoes()
        End If

    End Sub

    Private Sub TxtValorExpediente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorExpediente.KeyPress

        Dim scancode As Short = Asc(e.KeyChar)
        scancode = ValidaTextBox.SoNumeros(scancode)

        If scancode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorTotal_TextChanged(sender As Object, e As EventArgs) Handles TxtValorTotal.TextChanged

        ' The total box is only formatted and never triggers a new sum.
        Utils.TextBoxMoeda(TxtValorTotal)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Editing is done per registration, since Button3 passes TxtCadastro to both save calls
        ' through CDbl and would throw on empty text.
        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Obrigatório!")
            TxtCadastro.Focus()
            Exit Sub
        End If

        If DtGrid.Rows.Count > 0 Then

            ' The filter panel and grid are disabled so that the selected row, which Button3 reads
            ' again when saving, cannot change while the panel is open.
            Panel1.Enabled = False
            DtGrid.Enabled = False
            TxtObservacao.Text = ""

            '-- Pegua valores do reseultredo do primeiro registro
            Dim posicao As Object
            ' GetFirstRow returns -1 when no row is selected; the panel then opens with whatever
            ' values the amount boxes already held.
            Dim linhaSelecionada As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If linhaSelecionada > -1 Then

                posicao = linhaSelecionada

                ' Column mapping used here and in Button3: 5 water, 6 sewage, 7 expediente, 8
                ' service, 9 credit, 10 fine and interest. Changing the grid's column order breaks
                ' both handlers.
                TxtValorAgua.Text = DtGrid.Rows(linhaSelecionada).Cells(5).Value
                TxtValorEsgoto.Text = DtGrid.Rows(linhaSelecionada).Cells(6).Value
                TxtValorServico.Text = DtGrid.Rows(linhaSelecionada).Cells(8).Value
                TxtValorMultaJuros.Text = DtGrid.Rows(linhaSelecionada).Cells(10).Value
                TxtValorCredito.Text = DtGrid.Rows(linhaSelecionada).Cells(9).Value
                TxtValorExpediente.Text = DtGrid.Rows(linhaSelecionada).Cells(7).Value

            End If

            '-- Alterar Painel
            dbCalculo_Agua.SomarAlteracoes()

            grAlteracao.Visible = True
            TxtValorAgua.Focus()
        Else
            MsgBox("Favor selecionar um registro para alteração!")
        End If

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ' Cancelling only hides the panel and re-enables the filters and grid. No data is saved,
        ' and the amount boxes keep their edited values until the next Button2.
        grAlteracao.Visible = False
        Panel1.Enabled = True
        DtGrid.Enabled = True

    End Sub

    Private Sub TxtValorAgua_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtValorAgua.KeyUp
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        '-- Salvar alteração
        Dim posicao As Object
        Dim linhaSelecionada As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

        If linhaSelecionada > -1 Then

            posicao = linhaSelecionada

            ' The first call records the row's original grid values and the observation. The
            ' recalculation with the edited box values runs only when it returns more than 0;
            ' otherwise the panel stays open with no message.
            If dbCalculo_Agua.GravarAlteracao(CInt(TxtExercicio.Text),
                                              CInt(TxtMes.Text),
                                              CDbl(TxtCadastro.Text),
                                              CDec(DtGrid.Rows(linhaSelecionada).Cells(5).Value),
                                              CDec(DtGrid.Rows(linhaSelecionada).Cells(6).Value),
                                              CDec(DtGrid.Rows(linhaSelecionada).Cells(8).Value),
                                              CDec(DtGrid.Rows(linhaSelecionada).Cells(10).Value),
                                              CDec(DtGrid.Rows(linhaSelecionada).Cells(9).Value),
                                              CDec(DtGrid.Rows(linhaSelecionada).Cells(7).Value),
                                              TxtObservacao.Text) > 0 Then

                ' New amounts come from the formatted currency boxes through CDec. An empty string
                ' means success, and anything else is the error text.
                Dim MsgCalculo As String = dbCalculo_Agua.GravarAlteracaoCalculo(CInt(TxtExercicio.Text),
                                                        CInt(TxtMes.Text),
                                                        CDbl(TxtCadastro.Text),
                                                        CDec(TxtValorAgua.Text),
                                                        CDec(TxtValorEsgoto.Text),
                                                        CDec(TxtValorServico.Text),
                                                        CDec(TxtValorMultaJuros.Text),
                                                        CDec(TxtValorCredito.Text),
                                                        CDec(TxtValorExpediente.Text))

                If MsgCalculo = "" Then

                    MsgBox("Alteração Concluída com Sucesso!")

                Else

                    MsgBox(MsgCalculo)

                End If

                ' The grid is reloaded before the panel closes, so the disabled grid shows the
                ' saved values when it is enabled again.
                dbCalculo_Agua.AlimentaGrid(DtGrid,
                                            CInt(TxtExercicio.Text),
                                            CInt(TxtMes.Text),
                                            TxtCadastro.Text,
                                            TxtCod_Logradouro.Text,
                                            TxtRazao.Text,
                                            TxtRota.Text)


                grAlteracao.Visible = False
                Panel1.Enabled = True
                DtGrid.Enabled = True


            End If

        End If

    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged


    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim frm As New FrmPesquisaAgua

        Dim resp As DialogResult
        ' The dialog's result is not checked; only codContribA decides what happens, and it is
        ' read before Dispose releases the form.
        resp = frm.ShowDialog()

        Dim CodAgua = frm.codContribA
        frm.Dispose()

        ' In Visual Basic an empty string equals Nothing, so both tests catch a closed dialog with
        ' no choice and send focus back to the registration box.
        If (CodAgua = Nothing Or CodAgua = "") Then
            TxtCadastro.Focus()
        Else
            TxtCadastro.Text = CodAgua
            ' The combo is set from the same numeric conversion as TxtCadastro_LostFocus, so the
            ' text box and the combo point to the same contributor.
            CmbContribuinte.SelectedValue = CLng(Val(CodAgua))
        End If

    End Sub
End Class
