' Shows a Stimulsoft report for the value typed in TxtExercicio, loading its template from the
' report folder and binding it to the shared connection string. The key handler lets through only
' the keys that ValidaTextBox.SoNumeros accepts.
Imports Stimulsoft.Report

Public Class FrmRelInclusaoDivida
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim Wk_Exercicio As String

        Wk_Exercicio = Trim(TxtExercicio.Text)

        If Wk_Exercicio = "" Then
            MsgBox("Exercício Obrigatório!")
            TxtExercicio.Clear()
            TxtExercicio.Focus()
            Exit Sub
        End If

        Dim rel As StiReport = New StiReport
        rel.Load(wk_caminho_rel & "\rel_inclusao_divida.mrt")

        ' Clearing the template's stored connections leaves rel_caminho as the report's only
        ' source. usuario is filled before Compile, so the compiled report carries it.
        rel.Dictionary.Databases.Clear()
        rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        rel("exercicio_inclusao") = Wk_Exercicio
        rel.Compile()
        rel("inclusao_exercicio") = Wk_Exercicio

        rel.Show()

    End Sub

    Private Sub TxtExercicio_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
