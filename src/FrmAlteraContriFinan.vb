Public Class FrmAlteraContriFinan

    ''' <summary>
    ''' Every query, lookup, grid fill and transfer write is passed to this object; the form only
    ''' reads its controls and forwards their values, so it holds no debt data of its own.
    ''' </summary>
    Protected objAlteraContriFinan As New DbAlteraContriFinan
    Protected objCor As New dbConfigCores
    ''' <summary>
    ''' Reads the colour settings and then loads the lookup lists before Limpar resets the screen,
    ''' so the combos are filled before any clearing runs.
    ''' </summary>
    Private Sub FrmAlteraContriFinan_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Setando as cores somente de utilização do formulário. 

        Dim tabela As DataTable = objCor.BuscarCores()

        Dim _coresDividaAtiva As Color = Color.White
        Dim _coresDividaExercicio As Color = Color.White
        Dim _coresParcelamento As Color = Color.White
        Dim _coresCDA As Color = Color.White
        Dim _coresAjuizamento As Color = Color.White

        ' Each row pairs a "chave" name with a "valor" colour name; unmatched keys are ignored.
        If tabela.Rows.Count > 0 Then
            For Each linha As DataRow In tabela.Rows

                Select Case linha.Item("chave")
                    Case "DividaAtiva"
                        ' Blank or single-space values keep the white default; any other text goes
                        ' to Color.FromName.
                        If linha.Item("valor") <> " " And linha.Item("valor") <> "" Then _coresDividaAtiva = Color.FromName(linha.Item("valor"))
                    Case "DividaExercicio"
                        If linha.Item("valor") <> " " And linha.Item("valor") <> "" Then _coresDividaExercicio = Color.FromName(linha.Item("valor"))
                    Case "Parcelamento"
                        If linha.Item("valor") <> " " And linha.Item("valor") <> "" Then _coresParcelamento = Color.FromName(linha.Item("valor"))
                    Case "CDA"
                        If linha.Item("valor") <> " " And linha.Item("valor") <> "" Then _coresCDA = Color.FromName(linha.Item("valor"))
                    Case "Ajuizamento"
                        If linha.Item("valor") <> " " And linha.Item("valor") <> "" Then _coresAjuizamento = Color.FromName(linha.Item("valor"))
                End Select
            Next
        End If

        ' Fills the old-taxpayer combo, the new-taxpayer combo and the module list before Limpar,
        ' which runs last.
        objAlteraContriFinan.AlimentaContribuinte()
        objAlteraContriFinan.AlimentaContribuinteNovo()
        objAlteraContriFinan.AlimentaSistema()
        objAlteraContriFinan.Limpar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The query runs on the UI thread, so the filter panel is disabled and the loading image
        ' is shown and forced to repaint before the call blocks; both are undone afterwards.
        Frame.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' Passes the raw text of every filter box, the selected module value and the three status
        ' radio buttons, plus the current time and fixed flags, in the order ConsultaDivida
        ' expects.
        objAlteraContriFinan.ConsultaDivida(TxtContribuinte.Text, pnParcelamento.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, RaTodos.Checked, RaPago.Checked, RaReceber.Checked, DateTime.Now, True, True, True, False, False, "", "", False)
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Frame.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens the taxpayer search dialog; only codContrib decides the outcome, and the dialog result
    ''' is not checked.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim frmPesqContribuinte As New FrmPesquisaContribuinte()
        Dim dr As DialogResult = frmPesqContribuinte.ShowDialog()

        Dim key As String = frmPesqContribuinte.codContrib
        frmPesqContribuinte.Dispose()

        ' In VB, a Nothing string compares equal to "", so both tests catch an empty result, which
        ' sends focus back to the code box.
        If key = Nothing Or key = "" Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = key
            ' Setting the combo value raises CmbContribuinte_SelectedIndexChanged, which writes
            ' the same code back into the text box.
            CmbContribuinte.SelectedValue = CInt(key)

        End If
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' SoNumeros returns 0 for a rejected key; marking the event handled then keeps that
        ' character out of the box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' BuscaContribuinte returns "" when the code is accepted, and the combo is then moved to it;
    ''' any other result shows the not-registered message, clears the box and keeps focus there.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim contribuinte As String = objAlteraContriFinan.BuscaContribuinte(TxtContribuinte.Text)
            If contribuinte = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub
    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Mirrors an emptied code into the combo so the two controls stay paired;
        ' CmbContribuinte_KeyUp does the reverse for the Delete key.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' Delete in the combo clears both the selection and the code box.
        If (e.KeyCode = Keys.Delete) Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any exception from turning SelectedValue into text is swallowed, leaving the code box as
        ' it was; TextChanged only acts on "", so this write-back does not loop.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged

    End Sub
    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' Both a module and a registration are needed before the owner can be looked up from them.
        If pnParcelamento.Text <> "" And TxtCadastro.Text <> "" Then

            ' A non-zero result is taken as the owning taxpayer code and fills both taxpayer
            ' controls; 0 leaves them untouched.
            Dim parcelamento As Integer = objAlteraContriFinan.BuscaContribuinteCadastro(pnParcelamento.SelectedValue, TxtCadastro.Text)
            If parcelamento <> 0 Then
                TxtContribuinte.Text = parcelamento
                CmbContribuinte.SelectedValue = parcelamento
            End If
        End If
    End Sub


    Private Sub TxtCadastroFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastroFinal.TextChanged

    End Sub

    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub ch_sel_CheckedChanged(sender As Object, e As EventArgs) Handles ch_sel.CheckedChanged

    End Sub

    ''' <summary>
    ''' Click rather than CheckedChanged is used, so only a user click passes the box's state to
    ''' MarcarTodos.
    ''' </summary>
    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        objAlteraContriFinan.MarcarTodos(ch_sel.Checked)
    End Sub


    ''' <summary>
    ''' Works like btnImprimir_Click, but fills the new-taxpayer controls in the transfer group.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim frmPesqContribuinte As New FrmPesquisaContribuinte()
        Dim dr As DialogResult = frmPesqContribuinte.ShowDialog()

        Dim key As String = frmPesqContribuinte.codContrib
        frmPesqContribuinte.Dispose()

        If key = Nothing Or key = "" Then
            TxtContribuinteNovo.Focus()
        Else
            TxtContribuinteNovo.Text = key
            CmbContribuinteNovo.SelectedValue = CInt(key)

        End If
    End Sub

    Private Sub TxtContribuinteNovo_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinteNovo.TextChanged
        If TxtContribuinteNovo.Text = "" Then
            CmbContribuinteNovo.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule as TxtContribuinte_LostFocus: "" from BuscaContribuinte selects the code,
    ''' and anything else rejects it.
    ''' </summary>
    Private Sub TxtContribuinteNovo_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinteNovo.LostFocus
        If TxtContribuinteNovo.Text <> "" Then
            Dim contribuinte As String = objAlteraContriFinan.BuscaContribuinte(TxtContribuinteNovo.Text)
            If contribuinte = "" Then
                CmbContribuinteNovo.SelectedValue = CInt(TxtContribuinteNovo.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinteNovo.Text = ""
                TxtContribuinteNovo.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinteNovo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinteNovo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: first that something is selected, then that a destination is given;
    ''' only then is the transfer written.
    ''' </summary>
    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click

        Dim x As String = ""

        ' An empty result from VerificaSelecao is treated as no entries chosen, and the handler
        ' stops before any write.
        If objAlteraContriFinan.VerificaSelecao() = "" Then
            MsgBox("Nenhum lançamento encontrado para transferência de contribuinte!")
            Exit Sub
        End If

        ' Both the code box and the combo text must be filled, so a typed code with no matching
        ' combo entry is refused.
        If TxtContribuinteNovo.Text = "" Or CmbContribuinteNovo.Text = "" Then
            MsgBox("Favor informar um novo contribuinte para transferência!")
            TxtContribuinteNovo.Focus()
            Exit Sub
        End If

        ' The confirm button is disabled and the loading image repainted while GravarTransferencia
        ' runs synchronously.
        buscarButton.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' Only the new taxpayer code is passed; the entries to move come from the state held by
        ' objAlteraContriFinan.
        x = objAlteraContriFinan.GravarTransferencia(TxtContribuinteNovo.Text)

        buscarButton.Enabled = True
        ' An empty return means success and resets the screen through Limpar; any other text shows
        ' an error and leaves the filters and selection as they were for another try.
        If x = "" Then
            MsgBox("Operação Concluída com Sucesso!")
            objAlteraContriFinan.Limpar()
        Else
            MsgBox("Erro na transferência de Contribuinte!", MsgBoxStyle.Critical)
        End If

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()


    End Sub

    Private Sub CmbContribuinteNovo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinteNovo.SelectedIndexChanged
        ' Same swallowed-conversion write-back as CmbContribuinte_SelectedIndexChanged, applied to
        ' the destination taxpayer.
        Try
            TxtContribuinteNovo.Text = CmbContribuinteNovo.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinteNovo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinteNovo.KeyUp
        ' Delete clears both the new-taxpayer combo and its code box, so the transfer check at
        ' confirm time will fail until a taxpayer is chosen again.
        If (e.KeyCode = Keys.Delete) Then
            CmbContribuinteNovo.SelectedIndex = -1
            TxtContribuinteNovo.Text = ""
        End If

    End Sub
End Class
