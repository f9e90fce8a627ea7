''' <summary>
''' A Windows form that edits records keyed by an exercise number and a code, sending all
''' persistence and grid filling through one shared dbEstadoConservacao_Iptu object. Typing the
''' exercise and leaving the box lists that exercise's rows in DtGrid, and double-clicking a row
''' passes its first two cells to Carregar. Include and delete act on the text box values rather
''' than the grid selection, then refresh the grid for the same exercise before calling limpar. Key
''' filters limit the exercise, code and value boxes to what ValidaTextBox.SoNumeros accepts.
''' </summary>
Public Class FrmEstadoConservacao_Iptu
    Protected objEstadoConservacao_Iptu As New dbEstadoConservacao_Iptu

    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        ' A zero result from SoNumeros marks the key as rejected, and setting Handled stops the
        ' character from reaching the box.
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so a double-click with nothing
            ' selected does nothing.
            Dim idx As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If idx > -1 Then
                ' Val turns the cell values into numbers, so a cell holding "15" gives 15 and
                ' non-numeric text gives 0.
                objEstadoConservacao_Iptu.Carregar(Val(DtGrid.Rows(idx).Cells(0).Value), Val(DtGrid.Rows(idx).Cells(1).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub


    Private Sub BtIncluir_Click(sender As System.Object, e As System.EventArgs) Handles BtIncluir.Click
        ' Only exercise and code are required, and description and value may be blank.
        If TxtExercicio.Text <> "" And TxtCodigo.Text <> "" Then
            ' A positive count means the key already exists, so saving becomes an overwrite that
            ' needs confirmation, with No as the default button.
            If objEstadoConservacao_Iptu.VerificaChave(TxtExercicio.Text, TxtCodigo.Text) > 0 Then
                Dim Msg As MsgBoxResult = MsgBox("Registro duplicado! Deseja realizar a alteração?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)

                If Msg = MsgBoxResult.Yes Then
                    objEstadoConservacao_Iptu.Gravar(TxtExercicio.Text, TxtCodigo.Text, TxtDescricao.Text, TxtValor.Text)
                    objEstadoConservacao_Iptu.AlimentaGrid(DtGrid, TxtExercicio.Text)
                    objEstadoConservacao_Iptu.limpar()
                    TxtExercicio.Focus()
                End If
            Else
                objEstadoConservacao_Iptu.Gravar(TxtExercicio.Text, TxtCodigo.Text, TxtDescricao.Text, TxtValor.Text)
                objEstadoConservacao_Iptu.AlimentaGrid(DtGrid, TxtExercicio.Text)
                objEstadoConservacao_Iptu.limpar()
                TxtExercicio.Focus()
            End If
        Else
            MsgBox("Favor preencher todos os campos para inclusão!")
        End If
    End Sub

    Private Sub TxtExercicio_LostFocus(sender As Object, e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            objEstadoConservacao_Iptu.AlimentaGrid(DtGrid, TxtExercicio.Text)
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
    End Sub

    Private Sub BtDeletar_Click(sender As System.Object, e As System.EventArgs) Handles BtDeletar.Click
        ' The key comes from the text boxes, so deleting acts on whatever exercise and code are
        ' typed, even when no grid row is selected.
        If TxtExercicio.Text <> "" And TxtCodigo.Text <> "" Then
            Dim Msg As MsgBoxResult = MsgBox("Deseja deletar registro selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)

            If Msg = MsgBoxResult.Yes Then
                objEstadoConservacao_Iptu.DeletaRegistro(TxtExercicio.Text, TxtCodigo.Text)
                objEstadoConservacao_Iptu.AlimentaGrid(DtGrid, TxtExercicio.Text)
                objEstadoConservacao_Iptu.limpar()
                TxtExercicio.Focus()
            End If
        Else
            MsgBox("Registro não encontrado para exclusão!")
        End If
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As System.EventArgs) Handles TxtValor.TextChanged
        ' Runs on every change, including changes made by the formatter itself.
        Utils.TextBoxMoedaDecimal(TxtValor)
    End Sub

    Private Sub FrmEstadoConservacao_Iptu_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        objEstadoConservacao_Iptu.limpar()
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
