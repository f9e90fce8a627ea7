' Checks the date range, then loads the process report layout, points its SQL source at
' rel_caminho, passes the user and dates, and compiles and shows it.
Imports Stimulsoft.Report

Public Class FrmRelRelacaoProcessos

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click

        ' Only the dates are compared, so equal dates pass.
        If TxtDataFin.Value.Date < TxtDataIni.Value.Date Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If

        Dim rel As New StiReport
        rel.Load(wk_caminho_rel & "\rel_processos.mrt")

        ' Clearing first keeps the layout's saved connection from being used.
        rel.Dictionary.Databases.Clear()
        rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        rel.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        rel.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text

        rel("dataini") = TxtDataIni.Text
        rel("datafim") = TxtDataFin.Text

        rel.Compile()
        rel.Show()

    End Sub
End Class
