' Checks the form's date range, then loads a Stimulsoft report template, points it at the
' connection in rel_caminho, and fills its variables and title from the form's options. It then
' compiles and shows the report, building a new one on each click.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Public Class FrmRelCadastroFiscalAbertura

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Only the Date parts are compared, so the time of day never blocks equal dates.
        If dtpDataInicial.Value.Date > dtpDataFinal.Value.Date Then
            MsgBox("Data inicial não pode ser maior que a data final!", MsgBoxStyle.Exclamation)
            dtpDataInicial.Focus()
            Exit Sub
        End If

        Dim stilext As New StiReport

        stilext.Load(wk_caminho_rel & "\rel_cadastro_fiscal_abertura.mrt")

        ' Clearing first leaves fonte_dados as the only connection in the dictionary.
        stilext.Dictionary.Databases.Clear()

        stilext.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        stilext.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        Dim txtTitulo As StiText
        txtTitulo = stilext.GetComponentByName("Text7")


        If RaNome.Checked Then
            stilext("ordenacao") = "1"
        Else
            stilext("ordenacao") = "0"
        End If

        ' When RaAbertura is checked, tipoRel is "0" with the abertura title, otherwise "1" with
        ' the encerramento title.
        If RaAbertura.Checked Then
            stilext("tipoRel") = "0"
            txtTitulo.Text.Value = "Relação de Cadastro Fiscal com Abertura de " & Me.dtpDataInicial.Text & " à " & Me.dtpDataFinal.Text
        Else
            stilext("tipoRel") = "1"
            txtTitulo.Text.Value = "Relação de Cadastro Fiscal com Encerramento de " & Me.dtpDataInicial.Text & " à " & Me.dtpDataFinal.Text
        End If

        stilext("DataInicial") = Me.dtpDataInicial.Value.ToShortDateString
        stilext("DataFinal") = Me.dtpDataFinal.Value.ToShortDateString

        ' Compiling comes after every variable and the title are set.
        stilext.Compile()
        stilext.Show()
    End Sub
End Class
