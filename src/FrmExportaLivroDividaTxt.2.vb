Public Class FrmExportaLivroDividaTxt

    Private Sub BtnLimpar_Click(sender As Object, e As EventArgs) Handles BtnLimpar.Click
        Dim db As New dbExportaLivroDividaTxt
        db.Limpar()

    End Sub

    ''' <summary>
    ''' Both boxes must be filled. Their text is converted implicitly to Gerar's Integer parameters,
    ''' and only an empty return string counts as success.
    ''' </summary>
    Private Sub BtnGerar_Click(sender As Object, e As EventArgs) Handles BtnGerar.Click
        Cursor = Cursors.WaitCursor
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

        Dim db As New dbExportaLivroDividaTxt
        If db.Gerar(TxtExercicio.Text, TxtNumeroLivro.Text) = "" Then
            LblTotalLivro.Text = "Arquivo Txt Gerado C:\NorlevoSoftware\LivroDivida.txt"
        End If
        Cursor = Cursors.Arrow
    End Sub

    Private Sub BtnSaIr_Click(sender As Object, e As EventArgs) Handles BtnSaIr.Click
        Me.Close()
    End Sub

End Class
