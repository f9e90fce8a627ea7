''' <summary>
''' Maintains UFM records keyed by exercise and month through one shared dbUfm object, which does
''' all lookups, saves, deletes, grid filling and clearing. On load the form clears and fills the
''' grid. Double-clicking a row loads it by its first two cells. Including a record first checks
''' whether the key exists and asks before overwriting, then saves and refreshes the grid. When the
''' exercise matches CadSis.WkExercicio, it offers to copy the reference into CadSis.WKUfm.
''' </summary>
Public Class FrmUfm

    ''' <summary>
    ''' Every handler uses this single instance, so the key check, save, delete, grid refresh and
    ''' limpar all act on the same object.
    ''' </summary>
    Protected objUfm As New dbUfm

   
    ''' <summary>
    ''' Keystroke filter: the character code goes through ValidaTextBox.SoNumeros, and a result of 0
    ''' marks the key handled so the TextBox drops it.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim iretorno As Int16
        iretorno = Asc(e.KeyChar)
        iretorno = ValidaTextBox.SoNumeros(iretorno)
        If iretorno = 0 Then
            e.Handled = True
        End If
    End Sub

    Public Sub Carregar()

        Dim wlinhagrid As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, so a double-click with no selection
            ' loads nothing.
            wlinhagrid = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If wlinhagrid > -1 Then
                ' Val turns cell text into numbers, so "12abc" gives 12 and an empty cell gives 0,
                ' and objUfm.Carregar receives those values.
                objUfm.Carregar(Val(DtGrid.Rows(wlinhagrid).Cells(0).Value), Val(DtGrid.Rows(wlinhagrid).Cells(1).Value))

            End If
        Catch ex As Exception
            ' Any exception here, including one from objUfm.Carregar, is only reported with this
            ' message and not rethrown.
            MsgBox("Erro na Consulta, Informar Lumentec Sistemas")
        End Try
    End Sub

    Private Sub BtIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtIncluir.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
        Else
            If Me.TxtMes.Text = "" Then
                MsgBox("Mês Obrigatório!")
            Else
                If TxtExercicio.Text <> "" Then
                    ' A count above zero means the exercise and month pair already exists.
                    ' vbDefaultButton2 makes No the default, so pressing Enter does not overwrite.
                    If objUfm.VerificaChave(TxtExercicio.Text, Me.TxtMes.Text) > 0 Then

                        If MsgBox("Registro duplicado! Deseja realizar a alteração?", vbYesNo Or vbDefaultButton2) = vbYes Then
                            ' The same Gravar call as for a new key; only the confirmation differs
                            ' between the two branches.
                            objUfm.Gravar(TxtExercicio.Text, Me.TxtMes.Text, Me.TxtReferencia.Text, Me.TxtObservacao.Text)
                            objUfm.AlimentaGrid(Me.DtGrid)
                            'SE INCLUSÃO DO EXERCICIO E A MESMA DO SISTEMA SOGERA UMA ALTERAÇÃO DO VALOR DA UFM
                            If TxtExercicio.Text = CadSis.WkExercicio Then
                                'CONSIDERA ALTERAÇÃO DA UFM DO SISTEMA
                                If MsgBox("Deseja Alterar a UFM do sistema para: " + Me.TxtReferencia.Text + "?", vbYesNo) = vbYes Then
                                    ' Changes the system-wide UFM only after the user confirms,
                                    ' and only when the typed exercise text equals the system
                                    ' exercise.
                                    CadSis.WKUfm = Me.TxtReferencia.Text
                                End If
                            End If
                            ' Clearing happens after the grid refresh, and focus returns to the
                            ' exercise box for the next entry.
                            objUfm.limpar()
                            TxtExercicio.Focus()

                        End If
                    Else

                        ' Key not found, so the record is saved without any prompt.
                        objUfm.Gravar(TxtExercicio.Text, Me.TxtMes.Text, Me.TxtReferencia.Text, Me.TxtObservacao.Text)
                        objUfm.AlimentaGrid(Me.DtGrid)
                        'SE INCLUSÃO DO EXERCICIO E A MESMA DO SISTEMA SOGERA UMA ALTERAÇÃO DO VALOR DA UFM
                        If TxtExercicio.Text = CadSis.WkExercicio Then
                            'CONSIDERA ALTERAÇÃO DA UFM DO SISTEMA
                            If MsgBox("Deseja Alterar a UFM do sistema para: " + Me.TxtReferencia.Text + "?", vbYesNo) = vbYes Then
                                CadSis.WKUfm = Me.TxtReferencia.Text
                            End If
                        End If
                        objUfm.limpar()
                        TxtExercicio.Focus()

                    End If


                Else
                    MsgBox("Favor preencher todos os campos para inclusão!")

                End If
            End If
        End If

    End Sub

    Private Sub TxtExercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.LostFocus


    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()

    End Sub

    Private Sub BtDeletar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDeletar.Click
        If TxtExercicio.Text <> "" Then
            If MsgBox("Deseja deletar registro selecionado?", vbYesNo Or vbDefaultButton2) = vbYes Then
                ' Only the exercise is checked before deleting; the month text is passed as typed,
                ' even if empty.
                objUfm.DeletaRegistro(TxtExercicio.Text, Me.TxtMes.Text)
                objUfm.AlimentaGrid(Me.DtGrid)
                objUfm.limpar()
                TxtExercicio.Focus()

            End If
        Else
            MsgBox("Registro não encontrado para exclusão!")
        End If
    End Sub

    Private Sub TxtReferencia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReferencia.TextChanged
        ' Reformats the reference text on every change, including changes the formatter itself
        ' makes.
        Call TextBoxMoedaDecimal(TxtReferencia)
    End Sub

    Private Sub FrmUfm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Limpar registros e carregar GRID
        objUfm.limpar()
        objUfm.AlimentaGrid(Me.DtGrid)
    End Sub

    Private Sub TxtExercicio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    ''' <summary>
    ''' Same digit filter as the exercise box, so only keys SoNumeros accepts reach the reference.
    ''' </summary>
    Private Sub TxtReferencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtReferencia.KeyPress
        Dim iretorno As Int16
        iretorno = Asc(e.KeyChar)
        iretorno = ValidaTextBox.SoNumeros(iretorno)
        If iretorno = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter applied to the month box.
    ''' </summary>
    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim iretorno As Int16
        iretorno = Asc(e.KeyChar)
        iretorno = ValidaTextBox.SoNumeros(iretorno)
        If iretorno = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_TextChanged(sender As Object, e As EventArgs) Handles TxtMes.TextChanged

    End Sub

    ''' <summary>
    ''' Left empty; row loading is driven by the DoubleClick handler instead.
    ''' </summary>
    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
