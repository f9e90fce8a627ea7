''' <summary>
''' Maintains per-exercise, per-system installment settings: up to twelve due dates, a
''' single-payment date and discount, two fee values and a minimum value, all kept in one shared
''' objVencimento. The Novo, Alterar and Cancela buttons set the Status field, and Salvar reads it
''' to decide how strictly to check the form before handing every field to Gravar. The search panel
''' fills DtGrid through AlimentaGrid, and a double-click loads the chosen row's two key cells
''' through Carregar. Key and focus handlers on each date box build and check dd/mm-style text as it
''' is typed, and the money boxes go through TextBoxMoeda on every change.
''' </summary>
Public Class FrmVencimento
    ''' <summary>
    ''' Every database action on this form goes through this one instance: loading, clearing,
    ''' saving, deleting, navigating and filling the grid, so it stays alive for the form's
    ''' lifetime.
    ''' </summary>
    Protected objVencimento As New dbVencimento
    ''' <summary>
    ''' "N" after Novo, "A" after Alterar and "" after Cancela or on start; only "N" turns on the
    ''' per-installment checks and the duplicate-key check in BtSalvar_Click.
    ''' </summary>
    Private Status As String = ""

    Private Sub FrmVencimento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' AlimentaSistema runs first, before the toolbar is reset and the record is cleared, so
        ' objVencimento is prepared before limpar is called.
        objVencimento.AlimentaSistema()
        BotaoInicio(ToolBotoes, Frame)
        objVencimento.limpar()
    End Sub

    ''' <summary>
    ''' Public so the grid's double-click can reuse it. Cell 0 and cell 1 of the selected row are
    ''' read as the two parts of the record's key and passed to objVencimento.Carregar.
    ''' </summary>
    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, which the next check uses to skip
            ' loading.
            Dim pos = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If pos > -1 Then
                ' Val turns each cell's value into a number and CInt narrows it to Integer, so a
                ' cell holding "2024" becomes 2024; any exception here, including from Carregar,
                ' ends in the message box below.
                objVencimento.Carregar(CInt(Val(DtGrid.Rows(pos).Cells(0).Value)), CInt(Val(DtGrid.Rows(pos).Cells(1).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked row, then resets the toolbar and hides the search panel, in that order, so
    ''' the loaded record is on screen when the panel closes.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Marks the form as entering a new record, which makes Salvar require the due dates and
        ' reject a duplicate key.
        Status = "N"
        objVencimento.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' These three fields are checked for every save, new or edited; an empty one stops the
            ' save before any database call.
            If TxtExercicio.Text = "" Or CmbSistema.Text = "" Or CmbQtd_Parcela.Text = "" Then
                MsgBox("Exercicio, Sistema ou Qtd. de Parcelas Inválida!")
                Exit Sub
            End If

            If Status = "N" Then
                ' A one-installment record only needs the first date; this check stands apart from
                ' the If/ElseIf chain below, which starts at "2".
                If TxtVencto1.Text = "" And CmbQtd_Parcela.Text = "1" Then
                    MsgBox("Informe o 1º vencimento!", MsgBoxStyle.Critical)
                    TxtVencto1.Focus()
                    Exit Sub
                End If

                ' Each branch compares the combo's text as a string and requires every date box
                ' from 1 up to that count. For example, "3" needs TxtVencto1, TxtVencto2 and
                ' TxtVencto3 all filled. Text that matches no branch skips this check entirely.
                If CmbQtd_Parcela.Text = "2" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Then
                        MsgBox("Informe até o 2º vencimento!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "3" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Then
                        MsgBox("Informe até o 3º vencimento!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "4" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Then
                        MsgBox("Informe até o 4º vencimento!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "5" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Or TxtVencto5.Text = "" Then
                        MsgBox("Informe até o 5º vencimento!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "6" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Or TxtVencto5.Text = "" Or TxtVencto6.Text = "" Then
                        MsgBox("Informe até o 6º vencimento!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "7" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Or TxtVencto5.Text = "" Or TxtVencto6.Text = "" Or TxtVencto7.Text = "" Then
                        MsgBox("Informe até o 7º vencimento!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "8" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Or TxtVencto5.Text = "" Or TxtVencto6.Text = "" Or TxtVencto7.Text = "" Or TxtVencto8.Text = "" Then
                        MsgBox("Informe até o 8º vencimento!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "9" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Or TxtVencto5.Text = "" Or TxtVencto6.Text = "" Or TxtVencto7.Text = "" Or TxtVencto8.Text = "" Or TxtVencto9.Text = "" Then
                        MsgBox("Informe até o 9º vencimento!", MsgBoxStyle.Critical)
                        ' From nine installments up, focus moves to the last required box after
                        ' the message.
                        TxtVencto9.Focus()
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "10" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Or TxtVencto5.Text = "" Or TxtVencto6.Text = "" Or TxtVencto7.Text = "" Or TxtVencto8.Text = "" Or TxtVencto9.Text = "" Or TxtVencto10.Text = "" Then
                        MsgBox("Informe até o 10º vencimento!", MsgBoxStyle.Critical)
                        TxtVencto10.Focus()
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "11" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Or TxtVencto5.Text = "" Or TxtVencto6.Text = "" Or TxtVencto7.Text = "" Or TxtVencto8.Text = "" Or TxtVencto9.Text = "" Or TxtVencto10.Text = "" Or TxtVencto11.Text = "" Then
                        MsgBox("Informe até o 11º vencimento!", MsgBoxStyle.Critical)
                        TxtVencto11.Focus()
                        Exit Sub
                    End If

                ElseIf CmbQtd_Parcela.Text = "12" Then
                    If TxtVencto1.Text = "" Or TxtVencto2.Text = "" Or TxtVencto3.Text = "" Or TxtVencto4.Text = "" Or TxtVencto5.Text = "" Or TxtVencto6.Text = "" Or TxtVencto7.Text = "" Or TxtVencto8.Text = "" Or TxtVencto9.Text = "" Or TxtVencto10.Text = "" Or TxtVencto11.Text = "" Or TxtVencto12.Text = "" Then
                        MsgBox("Informe até o 12º vencimento!", MsgBoxStyle.Critical)
                        TxtVencto12.Focus()
                        Exit Sub
                    End If
                End If
            End If

            With objVencimento
                If Status = "N" Then
                    ' Only for new records: a VerificaChave result above zero for this exercise
                    ' and system value means the key already exists, and the save stops.
                    If .VerificaChave(TxtExercicio.Text, CmbSistema.SelectedValue) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' The call is the same for new and edited records; all twelve date boxes and the
                ' five remaining fields are passed as text, including boxes beyond the chosen
                ' installment count. The system is passed as SelectedValue, not as the combo's
                ' visible text.
                .Gravar(TxtExercicio.Text, CmbSistema.SelectedValue, CmbQtd_Parcela.Text, TxtVencto1.Text, TxtVencto2.Text, TxtVencto3.Text, TxtVencto4.Text, TxtVencto5.Text, TxtVencto6.Text, TxtVencto7.Text, TxtVencto8.Text, TxtVencto9.Text, TxtVencto10.Text, TxtVencto11.Text, TxtVencto12.Text, TxtVencto_Unica.Text, TxtDesconto_Unica.Text, TxtVlr_Expediente.Text, TxtVlr_Expediente_Finan.Text, TxtValor_Minimo.Text)
                MsgBox("Vencimentos salvo com sucesso!", vbInformation)
                ' The toolbar reset and limpar run only after Gravar returns without error; on an
                ' exception the form keeps its values and shows the error text.
                BotaoInicio(ToolBotoes, Frame)
                .limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' Editing needs a loaded record, judged by the exercise box and the system combo both
        ' holding text.
        If TxtExercicio.Text = "" Or CmbSistema.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        ' "A" skips the installment and duplicate checks at save time, so an edited record only
        ' needs the three base fields.
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns are cleared each time the panel opens, so an earlier search result is not
            ' shown until AlimentaGrid fills the grid again.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            ' A second click on the search button closes the panel and returns the toolbar to its
            ' start state.
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objVencimento.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        ' Deletion needs a loaded record; the confirmation uses the same exercise and system key
        ' that the save path uses.
        If TxtExercicio.Text <> "" And CmbSistema.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                ' The record is cleared from the form only when the user answers Yes; the toolbar
                ' is reset either way.
                objVencimento.DeletaRegistro(TxtExercicio.Text, CmbSistema.SelectedValue)
                objVencimento.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtPrimeiro_Click_1(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objVencimento.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objVencimento.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        ' Next and Previous pass the current exercise and system, so they do nothing while no
        ' record is loaded; First and Last need no current key.
        If TxtExercicio.Text <> "" Then
            objVencimento.moveproximo(TxtExercicio.Text, CmbSistema.SelectedValue)
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objVencimento.moveanterior(TxtExercicio.Text, CmbSistema.SelectedValue)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Fills the grid using the typed filter; Enter in TxtParam reaches this same code through
        ' PerformClick.
        objVencimento.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    Private Sub TxtDesconto_Unica_TextChanged(sender As Object, e As EventArgs) Handles TxtDesconto_Unica.TextChanged
        ' Each money box is passed to TextBoxMoeda on every text change, including changes made by
        ' code such as limpar.
        TextBoxMoeda(TxtDesconto_Unica)
    End Sub

    Private Sub TxtVlr_Expediente_TextChanged(sender As Object, e As EventArgs) Handles TxtVlr_Expediente.TextChanged
        TextBoxMoeda(TxtVlr_Expediente)
    End Sub

    Private Sub TxtVlr_Expediente_Finan_TextChanged(sender As Object, e As EventArgs) Handles TxtVlr_Expediente_Finan.TextChanged
        TextBoxMoeda(TxtVlr_Expediente_Finan)
    End Sub

    Private Sub TxtValor_Minimo_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_Minimo.TextChanged
        TextBoxMoeda(TxtValor_Minimo)
    End Sub

    Private Sub TxtVencto_Unica_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto_Unica.KeyPress
        ' SoNumeros receives the key code, and a result of 0 is treated as a rejected key, so the
        ' keystroke is discarded.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' When the text is 2 or 5 characters long and the key is not backspace (8), a slash is
        ' appended before the typed character lands. Typing 2,5,1,2,2,0,2,4 gives "25/12/2024".
        ' The length test does not check whether the key was rejected above.
        If (Len(TxtVencto_Unica.Text) = 2 Or Len(TxtVencto_Unica.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto_Unica.Text = TxtVencto_Unica.Text + "/"
            ' A caret position past the end is clamped to the end, so the typed character goes
            ' after the new slash.
            TxtVencto_Unica.SelectionStart = Len(TxtVencto_Unica.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto_Unica_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto_Unica.LostFocus
        If TxtVencto_Unica.Text <> "" Then
            ' An empty box is left alone, so blank dates pass here and are only checked at save
            ' time. Non-empty text that IsDate cannot read under the current culture is cleared,
            ' and focus returns to the box.
            If Not IsDate(TxtVencto_Unica.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto_Unica.Text = ""
                TxtVencto_Unica.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto1.Text) = 2 Or Len(TxtVencto1.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto1.Text = TxtVencto1.Text + "/"
            TxtVencto1.SelectionStart = Len(TxtVencto1.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto1_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto1.LostFocus
        If TxtVencto1.Text <> "" Then
            If Not IsDate(TxtVencto1.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto1.Text = ""
                TxtVencto1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty handler; formatting and checking of this box are done in its KeyPress and LostFocus
    ''' handlers.
    ''' </summary>
    Private Sub TxtVencto1_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto1.TextChanged

    End Sub

    Private Sub TxtVencto2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto2.Text) = 2 Or Len(TxtVencto2.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto2.Text = TxtVencto2.Text + "/"
            TxtVencto2.SelectionStart = Len(TxtVencto2.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto2_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto2.LostFocus
        If TxtVencto2.Text <> "" Then
            If Not IsDate(TxtVencto2.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto2.Text = ""
                TxtVencto2.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto2_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto2.TextChanged

    End Sub

    Private Sub TxtVencto3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto3.Text) = 2 Or Len(TxtVencto3.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto3.Text = TxtVencto3.Text + "/"
            TxtVencto3.SelectionStart = Len(TxtVencto3.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto3_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto3.LostFocus
        If TxtVencto3.Text <> "" Then
            If Not IsDate(TxtVencto3.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto3.Text = ""
                TxtVencto3.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto3_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto3.TextChanged

    End Sub

    Private Sub TxtVencto4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto4.Text) = 2 Or Len(TxtVencto4.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto4.Text = TxtVencto4.Text + "/"
            TxtVencto4.SelectionStart = Len(TxtVencto4.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto4_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto4.LostFocus
        If TxtVencto4.Text <> "" Then
            If Not IsDate(TxtVencto4.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto4.Text = ""
                TxtVencto4.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto4_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto4.TextChanged

    End Sub

    Private Sub TxtVencto5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto5.Text) = 2 Or Len(TxtVencto5.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto5.Text = TxtVencto5.Text + "/"
            TxtVencto5.SelectionStart = Len(TxtVencto5.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto5_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto5.LostFocus
        If TxtVencto5.Text <> "" Then
            If Not IsDate(TxtVencto5.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto5.Text = ""
                TxtVencto5.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto5_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto5.TextChanged

    End Sub

    Private Sub TxtVencto6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto6.Text) = 2 Or Len(TxtVencto6.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto6.Text = TxtVencto6.Text + "/"
            TxtVencto6.SelectionStart = Len(TxtVencto6.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto6_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto6.LostFocus
        If TxtVencto6.Text <> "" Then
            If Not IsDate(TxtVencto6.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto6.Text = ""
                TxtVencto6.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto6_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto6.TextChanged

    End Sub

    Private Sub TxtVencto7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto7.Text) = 2 Or Len(TxtVencto7.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto7.Text = TxtVencto7.Text + "/"
            TxtVencto7.SelectionStart = Len(TxtVencto7.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto7_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto7.LostFocus
        If TxtVencto7.Text <> "" Then
            If Not IsDate(TxtVencto7.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto7.Text = ""
                TxtVencto7.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto7_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto7.TextChanged

    End Sub

    Private Sub TxtVencto8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto8.Text) = 2 Or Len(TxtVencto8.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto8.Text = TxtVencto8.Text + "/"
            TxtVencto8.SelectionStart = Len(TxtVencto8.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto8_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto8.LostFocus
        If TxtVencto8.Text <> "" Then
            If Not IsDate(TxtVencto8.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto8.Text = ""
                TxtVencto8.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto8_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto8.TextChanged

    End Sub

    Private Sub TxtVencto9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto9.Text) = 2 Or Len(TxtVencto9.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto9.Text = TxtVencto9.Text + "/"
            TxtVencto9.SelectionStart = Len(TxtVencto9.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto9_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto9.LostFocus
        If TxtVencto9.Text <> "" Then
            If Not IsDate(TxtVencto9.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto9.Text = ""
                TxtVencto9.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto9_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto9.TextChanged

    End Sub

    Private Sub TxtVencto10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto10.Text) = 2 Or Len(TxtVencto10.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto10.Text = TxtVencto10.Text + "/"
            TxtVencto10.SelectionStart = Len(TxtVencto10.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto10_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto10.LostFocus
        If TxtVencto10.Text <> "" Then
            If Not IsDate(TxtVencto10.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto10.Text = ""
                TxtVencto10.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto10_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto10.TextChanged

    End Sub

    Private Sub TxtVencto11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto11.Text) = 2 Or Len(TxtVencto11.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto11.Text = TxtVencto11.Text + "/"
            TxtVencto11.SelectionStart = Len(TxtVencto11.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencto12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto12.Text) = 2 Or Len(TxtVencto12.Text) = 5) And KeyAscii <> 8 Then
            TxtVencto12.Text = TxtVencto12.Text + "/"
            TxtVencto12.SelectionStart = Len(TxtVencto12.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto_Unica_TextChanged(sender As Object, e As EventArgs) Handles TxtVencto_Unica.TextChanged

    End Sub

    Private Sub TxtVencto12_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto12.LostFocus
        If TxtVencto12.Text <> "" Then
            If Not IsDate(TxtVencto12.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto12.Text = ""
                TxtVencto12.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto11_LostFocus(sender As Object, e As EventArgs) Handles TxtVencto11.LostFocus
        If TxtVencto11.Text <> "" Then
            If Not IsDate(TxtVencto11.Text) Then
                MsgBox("Data Inválida!")
                TxtVencto11.Text = ""
                TxtVencto11.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The exercise box takes only keys that SoNumeros accepts; unlike the date boxes, no slash is
    ''' inserted.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keys are filtered here, and the resulting text still goes through TextBoxMoeda in the
    ''' TextChanged handler.
    ''' </summary>
    Private Sub TxtDesconto_Unica_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesconto_Unica.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVlr_Expediente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVlr_Expediente.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVlr_Expediente_Finan_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVlr_Expediente_Finan.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Minimo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Minimo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The search filter is limited to keys accepted by SoNumeros, so AlimentaGrid only ever
    ''' receives that kind of text from this box.
    ''' </summary>
    Private Sub TxtParam_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter triggers Button1 through PerformClick, so pressing Enter and clicking the button run
    ''' the same grid search.
    ''' </summary>
    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

End Class
