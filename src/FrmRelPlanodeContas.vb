Imports Stimulsoft.Report
''' <summary>
''' Prints the chart-of-accounts report for one fiscal year. The print click requires a year, loads
''' the template and swaps in the application's data source. It then passes the user and year as
''' variables, and compiles and shows the report.
''' </summary>
Public Class FrmRelPlanodeContas

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim report As New StiReport
        report.Load(wk_caminho_rel & "\rel_plano_contas.mrt")

        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The year is passed as the typed text, unconverted, and MaxLength limits it to four
        ' characters.
        report("exercicio") = TxtExercicio.Text

        report.Compile()
        report.Show()

    End Sub

    ''' <summary>
    ''' A zero from SoNumeros rejects the key, so setting Handled drops it.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub
End Class
