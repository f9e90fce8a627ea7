''' <summary>
''' Edits one parameter record per year through objParametros, which does all loading, saving,
''' deleting, navigation and grid filling. Status holds the edit mode: "N" after New, "A" after
''' Alter and empty after Cancel or initially; Save reads it so the duplicate-year check runs only
''' on creation. BotaoInicio, BotaoNovoAlterar and BotaoPesquisa switch ToolBotoes and Frame between
''' the idle, editing and search states. A record is found through the search panel: a year typed in
''' TxtConsExerc fills DtGrid through Button1, and a double-click loads the selected row through
''' Carregar. Numeric fields drop keystrokes rejected by SoNumeros, and the value fields are
''' reformatted by TextBoxMoeda on each change.
''' </summary>
Public Class FrmParametros
    ''' <summary>
    ''' Single helper shared by every handler for the life of the form; all data access goes through
    ''' it.
    ''' </summary>
    Protected objParametros As New dbParametros
    ''' <summary>
    ''' Edit mode flag: "N" for new, "A" for alteration, empty when idle.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objParametros.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Defaults the year to the current one; the integer from Year is converted implicitly to
        ' text.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub FrmParametros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tributo feeds run first, then limpar clears the fields, and the toolbar starts in
        ' its idle state.
        objParametros.AlimentaTributo()
        objParametros.AlimentaTributoAlvara()
        objParametros.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Dim titulo As String = ""
        Dim DAM As String = ""
        Dim MobilProp As String = ""
        ' The initial "A" is always replaced by the If below.
        Dim Vinculo_alvara As String = "A"

        ' Radio buttons are turned into one-letter flags, "S" or "N", before being passed to
        ' Gravar.
        If RaSimDAM.Checked = True Then
            DAM = "S"
        Else
            DAM = "N"
        End If

        ' An empty installment-interest field is set to 1 in the textbox itself, so the value
        ' saved is visible to the user.
        If TxtParcelamento_juros_m_parcela.Text = "" Then
            TxtParcelamento_juros_m_parcela.Text = 1
        End If

        If RaDAFContrib.Checked = True Then
            titulo = "Contribuinte"
        Else
            titulo = "Fiscal"
        End If

        If RaMobilProporSim.Checked = True Then
            MobilProp = "S"
        Else
            MobilProp = "N"
        End If

        If RaClassItemFiscalA.Checked = True Then
            Vinculo_alvara = "A"
        Else
            Vinculo_alvara = "N"
        End If

        With objParametros
            ' The check runs only in "N" mode. When VerificaChave returns a count above zero, the
            ' save stops before Gravar and the later restart message, leaving Status and the
            ' toolbar unchanged so the year can be corrected.
            If Status = "N" Then
                If .VerificaChave(TxtExercicio.Text) > 0 Then
                    MsgBox("Exercicio Duplicado, erro na gravação!")
                    Exit Sub
                End If
            End If

            ' Unlike the other S/N flags, this option is stored as the words "Sim" or "Não".
            If rbSim.Checked = True Then
                desconto_parc_unica = "Sim"
            Else
                desconto_parc_unica = "Não"
            End If

            ' Argument order must match Gravar's parameters. CmbTipo_correcao passes its index,
            ' not its text. Mid keeps only the first 10 characters of CmbAcumulaMulta, so
            ' "abcdefghijkl" becomes "abcdefghij". The CDec and CInt calls need numeric text or a
            ' selected value. A tributo combo cleared with Delete has no SelectedValue, and CInt
            ' turns Nothing into 0.
            .Gravar(TxtExercicio.Text, CmbTipo_correcao.SelectedIndex, CDec(TxtParcelamento_juros_moratorio.Text), TxtParcelamento_juros_m_parcela.Text, TxtBase_legal_parcelamento.Text, TxtCondicoes_parcelamento.Text, TxtTexto_Certidao_Negativa.Text, TxtTextoCertidaoPositiva.Text,
                    TxtTextoMulta_Juros.Text, TxtTexto_Rodape_Certidao.Text, TxtTextoParagrafoIniPeti.Text, TxtCabecalho_Peticao.Text, TxtRodapePeticao.Text, TxtCabecalho_Notific.Text, TxtRodape_Notific.Text, Mid(CmbAcumulaMulta.Text, 1, 10), txtCertidaoAlteracao.Text,
                    desconto_parc_unica, txtRecimentoAlvara.Text, CInt(CmbTributoCertidao.SelectedValue), CDec(TxtValorCertidoes.Text), CInt(CmbTributoAlvara.SelectedValue), CDec(TxtValorAlvara.Text), TxtTexto_Certidao_Negativa_Contribuinte.Text, titulo, DAM, TxtMensagemDam.Text, MobilProp, CmbCalculoAgua.Text, TxtMinimoAgua.Text, CmbParcFaturaAgua.Text, CmbVinculoAgua.Text,
                    CmbFiscalRazaoBloq.Text, CmbCadligHerdar.Text, CmbCepUnico.Text, TxtAlvaraSistema.Text, TxtAlvaraTributo.Text,
                    CmbCodBar.Text, CmbContribUsuario.Text, CmbProcessoAutomatico.Text, Vinculo_alvara, CmbHonorariosParc.Text, CmbHonorariosDAM.Text, CDec(TxtValorHonorarios.Text))
            MsgBox("Gravado com sucesso!", vbInformation)
            BotaoInicio(ToolBotoes, Frame)
        End With
        ' Reached only after Gravar; the duplicate-year exit skips it.
        MsgBox("Recomendado Reiniciar os Sistema para Carregar as Configurações do Sistema!")
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty year means no record is loaded, so alteration is refused.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Loads the first selected grid row by the key in its first cell. GetFirstRow returns -1 when
    ''' nothing is selected, and then nothing happens. Val turns non-numeric cell text into 0. Any
    ''' exception becomes a message box.
    ''' </summary>
    Public Sub Carregar()
        Dim linha As Integer
        Try
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                objParametros.Carregar(Val(DtGrid.Rows(linha).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" Then
            ' Deletion is keyed by the year in TxtExercicio; the toolbar is reset even when the
            ' user answers No.
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objParametros.DeletaRegistro(TxtExercicio.Text)
                objParametros.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub


    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Clears the mode so a later save is not treated as new or altered.
        Status = ""
        objParametros.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        ' Navigation delegates to objParametros, which is expected to fill the form fields.
        objParametros.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objParametros.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and next need the current year as their anchor, so nothing moves while no
        ' record is loaded.
        If TxtExercicio.Text <> "" Then
            objParametros.moveanterior(TxtExercicio.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objParametros.moveproximo(TxtExercicio.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' Toggles the search panel. Opening it clears the grid columns so AlimentaGrid rebuilds
        ' them, places the panel at fixed coordinates and suggests the current year.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now)
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only emptiness is checked here; the KeyPress filter already keeps the field to
        ' characters SoNumeros accepts.
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If

        objParametros.AlimentaGrid(DtGrid, TxtConsExerc.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' After loading, the panel is hidden and the toolbar returns to idle, matching the closing
        ' branch of BtPesquisar.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim tecla As Short
        ' SoNumeros returns 0 for a rejected key; setting Handled drops that character. The other
        ' KeyPress handlers repeat this pattern.
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParcelamento_juros_m_parcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcelamento_juros_m_parcela.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParcelamento_juros_moratorio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcelamento_juros_moratorio.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtConsExerc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConsExerc.KeyDown
        Select Case e.KeyCode
            ' Enter runs the same search as Button1, including its empty-year check.
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtParcelamento_juros_moratorio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtParcelamento_juros_moratorio.TextChanged
        ' Reformats as currency on every change, so the text given to CDec at save is already in
        ' TextBoxMoeda's format.
        TextBoxMoeda(TxtParcelamento_juros_moratorio)
    End Sub

    Private Sub TxtValorCertidoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorCertidoes.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorCertidoes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValorCertidoes.TextChanged
        TextBoxMoeda(TxtValorCertidoes)
    End Sub

    Private Sub CmbTributoCertidao_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTributoCertidao.KeyUp
        ' Delete clears the selection, leaving SelectedIndex at -1 and no SelectedValue for the
        ' save.
        If e.KeyCode = Keys.Delete Then
            CmbTributoCertidao.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtMinimoAgua_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMinimoAgua.KeyPress
        ' Filtered to digits but not formatted as currency; Gravar receives it as plain text.
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorAlvara_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorAlvara.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorAlvara_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValorAlvara.TextChanged
        TextBoxMoeda(TxtValorAlvara)
    End Sub

    Private Sub TxtAlvaraSistema_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAlvaraSistema.TextChanged

    End Sub

    Private Sub ToolBotoes_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolBotoes.ItemClicked

    End Sub

    Private Sub TxtValorHonorarios_TextChanged(sender As Object, e As EventArgs) Handles TxtValorHonorarios.TextChanged
        ' Kept in currency format because Save converts it with CDec.
        TextBoxMoeda(TxtValorHonorarios)
    End Sub

    Private Sub TxtValorHonorarios_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorHonorarios.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub
End Class
