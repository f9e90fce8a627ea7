''' <summary>
''' Builds and shows an operations-log report for a date range, a chosen user and an optional
''' operation type. On the button click it checks the dates and deletes rows stored under the
''' current user's code through the shared data object. It then asks that object to generate
''' cancellation, registration and payment rows, as the type combo selects, all tagged with one
''' random number. Finally it loads a Stimulsoft template, points it at the configured connection
''' and shows it. On load the user list is filled, and pressing Delete in either combo clears its
''' selection.
''' </summary>
Public Class FrmRelLogOperacoes

    Protected objRelLogOperacoes As New dbRelLogOperacoes

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Compares the days only, so a period of one day passes.
        If TxtDataFinal.Value.Date < TxtDataInicial.Value.Date Then
            MsgBox("Data Final Menor que Data Inicial")
            Exit Sub
        End If

        Dim numero As New Random

        ' Removes earlier rows under the current user's code before new ones are generated, since
        ' the report is filtered by that same code.
        objRelLogOperacoes.Deletar_LogOperacoes(WkCodUsuario)

        ' Next(999) yields 0 to 998, and this one value goes to every generator call in this run.
        Dim Numero_Caixa = numero.Next(999)

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        lblStatus.Text = "gerando.."
        lblStatus.Refresh()

        If CmbTipo.Text = "" Or CmbTipo.Text = "Todos" Or CmbTipo.Text = "Cancelada(s)" Then
            '* gerar dados do log de cancelamento
            lblStatus.Text = "gerando cancelamentos.."
            lblStatus.Refresh()
            objRelLogOperacoes.GerarCancelamento(TxtDataInicial.Value, TxtDataFinal.Value, Numero_Caixa, CmbUsuario.Text, CInt(CmbUsuario.SelectedValue))
        End If
        If CmbTipo.Text = "" Or CmbTipo.Text = "Todos" Or CmbTipo.Text = "Inscrita(s)" Then
            '* gerar dados do log de inscrição
            lblStatus.Text = "gerando inscrições.."
            lblStatus.Refresh()
            objRelLogOperacoes.GerarInscricoes(TxtDataInicial.Value, TxtDataFinal.Value, Numero_Caixa, CmbUsuario.Text, CInt(CmbUsuario.SelectedValue))
        End If
        If CmbTipo.Text = "" Or CmbTipo.Text = "Todos" Or CmbTipo.Text = "Paga(s)" Then
            lblStatus.Text = "gerando baixas.."
            lblStatus.Refresh()
            objRelLogOperacoes.GerarPagamentos(TxtDataInicial.Value, TxtDataFinal.Value, Numero_Caixa, CmbUsuario.Text, CInt(CmbUsuario.SelectedValue))
        End If

        lblStatus.Text = "Fim"
        lblStatus.Refresh()

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        ''Imprimir Relatório
        Dim p_rel As New Stimulsoft.Report.StiReport
        p_rel.Load(wk_caminho_rel & "\rel_log_operacoes.mrt")
        p_rel.Dictionary.Databases.Clear()
        ' Replaces any connections saved in the template with a single "fonte_dados" connection
        ' built from rel_caminho.
        p_rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        Dim sqlDatabase As Stimulsoft.Report.Dictionary.StiSqlSource
        Dim databand As Stimulsoft.Report.Components.StiDataBand
        databand = p_rel.GetComponentByName("DataBand1")
        sqlDatabase = databand.DataSource
        ' The template must contain DataBand1 with a SQL source, since the band and its source are
        ' taken by name and type here, and its query gets 120 seconds.
        sqlDatabase.CommandTimeout = 120

        p_rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        p_rel.Dictionary.Variables("wdataini").Value = TxtDataInicial.Value.Date
        p_rel.Dictionary.Variables("wdatafin").Value = TxtDataFinal.Value.Date
        p_rel.Dictionary.Variables("wtipo").Value = CmbUsuario.Text
        p_rel("wkusuario") = WkCodUsuario
        p_rel.Compile()
        p_rel.Show()

    End Sub

    Private Sub CmbTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTipo.SelectedIndexChanged

    End Sub

    Private Sub CmbTipo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTipo.KeyUp

        ''kEY UP gera saida de string invalida nos textbox_text
        ''keydown nao funciona com delete
        If e.KeyCode = Keys.Delete Then
            ' Clearing the selection empties the type, which the button then treats as all types.
            CmbTipo.SelectedIndex = -1
        End If

    End Sub

    Private Sub FrmRelLogOperacoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objRelLogOperacoes.AlimentaUsuario()
        ' Starts with no user selected.
        CmbUsuario.SelectedValue = -1
    End Sub

    Private Sub CmbUsuario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUsuario.SelectedIndexChanged

    End Sub

    Private Sub CmbUsuario_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbUsuario.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbUsuario.SelectedIndex = -1
        End If
    End Sub
End Class
