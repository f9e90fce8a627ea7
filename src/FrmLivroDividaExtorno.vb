''' <summary>
''' Lists the records of a typed year in the grid through objLivroDividaExtorno and reverses the
''' selected row. Generating passes these guards in turn: a non-empty year, an open movement in
''' CadSis, a year after the closed one, and a selected row. Only then does it call
''' EXTORNO_CADASTRO_FINANCEIRO and then GerarExtorno with the row's first two cells, and reload the
''' grid. Any exception ends in a message box.
''' </summary>
Public Class FrmLivroDividaExtorno
    Protected objLivroDividaExtorno As New dbLivroDividaExtorno

    Private Sub FrmLivroDividaExtorno_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.txtExercicio.Text = Date.Now.Year
    End Sub

    Private Sub btnConsulta_Click(sender As Object, e As EventArgs) Handles btnConsulta.Click
        objLivroDividaExtorno.AlimentaGrid(Me.DtGrid, txtExercicio.Text)
    End Sub

    Private Sub txtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim iChr As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        iChr = ValidaTextBox.SoNumeros(iChr)
        ' When SoNumeros returns 0 the keystroke is rejected, and setting Handled discards it
        ' before it reaches the box.
        If iChr = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub BtGerar_Click(sender As Object, e As EventArgs) Handles BtGerar.Click
        Try
            If txtExercicio.Text = "" Then
                MsgBox("Exercício Inválido!")
                Exit Sub
            End If

            Call CadSis.VerificaMovimento()
            If IsNothing(CadSis.WkMovimento) Then
                MsgBox("Favor Abrir Movimento!")
                Exit Sub
            End If

            ' The text is converted for a numeric comparison; any year up to and including the
            ' closed year is refused; with no closed period every year passes.
            If txtExercicio.Text <= Year(CadSis.WkEncerrado.GetValueOrDefault()) Then
                MsgBox("Exercício Inválido, movimento encerrado!")
                Exit Sub
            End If

            If Me.DtGrid.Rows.Count > 0 Then
                Dim WkCurso As Integer
                ' GetFirstRow returns -1 when rows exist but none is selected, so the click then
                ' does nothing and shows no message.
                WkCurso = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
                If WkCurso > -1 Then
                    ' If this call throws, GerarExtorno never runs and the catch reports the
                    ' error.
                    Call objLivroDividaExtorno.EXTORNO_CADASTRO_FINANCEIRO(Me.DtGrid.Rows(WkCurso).Cells(0).Value, Me.DtGrid.Rows(WkCurso).Cells(1).Value)
                    Call objLivroDividaExtorno.GerarExtorno(Me.DtGrid.Rows(WkCurso).Cells(0).Value, Me.DtGrid.Rows(WkCurso).Cells(1).Value)
                    MsgBox("Extorno Gerado Com Sucesso!", MsgBoxStyle.Information)
                    ' The grid is reloaded with the same year so the list matches the data after
                    ' the reversal.
                    Call objLivroDividaExtorno.AlimentaGrid(Me.DtGrid, txtExercicio.Text)
                End If
            Else
                MsgBox("Nenhum livro listado na consulta!")
            End If

        Catch ex As Exception

            MsgBox("Erro na Consulta, Informar Norlevo Software:" & ex.Message)
        End Try

    End Sub
End Class
