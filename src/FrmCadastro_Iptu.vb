Imports System.Drawing.Imaging
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraSplashScreen

Partial Public Class FrmCadastro_Iptu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the record for the exercise typed in TxtExercicio and the "cadastro" cell of the
    ''' grid's focused row. Any failure, such as no focused row (a Nothing cell value fails on
    ''' ToString) or a non-numeric exercise, is caught and shown as one generic query message
    ''' followed by the exception detail.
    ''' </summary>
    Public Sub Carregar()
        Try
            objCadastro_Iptu.Carregar(CInt(TxtExercicio.Text), Val(GridView1.GetFocusedRowCellValue("cadastro").ToString))


        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' When form control is on (WkControlaFormulario = "S"), a zero result from the "incluir"
    ''' permission check stops the handler before anything is cleared.
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        If CadSis.WkControlaFormulario = "S" Then
            If CadSis.verificaformularioAcao(CadSis.WkCodUsuario, Me.Name, "incluir") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If

        ' "N" marks new-record mode, which makes BtSalvar_Click run the duplicate-key check.
        Wstatus = "N"
        ' A previous contributor of 0 means the transfer block in BtSalvar_Click (which needs a
        ' value > 0) is skipped. Because 0 differs from any real contributor code, the
        ' overdue-debt check there always runs for a new record.
        CadSis.WIContribAnterior = 0

        objCadastro_Iptu.limpar("S")
        ' The proposed registration code depends on the exercise year in TxtExercicio, so that
        ' field must hold an integer.
        TxtCadastro.Text = objCadastro_Iptu.codigoautomatico(CInt(Me.TxtExercicio.Text))
        CadSis.botaonovoAlterar(Me.ToolBotoes, Me.Frame)

        ' The sub-points grid and Frame2 follow TxtCadastro.ReadOnly: read-only means disabled.
        ' This is checked after the toolbar call above, so any change that call makes is seen. The
        ' same block repeats in every handler.
        If TxtCadastro.ReadOnly = True Then
            DtGridSubPontos.Enabled = False
            Frame2.Enabled = False
        Else
            DtGridSubPontos.Enabled = True
            Frame2.Enabled = True
        End If

        ' btDuplicar and btObservacoes always mirror BtNovo's Enabled state as left by the toolbar
        ' helper.
        If BtNovo.Enabled = False Then
            btDuplicar.Enabled = False
            btObservacoes.Enabled = False
        Else
            btDuplicar.Enabled = True
            btObservacoes.Enabled = True
        End If

        If CmbClassiImovel.Text = "outro" Then
            CmbBice.Enabled = True
        Else
            CmbBice.Enabled = False
            CmbBice.SelectedIndex = 0
        End If

        TxtCadastro.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try

            ' vld receives the value returned by GravarTransFerencia, used as the report id.
            ' wderenat becomes "S" only if the user agrees to update the following exercise, and
            ' wativo carries the ChInativo box as "S"/"N".
            Dim vld As Double = 0
            Dim wderenat As String = ""
            Dim wativo As String = ""

            'Verificações para N Gravar vazio
            If TxtCadastro.Text = "" Then
                ' Checks run in a fixed order and stop at the first empty field, so only one
                ' message is shown per attempt.
                MsgBox("Cadastro Obrigatório!")
                TxtCadastro.Focus()
                Exit Sub
            End If
            ' Both the contributor combo and its code box must be filled. Focus goes to the code
            ' box in either case.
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
            If TxtCod_Logradouro.Text = "" Then
                MsgBox("Logradouro Obrigatório!")
                TxtCod_Logradouro.Focus()
                Exit Sub
            End If
            If CmbCodigo_TipoImovel.Text = "" Then
                MsgBox("Tipo do Imóvel Obrigatório!")
                CmbCodigo_TipoImovel.Focus()
                Exit Sub
            End If
            If TxtUnidade.Text = "" Then
                MsgBox("Unidade Obrigatória!")
                TxtUnidade.Focus()
                Exit Sub
            End If
            If CmbCodigo_Setor.Text = "" Then
                MsgBox("Setor Inválido!")
                CmbCodigo_Setor.Focus()
                Exit Sub
            End If

            ' wativo is "S" when ChInativo is ticked and "N" otherwise. It is passed to Gravar
            ' unchanged.
            If ChInativo.Checked = True Then
                wativo = "S"
            Else
                wativo = "N"
            End If

            ' CInt needs numeric text here. A non-numeric code throws and ends in the catch below
            ' with the "Erro na Gravação!" message.
            CadSis.WIContribAtual = CInt(Me.TxtContribuinte.Text)

            Dim dr As Integer
            ' The debt check runs only when the contributor changed since the record was loaded or
            ' created. Example: loaded with 120, now 305, so 120 <> 305 and ConsultaDebito runs. A
            ' result > 0 asks the user, and answering No leaves before anything is written.
            If CadSis.WIContribAnterior <> CadSis.WIContribAtual Then
                dr = objCadastro_Iptu.ConsultaDebito(2, TxtCadastro.Text, Now, True)
                If dr > 0 Then
                    If MsgBox("Consta divida em atraso para o cadastro, Continuar Alteração do Contribuinte?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' If the following exercise already has data, the user decides whether Gravar should
            ' also update it. If this returns 0, wderenat stays "".
            If objCadastro_Iptu.VerificaExercicioSeguinte(Me.TxtExercicio.Text) > 0 Then
                If MsgBox("Consta dados para o exercício seguinte, atualizar?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    wderenat = "S"
                Else
                    wderenat = ""
                End If
            End If

            With objCadastro_Iptu

                ' VB names are case-insensitive, so wstatus is the same field as Wstatus set by
                ' the buttons. The duplicate-key check runs only in new mode "N".
                If wstatus = "N" Then
                    If (.VerificaChave(CInt(Me.TxtExercicio.Text), Me.TxtCadastro.Text) > 0) Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                ' The arguments are positional and must match Gravar's parameter order. Most
                ' combos pass SelectedValue, their key. CmbSecao, CmbFace, CmbLado,
                ' CmbClassiImovel and CmbDestinacaoImovel pass their text, and CmbBice passes its
                ' index. TxtCadastro goes as a Double here but as text to the key and debt checks.
                .Gravar(CInt(Me.TxtExercicio.Text), _
                             CDbl(Me.TxtCadastro.Text), _
                             Me.TxtInscricao.Text, _
                             CInt(Me.TxtUnidade.Text), _
                             CInt(Me.CmbCodigo_TipoImovel.SelectedValue), _
                             Me.TxtRegistro_Cartorio.Text, _
                             Me.TxtData_Construcao.Text, _
                             CInt(Me.CmbContribuinte.SelectedValue), _
                             Me.TxtCompromissario.Text, _
                             CInt(Me.CmbLogradouro.SelectedValue), _
                             Me.TxtNumero.Text, _
                             CInt(Me.CmbCodigo_Setor.SelectedValue), _
                             Me.TxtComplemento.Text, _
                             Me.TxtBairro.Text, _
                             Me.TxtLoteamento.Text, _
                             Me.TxtQuadra.Text, _
                             Me.TxtLote_Inscricao.Text, _
                             Me.TxtLote_Escritura.Text, _
                             CInt(Me.CmbUf.SelectedValue), _
                             CInt(Me.CmbCidade.SelectedValue), _
                             Me.TxtCep.Text, _
                             Me.TxtEndereco_Entrega.Text, _
                             Me.TxtNumero_Entrega.Text, _
                             Me.TxtBairroEntrega.Text, _
                             Me.TxtComplementoEntrega.Text, _
                             CStr(Me.CmbUfEntrega.SelectedValue), _
                             CStr(Me.CmbCidadeEntrega.SelectedValue), _
                             Me.TxtCepEntrega.Text, _
                             Me.TxtTel_Contato.Text, _
                             Me.TxtDesconto_ValorVenal.Text, _
                             Me.TxtDesconto_Iptu.Text, _
                             Me.TxtDesconto_Tsu.Text, _
                             CStr(Me.CmbCodigo_Isencao.SelectedValue), _
                             Me.TxtTerreno.Text, _
                             Me.TxtFracao_Terreno.Text, _
                             Me.TxtEdificacao.Text, _
                             Me.TxtEdificacao_Unidade.Text, _
                             Me.TxtTestada_Imovel.Text, _
                             Me.TxtTestada_Taxa.Text, _
                             Me.TxtTopografia.Text, _
                             Me.TxtPedologia.Text, _
                             Me.TxtFrente.Text, _
                             CStr(Me.CmbCodigo_TipodeConstrucao.SelectedValue), _
                             CStr(Me.CmbCodigo_EstadoConservacao.SelectedValue), _
                             wderenat, _
                             Me.CmbSecao.Text, _
                             Me.CmbFace.Text, _
                             Me.TxtCodigoCompromissario.Text, _
                             Me.CmbLado.Text, _
                             wativo,
                             CmbClassiImovel.Text,
                             CStr(CmbBice.SelectedIndex),
                             CmbDestinacaoImovel.Text)


                'Atualizando Transferencia
                If CadSis.WIContribAnterior > 0 Then
                    ' This block runs only when a previous contributor was captured (> 0), which
                    ' BtAlterar_Click does; new records have 0. It runs after Gravar, so if a step
                    ' here throws, the catch reports an error but the record has already been
                    ' written.
                    CadSis.WIContribAtual = CInt(Me.TxtContribuinte.Text)
                    If CadSis.WIContribAnterior <> CadSis.WIContribAtual Then

                        ' Old and new contributor codes are passed first to the financial update
                        ' and then to the transfer record. A positive vld (for example 57) becomes
                        ' the report's "id" parameter, so the receipt shows that transfer.
                        CadSis.AtualizaContribuinteFinanceiro(2, TxtCadastro.Text, CadSis.WIContribAnterior, CadSis.WIContribAtual)
                        vld = objGeral.GravarTransFerencia(2, CInt(Me.TxtExercicio.Text),
                                                  TxtCadastro.Text, CadSis.WIContribAnterior,
                                                   CadSis.WIContribAtual)
                        'impressao
                        If vld > 0 Then
                            ' DefaultButton2 makes No the default answer, so pressing Enter skips
                            ' printing.
                            If MsgBox("Deseja Imprimir Recibo de Transferência de Proprietário?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                                Dim Objreport As New StiReport
                                Objreport.Load(CadSis.wk_caminho_rel & "\rel_transferencia_iptu.mrt")
                                ' The template's own database entries are removed and replaced
                                ' with a "fonte_dados" connection built from CadSis.rel_caminho.
                                ' The report therefore reads from the configured connection, not
                                ' from one stored in the .mrt file.
                                Objreport.Dictionary.Databases.Clear()
                                Objreport.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                                ' "usuario" is the user code and name joined by a hyphen, e.g.
                                ' "7-admin". The report is compiled after its variables and
                                ' parameter are set, then shown.
                                Objreport.Dictionary.Variables("usuario").Value = CStr(CadSis.WkCodUsuario) & "-" & CadSis.WkUsuario
                                Objreport("id") = vld
                                Objreport.Compile()
                                Objreport.Show()
                            End If
                        End If
                    End If
                End If

                ' A non-empty wvinculo means the links were edited. The old rows for this
                ' registration are deleted before the current ones are written, so swapping the
                ' two calls would remove the new links.
                If wvinculo <> "" Then
                    objCadastro_Iptu.DeletaRegistroVinculos(CDbl(Me.TxtCadastro.Text))
                    objCadastro_Iptu.GravarVinculos(CDbl(Me.TxtCadastro.Text))
                End If

                ' Cleared so the next save does not rewrite the links unless they change again.
                wvinculo = ""

                ' Re-enabled because BtAlterar_Click may have disabled the calculation group.
                GrBoxCalculo.Enabled = True

                CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)

                Me.btObservacoes.Enabled = True

                If TxtCadastro.ReadOnly = True Then
                    DtGridSubPontos.Enabled = False
                    Frame2.Enabled = False
                Else
                    DtGridSubPontos.Enabled = True
                    Frame2.Enabled = True
                End If

                If BtNovo.Enabled = False Then
                    btDuplicar.Enabled = False
                    btObservacoes.Enabled = False
                Else
                    btDuplicar.Enabled = True
                    btObservacoes.Enabled = True
                End If

            End With

        Catch ex As Exception
            ' Any exception from the conversions, checks, Gravar, transfer or report ends here
            ' with its message appended.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click

        If CadSis.WkControlaFormulario = "S" Then
            ' Same permission gate as BtNovo_Click, using the "alterar" action.
            If CadSis.verificaformularioAcao(CadSis.WkCodUsuario, Me.Name, "alterar") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If

        ' Editing needs both a registration and an exercise. Either one empty stops the handler.
        If TxtCadastro.Text = "" Or TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If

        ' "A" marks edit mode, so BtSalvar_Click skips the duplicate-key check.
        Wstatus = "A"

        ' The registration code is locked during editing, so Gravar receives the same key that was
        ' loaded.
        TxtCadastro.Enabled = False

        ' For firm codes other than 96 and 11, a positive VerificaCalculo result for this exercise
        ' and registration disables the calculation group until save or cancel re-enables it.
        If CadSis.WkCodFirma <> 96 And CadSis.WkCodFirma <> 11 Then
            If objCadastro_Iptu.VerificaCalculo(CInt(Me.TxtExercicio.Text), CDbl(TxtCadastro.Text)) > 0 Then
                GrBoxCalculo.Enabled = False
            End If
        End If

        ' This call runs when editing starts, before any save, so it also happens when the user
        ' cancels afterwards.
        objCadastro_Iptu.GravarTabelaAlteracao(CInt(Me.TxtExercicio.Text), CDbl(TxtCadastro.Text))


        CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)

        Me.btObservacoes.Enabled = False

        If TxtCadastro.ReadOnly = True Then
            Me.DtGridSubPontos.Enabled = False
            Frame2.Enabled = False
        Else
            Me.DtGridSubPontos.Enabled = True
            Frame2.Enabled = True
        End If

        If BtNovo.Enabled = False Then
            btDuplicar.Enabled = False
            btObservacoes.Enabled = False
        Else
            btDuplicar.Enabled = True
            btObservacoes.Enabled = True
        End If

        ' The contributor captured here is the baseline for the debt check and the transfer in
        ' BtSalvar_Click. CInt needs numeric text, and this handler has no Try.
        CadSis.WIContribAnterior = CInt(Me.TxtContribuinte.Text)


        If CmbClassiImovel.Text = "outro" Then
            CmbBice.Enabled = True
        Else
            CmbBice.Enabled = False
            CmbBice.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Toggles the search panel: the first click shows and fills it, and the next click hides it
    ''' and returns the toolbar to idle.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        If CadSis.WkControlaFormulario = "S" Then
            If CadSis.verificaformularioAcao(CadSis.WkCodUsuario, Me.Name, "pesquisar") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If

        If Not Me.PainelConsulta.Visible Then


            ' DoEvents lets the splash form paint before the grid load below, which blocks the UI
            ' thread.
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Try
            Application.DoEvents()
            ' The panel is placed at the form's left edge, 52 pixels from the top.
            Me.PainelConsulta.Top = 52
            Me.PainelConsulta.Left = 0

            CadSis.BotaoPesquisa(Me.ToolBotoes, Me.Frame)

            If BtNovo.Enabled = False Then
                btDuplicar.Enabled = False
                btObservacoes.Enabled = False
            Else
                btDuplicar.Enabled = True
                btObservacoes.Enabled = True
            End If

            ' The search grid is filled only with records for the exercise in TxtExercicio.
            objCadastro_Iptu.AlimentaGrid(Me.GridConsulta, Me.GridView1, TxtExercicio.Text)

            Me.PainelConsulta.Visible = True
            Application.DoEvents()
            ' DoEvents runs before the splash closes so the shown panel is painted first.
            Finally
            SplashScreenManager.CloseForm()
            End Try
        Else
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)

            Me.btObservacoes.Enabled = True

            If TxtCadastro.ReadOnly = True Then
                Me.DtGridSubPontos.Enabled = False
                Frame2.Enabled = False
            Else
                Me.DtGridSubPontos.Enabled = True
                Frame2.Enabled = True
            End If

            If BtNovo.Enabled = False Then
                btDuplicar.Enabled = False
                btObservacoes.Enabled = False
            Else
                btDuplicar.Enabled = True
                btObservacoes.Enabled = True
            End If


            ' Hiding the panel here does not reload the record. Loading a record goes through
            ' Carregar.
            Me.PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click

        ' An empty status means neither new nor edit mode. limpar is called with "" instead of
        ' BtNovo's "S".
        Wstatus = ""

        objCadastro_Iptu.limpar("")

        ' Undoes the lock BtAlterar_Click may have placed on the calculation group.
        GrBoxCalculo.Enabled = True

        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)

        Me.btObservacoes.Enabled = True

        If TxtCadastro.ReadOnly = True Then
            Me.DtGridSubPontos.Enabled = False
            Frame2.Enabled = False
        Else
            Me.DtGridSubPontos.Enabled = True
            Frame2.Enabled = True
        End If

        If BtNovo.Enabled = False Then
            btDuplicar.Enabled = False
            btObservacoes.Enabled = False
        Else
            btDuplicar.Enabled = True
            btObservacoes.Enabled = True
        End If
    End Sub


End Class
