' Windows form for cancelling debt entries, driving a dbCancelamento_Divida instance that loads
' the lookup combos, queries matching debts into GridItens, totals the ticked rows and writes the
' cancellation. The user starts a new entry, searches by system, registration, year range and
' optional month, instalment and debt codes, or by a bank reference number, and then saves. Saving
' runs several writes in sequence, each started only when the previous one returned an empty
' string. CadSis supplies the shared session state (working year, open movement, closing date,
' user) and toggles the toolbar between its idle and editing layouts.
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Views
Public Class FrmCancelamento_Divida

    ''' <summary>
    ''' Single data object shared by every handler, so the grid it fills on search is the same grid
    ''' that SomarValorGrid totals and Gravar saves.
    ''' </summary>
    Protected objCancelamento_Divida As New dbCancelamento_Divida
    ''' <summary>
    ''' Set to "N" when a new entry starts and reset to an empty string when the user cancels.
    ''' </summary>
    Dim Status As String = ""

    'Prepara Layout para o Inicio
    Private Sub FrmCancelamento_Divida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Carrega o Sistema
        objCancelamento_Divida.AlimentaSistema()
        'Carrega Motivo canelamento
        objCancelamento_Divida.AlimentaMotivo()
        'Limpa os campos
        objCancelamento_Divida.Limpar()
        'Prepara layout para botões
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Prepara Layou para a inclusão 
        Status = "N"

        'Limpa os campos
        objCancelamento_Divida.Limpar()

        'botoes formulário
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

        'Prepara layout para o cadatro
        TxtDataCancelamento.Focus()

    End Sub
    ' Valida somente numeros no textbox
    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        ' Asc gives the typed character's code; SoNumeros returns 0 for a key it rejects, and
        ' marking the event handled drops that key before it reaches the box.
        Dim c As Short = Asc(e.KeyChar)
        c = ValidaTextBox.SoNumeros(c)
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    ' Valida somente numeros no textbox
    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        c = ValidaTextBox.SoNumeros(c)
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    ' Valida somente numeros no textbox
    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        c = ValidaTextBox.SoNumeros(c)
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    ' Valida somente numeros no textbox
    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        c = ValidaTextBox.SoNumeros(c)
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    ' Valida somente numeros no textbox
    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        c = ValidaTextBox.SoNumeros(c)
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    ' Valida somente numeros no textbox
    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        c = ValidaTextBox.SoNumeros(c)
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    'Pesquisa Divida para o cadastro
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        'Valida dados passados
        If CmbSistema.Text = "" Then
            MsgBox("Sistema Inválido!")
            Exit Sub
        End If

        ' The search requires a system and both ends of the year range; month, instalment, debt
        ' and sub-debt codes are passed through even when empty.
        If TxtAno.Text = "" Then
            MsgBox("Exercício Inicial Inválido!")
            Exit Sub
        End If
        If TxtAno1.Text = "" Then
            MsgBox("Exercício Final Inválido!")
            Exit Sub
        End If
        If TxtAno1.Text < TxtAno.Text Then
            MsgBox("Erro - Exercício Final menor que Exercício Inicial!")
            Exit Sub
        End If

        ' A range spanning several years may not include the current working year, so current-year
        ' debts are cancelled apart from older ones. With working year Y, a range from Y-2 to Y is
        ' refused, Y to Y passes, and Y-2 to Y-1 passes.
        If TxtAno.Text <> TxtAno1.Text Then
            If CadSis.WkExercicio = TxtAno.Text Or CadSis.WkExercicio = TxtAno1.Text Then
                MsgBox("Favor cancelar separadamente débitos/divida atíva Operação Cancelada!")
                Exit Sub
            End If
        End If
        'Consulta Dedito na divida
        objCancelamento_Divida.ConsultaDivida(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, _
                                              TxtAno1.Text, TxtMes.Text, TxtParcela.Text, _
                                              TxtCodDivida.Text, TxtCodSubDivida.Text)
        'Soma valor grid
        objCancelamento_Divida.SomarValorGrid()

    End Sub

    'Verifica a Mudança de Valor no Grid
    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        ' Recomputes the total each time a cell value changes, so ticking or unticking a row
        ' updates TxtValorTotal; any error while summing is swallowed and the edit stays in place.
        Try
            'Soma Valor
            objCancelamento_Divida.SomarValorGrid()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Commits a pending edit at once, so a checkbox click raises CellValueChanged immediately
    ''' instead of only when the cell loses focus, which keeps the total current.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        If MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar") = MsgBoxResult.Yes Then
            Status = ""
            objCancelamento_Divida.Limpar()
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: open movement, date after the closing date, motive, system and year
    ''' range, then an optional confirmation for an empty observation; any failure exits before
    ''' writing.
    ''' </summary>
    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        'Verifica abertura Movimento
        CadSis.VerificaMovimento()

        'Valida Movimento Aberto
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If


        'Valida data do pagamento
        If CDate(TxtDataCancelamento.Text) <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If
    

        'Valida dados passados
        If CmbMotivo_Cancelamento.Text = "" Then
            MsgBox("Motivo do Cancelamento Obrigatório!")
            Exit Sub
        End If

        If CmbSistema.Text = "" Then
            MsgBox("Sistema Obrigatório!")
            Exit Sub
        End If

        If TxtAno.Text = "" Then
            MsgBox("Exercício Inicial da Dívida Obrigatório!")
            Exit Sub
        End If

        If TxtAno1.Text = "" Then
            MsgBox("Exercício Final da Dívida Obrigatório!")
            Exit Sub
        End If
        If TxtObservacao.Text = "" Then
            If MsgBox("Campo Observação de Cancelamento vazio, deseja continuar mesmo assim?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        '-------------------------------------------------------------------------------

        ' Testa se o campo de Isentar possui marcação detro do grid
        Dim SelectSim As String
        ' A result of "Sim" means some grid rows are left unticked, so the user must confirm that
        ' only the ticked ones are cancelled; SelectSim then also chooses which write path runs
        ' below.
        SelectSim = objCancelamento_Divida.VerificaSelecao()

        If SelectSim = "Sim" Then
            If MsgBox("Tributos com a caixa de seleção em branco, Deseja cancelar apenas os tributos selecionado?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        '-------------------------------------------------------------------------------
        'Grava Financeiro Entrada Isenta
        Dim s As String
        ' Gravar stores the cancellation header with timestamp, user, motive, filters, grid total
        ' and observation; an empty string means success, and any other text stops the chain at
        ' the message shown for this step.
        s = objCancelamento_Divida.Gravar(Now, TimeOfDay, CadSis.WkUsuario, CDate(TxtDataCancelamento.Text), _
                                          CmbMotivo_Cancelamento.SelectedValue, CmbSistema.SelectedValue, _
                                          TxtCadastro.Text, TxtAno.Text, TxtAno1.Text, TxtMes.Text, _
                                          TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, CDec(TxtValorTotal.Text), TxtObservacao.Text)

        'Cancela na divida caso esteja tudo OK
        If s = "" Then
            ' With every row ticked, the cancellation date is passed to GravaCancelamentoFinan;
            ' with a partial selection, an empty date is passed instead and the per-row amounts
            ' are written later by GravaValorCancelamentoFinan.
            If SelectSim = "" Then
                s = objCancelamento_Divida.GravaCancelamentoFinan(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtAno1.Text, TxtMes.Text, TxtParcela.Text, _
                                               TxtCodDivida.Text, TxtCodSubDivida.Text, CDec(TxtValorTotal.Text), TxtDataCancelamento.Text, CmbMotivo_Cancelamento.SelectedValue)
                
            Else
                s = objCancelamento_Divida.GravaCancelamentoFinan(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtAno1.Text, TxtMes.Text, TxtParcela.Text, _
                                               TxtCodDivida.Text, TxtCodSubDivida.Text, CDec(TxtValorTotal.Text), "", CmbMotivo_Cancelamento.SelectedValue)
   
            End If


            If s = "" Then
                'Grava Cancelamento
                s = objCancelamento_Divida.GravaCancelamentoFinanSeq(CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtAno1.Text, TxtMes.Text, _
                                                                     TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, _
                                                                     TxtDataCancelamento.Text, CmbMotivo_Cancelamento.SelectedValue)

                ' Runs only for a partial selection and after the sequence write succeeded; it
                ' shares the FinanceiroSeq error message with that write.
                If s = "" AndAlso SelectSim <> "" Then
                    s = objCancelamento_Divida.GravaValorCancelamentoFinan(CmbMotivo_Cancelamento.SelectedValue)
                End If

                If s = "" Then
                    ' The toolbar returns to its idle layout only on full success; after any
                    ' failure the form keeps its data so the user can see what was being saved.
                    MsgBox("Cancelamento Efetuado com Sucesso!")
                    'Prepara layout para o inicio
                    Call CadSis.BotaoInicio(ToolBotoes, Frame)
                Else
                    MsgBox("Erro na gravação do FinanceiroSeq!, entre em contato suporte técnico")
                End If

            Else
                MsgBox("Erro na gravação do Financeiro!, entre em contato suporte técnico")
            End If

        Else
            MsgBox("Erro no cancelamento da dívida!, entre em contato com suporte técnico")
        End If

    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus
        Try
            ' The text is converted to a number for each comparison, so "13" or "0" clears the
            ' box, while an empty or non-numeric value fails the conversion and is left untouched
            ' by the empty Catch.
            If TxtMes.Text < 1 OrElse TxtMes.Text > 12 OrElse TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub TxtAno1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno1.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        c = ValidaTextBox.SoNumeros(c)
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtNossoNumero_TextChanged(sender As Object, e As EventArgs) Handles TxtNossoNumero.TextChanged

    End Sub

    ''' <summary>
    ''' BuscaNossoNumero returns an empty string when the reference number is accepted; in that case
    ''' the search is triggered through Button1, so the same validations apply to whatever fields
    ''' are filled at that moment. Otherwise the fields are cleared with Limpar1 and focus goes back
    ''' to the reference box.
    ''' </summary>
    Private Sub TxtNossoNumero_LostFocus(sender As Object, e As EventArgs) Handles TxtNossoNumero.LostFocus
        If TxtNossoNumero.Text <> "" Then
            If objCancelamento_Divida.BuscaNossoNumero(TxtNossoNumero.Text, "") <> "" Then
                MsgBox("Nosso Numero inválido ou dívida já baixada anteriormente!")
                objCancelamento_Divida.Limpar1()
                TxtNossoNumero.Focus()
            Else
                Button1.PerformClick()
            End If
        End If

    End Sub

    Private Sub TxtNossoNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNossoNumero.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        c = ValidaTextBox.SoNumeros(c)
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
