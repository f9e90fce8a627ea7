''' <summary>
''' Edits service orders. Saving validates the inputs, stores the order through objIptuOS and, when
''' the total is positive and no slip is recorded yet, writes the financial rows through objGeral
''' and offers the payment-slip form. Status carries the mode set by New ("N") or Alter ("A") into
''' Gravar, and Cancel resets it. Occurrence index 0 means sistema 2 with a required linkage
''' cadastro; any other index means sistema 6 and hides that group. The same split chooses the
''' service list, the value lookup, the parcel rule and the report Imprimir builds. The contributor
''' and linkage text boxes and their combos keep each other in sync through paired TextChanged,
''' SelectedIndexChanged and LostFocus handlers.
''' </summary>
Public Class FrmIptuOS
    ''' <summary>
    ''' Mode handed to Gravar: "N" after New, "A" after Alter, "" after Cancel. BtSalvar never
    ''' resets it, so saving again after a save reuses the last mode.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' Return values of calls such as Limpar, Carregar and the Move methods are not used here, so
    ''' any change to the displayed record happens inside this object.
    ''' </summary>
    Protected objIptuOS As New dbIptuOS
    ''' <summary>
    ''' Supplies the next bank number and writes the financial rows in BtSalvar, and nothing else on
    ''' this form.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Starts a new order in mode "N" and clears the form. Focus goes to the occurrence combo
    ''' because that choice decides which groups, services and parcel rules apply.
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objIptuOS.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        cmbOcorrencia.Focus()
    End Sub
    ''' <summary>
    ''' Both contributor lists and the sistema 2 services are filled before Limpar runs, so the
    ''' default occurrence opens with its service list loaded and the toolbar in browse state.
    ''' </summary>
    Private Sub FrmIptuOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objIptuOS.AlimentaContribuinteLig()
        objIptuOS.AlimentaContribuinteReq()
        objIptuOS.AlimentaServico(2)
        BotaoInicio(ToolBotoes, Frame)
        objIptuOS.Limpar()
        ' Only the label text depends on this global; the data loaded is the same either way.
        If WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If
        dtDataAbertura.Focus()
    End Sub
    ''' <summary>
    ''' Each validation shows a message, focuses the failing control and exits before anything is
    ''' written. The order of steps after that is: derive the billing fields, confirm, save the
    ''' order, then write the financial rows, offer the slip and offer the order print.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            Dim resposta As String = ""
            Dim MsgOs As String = ""
            Dim qtdParcelas As Integer
            qtdParcelas = 1
            Dim nossoNumero As Double = 0
            Dim sistema As Integer = 0
            Dim seqcod As Double = 0
            Dim lancaGuia As String = ""

            If cmbServico.SelectedIndex = -1 Then
                MsgBox("Informe o Serviço!", MsgBoxStyle.Critical)
                cmbServico.Focus()
                Exit Sub
            End If

            If cmbOcorrencia.SelectedIndex = -1 Then
                MsgBox("Informe a Ocorrência!", MsgBoxStyle.Critical)
                cmbOcorrencia.Focus()
                Exit Sub
            End If

            ' Both boxes must hold some text. Their numeric value is only checked later by CDec,
            ' which sends non-numeric text to the Catch block.
            If txtValorServico.Text = "" Or TxtValorTotal.Text = "" Then
                MsgBox("Informe o Valor do Serviço e Valor Total do Serviço!", MsgBoxStyle.Critical)
                txtValorServico.Focus()
                Exit Sub
            End If

            ' A parcel count is demanded only when the total text is not exactly "0,00". For
            ' example, total "0,00" with an empty count passes here, and the count becomes 1
            ' further down.
            If txtQtdParcelas.Text = "" And TxtValorTotal.Text <> "0,00" Then
                MsgBox("Informe a Quantidade de Parcelas!", MsgBoxStyle.Critical)
                txtQtdParcelas.Focus()
                Exit Sub
            End If

            If cmbPrioridade.SelectedIndex = -1 Then
                MsgBox("Informe a Prioridade!", MsgBoxStyle.Critical)
                cmbPrioridade.Focus()
                Exit Sub
            End If

            ' Index 0 gives sistema 2 and requires a linkage cadastro. Every other index gives
            ' sistema 6 with no cadastro check, matching the group visibility set in
            ' cmbOcorrencia_SelectedIndexChanged.
            If cmbOcorrencia.SelectedIndex = 0 Then
                sistema = 2
                If txtCadastroLigacao.Text = "" Then
                    MsgBox("Informe o Cadastro de Ligação!", MsgBoxStyle.Critical)
                    txtCadastroLigacao.Focus()
                    Exit Sub
                End If
            Else
                sistema = 6
            End If

            ' The combo's text is checked here, not txtContribuinteReq, although the financial
            ' writes later read the text box.
            If cmbContribuinteReq.Text = "" Then
                MsgBox("Contribuinte Requerente Inválido!")
                cmbContribuinteReq.Focus()
                Exit Sub
            End If

            Dim valorTotal As Decimal
            valorTotal = 0.0
            ' CDec throws on text it cannot convert, and that ends in the Catch block with "Erro
            ' na Gravação!" before anything is saved.
            valorTotal = CDec(TxtValorTotal.Text)

            If txtQtdParcelas.Text = "" Then
                ' The default of 1 is written back into the box because Gravar and the later CInt
                ' read the box, not a variable.
                txtQtdParcelas.Text = 1
            End If

            ' Billing year and month always come from the due date and overwrite whatever was
            ' typed. For example, a due date in March of year Y stores Y and 3.
            TxtAnoCobranca.Text = Year(TxtVencimento.Value)
            TxtMesCobranca.Text = Month(TxtVencimento.Value)

            If TxtQuantidade.Text = "" Then
                TxtQuantidade.Text = 0
            End If


            ' The confirmation appears only for a positive total with no slip flag yet. Answering
            ' No exits before Gravar, so nothing is stored.
            If CDec(TxtValorTotal.Text) > 0 And TxtGuiaLancada.Text = "" Then
                If MsgBox("Confirma geração da guia para o vencimento: " & TxtVencimento.Value & "?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
            End If


            With objIptuOS

                ' A linkage order that will get its first slip takes its parcel number from
                ' BuscaParcela, keyed by cadastro and the due date's year and month. Every other
                ' case uses parcel 1, as the disabled parcel box for sistema 6 also enforces.
                If CDec(TxtValorTotal.Text) > 0 And TxtGuiaLancada.Text = "" And cmbOcorrencia.SelectedIndex = 0 Then
                    TxtParcela.Text = .BuscaParcela(txtCadastroLigacao.Text, Year(TxtVencimento.Value), Month(TxtVencimento.Value))
                Else
                    TxtParcela.Text = 1
                End If

                ' lancaGuia is "S" for any positive total, even when TxtGuiaLancada already shows
                ' a slip. Only Gravar receives it.
                If CDec(TxtValorTotal.Text) > 0 Then
                    lancaGuia = "S"
                Else
                    lancaGuia = ""
                End If

                ' Gravar gets the displayed values as they stand. Only the exact reply "Erro"
                ' counts as failure, and the reply is never shown to the user.
                MsgOs = .Gravar(txtID.Text, dtDataAbertura.Value, cmbServico.SelectedValue, cmbOcorrencia.SelectedIndex, txtCadastroLigacao.Text, txtObservacao.Text, txtValorServico.Text, txtQtdParcelas.Text, cmbPrioridade.SelectedIndex, dtPrevisaoConclusao.Value, cmbContribuinteReq.SelectedValue, TxtAnoCobranca.Text, TxtMesCobranca.Text, Status, TxtVencimento.Value, TxtParcela.Text, TxtQuantidade.Text, TxtValorTotal.Text, TxtHorimetroInicial.Text, TxtHorimetroFinal.Text, lancaGuia, sistema)

                ' Financial rows are written only after a successful save of an order with a
                ' positive total that has no recorded slip.
                If MsgOs <> "Erro" And CDec(TxtValorTotal.Text) > 0 And TxtGuiaLancada.Text = "" Then

                    ' Only a single parcel is handled. For a count above 1 the order is saved but
                    ' this form writes no financial rows.
                    qtdParcelas = CInt(txtQtdParcelas.Text)

                    If qtdParcelas = 1 Then
                        ' The bank number is fetched before the rows are written, so the same
                        ' number goes into GravarFinanceiro.
                        nossoNumero = CDbl(objGeral.BuscaNossoNumero())

                        ' For sistema 6 a receipt record is created first, described as linked to
                        ' this order's id, and its returned code becomes the sequence key. For
                        ' sistema 2 the linkage cadastro number itself is the key.
                        If sistema = 6 Then
                            seqcod = objIptuOS.GravarRecDiver(dtDataAbertura.Value, txtContribuinteReq.Text, TxtValorTotal.Text, "vinculado a OS-" & txtID.Text, TxtVencimento.Value)
                        Else
                            seqcod = CDbl(txtCadastroLigacao.Text)
                        End If

                        ' The arguments 0 and 1 are the same debt and sub-debt codes that are
                        ' later put into the slip form. An empty reply is treated as success.
                        resposta = objGeral.GravarFinanceiro(txtContribuinteReq.Text, sistema, seqcod, Year(TxtVencimento.Value), Month(TxtVencimento.Value), TxtParcela.Text, 0, 1, TxtValorTotal.Text, TxtVencimento.Value, nossoNumero)

                        If resposta = "" Then
                            ' The detail row with the service code is written only after the
                            ' header row succeeded, so a failed header never leaves a detail row.
                            resposta = objGeral.GravarFinanceiroSeq(sistema, seqcod, Year(CDate(TxtVencimento.Text)), Month(TxtVencimento.Value), TxtParcela.Text, 0, 1, cmbServico.SelectedValue, TxtValorTotal.Text, TxtVencimento.Value)
                        End If

                        ' This flag is set only when resposta is empty. From then on, saving
                        ' this record skips the confirmation prompt and slip generation.
                        If resposta = "" And TxtGuiaLancada.Text = "" Then
                            TxtGuiaLancada.Text = "S"
                        End If

                        ' The slip is offered only when both writes replied empty.
                        If resposta = "" Then
                            If MsgBox("Deseja Emitir Guia de Pagamento?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                                ' The slip form is filled with exactly the keys used for the
                                ' financial rows: contributor, sistema, sequence key, year, month,
                                ' parcel, debt 0 and sub-debt 1. Any change to those arguments
                                ' must be mirrored here.
                                My.Forms.FrmEmissaoBoleto.TxtContribuinte.Text = txtContribuinteReq.Text
                                My.Forms.FrmEmissaoBoleto.TxtSistema.Text = sistema
                                My.Forms.FrmEmissaoBoleto.TxtSeqSistema.Text = seqcod
                                My.Forms.FrmEmissaoBoleto.TxtAno.Text = Year(CDate(TxtVencimento.Text))
                                My.Forms.FrmEmissaoBoleto.TxtMes.Text = Month(TxtVencimento.Value)
                                My.Forms.FrmEmissaoBoleto.TxtParcela.Text = TxtParcela.Text
                                My.Forms.FrmEmissaoBoleto.TxtCdDivida.Text = "0"
                                My.Forms.FrmEmissaoBoleto.TxtCdSubDivida.Text = "1"
                                My.Forms.FrmEmissaoBoleto.TxtDescricao_Debito.Text = cmbServico.Text & " - Serviços"
                                My.Forms.FrmEmissaoBoleto.TxtTipo.Text = "diversos"
                                My.Forms.FrmEmissaoBoleto.TxtDataDocumento.Text = dtDataAbertura.Value
                                ' ShowDialog blocks until the slip form closes, so the order-print
                                ' prompt below always comes afterwards.
                                My.Forms.FrmEmissaoBoleto.ShowDialog()

                            End If
                        End If
                    Else
                    End If
                End If

                ' This runs after every save that did not throw, whatever the financial outcome.
                ' It re-enables GrLig, which Alter disabled; Visible is left as it is, so the
                ' group stays hidden for sistema 6.
                BotaoInicio(ToolBotoes, Frame)
                Me.GrLig.Enabled = True
                Me.GrOS.Enabled = True

                ' Imprimir builds its query from txtID, so the printout shows the order as it is
                ' stored under that id.
                If MsgBox("Deseja Emitir ordem de serviço?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Imprimir()
                End If
            End With

        Catch ex As Exception
            ' Steps finished before the exception are not undone here. For example, if Gravar
            ' succeeded and GravarFinanceiro threw, the order remains stored without its financial
            ' rows.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Alter needs a loaded record. It disables the linkage group so the cadastro, which keys the
    ''' financial rows, cannot change during the edit.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If txtID.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            Me.GrLig.Enabled = False
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    ''' <summary>
    ''' Guards run in order: confirmation, payment check, open movement, then closed year. Only
    ''' after all pass are the order and its financial detail deleted.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If txtID.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The payment lookup uses the same keys as the financial rows. Val turns an empty
                ' cadastro into 0, as for sistema 6, and any count above 0 blocks the deletion.
                Dim pgto = objIptuOS.VerificaPagamento(CDbl(txtContribuinteReq.Text), Val(txtCadastroLigacao.Text), Me.TxtVencimento.Value.Year, Me.TxtVencimento.Value.Month, CInt(TxtParcela.Text))
                If pgto > 0 Then
                    MsgBox("Erro na Exclusão!, Guia consta Pagamento ou Incrita em dívida ativa!")
                    Exit Sub
                End If

                ' VerificaMovimento refreshes WkMovimento and WkEncerrado, which are read right
                ' after it; calling it later would test stale values.
                VerificaMovimento()

                If IsNothing(WkMovimento) Then
                    MsgBox("Favor Abrir Movimento!")
                    Exit Sub
                Else

                    ' Only whole years are compared. With a closing date in year Y, a due date in
                    ' Y-1 is blocked but a due date in Y passes.
                    If IsDate(WkEncerrado) AndAlso Year(TxtVencimento.Value) < Year(WkEncerrado.Value) Then
                        MsgBox("Erro na Exclusão, movimento encerrado!")
                        Exit Sub
                    End If
                End If

                ' The order is removed before its financial detail, using the same keys that were
                ' checked for payment.
                objIptuOS.DeletaRegistro(txtID.Text)
                objIptuOS.DeletaFinanSeq(CDbl(txtContribuinteReq.Text), Val(txtCadastroLigacao.Text), Me.TxtVencimento.Value.Year, Me.TxtVencimento.Value.Month, CInt(TxtParcela.Text))
                objIptuOS.Limpar()
            End If
            ' The toolbar returns to browse state even when the user declined the deletion.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    ''' <summary>
    ''' Discards the edit by clearing the form and the mode; nothing is written.
    ''' </summary>
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objIptuOS.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    ''' <summary>
    ''' This handles BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        ' The data object is asked for the first record with no anchor, so this works even when
        ' nothing is loaded.
        objIptuOS.MovePrimeiro()
    End Sub
    ''' <summary>
    ''' This handles BtUltimo and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objIptuOS.MoveUltimo()
    End Sub
    ''' <summary>
    ''' Previous and Next need the current id as an anchor, so with no loaded record nothing
    ''' happens.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If txtID.Text <> "" Then
            objIptuOS.MoveAnterior(txtID.Text)
        End If
    End Sub
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If txtID.Text <> "" Then
            objIptuOS.MoveProximo(txtID.Text)
        End If
    End Sub

    Private Sub txtValorServico_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorServico.TextChanged
        ' The box is reformatted as currency on every change, which is why other code compares it
        ' with the text "0,00".
        TextBoxMoeda(txtValorServico)
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects, and setting Handled drops that keystroke. The
    ''' boxes below repeat the same filter.
    ''' </summary>
    Private Sub txtValorServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorServico.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Digits only, so the later CInt on the parcel count gets numeric text.
    ''' </summary>
    Private Sub txtQtdParcelas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQtdParcelas.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The same button toggles the search panel. Opening it shows the splash while the grid loads,
    ''' and DoEvents lets the splash paint before the load blocks the UI thread.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            System.Windows.Forms.Application.DoEvents()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            objIptuOS.AlimentaGrid(GridConsulta, GridView1)
            System.Windows.Forms.Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

        Else
            ' A second click hides the panel without loading anything.
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Loads the grid's focused row by its "id" cell; Val and CInt turn non-numeric text into 0.
    ''' Any exception, including one from having no focused row, shows the message and leaves the
    ''' form unchanged.
    ''' </summary>
    Public Sub Carregar()
        Try
            objIptuOS.Carregar(CInt(Val(GridView1.GetFocusedRowCellValue("id").ToString)))

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    ''' <summary>
    ''' There is no Handles clause, so this runs only if attached with AddHandler.
    ''' GridConsulta_DoubleClick does the same work with a row-count guard.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub txtContribuinteReq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContribuinteReq.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty reply from BuscaContribuinte means the contributor exists. Setting the combo's
    ''' value then fires its SelectedIndexChanged, which writes the value back into this box.
    ''' </summary>
    Private Sub txtContribuinteReq_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContribuinteReq.LostFocus
        If txtContribuinteReq.Text <> "" Then
            Dim resp As String = objIptuOS.BuscaContribuinte(txtContribuinteReq.Text)
            If resp = "" Then

                cmbContribuinteReq.SelectedValue = CInt(Val(txtContribuinteReq.Text))

            Else
                ' Clearing the box fires TextChanged, which also deselects the combo before focus
                ' returns.
                MsgBox("Contribuinte não Cadastrado!")
                txtContribuinteReq.Text = ""
                txtContribuinteReq.Focus()
            End If
        End If
    End Sub

    Private Sub txtContribuinteReq_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContribuinteReq.TextChanged
        If txtContribuinteReq.Text = "" Then
            ' Keeps the combo from showing a contributor once the code is erased.
            cmbContribuinteReq.SelectedValue = -1
        End If
    End Sub

    Private Sub cmbContribuinteReq_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbContribuinteReq.KeyUp
        ' Delete clears both controls together so they never disagree.
        If e.KeyCode = Keys.Delete Then
            cmbContribuinteReq.SelectedIndex = -1
            txtContribuinteReq.Text = ""
        End If
    End Sub

    Private Sub cmbContribuinteReq_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbContribuinteReq.SelectedIndexChanged
        Try
            ' Any failure converting SelectedValue, for example when nothing is selected, is
            ' ignored and the box keeps its text.
            txtContribuinteReq.Text = cmbContribuinteReq.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtCadastroLigacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadastroLigacao.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup pattern as the requester, keyed by linkage cadastro. It also loads the property
    ''' data through CarregaCadLigacao.
    ''' </summary>
    Private Sub txtCadastroLigacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCadastroLigacao.LostFocus
        If txtCadastroLigacao.Text <> "" Then
            Dim resp As String = objIptuOS.BuscaContribuinteLig(txtCadastroLigacao.Text)
            If resp = "" Then
                cmbContribuinteLig.SelectedValue = CLng(Val(txtCadastroLigacao.Text))
                objIptuOS.CarregaCadLigacao(txtCadastroLigacao.Text)
            Else
                MsgBox("Contribuinte não Cadastrado para a ligação selecionada!")
                txtCadastroLigacao.Text = ""
                txtCadastroLigacao.Focus()
            End If
        End If
    End Sub

    Private Sub txtCadastroLigacao_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCadastroLigacao.TextChanged
        If txtCadastroLigacao.Text = "" Then
            ' Erasing the cadastro also clears the property data loaded for it.
            objIptuOS.LimparCadLigacao()
        End If
    End Sub


    Private Sub cmbContribuinteLig_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbContribuinteLig.KeyUp
        If e.KeyCode = Keys.Delete Then
            cmbContribuinteLig.SelectedIndex = -1
            txtCadastroLigacao.Text = ""
        End If
    End Sub

    Private Sub cmbContribuinteLig_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbContribuinteLig.SelectedIndexChanged
        Try
            ' Setting the text does not load the property; the CarregaCadLigacao call here does,
            ' on every selection change. After LostFocus sets the value, the load therefore runs
            ' twice.
            txtCadastroLigacao.Text = cmbContribuinteLig.SelectedValue
            objIptuOS.CarregaCadLigacao(txtCadastroLigacao.Text)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click
        ' Printing needs a loaded id, because Imprimir queries by it.
        If txtID.Text <> "" Then
            Imprimir()
        End If
    End Sub
    ''' <summary>
    ''' Loads the template for the occurrence and replaces the report's databases with a single
    ''' "fonte_dados" connection. It sets the usuario variable and overwrites the SQL of DataBand1's
    ''' source with a query for the current id, then compiles and shows the report. The template
    ''' must contain DataBand1 with an SQL source.
    ''' </summary>
    Sub Imprimir()
        ' Untyped, so Sistema is an Object; it holds only 2 or 6 when concatenated into the SQL.
        Dim Sistema

        Dim RelLig As New Stimulsoft.Report.StiReport

        If cmbOcorrencia.SelectedIndex = 0 Then
            RelLig.Load(wk_caminho_rel & "\rel_comprovante_solicitacao_servico_os.mrt")
        Else
            RelLig.Load(wk_caminho_rel & "\rel_comprovante_solicitacao_servico_os_diversos.mrt")
        End If

        RelLig.Dictionary.Databases.Clear()
        RelLig.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        RelLig.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario


        Dim RepBand As Stimulsoft.Report.Components.StiDataBand
        RepBand = RelLig.GetComponentByName("DataBand1")

        Dim RepSQL As Stimulsoft.Report.Dictionary.StiSqlSource
        RepSQL = RepBand.DataSource

        Dim Cadastro As String = ""

        ' The linkage query filters services by the year of the opening date and joins the
        ' property row of WkExercicio. The sistema 6 query filters services by WkExercicio itself.
        If cmbOcorrencia.SelectedIndex = 0 Then
            Sistema = 2
            Cadastro = "SELECT tb_iptu_os.id, c_requerente.codigo, c_requerente.nome, c_requerente.cpf, c_requerente.rg, c_requerente.cnpj, c_requerente.logradouro AS logradouro_r, c_requerente.numero AS numero_r, c_requerente.complemento AS complemento_r, c_requerente.bairro AS bairro_r, c_requerente.cep AS cep_r, cidade_r.CidNome AS cidade_r, uf_r.EstadoSigla AS uf_r, tb_cadastro_iptu.cadastro AS codRequerente, c_ligacao.nome AS requerente, c_ligacao.logradouro AS logradouro_l, c_ligacao.numero AS numero_l, c_ligacao.complemento AS complemento_l, c_ligacao.bairro AS bairro_l, c_ligacao.cep AS cep_l, cidade_l.CidNome AS cidade_l, uf_l.EstadoSigla AS uf_l, tb_iptu_os.observacoes, tb_tributos.tributo AS codServico, tb_tributos.descricao AS servico, tb_iptu_os.data_hora_abertura, tb_usuario.nome AS usuario, tb_logradouro.nome AS rua_ligacao, tb_cadastro_iptu.numero AS n_ligacao, tb_cadastro_iptu.bairro AS bairro_ligacao, tb_cadastro_iptu.complemento, tb_iptu_os.valor_servico, tb_iptu_os.qtd_parcela,tb_iptu_os.previsao_conclusao,tb_iptu_os.valor_total " &
            "FROM tb_iptu_os LEFT JOIN tb_contribuinte AS c_requerente ON tb_iptu_os.contribuinte_requerente = c_requerente.codigo " &
            "LEFT JOIN tb_cadastro_iptu ON tb_iptu_os.cadastro_iptu = tb_cadastro_iptu.cadastro AND tb_cadastro_iptu.exercicio = " & WkExercicio & " " &
            "LEFT JOIN tb_contribuinte AS c_ligacao ON tb_cadastro_iptu.contribuinte = c_ligacao.codigo " &
            "LEFT JOIN tb_tributos ON tb_iptu_os.codigo_servico = tb_tributos.tributo AND tb_tributos.sistema = 2 " &
            "LEFT JOIN tb_cidades AS cidade_r ON c_requerente.cidade = cidade_r.CidadeID " &
            "LEFT JOIN tb_estados AS uf_r ON c_requerente.uf = uf_r.EstadoID AND cidade_r.EstadoID = uf_r.EstadoID " &
            "LEFT JOIN tb_usuario ON tb_iptu_os.usuario_abertura = tb_usuario.id " &
            "LEFT JOIN tb_logradouro ON tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo " &
            "LEFT JOIN tb_cidades AS cidade_l ON tb_cadastro_iptu.cidade = cidade_l.CidadeID " &
            "LEFT JOIN tb_estados AS uf_l ON tb_cadastro_iptu.uf = uf_l.EstadoID " &
            "WHERE tb_tributos.exercicio=year(tb_iptu_os.data_hora_abertura) and tb_tributos.sistema=" & Sistema & " and tb_iptu_os.id = " & Val(txtID.Text)

        Else
            Sistema = 6
            Cadastro = "SELECT tb_iptu_os.id, c_requerente.codigo, c_requerente.nome, c_requerente.cpf, c_requerente.rg, c_requerente.cnpj, c_requerente.logradouro AS logradouro_r, c_requerente.numero AS numero_r, c_requerente.complemento AS complemento_r, c_requerente.bairro AS bairro_r, c_requerente.cep AS cep_r, cidade_r.CidNome AS cidade_r, uf_r.EstadoSigla AS uf_r, tb_iptu_os.observacoes, tb_tributos.tributo AS codServico, tb_tributos.descricao AS servico, tb_iptu_os.data_hora_abertura, tb_usuario.nome AS usuario, tb_iptu_os.valor_servico, tb_iptu_os.qtd_parcela, tb_iptu_os.previsao_conclusao,tb_iptu_os.horimetro_inicial,tb_iptu_os.horimetro_final " &
            "FROM tb_iptu_os LEFT JOIN tb_contribuinte AS c_requerente ON tb_iptu_os.contribuinte_requerente = c_requerente.codigo " &
            "LEFT JOIN tb_tributos ON tb_iptu_os.codigo_servico = tb_tributos.tributo AND tb_tributos.sistema = " & Sistema & " " &
            "LEFT JOIN tb_cidades AS cidade_r ON c_requerente.cidade = cidade_r.CidadeID " &
            "LEFT JOIN tb_estados AS uf_r ON c_requerente.uf = uf_r.EstadoID AND cidade_r.EstadoID = uf_r.EstadoID " &
            "LEFT JOIN tb_usuario ON tb_iptu_os.usuario_abertura = tb_usuario.id " &
            "WHERE tb_tributos.exercicio = " & WkExercicio & " AND tb_tributos.sistema = " & Sistema & " AND tb_iptu_os.id = " & Val(txtID.Text)
        End If

        ' Val makes the id numeric before it reaches the SQL, and an empty id becomes 0.
        RepSQL.SqlCommand = Cadastro

        ' Compile must run after the SQL is replaced, or the report keeps the template's own
        ' command.
        RelLig.Compile()
        RelLig.Show()
    End Sub
    Private Sub txtQtdParcelas_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQtdParcelas.TextChanged

    End Sub

    Private Sub TxtAnoCobranca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoCobranca.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAnoCobranca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAnoCobranca.TextChanged

    End Sub

    Private Sub TxtMesCobranca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMesCobranca.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMesCobranca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMesCobranca.LostFocus

        If TxtMesCobranca.Text <> "" Then
            ' Accepts only months 1 through 12 and returns focus on a bad value, though the text
            ' is kept. BtSalvar later overwrites the month from the due date anyway.
            If CInt(TxtMesCobranca.Text) > 12 Or CInt(TxtMesCobranca.Text) < 1 Then
                MsgBox("Mês Inválido!")
                TxtMesCobranca.Focus()
            Else

            End If
        Else

        End If

    End Sub

    Private Sub TxtMesCobranca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMesCobranca.TextChanged

    End Sub
    Private Sub GridConsulta_Click(sender As Object, e As EventArgs) Handles GridConsulta.Click

    End Sub

    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick
        ' The row-count guard avoids loading from an empty grid.
        If GridView1.RowCount > 0 Then
            Carregar()
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The occurrence decides whether services of sistema 2 or 6 are priced. The value is filled
    ''' only while the box shows "0,00", so a typed value is never overwritten; lookup errors are
    ''' ignored.
    ''' </summary>
    Private Sub cmbServico_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbServico.SelectedIndexChanged
        Try
            Dim sistema As Integer = 2
            If cmbOcorrencia.SelectedIndex = 0 Then
                sistema = 2
            Else
                sistema = 6
            End If

            If txtValorServico.Text = "0,00" Then
                txtValorServico.Text = objIptuOS.BuscaValorServico(sistema, cmbServico.SelectedValue)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens FrmPesquisaContribuinte modally and copies its codContrib into the box and combo. A
    ''' Nothing or empty result only returns focus.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim contribuinte = New FrmPesquisaContribuinte
        Dim resultado As DialogResult = contribuinte.ShowDialog()
        Dim retornoCodContribuinte As String = contribuinte.codContrib
        If retornoCodContribuinte = Nothing Or retornoCodContribuinte = "" Then
            Me.txtContribuinteReq.Focus()
        Else
            Me.txtContribuinteReq.Text = retornoCodContribuinte
            Me.cmbContribuinteReq.SelectedValue = CInt(Val(retornoCodContribuinte))
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmPesquisaIptu modally and applies codContribA like the linkage LostFocus handler. An
    ''' unknown cadastro is left in the box without a message.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim frmIPTU As New FrmPesquisaIptu
        Dim resultado As DialogResult = frmIPTU.ShowDialog()
        Dim retornoCadastroIptu As String = frmIPTU.codContribA
        If retornoCadastroIptu = Nothing Or retornoCadastroIptu = "" Then
            Me.txtCadastroLigacao.Focus()
        Else
            Me.txtCadastroLigacao.Text = retornoCadastroIptu
            If Me.txtCadastroLigacao.Text <> "" Then
                Dim resp = objIptuOS.BuscaContribuinteLig(txtCadastroLigacao.Text)
                If resp = "" Then
                    cmbContribuinteLig.SelectedValue = CLng(Val(txtCadastroLigacao.Text))
                    objIptuOS.CarregaCadLigacao(txtCadastroLigacao.Text)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switching occurrence reloads the service list for sistema 2 or 6 and swaps the visible
    ''' group.
    ''' </summary>
    Private Sub cmbOcorrencia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOcorrencia.SelectedIndexChanged

        Try
            If cmbOcorrencia.SelectedIndex = 0 Then

                objIptuOS.AlimentaServico(2)

                GrLig.Enabled = True
                GrLig.Visible = True
                GrDiversos.Enabled = False
                GrDiversos.Visible = False
                TxtParcela.Enabled = True
            Else
                objIptuOS.AlimentaServico(6)

                GrLig.Enabled = False
                GrLig.Visible = False
                GrDiversos.Enabled = True
                GrDiversos.Visible = True
                ' Leaving the linkage case clears the property data and fixes the parcel at 1,
                ' matching the parcel rule in BtSalvar for sistema 6.
                objIptuOS.LimparDadosImovel()
                TxtParcela.Text = "1"
                TxtParcela.Enabled = False
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' There is no Handles clause, so this runs only if attached with AddHandler.
    ''' </summary>
    Private Sub TxtQuantidade_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBoxMoeda(TxtQuantidade)
    End Sub

    Private Sub TxtValorTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorTotal.TextChanged
        ' Currency formatting here produces the "0,00" text that BtSalvar compares against.
        TextBoxMoeda(TxtValorTotal)
    End Sub

    Private Sub TxtValorTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorTotal.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtQuantidade_TextChanged_1(sender As Object, e As EventArgs) Handles TxtQuantidade.TextChanged

    End Sub

    Private Sub TxtQuantidade_LostFocus(sender As Object, e As EventArgs) Handles TxtQuantidade.LostFocus
        ' The total is the unit value times the quantity, for example 12,50 × 3 = 37,50. With a
        ' zero value or no quantity the total becomes 0.
        If CDec(txtValorServico.Text) > 0 And TxtQuantidade.Text <> "" Then
            TxtValorTotal.Text = CDec(txtValorServico.Text) * CInt(TxtQuantidade.Text)
        Else
            TxtValorTotal.Text = 0
        End If
    End Sub

    Private Sub TxtHorimetroInicial_TextChanged(sender As Object, e As EventArgs) Handles TxtHorimetroInicial.TextChanged

    End Sub

    ''' <summary>
    ''' Digits only for the initial hour-meter reading, which Gravar receives as text.
    ''' </summary>
    Private Sub TxtHorimetroInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtHorimetroInicial.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtHorimetroFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtHorimetroFinal.TextChanged

    End Sub

    ''' <summary>
    ''' Digits only for the final hour-meter reading, which Gravar receives as text.
    ''' </summary>
    Private Sub TxtHorimetroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtHorimetroFinal.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
