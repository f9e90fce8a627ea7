Imports Stimulsoft.Report

''' <summary>
''' Prints the conference report: the print click loads a report template, replaces its data source
''' with a SQL connection, passes the user, module and year, then compiles and shows it. The load
''' handler preselects the first module, and the key handler filters what can be typed as the year.
''' </summary>
Public Class FrmRelConferenciaISSTX

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only emptiness is checked, so a year shorter than four digits still reaches the report.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Return
        End If

        Dim report As StiReport
        report = New StiReport
        report.Load(CadSis.wk_caminho_rel & "\" & "rel_conferencia_isstx.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' The position in the list is passed, so the third entry sends 2 even though its label
        ' starts with 4.
        report("sistema") = CmbModulo.SelectedIndex
        report("exercicio") = TxtExercicio.Text

        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' Characters that SoNumeros maps to zero are discarded before they reach the text box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub FrmRelConferenciaISSTX_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CmbModulo.SelectedIndex = 0
    End Sub
End Class
