''' <summary>
''' A Windows form for moving debt entries from one taxpayer to another, with a helper object
''' running the queries and the save. On load it reads colour settings and asks the helper to fill
''' and reset the form. The user then filters with the search button, marks entries by hand or with
''' the select-all box, and picks a destination taxpayer. The transfer button checks that something
''' is marked and a destination is given before saving. Two paired sets of code box and combo, one
''' for the source taxpayer and one for the destination, keep each other in step through their text,
''' key and selection events.
''' </summary>
Public Class FrmAlteraContriFinan

    Protected objAlteraContriFinan As New DbAlteraContriFinan
    Protected objCor As New dbConfigCores

    Private Sub FrmAlteraContriFinan_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each settings row holds a key in "chave" and a colour name in "valor"; the table is read
        ' row by row.
        Dim dt As DataTable = objCor.BuscarCores

        ' Every colour starts as White, so a key that is missing from the table or left blank
        ' keeps White.
        Dim corDividaAtiva As Color = Color.White
        Dim corDividaExercicio As Color = Color.White
        Dim corDividaParcelada As Color = Color.White
        Dim corCDA As Color = Color.White
        Dim corAjuizamento As Color = Color.White

        If dt.Rows.Count > 0 Then

            For Each row As DataRow In dt.Rows

                Select Case row.Item("chave")
                    Case "DividaAtiva"
                        ' A value that is empty or a single space is skipped; any other text goes
                        ' to Color.FromName, which does not throw on a name it does not know.
                        If (row.Item("valor") <> " " And row.Item("valor") <> "") Then
                            corDividaAtiva = Color.FromName(row.Item("valor"))
                        End If

                    Case "DividaExercicio"
                        If (row.Item("valor") <> " " And row.Item("valor") <> "") Then
                            corDividaExercicio = Color.FromName(row.Item("valor"))
                        End If

                    Case "Parcelamento"
                        If (row.Item("valor") <> " " And row.Item("valor") <> "") Then
                            corDividaParcelada = Color.FromName(row.Item("valor"))
                        End If

                    Case "CDA"
                        If (row.Item("valor") <> " " And row.Item("valor") <> "") Then
                            corCDA = Color.FromName(row.Item("valor"))
                        End If

                    Case "Ajuizamento"
                        If (row.Item("valor") <> " " And row.Item("valor") <> "") Then
                            corAjuizamento = Color.FromName(row.Item("valor"))
                        End If

                End Select

            Next


        End If

        ' The helper is called in this order, ending with Limpar, so the form starts in its
        ' cleared state once its lists are filled.
        objAlteraContriFinan.AlimentaContribuinte()
        objAlteraContriFinan.AlimentaContribuinteNovo()
        objAlteraContriFinan.AlimentaSistema()
        objAlteraContriFinan.Limpar()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The query runs on the UI thread, so the frame is disabled and the loading image is shown
        ' and redrawn with Refresh first; without Refresh the image would not paint until the
        ' query had finished.
        Frame.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' The filter boxes, the list value and the three payment-status radio buttons are passed
        ' along with the current date, and the trailing flags and empty strings are the same on
        ' every call.
        objAlteraContriFinan.ConsultaDivida(TxtContribuinte.Text, Me.pnParcelamento.SelectedValue, Me.TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, RaTodos.Checked, RaPago.Checked, RaReceber.Checked, Date.Now(), True, True, True, False, False, "", "", False)
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Frame.Enabled = True
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim pesquisa As FrmPesquisaContribuinte = New FrmPesquisaContribuinte
        ' codContrib is read after the dialog closes but before Dispose, whatever the dialog
        ' result.
        Dim resp1 As DialogResult = pesquisa.ShowDialog()
        Dim codContribuinte As String = pesquisa.codContrib
        pesquisa.Dispose()

        ' No code chosen means the dialog was left without a choice; focus goes back to the code
        ' box and neither field changes.
        If codContribuinte = vbNullString Or codContribuinte = "" Then
            Me.TxtContribuinte.Focus()
            Exit Sub
        End If

        TxtContribuinte.Text = codContribuinte
        CmbContribuinte.SelectedValue = codContribuinte
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' SoNumeros returns 0 for a key it rejects; setting Handled then stops the character
        ' reaching the box. The other KeyPress handlers below use the same pattern.
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus

        If TxtContribuinte.Text <> "" Then

            ' BuscaContribuinte returns an empty string when the code is found, so an empty result
            ' is the success case here.
            Dim resultado As String = objAlteraContriFinan.BuscaContribuinte(TxtContribuinte.Text)

            If resultado = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                ' On any other result the code is cleared and focus returns, so an unknown
                ' taxpayer never stays in the box.
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
                Exit Sub
            End If

        End If


    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Emptying the box, by typing or by code, also pushes -1 into the combo so it does not
            ' keep showing the old taxpayer.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete in the combo clears both the selection and the code box together.
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Dim erro As Exception

        Try
            ' Exceptions are swallowed because SelectedValue may not convert to text, for example
            ' while the combo's data source is being bound.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch erro

        End Try
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged


    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        ' A lookup by registration needs both the parcelamento list and the registration box
        ' filled; otherwise nothing happens.
        If pnParcelamento.Text <> "" And TxtCadastro.Text <> "" Then

            ' BuscaContribuinteCadastro returns 0 when nothing matches; a non-zero code such as
            ' 1234 is written to both the box ("1234") and the combo.
            Dim resultado As Integer = objAlteraContriFinan.BuscaContribuinteCadastro(pnParcelamento.SelectedValue, TxtCadastro.Text)

            If resultado <> 0 Then
                TxtContribuinte.Text = resultado
                CmbContribuinte.SelectedValue = resultado
            End If

        End If
    End Sub

    Private Sub TxtCadastroFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastroFinal.TextChanged

    End Sub

    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub ch_sel_CheckedChanged(sender As Object, e As EventArgs) Handles ch_sel.CheckedChanged


    End Sub

    ''' <summary>
    ''' Click is handled instead of CheckedChanged, so only a user click marks or clears every
    ''' entry; Checked already holds the new state when Click fires.
    ''' </summary>
    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        'PARA MARCAR TODOS
        objAlteraContriFinan.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim pesquisa As FrmPesquisaContribuinte = New FrmPesquisaContribuinte
        ' The same search dialog is used for the destination taxpayer, with the same rule for an
        ' empty result.
        Dim resp1 As DialogResult = pesquisa.ShowDialog()
        Dim codContribuinte As String = pesquisa.codContrib
        pesquisa.Dispose()

        If codContribuinte = vbNullString Or codContribuinte = "" Then
            Me.TxtContribuinteNovo.Focus()
            Exit Sub
        End If

        TxtContribuinteNovo.Text = codContribuinte
        CmbContribuinteNovo.SelectedValue = codContribuinte

    End Sub

    Private Sub TxtContribuinteNovo_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinteNovo.TextChanged
        If TxtContribuinteNovo.Text = "" Then
            CmbContribuinteNovo.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtContribuinteNovo_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinteNovo.LostFocus

        If TxtContribuinteNovo.Text <> "" Then

            ' The destination code is checked the same way as the source: an empty result means
            ' the taxpayer exists.
            Dim resultado As String = objAlteraContriFinan.BuscaContribuinte(TxtContribuinteNovo.Text)

            If resultado = "" Then
                CmbContribuinteNovo.SelectedValue = TxtContribuinteNovo.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinteNovo.Text = ""
                TxtContribuinteNovo.Focus()
                Exit Sub
            End If

        End If

    End Sub

    Private Sub TxtContribuinteNovo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinteNovo.KeyPress
        Dim iKeyAscii As Short = CShort(Asc(e.KeyChar))
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click
        Dim resultado As String = ""

        ' VerificaSelecao returns an empty string when no entry is marked, and the transfer stops
        ' there.
        If objAlteraContriFinan.VerificaSelecao = "" Then
            MsgBox("Nenhum lançamento encontrado para transferência de contribuinte!")
            Exit Sub
        Else        'MAS TEM ALGO SELECIONADO

            ' Both the destination code box and the combo text must be filled, so a typed code
            ' that never matched a combo entry is refused.
            If TxtContribuinteNovo.Text = "" Or CmbContribuinteNovo.Text = "" Then
                MsgBox("Favor informar um novo contribuinte para transferência!")
                TxtContribuinteNovo.Focus()
                Exit Sub
            Else

                ' The button is disabled while GravarTransferencia runs, which keeps a second
                ' click from starting the save again.
                buscarButton.Enabled = False
                PictureCarregando.Visible = True
                PictureCarregando.Refresh()
                resultado = objAlteraContriFinan.GravarTransferencia(TxtContribuinteNovo.Text)
                buscarButton.Enabled = True
                ' An empty result means the save worked; only then is Limpar called, so after an
                ' error the marked entries stay as they were and the user can try again.
                If resultado = "" Then
                    MsgBox("Operação Concluída com Sucesso!")
                    objAlteraContriFinan.Limpar()
                Else
                    MsgBox("Erro na transferência de Contribuinte!", MsgBoxStyle.Critical)
                End If

                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
            End If

        End If

    End Sub

    Private Sub CmbContribuinteNovo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinteNovo.SelectedIndexChanged
        Dim erro As Exception

        Try
            ' This mirrors the source combo: its value is copied into the destination box, and
            ' conversion errors are swallowed.
            TxtContribuinteNovo.Text = CmbContribuinteNovo.SelectedValue
        Catch erro

        End Try
    End Sub

    Private Sub CmbContribuinteNovo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinteNovo.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears both destination fields at once, like the source combo.
            CmbContribuinteNovo.SelectedIndex = -1
            TxtContribuinteNovo.Text = ""
        End If
    End Sub

End Class
