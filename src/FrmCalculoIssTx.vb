''' <summary>
''' Lets the user pick an exercise year (TxtExercicio), an optional registration number
''' (TxtCadastro, kept in step with CmbContribuinte) and a module whose code is the first character
''' of CmbModulo's text. It then shows, calculates, deletes or turns into financial entries the rows
''' in DtGrid. Every database operation goes through the one ObjCalculoIssTx instance, and most
''' actions end with AlimentaGrid on the same filters, so the grid matches what was just written. An
''' empty registration usually stands for the whole year and module. GrupoVencimento is a second
''' path: while it is open Panel1 is disabled, TxtQtdParcela enables up to twelve due-date boxes,
''' and Button2 generates entries.
''' </summary>
Public Class FrmCalculoIssTx
    ''' <summary>
    ''' Single data-access object shared by every handler and created with the form. Any state it
    ''' keeps between calls lives for the form's lifetime, which matters because DeletaFinan is
    ''' called with no arguments.
    ''' </summary>
    Protected ObjCalculoIssTx As New dbCalculoIssTx

    ''' <summary>
    ''' Runs AlimentaCadastroIss and then Limpar on the shared object once, before any other handler
    ''' can be triggered. Keep that order if startup work is added that depends on either call.
    ''' </summary>
    Private Sub FrmCalculoIssTx_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ObjCalculoIssTx.AlimentaCadastroIss()
        ObjCalculoIssTx.Limpar()
    End Sub

    ''' <summary>
    ''' Restricts TxtCadastro to what ValidaTextBox.SoNumeros lets through. A return of 0 marks the
    ''' key as rejected, and setting Handled stops it from reaching the box.
    ''' </summary>
    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On leaving the registration box, selects the matching contributor and then reloads the grid
    ''' for the current year, registration and module.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" Then
            ' Val reads the leading digits and CLng turns them into a Long used as the key. For
            ' example, "00123" asks for the item whose value is 123.
            CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))
        Else
            ' -1 is set so that no contributor stays selected when the registration box is empty.
            CmbContribuinte.SelectedValue = -1
        End If
        ' The reload runs even for an empty box, so AlimentaGrid then receives an empty
        ' registration along with the year and the one-character module code.
        ObjCalculoIssTx.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtCadastro.Text, Mid(CmbModulo.Text, 1, 1))

    End Sub

    ''' <summary>
    ''' Clears the contributor selection as soon as the registration text is erased, without waiting
    ''' for focus to leave the box.
    ''' </summary>
    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected contributor's value into TxtCadastro. The Catch discards any exception
    ''' from the assignment and leaves the box as it was.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same digit-only filter as TxtCadastro, applied to the year box.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Nothing is reloaded when the year box is empty.
    ''' </summary>
    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            ' Deselecting the contributor can fire CmbContribuinte_SelectedIndexChanged and change
            ' TxtCadastro before AlimentaGrid reads it on the next line.
            CmbContribuinte.SelectedValue = -1
            ObjCalculoIssTx.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtCadastro.Text, Mid(CmbModulo.Text, 1, 1))
        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    ''' <summary>
    ''' Calculates for the selected filters. It looks up the rate, asks before using a zero rate or
    ''' overwriting an existing calculation, removes old base rows, recalculates and reloads the
    ''' grid. Nothing after the notice below happens when the year is empty.
    ''' </summary>
    Private Sub BtCalcular_Click(sender As Object, e As EventArgs) Handles BtCalcular.Click
        Dim Aliquota As Decimal = 0
        Dim Modulo As Integer = 0
        ' For firm codes 62 and 15 the user is first shown the UFM value from CadSis. The notice
        ' appears even when the year is empty.
        If CadSis.WkCodFirma = 62 Or CadSis.WkCodFirma = 15 Then
            MsgBox("Valores do Cálculo com base na UFM no valor de: " & CadSis.WKUfm)
        End If
        If TxtExercicio.Text <> "" Then
            ' The first character of the module text is converted implicitly to Integer here, so
            ' it must be a digit; text starting "2" gives 2. Other handlers pass the same
            ' character as a String instead.
            Modulo = Mid(CmbModulo.Text, 1, 1)
            ' The result serves as the rate handed to Calcular. 0 is read as no record existing
            ' for that year and module.
            Aliquota = ObjCalculoIssTx.BuscaExpediente(TxtExercicio.Text, Modulo)
            If Aliquota = 0 Then
                ' YesNo is 4 and DefaultButton2 is 256, so Xor combines them the same as Or and
                ' makes No the default answer. MsgBox's No result is 7, as is DialogResult.No, so
                ' the comparison holds across the two enums.
                If MsgBox("Expediente não cadastrado, Continuar?", MsgBoxStyle.YesNo Xor MsgBoxStyle.DefaultButton2) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            ' A positive count means a calculation already exists for these filters. Declining
            ' leaves it untouched.
            If ObjCalculoIssTx.VerificaCalculoIssTx(TxtExercicio.Text, TxtCadastro.Text, Modulo) > 0 Then
                If MsgBox("Consta Cálculo para o Exercício Informado, Deseja Recalcular?", MsgBoxStyle.YesNo Xor MsgBoxStyle.DefaultButton2) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            ' The work below runs on the UI thread, so Refresh is needed to paint the loading
            ' picture before the form stops responding, and again to erase it afterwards.
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            ' Old base rows are deleted only when the grid currently shows rows, so this depends
            ' on the grid having been loaded for the same filters. Deletion comes before Calcular,
            ' so nothing Calcular writes is removed.
            If Me.DtGrid.RowCount > 0 Then
                ObjCalculoIssTx.DeletaBaseIss(TxtExercicio.Text, TxtCadastro.Text, Modulo)
            End If

            ' Aliquota can be 0 here if the user chose to continue after the rate lookup returned
            ' nothing.
            ObjCalculoIssTx.Calcular(TxtExercicio.Text, TxtCadastro.Text, Modulo, Aliquota)
            ObjCalculoIssTx.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtCadastro.Text, Modulo)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()

        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid when the module changes, but only once a year is entered. Any exception,
    ''' including one from the reload, is discarded without a message.
    ''' </summary>
    Private Sub CmbModulo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbModulo.SelectedIndexChanged
        Try
            If TxtExercicio.Text <> "" Then
                ObjCalculoIssTx.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtCadastro.Text, Mid(CmbModulo.Text, 1, 1))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Generates financial entries from the calculated rows after up to three confirmations: a
    ''' general warning, a password when entries already exist, and a final yes/no.
    ''' </summary>
    Private Sub BtFinanceiro_Click(sender As Object, e As EventArgs) Handles BtFinanceiro.Click
        Dim Resposta As Integer = 0
        Dim ResultStr As String = ""
        Dim Senha As String = ""
        Dim SenhaAux As String = ""
        ' The first warning defaults to No and says that debts already generated for the year may
        ' be replaced.
        If MsgBox("Esta operação poderá substituir as divida geradas para o exercicio acima, deseja continuar?", MsgBoxStyle.YesNo Xor MsgBoxStyle.DefaultButton2) = DialogResult.No Then
            Exit Sub
        End If

        ' The row count is read from the grid as last loaded, so generation requires AlimentaGrid
        ' to have shown at least one row for the current filters.
        If Me.DtGrid.Rows.Count > 0 Then
            ' The argument order here is module, year, registration, which differs from
            ' AlimentaGrid and DeletaBaseIss.
            Resposta = ObjCalculoIssTx.ContaGeracaoFinanceiro(Mid(CmbModulo.Text, 1, 1), TxtExercicio.Text, TxtCadastro.Text)
            If Resposta > 0 Then
                If MsgBox("Consta dados no financeiro, Deseja Continuar?", MsgBoxStyle.YesNo) = DialogResult.No Then
                    Exit Sub
                Else
                    ' Cancelling the InputBox returns an empty string, which never equals the
                    ' expected digits, so it cancels the operation.
                    Senha = InputBox("Digite a senha para liberação: ")
                    ' The expected value is the day of the month multiplied by the SenhaLiberacao
                    ' setting, converted to text. On day 15 with a setting of 7 it is "105". The
                    ' comparison is exact, so surrounding spaces fail.
                    SenhaAux = CStr(CInt(Now.Day) * My.Settings.SenhaLiberacao)
                    If Senha <> SenhaAux Then
                        MsgBox("Operação Cancelada, senha Inválida!")
                        Exit Sub
                    End If
                End If
            End If
            If MsgBox("Confirma Geração do Financeiro?", MsgBoxStyle.YesNo) = DialogResult.Yes Then
                PictureCarregando.Visible = True
                PictureCarregando.Refresh()
                ' DeletaFinan is skipped when no registration is entered. It takes no filters, so
                ' what it removes is decided inside dbCalculoIssTx.
                If TxtCadastro.Text <> "" Then
                    ObjCalculoIssTx.DeletaFinan()
                End If
                ' An empty result means success. Any other text is shown to the user as it stands.
                ResultStr = ObjCalculoIssTx.GerarFinanceiro(TxtExercicio.Text, Mid(CmbModulo.Text, 1, 1), TxtCadastro.Text)
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
                If ResultStr = "" Then
                    MsgBox("Geração do Financeiro com Sucesso!")
                Else
                    MsgBox(ResultStr)
                End If
            End If
        Else
            MsgBox("Nenhum Cálculo Encontrado para Geração do Financeiro!")
        End If
    End Sub


    ''' <summary>
    ''' Deletes the calculation for the selected filters. For a single registration it also removes
    ''' the financial entries when VerificaPagamento returns 0.
    ''' </summary>
    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click
        Dim Resposta As Integer = 0
        If TxtExercicio.Text <> "" Then
            ' Only the year held in CadSis.WkExercicio may be deleted. The box text is compared
            ' with it directly, so extra characters in the box make the check fail.
            If TxtExercicio.Text <> CadSis.WkExercicio Then
                MsgBox("Exercício Inválido para Exclusão!")
                Exit Sub
            End If
            ' An empty registration means every row of the year and module, so it needs an
            ' explicit confirmation. A single registration is deleted without one.
            If TxtCadastro.Text = "" Then
                If MsgBox("Confirma Exclusão de todos os cálculos efetuado abaixo?", MsgBoxStyle.YesNo Xor MsgBoxStyle.DefaultButton2) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            ObjCalculoIssTx.DeletaBaseIss(TxtExercicio.Text, TxtCadastro.Text, Mid(CmbModulo.Text, 1, 1))
            If TxtCadastro.Text <> "" Then
                ' The argument order is module, registration, year. Any result other than 0 keeps
                ' the financial entries, although the base rows above are already deleted by then.
                Resposta = ObjCalculoIssTx.VerificaPagamento(Mid(CmbModulo.Text, 1, 1), TxtCadastro.Text, TxtExercicio.Text)
                If Resposta = 0 Then
                    ObjCalculoIssTx.DeletaFinan()
                End If
            End If
            ' The grid is reloaded and success reported regardless of how many rows were actually
            ' removed.
            ObjCalculoIssTx.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtCadastro.Text, Mid(CmbModulo.Text, 1, 1))
            MsgBox("Exclusão efetuada com sucesso!")
        End If
    End Sub

    ''' <summary>
    ''' Opens the due-date panel, which requires both a year and a registration. Disabling Panel1
    ''' keeps the main controls inert while the panel is open.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtExercicio.Text <> "" And TxtCadastro.Text <> "" Then
            GrupoVencimento.Visible = True
            Panel1.Enabled = False
            TxtVencimento1.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Applies the same digit-only filter as the other boxes, then adds a typing mask for a
    ''' slash-separated date.
    ''' </summary>
    Private Sub TxtVencimento1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        ' When the text already holds 2 or 5 characters and an accepted key other than Backspace
        ' (8) arrives, a slash is appended before the key lands. Typing 1, 5, 0, 3 gives "1",
        ' "15", "15/0", "15/03"; the next digit gives "15/03/" plus that digit.
        If (Len(TxtVencimento1.Text) = 2 Or Len(TxtVencimento1.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento1.Text = TxtVencimento1.Text & "/"
            ' The TextBox clamps a SelectionStart past the end to the end, so the typed character
            ' always follows the new slash. The same holds in the other boxes whatever offset they
            ' add.
            TxtVencimento1.SelectionStart = Len(TxtVencimento1.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Checks a typed due date on leaving the box: it must parse as a date and its year must equal
    ''' CadSis.WkExercicio. Otherwise the user is told, the box is cleared and focus returns to it.
    ''' An empty box is accepted.
    ''' </summary>
    Private Sub TxtVencimento1_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento1.LostFocus
        If TxtVencimento1.Text <> "" Then
            If Not IsDate(TxtVencimento1.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento1.Text = ""
                TxtVencimento1.Focus()
            Else
                ' Year converts the text using the current culture, so day and month order follows
                ' the machine's regional settings.
                If Year(TxtVencimento1.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento1.Text = ""
                    TxtVencimento1.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps the first N due-date boxes usable, where N is TxtQtdParcela's value. Boxes 2 through N
    ''' are enabled and keep their text; boxes above N are disabled and cleared. With 4, boxes 2 to
    ''' 4 open and 5 to 12 are emptied. Box 1 is never changed here.
    ''' </summary>
    Private Sub TxtQtdParcela_ValueChanged(sender As Object, e As EventArgs) Handles TxtQtdParcela.ValueChanged
        If TxtQtdParcela.Value > 1 Then
            If TxtQtdParcela.Value >= 2 Then
                TxtVencimento2.Enabled = True
            Else
                TxtVencimento2.Enabled = False
                TxtVencimento2.Text = ""
            End If
            If TxtQtdParcela.Value >= 3 Then
                TxtVencimento3.Enabled = True
            Else
                TxtVencimento3.Enabled = False
                TxtVencimento3.Text = ""
            End If
            If TxtQtdParcela.Value >= 4 Then
                TxtVencimento4.Enabled = True
            Else
                TxtVencimento4.Enabled = False
                TxtVencimento4.Text = ""
            End If
            If TxtQtdParcela.Value >= 5 Then
                TxtVencimento5.Enabled = True
            Else
                TxtVencimento5.Enabled = False
                TxtVencimento5.Text = ""
            End If
            If TxtQtdParcela.Value >= 6 Then
                TxtVencimento6.Enabled = True
            Else
                TxtVencimento6.Enabled = False
                TxtVencimento6.Text = ""
            End If
            If TxtQtdParcela.Value >= 7 Then
                TxtVencimento7.Enabled = True
            Else
                TxtVencimento7.Enabled = False
                TxtVencimento7.Text = ""
            End If
            If TxtQtdParcela.Value >= 8 Then
                TxtVencimento8.Enabled = True
            Else
                TxtVencimento8.Enabled = False
                TxtVencimento8.Text = ""
            End If
            If TxtQtdParcela.Value >= 9 Then
                TxtVencimento9.Enabled = True
            Else
                TxtVencimento9.Enabled = False
                TxtVencimento9.Text = ""
            End If
            If TxtQtdParcela.Value >= 10 Then
                TxtVencimento10.Enabled = True
            Else
                TxtVencimento10.Enabled = False
                TxtVencimento10.Text = ""
            End If
            If TxtQtdParcela.Value >= 11 Then
                TxtVencimento11.Enabled = True
            Else
                TxtVencimento11.Enabled = False
                TxtVencimento11.Text = ""
            End If
            If TxtQtdParcela.Value >= 12 Then
                TxtVencimento12.Enabled = True
            Else
                TxtVencimento12.Enabled = False
                TxtVencimento12.Text = ""
            End If
        Else
            ' A value of 1 or less leaves only the first box, so all eleven others are cleared and
            ' disabled.
            TxtVencimento2.Text = ""
            TxtVencimento2.Enabled = False
            TxtVencimento3.Text = ""
            TxtVencimento3.Enabled = False
            TxtVencimento4.Text = ""
            TxtVencimento4.Enabled = False
            TxtVencimento5.Text = ""
            TxtVencimento5.Enabled = False
            TxtVencimento6.Text = ""
            TxtVencimento6.Enabled = False
            TxtVencimento7.Text = ""
            TxtVencimento7.Enabled = False
            TxtVencimento8.Text = ""
            TxtVencimento8.Enabled = False
            TxtVencimento9.Text = ""
            TxtVencimento9.Enabled = False
            TxtVencimento10.Text = ""
            TxtVencimento10.Enabled = False
            TxtVencimento11.Text = ""
            TxtVencimento11.Enabled = False
            TxtVencimento12.Text = ""
            TxtVencimento12.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same filter, mask and clamped caret as TxtVencimento1. The handlers for boxes 2 through 12
    ''' repeat this code, so a change to the date format has to be made in all twelve.
    ''' </summary>
    Private Sub TxtVencimento2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento2.Text) = 2 Or Len(TxtVencimento2.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento2.Text = TxtVencimento2.Text & "/"
            TxtVencimento2.SelectionStart = Len(TxtVencimento2.Text) + 2
        End If
    End Sub

    ''' <summary>
    ''' Same date and year check as TxtVencimento1_LostFocus, repeated for each box up to 12.
    ''' </summary>
    Private Sub TxtVencimento2_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento2.LostFocus
        If TxtVencimento2.Text <> "" Then
            If Not IsDate(TxtVencimento2.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento2.Text = ""
                TxtVencimento2.Focus()
            Else
                If Year(TxtVencimento2.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento2.Text = ""
                    TxtVencimento2.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento3.Text) = 2 Or Len(TxtVencimento3.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento3.Text = TxtVencimento3.Text & "/"
            TxtVencimento3.SelectionStart = Len(TxtVencimento3.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento3_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtVencimento3.KeyUp

    End Sub

    Private Sub TxtVencimento3_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento3.LostFocus
        If TxtVencimento3.Text <> "" Then
            If Not IsDate(TxtVencimento3.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento3.Text = ""
                TxtVencimento3.Focus()
            Else
                If Year(TxtVencimento3.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento3.Text = ""
                    TxtVencimento3.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento4.Text) = 2 Or Len(TxtVencimento4.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento4.Text = TxtVencimento4.Text & "/"
            TxtVencimento4.SelectionStart = Len(TxtVencimento4.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento4_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento4.LostFocus
        If TxtVencimento4.Text <> "" Then
            If Not IsDate(TxtVencimento4.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento4.Text = ""
                TxtVencimento4.Focus()
            Else
                If Year(TxtVencimento4.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento4.Text = ""
                    TxtVencimento4.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento5.Text) = 2 Or Len(TxtVencimento5.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento5.Text = TxtVencimento5.Text & "/"
            TxtVencimento5.SelectionStart = Len(TxtVencimento5.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento5_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento5.LostFocus
        If TxtVencimento5.Text <> "" Then
            If Not IsDate(TxtVencimento5.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento5.Text = ""
                TxtVencimento5.Focus()
            Else
                If Year(TxtVencimento5.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento5.Text = ""
                    TxtVencimento5.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento6.Text) = 2 Or Len(TxtVencimento6.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento6.Text = TxtVencimento6.Text & "/"
            TxtVencimento6.SelectionStart = Len(TxtVencimento6.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento6_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento6.LostFocus
        If TxtVencimento6.Text <> "" Then
            If Not IsDate(TxtVencimento6.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento6.Text = ""
                TxtVencimento6.Focus()
            Else
                If Year(TxtVencimento6.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento6.Text = ""
                    TxtVencimento6.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento7.Text) = 2 Or Len(TxtVencimento7.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento7.Text = TxtVencimento7.Text & "/"
            TxtVencimento7.SelectionStart = Len(TxtVencimento7.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento7_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento7.LostFocus
        If TxtVencimento7.Text <> "" Then
            If Not IsDate(TxtVencimento7.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento7.Text = ""
                TxtVencimento7.Focus()
            Else
                If Year(TxtVencimento7.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento7.Text = ""
                    TxtVencimento7.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento8.Text) = 2 Or Len(TxtVencimento8.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento8.Text = TxtVencimento8.Text & "/"
            TxtVencimento8.SelectionStart = Len(TxtVencimento8.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento8_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento8.LostFocus
        If TxtVencimento8.Text <> "" Then
            If Not IsDate(TxtVencimento8.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento8.Text = ""
                TxtVencimento8.Focus()
            Else
                If Year(TxtVencimento8.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento8.Text = ""
                    TxtVencimento8.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento9.Text) = 2 Or Len(TxtVencimento9.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento9.Text = TxtVencimento9.Text & "/"
            TxtVencimento9.SelectionStart = Len(TxtVencimento9.Text) + 8
        End If
    End Sub

    Private Sub TxtVencimento9_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento9.LostFocus
        If TxtVencimento9.Text <> "" Then
            If Not IsDate(TxtVencimento9.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento9.Text = ""
                TxtVencimento9.Focus()
            Else
                If Year(TxtVencimento9.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento9.Text = ""
                    TxtVencimento9.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento10.Text) = 2 Or Len(TxtVencimento10.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento10.Text = TxtVencimento10.Text & "/"
            TxtVencimento10.SelectionStart = Len(TxtVencimento10.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento10_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento10.LostFocus
        If TxtVencimento10.Text <> "" Then
            If Not IsDate(TxtVencimento10.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento10.Text = ""
                TxtVencimento10.Focus()
            Else
                If Year(TxtVencimento10.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento10.Text = ""
                    TxtVencimento10.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento11.Text) = 2 Or Len(TxtVencimento11.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento11.Text = TxtVencimento11.Text & "/"
            TxtVencimento11.SelectionStart = Len(TxtVencimento11.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento11_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento11.LostFocus
        If TxtVencimento11.Text <> "" Then
            If Not IsDate(TxtVencimento11.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento11.Text = ""
                TxtVencimento11.Focus()
            Else
                If Year(TxtVencimento11.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento11.Text = ""
                    TxtVencimento11.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVencimento12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
        If (Len(TxtVencimento12.Text) = 2 Or Len(TxtVencimento12.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtVencimento12.Text = TxtVencimento12.Text & "/"
            TxtVencimento12.SelectionStart = Len(TxtVencimento12.Text) + 2
        End If
    End Sub

    Private Sub TxtVencimento12_LostFocus(sender As Object, e As EventArgs) Handles TxtVencimento12.LostFocus
        If TxtVencimento12.Text <> "" Then
            If Not IsDate(TxtVencimento12.Text) Then
                MsgBox("Data Inválida!")
                TxtVencimento12.Text = ""
                TxtVencimento12.Focus()
            Else
                If Year(TxtVencimento12.Text) <> CadSis.WkExercicio Then
                    MsgBox("Ano Inválido!")
                    TxtVencimento12.Text = ""
                    TxtVencimento12.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TxtVencimento1_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento1.TextChanged

    End Sub

    ''' <summary>
    ''' Closes the due-date panel without generating anything and re-enables the main controls.
    ''' Dates already typed stay in their boxes.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Panel1.Enabled = True
        GrupoVencimento.Visible = False
        TxtCadastro.Focus()
    End Sub

    ''' <summary>
    ''' Generates financial entries through GerarFinanceiroOpcional from inside the due-date panel.
    ''' It applies the same row, existing-entry and password checks as BtFinanceiro, but skips its
    ''' opening warning.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Resposta As Integer = 0
        Dim ResultStr As String = ""
        Dim Senha As String = ""
        Dim SenhaAux As String = ""

        ' As in BtFinanceiro, the check uses the grid as last loaded, not a fresh query.
        If Me.DtGrid.Rows.Count > 0 Then
            Resposta = ObjCalculoIssTx.ContaGeracaoFinanceiro(Mid(CmbModulo.Text, 1, 1), TxtExercicio.Text, TxtCadastro.Text)
            If Resposta > 0 Then
                If MsgBox("Consta dados no financeiro, Deseja Continuar?", MsgBoxStyle.YesNo) = DialogResult.No Then
                    Exit Sub
                Else
                    Senha = InputBox("Digite a senha para liberação: ")
                    SenhaAux = CStr(CInt(Now.Day) * My.Settings.SenhaLiberacao)
                    If Senha <> SenhaAux Then
                        MsgBox("Operação Cancelada, senha Inválida!")
                        Exit Sub
                    End If
                End If
            End If
            If MsgBox("Confirma Geração do Financeiro?", MsgBoxStyle.YesNo) = DialogResult.Yes Then
                PictureCarregando.Visible = True
                PictureCarregando.Refresh()
                ' Unlike BtFinanceiro, DeletaFinan runs here without a registration check. Button1
                ' opens this panel only when a registration is entered.
                ObjCalculoIssTx.DeletaFinan()
                ResultStr = ObjCalculoIssTx.GerarFinanceiroOpcional(TxtExercicio.Text, Mid(CmbModulo.Text, 1, 1), TxtCadastro.Text)
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
                ' Only a successful run closes the panel and re-enables Panel1. On an error
                ' message the panel stays open, so the dates can be changed and the run repeated.
                If ResultStr = "" Then
                    MsgBox("Geração do Financeiro com Sucesso!")
                    Panel1.Enabled = True
                    GrupoVencimento.Visible = False
                    TxtCadastro.Focus()
                Else
                    MsgBox(ResultStr)
                End If
            End If
        Else
            MsgBox("Nenhum Cálculo Encontrado para Geração do Financeiro!")
        End If
    End Sub

    Private Sub TxtVencimento2_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento2.TextChanged

    End Sub

    Private Sub TxtVencimento3_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento3.TextChanged

    End Sub

    Private Sub TxtVencimento4_StyleChanged(sender As Object, e As EventArgs) Handles TxtVencimento4.StyleChanged

    End Sub

    Private Sub TxtVencimento4_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento4.TextChanged

    End Sub

    Private Sub TxtVencimento5_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento5.TextChanged

    End Sub

    Private Sub TxtVencimento6_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento6.TextChanged

    End Sub

    Private Sub TxtVencimento7_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento7.TextChanged

    End Sub

    Private Sub TxtVencimento8_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento8.TextChanged

    End Sub

    Private Sub TxtVencimento9_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento9.TextChanged

    End Sub

    Private Sub TxtVencimento10_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento10.TextChanged

    End Sub

    Private Sub TxtVencimento11_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento11.TextChanged

    End Sub

    Private Sub TxtVencimento12_TextChanged(sender As Object, e As EventArgs) Handles TxtVencimento12.TextChanged

    End Sub

    ''' <summary>
    ''' Makes the same copy into TxtCadastro as the selection handler, also whenever the combo's
    ''' text changes. Exceptions from the assignment are discarded.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
