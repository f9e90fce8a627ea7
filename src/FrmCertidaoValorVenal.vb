''' <summary>
''' Form for recording and printing a property value certificate for a selected requester and
''' property registration. All lookups, loading, clearing and saving go through
''' objCertidaoValorVenal, and its calls are expected to fill this form's fields. The typical flow
''' is: Load fills the contributor combos; BtNovo enables editing; choosing a requester finds a
''' registration and loads its data; BtSalvar validates and saves, then stores the returned id in
''' TxtId; BtImprimir needs that id. Before printing it can create a payment guide and financial
''' records through objGeral, then it shows the report. CadSis switches the toolbar between its
''' initial, editing and search states.
''' </summary>
Public Class FrmCertidaoValorVenal

    Protected objCertidaoValorVenal As New dbCertidaoValorVenal
    Protected objGeral As New dbGeral
    Dim Status As String = ""

    ''' <summary>
    ''' Runs on every activation, but TxtConsulta works as a one-shot flag. Only when it holds "2"
    ''' does the form enter new mode and pre-fill from the row selected in FrmCadastros.GridItens.
    ''' It clears the flag at the end so later activations do not reload over the user's edits.
    ''' </summary>
    Private Sub FrmCertidaoValorVenal_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If TxtConsulta.Text = "2" Then
            Status = "N"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

            TxtDataEmissao.Focus()
            TxtCadastro.Text = FrmCadastros.GridItens.CurrentRow.Cells("cadastro").Value
            ' TxtContribuinte is read two lines below, so this call is expected to fill it from
            ' the registration's data.
            objCertidaoValorVenal.BuscaDados(TxtExercicio.Text, 2, TxtCadastro.Text)
            TxtExercicio_Base.Text = WkExercicio
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
            TxtCod_Contrib_Requerente.Text = TxtContribuinte.Text
            ' Validity defaults to one month after emission, e.g. 15 Jan gives 15 Feb. AddMonths
            ' clamps to the month's end, so 31 Jan gives 28 or 29 Feb.
            TxtValidade.Value = TxtDataEmissao.Value.Date.AddMonths(1)
            TxtConsulta.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' The combos are filled before Limpar so that clearing resets a populated selection rather
    ''' than an empty list.
    ''' </summary>
    Private Sub FrmCertidaoValorVenal_Load(sender As Object, e As EventArgs) Handles Me.Load
        objCertidaoValorVenal.AlimentaContribuinte()
        objCertidaoValorVenal.AlimentaContribuinteCons()
        objCertidaoValorVenal.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtCod_Contrib_Requerente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Contrib_Requerente.KeyPress
        ' SoNumeros returns 0 for a key it rejects; marking the event handled discards that
        ' character.
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Contrib_Requerente.LostFocus
        ' BuscaContribuinte returning "" counts as a valid contributor here; any other value is
        ' treated as invalid.
        If TxtCod_Contrib_Requerente.Text <> "" Then
            If objCertidaoValorVenal.BuscaContribuinte(TxtCod_Contrib_Requerente.Text) = "" Then
                CmbContribuinte.SelectedValue = TxtCod_Contrib_Requerente.Text
            Else
                MsgBox("Contribuinte Inválido!")
                ' Clearing the code also fires TextChanged, which resets the combo again.
                ' Refocusing keeps the user on the field until a valid code or blank is entered.
                CmbContribuinte.SelectedValue = -1
                TxtCod_Contrib_Requerente.Text = ""
                TxtCod_Contrib_Requerente.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen contributor into the code box and looks it up. If no registration is set
    ''' yet, it asks BuscaCadastroIptu for one in TxtExercicio, and a nonzero result is loaded with
    ''' TxtExercicio_Base. Conversion errors, such as CInt on an empty exercise, are caught and
    ''' ignored, leaving the fields as they were at that point.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            Dim Achei As Double = 0
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoValorVenal.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)
            End If
            ' Auto-fill only happens while TxtCadastro is empty, so a registration typed by the
            ' user is not replaced.
            If TxtCod_Contrib_Requerente.Text <> "" And TxtCadastro.Text = "" Then
                Achei = objCertidaoValorVenal.BuscaCadastroIptu(CInt(TxtExercicio.Text), CDbl(TxtCod_Contrib_Requerente.Text))
                If Achei <> 0 Then
                    TxtCadastro.Text = Achei
                    objCertidaoValorVenal.BuscaDados(TxtExercicio_Base.Text, 2, TxtCadastro.Text)
                Else
                    TxtCadastro.Text = ""
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A blank code deselects the requester combo so the two controls stay in step.
    ''' </summary>
    Private Sub TxtCod_Contrib_Requerente_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Contrib_Requerente.TextChanged
        If TxtCod_Contrib_Requerente.Text = "" Then
            CmbContribuinte.SelectedValue = -1
            Exit Sub
        End If
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objCertidaoValorVenal.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtDataEmissao.Focus()
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objCertidaoValorVenal.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows its message and aborts. The checks cover
    ''' requester, registration, registration owner, validity on or after emission, base exercise,
    ''' an open period, and an emission date after the closing date.
    ''' </summary>
    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Dim Sequence As Integer = 0
        Dim Retorno As String = ""
        Dim validacao As String = ""
        Dim Msg As String = ""

        If CmbContribuinte.Text = "" Then
            MsgBox("Requerente Obrigatório!")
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
        If TxtValidade.Value < TxtDataEmissao.Value Then
            MsgBox("Erro - Validade inferior a data de emissão!")
            Exit Sub
        End If
        If TxtExercicio_Base.Text = "" Then
            MsgBox("Exercício Base Obrigatório!")
            Exit Sub
        End If
        ' VerificaMovimento is expected to set WkMovimento; Nothing means no open period exists.
        CadSis.VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        ' Dates equal to WkEncerrado are also rejected, e.g. closing 31/03 refuses an emission on
        ' 31/03.
        If TxtDataEmissao.Value.Date <= WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        ' The certificate number is generated from the exercise just before saving and shown to
        ' the user.
        TxtNr_Certidao.Text = objCertidaoValorVenal.codigoautomatico(TxtExercicio.Text)
        Retorno = objCertidaoValorVenal.Gravar(TxtExercicio.Text, TxtNr_Certidao.Text, TxtCod_Contrib_Requerente.Text, 2, TxtContribuinte.Text, TxtCadastro.Text, TxtDataEmissao.Value.Date, TxtValidade.Value.Date, TxtProtocolo.Text, TxtEnderecoImovel.Text, TxtNumero.Text, TxtBairro.Text, TxtCep.Text, TxtCidade.Text, TxtUf.Text, TxtLocalizacao.Text, TxtInscricao_Municipal.Text, TxtDataAbertura.Text, TxtDadosAdicionais.Text,
                                              TxtValorVTerritorial.Text, TxtValorVPredial.Text, TxtValorVenalTotal.Text, TxtRegistro_Cartorio.Text, TxtQuadra.Text, TxtLote.Text, TxtTerreno.Text, TxtEdificacao.Text, TxtTestadaPrincipal.Text, TxtExercicio_Base.Text, TxtCompromissario.Text)


        ' Gravar signals failure with the literal "Erro"; any other value is the new record id.
        ' That id goes into TxtId, and printing depends on it.
        If Retorno = "Erro" Then
            MsgBox("Ocorreu Algum Erro de Gravação, tente novamente!")
            Exit Sub
        Else
            TxtId.Text = Retorno
            MsgBox("Certidao Gravada com Sucesso!")
            CadSis.BotaoInicio(ToolBotoes, Frame)

        End If
    End Sub

    Private Sub CmbContribuinteCons_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        ' Delete clears the consult filter so the grid search can run without a contributor.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' Fills DtGrid using the date range and the optional contributor filter.
        objCertidaoValorVenal.AlimentaGrid(DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CmbContribuinteCons.SelectedValue)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        ' Toggles the search panel. Columns are cleared on opening so results from a previous
        ' search do not linger.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the record whose id is in the first cell of the first selected row. GetFirstRow
    ''' returns -1 when nothing is selected, and Val turns a non-numeric cell into 0.
    ''' </summary>
    Public Sub Carregar()
        Try
            Dim Seq As Integer = 0
            Seq = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Seq > -1 Then
                objCertidaoValorVenal.Carregar(Val(DtGrid.Rows(Seq).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Suporte Exemplo")
        End Try
    End Sub

    ''' <summary>
    ''' Saved certificates cannot be changed or deleted from this form.
    ''' </summary>
    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads registration data only when both the registration and the base exercise are filled.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" And TxtExercicio_Base.Text <> "" Then
            objCertidaoValorVenal.BuscaDados(TxtExercicio_Base.Text, 2, TxtCadastro.Text)
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        ' Emptying the registration clears its loaded data. It also lets the contributor combo
        ' handlers auto-fill a registration again.
        If TxtCadastro.Text = "" Then
            objCertidaoValorVenal.LimparDados()
        End If
    End Sub

    ''' <summary>
    ''' Each value field is reformatted as currency by TextBoxMoeda whenever its text changes.
    ''' </summary>
    Private Sub TxtValorVTerritorial_TextChanged(sender As Object, e As EventArgs) Handles TxtValorVTerritorial.TextChanged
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

    ''' <summary>
    ''' The guide due date is five days from the current moment, e.g. printing on the 10th gives the
    ''' 15th.
    ''' </summary>
    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        Dim VerificaGuia As Integer = 0
        Dim WkComplemento As String = ""
        Dim Retorno As Double = 0
        Dim Retorno_NossoNumero As Double = 0
        Dim RetornoFinanceiro As String = ""
        Dim Vencimento As Date = Date.Now.AddDays(5)
        Dim WkEmitirGuia As String = ""

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' Nothing is printed until the certificate has been saved, since TxtId comes only from a
        ' successful BtSalvar.
        If TxtExercicio.Text <> "" And TxtId.Text <> "" Then

            ' With no configured tax code or fee, guide creation is skipped. WkEmitirGuia stays ""
            ' and only the report is shown.
            If WkGeralTribCertidao = 0 Or WkGeralValorCertidao = 0 Then
                GoTo Continua_Impressao
            End If

            ' This text identifies the certificate's guide; VerificaGuiaDiversa searches by it,
            ' and a nonzero result means a guide already exists.
            WkComplemento = "Guia referente a emissao de certidao v.v.: " & TxtExercicio.Text & " N.º: " & TxtNr_Certidao.Text
            VerificaGuia = objCertidaoValorVenal.VerificaGuiaDiversa(WkComplemento)
            If VerificaGuia = 0 Then
                ' Creates the guide, its item, a "nosso número" and the financial entry. An empty
                ' string from GravarFinanceiro and then GravarFinanceiroSeq means success, and
                ' only then is the boleto offered. Any other text is shown as the error.
                Retorno = objCertidaoValorVenal.GravarGuiaDiversa(Now, TxtCod_Contrib_Requerente.Text, WkGeralValorCertidao, WkComplemento, Vencimento, 1)
                objCertidaoValorVenal.GravarGuiaDiversaItens(Retorno, WkGeralTribCertidao, WkGeralValorCertidao)
                Retorno_NossoNumero = objGeral.BuscaNossoNumero
                RetornoFinanceiro = objGeral.GravarFinanceiro(TxtCod_Contrib_Requerente.Text, 6, Retorno, Vencimento.Year, Vencimento.Month, 1, 0, 0, WkGeralValorCertidao, Vencimento, Retorno_NossoNumero)
                If RetornoFinanceiro = "" Then
                    RetornoFinanceiro = objGeral.GravarFinanceiroSeq(6, Retorno, Vencimento.Year, Vencimento.Month, 1, 0, 0, WkGeralTribCertidao, WkGeralValorCertidao, Vencimento)
                End If
                If RetornoFinanceiro = "" Then
                    WkEmitirGuia = "S"
                Else
                    MsgBox(RetornoFinanceiro)
                End If
            Else
                ' For an existing guide, its number is fetched so a reissue uses the same
                ' sequence.
                Retorno = objCertidaoValorVenal.VerificaNumeroGuiaDiversa(WkComplemento)
                If MsgBox("Deseja Reemitir Guia de Pagamento?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    WkEmitirGuia = "S"
                End If
            End If

Continua_Impressao:

            If WkEmitirGuia = "S" Then
                ' The boleto form is filled with system 6 and the guide sequence. Period,
                ' installment and debt fields are blanked because the guide is not tied to them.
                If Retorno <> 0 Then
                    FrmEmissaoBoleto.TxtContribuinte.Text = TxtCod_Contrib_Requerente.Text
                    FrmEmissaoBoleto.TxtSistema.Text = 6
                    FrmEmissaoBoleto.TxtSeqSistema.Text = Retorno
                    FrmEmissaoBoleto.TxtAno.Text = ""
                    FrmEmissaoBoleto.TxtMes.Text = ""
                    FrmEmissaoBoleto.TxtParcela.Text = ""
                    FrmEmissaoBoleto.TxtCdDivida.Text = ""
                    FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
                    FrmEmissaoBoleto.TxtDescricao_Debito.Text = WkComplemento
                    FrmEmissaoBoleto.TxtTipo.Text = "diversos"
                    FrmEmissaoBoleto.ShowDialog()
                End If
            End If

            ' Loads the report layout and replaces its data source with the connection in
            ' rel_caminho. It then passes the certificate id and the exercise as parameters before
            ' compiling and showing it.
            Dim stiRel2 As New Stimulsoft.Report.StiReport()
            stiRel2.Load(wk_caminho_rel + "\rel_certidao_valorvenal.mrt")
            stiRel2.Dictionary.Databases.Clear()
            stiRel2.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            stiRel2.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            stiRel2.ReportCacheMode = Stimulsoft.Report.StiReportCacheMode.On
            Stimulsoft.Report.StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
            Stimulsoft.Report.StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

            Dim itemInserir As Stimulsoft.Report.Components.StiPageHeaderBand = CType(stiRel2.GetComponentByName("Cabeçalho Pagina"), Stimulsoft.Report.Components.StiPageHeaderBand)

            stiRel2("id") = CInt(TxtId.Text)
            stiRel2("exercicio") = WkExercicio
            stiRel2.Compile()
            stiRel2.Show()
        End If

        ' The loading image is hidden on every path, including when nothing was printed.
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

    End Sub

    Private Sub TxtExercicio_Base_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio_Base.KeyPress
        ' The base exercise accepts digits only, using the same SoNumeros rule as the other
        ' numeric fields.
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Frame_Paint(sender As Object, e As PaintEventArgs) Handles Frame.Paint

    End Sub

    ''' <summary>
    ''' Repeats the SelectedIndexChanged lookup on text changes, so typing in the combo triggers the
    ''' requester and registration lookup too. Errors are silently ignored here as well.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            Dim Achei As Double = 0
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoValorVenal.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)
            End If
            If TxtCod_Contrib_Requerente.Text <> "" And TxtCadastro.Text = "" Then
                Achei = objCertidaoValorVenal.BuscaCadastroIptu(CInt(TxtExercicio.Text), CDbl(TxtCod_Contrib_Requerente.Text))
                If Achei <> 0 Then
                    TxtCadastro.Text = Achei
                    objCertidaoValorVenal.BuscaDados(TxtExercicio_Base.Text, 2, TxtCadastro.Text)
                Else
                    TxtCadastro.Text = ""
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtExercicio_Base_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio_Base.TextChanged

    End Sub
End Class
