''' <summary>
''' Maintains taxpayer records and their four web module permissions (ITBI, Escrituração,
''' Escrituração Financeira, Nota Fiscal), handing data access to objContribuinte and WebConfig.
''' Status holds the edit mode: BtNovo sets "N", BtAlterar sets "A", BtCancela clears it, and
''' BtSalvar branches on it to insert or update both the taxpayer and its permission row. The check
''' boxes in gpPermissao drive paired check and error icons through the Permissao and Negacao
''' helpers. BuscarPermissoes reloads boxes and icons from storage after navigation, a pick from the
''' search grid, or a save. Toolbar state is switched by calling BotaoInicio, BotaoNovoAlterar or
''' BotaoPesquisa on ToolBotoes with both Frame and Frame1, and ProcessCmdKey maps Ctrl shortcuts
''' onto the same buttons.
''' </summary>
Public Class FrmContribuinte

    Protected objContribuinte As New dbContribuinte
    Protected objUtils As New Utils
    Protected WebConfig As New dbWebConfigs
    ''' <summary>
    ''' Edit mode read by BtSalvar: "N" means insert a new taxpayer, "A" means update the loaded
    ''' one, and "" means neither branch of the save runs.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' Set to True only when BtSalvar reaches the end of its Try block without an early exit, so
    ''' code that opened this form can tell whether a save completed.
    ''' </summary>
    Public salvo As Boolean = False

    Private Sub FrmContribuinte_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Clears the record and fills the state and street lists before any toolbar state is
        ' applied; permissions stay locked until Novo or Alterar unlocks gpPermissao.
        objContribuinte.limpar()
        objContribuinte.AlimentaUF()
        objContribuinte.AlimentaLogradouro()
        BotaoInicio(ToolBotoes, Frame)
        BotaoInicio(ToolBotoes, Frame1)
        gpPermissao.Enabled = False
    End Sub

    Private Sub BuscarPermissoes()
        Dim webUser As New DataTable
        Dim DataRowUser As DataRow

        ' Permissions are looked up by the code in TxtCodigo, so this must run after the record's
        ' fields have been loaded or moved.
        webUser = WebConfig.BuscarPermissoes(TxtCodigo.Text)

        ' Only the first row is used. Each column is converted to Boolean when passed to
        ' AlimentarPermissoes, which then sets both the check box and its icon pair.
        If (webUser.Rows.Count > 0) Then
            DataRowUser = webUser.Rows(0)
            AlimentarPermissoes(DataRowUser.Item("ITBI"), DataRowUser.Item("Escrituracao"), DataRowUser.Item("EscrituracaoFinanceira"), DataRowUser.Item("NotaFiscal"))
            Return
        Else
            ' No permission row means every module is shown as denied; each Negacao helper also
            ' unchecks its box, so no stale value from the previous record survives.
            NegacaoITBI()
            NegacaoEscrituracao()
            NegacaoEscrituracaoFinanceira()
            NegacaoNota()
            Return
        End If

    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click

        ' The per-form permission check runs only when WkControlaFormulario is "S"; a result of 0
        ' from VerificaFormularioAcao blocks the action.
        If WkControlaFormulario = "S" Then
            If VerificaFormularioAcao(WkCodUsuario, Me.Name, "incluir") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If
        Status = "N"
        objContribuinte.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        BotaoNovoAlterar(ToolBotoes, Frame1)
        ' A proposed code is filled in, but TxtCodigo stays editable; BtSalvar later rejects it
        ' through VerificaChave if it is already taken.
        TxtCodigo.Text = objContribuinte.codigoautomatico()
        TxtCodigo.Focus()
        gpPermissao.Enabled = True
        ' Runs after the toolbar switch so the permission boxes and icons start unchecked and
        ' denied for the new record.
        LimparCampos()

    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try

            Dim resultADmin As Boolean
            Dim escr_itbi As Boolean = False
            Dim escr_fiscal As Boolean = False
            Dim escr_fiscal_fin As Boolean = False
            Dim nota_fiscal = False
            Dim userLogado As Integer = WkCodUsuario
            Dim cpfcnpj As String = ""
            Dim tipoPessoa = ""
            Dim _ret As Integer


            ' Validation runs in a fixed order and each failure exits before anything is written:
            ' both documents filled, all-zero CPF, person type chosen, matching document present,
            ' then check digits and duplicates.
            If (TxtCpf.Text <> "" And TxtCnpj.Text <> "") Then
                MsgBox("Campos Inválidos, Digitar apenas CPF ou CNPJ!")
                Exit Sub
            End If


            ' The CNPJ wins when present and the CPF is used otherwise; this value is the key
            ' passed to InserirPermissao and AtualizarPermissao. Example: CPF "" and CNPJ
            ' "11222333000181" gives cpfcnpj = "11222333000181".
            If (TxtCnpj.Text <> "") Then
                cpfcnpj = TxtCnpj.Text
            Else
                cpfcnpj = TxtCpf.Text
            End If

            If (ChkITBI.Checked) Then
                escr_itbi = True
            End If
            If (ChkEscrituracao.Checked) Then
                escr_fiscal = True
            End If

            If (ChkEscrituracaoBancaria.Checked) Then
                escr_fiscal_fin = True
            End If

            If (ChkNotaFiscal.Checked) Then
                nota_fiscal = True
            End If

            ' The all-zero CPF is rejected before ValidaCPF is called and the field is cleared for
            ' retyping.
            If (TxtCpf.Text = "00000000000") Then
                MsgBox("CPF Inválido!", MsgBoxStyle.Critical)
                TxtCpf.Text = ""
                TxtCpf.Focus()
                Exit Sub
            End If

            If ((RaFisica.Checked = False) And (RaJuridica.Checked = False)) Then
                MsgBox("Favor selecionar Pessoa Física ou Pessoa Jurídica!")
                Exit Sub
            End If

            If RaFisica.Checked Then
                If TxtCpf.Text = "" Then
                    MsgBox("Cpf Inválido para Tipo Pessoa Física")
                    Exit Sub
                End If
            End If


            If RaJuridica.Checked Then
                If TxtCnpj.Text = "" Then
                    MsgBox("Cnpj Inválido para Tipo Pessoa Jurídica")
                    Exit Sub
                End If
            End If

            If (TxtCpf.Text <> "" And TxtCnpj.Text <> "") Then
                MsgBox("Erro, consta dados digitado no campo cpf e cnpj!")
                Exit Sub
            End If

            ' tipoPessoa becomes "F" or "J" from the radio buttons and is saved by Gravar; the
            ' checks above already guarantee one of them is selected.
            If RaFisica.Checked Then
                tipoPessoa = "F"
            End If
            If RaJuridica.Checked Then
                tipoPessoa = "J"
            End If

            If TxtCpf.Text <> "" Then
                If Not objUtils.ValidaCPF(TxtCpf.Text) Then
                    MsgBox("CPF Inválido!", MsgBoxStyle.Critical)
                    TxtCpf.Text = ""
                    TxtCpf.Focus()
                    Exit Sub
                End If

                ' For a new record, the duplicate search runs only when WkCodFirma is not "101";
                ' any existing match stops the save.
                If Status = "N" Then
                    If WkCodFirma <> "101" Then
                        If objContribuinte.ContaCPFCNPJ("CPF", TxtCpf.Text) > 0 Then
                            MsgBox("Cpf Duplicado!")
                            Exit Sub
                        End If
                        If objContribuinte.ContaCPFCNPJ("CPF", TxtCpf.Text) > 0 Then
                            If MsgBox("CPF já Cadastrado, Deseja Continuar?", vbYesNo + vbDefaultButton2) = MsgBoxResult.No Then
                                TxtCpf.Text = ""
                                TxtCpf.Focus()
                                Exit Sub
                            Else


                                ' Accepting a duplicate requires confirmation through
                                ' FrmSenhaLogin. Its TxtResultado text is read before Dispose and
                                ' converted to Boolean; text that does not convert raises an
                                ' exception, which the outer Catch reports.
                                Dim fSenhaLogin As New FrmSenhaLogin
                                Dim resultDialogo As DialogResult = fSenhaLogin.ShowDialog()

                                resultADmin = fSenhaLogin.TxtResultado.Text
                                fSenhaLogin.Dispose()

                                If resultADmin = False Then

                                    MsgBox("Senha Inválida!")
                                    TxtCpf.Text = ""
                                    TxtCpf.Focus()
                                    Exit Sub
                                Else


                                End If


                            End If
                        End If
                    End If
                Else


                    ' When editing, ContaCPFCNPJDuplic also receives the current code. A match
                    ' leads to the same Yes/No prompt, defaulting to No, followed by the
                    ' FrmSenhaLogin confirmation.
                    If objContribuinte.ContaCPFCNPJDuplic("CPF", TxtCpf.Text, TxtCodigo.Text) > 0 Then
                        If MsgBox("CPF já Cadastrado, Deseja Continuar?", vbYesNo + vbDefaultButton2) = MsgBoxResult.No Then
                            TxtCpf.Text = ""
                            TxtCpf.Focus()
                            Exit Sub
                        Else


                            Dim fSenhaLogin As New FrmSenhaLogin
                            Dim resultDialogo As DialogResult = fSenhaLogin.ShowDialog()

                            resultADmin = fSenhaLogin.TxtResultado.Text
                            fSenhaLogin.Dispose()

                            If resultADmin = False Then

                                MsgBox("Senha Inválida!")
                                TxtCpf.Text = ""
                                TxtCpf.Focus()
                                Exit Sub
                            Else


                            End If

                        End If
                    End If


                End If

            End If


            ' The CNPJ path mirrors the CPF one: check digits first, then a hard stop on any match
            ' for a new record, or a confirmation plus FrmSenhaLogin when editing.
            If TxtCnpj.Text <> "" Then


                If Not objUtils.ValidaCNPJ(TxtCnpj.Text) Then
                    MsgBox("Cnpj Inválido!", MsgBoxStyle.Critical)
                    TxtCnpj.Text = ""
                    TxtCnpj.Focus()
                    Exit Sub
                End If

                If Status = "N" Then
                    If objContribuinte.ContaCPFCNPJ("CNPJ", TxtCnpj.Text) > 0 Then
                        MsgBox("CNPJ já Cadastrado!")
                        Exit Sub
                    End If
                    If objContribuinte.ContaCPFCNPJ("CNPJ", TxtCnpj.Text) > 0 Then
                        If MsgBox("CNPJ já Cadastrado!, Deeja Continuar?", vbYesNo + vbDefaultButton2) = MsgBoxResult.No Then
                            TxtCnpj.Text = ""
                            TxtCnpj.Focus()
                            Exit Sub
                        Else


                            Dim fSenhaLogin As New FrmSenhaLogin
                            Dim resultDialogo As DialogResult = fSenhaLogin.ShowDialog()

                            resultADmin = fSenhaLogin.TxtResultado.Text
                            fSenhaLogin.Dispose()

                            If resultADmin = False Then

                                MsgBox("Senha Inválida!")
                                TxtCnpj.Text = ""
                                TxtCnpj.Focus()
                                Exit Sub
                            Else


                            End If

                        End If
                    End If
                Else

                    ' Choosing Yes here still needs FrmSenhaLogin to yield True; choosing No, or a
                    ' False result, clears the CNPJ, focuses it and cancels the save.
                    If objContribuinte.ContaCPFCNPJDuplic("CNPJ", TxtCnpj.Text, TxtCodigo.Text) > 0 Then
                        If MsgBox("CNPJ já Cadastrado para outro contribuinte!, Deseja Continuar?", vbYesNo + vbDefaultButton2) = MsgBoxResult.No Then
                            TxtCnpj.Text = ""
                            TxtCnpj.Focus()
                            Exit Sub
                        Else


                            Dim fSenhaLogin As New FrmSenhaLogin
                            Dim resultDialogo As DialogResult = fSenhaLogin.ShowDialog()

                            resultADmin = fSenhaLogin.TxtResultado.Text
                            fSenhaLogin.Dispose()

                            If resultADmin = False Then

                                MsgBox("Senha Inválida!")
                                TxtCnpj.Text = ""
                                TxtCnpj.Focus()
                                Exit Sub
                            Else


                            End If

                        End If
                    End If

                End If
            End If

            ' With both fields empty the save is refused and focus goes to TxtCnpj.
            If TxtCnpj.Text = "" Then
                If TxtCpf.Text = "" And TxtCnpj.Text = "" Then

                    MsgBox("CPF ou Cnpj Obrigatório!", MsgBoxStyle.Critical)
                    TxtCnpj.Focus()
                    Exit Sub

                End If
            End If


            ' Stays True unless the fiscal-dependent modules had to be dropped for lack of a
            ' fiscal registration; it selects which completion message is shown.
            Dim permissaoEscrituracao = True
            With objContribuinte
                If Status = "N" Then
                    ' The proposed code is checked again here, because TxtCodigo can be edited
                    ' after BtNovo filled it.
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Código do Contribuinte ja Cadastrado!", MsgBoxStyle.Critical)
                        Exit Sub
                    Else

                        ' The taxpayer is written before any permission work. If a later
                        ' permission call fails, the taxpayer record is already saved.
                        .Gravar(TxtCodigo.Text, TxtNome.Text, TxtCpf.Text, TxtRg.Text, TxtCnpj.Text, CmbRua.Text, TxtNumero.Text, TxtBairro.Text, TxtComplemento.Text, CmbCidade.SelectedValue, CmbUf.SelectedValue, TxtCep.Text, TxtTel_Residencial.Text, TxtTel_Comercial.Text, TxtCelular.Text, TxtNacionalidade.Text, TxtEmail.Text, TxtDataNascimento.Text, TxtSenhaWEB.Text, tipoPessoa)
                        If (escr_fiscal Or escr_fiscal_fin Or nota_fiscal) Then
                            Dim webConfigData As DataTable

                            ' Escrituração, Escrituração Financeira and Nota Fiscal require a
                            ' fiscal registration row for this code. Without one, all three flags
                            ' are cleared while ITBI is kept, so the permission row is still
                            ' inserted.
                            webConfigData = WebConfig.BuscarCadastroFiscal(TxtCodigo.Text)
                            If (webConfigData.Rows.Count <= 0) Then
                                MsgBox("Para autorizar os módulos de Escrituração, Escrituração Financeira e Nota Fiscal, faça o cadastro fiscal do contribuinte", MsgBoxStyle.Critical)
                                escr_fiscal = False
                                escr_fiscal_fin = False
                                nota_fiscal = False
                                permissaoEscrituracao = False
                            End If
                        End If

                        ' _ret holds the result of the permission write. Only a value of 1 counts
                        ' as success in the message chosen below.
                        _ret = WebConfig.InserirPermissao(escr_itbi, escr_fiscal, escr_fiscal_fin, nota_fiscal, userLogado, cpfcnpj, False)
                    End If
                End If
                If Status = "A" Then

                    .Gravar(TxtCodigo.Text, TxtNome.Text, TxtCpf.Text, TxtRg.Text, TxtCnpj.Text, CmbRua.Text, TxtNumero.Text, TxtBairro.Text, TxtComplemento.Text, CmbCidade.SelectedValue, CmbUf.SelectedValue, TxtCep.Text, TxtTel_Residencial.Text, TxtTel_Comercial.Text, TxtCelular.Text, TxtNacionalidade.Text, TxtEmail.Text, TxtDataNascimento.Text, TxtSenhaWEB.Text, tipoPessoa)


                    Dim webConfigData As DataTable

                    ' When editing, an existing permission row decides between update and insert.
                    webConfigData = WebConfig.BuscarPermissoes(TxtCodigo.Text)

                    If (webConfigData.Rows.Count > 0) Then


                        ' The stored flags also trigger the fiscal check, so a record that already
                        ' held a fiscal module is re-checked even when all three boxes are now
                        ' unchecked.
                        If (escr_fiscal Or escr_fiscal_fin Or nota_fiscal Or (webConfigData.Rows(0).Item("Escrituracao") = True) Or (webConfigData.Rows(0).Item("EscrituracaoFinanceira") = True) Or (webConfigData.Rows(0).Item("NotaFiscal") = True)) Then

                            Dim webConfigCadastrofiscal As DataTable

                            webConfigCadastrofiscal = WebConfig.BuscarCadastroFiscal(TxtCodigo.Text)

                            ' Without a fiscal registration the three fiscal flags are forced to
                            ' False and permissaoEscrituracao drops to False, so the second
                            ' completion message is shown.
                            If (webConfigCadastrofiscal.Rows.Count <= 0) Then
                                MsgBox("Atenção! Para autorizar os módulos de Escrituração, Escrituração Financeira e Nota Fiscal, faça o cadastro fiscal do contribuinte", MsgBoxStyle.Critical)
                                escr_fiscal = False
                                escr_fiscal_fin = False
                                nota_fiscal = False
                                permissaoEscrituracao = False
                            Else

                            End If

                        End If
                        ' The existing row, keyed by cpfcnpj, is updated with the possibly reduced
                        ' flags. ITBI is always written as checked.
                        _ret = WebConfig.AtualizarPermissao(escr_itbi, escr_fiscal, escr_fiscal_fin, nota_fiscal, userLogado, cpfcnpj, False)
                    Else

                        ' No stored permission row, so only the current boxes decide whether the
                        ' fiscal registration must be checked before inserting.
                        If (escr_fiscal Or escr_fiscal_fin Or nota_fiscal) Then
                            Dim webConfigCadastro As DataTable

                            webConfigCadastro = WebConfig.BuscarCadastroFiscal(TxtCodigo.Text)

                            If (webConfigCadastro.Rows.Count <= 0) Then
                                MsgBox("Atenção! Para autorizar os módulos de Escrituração, Escrituração Financeira e Nota Fiscal, faça o cadastro fiscal do contribuinte", MsgBoxStyle.Critical)
                                escr_fiscal = False
                                escr_fiscal_fin = False
                                nota_fiscal = False
                                permissaoEscrituracao = False
                            Else

                            End If
                        End If
                        _ret = WebConfig.InserirPermissao(escr_itbi, escr_fiscal, escr_fiscal_fin, nota_fiscal, userLogado, cpfcnpj, False)
                    End If
                End If
                ' Example: _ret = 1 with permissaoEscrituracao True gives the full-success
                ' message, and _ret = 1 with it False gives the partial message. Any other _ret,
                ' including the initial 0 when neither Status branch ran, gives the last message.
                If permissaoEscrituracao And _ret = 1 Then
                    MsgBox("Contribuinte e permissões gravadas com sucesso", MsgBoxStyle.Information)
                ElseIf permissaoEscrituracao = False And _ret = 1 Then
                    MsgBox("Contribuinte salvo. Permissões que não necessitam de cadastro fiscal salvas.", MsgBoxStyle.Information)
                Else
                    MsgBox("Contriuinte salvo. Erro ao tentar gravar as permissões.", MsgBoxStyle.Information)
                End If
                TxtCodigo.Focus()

                ' Permissions are reloaded from storage, so the boxes show what was actually
                ' written, including fiscal modules dropped above.
                BuscarPermissoes()

                BotaoInicio(ToolBotoes, Frame)
                BotaoInicio(ToolBotoes, Frame1)
                gpPermissao.Enabled = False
            End With

            salvo = True
        Catch ex As Exception
            ' Any exception in the save path, including a failed Boolean conversion of the login
            ' result, ends here with its message. salvo is not set in that case.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If WkControlaFormulario = "S" Then
            If VerificaFormularioAcao(WkCodUsuario, Me.Name, "alterar") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            ' Switching to "A" locks TxtCodigo, so the key used by Gravar and the permission
            ' lookups cannot change during the edit.
            Status = "A"
            TxtCodigo.Enabled = False

            BotaoNovoAlterar(ToolBotoes, Frame)
            BotaoNovoAlterar(ToolBotoes, Frame1)
            gpPermissao.Enabled = True
            ' Boxes are cleared and then refilled from storage, so only the stored permissions of
            ' this record are shown when editing starts.
            LimparCampos()
            BuscarPermissoes()

        End If
    End Sub

    Public Sub Carregar()
        Try

            ' The focused grid row's "codigo" cell is converted with Val, so non-numeric text
            ' becomes 0. Any exception while reading the cell or loading shows only the generic
            ' message.
            objContribuinte.Carregar(Val(GridView1.GetFocusedRowCellValue("codigo").ToString))

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If WkControlaFormulario = "S" Then
            If VerificaFormularioAcao(WkCodUsuario, Me.Name, "excluir") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' Linked registrations are checked in the order 1, 2, 3, 5. The first one found
                ' cancels the delete with its own message, so nothing is removed while any link
                ' exists.
                If objContribuinte.VerificaContribuinteCadastro(1, TxtCodigo.Text) > 0 Then
                    MsgBox("Operação Cancelada, contribuinte vinculado no cadastro de ligação!")
                    Exit Sub
                End If

                If objContribuinte.VerificaContribuinteCadastro(2, TxtCodigo.Text) > 0 Then
                    MsgBox("Operação Cancelada, contribuinte vinculado no cadastro de IPTU!")
                    Exit Sub
                End If


                If objContribuinte.VerificaContribuinteCadastro(3, TxtCodigo.Text) > 0 Then
                    MsgBox("Operação Cancelada, contribuinte vinculado no cadastro Fiscal!")
                    Exit Sub
                End If

                If objContribuinte.VerificaContribuinteCadastro(5, TxtCodigo.Text) > 0 Then
                    MsgBox("Operação Cancelada, contribuinte vinculado no cadastro de Propriedade Rural!")
                    Exit Sub
                End If

                ' The record is deleted and the fields cleared only after every link check passes.
                objContribuinte.DeletaRegistro(TxtCodigo.Text)
                objContribuinte.limpar()
            End If
            ' The toolbar is reset whether the user confirmed or declined the delete.
            BotaoInicio(ToolBotoes, Frame)
        Else

        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Clearing Status means a later save would skip both the insert and update branches.
        Status = ""
        objContribuinte.limpar()
        BotaoInicio(ToolBotoes, Frame)
        BotaoInicio(ToolBotoes, Frame1)
        gpPermissao.Enabled = False
        LimparCampos()
    End Sub

    ''' <summary>
    ''' Wired to BtPrimeiro, and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objContribuinte.MovePrimeiro()
        ' The fields now show another taxpayer, so the permission boxes and icons are reloaded to
        ' match it.
        BuscarPermissoes()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        ' Like BtPrimeiro, this needs no current code; the permission display is refreshed
        ' afterwards.
        objContribuinte.MoveUltimo()
        BuscarPermissoes()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Previous and next navigation use the current code as an anchor, so they do nothing when
        ' no record is loaded.
        If TxtCodigo.Text <> "" Then
            objContribuinte.MoveAnterior(TxtCodigo.Text)
            BuscarPermissoes()
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objContribuinte.MoveProximo(TxtCodigo.Text)
            BuscarPermissoes()

        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If WkControlaFormulario = "S" Then
            If VerificaFormularioAcao(WkCodUsuario, Me.Name, "pesquisar") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If
        ' The same button toggles the search panel: it opens with a splash screen while the grid
        ' loads, and the second press closes it and restores the toolbar.
        If PainelConsulta.Visible = False Then

            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            ' DoEvents lets the splash screen paint before the grid is filled on the UI thread,
            ' and again before it is closed.
            Application.DoEvents()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            BotaoPesquisa(ToolBotoes, Frame1)
            PainelConsulta.Visible = True
            objContribuinte.AlimentaGrid(GridConsulta, GridView1)
            Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        Else
            BotaoInicio(ToolBotoes, Frame)
            BotaoInicio(ToolBotoes, Frame1)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects. Setting Handled discards that key, so only
        ' accepted characters reach the code field. The same pattern guards the CPF, CNPJ, phone
        ' and birth-date fields.
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs)

        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        BotaoInicio(ToolBotoes, Frame1)
        PainelConsulta.Visible = False
        gpPermissao.Enabled = False

    End Sub

    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try

            ' Selecting a state refills the city list for that state's value. Any exception from
            ' the refill is swallowed without a message.
            objContribuinte.AlimentaCidade(CmbUf.SelectedValue)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbRua_TextChanged(sender As Object, e As EventArgs) Handles CmbRua.TextChanged
        ' The street list is filtered again on every text change, including text set in code by
        ' btConsLogr.
        objContribuinte.FiltraCmbRua(CmbRua.Text)
    End Sub

    Private Sub TxtCpf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpf.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCnpj.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub btDados_Click(sender As Object, e As EventArgs) Handles btDados.Click
        ' Linked registrations are opened only for a loaded record while BtNovo is enabled.
        ' FrmCadastros receives the code and a "code-name" label, with its system and registration
        ' fields cleared.
        If BtNovo.Enabled = True And TxtCodigo.Text <> "" Then
            FrmCadastros.TxtContribuinte.Text = TxtCodigo.Text
            FrmCadastros.TxtNomeContribuinte.Text = TxtCodigo.Text & "-" & TxtNome.Text
            FrmCadastros.TxtSistema.Text = ""
            FrmCadastros.TxtCadastro.Text = ""

            FrmCadastros.ShowDialog()

        End If


    End Sub

    Private Sub TxtTel_Residencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTel_Residencial.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTel_Comercial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTel_Comercial.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCelular_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCelular.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' ProcessCmdKey runs before the focused control sees the key, so Ctrl+X and Ctrl+A trigger
    ''' Cancel and Alter instead of reaching a text box.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef m As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean

        Dim KeyBuscar = keyData

        Select Case KeyBuscar
            ' Each case matches one exact key combination; adding Shift, for example, makes
            ' keyData differ, and the key falls through to the final Return False.
            Case Keys.Control Or Keys.N
                BtNovo.PerformClick()
                Return True
            Case Keys.Control Or Keys.S
                BtSalvar.PerformClick()
                Return True
            Case Keys.Control Or Keys.X
                BtCancela.PerformClick()
                Return True
            Case Keys.Control Or Keys.A
                BtAlterar.PerformClick()
                Return True
            Case Keys.Control Or Keys.Up
                BtPrimeiro.PerformClick()
                Return True
            Case Keys.Control Or Keys.Left
                BtAnterior.PerformClick()
                Return True
            Case Keys.Control Or Keys.Right
                BtProximo.PerformClick()
                Return True
            Case Keys.Control Or Keys.Down
                BtUltimo.PerformClick()
                Return True

            ' Tab is swallowed when the form itself, a ShapeContainer, or a TextBox is active
            ' while BtNovo is enabled. Any other Tab goes to the base class for normal focus
            ' movement.
            Case Keys.Tab
                Select Case True
                    Case TypeOf Me.ActiveControl Is System.Windows.Forms.Form And KeyBuscar = Keys.Tab
                        Return True
                    Case TypeOf Me.ActiveControl Is System.Windows.Forms.TextBox And KeyBuscar = Keys.Tab And BtNovo.Enabled = True

                        Return True

                    Case TypeOf Me.ActiveControl Is PowerPacks.ShapeContainer And KeyBuscar = Keys.Tab

                        Return True
                End Select

                Return MyBase.ProcessCmdKey(m, keyData)

            ' The arrow keys follow the same rule as Tab without the Form case: swallowed on a
            ' ShapeContainer, or on a TextBox while BtNovo is enabled, and otherwise passed to the
            ' base class.
            Case Keys.Up

                Select Case True
                    Case TypeOf Me.ActiveControl Is PowerPacks.ShapeContainer And KeyBuscar = Keys.Up

                        Return True
                    Case TypeOf Me.ActiveControl Is System.Windows.Forms.TextBox And KeyBuscar = Keys.Up And BtNovo.Enabled = True

                        Return True

                End Select
                Return MyBase.ProcessCmdKey(m, keyData)
            Case Keys.Down

                Select Case True
                    Case TypeOf Me.ActiveControl Is PowerPacks.ShapeContainer And KeyBuscar = Keys.Down

                        Return True
                    Case TypeOf Me.ActiveControl Is System.Windows.Forms.TextBox And KeyBuscar = Keys.Down And BtNovo.Enabled = True

                        Return True


                End Select
                Return MyBase.ProcessCmdKey(m, keyData)
            Case Keys.Left

                Select Case True
                    Case TypeOf Me.ActiveControl Is PowerPacks.ShapeContainer And KeyBuscar = Keys.Left

                        Return True
                    Case TypeOf Me.ActiveControl Is System.Windows.Forms.TextBox And KeyBuscar = Keys.Left And BtNovo.Enabled = True

                        Return True


                End Select
                Return MyBase.ProcessCmdKey(m, keyData)
            Case Keys.Right
                Select Case True
                    Case TypeOf Me.ActiveControl Is PowerPacks.ShapeContainer And KeyBuscar = Keys.Right

                        Return True
                    Case TypeOf Me.ActiveControl Is System.Windows.Forms.TextBox And KeyBuscar = Keys.Right And BtNovo.Enabled = True

                        Return True


                End Select
                Return MyBase.ProcessCmdKey(m, keyData)

        End Select

        ' Keys not listed above return False without calling the base method.
        Return False

    End Function

    Private Sub TxtCpf_TextChanged(sender As Object, e As EventArgs) Handles TxtCpf.TextChanged


    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' The clearance certificate form opens only for a loaded record while BtNovo is enabled.
        ' It receives the current exercise, this taxpayer's code and the value 6 in TxtConsulta
        ' before being shown modally.
        If BtNovo.Enabled = True And TxtCodigo.Text <> "" Then
            FrmCertidaoNegativa.TxtExercicio.Text = WkExercicio
            FrmCertidaoNegativa.TxtCadastro.Text = TxtCodigo.Text
            FrmCertidaoNegativa.TxtConsulta.Text = 6
            FrmCertidaoNegativa.ShowDialog()

        End If
    End Sub

    Private Sub TxtDataNascimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataNascimento.KeyPress

        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        ' The date field reuses the digit filter; the slash mask below then uses the same Tecla
        ' value.
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If

        ' 8 is Backspace, so deleting past a slash does not append a new one, and a key rejected
        ' above (0) adds none either.
        If (Len(TxtDataNascimento.Text) = 2 Or Len(TxtDataNascimento.Text) = 5) And Tecla <> 8 And Tecla <> 0 Then
            ' KeyPress fires before the key is inserted, so a length of 2 or 5 means a day or
            ' month was just completed. Example: with "12" typed, pressing "0" first makes the
            ' text "12/" and moves the caret to the end, so the digit lands after the slash and
            ' gives "12/0".
            TxtDataNascimento.Text = TxtDataNascimento.Text & "/"
            TxtDataNascimento.SelectionStart = Len(TxtDataNascimento.Text) + 1
        End If
    End Sub

    Private Sub TxtDataNascimento_LostFocus(sender As Object, e As EventArgs) Handles TxtDataNascimento.LostFocus
        If TxtDataNascimento.Text <> "" Then
            ' IsDate decides validity with the current culture's date rules. An invalid date is
            ' cleared and focus is returned to the field.
            If Not IsDate(TxtDataNascimento.Text) Then
                MsgBox("Data Inválida!")
                TxtDataNascimento.Text = ""
                TxtDataNascimento.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDataNascimento_TextChanged(sender As Object, e As EventArgs) Handles TxtDataNascimento.TextChanged

    End Sub

    Private Sub GridConsulta_Click(sender As Object, e As EventArgs) Handles GridConsulta.Click

    End Sub

    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick
        ' A double-click on an empty grid does nothing. Otherwise the focused row is loaded, the
        ' panel closes, and permissions are cleared and reloaded for that taxpayer.
        If GridView1.RowCount > 0 Then
            Carregar()
            BotaoInicio(ToolBotoes, Frame)
            BotaoInicio(ToolBotoes, Frame1)
            PainelConsulta.Visible = False
            gpPermissao.Enabled = False
            LimparCampos()
            BuscarPermissoes()

        End If
    End Sub

    Private Sub LimparCampos()
        ' Icons are reset explicitly because unchecking a box that is already unchecked raises no
        ' CheckedChanged event to update them.
        ImgCheckITBI.Visible = False
        ImgErrorITBI.Visible = True

        ImgCheckEscr.Visible = False
        ImgErrorEscr.Visible = True

        ImgCheckEscrFin.Visible = False
        ImgErrorEscrFin.Visible = True

        ImgCheckNota.Visible = False
        ImgErrorNota.Visible = True


        ChkITBI.Checked = False
        ChkEscrituracao.Checked = False
        ChkEscrituracaoBancaria.Checked = False
        ChkNotaFiscal.Checked = False
    End Sub

    ''' <summary>
    ''' The Permissao helpers only switch icons, since they are reached after a box is already
    ''' checked. The Negacao helpers also uncheck, because BuscarPermissoes calls them directly.
    ''' </summary>
    Private Sub PermissaoITBI()
        ImgCheckITBI.Visible = True
        ImgErrorITBI.Visible = False
    End Sub

    Private Sub NegacaoITBI()
        ImgCheckITBI.Visible = False
        ImgErrorITBI.Visible = True
        ChkITBI.Checked = False
    End Sub

    Private Sub PermissaoEscrituracao()
        ImgCheckEscr.Visible = True
        ImgErrorEscr.Visible = False
    End Sub
    Private Sub NegacaoEscrituracao()
        ImgCheckEscr.Visible = False
        ImgErrorEscr.Visible = True
        ChkEscrituracao.Checked = False
    End Sub

    Private Sub PermissaoEscrituracaoFinanceira()
        ImgCheckEscrFin.Visible = True
        ImgErrorEscrFin.Visible = False
    End Sub
    Private Sub NegacaoEscrituracaoFinanceira()
        ImgCheckEscrFin.Visible = False
        ImgErrorEscrFin.Visible = True
        ChkEscrituracaoBancaria.Checked = False
    End Sub

    Private Sub PermissaoNota()
        ImgCheckNota.Visible = True
        ImgErrorNota.Visible = False
    End Sub

    Private Sub NegacaoNota()
        ImgCheckNota.Visible = False
        ImgErrorNota.Visible = True
        ChkNotaFiscal.Checked = False
    End Sub

    Private Sub AlimentarPermissoes(itbi As Boolean, escrituracao As Boolean, escrituracao_financeira As Boolean, nota As Boolean)
        If itbi Then
            ' Setting Checked fires CheckedChanged only when the value changes, so the explicit
            ' icon call that follows keeps the icons right even when the box already held the
            ' stored value.
            ChkITBI.Checked = True

            PermissaoITBI()
        Else
            ChkITBI.Checked = False
            NegacaoITBI()
        End If

        If escrituracao Then
            ChkEscrituracao.Checked = True
            PermissaoEscrituracao()
        Else
            ChkEscrituracao.Checked = False
            NegacaoEscrituracao()
        End If

        If escrituracao_financeira Then
            ChkEscrituracaoBancaria.Checked = True
            PermissaoEscrituracaoFinanceira()
        Else
            ChkEscrituracaoBancaria.Checked = False
            NegacaoEscrituracaoFinanceira()
        End If

        If nota Then
            ChkNotaFiscal.Checked = True
            PermissaoNota()
        Else
            ChkNotaFiscal.Checked = False
            NegacaoNota()
        End If

    End Sub

    Private Sub ChkITBI_CheckedChanged(sender As Object, e As EventArgs) Handles ChkITBI.CheckedChanged
        ' User clicks keep the icon pair in step with the box; the stored permission changes only
        ' when BtSalvar writes it.
        If ChkITBI.Checked Then
            PermissaoITBI()
        Else
            NegacaoITBI()
        End If
    End Sub

    Private Sub ChkEscrituracao_CheckedChanged(sender As Object, e As EventArgs) Handles ChkEscrituracao.CheckedChanged
        If ChkEscrituracao.Checked Then
            PermissaoEscrituracao()
        Else
            NegacaoEscrituracao()
        End If
    End Sub
    Private Sub ChkEscrituracaoBancaria_CheckedChanged(sender As Object, e As EventArgs) Handles ChkEscrituracaoBancaria.CheckedChanged
        If ChkEscrituracaoBancaria.Checked Then
            PermissaoEscrituracaoFinanceira()
        Else
            NegacaoEscrituracaoFinanceira()
        End If
    End Sub
    Private Sub ChkNotaFiscal_CheckedChanged(sender As Object, e As EventArgs) Handles ChkNotaFiscal.CheckedChanged
        If ChkNotaFiscal.Checked Then
            PermissaoNota()
        Else
            NegacaoNota()
        End If
    End Sub

    Private Sub RaFisica_CheckedChanged(sender As Object, e As EventArgs) Handles RaFisica.CheckedChanged
        ' Only the document field for the chosen person type is enabled. Text left in the other
        ' field stays and is rejected at save if both are filled.
        If RaFisica.Checked = True Then
            TxtCpf.Enabled = True
            TxtCnpj.Enabled = False
        End If

    End Sub

    Private Sub RaJuridica_CheckedChanged(sender As Object, e As EventArgs) Handles RaJuridica.CheckedChanged
        If RaJuridica.Checked = True Then
            TxtCpf.Enabled = False
            TxtCnpj.Enabled = True
        End If
    End Sub

    Private Sub btConsLogr_Click(sender As Object, e As EventArgs) Handles btConsLogr.Click
        Dim fPesq As New FrmPesquisaLogradouro


        Dim resultadoFPesq As DialogResult
        Dim logradouro As String

        ' The chosen street is read from wNomeLogr after the dialog closes, whatever DialogResult
        ' it returned. Nothing or an empty string keeps the current street and focuses CmbRua,
        ' while a name fills CmbRua and moves on to the number field.
        resultadoFPesq = fPesq.ShowDialog()
        logradouro = fPesq.wNomeLogr

        If logradouro = Nothing Or logradouro = "" Then
            CmbRua.Focus()
        Else
            CmbRua.Text = logradouro
            TxtNumero.Focus()

        End If


    End Sub
End Class
