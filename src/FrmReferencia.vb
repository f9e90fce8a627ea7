' A form for keeping records keyed by a year and a month, each with a decimal reference value and
' a note. Storage, grid filling and field clearing are all handed to one dbReferencia object.
' Leaving the year field fills the grid with that year's rows, and double-clicking a row loads it
' back through Carregar. Include and delete act on the year and month typed into the text boxes,
' then refresh the grid for that year and clear the fields.
Imports System.Windows.Forms

Public Class FrmReferencia
    ''' <summary>
    ''' Every handler goes through this one shared instance for reads, writes and clearing.
    ''' </summary>
    Protected objReferencia As New dbReferencia

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' ValidaTextBox.SoNumeros returns 0 for a rejected key, and setting Handled then drops
        ' that keystroke.
        Dim tNum As Int16 = Asc(e.KeyChar)
        tNum = ValidaTextBox.SoNumeros(tNum)
        If tNum = 0 Then
            e.Handled = True
        End If
    End Sub
    Sub Carregar()
        Try
            ' GetFirstRow gives -1 when no row is selected, so nothing is loaded. Otherwise the
            ' first two cells are passed as the key, in that order, and Val turns a blank cell
            ' into 0.
            Dim posicao As Integer = DtGrid.Rows().GetFirstRow(DataGridViewElementStates.Selected)
            If posicao > -1 Then
                objReferencia.Carregar(CInt(Val(DtGrid.Rows(posicao).Cells(0).Value)), CInt(Val(DtGrid.Rows(posicao).Cells(1).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub BtIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtIncluir.Click
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            ' A count above zero means the key already exists, so the user must confirm the
            ' overwrite. DefaultButton2 makes No the default, so pressing Enter keeps the existing
            ' record.
            If objReferencia.VerificaChave(CInt(TxtExercicio.Text), CInt(TxtMes.Text)) > 0 Then
                If MsgBox("Registro duplicado! Deseja realizar a alteração?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    objReferencia.Gravar(CInt(TxtExercicio.Text), CInt(TxtMes.Text), CDec(TxtReferencia.Text), TxtObservacao.Text)
                    objReferencia.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
                    objReferencia.limpar()
                    TxtExercicio.Focus()
                End If
            Else
                objReferencia.Gravar(CInt(TxtExercicio.Text), CInt(TxtMes.Text), CDec(TxtReferencia.Text), TxtObservacao.Text)
                objReferencia.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
                objReferencia.limpar()
                TxtExercicio.Focus()
            End If
        Else
            MsgBox("Favor preencher todos os campos para inclusão!")
        End If
    End Sub

    ''' <summary>
    ''' Refreshing here keeps the grid showing the rows for the year just typed.
    ''' </summary>
    Private Sub TxtExercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            objReferencia.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
    End Sub


    Private Sub BtDeletar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDeletar.Click
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            If MsgBox("Deseja deletar registro selecionado?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ' The delete key comes from the text boxes, not from the grid selection, so it
                ' removes whatever year and month are typed in.
                objReferencia.DeletaRegistro(CInt(TxtExercicio.Text), CInt(TxtMes.Text))
                objReferencia.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
                objReferencia.limpar()
                TxtExercicio.Focus()
            End If
        Else
            MsgBox("Registro não encontrado para exclusão!")
        End If
    End Sub

    Private Sub FrmReferencia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objReferencia.limpar()
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim tNum As Int16 = Asc(e.KeyChar)
        tNum = ValidaTextBox.SoNumeros(tNum)
        If tNum = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtReferencia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtReferencia.TextChanged
        Utils.TextBoxMoedaDecimal(TxtReferencia)
    End Sub

    Private Sub TxtReferencia_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtReferencia.KeyPress
        Dim tNum As Int16 = Asc(e.KeyChar)
        ' Code 45 is the hyphen, which is let through so a minus sign can be typed. Every other
        ' key goes through the digit check.
        If tNum <> 45 Then
            tNum = ValidaTextBox.SoNumeros(tNum)
            If tNum = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' For example, "13" fails the 1 to 12 range, so the field is cleared and the message
            ' is shown. Empty or non-numeric text makes CDbl throw, and the empty Catch leaves the
            ' text as it is.
            If Not (CDbl(TxtMes.Text) >= 1 AndAlso CDbl(TxtMes.Text) <= 12) OrElse CDbl(TxtMes.Text) = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub
End Class
