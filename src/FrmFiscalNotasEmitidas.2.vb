''' <summary>
''' Searches issued invoices by a required date range and an optional provider CPF/CNPJ, and fills a
''' DevExpress grid and two total labels through the shared obj instance. Keystrokes for which
''' ValidaTextBox.SoNumeros returns 0 are discarded, and slashes are added to typed dates. The
''' provider's name is resolved either by a lookup when the CPF/CNPJ box loses focus or through the
''' FrmFiscalConsultaPrestador dialog. Both date boxes are checked by CadSis.ValidaData when they
''' lose focus, before the search reads them.
''' </summary>
Public Class FrmFiscalNotasEmitidas

    ''' <summary>
    ''' One data object per form serves both the provider-name lookup and the grid fill.
    ''' </summary>
    Dim obj As New dbFiscalNotasEmitidas

    ''' <summary>
    ''' Maps a Portuguese month name to 1–12 after lowercasing, so "Março" gives 3; the accent must
    ''' match ("marco" is unmatched), any unmatched name returns the Integer default 0, and a
    ''' Nothing argument throws on ToLower.
    ''' </summary>
    Function MonthName(ByVal name As String) As Integer
        Dim month As Integer
        Select Case name.ToLower()
            Case "janeiro"
                month = 1
            Case "fevereiro"
                month = 2
            Case "março"
                month = 3
            Case "abril"
                month = 4
            Case "maio"
                month = 5
            Case "junho"
                month = 6
            Case "julho"
                month = 7
            Case "agosto"
                month = 8
            Case "setembro"
                month = 9
            Case "outubro"
                month = 10
            Case "novembro"
                month = 11
            Case "dezembro"
                month = 12
        End Select
        Return month
    End Function

    Private Sub notasGridView_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles notasGridView.CellValueChanging

        ' When a cell in the first visible column changes, a down-then-up or up-then-down key pair
        ' moves the focus to a neighbouring row and back; row handle 0 moves down first, so the
        ' first move does not try to go above the first row.
        If e.Column.VisibleIndex = 0 Then
            If (e.RowHandle = 0) Then
                SendKeys.Send("{DOWN}")
                SendKeys.Send("{UP}")
            Else
                SendKeys.Send("{UP}")
                SendKeys.Send("{DOWN}")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached elsewhere; the key code reaches
    ''' ValidaTextBox.ToDate even when the key was discarded.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim x As Int16
        x = Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)
        If x = 0 Then
            e.Handled = True
        End If
        ValidaTextBox.ToDate(sender, x)
    End Sub

    Private Sub buscarButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buscarButton.Click

        ' Or evaluates both sides, and focus goes to the start date even when only the end date is
        ' empty.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            TxtDataIni.Focus()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Dates go as raw text, and an empty CPF/CNPJ is passed through unchanged.
        obj.ALIMENTA_GRID(notasGridControl, notasGridView,
                            TxtDataIni.Text, TxtDataFin.Text, totalEmitidasLabel, totalRecolherLabel, TxtCpfCnpjPrestador.Text)

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim x As Int16
        x = Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)
        If x = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Clearing the CPF/CNPJ also clears the name, so a stale name never shows beside an empty box.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpjPrestador.TextChanged
        If TxtCpfCnpjPrestador.Text = "" Then
            TxtRazaoSocial.Text = ""
        End If
    End Sub

    Private Sub TxtCpfCnpjPrestador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpjPrestador.KeyPress

        Dim x As Int16
        x = Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)
        If x = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCpfCnpjPrestador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCpfCnpjPrestador.KeyDown

        'SE APERTAR ENTER
        If e.KeyCode = Keys.Enter Then
            'SE CPF/CNPJ ESTA VAZIO
            If TxtCpfCnpjPrestador.Text = "" Then
                Dim FrmBuscarPrestador As New FrmFiscalConsultaPrestador
                ' The dialog result is ignored; only ret_cpfcnpj decides whether a provider was
                ' chosen.
                Dim ret As DialogResult = FrmBuscarPrestador.ShowDialog()
                Dim cpfcnpj As String = FrmBuscarPrestador.ret_cpfcnpj
                ' In VB a string compared with Nothing is treated as "", so both tests accept the
                ' same empty value.
                If cpfcnpj = Nothing Or cpfcnpj = "" Then
                    TxtCpfCnpjPrestador.Focus()
                Else
                    TxtCpfCnpjPrestador.Text = cpfcnpj
                    TxtRazaoSocial.Text = FrmBuscarPrestador.ret_razaosocial
                End If
                FrmBuscarPrestador.Dispose()
            End If
        End If

    End Sub

    Private Sub TxtCpfCnpjPrestador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpjPrestador.LostFocus


        If (TxtCpfCnpjPrestador.Text <> "") Then

            Dim Cadastro As String

            Cadastro = obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text)

            ' BuscaCadastroFiscal returns "0" as its not-found marker and otherwise the provider
            ' name.
            If Cadastro = "0" Then

                MsgBox("CPF/CNPJ não encontrado!")
                ' Emptying the box fires TextChanged, which also clears the name field.
                TxtCpfCnpjPrestador.Text = ""
                TxtCpfCnpjPrestador.Focus()

            Else

                TxtRazaoSocial.Text = Cadastro

            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs the same provider-search dialog flow as pressing Enter in an empty CPF/CNPJ box.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        Dim FrmBuscarPrestador As New FrmFiscalConsultaPrestador

        Dim ret As DialogResult = FrmBuscarPrestador.ShowDialog()

        Dim cpfcnpj As String = FrmBuscarPrestador.ret_cpfcnpj

        If cpfcnpj = Nothing Or cpfcnpj = "" Then

            TxtCpfCnpjPrestador.Focus()

        Else

            TxtCpfCnpjPrestador.Text = cpfcnpj
            TxtRazaoSocial.Text = FrmBuscarPrestador.ret_razaosocial

        End If

        FrmBuscarPrestador.Dispose()

    End Sub


    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress

        Dim x As Int16

        x = Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)

        If x = 0 Then
            e.Handled = True
        End If

        ' KeyPress fires before the character is inserted, so typing "0" into "01" appends "/"
        ' first and gives "01/0"; 8 is the Backspace code, which must not add a slash.
        If ((Len(TxtDataIni.Text) = 2) Or (Len(TxtDataIni.Text) = 5)) And x <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' A SelectionStart past the end is clamped to the text length, which puts the caret
            ' after the slash so the typed digit follows it.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If

    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus

        CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)

    End Sub

    Private Sub dtDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged
        ' Copies the picker's display text, not its Value, so the box gets the picker's formatted
        ' string.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress

        Dim x As Int16

        x = Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)

        If x = 0 Then
            e.Handled = True
        End If

        ' Same slash rule as the start date: positions 2 and 5 give "dd/mm/yyyy".
        If ((Len(TxtDataFin.Text) = 2) Or (Len(TxtDataFin.Text) = 5)) And x <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If

    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus

        ' The end date gets the same validation as the start date.
        CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)

    End Sub

    Private Sub FrmFiscalNotasEmitidas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub notasGridControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles notasGridControl.Click

    End Sub

    Private Sub TxtDataFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub
End Class
