' Builds and previews the rel_alvaras_emitidos report when the print button is clicked, passing it
' the year typed in TxtExercicio and WkUsuario.
Imports Stimulsoft.Report

Public Class FrmRelAlvarasEmitidos
    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click

        Dim W_Report As StiReport

        W_Report = New StiReport
        W_Report.Load(wk_caminho_rel & "\rel_alvaras_emitidos.mrt")

        ' Clearing first makes fonte_dados, built from rel_caminho, the report's only connection,
        ' so any connection saved in the template is dropped.
        W_Report.Dictionary.Databases.Clear()
        W_Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        W_Report("exercicio") = TxtExercicio.Text
        W_Report.Dictionary.Variables("usuario").Value = WkUsuario

        W_Report.Compile()
        W_Report.Show()

    End Sub

End Class
