Imports System.Windows.Forms
Imports DevExpress.XtraBars.Docking2010.Customization
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraBars.Docking2010.Views.WindowsUI
Imports DevExpress.XtraSplashScreen

Partial Public Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the fields one at a time and stops at the first failure, showing a message and
    ''' focusing that field. It then writes the connection through objCadLig_Agua and rewrites links
    ''' and benefits if they were changed. Last, it handles moving charges when the contributor
    ''' changed during an edit. Any exception from a conversion or a call is caught at the end and
    ''' shown as a save error.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Holds the result of the charge transfer below; only the value "Erro" is acted
            ' on.
            Dim Ajuste As String = ""
            If TxtCadastro.Text = "" Then
                MsgBox("Cadastro Obrigatório!")
                TxtCadastro.Focus()
                Exit Sub
            End If
            ' The wording follows the same WkAguaContrib_Usuario setting that relabels the fields
            ' on load, so the message names the field as the user sees it.
            If TxtContribuinte.Text = "" Then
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
            ' Setor is checked by its bound value rather than its text, because that value is
            ' converted with CInt and passed to Gravar as the sector code.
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
            ' Automatic debit needs all three bank fields. With any other choice they may stay
            ' empty and are still passed to Gravar as they are.
            If CmbDebito_Automatico.Text = "Sim" Then
                If CmbId_banco.Text = "" Or TxtAgencia_Debito.Text = "" Or TxtNumero_Conta.Text = "" Then
                    MsgBox("Para Opção Débito Automatico (SIM), Banco/Agencia/Conta Obrigatório!")
                    Exit Sub
                End If
            End If
            ' When WkVinculo_Agua is "Sim", a connection with no rows in GridItens only gets a
            ' warning, and the user may still save.
            If CadSis.WkVinculo_Agua = "Sim" Then
                If GridItens.Rows.Count = 0 Then
                    If MsgBox("Ligação não consta vinculo com cadastro Imobiliario! Deseja Continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If
            ' In user/owner mode the owner code is required as well as the contributor.
            If CadSis.WkAguaContrib_Usuario = "Sim" Then
                If TxtCodCompromissario.Text = "" Then
                    MsgBox("Codigo do Proprietário Inválido!")
                    Exit Sub
                End If
            End If
            With objCadLig_Agua
                ' The key is checked only for new records (Status "N"). On edit, BtAlterar
                ' disables TxtCadastro, so the key cannot change.
                If Status = "N" Then 'Verifica se o registros esta duplicado
                    If .VerificaChave(CInt(TxtCadastro.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' Gravar takes every field in this fixed order. CInt and CDate throw on text they
                ' cannot convert, and the Catch below turns that into a save error.
                .Gravar(CInt(TxtCadastro.Text), TxtContribuinte.Text, TxtCompromissario.Text, _
                CInt(TxtCod_Logradouro.Text), TxtNumero.Text, TxtBairro.Text, TxtComplemento.Text, _
                CmbCidade.SelectedValue, CmbUf.SelectedValue, TxtCep.Text, CmbCategoria.SelectedValue, _
                            CmbEsgoto.Text, CmbSituacao.Text, TxtNumero_Hidrometro.Text, _
                TxtQuadra.Text, TxtLote.Text, CInt(CmbCod_Setor.SelectedValue), CmbDebito_Automatico.Text, CmbId_banco.SelectedValue, _
                TxtNumero_Conta.Text, _
                TxtEndereco_Entrega.Text, TxtNumero_Entrega.Text, TxtBairroEntrega.Text, TxtComplementoEntrega.Text, _
                CmbUfEntrega.SelectedValue, CmbCidadeEntrega.SelectedValue, TxtCepEntrega.Text, TxtVencimento_Opc.Text, CmbCodigo_Isencao.SelectedValue, _
                            TxtData_Instalacao_Hidrometro.Text, TxtRazao.Text, TxtRota.Text, TxtSequencia.Text, CmbCodigo_Cobranca.SelectedValue, CDate(TxtData_Cadastro.Text), _
                TxtSequencia_Entrega.Text, TxtObservacoes.Text, TxtAgencia_Debito.Text, TxtEconomias.Text, TxtCodCompromissario.Text)
                ' A non-empty Wvinculo marks changed links. They are replaced as a whole: all
                ' links for this key are deleted, then GravarVinculos writes the current set.
                If Wvinculo <> "" Then
                    objCadLig_Agua.DeletaRegistroVinculos(TxtCadastro.Text)
                    objCadLig_Agua.GravarVinculos(TxtCadastro.Text)
                End If
                If Wbeneficio <> "" Then
                    ' Each Tbeneficios entry is a one-letter state followed by the benefit number,
                    ' so "E12" gives Situacao "E" and NumBen 12. Only "E" entries are deleted, one
                    ' at a time, before GravarBeneficios is called for the whole key.
                    For Each ITM In Tbeneficios
                        Dim Situacao As String = ""
                        Dim NumBen As Integer = 0
                        Situacao = Mid(ITM, 1, 1)
                        NumBen = Mid(ITM, 2, Len(ITM) - 1)
                        If Situacao = "E" Then
                            objCadLig_Agua.DeletaRegistroBeneficios(TxtCadastro.Text, NumBen)
                        End If
                    Next
                    objCadLig_Agua.GravarBeneficios(TxtCadastro.Text)
                End If
            End With
            ' Both markers are cleared only when the save gets this far, so an exception earlier
            ' leaves them set for the next attempt.
            Wvinculo = ""
            Wbeneficio = ""
            ' WIContribAnterior holds the contributor captured by BtAlterar. When it is above
            ' zero, the saved contributor becomes WIContribAtual and the two are compared.
            If CadSis.WIContribAnterior > 0 Then
                CadSis.WIContribAtual = CInt(TxtContribuinte.Text)
                ' Unless WkCadligHerdarDebito is "Não", charges move without asking. An unchanged
                ' contributor leads to no transfer call.
                If CadSis.WkCadligHerdarDebito <> "Não" Then 'Direta
                    If CadSis.WIContribAnterior = CadSis.WIContribAtual Then
                    Else
                        ' The first argument 1 is the same value this form passes to
                        ' Global_Verifica_Exclusao, GravarTransFerencia and
                        ' FrmCadastros.TxtSistema.
                        Ajuste = CadSis.AtualizaContribuinteFinanceiro(1, CDbl(TxtCadastro.Text), CadSis.WIContribAnterior, CadSis.WIContribAtual)
                        If Ajuste = "Erro" Then
                            MsgBox("Erro na transferência de Débitos, Favor entrar em contato com o suporte técnico informando erro: 1445")
                        End If
                    End If
                Else 'Confirma
                    ' In this branch the user is asked through a DevExpress flyout shown over
                    ' MdiPrincipal, and charges move only on Yes.
                    If CadSis.WIContribAnterior = CadSis.WIContribAtual Then
                    Else
                        Dim flyoutAction As New FlyoutAction()
                        flyoutAction.Caption = "Transferência de Contribuinte!"
                        flyoutAction.Description = "Deseja transferir os valores lançados anteriormente para o novo contribuinte?"
                        ' canClose keeps the flyout open until one of the two commands below has
                        ' set a result.
                        Dim canClose As Predicate(Of Windows.Forms.DialogResult) = AddressOf canCloseFunc
                        flyoutAction.Commands.Add(New FlyoutCommand() With {.Text = "Sim", .Result = System.Windows.Forms.DialogResult.Yes})
                        flyoutAction.Commands.Add(New FlyoutCommand() With {.Text = "Não", .Result = System.Windows.Forms.DialogResult.No})
                        Dim flyoutDlgFa As New FlyoutProperties()
                        flyoutDlgFa.ButtonSize = New Size(100, 40)
                        flyoutDlgFa.Style = FlyoutStyle.Popup
                        ' Show blocks until Sim or Não is chosen. Yes leads to the same transfer
                        ' call as the direct branch.
                        If FlyoutDialog.Show(MdiPrincipal, flyoutAction, flyoutDlgFa, canClose) = Windows.Forms.DialogResult.Yes Then
                            ' Lets the form repaint after the flyout closes and before the
                            ' transfer runs.
                            Application.DoEvents()
                            If CadSis.WIContribAnterior = CadSis.WIContribAtual Then
                            Else
                                Ajuste = CadSis.AtualizaContribuinteFinanceiro(1, CDbl(TxtCadastro.Text), CadSis.WIContribAnterior, CadSis.WIContribAtual)
                                If Ajuste = "Erro" Then
                                    MsgBox("Erro na transferência de Débitos, Favor entrar em contato com o suporte técnico informando erro: 1445")
                                End If
                            End If
                        End If
                    End If
                End If
                ' The transfer record is written whenever WIContribAnterior is above zero, with
                ' the current WkExercicio. This happens even when both contributors match or the
                ' user answered Não.
                objGeral.GravarTransFerencia(1, CadSis.WkExercicio, CDbl(TxtCadastro.Text), CadSis.WIContribAnterior, CadSis.WIContribAtual)
            End If

            ' This same call ends save, cancel, delete and the search toggle, resetting ToolBotoes
            ' and Frame.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Catch ex As Exception
            MsgBox("Erro na Gravação!" + vbNewLine + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Predicate for FlyoutDialog: returning False for None keeps the dialog open, so it closes
    ''' only once Sim or Não has set a result.
    ''' </summary>
    Private Function canCloseFunc(ByVal parameter As Windows.Forms.DialogResult) As Boolean
        Return parameter <> Windows.Forms.DialogResult.None
    End Function
    ''' <summary>
    ''' Puts the form in edit mode. Status "A" makes the save skip the duplicate check, and the
    ''' contributor shown now becomes WIContribAnterior for the transfer logic in the save.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCadastro.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.WIContribAnterior = TxtContribuinte.Text
        TxtCadastro.Enabled = False
        ' Starts an empty benefit change list, so the save applies only removals made during this
        ' edit.
        Tbeneficios.Clear()
        ' Called with the key before any field is edited, just as the delete calls it before
        ' removing the row.
        objCadLig_Agua.GravarTabelaAlteracao(CDbl(TxtCadastro.Text))
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Toggles the search panel. Opening it shows the FrmCarregando splash while AlimentaGrid fills
    ''' GridConsulta; closing it just hides the panel and resets the toolbar.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' DoEvents lets the splash paint before the grid load holds the UI thread.
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Application.DoEvents()
            ' The panel is placed 26 from the top and 2 from the left each time it opens.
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
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BtCancela.Click

        ' Fields are cleared only after confirmation. Answering No leaves Status and all entered
        ' data as they are.
        If MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar") = MsgBoxResult.Yes Then
            Status = ""
            objCadLig_Agua.limpar("")
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Deletion needs a loaded key and a confirmation. It is refused when Global_Verifica_Exclusao
    ''' returns more than zero for this key.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If Not TxtCadastro.Text = "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If CadSis.Global_Verifica_Exclusao(1, CDbl(TxtCadastro.Text)) > 0 Then
                    MsgBox("Cadastro não pode ser excluido, consta registro no financeiro!")
                    ' Exiting here skips BotaoInicio, so the toolbar stays as it was.
                    Exit Sub
                End If
                ' GravarTabelaAlteracao gets the key while the row still exists. After that, the
                ' record and its links are removed and the screen is cleared.
                objCadLig_Agua.GravarTabelaAlteracao(CDbl(TxtCadastro.Text))
                objCadLig_Agua.DeletaRegistro(CDbl(TxtCadastro.Text))
                objCadLig_Agua.DeletaRegistroVinculos(CDbl(TxtCadastro.Text))
                objCadLig_Agua.limpar("")
            End If
            ' Runs even when the user answered No to the confirmation.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    ''' <summary>
    ''' First and last need no current key. Next and previous start from the key in TxtCadastro and
    ''' do nothing when it is empty.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCadLig_Agua.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCadLig_Agua.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Not TxtCadastro.Text = "" Then
            With objCadLig_Agua
                .MoveProximo(CInt(TxtCadastro.Text))
            End With
        End If
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If Not TxtCadastro.Text = "" Then
            With objCadLig_Agua
                .MoveAnterior(CInt(TxtCadastro.Text))
            End With
        End If
    End Sub

    ''' <summary>
    ''' On F1, only while BtNovo is enabled and a contributor is entered, this opens FrmCadastros
    ''' modally. It passes the contributor, the key and system "1". TxtNomeContribuinte gets the
    ''' code and combo text joined by "-", so code 15 gives "15-" followed by the name.
    ''' </summary>
    Private Sub FrmCadlig_Agua_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            If BtNovo.Enabled = True And TxtContribuinte.Text <> "" Then
                FrmCadastros.TxtContribuinte.Text = TxtContribuinte.Text
                FrmCadastros.TxtNomeContribuinte.Text = TxtContribuinte.Text + "-" + CmbContribuinte.Text
                FrmCadastros.TxtSistema.Text = "1"
                FrmCadastros.TxtCadastro.Text = TxtCadastro.Text
                FrmCadastros.ShowDialog()
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every lookup list is filled before the fields are cleared or a record is loaded, so values
    ''' set into the combos find their items.
    ''' </summary>
    Private Sub FrmCadlig_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        objCadLig_Agua.AlimentaContribuinte()
        objCadLig_Agua.AlimentaLogradouro()
        objCadLig_Agua.AlimentaUF()
        objCadLig_Agua.AlimentaUFentrega()
        objCadLig_Agua.AlimentaSetorAgua()
        objCadLig_Agua.AlimentaIsencao()
        objCadLig_Agua.AlimentaCodigo_Cobranca()
        objCadLig_Agua.AlimentaCategoria(CmbCategoria)
        objCadLig_Agua.AlimentaBanco()

        ' A non-empty TxtConsulta means the form was opened for a given record. The fields are
        ' then not cleared, and Carregar loads the key already placed in TxtCadastro.
        If TxtConsulta.Text = "" Then
            objCadLig_Agua.limpar("")
        End If
        CadSis.BotaoInicio(ToolBotoes, Frame)
        If Not TxtConsulta.Text = "" Then
            objCadLig_Agua.Carregar(CInt(TxtCadastro.Text))
            ' Reset so the marker does not carry over to a later load.
            TxtConsulta.Text = ""
        End If
        ' Relabels both fields to match the wording of the save's validation messages in
        ' user/owner mode.
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
            LblCompromissario.Text = "Proprietário"
        End If

    End Sub
    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects, and marking the event handled drops that
    ''' character. The same filter guards the other code fields below.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box with a typed code selects the matching contributor in the combo. The combo's
    ''' SelectedIndexChanged then writes its value back into this box.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
        End If
    End Sub

    ''' <summary>
    ''' FrmContribuinte.salvo marks a contributor saved elsewhere. The list is reloaded on focus so
    ''' it includes that contributor, and the flag is cleared on the next selection change.
    ''' </summary>
    Private Sub CmbContribuinte_GotFocus(sender As Object, e As EventArgs) Handles CmbContribuinte.GotFocus
        If FrmContribuinte.salvo = True Then
            objCadLig_Agua.AlimentaContribuinte()
        End If
    End Sub
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Any exception from the copy is ignored, so a selection change never shows an error.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            FrmContribuinte.salvo = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            ' Same combo-to-code copy for the street, with errors ignored.
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtCod_Logradouro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Besides selecting the street in the combo, this passes the typed code to
    ''' BuscaLogradouroBairro.
    ''' </summary>
    Private Sub TxtCod_Logradouro_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.LostFocus
        If TxtCod_Logradouro.Text <> "" Then
            CmbLogradouro.SelectedValue = TxtCod_Logradouro.Text
            If TxtCod_Logradouro.Text <> "" Then
                objCadLig_Agua.BuscaLogradouroBairro(TxtCod_Logradouro.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each state change reloads the city list for that state. The delivery address has its own
    ''' pair of lists, handled in the next handler.
    ''' </summary>
    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            objCadLig_Agua.AlimentaCidade(CmbUf.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbUfEntrega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUfEntrega.SelectedIndexChanged
        Try
            objCadLig_Agua.AlimentaCidadeEntrega(CmbUfEntrega.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Delete clears the selection. For Esgoto, Categoria, Situacao and Setor this leaves the field
    ''' blank, which the save then rejects.
    ''' </summary>
    Private Sub CmbEsgoto_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbEsgoto.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbEsgoto.SelectedIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' The key accepts digits only, which the CInt conversions in save and navigation rely on.
    ''' </summary>
    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub CmbCategoria_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCategoria.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCategoria.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCategoria.SelectedIndexChanged

    End Sub

    Private Sub CmbSituacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSituacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSituacao.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbSituacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSituacao.SelectedIndexChanged

    End Sub
    Private Sub CmbCodigo_Isencao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_Isencao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Isencao.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCodigo_Isencao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodigo_Isencao.SelectedIndexChanged

    End Sub
    Private Sub CmbCod_Setor_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCod_Setor.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCod_Setor.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCod_Setor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCod_Setor.SelectedIndexChanged

    End Sub

    Private Sub CmbCodigo_Cobranca_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_Cobranca.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Cobranca.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCodigo_Cobranca_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodigo_Cobranca.SelectedIndexChanged

    End Sub

    Private Sub CmbId_banco_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbId_banco.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbId_banco.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbId_banco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbId_banco.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Digits only, plus a mask: at lengths 2 and 5 a slash is appended and the caret moved to the
    ''' end before the typed digit lands. Typing 01012020 gives 01/01/2020.
    ''' </summary>
    Private Sub TxtData_Instalacao_Hidrometro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtData_Instalacao_Hidrometro.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
        ' Key 8 is backspace, so deleting back to length 2 or 5 does not add the slash again.
        If ((Len(TxtData_Instalacao_Hidrometro.Text) = 2 Or Len(TxtData_Instalacao_Hidrometro.Text) = 5) And Key <> 8) Then
            TxtData_Instalacao_Hidrometro.Text = TxtData_Instalacao_Hidrometro.Text + "/"
            TxtData_Instalacao_Hidrometro.SelectionStart = Len(TxtData_Instalacao_Hidrometro.Text) + 1
        End If
    End Sub
    ''' <summary>
    ''' When the text is not empty and IsDate rejects it, the text is cleared and focus returns.
    ''' IsDate reads dates by the machine's culture.
    ''' </summary>
    Private Sub TxtData_Instalacao_Hidrometro_LostFocus(sender As Object, e As EventArgs) Handles TxtData_Instalacao_Hidrometro.LostFocus
        If TxtData_Instalacao_Hidrometro.Text <> "" Then
            If Not IsDate(TxtData_Instalacao_Hidrometro.Text) Then
                MsgBox("Data Inválida!")
                TxtData_Instalacao_Hidrometro.Text = ""
                TxtData_Instalacao_Hidrometro.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the code sets the combo's value to -1 instead of leaving the last selection.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Same reset for the street combo when its code is cleared.
    ''' </summary>
    Private Sub TxtCod_Logradouro_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.TextChanged
        If TxtCod_Logradouro.Text = "" Then
            CmbLogradouro.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' TxtRazao, TxtRota and the two sequence fields accept digits only, through the same SoNumeros
    ''' filter.
    ''' </summary>
    Private Sub TxtRazao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRazao.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSequencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSequencia.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSequencia_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSequencia_Entrega.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TxtVencimento_Opc accepts digits only and, unlike the installation date, gets no slash mask.
    ''' </summary>
    Private Sub TxtVencimento_Opc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento_Opc.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
