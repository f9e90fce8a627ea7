''' <summary>
''' Lets a user issue a tax clearance certificate (negative, or positive with negative effect) for a
''' cadastro within a chosen sistema, then print it. The shared objCertidaoNegativa object fills and
''' clears the form's controls and does the debt checks and saving, while objGeral handles the
''' billing records. Saving runs the field checks, then the debt and installment queries, then the
''' open-movement check, and only then numbers and writes the certificate. A successful save puts
''' the new id in TxtId and the kind in TxtTipo. The print button loads the certificate text from
''' those values, and Button2 then bills the fee and shows the report.
''' </summary>
Public Class FrmCertidaoNegativa
    Protected objCertidaoNegativa As New dbCertidaoNegativa()
    Protected objGeral As New dbGeral()
    Dim Status As String = ""
  
    Private Sub FrmCertidaoNegativa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The three lists are filled before any value is chosen below, so that setting
        ' SelectedValue on CmbSistema or CmbContribuinte can find a matching item.
        objCertidaoNegativa.AlimentaContribuinte()
        objCertidaoNegativa.AlimentaContribuinteCons()
        objCertidaoNegativa.AlimentaSistema()
        ' A non-empty TxtConsulta means the form was opened with a sistema code already in it. In
        ' that case it goes straight into new-certificate mode with that cadastro loaded, instead
        ' of the idle toolbar state.
        If TxtConsulta.Text = "" Then
            objCertidaoNegativa.Limpar()
            BotaoInicio(ToolBotoes, Frame)
        Else
            Status = "N"
            BotaoNovoAlterar(ToolBotoes, Frame)
            TxtDataEmissao.Focus()
            ' CInt throws if TxtConsulta holds non-numeric text, so whoever sets it must put a
            ' sistema code there.
            CmbSistema.SelectedValue = CInt(TxtConsulta.Text)
            objCertidaoNegativa.BuscaDados(TxtExercicio.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCod_Contrib_Requerente.Text)
            ' BuscaDados fills TxtContribuinte with the cadastro's owner, and that owner becomes
            ' the default requester.
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
            TxtCod_Contrib_Requerente.Text = TxtContribuinte.Text
            ' The default validity is one calendar month after emission. For example, 15 Mar gives
            ' 15 Apr, and 31 Jan gives the last day of February, because AddMonths clamps to the
            ' month's end.
            TxtValidade.Value = TxtDataEmissao.Value.Date.AddMonths(1)
            ' Cleared once it has been used, so that later code sees the form as being in normal
            ' entry mode.
            TxtConsulta.Text = ""
        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Contrib_Requerente.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for any key it rejects. Marking the event as handled discards that
        ' keystroke, so only digits reach the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Contrib_Requerente.LostFocus
        If TxtCod_Contrib_Requerente.Text <> "" Then
            ' An empty string from BuscaContribuinte means the code was found. Any other return is
            ' treated as an invalid contributor.
            If objCertidaoNegativa.BuscaContribuinte(TxtCod_Contrib_Requerente.Text) = "" Then
                CmbContribuinte.SelectedValue = TxtCod_Contrib_Requerente.Text
            Else
                MsgBox("Contribuinte Inválido!")
                ' -1 clears the selection in the combo. The box is then emptied and refocused so
                ' the user must enter a valid code before moving on.
                CmbContribuinte.SelectedValue = -1
                TxtCod_Contrib_Requerente.Text = ""
                TxtCod_Contrib_Requerente.Focus()
            End If
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Keeps the code box in step with the combo. Any exception from the assignment or the
            ' lookup is swallowed, so the selection change still completes.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoNegativa.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCod_Contrib_Requerente_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Contrib_Requerente.TextChanged
        ' Clearing the code also clears the combo. This is the reverse direction of the sync that
        ' CmbContribuinte_SelectedIndexChanged does.
        If TxtCod_Contrib_Requerente.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Limpar empties the fields, and BotaoNovoAlterar switches the toolbar and Frame into
        ' editing mode.
        Status = "N"
        objCertidaoNegativa.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtDataEmissao.Focus()
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Cancel returns to the same state that Load sets up when TxtConsulta is empty.
        Status = ""
        objCertidaoNegativa.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Dim wkQuantidade As Integer = 0
        Dim wkRetorno As String = ""
        Dim objretorno As String = ""
        Dim wkTipo As String = ""
        Dim WkDestino As String = ""

        ' These checks return on the first failure, so the user sees one message at a time.
        ' Nothing is queried or written until all of them pass.
        If CmbContribuinte.Text = "" Then
            MsgBox("Requerente Obrigatório!")
            Return
        End If

        If CmbSistema.Text = "" Then
            MsgBox("Sistema Inválido!")
            Return
        End If

        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Inválido!")
            Return
        End If

        If TxtContribuinte.Text = "" Then
            MsgBox("Contribuinte do Cadastro Inválido!")
            Return
        End If


        ' Validity may equal the emission date, but it may not come before it.
        If TxtValidade.Value < TxtDataEmissao.Value Then
            MsgBox("Erro - Validade inferior a data de emissão!")
            Return
        End If

        Dim wkdebito As Integer = 0
        Dim wkincluirexercicio As String = ""
        ' The checkbox reaches the debt queries as a Boolean and Gravar as "S" or "N", and it is
        ' stored with the certificate.
        If (ChExercicio.Checked) Then
            wkincluirexercicio = "S"
        Else
            wkincluirexercicio = "N"
        End If
        ' Sistema 6 is the one the print handler maps to the CONTRIBUINTE texts. Its debt is
        ' checked per contributor; every other sistema is checked per cadastro.
        If CmbSistema.SelectedValue = 6 Then
            wkdebito = objCertidaoNegativa.ConsultaDebitoContribuinte(CmbSistema.SelectedValue, TxtCadastro.Text, TxtDataEmissao.Value.Date, ChExercicio.Checked)
        Else
            wkdebito = objCertidaoNegativa.ConsultaDebito(CmbSistema.SelectedValue,
                                                  TxtCadastro.Text, TxtDataEmissao.Value.Date, ChExercicio.Checked)

            ' The linked-cadastro query runs only when the cadastro's own debt is zero. A debt on
            ' the linked cadastro gets its own message and stops here.
            If wkdebito = 0 Then
                wkdebito = objCertidaoNegativa.ConsultaDebitoVinculado(CmbSistema.SelectedValue, TxtCadastro.Text, TxtDataEmissao.Value.Date, ChExercicio.Checked)
                If wkdebito > 0 Then
                    MsgBox("Consta divida em atraso para o cadastro vinculado!, Emissão Cancelada!")
                    Return
                End If
            End If
        End If

        ' This reached only for debt on the cadastro itself, or on the contributor for sistema 6.
        If wkdebito > 0 Then
            MsgBox("Consta divida em atraso para o cadastro, Emissão Cancelada!")
            Return
        End If

        ' Overdue installments always block. Installments not yet due only trigger a question, and
        ' a Yes marks the certificate as positive with negative effect.
        If CmbSistema.SelectedValue <> 6 Then
            Dim wkparcelamento As Integer = objCertidaoNegativa.ConsultaDebitoParcelamento(CmbSistema.SelectedValue,
                                                  TxtCadastro.Text, TxtDataEmissao.Value.Date)

            If wkparcelamento > 0 Then
                MsgBox("Consta Parcelamento em atraso para o cadastro, Emissão Cancelada!")
                Return
            End If

            Dim wkparcelamentofut As Integer = objCertidaoNegativa.ConsultaDebitoParcelamentoFut(CmbSistema.SelectedValue,
                                                   TxtCadastro.Text, TxtDataEmissao.Value.Date)

            If wkparcelamentofut > 0 Then
                ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
                ' emission.
                If MsgBox("Consta Parcelamento para vencer, Emitir Certidão Positiva com Efeito Negativa?",
                           MsgBoxStyle.DefaultButton2 +
                           MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return
                Else
                    ' "P" is what sends the save to the positive-certificate path. It makes the
                    ' print choose the positive report, and it causes the future installments to
                    ' be recorded against the new certificate.
                    wkTipo = "P"
                End If
            End If

        Else

            ' The same two installment checks as above, but queried by the cadastro's contributor,
            ' not by the cadastro.
            Dim wkparcelamento As Integer = objCertidaoNegativa.ConsultaDebitoParcelamentoContribuinte(TxtContribuinte.Text, TxtDataEmissao.Value.Date)
            If wkparcelamento > 0 Then
                MsgBox("Consta Parcelamento em atraso para o cadastro, Emissão Cancelada!")
                Return
            End If

            Dim wkparcelamentofut As Integer = objCertidaoNegativa.ConsultaDebitoParcelamentoFutContribuinte(TxtContribuinte.Text, TxtDataEmissao.Value.Date)
            If wkparcelamentofut > 0 Then
                If MsgBox("Consta Parcelamento para vencer, Emitir Certidão Positiva com Efeito Negativa?",
                           MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return
                Else
                    wkTipo = "P"
                End If
            End If
        End If


        'Abre movimento
        VerificaMovimento()
        ' WkMovimento is expected to be set by VerificaMovimento. If it stays Nothing, there is no
        ' open movement and nothing is saved.
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Return
        End If

        'Data de Emissao maior que menor data
        If TxtDataEmissao.Value.Date <= WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Return
        End If

        ' The certificate number is generated per exercicio only after every check has passed,
        ' just before the write.
        TxtNr_Certidao.Text = objCertidaoNegativa.codigoautomatico(TxtExercicio.Text)

        'Metodo gravação
        wkRetorno = objCertidaoNegativa.Gravar(TxtExercicio.Text, TxtNr_Certidao.Text, TxtCod_Contrib_Requerente.Text,
                                               TxtFinalidade.Text, TxtDataEmissao.Text, TxtValidade.Text,
                                               TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtEnderecoImovel.Text,
                                               TxtNumero.Text, TxtBairro.Text, TxtCep.Text, TxtCidade.Text, TxtUf.Text, TxtLocalizacao.Text,
                                               TxtInscricao_Municipal.Text, TxtDataAbertura.Text, TxtDadosAdicionais.Text, TxtNumero_Protocolo.Text,
                                               TxtValorVPredial.Text, TxtValorVTerritorial.Text, TxtValorVenalTotal.Text, TxtRegistro_Cartorio.Text,
                                               TxtQuadra.Text, TxtLote.Text, TxtTerreno.Text, TxtEdificacao.Text, TxtTestadaPrincipal.Text, wkTipo, TxtCnpj.Text, TxtCompromissario.Text, txtObservacao.Text, wkincluirexercicio)

        ' The future installments are linked to the certificate using the id just returned, so
        ' this runs only after a successful write.
        If wkTipo = "P" And wkRetorno <> "Erro" Then
            If CmbSistema.SelectedValue <> 6 Then
                objCertidaoNegativa.GravaDebitoParcelamentoFut(wkRetorno, CmbSistema.SelectedValue, TxtCadastro.Text,
                                                               TxtDataEmissao.Value.Date)
            Else
                objCertidaoNegativa.GravaDebitoParcelamentoFutContribuinte(wkRetorno, TxtContribuinte.Text,
                                                               TxtDataEmissao.Value.Date)
            End If

        End If

        If wkRetorno = "Erro" Then
            MsgBox("Ocorreu Algum Erro de Gravação, tente novamente!")
            Return
        Else
            ' TxtId and TxtTipo are what the print button and Button2 later require to be filled
            ' before they act.
            TxtId.Text = wkRetorno
            TxtTipo.Text = wkTipo
            MsgBox("Certidao Gravada com Sucesso!")
            BotaoInicio(ToolBotoes, Frame)
            Exit Sub
        End If
    End Sub

    Private Sub CmbContribuinteCons_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = True
        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' Lists certificates between the two dates, filtered by the contributor chosen in the
        ' lookup combo.
        objCertidaoNegativa.AlimentaGrid(DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CmbContribuinteCons.SelectedValue)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        ' Toggles the lookup panel. Opening it clears the grid columns and places the panel at a
        ' fixed spot; closing it restores the idle toolbar.
        If Not PainelConsulta.Visible Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected certificate into the form, then closes the panel, so the loaded
        ' record can be printed with the buttons below.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Sub Carregar()
        Dim intlinha As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, and in that case nothing is loaded.
            intlinha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If intlinha > -1 Then
                ' Column 0 holds the certificate id. Val turns non-numeric text into 0 and does
                ' not throw.
                objCertidaoNegativa.Carregar(Val(DtGrid.Rows(intlinha).Cells.Item(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' Saved certificates cannot be changed or removed from this form.
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        ' Acts only on a saved or loaded certificate, that is, when TxtId is filled.
        If TxtExercicio.Text <> "" And TxtId.Text <> "" Then
            Dim wkDescricao As String = ""
            ' An empty TxtTipo selects the negative text, and any other value selects the positive
            ' one. Sistemas 3 and 4 share the MOBILIARIO text, and any other value leaves the
            ' description empty.
            If TxtTipo.Text = "" Then
                If CmbSistema.SelectedValue = 1 Then
                    wkDescricao = "CERTIDAO_NEGATIVA_AGUA"
                End If
                If CmbSistema.SelectedValue = 2 Then
                    wkDescricao = "CERTIDAO_NEGATIVA_IMOBILIARIO"
                End If
                If CmbSistema.SelectedValue = 5 Then
                    wkDescricao = "CERTIDAO_NEGATIVA_RURAL"
                End If
                If CmbSistema.SelectedValue = 6 Then
                    wkDescricao = "CERTIDAO_NEGATIVA_CONTRIBUINTE"
                End If
                If CmbSistema.SelectedValue = 3 Or CmbSistema.SelectedValue = 4 Then
                    wkDescricao = "CERTIDAO_NEGATIVA_MOBILIARIO"
                End If

            Else
                If CmbSistema.SelectedValue = 1 Then
                    wkDescricao = "CERTIDAO_POSITIVA_AGUA"
                End If
                If CmbSistema.SelectedValue = 2 Then
                    wkDescricao = "CERTIDAO_POSITIVA_IMOBILIARIO"
                End If
                If CmbSistema.SelectedValue = 5 Then
                    wkDescricao = "CERTIDAO_POSITIVA_RURAL"
                End If
                If CmbSistema.SelectedValue = 6 Then
                    wkDescricao = "CERTIDAO_POSITIVA_CONTRIBUINTE"
                End If
                If CmbSistema.SelectedValue = 3 Or CmbSistema.SelectedValue = 4 Then
                    wkDescricao = "CERTIDAO_POSITIVA_MOBILIARIO"
                End If
            End If

            ' The text is loaded into an editable box. Button2 later prints whatever the box
            ' holds, so the user can edit it first.
            TxtCorpoTexto.Text = CadSis.CorpoDoTexto(wkDescricao)
            GrupoCorpodoTexto.Visible = True

        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        ' The cadastro is looked up only when a sistema is also chosen, because the same number is
        ' read in the context of that sistema.
        If TxtCadastro.Text <> "" And CmbSistema.Text <> "" Then
            objCertidaoNegativa.BuscaDados(TxtExercicio.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCod_Contrib_Requerente.Text)
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            ' Emptying the cadastro clears the data that BuscaDados loaded.
            objCertidaoNegativa.LimparDados()
        End If
    End Sub

    Private Sub TxtValorVTerritorial_TextChanged(sender As Object, e As EventArgs) Handles TxtValorVTerritorial.TextChanged
        ' Each value box is passed through TextBoxMoeda on every text change.
        TextBoxMoeda(TxtValorVTerritorial)
    End Sub

    Private Sub TxtValorVPredial_TextChanged(sender As Object, e As EventArgs) Handles TxtValorVPredial.TextChanged
        TextBoxMoeda(TxtValorVPredial)
    End Sub

    Private Sub TxtValorVenalTotal_TextChanged(sender As Object, e As EventArgs) Handles TxtValorVenalTotal.TextChanged
        TextBoxMoeda(TxtValorVenalTotal)
    End Sub

    Private Sub TxtTerreno_TextChanged(sender As Object, e As EventArgs) Handles TxtTerreno.TextChanged
        TextBoxMoeda(TxtTerreno)
    End Sub

    Private Sub TxtEdificacao_TextChanged(sender As Object, e As EventArgs) Handles TxtEdificacao.TextChanged
        TextBoxMoeda(TxtEdificacao)
    End Sub

    Private Sub TxtTestadaPrincipal_TextChanged(sender As Object, e As EventArgs) Handles TxtTestadaPrincipal.TextChanged
        TextBoxMoeda(TxtTestadaPrincipal)
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            ' Changing the sistema drops the loaded cadastro data, so data fetched under one
            ' sistema is never kept under another. Any error is ignored.
            objCertidaoNegativa.LimparDados()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        ' Defaults the requester to the cadastro's owner, but only when no requester has been
        ' entered yet.
        If TxtCod_Contrib_Requerente.Text = "" And TxtContribuinte.Text <> "" Then
            TxtCod_Contrib_Requerente.Text = TxtContribuinte.Text
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
        End If
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same sync as the SelectedIndexChanged handler, run on text changes as well.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoNegativa.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Hides the certificate-text editor without printing.
        GrupoCorpodoTexto.Visible = False
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim wkretorno As Integer = 0
        Dim wkcertidaonumero As String = ""
        Dim wkGuia_Numero As Double = 0
        Dim wkNossoNumero As Double = 0
        Dim wkRetorno1 As String = ""
        ' A new fee slip is due five days from now. Its year and month also become the billing
        ' period passed to GravarFinanceiro.
        Dim wkdatavalidade As DateTime = Date.Now.AddDays(5)
        Dim wkcertidaoEmitida As String = ""
        Dim wkLGPD As String = "false"

        If TxtExercicio.Text <> "" And TxtId.Text <> "" Then
            ' A fee slip is produced only when both the fee tribute and the fee amount are
            ' configured. Otherwise the code falls through to printing with no slip.
            If WkGeralTribCertidao <> 0 And WkGeralValorCertidao <> 0 Then
                'Verifica se o contribuinte é MEI - Pessoa Fisica
                If CmbSistema.SelectedValue = 3 Or CmbSistema.SelectedValue = 4 Then
                    ' When VerificaMEI returns a positive count for sistema 3 or 4, billing is
                    ' skipped. wkcertidaoEmitida stays empty, so no slip is shown and printing
                    ' follows directly.
                    If objCertidaoNegativa.VerificaMEI(TxtCadastro.Text) > 0 Then
                        GoTo Emissao
                    End If
                End If

                ' This description, built from the exercicio and the certificate number, is also
                ' the key used to find an existing slip. Printing the same certificate again
                ' therefore finds the slip made the first time.
                wkcertidaonumero = "Guia referente a emissao de certidao negativa/positiva.: " & TxtExercicio.Text & _
                    " N.º: " & TxtNr_Certidao.Text
                wkretorno = objCertidaoNegativa.VerificaGuiaDiversa(wkcertidaonumero)
                ' No slip exists yet, so the code creates the slip header, then its item line,
                ' then the financial entry, in that order.
                If wkretorno = 0 Then
                    wkGuia_Numero = objCertidaoNegativa.GravarGuiaDiversa(Now, TxtCod_Contrib_Requerente.Text,
                                                                    WkGeralValorCertidao, wkcertidaonumero,
                                                                    wkdatavalidade, 1)
                    'Detalhar Guia
                    objCertidaoNegativa.GravarGuiaDiversaItens(wkGuia_Numero, WkGeralTribCertidao, WkGeralValorCertidao)

                    wkNossoNumero = objGeral.BuscaNossoNumero()

                    'Gravar Financeiro
                    wkRetorno1 = objGeral.GravarFinanceiro(TxtCod_Contrib_Requerente.Text, 6, wkGuia_Numero,
                                                              Year(wkdatavalidade), Month(wkdatavalidade),
                                                              1, 0, 0, WkGeralValorCertidao, wkdatavalidade,
                                                              wkNossoNumero)
                    ' Empty string means success. The sequence record is written only after the
                    ' main financial entry succeeded.
                    If wkRetorno1 = "" Then
                        wkRetorno1 = objGeral.GravarFinanceiroSeq(6, wkGuia_Numero, Year(wkdatavalidade),
                                                               Month(wkdatavalidade), 1, 0, 0, WkGeralTribCertidao,
                                                               WkGeralValorCertidao, wkdatavalidade)

                    End If

                    If wkRetorno1 = "" Then
                        wkcertidaoEmitida = "S"
                    Else
                        ' Any error text from either write is shown, and wkcertidaoEmitida stays
                        ' empty, so no slip is displayed.
                        MsgBox(wkRetorno1)
                    End If
                Else
                    ' The slip already exists, so its number is fetched and the user decides
                    ' whether to show the slip again.
                    wkGuia_Numero = objCertidaoNegativa.VerificaNumeroGuiaDiversa(wkcertidaonumero)
                    If MsgBox("Deseja Reemitir Guia de Pagamento?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        wkcertidaoEmitida = "S"
                    End If
                End If
            End If
Emissao:
            If wkcertidaoEmitida = "S" Then
                If wkGuia_Numero <> 0 Then
                    ' The boleto form is filled for a miscellaneous debt in sistema 6 under the
                    ' slip number, and then opened modally. Printing continues only after it
                    ' closes.
                    FrmEmissaoBoleto.TxtContribuinte.Text = TxtCod_Contrib_Requerente.Text
                    FrmEmissaoBoleto.TxtSistema.Text = 6
                    FrmEmissaoBoleto.TxtSeqSistema.Text = wkGuia_Numero
                    FrmEmissaoBoleto.TxtAno.Text = ""
                    FrmEmissaoBoleto.TxtMes.Text = ""
                    FrmEmissaoBoleto.TxtParcela.Text = ""
                    FrmEmissaoBoleto.TxtCdDivida.Text = ""
                    FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
                    FrmEmissaoBoleto.TxtDescricao_Debito.Text = wkcertidaonumero
                    FrmEmissaoBoleto.TxtTipo.Text = "diversos"

                    FrmEmissaoBoleto.ShowDialog()
                End If
            End If

            ' The answer is passed to the report as the text "true" or "false", not as a Boolean.
            If MsgBox("Suprimir informações pessoais conforme lei LGPD?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                wkLGPD = "true"
            Else
                wkLGPD = "false"
            End If

            Dim ImprimirTaxas As New Stimulsoft.Report.StiReport()
            ' TxtTipo "" or "N" selects a negative layout. Sistema 6, or no sistema text at all,
            ' uses the contributor layout. Anything else, such as "P", uses the positive layout.
            If TxtTipo.Text = "" Or TxtTipo.Text = "N" Then
                If (CmbSistema.SelectedValue = 6 Or CmbSistema.Text = "") Then
                    ImprimirTaxas.Load(wk_caminho_rel & "\rel_certidao_negativa_contribuinte.mrt")
                Else
                    ImprimirTaxas.Load(wk_caminho_rel & "\rel_certidao_negativa.mrt")
                End If

                If (CmbSistema.SelectedValue = 3 Or CmbSistema.SelectedValue = 4) Then
                    ' For sistemas 3 and 4 the displayed name goes into the report variable
                    ' wrazao.
                    ImprimirTaxas.Dictionary.Variables("wrazao").Value = TxtNomeContribuinte.Text
                End If
            Else
                ImprimirTaxas.Load(wk_caminho_rel & "\rel_certidao_positiva.mrt")
            End If

            ' The layout's stored connections are replaced by a single SQL source named
            ' fonte_dados that points at rel_caminho.
            ImprimirTaxas.Dictionary.Databases.Clear()
            ImprimirTaxas.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            ImprimirTaxas.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            ImprimirTaxas.Dictionary.Variables("observacoes").Value = txtObservacao.Text
            ImprimirTaxas.Dictionary.Variables("lgpd").Value = wkLGPD
            ImprimirTaxas.Dictionary.Variables("corpodotexto").Value = TxtCorpoTexto.Text

            ' CInt is safe here because TxtId is filled only from Gravar's numeric return.
            ' id_positiva is set only for positive certificates.
            ImprimirTaxas("id") = CInt(TxtId.Text)
            If TxtTipo.Text = "P" Then
                ImprimirTaxas("id_positiva") = CInt(TxtId.Text)
            End If
            ' The exercicio parameter comes from the global WkExercicio, not from TxtExercicio.
            ImprimirTaxas("exercicio") = WkExercicio
            ' The report is compiled after all variables and parameters are set, and then shown.
            ImprimirTaxas.Compile()
            ImprimirTaxas.Show()
        End If
    End Sub

    Private Sub Frame_Paint(sender As Object, e As PaintEventArgs) Handles Frame.Paint

    End Sub

End Class
