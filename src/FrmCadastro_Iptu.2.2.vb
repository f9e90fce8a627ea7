' Runs the toolbar of a property-tax registration form: new, save, change, search, cancel, delete
' and record navigation. Each handler passes the data work to objCadastro_Iptu and then resets the
' toolbar and panels. Form-level fields tie the handlers together: Wstatus tells BtSalvar whether
' it is saving a new record ("N") or a changed one ("A"). WIContribAnterior holds the contributor
' code captured when editing began, so saving can detect an owner change, and a non-empty Wvinculo
' makes the save rewrite the link records. When WkControlaFormulario is "S", the new, change,
' search and delete handlers first ask VerificaFormularioAcao for permission and stop on 0.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraCharts
Imports System.Drawing.Imaging
Imports System.Math

Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraSplashScreen
Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Imports CadSis
Imports System.Data.SqlClient

Partial Public Class FrmCadastro_Iptu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the record for the exercise in TxtExercicio and the "cadastro" cell of the grid row
    ''' that has focus. Val turns the cell text into a number: "0123" gives 123, and text that does
    ''' not start with a digit gives 0.
    ''' </summary>
    Public Sub Carregar()

        Try

            ' Any failure, from reading the focused grid row or from loading, ends in the generic
            ' message followed by the exception detail.
            objCadastro_Iptu.carregar(TxtExercicio.Text, Val(GridView1.GetFocusedRowCellValue("cadastro").ToString))

        Catch ex As Exception

            MsgBox("Erro na Consulta, Informar Norlevo Software" & vbCrLf & ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Starts a new registration. Setting Wstatus to "N" makes BtSalvar check the exercise and
    ''' cadastro key for duplicates before writing.
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click

        If WkControlaFormulario = "S" Then
            If VerificaFormularioAcao(WkCodUsuario, Me.Name, "incluir") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If

        Wstatus = "N"

        ' Zero means there is no previous contributor, so saving this record never enters the
        ' ownership-transfer branch, which needs WIContribAnterior > 0.
        WIContribAnterior = 0


        ' Clears with the flag "S", while cancel and delete pass "". The next code for the current
        ' exercise is then placed in TxtCadastro.
        objCadastro_Iptu.limpar("S")

        TxtCadastro.Text = objCadastro_Iptu.codigoautomatico(TxtExercicio.Text)

        ' The checks below read TxtCadastro.ReadOnly and BtNovo.Enabled after CadSis has switched
        ' the toolbar, so they must stay after this call.
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

        ' The sub-points grid and Frame2 are editable only when the cadastro field is not
        ' read-only.
        If TxtCadastro.ReadOnly = True Then

            DtGridSubPontos.Enabled = False
            Frame2.Enabled = False

        Else

            DtGridSubPontos.Enabled = True
            Frame2.Enabled = True

        End If

        ' The duplicate and observations buttons copy the enabled state of the Novo button.
        If BtNovo.Enabled = False Then
            btDuplicar.Enabled = False
            btObservacoes.Enabled = False
        Else
            btDuplicar.Enabled = True
            btObservacoes.Enabled = True
        End If


        TxtCadastro.Focus()


    End Sub

    ''' <summary>
    ''' Checks the required fields in a fixed order and stops at the first empty one, putting focus
    ''' on it. An empty contributor combo sends focus to the code box. After the checks come the
    ''' debt check on an owner change, the next-exercise prompt, the duplicate check for new
    ''' records, Gravar, the transfer and then the rewrite of links.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try

            ' Receives the id returned by GravarTransFerencia; only a positive id leads to the
            ' receipt offer.
            Dim wk_id As Double = 0
            ' Passed to Gravar: "S" only when the user agrees to update the following exercise,
            ' otherwise empty.
            Dim WkMsgRecalculo As String = ""

            Dim vwsituacao As String = ""

            If TxtCadastro.Text = "" Then
                MsgBox("Cadastro Obrigatório!")
                TxtCadastro.Focus()
                Exit Sub
            End If

            If Me.CmbContribuinte.Text = "" Then
                MsgBox("Contribuinte Obrigatório!")
                TxtContribuinte.Focus()
                Exit Sub
            End If

            If Me.TxtContribuinte.Text = "" Then
                MsgBox("Contribuinte Obrigatório!")
                TxtContribuinte.Focus()
                Exit Sub
            End If


            If TxtCod_Logradouro.Text = "" Then
                MsgBox("Logradouro Obrigatório!")
                TxtCod_Logradouro.Focus()
                Exit Sub
            End If

            If Me.CmbCodigo_TipoImovel.Text = "" Then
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


            ' The inactive checkbox becomes "S" or "N" and is passed to Gravar as its last
            ' argument.
            If Me.ChInativo.Checked = True Then
                vwsituacao = "S"
            Else
                vwsituacao = "N"
            End If


            ' For a new record WIContribAnterior is 0, so the debt check below also runs whenever
            ' the contributor code is anything other than 0.
            WIContribAtual = TxtContribuinte.Text

            If WIContribAnterior <> WIContribAtual Then


                ' Counts debts for system 2 and this cadastro at the current time. A positive
                ' count lets the user stop before anything is written.
                Dim wkdividas As Integer = objCadastro_Iptu.ConsultaDebito(2, TxtCadastro.Text, Now(), True)

                If wkdividas > 0 Then


                    If MsgBox("Consta divida em atraso para o cadastro, Continuar Alteração do Contribuinte?", vbYesNo) = vbNo Then
                        Exit Sub

                    End If


                End If


            End If


            ' TEM QUE CHECKAR SE JA TEM DADOS NO EXERCICIO SEGUINTE !

            If objCadastro_Iptu.VerificaExercicioSeguinte(TxtExercicio.Text) > 0 Then

                ' Answering Yes sets WkMsgRecalculo to "S"; answering No leaves it empty, and
                ' Gravar still runs.
                If MsgBox("Consta dados para o exercício seguinte, atualizar?", vbYesNo) = vbYes Then
                    WkMsgRecalculo = "S"
                Else
                    WkMsgRecalculo = ""
                End If

            End If

            With objCadastro_Iptu

                If Wstatus = "N" Then


                    ' Only new records check the exercise and cadastro key. A change keeps its key
                    ' because BtAlterar disabled TxtCadastro.
                    If .VerificaChave(TxtExercicio.Text, TxtCadastro.Text) > 0 Then

                        MsgBox("Registro Duplicado!")

                        Exit Sub

                    End If

                End If

                ' The arguments are positional and must follow the order Gravar expects. Combos
                ' give their SelectedValue codes, except Secao, Face and Lado, which pass their
                ' visible Text.
                .Gravar(TxtExercicio.Text, TxtCadastro.Text, TxtInscricao.Text, TxtUnidade.Text, CmbCodigo_TipoImovel.SelectedValue, TxtRegistro_Cartorio.Text, TxtData_Construcao.Text, CmbContribuinte.SelectedValue, TxtCompromissario.Text, CmbLogradouro.SelectedValue, TxtNumero.Text, CmbCodigo_Setor.SelectedValue, TxtComplemento.Text, TxtBairro.Text, _
                TxtLoteamento.Text, TxtQuadra.Text, TxtLote_Inscricao.Text, TxtLote_Escritura.Text, CmbUf.SelectedValue, CmbCidade.SelectedValue, TxtCep.Text, TxtEndereco_Entrega.Text, TxtNumero_Entrega.Text, TxtBairroEntrega.Text, TxtComplementoEntrega.Text, CmbUfEntrega.SelectedValue, CmbCidadeEntrega.SelectedValue, TxtCepEntrega.Text, TxtTel_Contato.Text, TxtDesconto_ValorVenal.Text, TxtDesconto_Iptu.Text, _
                TxtDesconto_Tsu.Text, CmbCodigo_Isencao.SelectedValue, TxtTerreno.Text, TxtFracao_Terreno.Text, TxtEdificacao.Text, TxtEdificacao_Unidade.Text, TxtTestada_Imovel.Text, TxtTestada_Taxa.Text, TxtTopografia.Text, TxtPedologia.Text, TxtFrente.Text, CmbCodigo_TipodeConstrucao.SelectedValue, CmbCodigo_EstadoConservacao.SelectedValue, _
                WkMsgRecalculo, CmbSecao.Text, CmbFace.Text, TxtCodigoCompromissario.Text, CmbLado.Text, vwsituacao)

                ' Only a record opened through BtAlterar has a non-zero previous contributor, so a
                ' new record never records a transfer.
                If WIContribAnterior > 0 Then

                    WIContribAtual = TxtContribuinte.Text


                    If WIContribAnterior <> WIContribAtual Then

                        'atualiza contribuinte no financeiro 
                        AtualizaContribuinteFinanceiro(2, TxtCadastro.Text, WIContribAnterior, WIContribAtual)


                        ' Records the owner change for system 2 and returns the id of the new
                        ' transfer entry.
                        wk_id = objGeral.GravarTransFerencia(2, TxtExercicio.Text, TxtCadastro.Text, WIContribAnterior, WIContribAtual)

                        If wk_id > 0 Then

                            ' DefaultButton2 makes No the default answer, so pressing Enter skips
                            ' the receipt.
                            If MsgBox("Deseja Imprimir Recibo de Transferência de Proprietário?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                                Dim rptTransf As New Stimulsoft.Report.StiReport
                                ' The template's stored data sources are replaced by a single SQL
                                ' source named "fonte_dados", built from rel_caminho, so the
                                ' report queries the configured connection.
                                rptTransf.Load(wk_caminho_rel & "\rel_transferencia_iptu.mrt")

                                rptTransf.Dictionary.Databases.Clear()
                                rptTransf.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))


                                ' The user variable and the transfer id must be set before Compile
                                ' so that the compiled report uses them when it is shown.
                                rptTransf.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                rptTransf("id") = wk_id

                                rptTransf.Compile()

                                rptTransf.Show()


                            End If

                        End If


                    End If

                End If


                ' A non-empty Wvinculo means the links were edited. They are removed and then
                ' written again for the cadastro, and the flag is cleared afterwards so the next
                ' save does not repeat this.
                If Wvinculo <> "" Then

                    'deletar vinculos

                    objCadastro_Iptu.DeletaRegistroVinculos(TxtCadastro.Text)

                    'grava vinculos
                    objCadastro_Iptu.GravarVinculos(TxtCadastro.Text)

                End If

                Wvinculo = ""

                ' Turns the calculation group back on, since BtAlterar may have disabled it.
                Me.GrBoxCalculo.Enabled = True
                CadSis.BotaoInicio(ToolBotoes, Frame)
                btObservacoes.Enabled = True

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

        Catch fi As Exception

            MsgBox("Erro na Gravação!" & vbCrLf & fi.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Puts the current record into edit mode; both the cadastro and the exercise must be filled.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click

        If WkControlaFormulario = "S" Then
            If VerificaFormularioAcao(WkCodUsuario, Me.Name, "alterar") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If

        If TxtCadastro.Text = "" Or TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub


        End If

        Wstatus = "A"
        ' The key is locked so that the save updates the same record.
        TxtCadastro.Enabled = False

        ' For firm codes other than 96 and 11, an existing calculation for this exercise and
        ' cadastro locks the calculation group; those two codes keep it editable.
        If WkCodFirma <> 96 Then
            If WkCodFirma <> 11 Then

                If objCadastro_Iptu.VerificaCalculo(TxtExercicio.Text, TxtCadastro.Text) > 0 Then
                    GrBoxCalculo.Enabled = False
                End If
            End If
        End If

        ' The same call BtExcluir makes before deleting, here made as editing begins.
        objCadastro_Iptu.GravarTabelaAlteracao(TxtExercicio.Text, TxtCadastro.Text)
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

        ' The block below can turn observations back on if BtNovo stays enabled after the toolbar
        ' switch.
        btObservacoes.Enabled = False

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

        ' Saves the contributor code at the start of editing; BtSalvar compares it with the
        ' current code to detect an owner change.
        WIContribAnterior = TxtContribuinte.Text

    End Sub

    ''' <summary>
    ''' Toggles the query panel: if it is hidden, the grid is loaded and the panel shown; if it is
    ''' visible, the panel is hidden and the toolbar restored.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        If WkControlaFormulario = "S" Then
            If VerificaFormularioAcao(WkCodUsuario, Me.Name, "pesquisar") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If

        If PainelConsulta.Visible = False Then

            ' The splash is shown while the grid loads, and Finally closes it even when loading
            ' throws. DoEvents lets the splash draw itself first.
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Application.DoEvents()
            Try

            ' Puts the panel at a fixed spot, 52 pixels from the top, just below the toolbar area.
            PainelConsulta.Top = 52
            PainelConsulta.Left = 0

            CadSis.BotaoPesquisa(ToolBotoes, Frame)

            If BtNovo.Enabled = False Then
                btDuplicar.Enabled = False
                btObservacoes.Enabled = False
            Else
                btDuplicar.Enabled = True
                btObservacoes.Enabled = True
            End If

            ' Fills the query grid for the exercise; Carregar later reads the row that has focus
            ' in GridView1.
            objCadastro_Iptu.AlimentaGrid(GridConsulta, GridView1, TxtExercicio.Text)

            PainelConsulta.Visible = True
            Application.DoEvents()
            Finally
            SplashScreenManager.CloseForm()
            End Try

        Else


            CadSis.BotaoInicio(ToolBotoes, Frame)
            btObservacoes.Enabled = True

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


            PainelConsulta.Visible = False


        End If

    End Sub

    ''' <summary>
    ''' Drops the current edit by clearing Wstatus and the form, then turns the calculation group
    ''' back on.
    ''' </summary>
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click

        Wstatus = ""
        objCadastro_Iptu.limpar("")
        GrBoxCalculo.Enabled = True
        CadSis.BotaoInicio(ToolBotoes, Frame)
        btObservacoes.Enabled = True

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

    End Sub

    ''' <summary>
    ''' Deletion needs permission, the user's confirmation and no financial records for system 2.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        If WkControlaFormulario = "S" Then
            If VerificaFormularioAcao(WkCodUsuario, Me.Name, "excluir") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If

        If TxtCadastro.Text <> "" Then

            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then

                ' A positive count of financial records for this cadastro blocks the deletion
                ' before anything is removed.
                If Global_Verifica_Exclusao(2, TxtCadastro.Text) > 0 Then

                    MsgBox("Cadastro não pode ser excluido, consta registro no financeiro!")
                    Exit Sub

                End If

                ' atualiza versão

                objCadastro_Iptu.GravarTabelaAlteracao(TxtExercicio.Text, TxtCadastro.Text)

                ' The record and its points are removed by exercise and cadastro, and the links by
                ' cadastro alone.
                objCadastro_Iptu.DeletaRegistro(TxtExercicio.Text, TxtCadastro.Text)


                objCadastro_Iptu.DeletaPontosIptu(TxtExercicio.Text, TxtCadastro.Text)

                'deletar vinculos

                objCadastro_Iptu.DeletaRegistroVinculos(TxtCadastro.Text)


                objCadastro_Iptu.limpar("")


            End If

            ' The toolbar is reset whether or not the user confirmed the deletion.
            CadSis.BotaoInicio(ToolBotoes, Frame)
            btObservacoes.Enabled = True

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

        Else

            MsgBox("Registro Não Encontrado para Exclusão!")

        End If

    End Sub

    ''' <summary>
    ''' First and last need only the exercise; next and previous also need the current cadastro and
    ''' do nothing while it is empty.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCadastro_Iptu.MoveUltimo(TxtExercicio.Text)

    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click

        If TxtCadastro.Text <> "" Then
            objCadastro_Iptu.moveproximo(TxtExercicio.Text, TxtCadastro.Text)

        End If

    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click

        If TxtCadastro.Text <> "" Then
            objCadastro_Iptu.moveanterior(TxtExercicio.Text, TxtCadastro.Text)
        End If

    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCadastro_Iptu.MovePrimeiro(TxtExercicio.Text)
    End Sub


    ''' <summary>
    ''' Closes the shared conn_temp connection when the form closes.
    ''' </summary>
    Private Sub FrmCadastro_Iptu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        conn_temp.Close()
    End Sub

    ''' <summary>
    ''' F1 opens FrmCadastros as a modal dialog, filled with the contributor code, a "code-name"
    ''' label, system "2" and the cadastro. This only happens while Novo is enabled and a
    ''' contributor is filled in.
    ''' </summary>
    Private Sub FrmCadastro_Iptu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.F1 Then

            If BtNovo.Enabled = True And TxtContribuinte.Text <> "" Then

                FrmCadastros.TxtContribuinte.Text = TxtContribuinte.Text
                FrmCadastros.TxtNomeContribuinte.Text = TxtContribuinte.Text + "-" + CmbContribuinte.Text
                FrmCadastros.TxtSistema.Text = "2" ' necessario para permitir incluir para todos os sistemas 
                FrmCadastros.TxtCadastro.Text = TxtCadastro.Text
                FrmCadastros.ShowDialog()

            End If


        End If


    End Sub

End Class
