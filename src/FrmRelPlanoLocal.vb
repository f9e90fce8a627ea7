Public Class FrmRelPlanoLocal

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Only emptiness is checked here. The four-character limit and the digit filter in
        ' TxtExercicio_KeyPress limit what can be typed.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim report As New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel + "\rel_plano_local.mrt")
        ' The template's own connections are dropped and replaced by one named fonte_dados over
        ' rel_caminho, so the .mrt must refer to that name.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))


        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report("exercicio") = TxtExercicio.Text
        report.Compile()
        report.Show()

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim teclas As Short
        ' A zero from SoNumeros rejects the key, and setting Handled keeps the character out of
        ' the box.
        teclas = Asc(e.KeyChar)
        teclas = ValidaTextBox.SoNumeros(teclas)
        If teclas = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
