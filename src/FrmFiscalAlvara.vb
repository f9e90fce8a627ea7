''' <summary>
''' Form for creating, browsing, searching, deleting and printing alvará records; every read and
''' write of data goes through objFiscalAlvara, and its handlers only move values between controls
''' and those calls. Status holds "N" after BtNovo, "A" after BtAlterar and "" after cancel, and
''' BtSalvar tests it so the same-exercise duplicate check runs only for new records. CmbTipo index
''' 0 or other picks which list fills CmbFiscal, whether the CNAE check runs on save, and how the
''' contributor code for the payment guia is found. ToolStripButton1 runs the print flow: an
''' optional payment check, then creating or reusing a guia diversa with its financial entry, then
''' the boleto dialog and the report dialog. BotaoInicio, BotaoNovoAlterar and BotaoPesquisa are
''' called on ToolBotoes and Frame at each mode change.
''' </summary>
Public Class FrmFiscalAlvara

    ''' <summary>
    ''' One instance is shared by every handler, which pass it control values and read back results
    ''' such as the number from Gravar or the code from BuscaContribuinte.
    ''' </summary>
    Protected objFiscalAlvara As New dbFiscalAlvara
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Only the value "N" is tested, in BtSalvar; "A" and "" both skip the duplicate check.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Dim WkData As String
        ' Builds the last day of the exercise as text, e.g. WkExercicio 2024 gives "2024-12-31",
        ' which becomes the default TxtValidade value below.
        WkData = WkExercicio & "-12-31"
        Status = "N"
        ' When the form was opened for a given cadastro, limpar is skipped so the values already
        ' loaded stay in place.
        If TxtCadastroOrigem.Text = "" Then
            objFiscalAlvara.limpar()
        End If
        Call BotaoNovoAlterar(ToolBotoes, Frame)
        TxtValidade.Value = WkData
        TxtCadastro.Focus()

    End Sub

    Private Sub FrmFiscalAlvara_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objFiscalAlvara.AlimentaCadFiscal()
        objFiscalAlvara.limpar()
        ' Setting CmbFiscal.SelectedValue can raise the CmbFiscal change handlers, which write
        ' TxtCadastro back and call CarregarMensagem.
        If TxtCadastroOrigem.Text <> "" Then
            TxtCadastro.Text = TxtCadastroOrigem.Text
            CmbFiscal.SelectedValue = TxtCadastro.Text
        End If
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            Dim NmrAlvara As String = ""
            If TxtCadastro.Text = "" Then
                MsgBox("Cadastro Obrigatório!")
                Exit Sub
            End If
            With objFiscalAlvara
                ' The check runs only for new records; VerificaChave above zero means a record
                ' exists for this exercise and cadastro, and DefaultButton2 makes No the default
                ' answer.
                If Status = "N" Then
                    ' CInt and CDbl throw on empty or non-numeric text; the outer Catch shows the
                    ' message and nothing is saved.
                    If .VerificaChave(CInt(TxtExercicio.Text), CDbl(TxtCadastro.Text)) > 0 Then
                        If MsgBox("Empresa com alvará gerado no exercício corrente, gerar outro alvará?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then
                            Exit Sub
                        End If
                    End If
                End If
                ' For type 0 only, a "N" answer from VerificaCnaeAlvara stops the save before
                ' Gravar runs.
                If CmbTipo.SelectedIndex = 0 Then
                    If objFiscalAlvara.VerificaCnaeAlvara(CDbl(TxtCadastro.Text), TxtValidade.Value) = "N" Then
                        MsgBox("Emissão Cancelada! - Obrigatório entrega de documentos relacionado ao cnae do prestador!")
                        Exit Sub
                    End If
                End If
                ' Gravar gets the type as the combo index and only the date part of TxtValidade;
                ' it returns the alvará number as text, and an empty result is treated as failure.
                NmrAlvara = .Gravar(CInt(TxtExercicio.Text), TxtNumero_Alvara.Text, CDbl(TxtCadastro.Text), TxtValidade.Value.Date, TxtObservacoes.Text, CmbTipo.SelectedIndex, TxtHorario_Func_Ini.Text, TxtHorario_Func_Fin.Text, TxtHoraSabIni.Text, TxtHoraSabFin.Text, TxtHoraDomIni.Text, TxtHoraDomFin.Text, TxtHoraFerIni.Text, TxtHoraFerFin.Text)
                If NmrAlvara <> "" Then
                    ' The returned number is shown, and the navigation, delete and print handlers
                    ' later read it from this box.
                    TxtNumero_Alvara.Text = NmrAlvara
                    Call BotaoInicio(ToolBotoes, Frame)
                Else
                    MsgBox("Erro na Gravação do Alvará")
                End If
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty TxtExercicio is the form's sign that no record is loaded.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            Call BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Try
            Dim linha As Integer
            ' GetFirstRow gives -1 when no row is selected; otherwise the first cell is passed
            ' through Val, so non-numeric text becomes 0.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                objFiscalAlvara.Carregar(Val(DtGrid.Rows(linha).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' DeletaRegistro needs exercise, number and cadastro together, so all three boxes must
        ' hold text; the toolbar is reset even when the user answers No.
        If TxtExercicio.Text <> "" And TxtNumero_Alvara.Text <> "" And TxtCadastro.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objFiscalAlvara.DeletaRegistro(CInt(TxtExercicio.Text), CDbl(TxtNumero_Alvara.Text), CDbl(TxtCadastro.Text))
                objFiscalAlvara.limpar()
            End If
            Call BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objFiscalAlvara.limpar()
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Wired to BtPrimeiro, and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objFiscalAlvara.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objFiscalAlvara.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            ' The current number is the position from which MoveAnterior and MoveProximo step.
            objFiscalAlvara.MoveAnterior(CDbl(TxtNumero_Alvara.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objFiscalAlvara.MoveProximo(CDbl(TxtNumero_Alvara.Text))
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            DtGrid.Columns.Clear()
            ' The first click places the panel, defaults the exercise to the current year and,
            ' when the form came from a cadastro, searches for it right away; a second click hides
            ' the panel.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now)
            Call BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            If TxtCadastroOrigem.Text <> "" Then
                TxtParam.Text = TxtCadastroOrigem.Text
                objFiscalAlvara.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, CInt(TxtConsExerc.Text), CmbConsAlvara.SelectedIndex)
            End If
        Else
            Call BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Also reached by Enter in TxtParam through PerformClick.
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        objFiscalAlvara.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, CInt(TxtConsExerc.Text), CmbConsAlvara.SelectedIndex)
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Double-clicking a row loads it, returns the toolbar to its start state and closes the
        ' search panel.
        Carregar()
        Call BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub CmbFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFiscal.SelectedIndexChanged
        ' The empty Catch discards any exception from the assignment or from CarregarMensagem.
        Try
            TxtCadastro.Text = CmbFiscal.SelectedValue
            objFiscalAlvara.CarregarMensagem(TxtCadastro.Text)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" Then
            ' Keeps the combo in step with a typed code; unlike the CmbFiscal handlers, the
            ' message is loaded only for type 0.
            CmbFiscal.SelectedValue = TxtCadastro.Text
            If CmbTipo.SelectedIndex = 0 Then objFiscalAlvara.CarregarMensagem(TxtCadastro.Text)
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            ' Setting -1 clears the combo selection when the cadastro is erased.
            CmbFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTipo.SelectedIndexChanged
        Try
            ' The cadastro is cleared because its code belongs to the list of the previous type;
            ' index 0 reloads with AlimentaCadFiscal, any other with AlimentaContribuinte.
            TxtCadastro.Text = ""
            If CmbTipo.SelectedIndex = 0 Then
                objFiscalAlvara.AlimentaCadFiscal()
            Else
                objFiscalAlvara.AlimentaContribuinte()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtNumero_Alvara_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNumero_Alvara.KeyPress
        Dim wkV As Short
        ' A 0 from SoNumeros marks a rejected key, and Handled drops the keystroke; the same
        ' filter guards TxtCadastro and TxtCodigo_Mensagem.
        wkV = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If wkV = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim wkV As Short
        wkV = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If wkV = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text: "123" checks OptCodigo, "abc" checks OptDescricao,
        ' and AlimentaGrid receives OptCodigo.Checked.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtCodigo_Mensagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo_Mensagem.KeyPress
        Dim wkV As Short
        wkV = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If wkV = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodigo_Mensagem_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo_Mensagem.TextChanged
        ' Each typed digit runs a new BuscaMensagem lookup with the partial code.
        If TxtCodigo_Mensagem.Text <> "" Then
            objFiscalAlvara.BuscaMensagem(TxtCodigo_Mensagem.Text)
        End If
    End Sub

    Private Sub CmbFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbFiscal.TextChanged
        Try
            ' Does the same as the SelectedIndexChanged handler, so text typed into the combo also
            ' reloads cadastro and message.
            TxtCadastro.Text = CmbFiscal.SelectedValue
            objFiscalAlvara.CarregarMensagem(TxtCadastro.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim WkObs As String = ""
        Dim wkSeqGuia As Integer = 0
        Dim wkNumeroGuia As Double = 0
        Dim wkNossoNumero As Double = 0
        Dim wkBarras As String = ""
        ' The guia is due five days from now; its year and month also feed GravarFinanceiro.
        Dim wkDataVencimento As Date = Now.AddDays(5)
        Dim WkImprimeGN As String = ""
        Dim WkCadastro As Double = 0

        If TxtNumero_Alvara.Text <> "" Then
            ' The payment check runs only when both WkAlvaraSistema and WkAlvaraTributo are
            ' nonzero; a result above zero lets the user stop printing.
            If WkAlvaraSistema <> 0 And WkAlvaraTributo <> 0 Then
                If objFiscalAlvara.VerificaPagamentoAlvara(TxtCadastro.Text, CInt(TxtExercicio.Text)) > 0 Then
                    If MsgBox("Guia de Alvará não consta pagamento!, Deseja continuar com a impressão?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
                End If
            End If
            ' Type 1 uses the cadastro itself as the contributor code, while other types map it
            ' through BuscaContribuinte; a result of 0 skips the guia and boleto but not the
            ' report.
            If CmbTipo.SelectedIndex = 1 Then
                WkCadastro = CDbl(TxtCadastro.Text)
            Else
                WkCadastro = objFiscalAlvara.BuscaContribuinte(TxtCadastro.Text)
            End If
            If WkCadastro <> 0 Then
                If WkGeralTribAlvara <> 0 And WkGeralValorAlvara <> 0 Then
                    ' When VerificaMEI returns above zero the branch is empty, so no guia is
                    ' created or printed.
                    If objFiscalAlvara.VerificaMEI(CDbl(TxtCadastro.Text)) > 0 Then

                    Else
                        ' The description doubles as the lookup key, e.g. exercise 2024 and number
                        ' 15 give "...: 2024 N.º: 15", so printing the same alvará again finds the
                        ' earlier guia.
                        WkObs = "--\Guia referente a emissao de alvara.: " & TxtExercicio.Text & " N.º: " & TxtNumero_Alvara.Text
                        wkSeqGuia = objFiscalAlvara.VerificaGuiaDiversa(WkObs)
                        If wkSeqGuia = 0 Then
                            ' For a new guia: header, one item with the tribute and value, a nosso
                            ' número, then a financial entry with system 6 and parcel 1; if
                            ' GravarFinanceiro returns empty text, GravarFinanceiroSeq is called
                            ' instead.
                            wkNumeroGuia = objFiscalAlvara.GravarGuiaDiversa(Now, WkCadastro, WkGeralValorAlvara, WkObs, wkDataVencimento, 1)
                            Call objFiscalAlvara.GravarGuiaDiversaItens(wkNumeroGuia, WkGeralTribAlvara, WkGeralValorAlvara)
                            wkNossoNumero = objGeral.BuscaNossoNumero()
                            wkBarras = objGeral.GravarFinanceiro(WkCadastro, 6, wkNumeroGuia, Year(wkDataVencimento), Month(wkDataVencimento), 1, 0, 0, WkGeralValorAlvara, wkDataVencimento, wkNossoNumero)
                            If wkBarras = "" Then wkBarras = objGeral.GravarFinanceiroSeq(6, wkNumeroGuia, Year(wkDataVencimento), Month(wkDataVencimento), 1, 0, 0, WkGeralTribAlvara, WkGeralValorAlvara, wkDataVencimento)
                            WkImprimeGN = "S"
                        Else
                            ' For an existing guia, its number is fetched and the boleto is shown
                            ' again only if the user answers Yes.
                            wkNumeroGuia = objFiscalAlvara.VerificaNumeroGuiaDiversa(WkObs)
                            If MsgBox("Deseja Reemitir Guia de Pagamento?", MsgBoxStyle.YesNo) = vbYes Then WkImprimeGN = "S"
                        End If
                    End If
                End If
                If WkImprimeGN = "S" Then
                    If wkNumeroGuia <> 0 Then
                        ' The boleto form is keyed by contributor, system 6 and guia number, with
                        ' year, month, parcel and debt fields left empty for the "diversos" type.
                        FrmEmissaoBoleto.TxtContribuinte.Text = WkCadastro
                        FrmEmissaoBoleto.TxtSistema.Text = 6
                        FrmEmissaoBoleto.TxtSeqSistema.Text = wkNumeroGuia
                        FrmEmissaoBoleto.TxtAno.Text = ""
                        FrmEmissaoBoleto.TxtMes.Text = ""
                        FrmEmissaoBoleto.TxtParcela.Text = ""
                        FrmEmissaoBoleto.TxtCdDivida.Text = ""
                        FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
                        FrmEmissaoBoleto.TxtDescricao_Debito.Text = WkObs
                        FrmEmissaoBoleto.TxtTipo.Text = "diversos"
                        FrmEmissaoBoleto.ShowDialog()
                    End If
                End If
            End If
            ' The report opens only while BtNovo is enabled, which depends on the toolbar state
            ' set by the Botao calls.
            If TxtExercicio.Text <> "" And TxtNumero_Alvara.Text <> "" And BtNovo.Enabled Then
                FrmRelRespEmissaoAlvara.TxtExercicio.Text = TxtExercicio.Text
                FrmRelRespEmissaoAlvara.TxtNumeroAlvara.Text = TxtNumero_Alvara.Text
                FrmRelRespEmissaoAlvara.TxtTipoAlvara.Text = CmbTipo.SelectedIndex
                FrmRelRespEmissaoAlvara.ShowDialog()
            End If
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The number text is converted to Boolean for this test before the receipt report opens as
        ' a modal dialog.
        If TxtNumero_Alvara.Text Then
            FrmRelRecebimentoAlvara.ShowDialog()
        End If
    End Sub

End Class
