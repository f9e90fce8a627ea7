' Builds and shows the chart of accounts report for one required fiscal year. The KeyPress handler
' passes each key to SoNumeros and discards it when that returns 0.
Imports Stimulsoft.Report
Public Class FrmRelPlanodeContas

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim report As New StiReport()
        report.Load(wk_caminho_rel & "\rel_plano_contas.mrt")
        report.Dictionary.Databases.Clear()
        ' Replaces the template's stored connections with the single "fonte_dados" source built
        ' from rel_caminho.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' The year is passed as the raw text from the box and is never empty here because of the
        ' check above.
        report("exercicio") = TxtExercicio.Text

        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub
End Class
