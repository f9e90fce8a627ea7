' Builds and shows a property report from a saved Stimulsoft template. The print button attaches a
' SQL data source, passes the current user and the required exercise year, and switches to a
' filtered mode when a construction-area range is given. Both area boxes are passed to
' TextBoxMoeda on every text change.
Imports Arrecadacao.Utils
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components


Public Class FrmRelImovelMetros

    Private Sub Btimprimir_Click(sender As Object, e As EventArgs) Handles Btimprimir.Click
        Dim rptReport As StiReport
        Dim dpdDicionario As StiDatabase
        rptReport = New StiReport()

        rptReport.Load(wk_caminho_rel & "\" & "rel_endereco_imovel.mrt")
        'Limpo Dictionary pois o mesmo é salvo no padrão.
        rptReport.Dictionary.Databases.Clear()

        ' After the clear above, this fonte_dados source is the only connection the report holds.
        dpdDicionario = New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho,
        (False))
        rptReport.Dictionary.Databases.Add(dpdDicionario)

        rptReport.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        If TxtExercicio.Text = "" Then
            ' A blank year stops here, leaving focus on the box and showing no report.
            MsgBox("Exercício obrigatório!", MsgBoxStyle.Critical)
            TxtExercicio.Focus()
            Return
        End If

        If TxtExercicio.Text <> "" Then
            rptReport("condicao") = "0"
            rptReport("exercicio") = TxtExercicio.Text

            ' The range applies only when both bounds differ from "0,00". If either bound is zero,
            ' condicao stays "0" and only the year filters.
            If txtContrucaoInicial.Text <> "0,00" And txtContrucaoFinal.Text <> "0,00" Then
                rptReport("condicao") = "1"
                rptReport("constru_inici") = Convert.ToDecimal(txtContrucaoInicial.Text)
                rptReport("constru_final") = Convert.ToDecimal(txtContrucaoFinal.Text)
            End If
        End If

        rptReport.Compile()
        rptReport.Show()
    End Sub

    Private Sub txtContrucaoInicial_TextChanged(sender As Object, e As EventArgs) Handles txtContrucaoInicial.TextChanged
        TextBoxMoeda(txtContrucaoInicial)
    End Sub

    Private Sub txtContrucaoFinal_TextChanged(sender As Object, e As EventArgs) Handles txtContrucaoFinal.TextChanged
        TextBoxMoeda(txtContrucaoFinal)
    End Sub
End Class
