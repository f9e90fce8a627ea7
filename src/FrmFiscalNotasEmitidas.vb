''' <summary>
''' Collects a date range and an optional provider CPF/CNPJ, then sends them to obj.ALIMENTA_GRID on
''' search, together with the grid and both total labels, which that call fills. A provider can be
''' typed and checked on leaving the box through obj.BuscaCadastroFiscal, or picked in
''' FrmFiscalConsultaPrestador, which opens on Enter in an empty box or from the button beside the
''' name box. The date boxes take digits, add slashes as they are typed and are checked on leaving.
''' The narrow pickers beside them copy a chosen date into the boxes.
''' </summary>
Public Class FrmFiscalNotasEmitidas
    ''' <summary>
    ''' The one data-access instance used by both the search and the provider lookup.
    ''' </summary>
    Private obj As New dbFiscalNotasEmitidas()

    ''' <summary>
    ''' Matches a Portuguese month name in any letter case, so "Março" gives 3. A name outside the
    ''' list leaves the Select with no Return, so the result is 0. A Nothing argument throws on
    ''' ToLower.
    ''' </summary>
    Function MonthName(ByVal name As String) As Integer
        Select Case name.ToLower()
            Case "janeiro"
                Return 1
            Case "fevereiro"
                Return 2
            Case "março"
                Return 3
            Case "abril"
                Return 4
            Case "maio"
                Return 5
            Case "junho"
                Return 6
            Case "julho"
                Return 7
            Case "agosto"
                Return 8
            Case "setembro"
                Return 9
            Case "outubro"
                Return 10
            Case "novembro"
                Return 11
            Case "dezembro"
                Return 12
        End Select
    End Function

    ''' <summary>
    ''' On an edit in the first visible column, focus moves off the row and back again. Row 0 goes
    ''' down first because there is no row above it, and every other row goes up first.
    ''' </summary>
    Private Sub notasGridView_CellValueChanging(ByVal sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
        If e.Column.VisibleIndex = 0 Then
            If e.RowHandle = 0 Then
                SendKeys.Send("{DOWN}")
                SendKeys.Send("{UP}")
            Else
                SendKeys.Send("{UP}")
                SendKeys.Send("{DOWN}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A key that SoNumeros maps to 0 is swallowed. ToDate still receives the resulting code, even
    ''' when it is 0.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ValidaTextBox.ToDate(sender, KeyAscii)

    End Sub

    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click

        ' Both dates are required, and with either one empty no query runs. The range order is not
        ' checked here.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            TxtDataIni.Focus()
        Else
            Me.Cursor = Cursors.WaitCursor

            ' Dates go through as typed text, in the dd/mm/yyyy shape the key handlers build. An
            ' empty CPF/CNPJ is passed through as it is.
            obj.ALIMENTA_GRID(notasGridControl, notasGridView, TxtDataIni.Text, TxtDataFin.Text, totalEmitidasLabel, totalRecolherLabel, TxtCpfCnpjPrestador.Text)

            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing the CPF/CNPJ also clears the name, so a stale name never stays beside an empty box.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.TextChanged
        If TxtCpfCnpjPrestador.Text = "" Then
            TxtRazaoSocial.Text = ""
        End If
    End Sub

    Private Sub TxtCpfCnpjPrestador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpjPrestador.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The dialog's DialogResult is ignored. A Nothing or empty ret_cpfcnpj counts as no choice,
    ''' and focus goes back to the box.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCpfCnpjPrestador.KeyDown
        If e.KeyCode = (Keys.Enter) Then
            If TxtCpfCnpjPrestador.Text = "" Then
                Dim frmConsulta As New FrmFiscalConsultaPrestador
                Dim result As DialogResult
                result = frmConsulta.ShowDialog()

                Dim CPFCNPJ As String = frmConsulta.ret_cpfcnpj
                If CPFCNPJ = Nothing Or CPFCNPJ = "" Then
                    TxtCpfCnpjPrestador.Focus()
                Else
                    TxtCpfCnpjPrestador.Text = CPFCNPJ
                    TxtRazaoSocial.Text = frmConsulta.ret_razaosocial
                End If
                frmConsulta.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' BuscaCadastroFiscal returns "0" when the number is not found and the name otherwise. Leaving
    ''' the box after a dialog pick looks the name up again and replaces it. Emptying the box here
    ''' also clears the name through TextChanged.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtCpfCnpjPrestador.LostFocus
        If TxtCpfCnpjPrestador.Text <> "" Then
            Dim result As String = obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text)
            If result <> "0" Then
                TxtRazaoSocial.Text = result
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpjPrestador.Text = ""
                TxtCpfCnpjPrestador.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the same lookup as Enter, but whether or not the box already holds a number.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim frmConsulta As New FrmFiscalConsultaPrestador
        Dim result As DialogResult
        result = frmConsulta.ShowDialog()

        Dim CPFCNPJ As String = frmConsulta.ret_cpfcnpj
        If CPFCNPJ = Nothing Or CPFCNPJ = "" Then
            TxtCpfCnpjPrestador.Focus()
        Else
            TxtCpfCnpjPrestador.Text = CPFCNPJ
            TxtRazaoSocial.Text = frmConsulta.ret_razaosocial
        End If
        frmConsulta.Dispose()
    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' KeyPress runs before the typed digit is inserted. With typed length 2 or 5, the slash
        ' goes in first, so typing 01022024 gives 01/02/2024. Backspace (8) adds no slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtDataIni.LostFocus
        CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub
    ''' <summary>
    ''' The picker's Short-format text overwrites whatever was typed.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' Same slash rule as the start date, at lengths 2 and 5.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtDataFin.LostFocus
        CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub


    ''' <summary>
    ''' Loading does no setup, so the grid stays empty and the totals keep their designer text until
    ''' the first search.
    ''' </summary>
    Private Sub FrmFiscalNotasEmitidas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub notasGridControl_Click(sender As Object, e As EventArgs) Handles notasGridControl.Click

    End Sub

    Private Sub TxtDataFin_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFin.TextChanged

    End Sub
End Class
