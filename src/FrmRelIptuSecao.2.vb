''' <summary>
''' Builds and shows a Stimulsoft report of IPTU by section for a given exercício, optionally
''' narrowed to one logradouro. When the form loads, it calls AlimentaLogradouro on the
''' dbReIptuSecao instance it holds. The print button requires an exercício. It then loads the
''' template from wk_caminho_rel, points it at rel_caminho, sets the user and filter values, and
''' compiles and shows it.
''' </summary>
Public Class FrmRelIptuSecao
    Protected objIptu_secao As New dbReIptuSecao

    Private Sub FrmRelCadastroSecao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objIptu_secao.AlimentaLogradouro()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If txtExercicio.Text = "" Then
            MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
        Else
            Dim report As New Stimulsoft.Report.StiReport()
            report.Load(wk_caminho_rel & "\rel_iptu_secao.mrt")
            ' The databases stored in the template are cleared before "fonte_dados" is added, so
            ' the report reads through the connection string in rel_caminho.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

            Dim usuario As Stimulsoft.Report.Dictionary.StiVariable = report.Dictionary.Variables("usuario")
            usuario.Value = WkCodUsuario & "-" & WkUsuario


            ' condicao is 0 when a cmbLogradouro entry is selected, and its SelectedValue is
            ' passed as logradouro. It is 1 when nothing is selected, and logradouro is then left
            ' unset.
            If cmbLogradouro.SelectedIndex > -1 Then
                report("condicao") = 0
                report("logradouro") = cmbLogradouro.SelectedValue
                report("exercicio") = txtExercicio.Text

            Else
                report("condicao") = 1
                report("exercicio") = txtExercicio.Text
            End If

            report.Compile()
            report.Show()
        End If


    End Sub

End Class
