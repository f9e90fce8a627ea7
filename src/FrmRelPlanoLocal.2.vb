' Loads the rel_plano_local report template, points its data source at CadSis.rel_caminho, passes
' the current user and the typed exercicio, then compiles and shows it. The text box accepts only
' keystrokes that ValidaTextBox.SoNumeros lets through.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelPlanoLocal

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim report As New StiReport()
        report.Load(CadSis.wk_caminho_rel + "\" + "rel_plano_local.mrt")

        ' Clearing the template's saved databases leaves only the fonte_dados connection added
        ' next, so that name must match the template's data source.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        report("exercicio") = TxtExercicio.Text

        report.Compile()
        report.Show()

    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key, and setting Handled drops that key.
        i = Arrecadacao.ValidaTextBox.SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
