''' <summary>
''' Lists notices from dbNotificacaoConsulta in the grid and prints the focused row with the
''' rel_notificacao_aviso.mrt template. The grid is refilled every time the form is activated.
''' Printing passes the row's id to the report as the wid variable.
''' </summary>
Public Class FrmNotificacaConsulta

    Protected objNotificacaoConsulta As New dbNotificacaoConsulta


    Private Sub FrmNotificacaConsulta_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        objNotificacaoConsulta.AlimentaGrid(GridConsulta, GridView1)
    End Sub

    Private Sub FrmNotificacaConsulta_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' With an empty grid, or the auto-filter row focused, there is no row to print.
        If GridView1.RowCount > 0 AndAlso GridView1.GetFocusedRowCellValue("id") IsNot Nothing Then
            Dim report As New Stimulsoft.Report.StiReport
            report.Load(wk_caminho_rel + "\rel_notificacao_aviso.mrt")
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho))
            report("wid") = Val(GridView1.GetFocusedRowCellValue("id").ToString)

            report.Compile()
            report.Show()
        End If
    End Sub
End Class
