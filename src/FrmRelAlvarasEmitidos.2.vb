' Builds and shows a Stimulsoft report when the print button is clicked, passing the typed year
' and the current user.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Public Class FrmRelAlvarasEmitidos


    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        Dim MyReport As New StiReport
        MyReport.Load(wk_caminho_rel + "\rel_alvaras_emitidos.mrt")
        ' Clears the template's stored connections, so the report reads only from the fonte_dados
        ' connection added next.
        MyReport.Dictionary.Databases.Clear()
        Dim conexao As New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
        MyReport.Dictionary.Databases.Add(conexao)
        MyReport("exercicio") = TxtExercicio.Text
        MyReport.Dictionary.Variables("usuario").Value = WkUsuario
        MyReport.Compile()
        MyReport.Show()
    End Sub


End Class
