Imports System.Windows.Forms

''' <summary>
''' Event handlers here drive a single dbVencimento instance: the form gathers and checks input,
''' then hands keys and values to that object for loading, saving, deleting, browsing and filling
''' the search grid. The toolbar and data Frame are switched between states through BotaoInicio,
''' BotaoNovoAlterar and BotaoPesquisa. The controls themselves are declared in the designer part of
''' this partial class.
''' </summary>
Public Class FrmVencimento

    ''' <summary>
    ''' Every database operation of the form goes through this one object, created with the form.
    ''' The record key it works with is always the pair of year (TxtExercicio as an integer) and
    ''' system (CmbSistema.SelectedValue as an integer), in that order.
    ''' </summary>
    Protected objVencimento As New dbVencimento
    ''' <summary>
    ''' Edit mode of the form: "N" while a new record is being entered, "A" while an existing one is
    ''' being changed, and empty otherwise. Only "N" turns on the due-date checks and the
    ''' duplicate-key check in BtSalvar_Click. BtCancela_Click resets it; saving leaves it as it
    ''' was.
    ''' </summary>
    Dim Status As String = ""

    Private Sub FrmVencimento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The system list is loaded first, so CmbSistema has its entries before the toolbar is set
        ' to idle and the fields are cleared.
        objVencimento.AlimentaSistema()
        Call BotaoInicio(ToolBotoes, Frame)
        objVencimento.limpar()
    End Sub

    ''' <summary>
    ''' This is public, so it can be called from outside as well as from the grid double-click. It
    ''' works on the grid's first selected row, not on the clicked cell.
    ''' </summary>
    Public Sub Carregar()
        Try
            ' GetFirstRow with the Selected filter returns the index of the first selected row, or
            ' -1 when nothing is selected. The grid uses full-row select, so a selected row means
            ' the whole row.
            Dim Posicao As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If Posicao > -1 Then

                ' The first two cells are passed through Val before CInt, so a blank or
                ' non-numeric cell becomes 0 instead of throwing. The pair goes in the same
                ' year-then-system order used by VerificaChave and DeletaRegistro.
                objVencimento.Carregar(CInt(Val(DtGrid.Rows(Posicao).Cells(0).Value)), CInt(Val(DtGrid.Rows(Posicao).Cells(1).Value)))

            End If
        Catch ex As Exception
            ' Any failure while loading is swallowed here and reported only with a fixed message;
            ' the exception text is not shown.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' A double-click loads the selected record into the fields, returns the toolbar to idle
        ' and hides the search panel, in that order.
        Call Carregar()
        Call BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' Marking the form as new before clearing makes BtSalvar_Click run the per-instalment
        ' checks and the duplicate-key check for this record.
        Status = "N"
        objVencimento.limpar()

        ' The toolbar and Frame are handed to BotaoNovoAlterar, the same call Alterar uses. The
        ' focus then goes to the year, the first part of the key.
        Call BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' The instalment combo is a drop-down list holding "1" to "12", so its text is either
            ' one of those or empty when nothing is chosen. Or evaluates all three tests, which
            ' does no harm here because they only compare text.
            If TxtExercicio.Text = "" Or CmbSistema.Text = "" Or CmbQtd_Parcela.Text = "" Then
                MsgBox("Exercicio, Sistema ou Qtd. de Parcelas Inválida!")
                Exit Sub
            End If

            ' The due-date checks run only for new records. When editing ("A"), the date fields
            ' are saved as they stand.
            If Status = "N" Then

                ' For a count of n, the fields for instalments 1 to n must be non-empty, and later
                ' fields are not checked. Example: with "3" chosen, TxtVencto1 to TxtVencto3 must
                ' hold text, while TxtVencto4 to TxtVencto12 are not checked here.
                If TxtVencto1.Text = "" And CmbQtd_Parcela.Text = "1" Then
                    MsgBox("Informe o 1º vencimento!", MsgBoxStyle.Critical)
                    TxtVencto1.Focus()
                    Exit Sub
                End If
                ' Each branch repeats the same pattern with one more field. Only some branches
                ' move the focus to the last field of their range; the others just show the
                ' message.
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

            ' The CInt and CDec conversions below follow the current culture and throw on text
            ' they can't read. Any such exception lands in the Catch at the end, which shows the
            ' exception's message.
            With objVencimento

                If Status = "N" Then
                    ' A count above zero from VerificaChave for the year and system pair means the
                    ' key already exists, so a new record with that key is refused. Editing skips
                    ' this check, so an existing record can be written back under its own key.
                    If .VerificaChave(CInt(TxtExercicio.Text), CInt(CmbSistema.SelectedValue)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                ' Gravar receives the year, system and instalment count as integers, and the
                ' twelve due dates and the single-payment date as raw text. The discount, both
                ' processing fees and the minimum amount go in as Decimal; CDec reads
                ' comma-decimal text such as "0,00" according to the current culture.
                .Gravar(CInt(TxtExercicio.Text), CInt(CmbSistema.SelectedValue _
                       ), CInt(CmbQtd_Parcela.Text), TxtVencto1.Text, TxtVencto2.Text, TxtVencto3.Text, TxtVencto4.Text, TxtVencto5.Text, TxtVencto6.Text, TxtVencto7.Text, TxtVencto8.Text, TxtVencto9.Text, TxtVencto10.Text, TxtVencto11.Text, TxtVencto12.Text, TxtVencto_Unica.Text, CDec(TxtDesconto_Unica.Text), CDec(TxtVlr_Expediente.Text), CDec(TxtVlr_Expediente_Finan.Text), CDec(TxtValor_Minimo.Text))

                MsgBox("Vencimentos salvo com sucesso!", MsgBoxStyle.Information)

                ' After the write, the toolbar goes back to idle and the fields are cleared, so
                ' the saved record is no longer shown.
                Call BotaoInicio(ToolBotoes, Frame)
                objVencimento.limpar()
            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)

        End Try

    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' Editing needs a loaded record, judged only by the year and system being non-empty;
        ' nothing else is checked.
        If TxtExercicio.Text = "" Or CmbSistema.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        ' "A" skips both the due-date checks and the duplicate-key check when saving.
        Status = "A"

        Call BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click


        ' The same toolbar button opens and closes the search panel.
        If PainelConsulta.Visible = False Then

            ' Clearing the columns leaves the grid empty until the next search, so results from an
            ' earlier search are not shown when the panel reopens.
            DtGrid.Columns.Clear()

            ' The designer places the panel at (123, 266), just below the form's 265-pixel-high
            ' client area. Moving it to (3, 30) puts it just under the toolbar, over the data
            ' fields.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3

            ' BotaoPesquisa receives the toolbar and the data Frame, like the other Botao calls,
            ' before the panel is made visible.
            Call BotaoPesquisa(ToolBotoes, Frame)

            PainelConsulta.Visible = True

        Else
            Call BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' The mode is cleared along with the fields and the toolbar, leaving no record in edit.
        Status = ""
        objVencimento.limpar()
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' Uses And, so both year and system must be non-empty. The delete targets the record with
        ' the key currently shown in the fields.
        If TxtExercicio.Text <> "" And CmbSistema.Text <> "" Then

            ' Only a Yes answer deletes the record and clears the fields. The toolbar is reset to
            ' idle whatever the answer.
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objVencimento.DeletaRegistro(CInt(TxtExercicio.Text), CInt(CmbSistema.SelectedValue))
                objVencimento.limpar()
            End If

            Call BotaoInicio(ToolBotoes, Frame)

        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If

    End Sub

    Private Sub BtPrimeiro_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        ' First and last need no current key, so they run even when the fields are empty.
        objVencimento.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objVencimento.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        ' Next and previous are relative to the record shown, so they need the year; without it
        ' the click does nothing. The system is read from the combo without a check.
        If TxtExercicio.Text <> "" Then
            objVencimento.moveproximo(CInt(TxtExercicio.Text), CInt(CmbSistema.SelectedValue))

        End If

    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Same guard as moving forward, and the same year-then-system order is passed.
        If TxtExercicio.Text <> "" Then
            objVencimento.moveanterior(CInt(TxtExercicio.Text), CInt(CmbSistema.SelectedValue))

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The search uses the typed text as it stands, limited to four characters by MaxLength. An
        ' empty box is passed on as an empty string.
        objVencimento.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    Private Sub TxtDesconto_Unica_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDesconto_Unica.TextChanged
        ' Reformatting runs on every text change, so text set from code passes through
        ' TextBoxMoeda as well as typing does.
        TextBoxMoeda(TxtDesconto_Unica)
    End Sub

    Private Sub TxtVlr_Expediente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVlr_Expediente.TextChanged
        TextBoxMoeda(TxtVlr_Expediente)
    End Sub

    Private Sub TxtVlr_Expediente_Finan_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVlr_Expediente_Finan.TextChanged
        TextBoxMoeda(TxtVlr_Expediente_Finan)
    End Sub

    Private Sub TxtValor_Minimo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Minimo.TextChanged
        TextBoxMoeda(TxtValor_Minimo)
    End Sub

    Private Sub TxtVencto_Unica_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto_Unica.KeyPress
        ' Asc gives the character code of the key. SoNumeros returns 0 for a key it rejects, and
        ' setting Handled then stops the TextBox from inserting that character.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        ' Slashes are inserted automatically for the dd/mm/yyyy shape of the "99/99/9999" field.
        ' When the box already holds 2 or 5 characters and the key is not backspace (code 8), a
        ' slash is appended before the key's own character goes in. Example: with "15" typed,
        ' pressing 0 gives "15/0", and with "15/03" typed, pressing 2 gives "15/03/2". A key that
        ' SoNumeros rejected adds no slash.
        If (Len(TxtVencto_Unica.Text) = 2 Or Len(TxtVencto_Unica.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto_Unica.Text = TxtVencto_Unica.Text & "/"
            ' The caret is moved past the new slash so the pending character lands after it;
            ' setting Text would otherwise leave the caret at the start.
            TxtVencto_Unica.SelectionStart = Len(TxtVencto_Unica.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto_Unica_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto_Unica.LostFocus
        If TxtVencto_Unica.Text <> "" Then
            ' IsDate judges the text by the current culture. An invalid date is erased and the
            ' focus forced back, so the box can't be left holding a bad date, though it can be
            ' left empty.
            If IsDate(TxtVencto_Unica.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto_Unica.Text = ""
                TxtVencto_Unica.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same filter-and-mask logic as the single-payment date box, repeated for each of the twelve
    ''' instalment boxes.
    ''' </summary>
    Private Sub TxtVencto1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto1.Text) = 2 Or Len(TxtVencto1.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto1.Text = TxtVencto1.Text & "/"
            TxtVencto1.SelectionStart = Len(TxtVencto1.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same check as for the single-payment date. An empty box is accepted here; the save checks
    ''' for new records then look for exactly that emptiness.
    ''' </summary>
    Private Sub TxtVencto1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto1.LostFocus
        If TxtVencto1.Text <> "" Then
            If IsDate(TxtVencto1.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto1.Text = ""
                TxtVencto1.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto1.TextChanged

    End Sub

    Private Sub TxtVencto2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto2.Text) = 2 Or Len(TxtVencto2.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto2.Text = TxtVencto2.Text & "/"
            TxtVencto2.SelectionStart = Len(TxtVencto2.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto2.LostFocus
        If TxtVencto2.Text <> "" Then
            If IsDate(TxtVencto2.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto2.Text = ""
                TxtVencto2.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto2.TextChanged

    End Sub

    Private Sub TxtVencto3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto3.Text) = 2 Or Len(TxtVencto3.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto3.Text = TxtVencto3.Text & "/"
            TxtVencto3.SelectionStart = Len(TxtVencto3.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto3.LostFocus
        If TxtVencto3.Text <> "" Then
            If IsDate(TxtVencto3.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto3.Text = ""
                TxtVencto3.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto3.TextChanged

    End Sub

    Private Sub TxtVencto4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto4.Text) = 2 Or Len(TxtVencto4.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto4.Text = TxtVencto4.Text & "/"
            TxtVencto4.SelectionStart = Len(TxtVencto4.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto4.LostFocus
        If TxtVencto4.Text <> "" Then
            If IsDate(TxtVencto4.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto4.Text = ""
                TxtVencto4.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto4.TextChanged

    End Sub

    Private Sub TxtVencto5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto5.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto5.Text) = 2 Or Len(TxtVencto5.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto5.Text = TxtVencto5.Text & "/"
            TxtVencto5.SelectionStart = Len(TxtVencto5.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto5.LostFocus
        If TxtVencto5.Text <> "" Then
            If IsDate(TxtVencto5.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto5.Text = ""
                TxtVencto5.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto5.TextChanged

    End Sub

    Private Sub TxtVencto6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto6.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto6.Text) = 2 Or Len(TxtVencto6.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto6.Text = TxtVencto6.Text & "/"
            TxtVencto6.SelectionStart = Len(TxtVencto6.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto6.LostFocus
        If TxtVencto6.Text <> "" Then
            If IsDate(TxtVencto6.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto6.Text = ""
                TxtVencto6.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto6.TextChanged

    End Sub

    Private Sub TxtVencto7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto7.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto7.Text) = 2 Or Len(TxtVencto7.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto7.Text = TxtVencto7.Text & "/"
            TxtVencto7.SelectionStart = Len(TxtVencto7.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto7.LostFocus
        If TxtVencto7.Text <> "" Then
            If IsDate(TxtVencto7.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto7.Text = ""
                TxtVencto7.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto7.TextChanged

    End Sub

    Private Sub TxtVencto8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto8.Text) = 2 Or Len(TxtVencto8.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto8.Text = TxtVencto8.Text & "/"
            TxtVencto8.SelectionStart = Len(TxtVencto8.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto8.LostFocus
        If TxtVencto8.Text <> "" Then
            If IsDate(TxtVencto8.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto8.Text = ""
                TxtVencto8.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto8.TextChanged

    End Sub

    Private Sub TxtVencto9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto9.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto9.Text) = 2 Or Len(TxtVencto9.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto9.Text = TxtVencto9.Text & "/"
            TxtVencto9.SelectionStart = Len(TxtVencto9.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto9.LostFocus
        If TxtVencto9.Text <> "" Then
            If IsDate(TxtVencto9.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto9.Text = ""
                TxtVencto9.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto9.TextChanged

    End Sub

    Private Sub TxtVencto10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto10.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto10.Text) = 2 Or Len(TxtVencto10.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto10.Text = TxtVencto10.Text & "/"
            TxtVencto10.SelectionStart = Len(TxtVencto10.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto10.LostFocus
        If TxtVencto10.Text <> "" Then
            If IsDate(TxtVencto10.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto10.Text = ""
                TxtVencto10.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto10.TextChanged

    End Sub

    Private Sub TxtVencto11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto11.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto11.Text) = 2 Or Len(TxtVencto11.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto11.Text = TxtVencto11.Text & "/"
            TxtVencto11.SelectionStart = Len(TxtVencto11.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' The twelfth box uses the same key filter and slash insertion as the others, with its date
    ''' check further down.
    ''' </summary>
    Private Sub TxtVencto12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVencto12.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtVencto12.Text) = 2 Or Len(TxtVencto12.Text) = 5) And Keyascii <> 8 And Keyascii <> 0 Then
            TxtVencto12.Text = TxtVencto12.Text & "/"
            TxtVencto12.SelectionStart = Len(TxtVencto12.Text) + 1
        End If
    End Sub

    Private Sub TxtVencto_Unica_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto_Unica.TextChanged

    End Sub

    ''' <summary>
    ''' Same date check as the other instalment boxes: clear and refocus on text that IsDate
    ''' rejects.
    ''' </summary>
    Private Sub TxtVencto12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto12.LostFocus
        If TxtVencto12.Text <> "" Then
            If IsDate(TxtVencto12.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto12.Text = ""
                TxtVencto12.Focus()
            End If
        End If
    End Sub

    Private Sub TxtVencto11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVencto11.LostFocus
        If TxtVencto11.Text <> "" Then
            If IsDate(TxtVencto11.Text) = False Then
                MsgBox("Data Inválida!")
                TxtVencto11.Text = ""
                TxtVencto11.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The year box only filters keys, and its four-character limit comes from MaxLength. CInt
    ''' converts it when saving, deleting or browsing.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The currency boxes pass keys through SoNumeros here and are reformatted by TextBoxMoeda on
    ''' TextChanged. Together these two handlers shape the text that CDec later reads in
    ''' BtSalvar_Click.
    ''' </summary>
    Private Sub TxtDesconto_Unica_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDesconto_Unica.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVlr_Expediente_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVlr_Expediente.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVlr_Expediente_Finan_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVlr_Expediente_Finan.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Minimo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Minimo.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The search box is filtered the same way as the year box, since its text is the year searched
    ''' for.
    ''' </summary>
    Private Sub TxtParam_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as the Consultar button by raising that
    ''' button's Click event.
    ''' </summary>
    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()

        End Select
    End Sub
End Class
