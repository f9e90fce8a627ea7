''' <summary>
''' Keeps per-year conservation-state records through one data object that writes, deletes, loads
''' and lists them, with year plus code as the key. Leaving the year box fills the grid with that
''' year's rows, and double-clicking a row loads it by its first two cells. Inserting first checks
''' the key and asks before replacing an existing row. Insert and delete then refresh the grid for
''' the typed year, call limpar and return focus to the year box.
''' </summary>
Public Class FrmEstadoConservacao_Iptu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One instance shared by every handler, so all data access goes through it.
    ''' </summary>
    Protected objEstadoConservacao_Iptu As New dbEstadoConservacao_Iptu

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim letter As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for keys it rejects, and setting Handled drops the keystroke.
        letter = SoNumeros(letter)

        If letter = 0 Then
            e.Handled = True
        End If
    End Sub

    Sub Carregar()
        Try
            Dim intIndice As Integer
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded then.
            intIndice = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If intIndice > -1 Then
                ' The first two grid cells are passed as the key, so the grid must keep them
                ' first; Val yields 0 for non-numeric text.
                objEstadoConservacao_Iptu.Carregar(Val(DtGrid.Rows(intIndice).Cells(0).Value), _
                                                   Val(DtGrid.Rows(intIndice).Cells(1).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtIncluir_Click(sender As Object, e As EventArgs) Handles BtIncluir.Click

        ' Year, code and value are required here; description is not checked.
        If (TxtExercicio.Text <> "") And (TxtCodigo.Text <> "") And (TxtValor.Text <> "") Then

            ' A result above 0 means this year/code pair already exists, so saving would replace
            ' it.
            If objEstadoConservacao_Iptu.VerificaChave(CInt(TxtExercicio.Text), _
                                                        CInt(TxtCodigo.Text)) > 0 Then

                ' vbDefaultButton2 makes No the default, so pressing Enter does not overwrite.
                If MsgBox("Registro duplicado! Deseja realizar a alteração?", vbYesNo + vbDefaultButton2) = vbYes Then
                    objEstadoConservacao_Iptu.Gravar(CInt(TxtExercicio.Text), _
                                                     CInt(TxtCodigo.Text), _
                                                     TxtDescricao.Text, CDec(TxtValor.Text))

                    ' The year is read from the box again before limpar is called.
                    objEstadoConservacao_Iptu.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))

                    objEstadoConservacao_Iptu.limpar()
                    TxtExercicio.Focus()

                End If
            Else

                ' A new key is written without asking.
                objEstadoConservacao_Iptu.Gravar(CInt(TxtExercicio.Text), _
                                                     CInt(TxtCodigo.Text), _
                                                     TxtDescricao.Text, CDec(TxtValor.Text))

                objEstadoConservacao_Iptu.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))

                objEstadoConservacao_Iptu.limpar()
                TxtExercicio.Focus()
            End If
        Else
            MsgBox("Favor preencher todos os campos para inclusão!")
        End If

    End Sub

    ''' <summary>
    ''' An empty year box leaves the grid as it was.
    ''' </summary>
    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            objEstadoConservacao_Iptu.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
    End Sub

    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click
        If (TxtExercicio.Text <> "") And (TxtCodigo.Text <> "") Then

            ' No is the default here too, so deleting needs an explicit Yes.
            If MsgBox("Deseja deletar registro selecionado?", vbYesNo + vbDefaultButton2) = vbYes Then
                objEstadoConservacao_Iptu.DeletaRegistro(CInt(TxtExercicio.Text), _
                                                     CInt(TxtCodigo.Text))
                objEstadoConservacao_Iptu.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))

                objEstadoConservacao_Iptu.limpar()
                TxtExercicio.Focus()
            End If
        Else
            MsgBox("Registro não encontrado para exclusão!")
        End If
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim letter As Short = Asc(e.KeyChar)
        letter = SoNumeros(letter)

        If letter = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        Utils.TextBoxMoedaDecimal(TxtValor)
    End Sub

    Private Sub FrmEstadoConservacao_Iptu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' limpar runs once before any user input.
        objEstadoConservacao_Iptu.limpar()
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim letter As Short = Asc(e.KeyChar)
        ' The value box uses the same filter as the year and code boxes.
        letter = SoNumeros(letter)

        If letter = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
