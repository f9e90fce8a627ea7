' Lets the user filter protest records and load the matches into the grid. Radio buttons pick a
' status code, and text boxes take the certificate number, year, exercise, date range and
' CPF/CNPJ. The search button checks the date order and then passes every value, as text, to
' obj.ALIMENTA_GRID. The key handlers accept only the keys that SoNumeros lets through, type
' slashes into the date fields, and hand each date to CadSis.ValidaData when its field loses
' focus.
Imports DevExpress.XtraEditors
Public Class FrmProtestoConsulta
    ''' <summary>
    ''' Created once with the form and reused for every search.
    ''' </summary>
    Private obj As New dbProtestoConsulta

    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click
        ' The checks run in sequence, so the last checked button wins. If no button is checked, an
        ' empty code is sent. "Pagos" maps to "1", not to a letter.
        Dim cAux As String = ""

        If RaTodos.Checked = True Then
            cAux = "T"
        End If
        If RaEnviados.Checked Then
            cAux = "E"
        End If
        If RaProtocolados.Checked Then
            cAux = "P"
        End If
        If RaPagos.Checked Then
            cAux = "1"
        End If

        '------------------Tratamento para data Início e Fim
        If Not IsDate(TxtDataFin.Text) = False And Not IsDate(TxtDataIni.Text) = False Then
            If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
                MsgBox("Erro - Data Final menor que data Inicial!")
                Exit Sub
            End If
        End If
        '-----------------------------------

        Cursor = Cursors.WaitCursor

        Call obj.ALIMENTA_GRID(ProtestoGridControl, notasGridView, TxtNumeroCertidao.Text, TxtAnoCertidao.Text, cAux, TxtExercicio.Text, TxtDataIni.Text, TxtDataFin.Text, TxtCpfCnpj.Text)

        Cursor = Cursors.Default

    End Sub

    Private Sub TxtAnoCertidao_TextChanged(sender As Object, e As EventArgs) Handles TxtAnoCertidao.TextChanged

    End Sub

    Private Sub TxtAnoCertidao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoCertidao.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A return of 0 marks the key as rejected, and setting Handled discards it.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtNumeroCertidao_TextChanged(sender As Object, e As EventArgs) Handles TxtNumeroCertidao.TextChanged

    End Sub
    Private Sub TxtNumeroCertidao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNumeroCertidao.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' coloca a barra nas datas
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text + "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' coloca a barra nas datas
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text + "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub
    ''' <summary>
    ''' Runs on every focus loss, including when the field is still empty.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtDataIni.LostFocus
        CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtDataFin.LostFocus
        Call CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub
End Class
