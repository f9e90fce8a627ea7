' A form that produces a value-inconsistency report: on load it prepares the shared
' objInconsistencia, and each of three buttons checks a typed entry against a stored setting, runs
' one generation routine on that object and then opens the same Stimulsoft report template. The
' generation call gets the selected system, the two checkbox flags and the chosen date. Each
' report is pointed at the rel_caminho connection before it is compiled and shown.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient

Public Class FrmInconsistenciaValor
    ''' <summary>
    ''' Shared by the load handler and all three button handlers, so whatever Load sets up is what
    ''' generation uses.
    ''' </summary>
    Protected objInconsistencia As New dbInconsistenciaValor
    Private Sub FrmInconsistenciaValor_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' AlimentaSistema runs before LIMPAR, and both run before any button can be clicked.
        Call objInconsistencia.AlimentaSistema()
        Call objInconsistencia.LIMPAR()
    End Sub
    Private Sub btnGerar_Click(sender As System.Object, e As System.EventArgs) Handles btnGerar.Click
        ' Any mismatch exits before the loading image, the generation or the report.
        If InputBox("Senha:") <> My.Settings.SenhaInconsistencia Then
            MsgBox("Senha Inválida!")
            Exit Sub
        End If

        PictureCarregando.Visible = True
        ' Refresh repaints the image at once, because the generation call below blocks the UI
        ' thread and the form would not repaint before it returns.
        PictureCarregando.Refresh()

        ' Only the date part of the picker value is passed, so the time of day is dropped.
        Call objInconsistencia.Gerar_Inconsistencia(cmbSistema.SelectedValue, ChDivida.Checked, ChPagamento.Checked, TxtPagamento.Value.Date)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        ' atualiza runs only when the box is checked, after generation and before the report
        ' opens.
        If ChAtualiza.Checked Then
            Call objInconsistencia.atualiza()
        End If
        Dim _Report As New Stimulsoft.Report.StiReport
        _Report.Load(wk_caminho_rel & "\rel_inconsistencia_valor.mrt")
        ' Clearing first means the report reads from the rel_caminho connection rather than any
        ' connection stored in the .mrt file.
        _Report.Dictionary.Databases.Clear()
        Dim databs As New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
        _Report.Dictionary.Databases.Add(databs)
        _Report.Dictionary.Variables("usuario").Value = WkCodUsuario
        _Report("usuario") = WkCodUsuario
        _Report.Compile()
        _Report.Show()
    End Sub

    Public Sub atualiza()

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If InputBox("Senha:") <> My.Settings.SenhaInconsistencia Then
            MsgBox("Senha Inválida!")
            Exit Sub
        End If

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        Call objInconsistencia.Gerar_Inconsistencia1(cmbSistema.SelectedValue, ChDivida.Checked, ChPagamento.Checked, TxtPagamento.Value.Date)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Dim _Report As New Stimulsoft.Report.StiReport
        _Report.Load(wk_caminho_rel & "\rel_inconsistencia_valor.mrt")
        _Report.Dictionary.Databases.Clear()
        Dim databs As New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
        _Report.Dictionary.Databases.Add(databs)
        ' Unlike btnGerar, the variable joins code and name, so code 12 and name abc give
        ' "12-abc".
        _Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & wkusuario
        _Report("wkusuario") = WkCodUsuario
        _Report.Compile()
        _Report.Show()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If InputBox("Senha:") <> My.Settings.SenhaInconsistencia Then
            MsgBox("Senha Inválida!")
            Exit Sub
        End If

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' This handler follows the Button1_Click flow, differing only in the generation routine it
        ' calls.
        Call objInconsistencia.Gerar_Inconsistencia1Pago(cmbSistema.SelectedValue, ChDivida.Checked, ChPagamento.Checked, TxtPagamento.Value.Date)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Dim _Report As New Stimulsoft.Report.StiReport
        _Report.Load(wk_caminho_rel & "\rel_inconsistencia_valor.mrt")
        _Report.Dictionary.Databases.Clear()
        Dim databs As New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
        _Report.Dictionary.Databases.Add(databs)
        _Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & wkusuario
        _Report("wkusuario") = WkCodUsuario
        _Report.Compile()
        _Report.Show()
    End Sub

    Private Sub ChAtualiza_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChAtualiza.CheckedChanged

    End Sub
End Class
