Imports Stimulsoft.Report

''' <summary>
''' Prints the financial statistics report. On load, the shared objCadastroFinanceiro runs
''' AlimentaSistema. The print button checks the year, loads the template, replaces its connections
''' with one SQL source and sets the user stamp and parameters. It then compiles the report and
''' shows it.
''' </summary>
Public Class FrmRelEstatisticaFinanceira

    Public objCadastroFinanceiro As New dbEstatistica_Financeira

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        If txtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim report As New StiReport

        report.Load(wk_caminho_rel & "\rel_estatistica_financeira.mrt")

        ' Drops the connections saved in the template, so the report reads only from the
        ' rel_caminho source added next.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados",
                                                                                        "fonte_dados",
                                                                                        rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        report("exercicio") = txtExercicio.Text
        report("sistema") = cmbSistema.SelectedValue

        report.Compile()
        ' After Compile, these variables get the typed year and the system's visible text, while
        ' the earlier values passed the year and SelectedValue.
        report("VarExercicio") = txtExercicio.Text
        report("VarSistema") = cmbSistema.Text
        report.Show()

    End Sub

    Private Sub FrmRelCadastro_Financeiro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objCadastroFinanceiro.AlimentaSistema()
    End Sub

    Private Sub txtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim whand As Int16
        whand = Asc(e.KeyChar)
        whand = SoNumeros(whand)
        ' A zero from SoNumeros means the key is rejected, and Handled keeps the character out of
        ' the box.
        If whand = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
