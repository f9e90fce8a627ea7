Imports MySql.Data.MySqlClient
Imports BlueActivity.Controls
''' <summary>
''' Lets staff query a taxpayer's open debts, adjust the selection, and then print a statement or
''' issue a payment guide (DAM). Load fills the lookups and reads the discount and fee parameters
''' for the current exercise. Button1 runs the query through objExtrato_Dam, which fills the grid
''' and the total boxes, and then locks the filter frame. While the frame is locked, Button5/Button6
''' can re-run the query for a new date, and Button7/BtAlteraValor can override the corrected total.
''' Button3 and Button4 read the totals the query produced to write the DAM or the statement.
''' Button2 unlocks the frame and resets WGeraDam, and it must be clicked before another DAM can be
''' issued.
''' </summary>
Public Class FrmExtrato_Dam
    ''' <summary>
    ''' Empty until a DAM has been written, then "S"; Button3 refuses to generate another DAM while
    ''' it is set, and Button2 resets it.
    ''' </summary>
    Dim WGeraDam As String
    ''' <summary>
    ''' Filled at Load only when VerificaParametrosDesc returns 0; Button1 offers the discount
    ''' parameters only when it equals "S".
    ''' </summary>
    Dim WVerificaParametros As String = ""
    ''' <summary>
    ''' Fee value for the current exercise, loaded only when VerificaHonorariosDam is positive,
    ''' otherwise 0, and passed to every ConsultaDivida call.
    ''' </summary>
    Dim WValorHonorarios As Decimal = 0
    ''' <summary>
    ''' Snapshot of the totals taken when the override panel opens, or by Button3 when no override
    ''' was applied; Button3 sends these to Gravar
    ''' and compares WValor_orig with the final total to set the altered flag.
    ''' </summary>
    Dim WCorrecao_orig, Wmulta_orig, Wjuros_orig, WValor_orig As Decimal
    ''' <summary>
    ''' Window geometry saved by btnExpandir so the second click can return the form exactly to
    ''' where it was before expanding.
    ''' </summary>
    Private expandido As Boolean = False
    Private tamanhoOriginal As Size
    Private posicaoOriginal As Point
    Private posicaoOriginalFrame As Point
    Private posicaoOriginalPanel1 As Point
    ''' <summary>
    ''' Original Anchor of each grid changed during expansion, keyed by control, so collapsing can
    ''' restore it.
    ''' </summary>
    Private ancoragemOriginal As New Dictionary(Of Control, AnchorStyles)

    Private Sub TxtContribuinte_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' SoNumeros returns 0 for keys it rejects; marking the event handled then drops the
        ' keystroke. The other digit-only boxes use the same pattern.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs only for a non-empty code. CInt assumes the text is numeric, which the KeyPress filter
    ''' helps ensure.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim nome As String = objExtrato_Dam.BuscaContribuinte(CInt(TxtContribuinte.Text))
            ' An empty result from BuscaContribuinte selects the code in the combo and leaves the
            ' box as typed. Any other result shows the message, clears the box and returns focus
            ' to it.
            If nome = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
                Exit Sub
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Clearing the code also clears the combo selection, so the two controls never show
        ' different taxpayers.
        If TxtContribuinte.Text = "" Then CmbContribuinte.SelectedValue = -1
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Keeps the code box in step with the combo. The empty Catch absorbs the cast failure when
        ' SelectedValue is Nothing during list changes.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAno_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmExtrato_Dam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lookup lists must be filled before the TxtConsulta branch below sets SelectedValue
        ' on them.
        objExtrato_Dam.AlimentaContribuinte()
        objExtrato_Dam.AlimentaSistema()
        ' The fee value is fetched only when the exercise has fee settings, so a zero from
        ' VerificaHonorariosDam leaves WValorHonorarios at 0.
        If objExtrato_Dam.VerificaParametrosDesc(CadSis.WkExercicio) = 0 Then
            WVerificaParametros = objExtrato_Dam.VerificaParametros(CadSis.WkExercicio)
        End If
        If objExtrato_Dam.VerificaHonorariosDam(CadSis.WkExercicio) > 0 Then
            WValorHonorarios = objExtrato_Dam.BuscaValorHonorarios(CadSis.WkExercicio)
        End If
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If
        ' TxtConsulta is a hidden box a caller can fill before showing the form. When it holds a
        ' system code, the form opens pre-filtered, runs Limpar1 instead of Limpar, forces all
        ' three correction options on, and resolves the taxpayer from the system and TxtCadastro.
        ' It then empties the box so a later reload starts clean.
        If Me.TxtConsulta.Text = "" Then
            WGeraDam = ""
            objExtrato_Dam.Limpar()
        Else
            WGeraDam = ""
            Frame.Enabled = True
            CmbSistema.SelectedValue = CInt(Val(TxtConsulta.Text))
            objExtrato_Dam.Limpar1()
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True
            Dim WContribuinte As Integer
            WContribuinte = objExtrato_Dam.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            ' In VB, comparing an Integer with Nothing compares it with 0, so a lookup result of 0
            ' leaves the taxpayer fields untouched.
            If WContribuinte <> Nothing Then
                TxtContribuinte.Text = WContribuinte
                CmbContribuinte.SelectedValue = WContribuinte
            End If
            Me.TxtConsulta.Text = ""
        End If
        ' Except when CadSis.WkCodFirma is 60, non-admin users cannot switch correction, fine or
        ' interest off.
        If CadSis.WkCodFirma = 60 Then
        Else
            If CadSis.WkAdm <> "Sim" Then
                GrCorrecoes.Enabled = False
            End If
        End If

        TxtVencimento.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both the code and the combo text must be filled; Or evaluates both sides, which is
        ' harmless here.
        If CmbContribuinte.Text = "" Or TxtContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!")
            TxtContribuinte.Focus()
            Exit Sub
        End If
        ' Locking the frame freezes the filters that produced the grid. Button5 only works while
        ' it is locked, and Button2 unlocks it.
        Frame.Enabled = False
        PictureCarregando.Visible = True
        ' Refresh paints the loading image at once, because ConsultaDivida runs on the UI thread
        ' and would otherwise block the repaint.
        PictureCarregando.Refresh()
        objExtrato_Dam.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, ChVencidos.Checked, ChUnica.Checked, ChParcelamento.Checked, WValorHonorarios)
        ' The discount parameters are offered only when the exercise enables them and the hidden
        ' TxtProrrogado is empty. Accepting them disables the value override, so a discounted
        ' total cannot also be overridden.
        If WVerificaParametros = "S" And TxtProrrogado.Text = "" Then
            If MsgBox("Aplica parâmetros de desconto?", vbYesNo) = vbYes Then
                objExtrato_Dam.CalculaParametros(1, TxtVencimento.Value.Date)
                Button7.Enabled = False
            End If
        End If
        ' For single-instalment queries the single-payment discount is applied after any parameter
        ' discount, using the same due date.
        If ChUnica.Checked Then
            objExtrato_Dam.GerarDescontoUnica(TxtVencimento.Value.Date)
        End If
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        ' When linked registrations do not inherit debts and system 1 is selected, the same
        ' filters are recounted. More than one debtor in the range triggers a warning, but the
        ' grid is kept.
        If CadSis.WkCadligHerdarDebito = "Não" And CmbSistema.SelectedValue = 1 Then
            If objExtrato_Dam.ContarDevedores(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, ChVencidos.Checked, ChUnica.Checked, ChParcelamento.Checked) > 1 Then
                MsgBox("*** ATENÇÃO *** Existem débito(s) vinculado(s) a outro contribuinte nesse cadastro\período informado!")
            End If
        End If

    End Sub

    Private Sub CmbSistema_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        ' Delete clears the system filter; with a DropDownList combo there is no other way to
        ' return it to "no system".
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub GridItens_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' Every committed cell change recomputes the totals from the checked rows. Errors are
            ' ignored so a partial refresh does not interrupt the grid.
            objExtrato_Dam.SomarValorGrid()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        ' A checkbox cell stays dirty until focus leaves it. Committing at once makes
        ' CellValueChanged fire on each click, so the totals follow the selection immediately.
        If Me.GridItens.IsCurrentCellDirty = True Then
            Me.GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Frame.Enabled = True
        ' Re-enables the override, which Button1 may have disabled when discount parameters were
        ' applied.
        Button7.Enabled = True
        Button2.Text = "Limpar"
        WGeraDam = ""
        objExtrato_Dam.Limpar()
        TxtVencimento.Focus()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim WRetorno As String = ""
        Dim WNumeroDam As Integer = 0
        Dim Walterou As String = ""
        If WGeraDam = "" Then
            ' The text comparison depends on the "0,00" format the totals are displayed in.
            If TxtValorCorrigido.Text = "0,00" Then
                MsgBox("Nenhum Item encontrado para geração da dam!")
            Else
                ' VerificaCertidao returns "P" for a confirmed filed debt and another non-empty
                ' code for a possible one. Either way the user must confirm, and answering No
                ' aborts before anything is written.
                WRetorno = objExtrato_Dam.VerificaCertidao
                If WRetorno <> "" Then
                    If WRetorno = "P" Then
                        If MsgBox("ATENÇÃO!!! Consta divida ajuizada para o(s) registro(s) selecionado(s), continuar?", vbYesNo) = vbNo Then
                            Exit Sub
                        End If
                    Else
                        If MsgBox("ATENÇÃO!!! Possivelmente consta divida ajuizada para o(s) registro(s) selecionado(s), continuar?", vbYesNo) = vbNo Then
                            Exit Sub
                        End If
                    End If
                End If
                If MsgBox("Confirma Geração Guia de Pagamento - DAM?", vbYesNo) = vbYes Then
                    If Button2.Text <> "Desfazer" Then
                        WValor_orig = CDec(TxtValorCorrigido.Text)
                        WCorrecao_orig = CDec(TxtCorrecao.Text)
                        Wmulta_orig = CDec(TxtMulta.Text)
                        Wjuros_orig = CDec(TxtJuros.Text)
                    End If
                    ' Converts WValor_orig and compares it with the displayed total. Any
                    ' difference marks the DAM as altered ("S"), so Gravar is told the value was
                    ' overridden, alongside the original correction, fine and interest.
                    If Convert.ToDouble(WValor_orig) = TxtValorCorrigido.Text Then
                        Walterou = ""
                    Else
                        Walterou = "S"
                    End If

                    ' Gravar returns either "Erro" or the new DAM number. Only a number leads on
                    ' to the detail rows and then the tax breakdown.
                    WRetorno = objExtrato_Dam.Gravar(CmbContribuinte.SelectedValue, TxtVencimento.Value, TxtValor.Text, TxtCorrecao.Text, TxtMulta.Text, TxtJuros.Text, TxtValorCorrigido.Text, CadSis.WkCodUsuario, TxtDesconto.Text, WCorrecao_orig, Wmulta_orig, Wjuros_orig, Walterou, TxtHonorarios.Text)
                    If WRetorno = "Erro" Then
                        MsgBox("Ocorreu algum erro na geração da dam, contate o suporte técnico!")
                    Else
                        WNumeroDam = WRetorno
                        ' GravaDamDet reports success with an empty string. GravarTributos runs
                        ' only after the detail rows were written.
                        WRetorno = objExtrato_Dam.GravaDamDet(WRetorno, CmbContribuinte.SelectedValue)
                        If WRetorno = "" Then
                            objExtrato_Dam.GravarTributos(WNumeroDam)
                        End If
                    End If

                    ' After an "Erro" from Gravar, WRetorno is still "Erro", so this branch is
                    ' skipped and no payment slip is opened.
                    If WRetorno = "" Then
                        MsgBox("Dam Gerada com sucesso!")
                        WGeraDam = "S"
                        If WNumeroDam <> 0 Then
                            ' Opens the slip form for the new DAM. Sistema 0 and the DAM number as
                            ' sequence identify it, with period, instalment and debt fields
                            ' blanked. For example, DAM 1234 gets the description "DAM - 1234".
                            FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
                            FrmEmissaoBoleto.TxtSistema.Text = 0

                            FrmEmissaoBoleto.TxtSeqSistema.Text = WNumeroDam
                            FrmEmissaoBoleto.TxtAno.Text = ""
                            FrmEmissaoBoleto.TxtMes.Text = ""
                            FrmEmissaoBoleto.TxtParcela.Text = ""
                            FrmEmissaoBoleto.TxtCdDivida.Text = ""
                            FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
                            FrmEmissaoBoleto.TxtDescricao_Debito.Text = "DAM - " & WNumeroDam
                            FrmEmissaoBoleto.TxtTipo.Text = "DAM"
                            FrmEmissaoBoleto.ShowDialog()
                        End If
                    End If
                End If
            End If
        Else
            MsgBox("Para geração de uma nova dam, favor limpar conteúdo!")
        End If
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click

        Dim WRetorno As String = ""
        ' With rows present, this user's earlier extract data is deleted and the selection is
        ' saved. GravaExtrato returns a generation code that the report uses to find those rows.
        If GridItens.Rows.Count > 0 Then
            objExtrato_Dam.DeletaDados(CadSis.WkCodUsuario)
            WRetorno = objExtrato_Dam.GravaExtrato(CmbContribuinte.SelectedValue, TxtVencimento.Text)
            If WRetorno <> "Erro" Then
                Dim report = New Stimulsoft.Report.StiReport()
                report.Load(CadSis.wk_caminho_rel & "\" & "rel_extrato_divida.mrt")
                report.Dictionary.Databases.Clear()
                ' Replaces the report template's stored connection with CadSis.rel_caminho, so the
                ' same template file works against whichever database the program is configured
                ' for.
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                report("wuser") = CadSis.WkCodUsuario
                report("wcodigogeracao") = CInt(WRetorno)
                report.Compile()
                report.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        Else
            ' An empty grid prints the alternative "nada consta" template, keyed by a fresh
            ' generation code in the same way.
            WRetorno = objExtrato_Dam.GravaExtrato(CmbContribuinte.SelectedValue, TxtVencimento.Text)
            If WRetorno = "Erro" Then
                MsgBox("Erro na geração do relatório!")
                Exit Sub
            End If
            Dim report = New Stimulsoft.Report.StiReport()
            report.Load(CadSis.wk_caminho_rel & "\" & "rel_extrato_divida_nadaconsta.mrt")
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            report("wuser") = CadSis.WkCodUsuario
            report("wcodigogeracao") = CInt(WRetorno)
            report.Compile()
            report.Show()
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' Fills the taxpayer from the registration only when none was typed, so an explicit
        ' taxpayer is never overwritten.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            Dim WContribuinte As Integer
            WContribuinte = objExtrato_Dam.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If WContribuinte <> Nothing Then
                TxtContribuinte.Text = WContribuinte
                CmbContribuinte.SelectedValue = WContribuinte
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' VB converts the text to a number for these comparisons. For example, "13" and "0"
            ' are cleared with a message, and "7" passes. Empty text fails the conversion, the
            ' exception is caught, and the box stays empty.
            If Not (TxtMes.Text >= 1 And TxtMes.Text <= 12) Or TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ch_sel_Click(sender As System.Object, e As System.EventArgs) Handles ch_sel.Click
        ' Click rather than CheckedChanged, so the checked state is already toggled when every
        ' grid row is marked or unmarked to match it.
        objExtrato_Dam.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub TxtAnoFinal_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ch_sel_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ch_sel.CheckedChanged

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As System.Object, e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same synchronisation as SelectedIndexChanged, so typing a name in the editable combo
            ' also updates the code box.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' Re-dating is allowed only after a query has locked the frame; before that the main date
        ' picker is used directly.
        If Frame.Enabled = True Then Exit Sub
        GrAtualiza.Visible = True
        TxtDataAtualizada.Focus()
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' Copies the new date into the main date and re-runs the full query as if Button1 were
        ' clicked, so totals and discounts are recomputed for that date.
        TxtVencimento.Value = Me.TxtDataAtualizada.Value
        Call Button1_Click(Me, EventArgs.Empty)
        GrAtualiza.Visible = False
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Needs a non-zero total. A second click while the panel is open simply hides it.
        If TxtValorCorrigido.Text <> "0,00" Then
            If FrameAlteraValor.Visible = True Then
                FrameAlteraValor.Visible = False
            Else
                ' After an override, Button2 reads "Desfazer". Clicking here then re-runs the
                ' query to discard the override and puts the caption back to "Limpar".
                If Button2.Text = "Desfazer" Then
                    Button2.Text = "Limpar"
                    objExtrato_Dam.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, ChVencidos.Checked, ChUnica.Checked, ChParcelamento.Checked, WValorHonorarios)
                    If ChUnica.Checked Then
                        objExtrato_Dam.GerarDescontoUnica(TxtVencimento.Value.Date)
                    End If
                Else
                    FrameAlteraValor.Top = 250
                    FrameAlteraValor.Left = 480
                    FrameAlteraValor.Visible = True
                    TxtNovoValor.Text = "0,00"
                    TxtVlrAtual.Text = TxtValorCorrigido.Text
                    ' Snapshots the current totals before any override, for use by Button3 when it
                    ' writes the DAM.
                    WValor_orig = CDec(TxtValorCorrigido.Text)
                    WCorrecao_orig = CDec(TxtCorrecao.Text)
                    Wmulta_orig = CDec(TxtMulta.Text)
                    Wjuros_orig = CDec(TxtJuros.Text)
                    TxtNovoValor.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub BtAlteraValor_Click(sender As System.Object, e As System.EventArgs) Handles BtAlteraValor.Click
        ' The new value must exceed the principal in TxtValor. With a principal of 100,00, a new
        ' value of 90,00 is rejected, while 150,00 is passed to NovoValor with the sum of
        ' correction, fine and interest.
        If CDec(TxtNovoValor.Text) <= CDec(TxtValor.Text) Then
            MsgBox("Novo Valor Inválido!")
        Else
            If CDec(TxtNovoValor.Text) > CDec(TxtValor.Text) Then
                objExtrato_Dam.NovoValor(TxtValor.Text, TxtVlrAtual.Text, TxtNovoValor.Text, CDec(TxtCorrecao.Text) + CDec(TxtMulta.Text) + CDec(TxtJuros.Text))
            Else
                objExtrato_Dam.NovoValorDesc(TxtValor.Text, TxtVlrAtual.Text, TxtNovoValor.Text, CDec(TxtCorrecao.Text) + CDec(TxtMulta.Text) + CDec(TxtJuros.Text))
            End If

            ' Relabels Button2 as "Desfazer" so the next Button7 click restores the queried
            ' values.
            FrameAlteraValor.Visible = False
            Button2.Text = "Desfazer"
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        Dim frm = New FrmPesquisaContribuinte
        ' The dialog result is not inspected; an empty or Nothing code from the search form just
        ' returns focus to the code box.
        Dim dr = frm.ShowDialog()
        Dim WCod As String = frm.codContrib
        If WCod = Nothing Or WCod = "" Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = WCod
            CmbContribuinte.SelectedValue = CInt(WCod)
        End If
    End Sub

    Private Sub TxtNovoValor_TextChanged(sender As Object, e As System.EventArgs) Handles TxtNovoValor.TextChanged
        ' Reformats the box through Utils.TextBoxMoeda on every change; the KeyPress handler below
        ' lets only digits reach it.
        Utils.TextBoxMoeda(TxtNovoValor)
    End Sub

    Private Sub TxtNovoValor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNovoValor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Button7.Text = "Altera Vlr."
        FrameAlteraValor.Visible = False
    End Sub

    Private Sub btnExpandir_Click(sender As Object, e As EventArgs) Handles btnExpandir.Click
        ' The first click saves the window and panel geometry and anchors every top-level grid to
        ' both sides so it stretches with the width. It then moves the form 250 px left, widens it
        ' by 450, and shifts Frame and Panel1 right by 250. For example, a form at X=300 and width
        ' 786 becomes X=50 and width 1236.
        If Not expandido Then
            ' Salvar estado original
            tamanhoOriginal = Me.Size
            posicaoOriginal = Me.Location
            posicaoOriginalFrame = Me.Frame.Location
            posicaoOriginalPanel1 = Me.Panel1.Location

            ' Salvar e modificar âncoras
            For Each ctrl As Control In Me.Controls
                If TypeOf ctrl Is DataGridView Then
                    ancoragemOriginal(ctrl) = ctrl.Anchor
                    ctrl.Anchor = AnchorStyles.Left Or AnchorStyles.Right
                End If
            Next

            ' Expandir para a esquerda
            Me.Location = New Point(Me.Location.X - 250, Me.Location.Y)
            Me.Size = New Size(Me.Size.Width + 450, Me.Size.Height)
            Me.Frame.Location = New Point(Frame.Location.X + 250, Frame.Location.Y)
            Me.Panel1.Location = New Point(Me.Panel1.Location.X + 250, Me.Panel1.Location.Y)
            btnExpandir.BackColor = Color.LightGray
            btnExpandir.Text = "Colapsar"
            expandido = True
        Else
            ' Restaurar tamanho e posição original
            Me.Location = posicaoOriginal
            Me.Size = tamanhoOriginal
            Me.Frame.Location = posicaoOriginalFrame
            Me.Panel1.Location = posicaoOriginalPanel1

            ' Restaurar âncoras
            For Each ctrl In ancoragemOriginal.Keys
                If ancoragemOriginal.ContainsKey(ctrl) Then
                    ctrl.Anchor = ancoragemOriginal(ctrl)
                End If
            Next
            btnExpandir.BackColor = SystemColors.Control
            btnExpandir.Text = "Expandir"
            expandido = False
        End If
    End Sub
End Class
