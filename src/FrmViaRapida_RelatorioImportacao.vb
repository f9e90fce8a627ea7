Public Class FrmViaRapida_RelatorioImportacao
    Private Sub cmbTipoImportacao_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbTipoImportacao.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.Delete Then
            cmbTipoImportacao.SelectedItem = "TODOS"
        End If
    End Sub
    Private Sub FrmViaRapida_RelatorioImportacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The text "year-month-01" built from the current date is parsed by CDate, giving the
        ' first day of the current month.
        txtPeriodoInicial.Value = CDate(DateTime.Now.Year & "-" & DateTime.Now.Month & "-01")
        cmbTipoImportacao.SelectedItem = "TODOS"

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        ''---CRIANDO VARIÁVEL DO TIPO STIREPORT
        Dim report As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport
        ''---CARREGANDO RELATÓRIO
        report.Load(wk_caminho_rel & "\rel_viarapida_importacao.mrt")
        '---LIMPANDO DICIONÁRIO DO RELATÓRIO

        report.Dictionary.Databases.Clear()
        ''---ADICIONANDO UM BANCO DE DADOS
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados",
                                       "fonte_dados", rel_caminho, False))
        ''---ADICIONANDO VARIÁVEL
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' Mid assumes the picker text is dd/MM/yyyy: characters 7–10 are the year, 4–5 the month
        ' and 1–2 the day, reordered to yyyy-MM-dd for display in the report.
        report.Dictionary.Variables("periodoInicial").Value = Mid(txtPeriodoInicial.Text, 7, 4) & "-" & Mid(txtPeriodoInicial.Text, 4, 2) & "-" & Mid(txtPeriodoInicial.Text, 1, 2)
        report.Dictionary.Variables("periodoFinal").Value = Mid(txtPeriodoFinal.Text, 7, 4) & "-" & Mid(txtPeriodoFinal.Text, 4, 2) & "-" & Mid(txtPeriodoFinal.Text, 1, 2)

        '---CRIANDO OBJETO PARA CONSULTAR O RELATÓRIO
        Dim frmDataBand As Stimulsoft.Report.Components.StiDataBand
        '---PEGANDO O DATABAND DA VIA RAPIDA
        frmDataBand = report.GetComponentByName("DataBand1")
        '---OBTENDO A FONTE DE DADOS SQL DO DATABAND

        Dim obj_sql_relatorio As Stimulsoft.Report.Dictionary.StiSqlSource = frmDataBand.DataSource

        '---CRIANDO VARIÁVEL PARA A STRING DE BUSCA DO RELATÓRIO
        Dim Sql As String = ""

        ''---TRECHO DA QUERY QUE CONSULTA OS DADOS
        Sql = "SELECT [dbo].[tb_viaRapida_log].[data_importacao], " _
                   & "[dbo].[tb_viaRapida_log].[cpfcnpj], " _
                   & "[dbo].[tb_viaRapida_log].[cadastro], " _
                   & "[dbo].[tb_viaRapida_log].[contribuinte], " _
                   & "[dbo].[tb_cadastro_fiscal].[razaosocial], " _
                   & "[dbo].[tb_viaRapida_log].[log], " _
                   & "[dbo].[tb_viaRapida_log].[log_tipo] " _
                   & "FROM [dbo].[tb_viaRapida_log] INNER JOIN [dbo].[tb_cadastro_fiscal] ON [dbo].[tb_viarapida_log].[cpfcnpj] = [dbo].[tb_cadastro_fiscal].[cpfcnpj] " _
                    & "WHERE ([dbo].[tb_viaRapida_log].[data_importacao] BETWEEN '" & txtPeriodoInicial.Value.Year & "-" & txtPeriodoInicial.Value.Month & "-" & txtPeriodoInicial.Value.Day & " 00:00:00' AND '" & txtPeriodoFinal.Value.Year & "-" & txtPeriodoFinal.Value.Month & "-" & txtPeriodoFinal.Value.Day & " 23:59:59')"

        If cmbTipoImportacao.SelectedItem <> "TODOS" Then
            Sql = Sql & (" AND [dbo].[tb_viaRapida_log].[log_tipo] = '" & cmbTipoImportacao.SelectedItem & "'")
        End If

        ' Only the first checked box, in the order data, contribuinte, cadastro, razaosocial, sets
        ' the sort. With none checked, the template's own sort stays.
        If chkData.Checked Then
            frmDataBand.Sort = {"ASC", "data_importacao"}
        Else
            If chkContribuinte.Checked Then
                frmDataBand.Sort = {"ASC", "contribuinte"}
            Else
                If chkCadastro.Checked Then
                    frmDataBand.Sort = {"ASC", "cadastro"}
                Else
                    If chkRazaoSocial.Checked Then
                        frmDataBand.Sort = {"ASC", "razaosocial"}
                    End If
                End If
            End If
        End If

        ' The query is assigned only after every filter has been appended. The BETWEEN spans from
        ' 00:00:00 of the start day to 23:59:59 of the end day.
        obj_sql_relatorio.SqlCommand = Sql

        report.Compile()
        report.Show()
    End Sub
End Class
