''' <summary>
''' A Windows form for finding taxpayer debts and producing debt notices from them. Every database
''' and grid operation is delegated to the shared dbGerarNotificacaoDebito instance; the form only
''' validates input, reads its radio buttons, checkboxes and text boxes, and passes them along.
''' Button1 runs the query, and its result fills a grid in which rows are ticked and summed into
''' LblTotal. Button2 then records the notice and produces the certificates and tax items, so it
''' depends on a query having run and some rows being selected first. Load and Button3 both reload
''' the taxpayer and system lists and reset the form.
''' </summary>
Public Class FrmGerarNotificacaoDebito
    ''' <summary>
    ''' The single data object used by every handler, so the lists, grid and totals it fills stay
    ''' consistent for the life of the form.
    ''' </summary>
    Protected objGerarNotificacaoDebito As New dbGerarNotificacaoDebito
    Private Sub FrmGerarNotificacaoDebito_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call objGerarNotificacaoDebito.AlimentaContribuinte()
        Call objGerarNotificacaoDebito.AlimentaSistema()

        Call objGerarNotificacaoDebito.limpar()
    End Sub

    Private Sub TxtCadastroIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroIni.KeyPress
        ' Every digit-only box uses the same filter: SoNumeros returns 0 for a rejected key, and
        ' setting Handled stops the character from reaching the text box.
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCadastroFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFin.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtAnoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoIni.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtAnoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoFin.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValores_Acima_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValores_Acima.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim Unifica As String
        Dim QtdParcela As Integer = 0

        ' The button stays disabled while the query runs, and each validation exit turns it back
        ' on so the user can correct the input and try again.
        Button1.Enabled = False

        Dim Parcelamento As String = "N"

        ' The unify choice is passed as the single letter "S" or "N".
        If RaUnificaSim.Checked = True Then
            Unifica = "S"
        Else
            Unifica = "N"
        End If

        Button2.Enabled = True

        ChSelecionar.Checked = False

        'SE PREENCHEU CADASTRO INICIAL ENTAO TEM DE PREENCHER O CADASTRO FINAL
        If TxtCadastroIni.Text <> "" Or TxtCadastroFin.Text <> "" Then
            ' If both registration boxes are blank, this whole check is skipped and no
            ' registration range is applied. If exactly one is filled, the user is told which one
            ' is missing.
            If TxtCadastroIni.Text = "" Then
                MsgBox("Cadastro Inicial Obrigatório!")
                Button1.Enabled = True
                Exit Sub
            ElseIf TxtCadastroFin.Text = "" Then
                MsgBox("Cadastro Final Obrigatório!")
                Button1.Enabled = True
                Exit Sub
            End If
        End If

        'SE PREENCHEU EXERCICIO INICIAL ENTAO TEM DE PREENCHER O EXERCICIO FINAL
        If TxtAnoIni.Text <> "" Or TxtAnoFin.Text <> "" Then
            If TxtAnoIni.Text = "" Then
                Button1.Enabled = True
                MsgBox("Exercício Inicial Obrigatório!")
                Exit Sub
            ElseIf TxtAnoFin.Text = "" Then
                Button1.Enabled = True
                MsgBox("Exercício Final Obrigatório!")
                Exit Sub
            End If
        End If
        ' A blank instalment count becomes 0, and CInt is safe here because the KeyPress filter
        ' allows only digits.
        If TxtQtdParcela.Text = "" Then
            QtdParcela = 0
        Else
            QtdParcela = CInt(TxtQtdParcela.Text)
        End If

        LblRegistros.Text = "0"
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' Every filter on the form is passed in one call, including the state of each radio and
        ' checkbox and the raw text of the date and number boxes.
        Call objGerarNotificacaoDebito.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastroIni.Text, TxtCadastroFin.Text, TxtAnoIni.Text, TxtAnoFin.Text, RaTodos.Checked, RaAbertoDA.Checked, RaExecutados.Checked, RaDoAno.Checked, TxtVencimento.Text, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, Ra_Parc_Todos.Checked, Ra_Parc_Vencidos.Checked, Ra_Parc_Nao.Checked, Unifica, Ra_Parc_Somente.Checked, TxtLimiteVencto.Text, TxtDivida.Text, TxtSubDivida.Text)

        ' The minimum-value step runs only when the currency box differs from the exact text
        ' "0,00", so any other formatting of zero still triggers it.
        If TxtValores_Acima.Text <> "0,00" Then
            Call objGerarNotificacaoDebito.ValorMaior(TxtValores_Acima.Text)
        End If

        ' The instalment step is called only when a count was typed, and always after
        ' ConsultaDivida.
        If TxtQtdParcela.Text <> "" Then
            Call objGerarNotificacaoDebito.QtdParcela(CDec(TxtQtdParcela.Text), TxtLimiteVencto.Text)
        End If

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Button1.Enabled = False

    End Sub
    ''' <summary>
    ''' Any exception from SomarValorGrid is discarded, so a grid edit never shows an error to the
    ''' user.
    ''' </summary>
    Private Sub GridItens_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            Call objGerarNotificacaoDebito.SomarValorGrid()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A checkbox cell in a DataGridView does not raise CellValueChanged until its edit is
    ''' committed. Committing as soon as the cell turns dirty makes the total update the moment a
    ''' row is ticked.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged

        If (GridItens.IsCurrentCellDirty) Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    Private Sub ChSelecionar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChSelecionar.CheckedChanged

        ' Ticking or clearing the master checkbox passes its state to Selecao. Button1 clears it
        ' before each new query.
        Call objGerarNotificacaoDebito.Selecao(ChSelecionar.Checked)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim Retorno As String

        Dim Parcelamento As String = ""
        Dim Tipo_consulta As String = ""
        Dim Exercicio As String = ""
        Dim certidoes As String = ""

        ' The check relies on LblTotal holding exactly "0,00" when nothing is selected, as written
        ' by the summing step.
        If LblTotal.Text = "0,00" Then
            MsgBox("Não existe registro(s) selecionado para geração!")
            Exit Sub
        End If

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' The notice records instalments as "Sim" only when the "all" or "overdue" instalment
        ' option is chosen.
        If Ra_Parc_Todos.Checked Or Ra_Parc_Vencidos.Checked Then
            Parcelamento = "Sim"
        Else
            Parcelamento = "Não"
        End If

        ' Tipo_consulta stays empty when the executed or current-year option is chosen.
        If RaTodos.Checked Then Tipo_consulta = "Todas"
        If RaAbertoDA.Checked Then Tipo_consulta = "Aberta em Divida"

        ' The two calls differ only in the grouping label, "por cadastro" or "por contribuinte",
        ' which is chosen by the unify option.
        If RaUnificaSim.Checked = False Then
            Retorno = objGerarNotificacaoDebito.Gravanotificacao(CmbSistema.SelectedValue, TxtAnoIni.Text, TxtAnoFin.Text, Parcelamento, Tipo_consulta, CDec(TxtValores_Acima.Text), "por cadastro", Me.TxtVencimento.Value.Date)
        Else
            Retorno = objGerarNotificacaoDebito.Gravanotificacao(CmbSistema.SelectedValue, TxtAnoIni.Text, TxtAnoFin.Text, Parcelamento, Tipo_consulta, CDec(TxtValores_Acima.Text), "por contribuinte", Me.TxtVencimento.Value.Date)
        End If

        ' Gravanotificacao returns "Erro" on failure. Any other value is treated as the identifier
        ' that GerarCertidoes and GerarTributos use.
        If Retorno = "Erro" Then
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            MsgBox("Erro na geração, entre em contato com o suporte técnico!")
            Exit Sub
        End If

        Button2.Enabled = False
        LblProcessando.Visible = True

        Call objGerarNotificacaoDebito.GerarCertidoes(Retorno)

        LblProcessando.Visible = False

        ' With the simplified option ticked, tax items are not generated, so certidoes stays empty
        ' and no extra message is shown.
        If ChSimplificada.Checked = False Then
            certidoes = objGerarNotificacaoDebito.GerarTributos(Retorno, Me.TxtVencimento.Value.Date, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
        End If

        If certidoes <> "" Then MsgBox(certidoes)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        MsgBox("Geração Concluida!")


    End Sub

    ''' <summary>
    ''' Pressing Delete clears the system selection, so the query is not limited to one system.
    ''' </summary>
    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtValores_Acima_TextChanged(sender As Object, e As EventArgs) Handles TxtValores_Acima.TextChanged
        Call TextBoxMoeda(TxtValores_Acima)
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus

        Dim Retorno As String

        ' A blank box is ignored. Otherwise ContaContribuinte returns an empty string for a
        ' registered taxpayer, and the combo box is then set to that taxpayer.
        If TxtContribuinte.Text = "" Then Exit Sub

        Retorno = objGerarNotificacaoDebito.ContaContribuinte(CDbl(TxtContribuinte.Text))

        If Retorno = "" Then
            CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)

        Else
            MsgBox("Contribuinte não Cadastrado!")
            TxtContribuinte.Text = ""
            TxtContribuinte.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Emptying the text box also clears the combo selection, which keeps the two controls showing
    ''' the same taxpayer.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' The combo writes its selected value back into the text box. Any exception raised during this
    ''' sync, such as from a value that cannot be used, is discarded.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the Load sequence to reset the lists and the form.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Call objGerarNotificacaoDebito.AlimentaContribuinte()
        Call objGerarNotificacaoDebito.AlimentaSistema()

        Call objGerarNotificacaoDebito.limpar()
    End Sub

    Private Sub TxtAnoIni_TextChanged(sender As Object, e As EventArgs) Handles TxtAnoIni.TextChanged

    End Sub

    Private Sub TxtQtdParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtQtdParcela.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtQtdParcela_TextChanged(sender As Object, e As EventArgs) Handles TxtQtdParcela.TextChanged

    End Sub

    Private Sub TxtLimiteVencto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLimiteVencto.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True

        ' The date mask appends "/" when a digit is typed after 2 or 5 characters. For example,
        ' typing 1, 2 and then 3 gives "12/3" and later "12/34/5". Backspace (8) and rejected keys
        ' (0) never add a slash.
        If (Len(TxtLimiteVencto.Text) = 2 Or Len(TxtLimiteVencto.Text) = 5) And ascii <> 8 And ascii <> 0 Then
            TxtLimiteVencto.Text = TxtLimiteVencto.Text & "/"
            TxtLimiteVencto.SelectionStart = Len(TxtLimiteVencto.Text) + 1
        End If

    End Sub

    ''' <summary>
    ''' Any non-empty text that IsDate rejects is cleared, and focus is returned so the user must
    ''' correct it.
    ''' </summary>
    Private Sub TxtLimiteVencto_LostFocus(sender As Object, e As EventArgs) Handles TxtLimiteVencto.LostFocus
        If TxtLimiteVencto.Text <> "" Then
            If IsDate(TxtLimiteVencto.Text) = False Then
                MsgBox("Data Inválida!")
                TxtLimiteVencto.Text = ""
                TxtLimiteVencto.Focus()
            End If
        End If
    End Sub

    Private Sub TxtLimiteVencto_TextChanged(sender As Object, e As EventArgs) Handles TxtLimiteVencto.TextChanged

    End Sub

    Private Sub TxtDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDivida.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtDivida_TextChanged(sender As Object, e As EventArgs) Handles TxtDivida.TextChanged

    End Sub

    Private Sub TxtSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSubDivida.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ascii = SoNumeros(ascii)
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtSubDivida_TextChanged(sender As Object, e As EventArgs) Handles TxtSubDivida.TextChanged

    End Sub

    ''' <summary>
    ''' The radio handlers are empty because their state is read directly by Button1_Click and
    ''' Button2_Click.
    ''' </summary>
    Private Sub RaTodos_CheckedChanged(sender As Object, e As EventArgs) Handles RaTodos.CheckedChanged

    End Sub

    Private Sub RaTodos_Click(sender As Object, e As EventArgs) Handles RaTodos.Click

    End Sub

    Private Sub RaAbertoDA_CheckedChanged(sender As Object, e As EventArgs) Handles RaAbertoDA.CheckedChanged

    End Sub

    Private Sub RaAbertoDA_Click(sender As Object, e As EventArgs) Handles RaAbertoDA.Click

    End Sub

    Private Sub RaDoAno_CheckedChanged(sender As Object, e As EventArgs) Handles RaDoAno.CheckedChanged

    End Sub

    Private Sub RaDoAno_Click(sender As Object, e As EventArgs) Handles RaDoAno.Click

    End Sub
End Class
