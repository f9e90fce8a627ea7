''' <summary>
''' Edits index records keyed by exercise, debt type and day count, with every handler going through
''' one shared dbIndice object. Leaving the exercise box fills the grid for that exercise, and
''' double-clicking a row passes its first three cells to the object to load them. Include checks
''' the key first and asks before writing over an existing record. Include and delete both refresh
''' the grid, call limpar and return focus to the exercise box. Numeric boxes drop keystrokes
''' refused by ValidaTextBox.SoNumeros, and money boxes are passed to Utils.TextBoxMoeda on each
''' change.
''' </summary>
Public Class FrmIndice

    'OBJETO COM A LISTA DE INDICES
    Protected objIndice As New dbIndice

    Private Sub FrmIndice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Calls limpar before first display, the same reset used after each include and delete.
        objIndice.limpar()
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim kd As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key to refuse, and setting Handled keeps that character out of
        ' the box.
        kd = ValidaTextBox.SoNumeros(kd)
        If kd = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtQtd_Dias_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQtd_Dias.KeyPress
        Dim kd As Short = Asc(e.KeyChar)
        kd = ValidaTextBox.SoNumeros(kd)
        If kd = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMulta_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMulta.TextChanged
        ' Runs on every text change, so pasted text, which never raises KeyPress, is also handled.
        Utils.TextBoxMoeda(TxtMulta)
    End Sub

    Private Sub TxtJuros_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtJuros.TextChanged
        Utils.TextBoxMoeda(TxtJuros)
    End Sub

    'CARREGAR TELA
    Sub Carregar()
        Try
            Dim linha As Integer
            ' GetFirstRow gives -1 when no row is selected, which the next check relies on.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If linha > -1 Then
                ' Val before CInt turns empty or non-numeric cell text into 0 instead of throwing;
                ' for example, "abc" loads as key 0.
                objIndice.Carregar(CInt(Val(DtGrid.Rows(linha).Cells(0).Value)), CStr(DtGrid.Rows(linha).Cells(1).Value), CInt(Val(DtGrid.Rows(linha).Cells(2).Value)))
            End If

        Catch ex As Exception
            ' Any failure while loading ends here with only a generic message; the exception
            ' details are not shown.
            MsgBox("Erro na Consulta, Informar Vetorial Sistemas")
        End Try
    End Sub

    Private Sub BtIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtIncluir.Click
        If TxtExercicio.Text <> "" And CmbDivida.Text <> "" And TxtQtd_Dias.Text <> "" Then

            ' A count above zero means the key already exists, so saving becomes an overwrite that
            ' needs confirmation; vbDefaultButton2 makes No the default answer.
            If objIndice.VerificaChave(TxtExercicio.Text, CmbDivida.Text, TxtQtd_Dias.Text) > 0 Then

                If MsgBox("Registro duplicado! Deseja realizar a alteração?", vbYesNo + vbDefaultButton2) = vbYes Then
                    objIndice.Gravar(TxtExercicio.Text, CmbDivida.Text, TxtQtd_Dias.Text, TxtMulta.Text, TxtJuros.Text, TxtLeiCobranca.Text, CmbMultaDiaria.Text, TxtLimiteMulta.Text, TxtLeiCobrancaJuros.Text)
                    ' The grid refresh reads TxtExercicio.Text, so it is placed ahead of limpar.
                    objIndice.AlimentaGrid(DtGrid, TxtExercicio.Text)
                    objIndice.limpar()
                    TxtExercicio.Focus()
                End If

            Else

                ' A new key is written without asking, followed by the same refresh, reset and
                ' focus steps.
                objIndice.Gravar(TxtExercicio.Text, CmbDivida.Text, TxtQtd_Dias.Text, TxtMulta.Text, TxtJuros.Text, TxtLeiCobranca.Text, CmbMultaDiaria.Text, TxtLimiteMulta.Text, TxtLeiCobrancaJuros.Text)
                objIndice.AlimentaGrid(DtGrid, TxtExercicio.Text)
                objIndice.limpar()
                TxtExercicio.Focus()

            End If

        Else

            MsgBox("Favor preencher todos os campos para inclusão!")

        End If
    End Sub

    Private Sub TxtExercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            ' A blank exercise skips loading, so the grid keeps its previous rows.
            objIndice.AlimentaGrid(DtGrid, TxtExercicio.Text)
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
    End Sub

    Private Sub BtDeletar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDeletar.Click
        ' Delete needs the same three key fields, either typed in or filled by loading a row with
        ' a double-click.
        If TxtExercicio.Text <> "" And CmbDivida.Text <> "" And TxtQtd_Dias.Text <> "" Then

            If MsgBox("Deseja deletar registro selecionado?", vbYesNo + vbDefaultButton2) = vbYes Then
                objIndice.DeletaRegistro(Me.TxtExercicio.Text, CmbDivida.Text, TxtQtd_Dias.Text)
                objIndice.AlimentaGrid(DtGrid, TxtExercicio.Text)
                objIndice.limpar()
                TxtExercicio.Focus()
            End If

        Else

            MsgBox("Registro não encontrado para exclusão!")

        End If
    End Sub

    Private Sub TxtMulta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMulta.KeyPress
        ' This is the same digit filter used by the other numeric boxes; the TextChanged handler
        ' then formats the value.
        Dim kd As Short = Asc(e.KeyChar)
        kd = ValidaTextBox.SoNumeros(kd)
        If kd = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtJuros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtJuros.KeyPress
        Dim kd As Short = Asc(e.KeyChar)
        kd = ValidaTextBox.SoNumeros(kd)
        If kd = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLimiteMulta_TextChanged(sender As Object, e As EventArgs) Handles TxtLimiteMulta.TextChanged
        Utils.TextBoxMoeda(TxtLimiteMulta)
    End Sub

    Private Sub TxtLimiteMulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLimiteMulta.KeyPress
        Dim kd As Short = Asc(e.KeyChar)
        kd = ValidaTextBox.SoNumeros(kd)
        If kd = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
