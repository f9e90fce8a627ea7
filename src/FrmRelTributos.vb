Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

''' <summary>
''' Prints the tax report for one fiscal year: the click handler requires a year, loads the
''' template, swaps in the program's connection, sets user and year, then compiles and shows it.
''' Keystrokes for which SoNumeros returns 0 are discarded.
''' </summary>
Public Class FrmRelTributos

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim report As StiReport = New StiReport()
        report.Load(wk_caminho_rel & "\rel_tributos.mrt")

        ' Drops connections stored in the template so only the one built from rel_caminho is used.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("wexercicio").Value = TxtExercicio.Text

        report("exercicio") = TxtExercicio.Text

        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub
End Class
