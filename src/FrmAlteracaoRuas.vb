''' <summary>
''' Form that moves everything tied to one street code (source) onto another street code (target),
''' and can then delete the source street. Each side has a numeric text box and a combo that keep
''' each other in sync, plus a search dialog that fills both. All handlers share objAlteracaoRuas,
''' which loads both combos on Load and runs the update steps. The confirm button then calls
''' GravarLogradouroManut, AtualizaAgua, AtualizaIptu and AtualizaFiscal in that order, and after
''' them the optional DeletaLogradouro.
''' </summary>
Public Class FrmAlteracaoRuas
    ''' <summary>
    ''' Shared by every handler: it fills both street combos and carries out each database step.
    ''' </summary>
    Protected objAlteracaoRuas As New dbAlteracaoRuas
    Private Sub FrmAlteracaoRuas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objAlteracaoRuas.AlimentaLogradouro()
        objAlteracaoRuas.AlimentaLogradouro1()
        objAlteracaoRuas.limpar()
    End Sub

    Private Sub TxtCod_Logradouro_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.TextChanged
        ' Only an emptied box resets the combo. Any other text is applied on LostFocus, so a
        ' combo-driven text change does not bounce back into the combo.
        If TxtCod_Logradouro.Text = "" Then CmbLogradouro.SelectedValue = -1
    End Sub

    Private Sub TxtCod_Logradouro_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.LostFocus
        ' Val reads leading digits, so "15" selects street 15. Syncing here instead of on every
        ' keystroke keeps a half-typed code from jumping the combo around.
        If TxtCod_Logradouro.Text <> "" Then CmbLogradouro.SelectedValue = CInt(Val(TxtCod_Logradouro.Text))
    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        ' Errors from converting SelectedValue while nothing is selected are swallowed, leaving
        ' the box as it was.
        Try
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCod_Logradouro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        Dim cNumero As Int16 = Asc(e.KeyChar)

        ' Keys for which SoNumeros returns 0 are discarded before they reach the box.
        cNumero = ValidaTextBox.SoNumeros(cNumero)
        If cNumero = 0 Then e.Handled = True
    End Sub

    Private Sub btConsLogr_Click(sender As Object, e As EventArgs) Handles btConsLogr.Click
        Dim FrmConsLogradouro As New FrmPesquisaLogradouro
        Dim resultado As DialogResult = FrmConsLogradouro.ShowDialog
        Select Case FrmConsLogradouro.codContrib
            ' A Nothing or empty code from the dialog means no street was picked, so only focus
            ' moves.
            Case Is = Nothing, ""
                CmbLogradouro.Focus()
            Case Else
                Dim codLogradouro As String = FrmConsLogradouro.codContrib
                ' When the dialog reports a new street, the combo is reloaded first so the new
                ' code exists in its list before it is selected.
                If FrmConsLogradouro.WNOVO = "S" Then
                    objAlteracaoRuas.AlimentaLogradouro()
                End If

                TxtCod_Logradouro.Text = codLogradouro
                CmbLogradouro.SelectedValue = CInt(Val(codLogradouro))

        End Select
    End Sub

    Private Sub TxtCod_Logradouro1_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Logradouro1.TextChanged
        If TxtCod_Logradouro1.Text = "" Then CmbLogradouro1.SelectedValue = -1
    End Sub

    Private Sub TxtCod_Logradouro1_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Logradouro1.LostFocus
        If TxtCod_Logradouro1.Text <> "" Then CmbLogradouro1.SelectedValue = CInt(Val(TxtCod_Logradouro1.Text))
    End Sub

    Private Sub TxtCod_Logradouro1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Logradouro1.KeyPress
        Dim cNumero As Int16 = Asc(e.KeyChar)

        cNumero = ValidaTextBox.SoNumeros(cNumero)
        If cNumero = 0 Then e.Handled = True
    End Sub

    Private Sub CmbLogradouro1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro1.SelectedIndexChanged
        Try
            TxtCod_Logradouro1.Text = CmbLogradouro1.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btConsLogr_Click, but for the target pair, reloading only the second combo.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim FrmConsLogradouro As New FrmPesquisaLogradouro
        Dim resultado As DialogResult = FrmConsLogradouro.ShowDialog
        Select Case FrmConsLogradouro.codContrib
            Case Is = Nothing, ""
                CmbLogradouro1.Focus()
            Case Else
                Dim codLogradouro As String = FrmConsLogradouro.codContrib
                If FrmConsLogradouro.WNOVO = "S" Then
                    objAlteracaoRuas.AlimentaLogradouro1()
                End If

                TxtCod_Logradouro1.Text = codLogradouro
                CmbLogradouro1.SelectedValue = CInt(Val(codLogradouro))

        End Select
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The source code, the target code and the delete choice must all be filled in.
        If Me.TxtCod_Logradouro.Text <> "" And Me.TxtCod_Logradouro1.Text <> "" And Me.CmbExcluir.Text <> "" Then

            ' The work runs on the UI thread, so Refresh paints the indicator now. The button is
            ' disabled so the DoEvents calls below cannot start a second run.
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            Button2.Enabled = False
            Try

            ' Every step gets the same pair, e.g. source 15 and target 20. DoEvents after each
            ' step lets the window repaint between database calls.
            objAlteracaoRuas.GravarLogradouroManut(CInt(Me.TxtCod_Logradouro.Text), CInt(Me.TxtCod_Logradouro1.Text), Me.CmbExcluir.Text)

            My.Application.DoEvents()

            objAlteracaoRuas.AtualizaAgua(CInt(Me.TxtCod_Logradouro.Text), CInt(Me.TxtCod_Logradouro1.Text))
            My.Application.DoEvents()
            objAlteracaoRuas.AtualizaIptu(CInt(Me.TxtCod_Logradouro.Text), CInt(Me.TxtCod_Logradouro1.Text))
            My.Application.DoEvents()
            objAlteracaoRuas.AtualizaFiscal(CInt(Me.TxtCod_Logradouro.Text), CInt(Me.TxtCod_Logradouro1.Text))
            My.Application.DoEvents()

            ' Only the exact item text "1 - Sim" deletes the old street, and only when it differs
            ' from the new code. The deletion runs after the water, property-tax and inspection
            ' records are moved to the new code.
            If Me.CmbExcluir.Text = "1 - Sim" And CInt(Me.TxtCod_Logradouro.Text) <> CInt(Me.TxtCod_Logradouro1.Text) Then
                objAlteracaoRuas.DeletaLogradouro(CInt(Me.TxtCod_Logradouro.Text))
            End If

            Finally
                ' Re-enabling is guaranteed. Hiding the indicator and the success message run only
                ' when no step throws.
                Button2.Enabled = True
            End Try
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()

            MsgBox("Operação Concluída!")

        Else

            ' Shown when any of the three required fields is empty; nothing is changed.
            MsgBox("Favor todos os campos obrigatório!")

        End If

    End Sub
End Class
