''' <summary>
''' Form handlers that drive dbExportaLivroDividaTxt. Clearing calls Limpar, which empties the year
''' and book boxes through the form's default instance. Generating first checks that both boxes are
''' filled and focuses the first empty one. It then shows a wait cursor while Gerar runs, treating
''' an empty return as success and any other text as a message to show.
''' </summary>
Public Class FrmExportaLivroDividaTxt

    Private Sub BtnLimpar_Click(sender As Object, e As EventArgs) Handles BtnLimpar.Click
        Dim db As New dbExportaLivroDividaTxt
        db.Limpar()

    End Sub

    Private Sub BtnGerar_Click(sender As Object, e As EventArgs) Handles BtnGerar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Favor Informar o Exercício !!!")
            TxtExercicio.Focus()
            Exit Sub
        End If
        If TxtNumeroLivro.Text = "" Then
            MsgBox("Favor informar o Número do Livro !!!")
            TxtNumeroLivro.Focus()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Dim db As New dbExportaLivroDividaTxt
        Dim sRetorno As String = db.Gerar(TxtExercicio.Text, TxtNumeroLivro.Text)
        If sRetorno = "" Then
            LblTotalLivro.Text = "Arquivo Txt Gerado C:\NorlevoSoftware\LivroDivida.txt"
        Else
            MsgBox(sRetorno)
        End If
        Cursor = Cursors.Arrow
    End Sub

    Private Sub BtnSaIr_Click(sender As Object, e As EventArgs) Handles BtnSaIr.Click
        Me.Close()
    End Sub

End Class
