''' <summary>
''' Windows form for issuing negative certificates in bulk over a range of registrations, and for
''' browsing and printing the ones already issued. Saving walks every registration from the initial
''' to the final number and, for each valid one, gets a new certificate number, records the
''' certificate and then records its debt or installment details. After the loop it records the
''' batch as a whole. The first and last numbers end up in TxtNr_Certidao and TxtNr_CertidaoFinal,
''' and the two report buttons read them back. All data access goes through the single
''' objCertidaoNegativaVarios instance that the form creates.
''' </summary>
Public Class FrmCertidaoNegativaVarios
    ''' <summary>
    ''' Every lookup, save and grid fill in this form goes through this one helper instance, so it
    ''' lives as long as the form.
    ''' </summary>
    Protected objCertidaoNegativaVarios As New dbCertidaoNegativaVarios
    ''' <summary>
    ''' New sets this to "N" and Cancel clears it back to an empty string.
    ''' </summary>
    Dim Status As String = ""

    Private Sub FrmCertidaoNegativaVarios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The three combos are filled before Limpar runs, and the toolbar is put into its initial
        ' state last of all.
        objCertidaoNegativaVarios.AlimentaContribuinte()
        objCertidaoNegativaVarios.AlimentaContribuinteCons()
        objCertidaoNegativaVarios.AlimentaSistema()
        objCertidaoNegativaVarios.Limpar()

        Call CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub TxtCod_Contrib_Requerente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Contrib_Requerente.KeyPress
        ' ValidaTextBox.SoNumeros returns 0 for a rejected key, and setting Handled then stops the
        ' character from reaching the box.
        Dim k As Short
        k = Asc(e.KeyChar)
        k = ValidaTextBox.SoNumeros(k)
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.LostFocus
        ' An empty box is left alone here, because TextChanged has already cleared the combo.
        If TxtCod_Contrib_Requerente.Text = "" Then Exit Sub
        ' BuscaContribuinte returns an empty string when the code is accepted. Any other result
        ' counts as a failure, which clears both the box and the combo and puts the focus back on
        ' the box.
        If objCertidaoNegativaVarios.BuscaContribuinte(TxtCod_Contrib_Requerente.Text) = "" Then
            CmbContribuinte.SelectedValue = CInt(TxtCod_Contrib_Requerente.Text)
        Else
            MsgBox("Contribuinte Inválido!")
            CmbContribuinte.SelectedValue = -1
            TxtCod_Contrib_Requerente.Text = ""
            TxtCod_Contrib_Requerente.Focus()
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' The box mirrors the combo's value. Any exception here is swallowed, so an invalid
            ' SelectedValue simply leaves the box as it is.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text = "" Then Exit Sub
            objCertidaoNegativaVarios.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtCod_Contrib_Requerente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.TextChanged
        ' Deselecting the combo when the code is erased keeps the two controls in step.
        If TxtCod_Contrib_Requerente.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' New clears the fields and unlocks the frame for editing, then puts the cursor on the
        ' emission date.
        Status = "N"
        objCertidaoNegativaVarios.Limpar()
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtDataEmissao.Focus()
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objCertidaoNegativaVarios.Limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Dim wk_registro As Integer = 0, wk_id As String = "", wk_msg As String = "", wk_tipo As String = ""
        Dim wk_erro As Boolean = False, wk_id_ult As String = "", wk_tipo_ult As String = ""
        Dim wk_cad As Double = 0, wk_cad_inicial As Double = 0, wk_cad_final As Double = 0

        ' Each check below aborts the save with its own message, and they run in the order shown.
        If CmbContribuinte.Text = "" Then
            MsgBox("Requerente Obrigatório!")
            Exit Sub
        End If
        If CmbSistema.Text = "" Then
            MsgBox("Sistema Inválido!")
            Exit Sub
        End If
        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Inicial Inválido!")
            Exit Sub
        End If
        If TxtCadastroFinal.Text = "" Then
            MsgBox("Cadastro Final Inválido!")
            Exit Sub
        End If
        If TxtValidade.Value < TxtDataEmissao.Value Then
            MsgBox("Erro - Validade inferior a data de emissão!")
            Exit Sub
        End If

        wk_cad_inicial = TxtCadastro.Text
        wk_cad_final = TxtCadastroFinal.Text
        ' The range must be strictly increasing, so equal values such as 10 to 10 are rejected and
        ' a single registration can't be issued through this form.
        If wk_cad_final <= wk_cad_inicial Then
            MsgBox("Intervalo de Cadastros Inválido!")
            Exit Sub
        End If

        ' VerificaMovimento must run first, because the next two checks read WkMovimento and
        ' CadSis.WkEncerrado. The emission date must fall after the closed period.
        Call CadSis.VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        If TxtDataEmissao.Value.Date <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        wk_cad = wk_cad_inicial
        ' The toolbar stays disabled while the loop runs so the save can't start a second time.
        ' The animation is refreshed straight away so it appears before the loop begins.
        ToolBotoes.Enabled = False
        PictureCarregando.Visible = True   ' Animação - processamento
        PictureCarregando.Refresh()

        ' Both ends of the range are included, so 100 to 102 visits three registrations.
        While wk_cad <= wk_cad_final
            ' The loop only does work for a registration when BuscaDados returns an empty string.
            ' Any other result moves on to the next registration without saving it.
            wk_id = objCertidaoNegativaVarios.BuscaDados(TxtExercicio.Text, CmbSistema.SelectedValue, wk_cad, TxtCod_Contrib_Requerente.Text)
            If wk_id = "" Then
                ' An empty TxtContribuinte after BuscaDados means the registration has no valid
                ' taxpayer. It is reported and skipped.
                If TxtContribuinte.Text = "" Then
                    MsgBox("Contribuinte do Cadastro " & wk_cad & " Inválido!")
                    wk_cad = wk_cad + 1
                    Continue While
                End If

                ' A direct debt (col > 0) does not stop the certificate. Only when there is no
                ' direct debt is a linked debt checked, and a linked debt cancels this
                ' registration.
                Dim col As Integer = objCertidaoNegativaVarios.ConsultaDebito(CmbSistema.SelectedValue, wk_cad, TxtDataEmissao.Value.Date)
                If col = 0 Then
                    col = objCertidaoNegativaVarios.ConsultaDebitoVinculado(CmbSistema.SelectedValue, wk_cad, TxtDataEmissao.Value.Date)
                    If col > 0 Then
                        MsgBox("Consta divida em atraso para o cadastro " & wk_cad & ", Emissão cancelada para este cadastro!")
                        wk_cad = wk_cad + 1
                        Continue While
                    End If
                End If

                ' The type is "D" when there is a direct debt, otherwise "P" when
                ' ConsultaDebitoParcelamentoFut finds future installments, otherwise empty.
                wk_tipo = ""
                If col > 0 Then
                    wk_tipo = "D"
                Else
                    Dim colpf As Integer = objCertidaoNegativaVarios.ConsultaDebitoParcelamentoFut(CmbSistema.SelectedValue, wk_cad, TxtDataEmissao.Value.Date)
                    If colpf > 0 Then
                        wk_tipo = "P"
                    End If
                End If
                ' The first certificate number goes into TxtNr_Certidao. Every later one
                ' overwrites TxtNr_CertidaoFinal. For three saved registrations, the first box
                ' holds the first number and the final box holds the third.
                If TxtNr_Certidao.Text = "" Then
                    TxtNr_Certidao.Text = objCertidaoNegativaVarios.codigoautomatico(TxtExercicio.Text)
                Else
                    TxtNr_CertidaoFinal.Text = objCertidaoNegativaVarios.codigoautomatico(TxtExercicio.Text)
                End If

                ' Gravar receives whichever number was just generated: the first box while the
                ' final box is still empty, otherwise the final box.
                If TxtNr_CertidaoFinal.Text = "" Then
                    wk_id = objCertidaoNegativaVarios.Gravar(TxtExercicio.Text, TxtNr_Certidao.Text, TxtCod_Contrib_Requerente.Text, TxtFinalidade.Text, TxtDataEmissao.Text, TxtValidade.Text, TxtContribuinte.Text, CmbSistema.SelectedValue, wk_cad, TxtEnderecoImovel.Text, TxtNumero.Text, TxtBairro.Text, TxtCep.Text, TxtCidade.Text, TxtUf.Text, TxtLocalizacao.Text, TxtInscricao_Municipal.Text, TxtDataAbertura.Text, TxtDadosAdicionais.Text, TxtNumero_Protocolo.Text, TxtValorVPredial.Text, TxtValorVTerritorial.Text, TxtValorVenalTotal.Text, TxtRegistro_Cartorio.Text, TxtQuadra.Text, TxtLote.Text, TxtTerreno.Text, TxtEdificacao.Text, TxtTestadaPrincipal.Text, wk_tipo, TxtCompromissario.Text, TxtObservacao.Text)
                Else
                    wk_id = objCertidaoNegativaVarios.Gravar(TxtExercicio.Text, TxtNr_CertidaoFinal.Text, TxtCod_Contrib_Requerente.Text, TxtFinalidade.Text, TxtDataEmissao.Text, TxtValidade.Text, TxtContribuinte.Text, CmbSistema.SelectedValue, wk_cad, TxtEnderecoImovel.Text, TxtNumero.Text, TxtBairro.Text, TxtCep.Text, TxtCidade.Text, TxtUf.Text, TxtLocalizacao.Text, TxtInscricao_Municipal.Text, TxtDataAbertura.Text, TxtDadosAdicionais.Text, TxtNumero_Protocolo.Text, TxtValorVPredial.Text, TxtValorVTerritorial.Text, TxtValorVenalTotal.Text, TxtRegistro_Cartorio.Text, TxtQuadra.Text, TxtLote.Text, TxtTerreno.Text, TxtEdificacao.Text, TxtTestadaPrincipal.Text, wk_tipo, TxtCompromissario.Text, TxtObservacao.Text)
                End If

                ' A failed write ("Erro") is noted but the loop keeps going. wk_id_ult and
                ' wk_tipo_ult keep the last registration that did save.
                If wk_id = "Erro" Then
                    wk_erro = True
                Else
                    wk_id_ult = wk_id
                    wk_tipo_ult = wk_tipo
                End If

                ' The detail records are written only for a saved certificate. A "D" certificate
                ' also passes the validity date to GravaDebitoParcelamentoFut1.
                If wk_tipo = "D" And wk_id <> "Erro" Then
                    objCertidaoNegativaVarios.GravaDebitoParcelamentoFut1(wk_id, CmbSistema.SelectedValue, wk_cad, TxtDataEmissao.Value.Date, TxtValidade.Value.Date)
                End If
                If wk_tipo = "P" And wk_id <> "Erro" Then
                    objCertidaoNegativaVarios.GravaDebitoParcelamentoFut(wk_id, CmbSistema.SelectedValue, wk_cad, TxtDataEmissao.Value.Date)
                End If
            End If
            wk_cad = wk_cad + 1
            ' DoEvents keeps the loading animation and the window painting during a long range.
            My.Application.DoEvents()
        End While
        ToolBotoes.Enabled = True
        PictureCarregando.Visible = False   ' Animação - processamento
        PictureCarregando.Refresh()

        ' wk_erro is set when any cadastro visited failed to be written.
        If wk_erro Then
            MsgBox("Ocorreu Algum Erro de Gravação, tente novamente!")
            Exit Sub
        End If

        ' These hidden boxes keep the last saved certificate's id and type, and the
        ' positive-certificate print reads them.
        TxtId.Text = wk_id_ult
        TxtTipo.Text = wk_tipo_ult
        ' The batch record gets the original range and the first and last certificate numbers. Its
        ' own "Erro" result is checked separately from the per-registration writes.
        wk_id = objCertidaoNegativaVarios.GravarCertidao(TxtDataEmissao.Value.Date, TxtValidade.Value.Date, TxtCod_Contrib_Requerente.Text, TxtFinalidade.Text, TxtNumero_Protocolo.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtNr_Certidao.Text, TxtNr_CertidaoFinal.Text, TxtExercicio.Text)
        If wk_id = "Erro" Then
            MsgBox("Ocorreu Algum Erro de Gravação, tente novamente!")
            Exit Sub
        End If
        MsgBox("Certidao Gravada com Sucesso!")
        Call CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub CmbContribuinteCons_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        ' Pressing Delete clears the consultation filter, so the grid can be filled without a
        ' taxpayer.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The grid is filled using the date range and the optional taxpayer chosen in the
        ' consultation panel.
        objCertidaoNegativaVarios.AlimentaGrid(Me.DtGrid, Me.TxtDataInicial.Text, Me.TxtDataFinal.Text, Me.CmbContribuinteCons.SelectedValue)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' The button switches the consultation panel on and off. Opening it clears the old grid
        ' columns and places the panel at a fixed spot.
        If Me.PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            Me.PainelConsulta.Top = 30
            Me.PainelConsulta.Left = 3
            Call CadSis.BotaoPesquisa(ToolBotoes, Frame)
            Me.PainelConsulta.Visible = True
        Else
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
            Me.PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Double-clicking a row loads it into the form, then closes the panel and resets the
        ' toolbar.
        Carregar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Me.PainelConsulta.Visible = False
    End Sub

    Public Sub Carregar()
        Try
            Dim indice As Integer
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            indice = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If indice > -1 Then
                ' The row's first cell is used as the key: Val turns it into a number and CInt
                ' makes it an Integer, so an empty cell becomes 0.
                objCertidaoNegativaVarios.Carregar(CInt(Val(DtGrid.Rows(indice).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' This form only creates certificates, so Alter and Delete just show a message.
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click
        ' The print group opens only when the exercise and both the first and last numbers are
        ' filled in. That guard lets the report buttons call CInt on those boxes. When only one
        ' certificate was saved, the final box stays empty and printing stays closed.
        If TxtExercicio.Text <> "" And TxtNr_Certidao.Text <> "" And TxtNr_CertidaoFinal.Text <> "" Then
            If GrImpressao.Visible = True Then
                GrImpressao.Visible = False
            Else
                GrImpressao.Visible = True
            End If
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        k = ValidaTextBox.SoNumeros(k)
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus

    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub TxtValorVTerritorial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorVTerritorial.TextChanged
        ' Each of these value boxes is reformatted on every change through Utils.TextBoxMoeda.
        Call Utils.TextBoxMoeda(TxtValorVTerritorial)
    End Sub

    Private Sub TxtValorVPredial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorVPredial.TextChanged
        Call Utils.TextBoxMoeda(TxtValorVPredial)
    End Sub
    Private Sub TxtValorVenalTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorVenalTotal.TextChanged
        Call Utils.TextBoxMoeda(TxtValorVenalTotal)
    End Sub

    Private Sub TxtTerreno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTerreno.TextChanged
        Call Utils.TextBoxMoeda(TxtTerreno)
    End Sub

    Private Sub TxtEdificacao_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEdificacao.TextChanged
        Call Utils.TextBoxMoeda(TxtEdificacao)
    End Sub

    Private Sub TxtTestadaPrincipal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTestadaPrincipal.TextChanged
        Call Utils.TextBoxMoeda(TxtTestadaPrincipal)
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            ' Changing the system clears the registration details that were loaded for the
            ' previous system.
            objCertidaoNegativaVarios.LimparDados()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        k = ValidaTextBox.SoNumeros(k)
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same as SelectedIndexChanged, but this one also fires when the combo text is typed
            ' or cleared. Exceptions are ignored here too.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text = "" Then Exit Sub
            objCertidaoNegativaVarios.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnImpirmir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpirmir.Click
        Dim valorRet As New Stimulsoft.Report.StiReport
        ' The report layout is loaded from wk_caminho_rel, and its data sources are replaced by a
        ' single SQL source on rel_caminho.
        valorRet.Load(wk_caminho_rel & "\" & "rel_certidao_negativa_varios.mrt")
        valorRet.Dictionary.Databases.Clear()
        valorRet.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        valorRet.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & CadSis.WkUsuario
        valorRet.Item("wexercicio") = CInt(TxtExercicio.Text)
        valorRet.Item("wcorrente") = CInt(TxtExercicio.Text)
        valorRet.Item("wcertidaoini") = CInt(TxtNr_Certidao.Text)
        valorRet.Item("wcertidaofin") = CInt(TxtNr_CertidaoFinal.Text)
        ' The id of the last saved certificate is passed only when its type was "P".
        If TxtTipo.Text = "P" Then valorRet.Item("id_positiva") = CInt(TxtId.Text)
        valorRet.Item("exercicio") = WkExercicio
        valorRet.Compile()
        valorRet.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim valorRet As New Stimulsoft.Report.StiReport
        ' The positive-debt report uses the same certificate range, with the observations text
        ' added as a variable.
        valorRet.Load(wk_caminho_rel & "\" & "rel_certidao_positiva_debito_varios.mrt")
        valorRet.Dictionary.Databases.Clear()
        valorRet.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        valorRet.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & CadSis.WkUsuario
        valorRet.Dictionary.Variables("observacoes").Value = TxtObservacao.Text
        valorRet.Item("wexercicio") = CInt(TxtExercicio.Text)
        valorRet.Item("wcertidaoini") = CInt(TxtNr_Certidao.Text)
        valorRet.Item("wcertidaofin") = CInt(TxtNr_CertidaoFinal.Text)
        valorRet.Compile()
        valorRet.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Closing the print group hides both report buttons' container without changing any data.
        GrImpressao.Visible = False
    End Sub
End Class
