''' <summary>
''' Collects filters from the number, year, TxtExercicio and date-range fields and a radio-button
''' situation code, then passes them to a dbProtestoConsulta instance together with the grid control
''' and view. The KeyPress handlers drop characters that ValidaTextBox.SoNumeros rejects. The two
''' date boxes also insert slashes while the user types, and CadSis.ValidaData checks them on
''' LostFocus. The search itself only rejects a range whose end precedes its start.
''' </summary>
Public Class FrmProtestoConsulta

    ''' <summary>
    ''' One instance lives as long as the form and is reused by every search.
    ''' </summary>
    Dim obj As New dbProtestoConsulta

    Private Sub buscarButton_Click(sender As System.Object, e As System.EventArgs) Handles buscarButton.Click

        ' Each checked radio button overwrites this code, and if none is checked it is passed on
        ' as "".
        Dim situacao As String = ""


        If RaTodos.Checked Then
            situacao = "T"
        End If

        If RaEnviados.Checked Then
            situacao = "E"
        End If

        If RaProtocolados.Checked Then
            situacao = "P"
        End If

        If RaPagos.Checked Then
            situacao = "1"
        End If

        ' The order check runs only when both fields parse as dates, so blank or invalid text is
        ' passed on unchanged.
        If IsDate(TxtDataFin.Text) And IsDate(TxtDataIni.Text) Then
            If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
                MsgBox("Erro - Data Final menor que data Inicial!")
                Exit Sub
            End If
        End If

        Cursor = Cursors.WaitCursor
        obj.ALIMENTA_GRID(ProtestoGridControl, notasGridView, TxtNumeroCertidao.Text, TxtAnoCertidao.Text, situacao, TxtExercicio.Text, TxtDataIni.Text, TxtDataFin.Text)
        Cursor = Cursors.Default

    End Sub

    Private Sub TxtAnoCertidao_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtAnoCertidao.TextChanged

    End Sub

    Private Sub TxtAnoCertidao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoCertidao.KeyPress

        Dim num As Int16 = Asc(e.KeyChar)

        ' A return of 0 marks the character as rejected, and setting Handled keeps it out of the
        ' box.
        num = ValidaTextBox.SoNumeros(num)
        If num = 0 Then
            e.Handled = True ' nao deixa escrever o caracter
        End If

    End Sub

    Private Sub TxtNumeroCertidao_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtNumeroCertidao.TextChanged


    End Sub

    Private Sub TxtNumeroCertidao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNumeroCertidao.KeyPress

        Dim num As Int16 = Asc(e.KeyChar)

        num = ValidaTextBox.SoNumeros(num)
        If num = 0 Then
            e.Handled = True ' nao deixa escrever o caracter
        End If


    End Sub

    Private Sub TxtExercicio_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress

        Dim num As Int16 = Asc(e.KeyChar)

        num = ValidaTextBox.SoNumeros(num)
        If num = 0 Then
            e.Handled = True ' nao deixa escrever o caracter
        End If

    End Sub

    Private Sub TxtDataIni_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress

        Dim num As Int16 = Asc(e.KeyChar)

        num = ValidaTextBox.SoNumeros(num)
        If num = 0 Then
            e.Handled = True ' nao deixa escrever o caracter
        End If

        'Formatação do campo
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And num <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' Assigning Text moves the caret, so it is put back at the end and the pending digit
            ' lands after the slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If

    End Sub

    Private Sub TxtDataFin_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress

        Dim num As Int16 = Asc(e.KeyChar)

        num = ValidaTextBox.SoNumeros(num)
        If num = 0 Then
            e.Handled = True ' nao deixa escrever o caracter
        End If

        'Formatação do campo
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And num <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If

    End Sub

    Private Sub TxtDataIni_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtDataIni.LostFocus
        ' Runs when the field is left, so the box and its complete text are passed together.
        CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtDataFin.LostFocus
        CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub
End Class
