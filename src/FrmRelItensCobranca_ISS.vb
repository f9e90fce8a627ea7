' Prints the billing items report for one fiscal year typed by the user. The print handler checks
' that the text parses as an integer, then loads the template and rebinds its connection. It
' replaces the band SQL with a query filtered by that year and shows the preview.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Public Class FrmRelItensCobranca_ISS

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        If TxtExercicio.Text <> "" Or TxtExercicio.Text <> Nothing Then

            Dim exercicio As Integer
            ' Text that is not a number stops here, before any report is loaded.
            If Not Integer.TryParse(TxtExercicio.Text, exercicio) Then
                MessageBox.Show("Por favor, digite o exercicio")
                Exit Sub
            End If

            Dim report As New StiReport
            report.Load(wk_caminho_rel + "\rel_itens_cobranca_iss.mrt")
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

            report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

            Dim Data_band As StiDataBand = report.GetComponentByName("DataBand1")
            Dim data_band_source As StiSqlSource = Data_band.DataSource
            Dim sql As String = ""

            ' The CASE maps tipo_cobranca 0 to "0 - Percentual" and any other value to "1 - Valor
            ' Fixo". The LEFT JOIN matches tributes on system, tribute and year, so an item with
            ' no match still appears, with a null descricao_tributo.
            sql = "SELECT i.sistema,i.tributo,i.item,i.descricao AS descricao_item,i.valor,i.observacao,CASE WHEN i.tipo_cobranca=0 THEN " + _
                  "'0 - Percentual' ELSE '1 - Valor Fixo' END AS tipo_cobranca,i.exercicio,t.descricao AS descricao_tributo " + _
                  "FROM tb_itens_fiscal i " + _
                  "left JOIN tb_tributos t ON t.sistema=i.sistema AND t.tributo=i.tributo AND t.exercicio=i.exercicio" + _
                  " WHERE i.exercicio = " & exercicio

            data_band_source.SqlCommand = sql

            report.Compile()
            report.Show()
        Else
            MessageBox.Show("Por favor, digite o exercicio")
            Exit Sub
        End If

    End Sub

    Private Sub FrmRelItensCobranca_ISS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts focus on the year box when the form opens, so the user can type straight away.
        TxtExercicio.Select()
    End Sub
End Class
