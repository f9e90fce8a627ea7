' Shows notifications in a grid that is reloaded through dbNotificacaoConsulta each time the form
' is activated. Button5 opens the rel_notificacao_aviso report for the focused row.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid

Imports System.Data.OleDb
Imports Stimulsoft.Report

Imports MySql.Data.MySqlClient

Public Class FrmNotificacaConsulta

    Protected objNotificacaoConsulta As New dbNotificacaoConsulta

    Private Sub FrmNotificacaConsulta_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        objNotificacaoConsulta.AlimentaGrid(GridConsulta, GridView1)
    End Sub

    Private Sub FrmNotificacaConsulta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If GridView1.RowCount > 0 AndAlso GridView1.GetFocusedRowCellValue("id") IsNot Nothing Then
            Dim rel_principal As New Stimulsoft.Report.StiReport
            rel_principal.Load(wk_caminho_rel + "\rel_notificacao_aviso.mrt")
            rel_principal.Dictionary.Databases.Clear()
            rel_principal.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            rel_principal.Item("wid") = Val(GridView1.GetFocusedRowCellValue("id").ToString)

            rel_principal.Compile()
            rel_principal.Show()
        End If
    End Sub
End Class
