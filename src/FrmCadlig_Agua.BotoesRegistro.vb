' Handles the toolbar buttons and field events of the water-connection registration form, with all
' persistence delegated to objCadLig_Agua and the shared CadSis helpers. BtAlterar_Click prepares
' the state that BtSalvar_Click later reads: Status "A" skips the duplicate-key check,
' CadSis.WIContribAnterior keeps the contributor before editing, and Tbeneficios is emptied so
' only benefit changes from this edit are processed. Saving validates the fields in a fixed order,
' writes the main record, then replaces links and benefits when the Wvinculo and Wbeneficio flags
' are set, and finally handles a change of contributor. The remaining handlers pass keystrokes
' through ValidaTextBox.SoNumeros and keep code text boxes in step with their lookup combos.
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils
Imports System.Drawing.Printing

Partial Public Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each check shows a message, focuses the offending control and leaves before anything is
    ''' written, so only the first failing rule is reported. The write sequence follows: main
    ''' record, links, benefits, then contributor transfer.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            Dim resposta As String
            resposta = ""
            If TxtCadastro.Text = "" Then
                MsgBox("Cadastro Obrigatório!")
                TxtCadastro.Focus()
                Exit Sub
            End If
            If TxtContribuinte.Text = "" Then
                ' The wording follows the same CadSis.WkAguaContrib_Usuario switch that Load uses
                ' to relabel the contributor and owner fields.
                If CadSis.WkAguaContrib_Usuario = "Sim" Then
                    MsgBox("Usuário\Compromissário Obrigatório!")
                Else
                    MsgBox("Contribuinte Obrigatório!")
                End If
                TxtContribuinte.Focus()
                Exit Sub
            End If
            If TxtCod_Logradouro.Text = "" Then
                MsgBox("Endereço da Ligação Obrigatória!")
                TxtCod_Logradouro.Focus()
                Exit Sub
            End If
            ' A sector must come from the list. The other combos below are checked only by their
            ' displayed text.
            If CmbCod_Setor.SelectedValue = Nothing Then
                MsgBox("Setor Inválido!")
                CmbCod_Setor.Focus()
                Exit Sub
            End If
            If CmbEsgoto.Text = "" Then
                MsgBox("Esgoto Inválido!")
                CmbEsgoto.Focus()
                Exit Sub
            End If
            If CmbCategoria.Text = "" Then
                MsgBox("Categoria Inválida!")
                CmbCategoria.Focus()
                Exit Sub
            End If
            If CmbSituacao.Text = "" Then
                MsgBox("Situação Inválida!")
                CmbSituacao.Focus()
                Exit Sub
            End If
            ' Bank, branch and account are required only when automatic debit is "Sim". This check
            ' leaves focus where it was.
            If CmbDebito_Automatico.Text = "Sim" Then
                If CmbId_banco.Text = "" Or TxtAgencia_Debito.Text = "" Or TxtNumero_Conta.Text = "" Then
                    MsgBox("Para Opção Débito Automatico (SIM), Banco/Agencia/Conta Obrigatório!")
                    Exit Sub
                End If
            End If
            ' With the property-link setting on, an empty GridItens is only a warning. Answering
            ' Yes continues the save.
            If CadSis.WkVinculo_Agua = "Sim" Then
                If GridItens.Rows.Count = 0 Then
                    If MsgBox("Ligação não consta vinculo com cadastro Imobiliario! Deseja Continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If
            ' The owner code is mandatory only in the user/compromissário mode.
            If CadSis.WkAguaContrib_Usuario = "Sim" Then
                If TxtCodCompromissario.Text = "" Then
                    MsgBox("Codigo do Proprietário Inválido!")
                    Exit Sub
                End If
            End If
            With objCadLig_Agua
                ' The duplicate check runs only for new records. In alter mode the key box is
                ' disabled, so the same key is expected to be rewritten.
                If Status = "N" Then
                    If .VerificaChave(TxtCadastro.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' Gravar takes 40 positional values, so any change here must match its parameter
                ' order exactly. City comes before UF in the service address but after UF in the
                ' delivery address, and the bank branch sits near the end rather than beside the
                ' account. Lookup fields pass SelectedValue, while sewage, situation and automatic
                ' debit pass their display text.
                .Gravar(TxtCadastro.Text,
                        TxtContribuinte.Text,
                        TxtCompromissario.Text,
                        TxtCod_Logradouro.Text,
                        TxtNumero.Text,
                        TxtBairro.Text,
                        TxtComplemento.Text,
                        CmbCidade.SelectedValue,
                        CmbUf.SelectedValue,
                        TxtCep.Text,
                        CmbCategoria.SelectedValue,
                        CmbEsgoto.Text,
                        CmbSituacao.Text,
                        TxtNumero_Hidrometro.Text,
                        TxtQuadra.Text,
                        TxtLote.Text,
                        CmbCod_Setor.SelectedValue,
                        CmbDebito_Automatico.Text,
                        CmbId_banco.SelectedValue,
                        TxtNumero_Conta.Text,
                        TxtEndereco_Entrega.Text,
                        TxtNumero_Entrega.Text,
                        TxtBairroEntrega.Text,
                        TxtComplementoEntrega.Text,
                        CmbUfEntrega.SelectedValue,
                        CmbCidadeEntrega.SelectedValue,
                        TxtCepEntrega.Text,
                        TxtVencimento_Opc.Text,
                        CmbCodigo_Isencao.SelectedValue,
                        TxtData_Instalacao_Hidrometro.Text,
                        TxtRazao.Text,
                        TxtRota.Text,
                        TxtSequencia.Text,
                        CmbCodigo_Cobranca.SelectedValue,
                        TxtData_Cadastro.Text,
                        TxtSequencia_Entrega.Text,
                        TxtObservacoes.Text,
                        TxtAgencia_Debito.Text,
                        TxtEconomias.Text,
                        TxtCodCompromissario.Text)

                ' A non-empty Wvinculo marks the links as edited. They are replaced wholesale:
                ' deleting first keeps GravarVinculos from adding rows beside the old ones.
                If Wvinculo <> "" Then
                    objCadLig_Agua.DeletaRegistroVinculos(TxtCadastro.Text)
                    objCadLig_Agua.GravarVinculos(TxtCadastro.Text)
                End If
                ' Only entries typed "E" trigger a per-code delete here. GravarBeneficios then
                ' runs once for the whole list.
                If Wbeneficio <> "" Then
                    For Each Item As Object In Tbeneficios
                        Dim Tipo As String = ""
                        Dim Codigo As Integer = 0
                        ' Each Tbeneficios entry is a one-letter type followed by the code, so
                        ' "E12" gives Tipo "E" and Codigo 12. If the remainder is not numeric, the
                        ' implicit Integer conversion throws into the outer Catch after the main
                        ' record was already written.
                        Tipo = Mid(Item, 1, 1)
                        Codigo = Mid(Item, 2, Len(Item) - 1)
                        If Tipo = "E" Then
                            objCadLig_Agua.DeletaRegistroBeneficios(TxtCadastro.Text, Codigo)
                        End If
                    Next
                    objCadLig_Agua.GravarBeneficios(TxtCadastro.Text)
                End If
                ' Clearing the flags keeps a later save on this form from repeating the link and
                ' benefit rewrites.
                Wvinculo = ""
                Wbeneficio = ""

                ' WIContribAnterior is filled by BtAlterar_Click, so this block only matters after
                ' an edit that started with a positive contributor code.
                If CadSis.WIContribAnterior > 0 Then
                    CadSis.WIContribAtual = TxtContribuinte.Text
                    ' Any setting other than "Não" transfers debts without asking. "Não" asks the
                    ' user first through the flyout below.
                    If CadSis.WkCadligHerdarDebito <> "Não" Then
                        If CadSis.WIContribAnterior <> CadSis.WIContribAtual Then
                            resposta = CadSis.AtualizaContribuinteFinanceiro(1, TxtCadastro.Text, CadSis.WIContribAnterior, CadSis.WIContribAtual)
                            ' Only the exact string "Erro" counts as failure. The record, links
                            ' and benefits are already saved and are not undone.
                            If resposta = "Erro" Then
                                MsgBox("Erro na transferência de Débitos, Favor entrar em contato com o suporte técnico informando erro: 1445")
                            End If
                        End If
                    Else
                        If CadSis.WIContribAnterior <> CadSis.WIContribAtual Then
                            Dim FlyoutAction1 As New DevExpress.XtraBars.Docking2010.Views.WindowsUI.FlyoutAction
                            FlyoutAction1.Caption = "Transferência de Contribuinte!"
                            FlyoutAction1.Description = "Deseja transferir os valores lançados anteriormente para o novo contribuinte?"
                            FlyoutAction1.Commands.Add(New DevExpress.XtraBars.Docking2010.Views.WindowsUI.FlyoutCommand() With {.Text = "Sim", .Result = DialogResult.Yes})
                            FlyoutAction1.Commands.Add(New DevExpress.XtraBars.Docking2010.Views.WindowsUI.FlyoutCommand() With {.Text = "Não", .Result = DialogResult.No})
                            Dim props As New DevExpress.XtraBars.Docking2010.Views.WindowsUI.FlyoutProperties()
                            props.ButtonSize = New Size(100, 40)
                            props.Style = DevExpress.XtraBars.Docking2010.Views.WindowsUI.FlyoutStyle.MessageBox
                            ' The flyout is modal over MdiPrincipal, and canCloseFunc keeps it
                            ' open until a command returns Yes or No. Anything else, including No,
                            ' skips the transfer.
                            If DevExpress.XtraBars.Docking2010.Customization.FlyoutDialog.Show(MdiPrincipal, FlyoutAction1, props, AddressOf canCloseFunc) = System.Windows.Forms.DialogResult.Yes Then
                                Application.DoEvents()
                                If CadSis.WIContribAnterior <> CadSis.WIContribAtual Then
                                    resposta = CadSis.AtualizaContribuinteFinanceiro(1, TxtCadastro.Text, CadSis.WIContribAnterior, CadSis.WIContribAtual)
                                    If resposta = "Erro" Then
                                        MsgBox("Erro na transferência de Débitos, Favor entrar em contato com o suporte técnico informando erro: 1445")
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The transfer log is written whenever WIContribAnterior is positive. That
                    ' happens even if the contributor did not change or the user declined to move
                    ' the debts.
                    objGeral.GravarTransFerencia(1, CadSis.WkExercicio, TxtCadastro.Text, CadSis.WIContribAnterior, CadSis.WIContribAtual)
                End If
                ' Returns the toolbar and frame to their idle state, ending the new/alter mode.
                CadSis.BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            ' This covers every step above. Writes that finished before the exception stay in
            ' place.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' DialogResult.None means no command was chosen yet, so the flyout refuses to close. Yes or No
    ''' lets it close.
    ''' </summary>
    Private Function canCloseFunc(ByVal parameter As DialogResult) As Boolean
        Return parameter <> DialogResult.None
    End Function

    ''' <summary>
    ''' Must run before a save of an existing record, because Status, WIContribAnterior and
    ''' Tbeneficios set here drive BtSalvar_Click.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCadastro.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        ' The Text is converted implicitly to the numeric property. Save later compares it with
        ' the new contributor to decide on debt transfer.
        CadSis.WIContribAnterior = TxtContribuinte.Text
        TxtCadastro.Enabled = False
        Tbeneficios.Clear()
        ' Records the current state of the row before any edit. Exclusion makes the same call
        ' before deleting.
        objCadLig_Agua.GravarTabelaAlteracao(TxtCadastro.Text)
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Toggles the search panel. While the grid loads, a splash form is shown, and DoEvents lets it
    ''' paint before the blocking AlimentaGrid call.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Application.DoEvents()

            ' The panel is placed at fixed client coordinates (2, 26) each time it opens.
            PainelConsulta.Top = 26
            PainelConsulta.Left = 2
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            objCadLig_Agua.AlimentaGrid(GridConsulta, GridView1)

            Application.DoEvents()
            SplashScreenManager.CloseForm()
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Declining leaves all fields and the current mode untouched. Confirming clears Status so the
    ''' next save is not treated as new or alter.
    ''' </summary>
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        If MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar") = MsgBoxResult.Yes Then
            Status = ""
            objCadLig_Agua.limpar("")
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCadastro.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' A positive result blocks the exclusion. Zero proceeds to log, delete the record
                ' and its links, and clear the form.
                If CadSis.Global_Verifica_Exclusao(1, TxtCadastro.Text) > 0 Then
                    MsgBox("Cadastro não pode ser excluido, consta registro no financeiro!")
                    Exit Sub
                Else
                    objCadLig_Agua.GravarTabelaAlteracao(TxtCadastro.Text)
                    objCadLig_Agua.DeletaRegistro(TxtCadastro.Text)
                    objCadLig_Agua.DeletaRegistroVinculos(TxtCadastro.Text)
                    objCadLig_Agua.limpar("")
                End If
            End If
            ' The toolbar is reset even when the user answers No to the confirmation.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCadLig_Agua.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCadLig_Agua.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Next and previous need the current key as the reference point, so they do nothing on an
    ''' empty form. First and last need no reference.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCadastro.Text <> "" Then
            objCadLig_Agua.MoveProximo(TxtCadastro.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCadastro.Text <> "" Then
            objCadLig_Agua.MoveAnterior(TxtCadastro.Text)
        End If
    End Sub

    ''' <summary>
    ''' F1 opens FrmCadastros preloaded with this connection only while BtNovo is enabled and a
    ''' contributor is set. The name field gets code and combo text joined by "-", for example "15"
    ''' and "ABC" give "15-ABC".
    ''' </summary>
    Private Sub FrmCadlig_Agua_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            If BtNovo.Enabled = True And TxtContribuinte.Text <> "" Then
                FrmCadastros.TxtContribuinte.Text = TxtContribuinte.Text
                FrmCadastros.TxtNomeContribuinte.Text = TxtContribuinte.Text & "-" & CmbContribuinte.Text
                FrmCadastros.TxtSistema.Text = "1"
                FrmCadastros.TxtCadastro.Text = TxtCadastro.Text
                FrmCadastros.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every lookup list is filled before limpar or Carregar runs, so those calls find the combos
    ''' already populated when they set selected values.
    ''' </summary>
    Private Sub FrmCadlig_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCadLig_Agua.AlimentaContribuinte()
        objCadLig_Agua.AlimentaLogradouro()
        objCadLig_Agua.AlimentaUF()
        objCadLig_Agua.AlimentaUFentrega()
        objCadLig_Agua.AlimentaSetorAgua()
        objCadLig_Agua.AlimentaIsencao()
        objCadLig_Agua.AlimentaCodigo_Cobranca()
        objCadLig_Agua.AlimentaCategoria(CmbCategoria)
        objCadLig_Agua.AlimentaBanco()
        ' A non-empty TxtConsulta means the caller opened the form for a specific record. Carregar
        ' reads the key the caller left in TxtCadastro, then TxtConsulta is cleared so later loads
        ' start empty.
        If TxtConsulta.Text = "" Then
            objCadLig_Agua.limpar("")
        End If
        CadSis.BotaoInicio(ToolBotoes, Frame)
        If TxtConsulta.Text <> "" Then
            objCadLig_Agua.Carregar(TxtCadastro.Text)
            TxtConsulta.Text = ""
        End If
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
            LblCompromissario.Text = "Proprietário"
        End If
    End Sub


    ''' <summary>
    ''' SoNumeros returns 0 for a rejected key, and setting Handled stops that character from
    ''' reaching the box. The same filter guards the other code fields below.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Syncs the combo from a typed code on leaving the box. CInt is safe here only because the key
    ''' filter limits what can be typed.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
        End If
    End Sub

    ''' <summary>
    ''' FrmContribuinte.salvo signals that a contributor was saved elsewhere. The list is reloaded
    ''' so that contributor appears, and the flag is cleared on the next selection change.
    ''' </summary>
    Private Sub CmbContribuinte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.GotFocus
        If FrmContribuinte.salvo = True Then
            objCadLig_Agua.AlimentaContribuinte()
        End If
    End Sub

    ''' <summary>
    ''' Errors are swallowed, for example while the list is being bound and SelectedValue is not yet
    ''' a usable value.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            FrmContribuinte.salvo = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCod_Logradouro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Selects the street in the combo and then looks up its district from the typed code.
    ''' </summary>
    Private Sub TxtCod_Logradouro_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCod_Logradouro.LostFocus
        If TxtCod_Logradouro.Text <> "" Then
            CmbLogradouro.SelectedValue = CInt(TxtCod_Logradouro.Text)
            If TxtCod_Logradouro.Text <> "" Then
                objCadLig_Agua.BuscaLogradouroBairro(TxtCod_Logradouro.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changing the state reloads its city list. Binding-time errors are ignored as in the combo
    ''' handlers above.
    ''' </summary>
    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            objCadLig_Agua.AlimentaCidade(CmbUf.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the service address, but for the delivery address's state and city pair.
    ''' </summary>
    Private Sub CmbUfEntrega_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbUfEntrega.SelectedIndexChanged
        Try
            objCadLig_Agua.AlimentaCidadeEntrega(CmbUfEntrega.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Delete clears the selection to index -1, which is how the user empties an optional combo.
    ''' The same pattern repeats for the combos below.
    ''' </summary>
    Private Sub CmbEsgoto_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEsgoto.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbEsgoto.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub CmbCategoria_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCategoria.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCategoria.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCategoria_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbCategoria.SelectedIndexChanged

    End Sub

    Private Sub CmbSituacao_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSituacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSituacao.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbSituacao_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbSituacao.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Clearing the exemption lets Gravar receive no exemption code.
    ''' </summary>
    Private Sub CmbCodigo_Isencao_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Isencao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Isencao.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCodigo_Isencao_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbCodigo_Isencao.SelectedIndexChanged

    End Sub

    Private Sub CmbCod_Setor_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCod_Setor.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCod_Setor.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCod_Setor_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbCod_Setor.SelectedIndexChanged

    End Sub

    Private Sub CmbCodigo_Cobranca_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Cobranca.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Cobranca.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCodigo_Cobranca_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbCodigo_Cobranca.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Clearing the bank makes the automatic-debit check in BtSalvar_Click fail if debit is "Sim".
    ''' </summary>
    Private Sub CmbId_banco_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbId_banco.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbId_banco.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbId_banco_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbId_banco.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Builds a dd/mm/yyyy mask by appending "/" after the 2nd and 5th character, unless the key is
    ''' backspace (8) or rejected (0). For example "01" plus "0" gives "01/0", and "01/02" plus "2"
    ''' gives "01/02/2".
    ''' </summary>
    Private Sub TxtData_Instalacao_Hidrometro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtData_Instalacao_Hidrometro.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True

        If (Len(TxtData_Instalacao_Hidrometro.Text) = 2 Or Len(TxtData_Instalacao_Hidrometro.Text) = 5) And ascii <> 8 And ascii <> 0 Then
            TxtData_Instalacao_Hidrometro.Text = TxtData_Instalacao_Hidrometro.Text & "/"
            ' The accepted key is not marked Handled, so it is still inserted after the added "/".
            ' Moving the caret to the end makes it land after the slash.
            TxtData_Instalacao_Hidrometro.SelectionStart = Len(TxtData_Instalacao_Hidrometro.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' A non-empty value must parse as a date under IsDate's current-culture rules. Otherwise it is
    ''' cleared and focus is forced back.
    ''' </summary>
    Private Sub TxtData_Instalacao_Hidrometro_LostFocus(sender As Object, e As System.EventArgs) Handles TxtData_Instalacao_Hidrometro.LostFocus
        If TxtData_Instalacao_Hidrometro.Text <> "" Then
            If IsDate(TxtData_Instalacao_Hidrometro.Text) = False Then
                MsgBox("Data Inválida!")
                TxtData_Instalacao_Hidrometro.Text = ""
                TxtData_Instalacao_Hidrometro.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emptying the code box also drops the combo selection, so the two never disagree about a
    ''' blank contributor.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the street code and its combo.
    ''' </summary>
    Private Sub TxtCod_Logradouro_TextChanged(sender As Object, e As System.EventArgs) Handles TxtCod_Logradouro.TextChanged
        If TxtCod_Logradouro.Text = "" Then
            CmbLogradouro.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Same SoNumeros key filter, used on the route, sequence and optional due-day fields that
    ''' follow.
    ''' </summary>
    Private Sub TxtRazao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRazao.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtRota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtSequencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSequencia.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtSequencia_Entrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSequencia_Entrega.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtVencimento_Opc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencimento_Opc.KeyPress
        Dim ascii As Int16 = Asc(e.KeyChar)

        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

End Class
