''' <summary>
''' Form for editing one parameter record per fiscal year. The dbParametros object does the loading,
''' saving, deleting and moving between records, while CadSis switches the toolbar and Frame between
''' idle, editing and search modes.
''' </summary>
Public Class FrmParametros
    ''' <summary>
    ''' Every handler works through this one instance, and its tributo lists are filled once at
    ''' Load.
    ''' </summary>
    Protected objParametros As New dbParametros
    ''' <summary>
    ''' Set to "N" by Novo, "A" by Alterar and "" by Cancela. BtSalvar runs the duplicate-year check
    ''' only when it is "N".
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objParametros.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' Year(Now()) gives the four-digit current year, which fits the MaxLength of 4 on
        ' TxtExercicio.
        TxtExercicio.Text = Year(Now())
        TxtExercicio.Focus()
    End Sub

    Private Sub FrmParametros_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Both tributo combos are filled before limpar, so the cleared form already offers their
        ' items.
        objParametros.AlimentaTributo()
        objParametros.AlimentaTributoAlvara()
        objParametros.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Dim origem_daf As String = ""
        Dim notifica_alvara As String = ""
        Dim parcDAMInd As String = ""
        Dim orderClass As String = "A"

        ' The "Parâmetros Parc. DAM" radio pair is stored in notifica_alvara: S when SIM is
        ' checked, N otherwise.
        If RaSimDAM.Checked Then
            notifica_alvara = "S"
        Else
            notifica_alvara = "N"
        End If

        ' This field is hidden, so it is often empty. Setting it to 1 gives the CInt in the Gravar
        ' call a number.
        If TxtParcelamento_juros_m_parcela.Text = "" Then
            TxtParcelamento_juros_m_parcela.Text = 1
        End If
        ' Only the Contrib. radio yields "Contribuinte". Any other state, including neither
        ' checked, yields "Fiscal".
        If RaDAFContrib.Checked Then
            origem_daf = "Contribuinte"
        Else
            origem_daf = "Fiscal"
        End If

        ' The "Calc. Propor. Mobiliário" pair travels to Gravar as parcDAMInd, S or N.
        If RaMobilProporSim.Checked Then
            parcDAMInd = "S"
        Else
            parcDAMInd = "N"
        End If
        ' Item ordering is sent as A for Alfabética and N for Numérica, with A as the starting
        ' value.
        If RaClassItemFiscalA.Checked Then
            orderClass = "A"
        Else
            orderClass = "N"

        End If

        With objParametros
            If Status = "N" Then
                ' A result above zero means the year is already stored. The save stops before
                ' Gravar and before the restart reminder.
                If .VerificaChave(TxtExercicio.Text) > 0 Then
                    MsgBox("Exercicio Duplicado, erro na gravação!")
                    Exit Sub
                End If
            End If

            ' The Desconto Automático choice is passed as the words "Sim" or "Não", not as a
            ' one-letter flag.
            If rbSim.Checked = True Then
                desconto_parc_unica = "Sim"
            Else
                desconto_parc_unica = "Não"
            End If


            ' Gravar receives the whole record by position, so the argument order must match its
            ' parameter list. Tipo_correcao goes as SelectedIndex (0 or 1, or -1 with nothing
            ' chosen). The yes/no combos go as their displayed text, and the tributo combos as
            ' SelectedValue. AcumulaMulta is cut to 10 characters, so "0 - Sim" (7 characters)
            ' passes whole. Money texts such as "0,00" are converted with CDec.
            .Gravar(CInt(TxtExercicio.Text), CmbTipo_correcao.SelectedIndex, CDec(TxtParcelamento_juros_moratorio.Text), CInt(TxtParcelamento_juros_m_parcela.Text), _
                    TxtBase_legal_parcelamento.Text, TxtCondicoes_parcelamento.Text, TxtTexto_Certidao_Negativa.Text, _
                    TxtTextoCertidaoPositiva.Text, TxtTextoMulta_Juros.Text, TxtTexto_Rodape_Certidao.Text, _
                    TxtTextoParagrafoIniPeti.Text, TxtCabecalho_Peticao.Text, TxtRodapePeticao.Text, TxtCabecalho_Notific.Text, _
                    TxtRodape_Notific.Text, Mid(CmbAcumulaMulta.Text, 1, 10), txtCertidaoAlteracao.Text, desconto_parc_unica, _
                    txtRecimentoAlvara.Text, CmbTributoCertidao.SelectedValue, CDec(TxtValorCertidoes.Text), CmbTributoAlvara.SelectedValue, _
                    CDec(TxtValorAlvara.Text), TxtTexto_Certidao_Negativa_Contribuinte.Text, origem_daf, notifica_alvara, TxtMensagemDam.Text, parcDAMInd, CmbCalculoAgua.Text, _
                    TxtMinimoAgua.Text, CmbParcFaturaAgua.Text, CmbVinculoAgua.Text, CmbFiscalRazaoBloq.Text, CmbCadligHerdar.Text, CmbCepUnico.Text, _
                    TxtAlvaraSistema.Text, TxtAlvaraTributo.Text, CmbCodBar.Text, CmbContribUsuario.Text, CmbProcessoAutomatico.Text, orderClass,
                    CmbHonorariosParc.Text, CmbHonorariosDAM.Text, CDec(TxtValorHonorarios.Text), CmbProtestoBaixaAut.Text, TxtProtestoIDBancoBaixa.Text)
            MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
            CadSis.BotaoInicio(ToolBotoes, Frame)
        End With
        ' Shown after every save that reaches Gravar, whether creating or altering.
        MsgBox("Recomendado Reiniciar os Sistema para Carregar as Configurações do Sistema!")


    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        ' An empty year means no record is loaded, so edit mode is not entered.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    ''' <summary>
    ''' Takes the first selected grid row, or -1 when none is selected, and loads the record whose
    ''' year is in cell 0. Val turns a non-numeric cell into 0. Any exception only shows a generic
    ''' message.
    ''' </summary>
    Sub Carregar() 'Carrega o grid para os campos
        Try
            Dim linha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                objParametros.Carregar(CInt(Val(DtGrid.Rows(linha).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" Then
            ' The toolbar returns to initial mode even when the user answers No.
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Deletes by the year text currently shown, then clears the fields.
                objParametros.DeletaRegistro(TxtExercicio.Text)
                objParametros.limpar()
            End If
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If


    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        ' With Status cleared, a later save skips the duplicate check unless Novo is pressed
        ' again.
        Status = ""
        objParametros.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Runs on BtPrimeiro clicks and calls MovePrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objParametros.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Runs on BtUltimo clicks and calls MoveUltimo.
    ''' </summary>
    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objParametros.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Runs on BtAnterior clicks. The shown year is the starting point, so with an empty year
    ''' nothing happens.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objParametros.moveanterior(TxtExercicio.Text)
        End If

    End Sub

    ''' <summary>
    ''' Runs on BtProximo clicks, with the same empty-year guard.
    ''' </summary>
    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objParametros.moveproximo(TxtExercicio.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        ' Toggles the search panel. Columns are cleared so AlimentaGrid builds them fresh. The
        ' designer places the panel at x 662, beyond the 659-wide client area, so it is moved over
        ' the frame before being shown. The query year defaults to the current year.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now())
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' An empty year is rejected before AlimentaGrid is called.
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        objParametros.AlimentaGrid(DtGrid, TxtConsExerc.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the double-clicked selection, then returns to idle mode and hides the panel.
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected character, and setting Handled drops it from the box.
        ' The other KeyPress handlers below use the same pattern.
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcelamento_juros_m_parcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcelamento_juros_m_parcela.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtParcelamento_juros_moratorio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcelamento_juros_moratorio.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtConsExerc_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub



    Private Sub TxtConsExerc_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtConsExerc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs exactly the Consultar path, including its empty-year check.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtParcelamento_juros_moratorio_TextChanged(sender As Object, e As System.EventArgs) Handles TxtParcelamento_juros_moratorio.TextChanged

        ' TextBoxMoeda runs on every text change. The certidões, alvará and honorários value boxes
        ' are handled the same way.
        TextBoxMoeda(TxtParcelamento_juros_moratorio)
    End Sub

    Private Sub TxtValorCertidoes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorCertidoes.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorCertidoes_TextChanged(sender As Object, e As System.EventArgs) Handles TxtValorCertidoes.TextChanged
        TextBoxMoeda(TxtValorCertidoes)

    End Sub

    Private Sub CmbTributoCertidao_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbTributoCertidao.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete leaves no item selected, so BtSalvar then reads SelectedValue with no tributo
            ' chosen.
            CmbTributoCertidao.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' This box gets the key filter but no TextBoxMoeda formatting, and its default text "0" has no
    ''' decimal part.
    ''' </summary>
    Private Sub TxtMinimoAgua_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMinimoAgua.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorAlvara_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorAlvara.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorAlvara_TextChanged(sender As Object, e As System.EventArgs) Handles TxtValorAlvara.TextChanged
        TextBoxMoeda(TxtValorAlvara)
    End Sub

    Private Sub TxtAlvaraSistema_TextChanged(sender As Object, e As System.EventArgs) Handles TxtAlvaraSistema.TextChanged

    End Sub

    Private Sub ToolBotoes_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolBotoes.ItemClicked

    End Sub


    Private Sub TxtValorHonorarios_TextChanged(sender As Object, e As System.EventArgs) Handles TxtValorHonorarios.TextChanged
        TextBoxMoeda(TxtValorHonorarios)
    End Sub

    Private Sub TxtValorHonorarios_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorHonorarios.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    
End Class
