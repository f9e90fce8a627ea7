Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelRelacaoProcessos

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        ' Only the date parts are compared, so a same-day range passes; an end date before the
        ' start shows an error and builds no report.
        If TxtDataFin.Value.Date < TxtDataIni.Value.Date Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If

        Dim report As StiReport = New StiReport()
        report.Load(wk_caminho_rel & "\rel_processos.mrt")
        ' Replaces the template's saved connections with one named fonte_dados built from
        ' rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The dates go in as the pickers' displayed short-format text, both as dictionary
        ' variables and, below, as report values.
        report.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        report.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text
        report("dataini") = TxtDataIni.Text
        report("datafim") = TxtDataFin.Text
        report.Compile()
        report.Show()

    End Sub
End Class
