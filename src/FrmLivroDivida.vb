''' <summary>
''' Windows form that generates a debt register book through the shared dbLivroDivida instance,
''' calling AlimentaSistema and limpar on load. The generate button checks the exercise, fetches the
''' next book number, asks for confirmation, then calls Gerar and ATUALIZAR_CADASTRO_FINANCEIRO in
''' that order, and optionally opens the report form. A password prompt unlocks the exercise and
''' date fields, and the previous-exercises checkbox rewrites the observation text and the
''' registration date.
''' </summary>
Public Class FrmLivroDivida

    Protected objLivroDivida As New dbLivroDivida

    Private Sub FrmLivroDivida_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objLivroDivida.AlimentaSistema()
        objLivroDivida.limpar()
    End Sub

    Private Sub CmbSistema_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the selection, so when the text ends up empty BtGerar_Click leaves
            ' NuSistema at 0.
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub BtGerar_Click(sender As System.Object, e As System.EventArgs) Handles BtGerar.Click
        Dim Numero As Integer = 0
        Dim NuSistema As Integer = 0
        Dim Anteriores As String = ""

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If
        If CmbSistema.Text <> "" Then
            NuSistema = CInt(CmbSistema.SelectedValue)
        End If
        If ChAnteriores.Checked Then
            Anteriores = "S"
        Else
            Anteriores = ""
        End If
        ' The number is fetched before confirming so the prompt can show it, and the same value
        ' goes to both Gerar and ATUALIZAR_CADASTRO_FINANCEIRO.
        Numero = CInt(objLivroDivida.NumeroLivro(CInt(TxtExercicio.Text)))
        If MsgBox("Confirma Geração do Livro de Numero: " & Numero & "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            PictureCarregando.Visible = True
            ' Refresh paints the loading picture before the synchronous generation blocks the UI
            ' thread.
            PictureCarregando.Refresh()
            objLivroDivida.Gerar(Numero, CInt(TxtExercicio.Text), TxtDataInscricao.Value.Date, NuSistema, TxtObservacao.Text, Anteriores, ChManual.Checked, CmbSistema.Text)
            'Atenção deste ponto....
            objLivroDivida.ATUALIZAR_CADASTRO_FINANCEIRO(CInt(TxtExercicio.Text), Numero)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            If MsgBox("Geração do Livro: " & Numero & " Efetuado Com Sucesso! Deseja Gerar a Impressão do Livro?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                FrmRelLivroDivida.MdiParent = MdiPrincipal
                FrmRelLivroDivida.StartPosition = FormStartPosition.CenterScreen
                FrmRelLivroDivida.Show()
                FrmRelLivroDivida.Focus()
                ' The form closes only when the user chooses to print.
                Me.Close()
            End If
        Else
            MsgBox("Operação Cancelada pelo Usuário!")
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim texto As String = ""
        texto = InputBox("Digite a senha para Liberação: ")
        ' Only an exact match with the stored setting enables the two fields, and a mismatch shows
        ' no message.
        If texto = My.Settings.SenhaLivroDivida Then
            TxtExercicio.Enabled = True
            TxtDataInscricao.Enabled = True
        End If
    End Sub

    Private Sub ChAnteriores_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChAnteriores.CheckedChanged
        If ChAnteriores.Checked = True Then
            ' Each check appends the phrase again and moves the date to now.
            TxtObservacao.Text = TxtObservacao.Text & " Livro de Inscrição de Dívida(s) de Exercício(s) Anterior(es)"
            TxtDataInscricao.Value = Now
        Else
            TxtObservacao.Text = ""
            ' Unchecking wipes all observation text, including typed text, and resets the date to
            ' the last day of the year in WkExercicio, parsed by CDate under the current culture.
            TxtDataInscricao.Value = CDate("31/12/" & WkExercicio)
        End If
    End Sub
End Class
