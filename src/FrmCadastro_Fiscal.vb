Imports Relatorios
Imports FrameworkProj
Imports FrameworkProj.DaoContext
Imports FrameworkProj.DaoPessoa
Imports DevExpress.XtraBars
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraSplashScreen

Partial Public Class FrmCadastro_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the screen that registers a business for tax purposes, sending loading, saving,
    ''' deleting, browsing and lookups to objCadastro_Fiscal, which fills and reads the form's
    ''' controls. The New and Edit buttons set the shared Status field to "N" or "A". Save reads it
    ''' to decide whether the record key must be checked for duplicates. Edit also stores the
    ''' current taxpayer in CadSis.WIContribAnterior so that Save can record a change of taxpayer.
    ''' Each state change resets the toolbar through a CadSis.Botao* call, then locks or unlocks
    ''' Frame1 according to TxtCadastro.ReadOnly. Code text boxes and their combo boxes mirror each
    ''' other: choosing an entry copies its value into the box, and leaving the box selects the
    ''' matching entry.
    ''' </summary>
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ChPiso As System.Windows.Forms.CheckBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    ''' <summary>
    ''' Its SelectedIndex, not its value, is passed to Gravar, so the stored number is the item's
    ''' position in the list and is -1 when nothing is selected.
    ''' </summary>
    Friend WithEvents CmbAnexoSimples As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like CmbAnexoSimples, this is saved by its SelectedIndex.
    ''' </summary>
    Friend WithEvents CmbExigibilidade As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents btConsLogr As System.Windows.Forms.Button
    ''' <summary>
    ''' Saved as "S" when checked and as an empty string otherwise.
    ''' </summary>
    Friend WithEvents ChPermissionario As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Opens the record whose "cadastro" column sits in the focused grid row. Val reads the leading
    ''' digits, so "12A" loads record 12 and text with no digits loads 0. Any exception is caught
    ''' and shown as a query error.
    ''' </summary>
    Public Sub Carregar()

        Try

            objCadastro_Fiscal.Carregar(Val(GridView1.GetFocusedRowCellValue("cadastro").ToString))

        Catch ex As Exception

            MsgBox("Erro na Consulta, Informar Norlevo Software - " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' F1 opens FrmCadastros as a modal dialog, filled with this record's taxpayer, record number
    ''' and system value "3". For taxpayer 15 named LOJA, the name box gets "15-LOJA". This only
    ''' happens while BtNovo is enabled and a taxpayer code has been entered.
    ''' </summary>
    Private Sub FrmCadastro_Fiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.F1 Then
            If BtNovo.Enabled = True And TxtContribuinte.Text <> "" Then
                FrmCadastros.TxtContribuinte.Text = TxtContribuinte.Text
                FrmCadastros.TxtNomeContribuinte.Text = TxtContribuinte.Text & "-" & CmbContribuinte.Text
                FrmCadastros.TxtSistema.Text = "3"
                FrmCadastros.TxtCadastro.Text = TxtCadastro.Text
                FrmCadastros.ShowDialog()
            End If
        End If

    End Sub

    Private Sub FrmCadastro_Fiscal_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    ''' <summary>
    ''' The lookup lists are filled first so that the later limpar or Carregar calls have data to
    ''' select against.
    ''' </summary>
    Private Sub FrmCadastro_Fiscal_Load(sender As Object, e As EventArgs) Handles Me.Load

        objCadastro_Fiscal.AtualizaCNAE()

        objCadastro_Fiscal.AlimentaContribuinte()

        objCadastro_Fiscal.AlimentaLogradouro()

        objCadastro_Fiscal.AlimentaUF()

        objCadastro_Fiscal.AlimentaUFentrega()

        objCadastro_Fiscal.AlimentaIsencao()

        objCadastro_Fiscal.AlimentaEscritorio()

        objCadastro_Fiscal.AlimentaMensagem()

        objCadastro_Fiscal.AlimentaCnae()

        ' When the electronic-invoice mode is "local", service items come from groups filtered by
        ' TxtAtividades; any other value loads the full item list.
        If CadSis.GlVersaoNotaEletronica = "local" Then
            objCadastro_Fiscal.AlimentaGrupo()
            objCadastro_Fiscal.AlimentaItensGrupo(TxtAtividades.Text)
        Else
            objCadastro_Fiscal.AlimentaItens()
        End If

        objCadastro_Fiscal.AlimentaSocio()

        objCadastro_Fiscal.AlimentaSistema()

        objCadastro_Fiscal.AlimentaTipoCadastro()

        ' An empty TxtConsulta means no specific record was requested, so the form opens blank.
        If TxtConsulta.Text = "" Then
            objCadastro_Fiscal.limpar("")
        End If
        objCadastro_Fiscal.LimparReceitas()

        CadSis.BotaoInicio(ToolBotoes, Frame)

        If TxtCadastro.ReadOnly = True Then
            CadSis.SetTravar(Frame1)
        Else
            CadSis.SetDestravar(Frame1)
        End If

        ' A caller that sets TxtConsulta and TxtCadastro before showing the form gets that record
        ' loaded. TxtConsulta is then cleared, so the request is used only once.
        If Not TxtConsulta.Text = "" Then
            objCadastro_Fiscal.Carregar(TxtCadastro.Text)
            TxtConsulta.Text = ""
        End If

        ' When the legal name is blocked, it can't be typed and is instead copied from the chosen
        ' taxpayer (see CmbContribuinte_SelectedIndexChanged).
        If CadSis.WkFiscal_Razao_Bloq = "Sim" Then
            TxtRazaoSocial.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Status "N" makes Save check that the new key is not already in use. Setting
    ''' WIContribAnterior to 0 stops Save from recording a taxpayer transfer for a brand-new record.
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"

        CadSis.WIContribAnterior = 0

        ' limpar gets "S" here but "" on load, cancel and delete, which lets it tell a new record
        ' apart from a plain reset.
        objCadastro_Fiscal.limpar("S")
        objCadastro_Fiscal.LimparReceitas()
        ' Fills in a suggested record number that the user can still change if the field is not
        ' locked.
        TxtCadastro.Text = objCadastro_Fiscal.codigoautomatico()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

        If TxtCadastro.ReadOnly = True Then
            CadSis.SetTravar(Frame1)
        Else
            CadSis.SetDestravar(Frame1)
        End If
        TxtCadastro.Focus()

    End Sub

    ''' <summary>
    ''' Runs its checks in order and stops at the first failure, leaving the form in edit mode so
    ''' the user can correct it. Conversion errors, such as a bad date, area or password result,
    ''' reach the Catch, so nothing is written.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try

            Dim wsimples As String = ""
            Dim wforamunicipio As String = ""
            Dim wpermissionario As String = ""
            Dim WsociedadeSimples As String = ""

            If TxtCadastro.Text = "" Then
                MsgBox("Cadastro Obrigatório!")
                TxtCadastro.Focus()
                Exit Sub
            End If

            ' Both the taxpayer combo and its code box must be filled. Either failure sends focus
            ' to the code box.
            If CmbContribuinte.Text = "" Then
                MsgBox("Contribuinte Obrigatório!")
                TxtContribuinte.Focus()
                Exit Sub
            End If

            If TxtContribuinte.Text = "" Then
                MsgBox("Contribuinte Obrigatório!")
                TxtContribuinte.Focus()
                Exit Sub
            End If

            If TxtLogradouro.Text = "" Then
                MsgBox("Logradouro Obrigatório!")
                TxtLogradouro.Focus()
                Exit Sub
            End If

            If CmbLogradouro.Text = "" Then
                MsgBox("Logradouro Obrigatório!")
                TxtLogradouro.Focus()
                Exit Sub
            End If

            If CmbPessoa.Text = "" Then
                MsgBox("Campo Pessoa Obrigatório!")
                CmbPessoa.Focus()
                Exit Sub
            End If

            If CmbNotaEletronica.Text = "" Then
                MsgBox("Campo Nota Eletronica Obrigatório!")
                CmbNotaEletronica.Focus()
                Exit Sub
            End If

            If CmbRegime.Text = "" Then
                MsgBox("Campo Regime Obrigatório!")
                CmbRegime.Focus()
                Exit Sub
            End If

            ' The four check boxes become "S" or an empty string, the form Gravar receives.
            If ChSimples.Checked Then
                wsimples = "S"
            Else
                wsimples = ""
            End If

            If ChFora_Municipio.Checked Then
                wforamunicipio = "S"
            Else
                wforamunicipio = ""
            End If

            If ChPermissionario.Checked Then
                wpermissionario = "S"
            Else
                wpermissionario = ""
            End If

            If ChSociedadeSimples.Checked Then
                WsociedadeSimples = "S"
            Else
                WsociedadeSimples = ""
            End If

            ' The first letter of the person type picks the check: "J" validates an 11-plus-digit
            ' CNPJ, and any other value, including other letters, validates as a CPF.
            If Mid(CmbPessoa.Text, 1, 1) = "J" Then

                If objUtil.ValidaCNPJ(TxtCpfCnpj.Text) = False Then
                    MsgBox("Cnpj Inválido!")
                    TxtCpfCnpj.Focus()
                    Exit Sub
                End If

            Else

                If objUtil.ValidaCPF(TxtCpfCnpj.Text) = False Then
                    MsgBox("CPF Inválido!")
                    TxtCpfCnpj.Focus()
                    Exit Sub
                End If

            End If

            ' The current record number is passed along with the document, so the count refers to
            ' other records holding the same CPF or CNPJ.
            If objCadastro_Fiscal.VerificaDuplicidadeCpfCnpj(TxtCpfCnpj.Text, TxtCadastro.Text) > 0 Then
                ' DefaultButton2 makes "No" the default, so pressing Enter cancels and clears the
                ' document.
                Dim result = MsgBox("CPF\CNPJ já Cadastrado!, Deseja Continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2)

                If result = vbNo Then
                    TxtCpfCnpj.Text = ""
                    TxtCpfCnpj.Focus()
                    Exit Sub
                Else

                    Dim f As FrmSenhaLogin = New FrmSenhaLogin()
                    Dim result1 As DialogResult = f.ShowDialog()

                    ' The password form reports its result as text converted to Boolean. "True"
                    ' continues; "False" is rejected; text that can't convert throws into the
                    ' save-error handler.
                    Dim VlRetorno As Boolean
                    Try
                        VlRetorno = f.TxtResultado.Text
                    Finally
                        f.Dispose()
                    End Try

                    If Not VlRetorno Then
                        MsgBox("Senha Inválida!")
                        TxtCpfCnpj.Text = ""
                        TxtCpfCnpj.Focus()
                        Exit Sub
                    End If


                End If
            End If

            With objCadastro_Fiscal

                ' Only new records are checked for key clashes; an edit writes back to its own
                ' key, which is locked by BtAlterar.
                If Status = "N" Then

                    If .VerificaChave(TxtCadastro.Text) > 0 Then
                        'MENSAGEM DE ERRO

                        MsgBox("Registro Duplicado!")
                        Exit Sub

                    End If

                End If

                ' CDate and CDec throw on empty or invalid text, so an opening date and a building
                ' area are required in practice even though they aren't checked above.
                .Gravar(TxtCadastro.Text, TxtContribuinte.Text, TxtRazaoSocial.Text, TxtNomeFantasia.Text, CmbPessoa.Text, CDate(TxtData_Abertura.Text), TxtCpfCnpj.Text,
                        TxtRg.Text, TxtInscr_Estadual.Text, TxtLogradouro.Text, TxtNumero.Text, TxtBairro.Text, TxtComplemento.Text, CmbCidade.SelectedValue, CmbUf.SelectedValue,
                         TxtCep.Text, TxtTel_Residencial.Text, TxtTel_Comercial.Text, TxtCelular.Text, TxtInscr_Municipal.Text, TxtAtividade_Principal.Text,
                         TxtData_Cancelamento.Text, TxtQtd_Funcionario.Text, CDec(TxtArea_Predio.Text), CmbCodigo_Isencao.SelectedValue, TxtCodigo_Mensagem.Text,
                         TxtEndereco_Entrega.Text, TxtNumero_Entrega.Text, TxtBairroEntrega.Text, TxtComplementoEntrega.Text, CmbUfEntrega.SelectedValue,
                         CmbCidadeEntrega.SelectedValue, TxtCepEntrega.Text, CmbCodigo_Escritorio.SelectedValue, CmbRegime.Text, CmbNotaEletronica.Text,
                         TxtData_Mei_Simples.Text, TxtHorario_Func_Ini.Text, TxtHorario_Func_Fin.Text, CmbTipoCadastro.SelectedValue, TxtHoraSabIni.Text, TxtHoraSabFin.Text,
                         TxtHoraDomIni.Text, TxtHoraDomFin.Text, TxtHoraFerIni.Text, TxtHoraFerFin.Text, wsimples, wforamunicipio, WsociedadeSimples,
                            CmbAnexoSimples.SelectedIndex, CmbExigibilidade.SelectedIndex, wpermissionario)

                ' An empty CNAE grid deletes the record's stored activity codes instead of saving
                ' none, so removing every row clears them.
                If GridCNAE.RowCount > 0 Then
                    objCadastro_Fiscal.GravarCNAE(GridCNAE, TxtCadastro.Text)
                Else
                    objCadastro_Fiscal.DeletarCNAE(TxtCadastro.Text)
                End If

                ' Clears the CNAE entry controls; -1 leaves the combo with no selection.
                txtCNAE.Text = ""
                cmbCNAE.SelectedValue = -1

                ' WIContribAnterior is above 0 only after Edit. For example, if it is 15 and the
                ' box now holds 22, the financial records move from 15 to 22. The transfer is
                ' logged even when both values are equal.
                If CadSis.WIContribAnterior > 0 Then
                    CadSis.WIContribAtual = TxtContribuinte.Text
                    If CadSis.WIContribAnterior <> CadSis.WIContribAtual Then
                        CadSis.AtualizaContribuinteFinanceiro(3, TxtCadastro.Text, CadSis.WIContribAnterior, CadSis.WIContribAtual)
                    End If

                    objGeral.GravarTransFerencia(3, CadSis.WkExercicio, TxtCadastro.Text, CadSis.WIContribAnterior, CadSis.WIContribAtual)

                End If

            End With

            ' A successful save returns the toolbar to its browse state; failures above leave it
            ' in edit mode.
            CadSis.BotaoInicio(ToolBotoes, Frame)

            If TxtCadastro.ReadOnly = True Then
                CadSis.SetTravar(Frame1)
            Else
                CadSis.SetDestravar(Frame1)
            End If

        Catch ex As Exception

            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Status "A" skips the key check in Save. Locking TxtCadastro keeps the key fixed while other
    ''' fields change.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAlterar.Click

        If TxtCadastro.Text = "" Then

            MsgBox("Registro Não Encontrado para Alteração!")

        Else
            Status = "A"

            ' Stores the taxpayer before editing, so Save can compare it with the value at save
            ' time.
            CadSis.WIContribAnterior = TxtContribuinte.Text

            TxtCadastro.Enabled = False
            ' Runs with the record number before any field is changed.
            objCadastro_Fiscal.GravarTabelaAlteracao(TxtCadastro.Text)
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

            If TxtCadastro.ReadOnly = True Then
                CadSis.SetTravar(Frame1)
            Else
                CadSis.SetDestravar(Frame1)
            End If

        End If


    End Sub

    ''' <summary>
    ''' The same button opens and closes the search panel, depending on whether it is visible.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        If PainelConsulta.Visible = False Then

            ' DoEvents lets the splash screen paint before the grid load blocks the UI thread.
            ' CloseForm runs in the Finally block, so the splash closes even if AlimentaGrid throws.
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Try
            Application.DoEvents()

            PainelConsulta.Top = 25
            PainelConsulta.Left = 3

            CadSis.BotaoPesquisa(ToolBotoes, Frame)

            If TxtCadastro.ReadOnly = True Then
                CadSis.SetTravar(Frame1)
            Else
                CadSis.SetDestravar(Frame1)
            End If

            PainelConsulta.Visible = True

            ' The two check boxes are passed as filters for the grid query.
            objCadastro_Fiscal.AlimentaGrid(GridConsulta, GridView1, ChAtivas.Checked, ChViaRapida.Checked)
            Application.DoEvents()

            Finally
                SplashScreenManager.CloseForm()
            End Try

        Else

            ' A second click hides the panel and returns the toolbar to browse mode without
            ' changing the loaded record.
            CadSis.BotaoInicio(ToolBotoes, Frame)

            If TxtCadastro.ReadOnly = True Then
                CadSis.SetTravar(Frame1)
            Else
                CadSis.SetDestravar(Frame1)
            End If

            PainelConsulta.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Clearing Status means a save without New or Edit first skips the key check.
    ''' </summary>
    Private Sub BtCancela_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancela.Click

        Status = ""

        objCadastro_Fiscal.limpar("")
        objCadastro_Fiscal.LimparReceitas()

        CadSis.BotaoInicio(ToolBotoes, Frame)

        If TxtCadastro.ReadOnly = True Then
            CadSis.SetTravar(Frame1)
        Else
            CadSis.SetDestravar(Frame1)
        End If
    End Sub

    ''' <summary>
    ''' Deletion is refused when either financial check (codes 3 and 4) finds rows for this record.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        If TxtCadastro.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then

                If CadSis.Global_Verifica_Exclusao(3, TxtCadastro.Text) > 0 Then
                    MsgBox("Cadastro não pode ser excluido, consta registro no financeiro!")
                    Exit Sub
                End If
                If CadSis.Global_Verifica_Exclusao(4, TxtCadastro.Text) > 0 Then
                    MsgBox("Cadastro não pode ser excluido, consta registro no financeiro!")
                    Exit Sub
                End If


                ' The alteration table is written before the record is deleted, so it runs while
                ' the record still exists. Service items are kept by CPF/CNPJ, not by record
                ' number, so they are deleted only when no other record holds the same document.
                objCadastro_Fiscal.GravarTabelaAlteracao(TxtCadastro.Text)
                objCadastro_Fiscal.DeletaRegistro(TxtCadastro.Text)
                If objCadastro_Fiscal.VerificaDuplicidadeCpfCnpj(TxtCpfCnpj.Text, TxtCadastro.Text) = 0 Then
                    objCadastro_Fiscal.DeletaItensPrestador(TxtCpfCnpj.Text)
                End If
                objCadastro_Fiscal.DeletaCnae(TxtCadastro.Text)
                objCadastro_Fiscal.limpar("")
                objCadastro_Fiscal.LimparReceitas()

            End If

            ' The toolbar is reset even when the user answers No.
            CadSis.BotaoInicio(ToolBotoes, Frame)

            If TxtCadastro.ReadOnly = True Then
                CadSis.SetTravar(Frame1)
            Else
                CadSis.SetDestravar(Frame1)
            End If
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    ''' <summary>
    ''' First and last need no current record. Next and previous do nothing until a record number is
    ''' on screen, because they step from that number.
    ''' </summary>
    Private Sub BtPrimeiro_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCadastro_Fiscal.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCadastro_Fiscal.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCadastro.Text <> "" Then
            objCadastro_Fiscal.MoveProximo(TxtCadastro.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCadastro.Text <> "" Then
            objCadastro_Fiscal.MoveAnterior(TxtCadastro.Text)
        End If
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for keys it rejects. Setting Handled stops that character from reaching
    ''' the box.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Selecting by value keeps the combo in step with a typed code. A code not in the list leaves
    ''' the combo unchanged.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
        End If
    End Sub

    ''' <summary>
    ''' The taxpayer list is reloaded only when FrmContribuinte reports a saved taxpayer, so new
    ''' taxpayers appear without reopening this form.
    ''' </summary>
    Private Sub CmbContribuinte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.GotFocus
        If FrmContribuinte.salvo = True Then
            objCadastro_Fiscal.AlimentaContribuinte()
        End If
    End Sub

    ''' <summary>
    ''' Copying the value back also fires when the code box sets the combo. Errors while the list is
    ''' being bound are ignored.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            ' Resets the flag so the next focus doesn't reload the list again.
            FrmContribuinte.salvo = False

            ' When the legal name is blocked, it always follows the chosen taxpayer's display
            ' name.
            If CadSis.WkFiscal_Razao_Bloq = "Sim" Then
                If CmbContribuinte.Text <> "" Then
                    TxtRazaoSocial.Text = CmbContribuinte.Text
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Picking a street fills its code and then looks up the neighbourhood linked to that street.
    ''' </summary>
    Private Sub CmbLogradouro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            TxtLogradouro.Text = CmbLogradouro.SelectedValue
            If TxtLogradouro.Text <> "" Then
                objCadastro_Fiscal.BuscaLogradouroBairro(TxtLogradouro.Text)
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' A change of state reloads the city list for it, so any city chosen earlier must be picked
    ''' again.
    ''' </summary>
    Private Sub CmbUf_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            objCadastro_Fiscal.AlimentaCidade(CmbUf.SelectedValue)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does the same for the delivery address, using its own state and city combos.
    ''' </summary>
    Private Sub CmbUfEntrega_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbUfEntrega.SelectedIndexChanged
        Try
            objCadastro_Fiscal.AlimentaCidadeEntrega(CmbUfEntrega.SelectedValue)

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Copies the chosen activity code into txtCNAE, ready to be added to GridCNAE.
    ''' </summary>
    Private Sub cmbCNAE_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCNAE.SelectedIndexChanged
        Try
            txtCNAE.Text = cmbCNAE.SelectedValue

        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbCodigo_Mensagem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCodigo_Mensagem.SelectedIndexChanged
        Try
            TxtCodigo_Mensagem.Text = CmbCodigo_Mensagem.SelectedValue

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Typing a CNAE code and leaving the box selects the matching entry in the combo.
    ''' </summary>
    Private Sub txtCNAE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCNAE.LostFocus

        If Not txtCNAE.Text = "" Then
            cmbCNAE.SelectedValue = txtCNAE.Text
        End If

    End Sub

    ''' <summary>
    ''' Message, taxpayer and street codes accept only the keys SoNumeros allows.
    ''' </summary>
    Private Sub TxtCodigo_Mensagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo_Mensagem.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLogradouro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLogradouro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the street code box selects the street and repeats the neighbourhood lookup, just as
    ''' choosing it from the combo does.
    ''' </summary>
    Private Sub TxtLogradouro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLogradouro.LostFocus

        If TxtLogradouro.Text <> "" Then
            CmbLogradouro.SelectedValue = CInt(TxtLogradouro.Text)
            If TxtLogradouro.Text <> "" Then
                objCadastro_Fiscal.BuscaLogradouroBairro(TxtLogradouro.Text)
            End If

        End If

    End Sub

End Class
