' Lists records between two chosen dates in a grid and prints a report for the selected row. On
' load, the form asks objConsultaDaf for the origin, which decides which of two report templates
' printing uses.
Imports System
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient

Public Class FrmConsultaDaf

    Protected objConsultaDaf As New dbConsultaDaf()
    ''' <summary>
    ''' Stays "Fiscal" until Load replaces it; any other value selects the contribuinte template.
    ''' </summary>
    Dim daf_origem As String = "Fiscal"

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' CStr on the dates formats them by the current culture.
        objConsultaDaf.AlimentaGrid(Me.DtGrid, CStr(TxtDataInicial.Value.Date), CStr(TxtDataFinal.Value.Date))
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim cod_arquivo As Double = 0
        If DtGrid.Rows.Count > 0 Then
            ' The first cell of the current row becomes the report's "id" parameter.
            cod_arquivo = CDbl(DtGrid.CurrentRow.Cells(0).Value)
            Dim report As New Stimulsoft.Report.StiReport
            If daf_origem = "Fiscal" Then
                report.Load(wk_caminho_rel & "\rel_importacao_daf.mrt")
            Else
                report.Load(wk_caminho_rel & "\rel_importacao_daf_contribuinte.mrt")
            End If
            ' Replacing the databases makes the report read through rel_caminho rather than any
            ' connection stored in the template.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            report("id") = cod_arquivo
            report.Compile()
            report.Show()
        Else
            MsgBox("Nenhum Arquivo Encontrado para Impressão!")
        End If
    End Sub

    Private Sub FrmConsultaDaf_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        daf_origem = CStr(objConsultaDaf.origem_daf())
    End Sub

End Class
