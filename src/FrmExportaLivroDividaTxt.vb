''' <summary>
''' Windows form that checks that TxtNumeroLivro and TxtExercicio are filled and that ContarLivro
''' finds the book, then calls Gerar on the shared export object and shows "Fim" or "Error" in
''' LblStatus. Both text boxes drop any key that SoNumeros turns into 0.
''' </summary>
Public Class FrmExportaLivroDividaTxt

    ''' <summary>
    ''' Load calls Limpar on this instance before any button click uses it.
    ''' </summary>
    Protected objExportaLivroDivida As New dbExportaLivroDividaTxt


    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim nKeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Call to our SoNumeros function
        nKeyAscii = ValidaTextBox.SoNumeros(nKeyAscii)
        ' A zero from SoNumeros means the key is rejected, and setting Handled keeps the character
        ' out of the text box.
        If nKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtNumeroLivro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNumeroLivro.KeyPress
        Dim nKeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Call to our SoNumeros function
        nKeyAscii = ValidaTextBox.SoNumeros(nKeyAscii)
        If nKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub FrmExportaLivroDividaTxt_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        objExportaLivroDivida.Limpar()
    End Sub

    Private Sub BtConsulta_Click(sender As System.Object, e As System.EventArgs) Handles BtConsulta.Click

        Dim ExportaArquivo As String = ""

        If TxtNumeroLivro.Text = "" Then
            MsgBox("Número do Livro Obrigatório!")
            TxtNumeroLivro.Focus()
        Else

            If TxtExercicio.Text = "" Then
                MsgBox("Exercício Obrigatório!")
                TxtExercicio.Focus()
            Else

                ' A count of zero stops here, so Gerar only runs for a book that ContarLivro
                ' reports.
                If objExportaLivroDivida.ContarLivro(CInt(TxtExercicio.Text), CInt(TxtNumeroLivro.Text)) = 0 Then
                    MsgBox("Livro Não Encontrado para Geração!")
                    TxtNumeroLivro.Focus()
                Else

                    ExportaArquivo = CStr(objExportaLivroDivida.Gerar(CInt(TxtExercicio.Text), CInt(TxtNumeroLivro.Text)))

                    ' An empty string from Gerar counts as success, and any other text shows as
                    ' "Error".
                    If ExportaArquivo = "" Then

                        LblStatus.Text = "Fim"
                        ' Refresh repaints the form so the new status shows at once.
                        Me.Refresh()

                    Else

                        LblStatus.Text = "Error"
                        Me.Refresh()

                    End If
                End If
            End If
        End If
    End Sub

End Class
