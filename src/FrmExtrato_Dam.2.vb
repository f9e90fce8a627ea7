''' <summary>
''' Queries a taxpayer's debts, turns the selected items into a payment guide (DAM) and prints a
''' debt statement. All data access and grid filling goes through objExtrato_Dam. The form gathers
''' the filter values and calls ConsultaDivida, then may apply discount steps. Button3 then writes
''' the header, details and taxes in that order and opens FrmEmissaoBoleto for the new sequence.
''' WGeraDam blocks a second DAM until Button2 or Load resets it. The value-override flow keeps the
''' pre-override totals in the *_orig fields, which are later passed to Gravar.
''' </summary>
Public Class FrmExtrato_Dam
    ''' <summary>
    ''' One data-access object is used for the whole life of the form. Grid contents and totals
    ''' produced by ConsultaDivida are what VerificaCertidao, Gravar and GravaExtrato later work
    ''' from.
    ''' </summary>
    Protected objExtrato_Dam As New dbExtrato_Dam
    ''' <summary>
    ''' Holds "S" after a DAM was generated. Button3 refuses to generate another until Button2 or
    ''' Load sets it back to empty.
    ''' </summary>
    Dim WGeraDam As String
    ''' <summary>
    ''' Filled in Load only when VerificaParametrosDesc returns 0. Button1 offers the discount
    ''' parameters only when this is "S".
    ''' </summary>
    Dim WVerificaParametros As String = ""
    ''' <summary>
    ''' Honorarium amount for the current exercise, passed to every ConsultaDivida call. It stays 0
    ''' when VerificaHonorariosDam returns 0 or less.
    ''' </summary>
    Dim WValorHonorarios As Decimal = 0
    ''' <summary>
    ''' Button7 snapshots correction, fine and interest here before the value override. Gravar
    ''' receives these alongside the edited totals.
    ''' </summary>
    Dim WCorrecao_orig As Decimal = 0
    Dim Wmulta_orig As Decimal = 0
    Dim Wjuros_orig As Decimal = 0
    ''' <summary>
    ''' Corrected total captured when the override panel opens. A nonzero value that differs from
    ''' the current total makes Button3 flag the DAM as altered. Button2 resets it to 0.
    ''' </summary>
    Dim WValor_orig As Decimal = 0
    ''' <summary>
    ''' Toggles btnExpandir between widening and restoring. The next four fields hold the layout
    ''' captured at the moment of widening.
    ''' </summary>
    Dim expandido As Boolean = False
    Dim tamanhoOriginal As Size
    Dim posicaoOriginal As Point
    Dim posicaoOriginalFrame As Point
    Dim posicaoOriginalPanel1 As Point

    ''' <summary>
    ''' Anchor of each top-level DataGridView before widening, restored on collapse. Entries are
    ''' overwritten on each expand, never removed.
    ''' </summary>
    Dim ancoragemOriginal As New Dictionary(Of Control, AnchorStyles)

    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects. Setting Handled then drops the character. The
    ''' other numeric fields below use the same filter.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks a typed code when focus leaves. An empty result from BuscaContribuinte is treated as
    ''' found; any other result clears the field and returns focus to it.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim _work As String = objExtrato_Dam.BuscaContribuinte(TxtContribuinte.Text)
            If _work = "" Then
                ' Changing the combo's selection raises its change events, which copy
                ' SelectedValue back into the textbox, keeping both controls in step.
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the code deselects the combo, so an empty code never leaves a stale taxpayer
    ''' selected.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any exception from copying SelectedValue is discarded, and the textbox then keeps its
        ' previous text.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the taxpayer and system combos and reads the exercise-level parameters. It then either
    ''' clears for a fresh query or, when TxtConsulta already holds a value, uses it as the selected
    ''' system, checks all three surcharge options and looks up the taxpayer linked to TxtCadastro.
    ''' </summary>
    Private Sub FrmExtrato_Dam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objExtrato_Dam.AlimentaContribuinte()
        objExtrato_Dam.AlimentaSistema()

        ' Discount parameters are read only when VerificaParametrosDesc returns 0. Otherwise
        ' WVerificaParametros stays empty and Button1 never asks about discounts.
        If objExtrato_Dam.VerificaParametrosDesc(CadSis.WkExercicio) = 0 Then
            WVerificaParametros = objExtrato_Dam.VerificaParametros(CadSis.WkExercicio)
        End If

        If objExtrato_Dam.VerificaHonorariosDam(CadSis.WkExercicio) > 0 Then
            WValorHonorarios = objExtrato_Dam.BuscaValorHonorarios(CadSis.WkExercicio)
        End If

        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If
        If TxtConsulta.Text = "" Then
            WGeraDam = ""

            objExtrato_Dam.Limpar()
        Else
            WGeraDam = ""
            Frame.Enabled = True
            ' TxtConsulta's text is used as the system key, then emptied below so it does not
            ' carry over to later use of the form.
            CmbSistema.SelectedValue = TxtConsulta.Text
            objExtrato_Dam.Limpar1()
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True
            Dim WLocalizaContrib As Integer
            WLocalizaContrib = objExtrato_Dam.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            ' A return of 0 means no taxpayer is linked to that system and registry, and the
            ' fields are left untouched.
            If WLocalizaContrib <> 0 Then
                TxtContribuinte.Text = WLocalizaContrib
                CmbContribuinte.SelectedValue = WLocalizaContrib
            End If
            TxtConsulta.Text = ""
        End If
        ' The corrections group stays editable only for firm code 60 or for an administrator.
        If CadSis.WkCodFirma <> 60 Then
            If CadSis.WkAdm <> "Sim" Then
                GrCorrecoes.Enabled = False
            End If
        End If

        TxtVencimento.Focus()
    End Sub

    ''' <summary>
    ''' Runs the query. A taxpayer is required. The filter frame is locked and the loading picture
    ''' shown while ConsultaDivida fills the grid. The frame stays disabled until Button2, and
    ''' Button5 relies on that. Discount parameters, the single-payment discount and the shared-debt
    ''' warning follow in that order.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CmbContribuinte.Text = "" Or TxtContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!")
            TxtContribuinte.Focus()
            Exit Sub
        Else
            Frame.Enabled = False
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            objExtrato_Dam.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text,
                                         TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text,
                                         TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked,
                                         ChVencidos.Checked, ChUnica.Checked, ChParcelamento.Checked, WValorHonorarios)
            ' Discounts are offered only when enabled for the exercise and no prorogation date is
            ' set. Once they are applied, the value override (Button7) is disabled.
            If WVerificaParametros = "S" And TxtProrrogado.Text = "" Then
                If MsgBox("Aplica parâmetros de desconto?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    objExtrato_Dam.CalculaParametros(1, TxtVencimento.Value.Date)
                    Button7.Enabled = False
                End If
            End If
            ' The single-payment discount runs after the optional parameters, against the same due
            ' date.
            If ChUnica.Checked Then
                objExtrato_Dam.GerarDescontoUnica(TxtVencimento.Value.Date)
            End If
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            ' When linked registries do not inherit debts and system 1 is selected,
            ' ContarDevedores is run with the same filters. A count above 1 means more than one
            ' taxpayer owes in that range. This only warns; the query result stays.
            If CadSis.WkCadligHerdarDebito = "Não" And CmbSistema.SelectedValue = 1 Then
                If objExtrato_Dam.ContarDevedores(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text,
                                                  TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text,
                                                  TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text,
                                                  TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked,
                                                  ChJuros.Checked, ChVencidos.Checked, ChUnica.Checked, ChParcelamento.Checked) > 1 Then
                    MsgBox("*** ATENÇÃO *** Existem débito(s) vinculado(s) a outro contribuinte nesse cadastro\período informado!")

                End If

            End If

        End If


    End Sub

    Private Sub CmbSistema_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub GridItens_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' Totals are recomputed after every cell change. Any exception from SomarValorGrid is
            ' discarded.
            objExtrato_Dam.SomarValorGrid()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        ' Commits checkbox edits immediately, so CellValueChanged, and therefore the totals,
        ' updates on the click rather than when the cell loses focus.
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Clear: re-enables filters and the value override and resets WGeraDam so a new DAM can be
    ''' generated. It zeroes WValor_orig so the next DAM is not flagged as altered.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Frame.Enabled = True
        Button7.Enabled = True
        WValor_orig = 0
        WGeraDam = ""
        objExtrato_Dam.Limpar()
        TxtVencimento.Focus()
    End Sub

    ''' <summary>
    ''' Generates the DAM from the current grid and totals. It runs only when no DAM has been
    ''' generated since the last clear and the corrected total is not zero.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim Wret As String = ""
        Dim wnseq As Integer = 0
        Dim waltera_val As String = ""


        If WGeraDam = "" Then
            ' The total is compared as formatted text with a comma decimal, so "0,00" means
            ' nothing was selected.
            If TxtValorCorrigido.Text = "0,00" Then
                MsgBox("Nenhum Item encontrado para geração da dam!")
            Else
                ' VerificaCertidao returns empty when no lawsuit is found, "P" when one is
                ' recorded, and any other value when one may exist. Both non-empty cases need the
                ' user's confirmation to continue.
                Wret = objExtrato_Dam.VerificaCertidao()
                If Wret <> "" Then
                    If Wret = "P" Then
                        If MsgBox("ATENÇÃO!!! Consta divida ajuizada para o(s) registro(s) selecionado(s), continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    Else
                        If MsgBox("ATENÇÃO!!! Possivelmente consta divida ajuizada para o(s) registro(s) selecionado(s), continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
                If MsgBox("Confirma Geração Guia de Pagamento - DAM?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Example: an override opened at 150,00 with the total now at 180,00 gives
                    ' "S". An override opened but left unchanged, or none opened (WValor_orig =
                    ' 0), gives "".
                    If WValor_orig <> 0 And Convert.ToDouble(WValor_orig) <> TxtValorCorrigido.Text Then
                        waltera_val = "S"
                    Else
                        waltera_val = ""
                    End If
                    ' Gravar returns "Erro" on failure, otherwise the new DAM sequence number as
                    ' text. That number is then used for the details, the taxes and the boleto.
                    Wret = objExtrato_Dam.Gravar(CmbContribuinte.SelectedValue, TxtVencimento.Value, TxtValor.Text, TxtCorrecao.Text,
                                        TxtMulta.Text, TxtJuros.Text, TxtValorCorrigido.Text, CadSis.WkCodUsuario, TxtDesconto.Text,
                                        WCorrecao_orig, Wmulta_orig, Wjuros_orig, waltera_val, TxtHonorarios.Text)
                    If Wret = "Erro" Then
                        MsgBox("Ocorreu algum erro na geração da dam, contate o suporte técnico!")
                    Else
                        wnseq = Wret
                        ' GravaDamDet returns "" on success. Taxes are written only after the
                        ' details succeed. If Gravar failed, Wret remains "Erro", so the success
                        ' branch below is skipped too.
                        Wret = objExtrato_Dam.GravaDamDet(Wret, CmbContribuinte.SelectedValue)
                        If Wret = "" Then
                            objExtrato_Dam.GravarTributos(wnseq)
                        End If
                    End If
                    If Wret = "" Then
                        MsgBox("Dam Gerada com sucesso!")
                        WGeraDam = "S"
                        ' Hands the DAM to the boleto form as system "0" with the new sequence.
                        ' Period and debt fields are left blank because the guide covers several
                        ' debts.
                        If wnseq <> 0 Then
                            FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
                            FrmEmissaoBoleto.TxtSistema.Text = "0"
                            FrmEmissaoBoleto.TxtSeqSistema.Text = wnseq
                            FrmEmissaoBoleto.TxtAno.Text = ""
                            FrmEmissaoBoleto.TxtMes.Text = ""
                            FrmEmissaoBoleto.TxtParcela.Text = ""
                            FrmEmissaoBoleto.TxtCdDivida.Text = ""
                            FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
                            FrmEmissaoBoleto.TxtDescricao_Debito.Text = "DAM - " & wnseq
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

    ''' <summary>
    ''' Prints the statement. DeletaDados first removes this user's earlier rows, then GravaExtrato
    ''' writes new ones and returns "Erro" or a generation code. That code is passed to the report
    ''' as wcodigogeracao. An empty grid prints the "nada consta" template instead.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim WRet As String = ""

        If GridItens.Rows.Count > 0 Then


            objExtrato_Dam.DeletaDados(CadSis.WkCodUsuario)

            WRet = objExtrato_Dam.GravaExtrato(CmbContribuinte.SelectedValue, TxtVencimento.Text)

            If Not WRet = "Erro" Then

                Dim relatorio As Stimulsoft.Report.StiReport
                relatorio = New Stimulsoft.Report.StiReport

                relatorio.Load(CadSis.wk_caminho_rel & "\rel_extrato_divida.mrt")
                relatorio.Dictionary.Databases.Clear()
                ' Replaces the template's stored connections with one named fonte_dados pointing
                ' at CadSis.rel_caminho, so the report reads the configured database.
                relatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                relatorio.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                relatorio.Item("wuser") = CadSis.WkCodUsuario
                relatorio.Item("wcodigogeracao") = CInt(WRet)
                relatorio.Compile()
                relatorio.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        Else
            WRet = objExtrato_Dam.GravaExtrato(CmbContribuinte.SelectedValue, TxtVencimento.Text)
            If WRet = "Erro" Then
                MsgBox("Erro na geração do relatório!")
                Exit Sub
            End If
            Dim relatorio As Stimulsoft.Report.StiReport
            relatorio = New Stimulsoft.Report.StiReport

            relatorio.Load(CadSis.wk_caminho_rel & "\rel_extrato_divida_nadaconsta.mrt")
            relatorio.Dictionary.Databases.Clear()
            relatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            relatorio.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            relatorio.Item("wuser") = CadSis.WkCodUsuario
            relatorio.Item("wcodigogeracao") = CInt(WRet)
            relatorio.Compile()
            relatorio.Show()
        End If

    End Sub

    ''' <summary>
    ''' Fills the taxpayer from system and registry only when the taxpayer is still empty, so a code
    ''' the user typed is never overwritten.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            Dim WLocalizaContrib As Integer
            WLocalizaContrib = objExtrato_Dam.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If WLocalizaContrib <> 0 Then
                TxtContribuinte.Text = WLocalizaContrib
                CmbContribuinte.SelectedValue = WLocalizaContrib
            End If
        End If
    End Sub


    Private Sub TxtMes_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Example: "13" or "0" clears the field and shows the message. Empty or non-numeric text
    ''' throws during the comparison, and the Catch leaves the field as it is.
    ''' </summary>
    Private Sub TxtMes_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            If TxtMes.Text < 1 Or TxtMes.Text > 12 Or TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Applies the box's state after the click to every grid row through MarcarTodos.
    ''' </summary>
    Private Sub ch_sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_sel.Click
        objExtrato_Dam.MarcarTodos(ch_sel.Checked)
    End Sub


    Private Sub TxtAnoFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoFinal.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ch_sel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_sel.CheckedChanged

    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Frame.Enabled = False Then 'quando já foi efetuada a consulta
            GrAtualiza.Visible = True
            TxtDataAtualizada.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Moves the due date to the chosen update date and reruns the query with the same filters,
    ''' leaving the frame locked.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TxtVencimento.Value = TxtDataAtualizada.Value
        Call Button1_Click(Me, System.EventArgs.Empty)
        GrAtualiza.Visible = False
    End Sub

    ''' <summary>
    ''' Three-state action. It closes the override panel if open. If an override was applied
    ''' (Button2 reads "Desfazer"), it reruns the query and single-payment discount to restore
    ''' computed values. Otherwise it opens the panel and snapshots the current totals.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If TxtValorCorrigido.Text <> "0,00" Then 'executa processo
            If FrameAlteraValor.Visible Then
                FrameAlteraValor.Visible = False
            Else
                If Button2.Text = "Desfazer" Then
                    Button2.Text = "Limpar"
                    'processo de reversão do alteração de valor
                    objExtrato_Dam.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text,
                                 TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text,
                                                  TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked,
                                         ChVencidos.Checked, ChUnica.Checked, ChParcelamento.Checked, WValorHonorarios)
                    If ChUnica.Checked Then
                        objExtrato_Dam.GerarDescontoUnica(TxtVencimento.Value.Date)
                    End If
                Else
                    FrameAlteraValor.Top = 250
                    FrameAlteraValor.Left = 480
                    FrameAlteraValor.Visible = True
                    TxtNovoValor.Text = "0,00"
                    TxtVlrAtual.Text = TxtValorCorrigido.Text
                    ' These text-to-Decimal conversions rely on the current culture reading the
                    ' comma-formatted totals.
                    WValor_orig = TxtValorCorrigido.Text
                    WCorrecao_orig = TxtCorrecao.Text
                    Wmulta_orig = TxtMulta.Text
                    Wjuros_orig = TxtJuros.Text
                    TxtNovoValor.Focus()
                End If

            End If
        End If

    End Sub

    Private Sub BtAlteraValor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlteraValor.Click
        ' The new value must exceed the principal in TxtValor. Example: principal 100,00 with
        ' correction 10,00, fine 5,00 and interest 3,00 passes 18,00 as the surcharge sum to
        ' NovoValor.
        If CDec(TxtNovoValor.Text) <= CDec(TxtValor.Text) Then
            MsgBox("Novo Valor Inválido!")
        Else
            If CDec(TxtNovoValor.Text) > CDec(TxtValor.Text) Then
                objExtrato_Dam.NovoValor(TxtValor.Text, TxtVlrAtual.Text, TxtNovoValor.Text, CDec(TxtCorrecao.Text) + CDec(TxtMulta.Text) + CDec(TxtJuros.Text))
            Else
                objExtrato_Dam.NovoValorDesc(TxtValor.Text, TxtVlrAtual.Text, TxtNovoValor.Text, CDec(TxtCorrecao.Text) + CDec(TxtMulta.Text) + CDec(TxtJuros.Text))
            End If
            FrameAlteraValor.Visible = False
            ' Setting Button2 to "Desfazer" is what makes Button7 perform the undo path next time.
            Button2.Text = "Desfazer"

        End If
    End Sub

    ''' <summary>
    ''' Opens the taxpayer search. An empty or Nothing codContrib is treated as cancelled and only
    ''' returns focus.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim form As New FrmPesquisaContribuinte
        Dim dr1 As DialogResult = form.ShowDialog()
        Dim codigo As String = form.codContrib

        If codigo = Nothing Or codigo = "" Then
            TxtContribuinte.Focus()
            Return
        End If

        TxtContribuinte.Text = codigo
        CmbContribuinte.SelectedValue = codigo
    End Sub

    Private Sub TxtNovoValor_TextChanged(sender As Object, e As EventArgs) Handles TxtNovoValor.TextChanged
        ' Reformats the field as currency on every change.
        Utils.TextBoxMoeda(TxtNovoValor)
    End Sub

    Private Sub TxtNovoValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNovoValor.KeyPress
        Dim WTecla As Short = Asc(e.KeyChar)
        WTecla = ValidaTextBox.SoNumeros(WTecla)
        If WTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Button7.Text = "Altera Vlr."
        ' Closes the override panel without applying anything.
        FrameAlteraValor.Visible = False
    End Sub

    ''' <summary>
    ''' Expanding widens the form by 450 and shifts it left by 250, moving Frame and Panel1 right by
    ''' 250. Grids anchored Left and Right then stretch with the width. Collapsing restores every
    ''' captured value.
    ''' </summary>
    Private Sub btnExpandir_Click(sender As Object, e As EventArgs) Handles btnExpandir.Click
        If Not expandido Then
            tamanhoOriginal = Me.Size
            posicaoOriginal = Me.Location
            posicaoOriginalFrame = Frame.Location
            posicaoOriginalPanel1 = Panel1.Location


            Dim ctrl As Control
            ' Only direct children of the form are visited, so grids inside panels keep their
            ' anchors.
            For Each ctrl In Me.Controls
                If TypeOf ctrl Is DataGridView Then
                    ancoragemOriginal(ctrl) = ctrl.Anchor
                    ctrl.Anchor = AnchorStyles.Left Or AnchorStyles.Right
                End If
            Next
            ' Example: a form at X=300 with width 900 becomes X=50 with width 1350, and a Frame at
            ' X=10 moves to X=260.
            Me.Location = New Point(Me.Location.X - 250, Me.Location.Y)
            Me.Size = New Size(Me.Size.Width + 450, Me.Size.Height)
            Frame.Location = New Point(Frame.Location.X + 250, Frame.Location.Y)
            Panel1.Location = New Point(Panel1.Location.X + 250, Panel1.Location.Y)

            btnExpandir.BackColor = Color.LightGray
            btnExpandir.Text = "Colapsar"
            expandido = True
        Else
            Me.Location = posicaoOriginal
            Me.Size = tamanhoOriginal
            Frame.Location = posicaoOriginalFrame
            Panel1.Location = posicaoOriginalPanel1


            For Each ctrl As Control In ancoragemOriginal.Keys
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
