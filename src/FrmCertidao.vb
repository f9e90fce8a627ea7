''' <summary>
''' Windows form for issuing and reprinting certificates ("certidões"). It delegates lookups,
''' clearing, numbering, saving and grid filling to the dbCertidao instance objCertidao, which the
''' form reads back through its own controls. A new certificate is started, has its requerente and
''' cadastro looked up on focus loss, and is then checked by BtSalvar against the open accounting
''' movement before it gets a number and is saved. The consultation panel lists saved certificates,
''' and double-clicking a row reloads one for printing through a Stimulsoft report.
''' </summary>
Public Class FrmCertidao
    Protected objCertidao As New dbCertidao
    ''' <summary>
    ''' Set to "N" when a new entry starts, whether from BtNovo or a preset load, and reset to "" on
    ''' cancel.
    ''' </summary>
    Dim Status As String = ""

    Private Sub FrmCertidao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The three lists are filled first, so that setting SelectedValue on the combos below has
        ' items to match.
        objCertidao.AlimentaContribuinte()
        objCertidao.AlimentaContribuinteCons()
        objCertidao.AlimentaSistema()

        ' When TxtConsulta arrives pre-filled, the form opens straight into a new certificate,
        ' with that value taken as the system code; CInt throws if it is not numeric.
        If TxtConsulta.Text = "" Then
            objCertidao.Limpar()
            BotaoInicio(ToolBotoes, Frame)
        Else
            Status = "N"
            BotaoNovoAlterar(ToolBotoes, Frame)
            TxtDataEmissao.Focus()

            CmbSistema.SelectedValue = CInt(TxtConsulta.Text)
            objCertidao.BuscaDados(TxtExercicio.Text, CmbSistema.SelectedValue, TxtCadastro.Text)
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
            TxtCod_Contrib_Requerente.Text = TxtContribuinte.Text
            ' Validity defaults to one calendar month after emission; AddMonths clamps to the
            ' month's end, so 31 January gives 28 or 29 February.
            TxtValidade.Value = TxtDataEmissao.Value.Date.AddMonths(1)

            ' Cleared so the preset is consumed only once.
            TxtConsulta.Text = ""
        End If

    End Sub

    Private Sub TxtCod_Contrib_Requerente_KeyPress(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Contrib_Requerente.KeyPress
        ' SoNumeros returns 0 for a rejected key, and marking the event handled then discards the
        ' character.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        KeyAscii = SoNumeros(KeyAscii)

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCod_Contrib_Requerente_LostFocus(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.LostFocus

        If TxtCod_Contrib_Requerente.Text <> "" Then
            ' An empty return from BuscaContribuinte counts as a valid code; any other text
            ' rejects it, clears the field and returns focus to it.
            If objCertidao.BuscaContribuinte(TxtCod_Contrib_Requerente.Text) = "" Then
                CmbContribuinte.SelectedValue = TxtCod_Contrib_Requerente.Text
            Else
                MsgBox("Contribuinte Inválido!")
                CmbContribuinte.SelectedValue = -1
                TxtCod_Contrib_Requerente.Text = ""
                TxtCod_Contrib_Requerente.Focus()
            End If
        End If

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any exception while copying SelectedValue, such as when nothing is selected, is
        ' swallowed and leaves the code box as it was.
        Try
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidao.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TxtCod_Contrib_Requerente_TextChanged(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.TextChanged
        If TxtCod_Contrib_Requerente.Text = "" Then
            ' Emptying the code also clears the combo selection, keeping the two controls in step.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles BtNovo.Click

        Status = "N"
        objCertidao.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Selects the second system entry and locks the combo; the index change also fires
        ' CmbSistema_SelectedIndexChanged, which clears the cadastro data.
        CmbSistema.SelectedIndex = 1
        CmbSistema.Enabled = False
        TxtDataEmissao.Focus()

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objCertidao.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles BtSalvar.Click

        Dim WkNomeCont As Integer = 0
        Dim WkGravacao As String = ""
        Dim WkTabela As String = ""
        Dim WkTipo As String = ""

        ' Checks run in order and stop at the first failure, so the user sees only one message at
        ' a time.
        If CmbContribuinte.Text = "" Then
            MsgBox("Requerente Obrigatório!")
            Exit Sub
        End If
        If CmbSistema.Text = "" Then
            MsgBox("Sistema Inválido!")
            Exit Sub
        End If
        If TxtNumero_Protocolo.Text = "" Then
            MsgBox("Número do Protocolo Inválido!")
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
        If txtCorpoTexto.Text = "" Then
            MsgBox("Corpo do Texto inválido!")
            Exit Sub
        End If

        If TxtValidade.Value < TxtDataEmissao.Value Then
            MsgBox("Erro - Validade inferior a data de emissão!")
            Exit Sub
        End If

        ' VerificaMovimento sets the shared WkMovimento and WkEncerrado; no open movement blocks
        ' saving.
        VerificaMovimento()
        If IsNothing(WkMovimento) = True Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        ' Emission must fall strictly after the closing date: with WkEncerrado on the 10th, an
        ' emission on the 10th is refused and the 11th passes.
        If TxtDataEmissao.Value.Date <= WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If


        ' The certificate number is generated per exercise only after every check has passed, so a
        ' rejected save consumes no number.
        TxtNr_Certidao.Text = objCertidao.codigoautomatico(TxtExercicio.Text)


        WkGravacao = objCertidao.Gravar(TxtExercicio.Text, TxtNr_Certidao.Text, TxtCod_Contrib_Requerente.Text, TxtFinalidade.Text, TxtDataEmissao.Text, TxtValidade.Text, TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtEnderecoImovel.Text, TxtNumero.Text, TxtBairro.Text, TxtCep.Text, TxtCidade.Text, TxtUf.Text, TxtLocalizacao.Text, TxtInscricao_Municipal.Text, TxtDataAbertura.Text, TxtDadosAdicionais.Text, TxtNumero_Protocolo.Text, TxtRegistro_Cartorio.Text, TxtQuadra.Text, TxtLote.Text, WkTipo, txtCorpoTexto.Text)
        ' Gravar returns the literal "Erro" on failure; any other value is kept as the record id
        ' that printing needs.
        If WkGravacao = "Erro" Then
            MsgBox("Ocorreu Algum Erro de Gravação, tente novamente!")
        Else
            TxtId.Text = WkGravacao
            TxtTipo.Text = WkTipo
            MsgBox("Certidao Gravada com Sucesso!")

            BotaoInicio(ToolBotoes, Frame)
        End If


    End Sub

    Private Sub CmbContribuinteCons_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the filter combo, so the search runs with no contribuinte selected.
            CmbContribuinteCons.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Lists certificates between the two dates, filtered by the consultation combo's current
        ' value.
        objCertidao.AlimentaGrid(DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CmbContribuinteCons.SelectedValue)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles BtPesquisar.Click

        ' Toggles the consultation panel; opening it also empties the grid's columns so the next
        ' search rebuilds them.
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

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Public Sub Carregar()
        Try
            Dim IntX As Integer
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            IntX = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If IntX > -1 Then
                ' Cell 0 holds the id; Val turns non-numeric text into 0 instead of throwing.
                objCertidao.Carregar(CInt(Val(DtGrid.Rows(IntX).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles BtAlterar.Click

        ' Certificates cannot be edited here.
        MsgBox("Opção Inválida nesse formulario!")

    End Sub

    Private Sub BtExcluir_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles BtExcluir.Click

        ' Certificates cannot be deleted here.
        MsgBox("Opção Inválida nesse formulario!")

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles BtImprimir.Click

        'Aqui Vamos Imprimir => ToolStripButton1

        If TxtExercicio.Text <> "" And TxtId.Text <> "" Then
            ' Printing needs both an exercise and a saved or loaded id.
            Dim wkrel As New Stimulsoft.Report.StiReport

            If TxtTipo.Text = "" Then
                wkrel.Load(wk_caminho_rel + "\rel_certidao_att_end.mrt")
                ' Only for system 3 with no type set is the report variable wrazao filled from the
                ' contribuinte name.
                If CmbSistema.SelectedValue = 3 Then '(Mobiliario)
                    wkrel.Dictionary.Variables("wrazao").Value = TxtNomeContribuinte.Text
                End If

            Else
                wkrel.Load(wk_caminho_rel + "\rel_certidao_att_end.mrt")
            End If

            wkrel.Dictionary.Databases.Clear()
            ' Replaces the report's data source with one built from rel_caminho, so the report
            ' queries the current database.
            wkrel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            wkrel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

            ' CInt throws if TxtId holds anything other than a whole number.
            wkrel.Item("id") = CInt(TxtId.Text)
            If TxtTipo.Text = "P" Then
                ' The extra id_positiva parameter is set only when the type is "P".
                wkrel.Item("id_positiva") = CInt(TxtId.Text)
            End If
            ' Uses the certificate's own exercise from TxtExercicio.
            wkrel.Item("exercicio") = TxtExercicio.Text

            wkrel.Compile()
            wkrel.Show()

        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus

        ' The lookup needs both the cadastro and a system, since BuscaDados is keyed on exercise,
        ' system and cadastro.
        If TxtCadastro.Text <> "" And CmbSistema.Text <> "" Then
            objCertidao.BuscaDados(TxtExercicio.Text, CmbSistema.SelectedValue, TxtCadastro.Text)
        End If

    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        ' Emptying the cadastro wipes the data loaded for it.
        If TxtCadastro.Text = "" Then
            objCertidao.LimparDados()
        End If
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            ' A change of system makes the loaded cadastro data stale; any error during clearing
            ' is ignored.
            objCertidao.LimparDados()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        ' The requerente defaults to the cadastro's own contribuinte, but only while no requerente
        ' has been typed.
        If TxtCod_Contrib_Requerente.Text = "" And TxtContribuinte.Text <> "" Then
            TxtCod_Contrib_Requerente.Text = TxtContribuinte.Text
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
        End If
    End Sub

    Private Sub TxtCodigo_Mensagem_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo_Mensagem.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        KeyAscii = SoNumeros(KeyAscii)

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmensagem_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo_Mensagem.TextChanged
        If TxtCodigo_Mensagem.Text <> "" Then
            ' Runs on every change, so typing "12" looks up message 1 and then message 12.
            objCertidao.BuscaMensagem(CInt(TxtCodigo_Mensagem.Text))
        End If

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same as the SelectedIndexChanged handler, so a requerente typed into the combo text
            ' also refreshes the code box.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidao.BuscaContribuinte(TxtCod_Contrib_Requerente.Text)

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Single clicks do nothing; double-click loads the row.
    ''' </summary>
    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
