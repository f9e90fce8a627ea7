Public Class FrmRelIptuSecao

    ''' <summary>
    ''' Its AlimentaLogradouro is called when the form loads.
    ''' </summary>
    Protected objIptu_secao As New dbReIptuSecao

    Private Sub FrmRelCadastroSecao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objIptu_secao.AlimentaLogradouro()
    End Sub

    ''' <summary>
    ''' An exercicio is required. The report template's data connections are replaced by a single
    ''' fonte_dados connection built from rel_caminho, and the user variable is set before the
    ''' filters are passed.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        '03/08/2017 - Adicionei o exercicio porque agora Matricula é por exercicio

        If txtExercicio.Text = "" Then
            MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
        Else
            Dim objRelatorio As New Stimulsoft.Report.StiReport
            objRelatorio.Load(wk_caminho_rel + "\rel_iptu_secao.mrt")
            objRelatorio.Dictionary.Databases.Clear()

            objRelatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

            objRelatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

            ' With a selection, condicao 0 sends the chosen logradouro. With none, condicao 1
            ' sends no logradouro value and only exercicio.
            If cmbLogradouro.SelectedIndex > -1 Then

                objRelatorio("condicao") = 0
                objRelatorio("logradouro") = cmbLogradouro.SelectedValue
                objRelatorio("exercicio") = txtExercicio.Text
            Else
                objRelatorio("condicao") = 1
                objRelatorio("exercicio") = txtExercicio.Text
            End If

            objRelatorio.Compile()
            objRelatorio.Show()

        End If

    End Sub
End Class
