' Prints the taxes report for one required fiscal year. The click handler rejects an empty year,
' loads the template, swaps in the fonte_dados connection, passes the user and year, then compiles
' and shows the report. The key handler blocks any keystroke that SoNumeros turns into 0.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelTributos
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim relatorio As New StiReport()
        relatorio.Load(wk_caminho_rel & "\rel_tributos.mrt")

        relatorio.Dictionary.Databases.Clear()
        relatorio.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        relatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The year is set both in the dictionary variable wexercicio and in the report's exercicio
        ' value.
        relatorio.Dictionary.Variables("wexercicio").Value = TxtExercicio.Text
        relatorio("exercicio") = TxtExercicio.Text
        relatorio.Compile()
        relatorio.Show()
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub
End Class
