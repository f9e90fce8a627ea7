' Issues a debt-bearing certificate for a record in a chosen system, and lets the user search,
' reload and print certificates. The form reads and writes its own controls, and every lookup,
' save and clear goes through the shared objCertidaoPositiva object. Saving runs in a fixed order:
' field checks, then a debt check, then the open-movement check, then number generation, then the
' save, then linking the debts to the new certificate id. Printing picks a Stimulsoft template
' from TxtTipo and passes TxtId, so a certificate must be saved or loaded before it can be
' printed.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraSplashScreen
Imports Stimulsoft.Report
Public Class FrmCertidaoPositiva
    ''' <summary>
    ''' Every handler uses this one data object, which lives as long as the form.
    ''' </summary>
    Protected objCertidaoPositiva As New dbCertidaoPositiva
    ''' <summary>
    ''' Set to "N" when a new entry starts and cleared to "" on cancel.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' The lookup lists are filled first so that the SelectedValue assignments below can match
    ''' items.
    ''' </summary>
    Private Sub FrmCertidaoPositiva_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objCertidaoPositiva.AlimentaContribuinte()
        objCertidaoPositiva.AlimentaContribuinteCons()
        objCertidaoPositiva.AlimentaSistema()

        ' A non-empty TxtConsulta before load is taken as a system code to preload; otherwise the
        ' form opens in its start state.
        If TxtConsulta.Text = "" Then
            objCertidaoPositiva.Limpar()
            BotaoInicio(ToolBotoes, Frame)
        Else
            Status = "N"
            BotaoNovoAlterar(ToolBotoes, Frame)
            TxtDataEmissao.Focus()
            ' CInt throws if TxtConsulta is not numeric.
            CmbSistema.SelectedValue = CInt(TxtConsulta.Text)
            objCertidaoPositiva.BuscaDados(TxtExercicio.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCod_Contrib_Requerente.Text)
            ' If BuscaDados left the requester unset, the record's own taxpayer code is used
            ' instead.
            If CmbContribuinte.Text = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            End If
            ' AddMonths clamps to the end of the month, so an emission on 31 Jan gives a validity
            ' on 28 or 29 Feb.
            TxtValidade.Value = TxtDataEmissao.Value.Date.AddMonths(1)
            ' Clearing the value means the preload happens once per load.
            TxtConsulta.Text = ""

        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Contrib_Requerente.KeyPress
        ' Asc gives the key's character code; when SoNumeros returns 0, the keystroke is dropped
        ' by marking it handled.
        Dim KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.LostFocus
        If TxtCod_Contrib_Requerente.Text <> "" Then
            ' BuscaContribuinte returning an empty string counts as a valid code. Any other text
            ' resets the combo, clears the code and puts focus back on the field.
            If objCertidaoPositiva.BuscaContribuinte(TxtCod_Contrib_Requerente.Text) = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtCod_Contrib_Requerente.Text)
            Else
                MsgBox("Contribuinte Inválido!")
                CmbContribuinte.SelectedValue = -1
                TxtCod_Contrib_Requerente.Text = ""
                TxtCod_Contrib_Requerente.Focus()
            End If
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' The selected combo value is mirrored into the code box, which fires that box's
            ' TextChanged. Any exception, for example from converting SelectedValue, is ignored.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoPositiva.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtCod_Contrib_Requerente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.TextChanged
        ' An empty code clears the combo selection, because -1 means no item.
        If TxtCod_Contrib_Requerente.Text = "" Then
            CmbContribuinte.SelectedValue = -1
            Exit Sub
        End If

    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' Starts a new entry on a cleared form.
        Status = "N"
        objCertidaoPositiva.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtDataEmissao.Focus()
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Drops the entry and returns the toolbar and frame to the start state.
        Status = ""
        objCertidaoPositiva.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Dim Retorno As Integer = 0
        Dim WkId As String = ""
        Dim WkCodigo As String = ""
        Dim WkTipo As String = ""

        ' Each check stops the save with a message before any wait form or database work starts.
        If CmbContribuinte.Text = "" Then
            MsgBox("Requerente Obrigatório!")
            Exit Sub
        End If

        If CmbSistema.Text = "" Then
            MsgBox("Sistema Inválido!")
            Exit Sub
        End If

        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Inválido!")
            Exit Sub
        End If
        If TxtContribuinte.Text = "" Then
            MsgBox("Contribuinte do Cadastro Inválido!")
            Exit Sub
        End If

        ' A validity equal to the emission date passes; only an earlier one is refused.
        If TxtValidade.Value < TxtDataEmissao.Value Then
            MsgBox("Erro - Validade inferior a data de emissão!")
            Exit Sub
        End If


        ' From here on, every exit must close the wait form and re-enable ToolBotoes, which is why
        ' each branch repeats those calls.
        SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
        Application.DoEvents()
        ToolBotoes.Enabled = False
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Aguarde...")

        'verifica se tem debito
        Dim WkRet As Integer = 0
        ' System 6 is checked by the taxpayer behind the record, and other systems by system and
        ' record, both as of the emission date. A result of 0 means no debt was found.
        If CmbSistema.SelectedValue = 6 Then ' plano divida ativa
            WkRet = objCertidaoPositiva.ConsultaDebitoContribuinte(TxtCadastro.Text, TxtDataEmissao.Value.Date)
        Else
            WkRet = objCertidaoPositiva.ConsultaDebito(CmbSistema.SelectedValue, TxtCadastro.Text, TxtDataEmissao.Value.Date)
        End If
        ' For systems other than 6, linked installment debts are tried before giving up. The
        ' certificate is refused only when both lookups return 0, so every saved certificate has
        ' at least one debt behind it.
        If WkRet = 0 Then
            ' procura parcelamento do débito vinculado 
            If CmbSistema.SelectedValue <> 6 Then
                WkRet = objCertidaoPositiva.ConsultaDebitoVinculado(CmbSistema.SelectedValue, TxtCadastro.Text, TxtDataEmissao.Value.Date, True)
                If WkRet = 0 Then
                    MsgBox("Débitos não encontrado para geração da certidão, Emissão Cancelada!") 'sem débito encontrado
                    ' fecha tela de aguarde
                    SplashScreenManager.CloseForm()
                    ToolBotoes.Enabled = True
                    Exit Sub
                End If
            Else
                MsgBox("Débitos não encontrado para geração da certidão, Emissão Cancelada!") 'sem débito encontrado
                ' fecha tela de aguarde
                SplashScreenManager.CloseForm()
                ToolBotoes.Enabled = True
                Exit Sub
            End If
        End If
        'fim verifica debito

        WkTipo = "D"

        ' VerificaMovimento sets WkMovimento and WkEncerrado. Nothing means no movement is open,
        ' and an emission on or before WkEncerrado falls in a closed period.
        VerificaMovimento()
        If IsNothing(WkMovimento) Then
            ToolBotoes.Enabled = True
            SplashScreenManager.CloseForm()
            MsgBox("Favor Abrir Movimento!")
        Else
            If TxtDataEmissao.Value.Date <= WkEncerrado Then
                ToolBotoes.Enabled = True
                SplashScreenManager.CloseForm()
                MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Else

                ' The number is generated per exercise just before saving, and it is shown in the
                ' form.
                TxtNr_Certidao.Text = objCertidaoPositiva.codigoautomatico(TxtExercicio.Text)
                ' Gravar returns the new id, or the literal "Erro" on failure.
                WkId = objCertidaoPositiva.Gravar(TxtExercicio.Text, TxtNr_Certidao.Text, TxtCod_Contrib_Requerente.Text, TxtFinalidade.Text, TxtDataEmissao.Text, TxtValidade.Text, TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtEnderecoImovel.Text, TxtNumero.Text, TxtBairro.Text, TxtCep.Text, TxtCidade.Text, TxtUf.Text, TxtLocalizacao.Text, TxtInscricao_Municipal.Text, TxtDataAbertura.Text, TxtDadosAdicionais.Text, TxtNumero_Protocolo.Text, TxtValorVPredial.Text, TxtValorVTerritorial.Text, TxtValorVenalTotal.Text, TxtRegistro_Cartorio.Text, TxtQuadra.Text, TxtLote.Text, TxtTerreno.Text, TxtEdificacao.Text, TxtTestadaPrincipal.Text, WkTipo, TxtCompromissario.Text, txtObservacao.Text, TxtCnpj.Text, TxtInscrEstadual.Text)
                ' Debt links are written only after a successful save. System 6 uses one call by
                ' taxpayer; other systems write the direct and then the linked installment debts,
                ' both within the emission-to-validity window.
                If WkTipo = "D" And WkId <> "Erro" Then
                    If CmbSistema.SelectedValue = 6 Then ' plano divida ativa
                        objCertidaoPositiva.GravaDebitoParcelamentoFutContrib(WkId, TxtCadastro.Text, TxtDataEmissao.Value.Date, TxtValidade.Value.Date)
                    Else
                        objCertidaoPositiva.GravaDebitoParcelamentoFut(WkId, CmbSistema.SelectedValue, TxtCadastro.Text, TxtDataEmissao.Value.Date, TxtValidade.Value.Date)
                        objCertidaoPositiva.GravaDebitoParcelamentoFutVinculado(WkId, CmbSistema.SelectedValue, TxtCadastro.Text, TxtDataEmissao.Value.Date, TxtValidade.Value.Date)
                    End If

                End If
                If WkId = "Erro" Then
                    ToolBotoes.Enabled = True
                    SplashScreenManager.CloseForm()
                    MsgBox("Ocorreu Algum Erro de Gravação, tente novamente!")
                Else
                    ' Id and type are kept in the form so that Imprimir works right after saving.
                    TxtId.Text = WkId
                    TxtTipo.Text = WkTipo
                    ToolBotoes.Enabled = True
                    SplashScreenManager.CloseForm()
                    MsgBox("Certidao Gravada com Sucesso!")
                    BotaoInicio(ToolBotoes, Frame)
                End If
            End If
        End If
    End Sub


    Private Sub CmbContribuinteCons_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        ' Delete clears the search taxpayer, so AlimentaGrid gets no taxpayer value.
        If e.KeyCode = Keys.Delete Then CmbContribuinteCons.SelectedIndex = -1
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Fills the grid for the date range and the selected taxpayer.
        objCertidaoPositiva.AlimentaGrid(DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CmbContribuinteCons.SelectedValue)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' The panel toggles. Opening it clears the old grid columns and puts the toolbar in search
        ' mode; closing it returns to the start state.
        If PainelConsulta.Visible = False Then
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


    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' The selected row is loaded first, then the panel closes.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub
    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected. The first cell holds the certificate
            ' id, and Val turns non-numeric text into 0.
            Dim WkLinha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If WkLinha > -1 Then
                objCertidaoPositiva.Carregar(Val(DtGrid.Rows(WkLinha).Cells(0).Value))
            End If
        Catch Ex As Exception
            ' Any failure while loading ends in this one message.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' Certificates cannot be changed or deleted from this form.
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click
        ' Both checks ensure a saved or loaded certificate exists before printing.
        If TxtExercicio.Text <> "" And TxtId.Text <> "" Then

            Dim report As New StiReport

            ' An empty type selects the negative template, "D" the debt template, and any other
            ' value the positive template.
            If TxtTipo.Text = "" Then
                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_negativa.mrt")
            Else
                If TxtTipo.Text = "D" Then
                    report.Load(CadSis.wk_caminho_rel & "\rel_certidao_positiva_debito.mrt")
                Else
                    report.Load(CadSis.wk_caminho_rel & "\rel_certidao_positiva.mrt")
                End If
            End If

            ' The template's stored connection is replaced with rel_caminho, so every report reads
            ' the current database.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            report.Dictionary.Variables("observacoes").Value = txtObservacao.Text

            report("id") = CInt(TxtId.Text)
            ' Only positive and debt certificates also receive id_positiva.
            If TxtTipo.Text = "P" Or TxtTipo.Text = "D" Then
                report("id_positiva") = CInt(TxtId.Text)
            End If

            report("exercicio") = CadSis.WkExercicio

            ' Compile is called before Show, so the variables and parameters set above are
            ' applied.
            report.Compile()
            report.Show()
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii = CShort(Asc(e.KeyChar))
        ' Same keystroke filter as the requester code.
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' Record data is reloaded only when both the record and the system are set.
        If TxtCadastro.Text <> "" And CmbSistema.Text <> "" Then
            objCertidaoPositiva.BuscaDados(TxtExercicio.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCod_Contrib_Requerente.Text)
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        ' Clearing the record clears the data loaded for it.
        If TxtCadastro.Text = "" Then
            objCertidaoPositiva.LimparDados()
        End If
    End Sub

    Private Sub TxtValorVTerritorial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorVTerritorial.TextChanged
        ' TextBoxMoeda runs on every change of each value field.
        TextBoxMoeda(TxtValorVTerritorial)
    End Sub

    Private Sub TxtValorVPredial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorVPredial.TextChanged
        TextBoxMoeda(TxtValorVPredial)
    End Sub

    Private Sub TxtValorVenalTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorVenalTotal.TextChanged
        TextBoxMoeda(TxtValorVenalTotal)
    End Sub

    Private Sub TxtTerreno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTerreno.TextChanged
        TextBoxMoeda(TxtTerreno)
    End Sub

    Private Sub TxtEdificacao_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEdificacao.TextChanged
        TextBoxMoeda(TxtEdificacao)
    End Sub

    Private Sub TxtTestadaPrincipal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTestadaPrincipal.TextChanged
        TextBoxMoeda(TxtTestadaPrincipal)
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            ' Changing the system clears data loaded for the previous system. Any error is
            ' ignored.
            objCertidaoPositiva.LimparDados()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Repeats the requester sync for typed text as well as list selection.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoPositiva.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
