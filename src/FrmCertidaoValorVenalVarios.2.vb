''' <summary>
''' Windows Forms screen that generates a batch of certificates for a range of registrations under
''' one requester, and lists and reloads earlier batches. All data work goes through the shared
''' objCertidaoValorVenalVarios object. On Load the form calls AlimentaContribuinte and
''' AlimentaContribuinteCons. It keeps the requester code box and combo in sync through
''' BuscaContribuinte, validates the range and dates before a single Gravar call, and reloads a grid
''' row through Carregar. BotaoInicio and BotaoNovoAlterar switch the toolbar and frame between idle
''' and editing modes. Printing needs the certificate bounds already filled in and passes them to a
''' Stimulsoft report.
''' </summary>
Public Class FrmCertidaoValorVenalVarios
    ''' <summary>
    ''' One instance shared by every handler, so the lists filled on Load stay available for
    ''' lookups, saving and grid reloads.
    ''' </summary>
    Protected objCertidaoValorVenalVarios As New dbCertidaoValorVenalVarios()
    ''' <summary>
    ''' Set to "N" when a new batch starts and cleared on cancel.
    ''' </summary>
    Dim Status As String = ""

    Private Sub FrmCertidaoValorVenalVarios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both lists are filled before anything else, since the requester lookups and combo
        ' syncing below rely on them.
        objCertidaoValorVenalVarios.AlimentaContribuinte()

        objCertidaoValorVenalVarios.AlimentaContribuinteCons()

        ' If TxtCertidaoFin already holds text at load, the form opens straight into new-entry
        ' mode and the box is emptied, so printing is refused until it is filled again.
        If TxtCertidaoFin.Text = "" Then
            objCertidaoValorVenalVarios.Limpar()
            BotaoInicio(ToolBotoes, Frame)
        Else
            Status = "N"
            BotaoNovoAlterar(ToolBotoes, Frame)
            TxtDataEmissao.Focus()
            ' Validity defaults to one calendar month after emission; AddMonths clamps to month
            ' end, so the 31st followed by a 30-day month gives the 30th.
            TxtValidade.Value = TxtDataEmissao.Value().Date.AddMonths(1)
            TxtCertidaoFin.Text = ""
        End If

    End Sub

    Private Sub TxtCod_Contrib_Requerente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Contrib_Requerente.KeyPress
        ' SoNumeros returns 0 for characters it rejects, and marking the event handled keeps them
        ' out of the box; the other KeyPress handlers below work the same way.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.LostFocus
        If TxtCod_Contrib_Requerente.Text <> "" Then
            ' BuscaContribuinte returns an empty string when the code is accepted; any other
            ' return is treated as an invalid requester.
            If (objCertidaoValorVenalVarios.BuscaContribuinte(CInt(TxtCod_Contrib_Requerente.Text)) = "") Then
                CmbContribuinte.SelectedValue = TxtCod_Contrib_Requerente.Text
            Else
                MsgBox("Contribuinte Inválido!")
                CmbContribuinte.SelectedValue = -1
                ' Emptying the text also fires TextChanged, which resets the combo selection
                ' again.
                TxtCod_Contrib_Requerente.Text = ""
                TxtCod_Contrib_Requerente.Focus()
            End If
        End If
    End Sub


    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Mirrors the combo's selected value into the code box; any exception from the
            ' assignment or CInt is discarded, leaving the boxes as they were.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoValorVenalVarios.BuscaContribuinte(CInt(TxtCod_Contrib_Requerente.Text))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtCod_Contrib_Requerente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.TextChanged
        ' An emptied code box deselects the requester in the combo.
        If TxtCod_Contrib_Requerente.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click

        Status = "N"
        objCertidaoValorVenalVarios.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtDataEmissao.Focus()

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objCertidaoValorVenalVarios.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Dim wk_gravar_tabela_certidao As Integer = 0
        Dim wk_retorno As String = ""
        Dim wk_retorno_valor As String = ""
        Dim wk_resp As String = ""

        ' Equal values, including both empty, are rejected before the emptiness checks, so a range
        ' such as 100 to 100 cannot be generated here.
        If TxtCadastro.Text = TxtCadastroFinal.Text Then
            MsgBox("Favor Digitar Intervalo de Cadastro para geração!")
            Exit Sub
        End If

        If CmbContribuinte.Text = "" Then
            MsgBox("Requerente Obrigatório!")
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

        ' Compared as integers, so 9 to 10 passes, where a text comparison would put "10" before
        ' "9".
        If CInt(TxtCadastro.Text) > CInt(TxtCadastroFinal.Text) Then
            MsgBox("Erro - Cadastro Final menor que Cadastro Inicial)")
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

        ' The two checks below read WkMovimento and WkEncerrado after VerificaMovimento runs.
        VerificaMovimento()

        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        ' An emission date on or before WkEncerrado is refused.
        If TxtDataEmissao.Value <= WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        If TxtCod_Contrib_Requerente.Text = "" Then
            MsgBox("Requerente Obrigatório!")
            Exit Sub
        End If

        ' Refresh makes the loading image paint before the blocking Gravar call, and again when it
        ' is hidden.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' Registration bounds go in as Double and exercise, requester and base exercise as
        ' Integer; only the date part of emission and validity is sent.
        wk_retorno = objCertidaoValorVenalVarios.Gravar(CInt(TxtExercicio.Text), CInt(TxtCod_Contrib_Requerente.Text), 2, CDbl(TxtCadastro.Text), CDbl(TxtCadastroFinal.Text), TxtDataEmissao.Value.Date, TxtValidade.Value.Date, TxtProtocolo.Text, CInt(TxtExercicio_Base.Text))
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        ' Gravar signals failure with the literal "Erro"; any other return counts as success and
        ' the toolbar returns to idle.
        If wk_retorno = "Erro" Then
            MsgBox("Ocorreu Algum Erro de Gravação, tente novamente!")
        Else
            MsgBox("Certidões Gravada com Sucesso!")
            BotaoInicio(ToolBotoes, Frame)
        End If

    End Sub

    Private Sub CmbContribuinteCons_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        ' Delete clears the search combo, and CStr then turns its missing SelectedValue into an
        ' empty string for AlimentaGrid.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Fills DtGrid from the date range text and the requester chosen in the search combo.
        objCertidaoValorVenalVarios.AlimentaGrid(DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CStr(CmbContribuinteCons.SelectedValue))
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        MsgBox("Opção Indisponível, para consultar utilize a opção Certidao de Valor Venal - IPTU")
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Reloads the double-clicked batch, returns the toolbar to idle and hides the search
        ' panel.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub
    Sub Carregar()
        Try
            Dim wk_int As Integer
            ' GetFirstRow returns -1 when no row is selected, and then nothing loads.
            wk_int = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If wk_int > -1 Then
                ' Val reads the leading number of the first cell, giving 0 for non-numeric text,
                ' before CInt.
                objCertidaoValorVenalVarios.Carregar(CInt(Val(DtGrid.Rows.Item(wk_int).Cells(0).Value)))
            End If
        Catch ex As Exception
            ' Any failure while reading the grid or loading ends in this one generic message.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click

        ' And evaluates all three tests; the exercise and both certificate bounds must be
        ' non-empty.
        If TxtExercicio.Text <> "" And TxtCertidaoIni.Text <> "" And TxtCertidaoFin.Text <> "" Then

            Dim report As New Stimulsoft.Report.StiReport

            report.Load(wk_caminho_rel + "\rel_certidao_valorvenal_varios.mrt")
            ' The template's own data sources are dropped and replaced by one SQL connection named
            ' fonte_dados built from rel_caminho, so its queries run against it.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            ' Report variables are the user label, the certificate range as integers, and
            ' WkExercicio for both exercise variables rather than the text box.
            report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            report("certidaoini") = CInt(TxtCertidaoIni.Text)
            report("certidaofin") = CInt(TxtCertidaoFin.Text)
            report("wexercicio") = WkExercicio
            report("exercicio") = WkExercicio
            report.Compile()
            report.Show()
        Else
            MsgBox("Erro na Impressão!")
        End If

    End Sub

    Private Sub TxtExercicio_Base_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio_Base.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged


    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same sync as SelectedIndexChanged, run whenever the combo text changes, such as
            ' while typing.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoValorVenalVarios.BuscaContribuinte(CInt(TxtCod_Contrib_Requerente.Text))
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
