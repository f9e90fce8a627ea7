Imports Stimulsoft.Report

Public Class FrmRelLogOperacoes
    ''' <summary>
    ''' Load calls AlimentaUsuario on this object, and each click on Button1 calls its delete and
    ''' generate methods, all on the same instance for the form's lifetime.
    ''' </summary>
    Protected objRelLogOperacoes As New dbRelLogOperacoes

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Compares the days only: both pickers start at the time they were created, the final
        ' one a moment before the initial one. Equal days pass.
        If TxtDataFinal.Value.Date < TxtDataInicial.Value.Date Then
            MsgBox("Data Final Menor que Data Inicial")
            Exit Sub
        End If

        Dim rnd As New Random

        ' Runs with the logged-in user's code before any generation step.
        objRelLogOperacoes.Deletar_LogOperacoes(WkCodUsuario)

        ' Next(999) yields 0 through 998. The same number goes to all three generation calls in
        ' this click.
        Dim wrandomico As Integer = rnd.Next(999)

        PictureCarregando.Visible = True
        ' The calls below run on the UI thread and block painting, so Refresh is needed to show
        ' the indicator and status now rather than after the handler ends.
        PictureCarregando.Refresh()
        lblStatus.Text = "gerando.."
        lblStatus.Refresh()

        If CmbTipo.Text = "" Or CmbTipo.Text = "Todos" Or CmbTipo.Text = "Cancelada(s)" Then

            lblStatus.Text = "gerando cancelamentos.."
            lblStatus.Refresh()
            objRelLogOperacoes.GerarCancelamento(TxtDataInicial.Value, TxtDataFinal.Value, wrandomico, CmbUsuario.Text,
                                                 CInt(CmbUsuario.SelectedValue))
        End If
        If CmbTipo.Text = "" Or CmbTipo.Text = "Todos" Or CmbTipo.Text = "Inscrita(s)" Then
            lblStatus.Text = "gerando inscrições.."
            lblStatus.Refresh()
            objRelLogOperacoes.GerarInscricoes(TxtDataInicial.Value, TxtDataFinal.Value, wrandomico, CmbUsuario.Text,
                                               CInt(CmbUsuario.SelectedValue))
        End If
        If CmbTipo.Text = "" Or CmbTipo.Text = "Todos" Or CmbTipo.Text = "Paga(s)" Then
            lblStatus.Text = "gerando baixas.."
            lblStatus.Refresh()
            objRelLogOperacoes.GerarPagamentos(TxtDataInicial.Value, TxtDataFinal.Value, wrandomico, CmbUsuario.Text,
                                               CInt(CmbUsuario.SelectedValue))
        End If
        lblStatus.Text = "Fim"
        lblStatus.Refresh()
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        Dim rel As New StiReport

        rel.Load(wk_caminho_rel & "\rel_log_operacoes.mrt")

        ' Clearing first leaves only the "fonte_dados" connection built from rel_caminho.
        rel.Dictionary.Databases.Clear()
        rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados",
                                                                                     rel_caminho, False))
        Dim band As Stimulsoft.Report.Components.StiDataBand = CType(rel.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim objSource As Stimulsoft.Report.Dictionary.StiSqlSource = CType(band.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
        ' Throws if the layout has no "DataBand1" or its source is not an SQL source.
        objSource.CommandTimeout = 120

        rel.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario
        rel.Dictionary.Variables("wdataini").Value = CStr(TxtDataInicial.Value.Date)
        rel.Dictionary.Variables("wdatafin").Value = CStr(TxtDataFinal.Value.Date)
        rel.Dictionary.Variables("wtipo").Value = CmbUsuario.Text
        rel("wkusuario") = WkCodUsuario

        rel.Compile()
        rel.Show()
    End Sub


    Private Sub CmbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipo.SelectedIndexChanged

    End Sub

    Private Sub CmbTipo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTipo.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbTipo.SelectedIndex = -1
        End If
    End Sub

    Private Sub FrmRelLogOperacoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objRelLogOperacoes.AlimentaUsuario()
        CmbUsuario.SelectedValue = -1
    End Sub

    Private Sub CmbUsuario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUsuario.SelectedIndexChanged

    End Sub

    Private Sub CmbUsuario_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbUsuario.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' After Delete, Text is "" and SelectedValue is Nothing, which CInt turns into 0 in
            ' the generation calls.
            CmbUsuario.SelectedIndex = -1
        End If
    End Sub
End Class
