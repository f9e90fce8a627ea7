' A Windows form that filters a contributor log by period, user and contributor, then shows a
' Stimulsoft report. On load it fills the user and contributor combos from objLog, clears both
' selections and sets the start date to the first day of the current month. The contributor code
' text box and combo mirror each other through their change and leave events. Printing loads the
' report template, points its data source at the configured connection, sets the period variables,
' replaces the SQL behind DataBand1, applies a sort and displays the result.
Imports Stimulsoft.Report

Public Class FrmRelAprovaContribuinte

    ''' <summary>
    ''' Shared log data object that supplies the rows for both combo boxes.
    ''' </summary>
    Dim objLog As New dbContribuinteLog

#Region "FUNÇÕES"
    Private Sub LimparContribuinte()
        TxtContribuinte.Clear()
        ' Setting SelectedValue to -1 is how this form clears a combo selection, here and in both
        ' Delete-key handlers.
        CmbContribuinte.SelectedValue = -1
    End Sub

    Public Sub SetarPeriodoInicial()
        ' Joins the current year and month with "-01", so a month of 3 parses as year-3-01, the
        ' first day of that month.
        txtPeriodoInicial.Value = CDate(DateTime.Now.Year & "-" & DateTime.Now.Month & "-01")
    End Sub

    Private Sub AlimentarComboUsuario()
        Dim dt As DataTable = objLog.BuscarUsuarios
        ' The combo is only bound when rows exist, so an empty result leaves its previous data
        ' source in place.
        If dt.Rows.Count > 0 Then
            CmbUsuario.DataSource = dt.DefaultView
            CmbUsuario.ValueMember = "id"
            CmbUsuario.DisplayMember = "usuario"
        End If
    End Sub

    Private Sub AlimentarComboContribuinte()
        Dim dt As DataTable = objLog.BuscarContribuintes
        If dt.Rows.Count > 0 Then
            CmbContribuinte.DataSource = dt.DefaultView
            CmbContribuinte.ValueMember = "codigo"
            CmbContribuinte.DisplayMember = "nome"
        End If
    End Sub


#End Region

#Region "EVENTOS"

#Region "CONTRIBUINTE"

    Private Sub TxtContribuinte_Leave(sender As Object, e As EventArgs) Handles TxtContribuinte.Leave
        Try
            ' Non-numeric text makes CInt throw, and the catch clears both the text box and the
            ' combo.
            CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
        Catch ex As Exception
            LimparContribuinte()
        End Try
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        Try
            ' Emptying the code also clears the combo, keeping both controls in step.
            If TxtContribuinte.Text = "" Then
                LimparContribuinte()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbUsuario_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbUsuario.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbUsuario.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedValue = -1
            LimparContribuinte()
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Copies the chosen code into the text box; the empty Catch swallows conversion
            ' errors, such as when no value is selected.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Repeats the sync when the combo's text changes, not only its index.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

#End Region

#End Region

    Private Sub FrmRelAprovaContribuinte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combos are bound before their selections are reset, and the start date is set last.
        AlimentarComboUsuario()
        CmbUsuario.SelectedValue = -1
        AlimentarComboContribuinte()
        LimparContribuinte()
        SetarPeriodoInicial()
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Zero means no filter, because the query's CASE tests for 0.
        Dim codContribuinte As Integer = 0
        Dim codUsuario As Integer = 0

        If TxtContribuinte.Text <> "" Then
            If Not Integer.TryParse(TxtContribuinte.Text, codContribuinte) Then
                MessageBox.Show("Código de contribuinte inválido.")
                Exit Sub
            End If
        End If

        ' With no user selected, codUsuario stays 0 and every user matches.
        If CmbUsuario.SelectedValue <> Nothing Then
            codUsuario = CInt(CmbUsuario.SelectedValue)
        End If

        Dim objReport As New StiReport()

        objReport.Load(wk_caminho_rel + "\rel_contribuinte_importacao_log.mrt")
        ' Replaces the template's connections with one named fonte_dados built from rel_caminho.
        objReport.Dictionary.Databases.Clear()
        objReport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))


        ' Define as variáveis locais de usuário e data 
        objReport.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) + "-" + WkUsuario
        ' Year, month and day are joined without zero padding.
        objReport.Dictionary.Variables("periodoInicial").Value = CStr(txtPeriodoInicial.Value.Year) + "-" + CStr(txtPeriodoInicial.Value.Month) + "-" + CStr(txtPeriodoInicial.Value.Day)
        objReport.Dictionary.Variables("periodoFinal").Value = CStr(txtPeriodoFinal.Value.Year) + "-" + CStr(txtPeriodoFinal.Value.Month) + "-" + CStr(txtPeriodoFinal.Value.Day)

        ' The SQL text behind this data band is replaced further down.
        Dim sourceBand As Stimulsoft.Report.Components.StiDataBand = objReport.GetComponentByName("DataBand1")
        Dim sqlCmd As Stimulsoft.Report.Dictionary.StiSqlSource = sourceBand.DataSource

        Dim strSQL As String = ""
        strSQL = "SELECT C.data, C.usuario, UPPER (U.usuario) AS UsuarioNome, C.contribuinte, CB.nome AS ContribuinteNome, C.cadastro, C.contribuinte_status, C.cad_fiscal_status, C.log_mensagem " +
                "FROM [dbo].[tb_contribuinte_log] C INNER JOIN [dbo].[tb_usuario] U ON C.usuario = U.id " +
                                                   "INNER JOIN [dbo].[tb_contribuinte] CB ON C.contribuinte = CB.codigo " +
                "WHERE (C.data BETWEEN '" & txtPeriodoInicial.Value.Year & "-" & txtPeriodoInicial.Value.Month & "-" & txtPeriodoInicial.Value.Day & " 00:00:00' " +
                "AND '" & txtPeriodoFinal.Value.Year & "-" & txtPeriodoFinal.Value.Month & "-" & txtPeriodoFinal.Value.Day & " 23:59:59') " +
                "AND C.usuario = CASE WHEN " + CStr(codUsuario) + " = 0 THEN C.usuario ELSE	" + CStr(codUsuario) + " END " +
                "AND C.contribuinte = CASE WHEN " + CStr(codContribuinte) + " = 0 THEN C.contribuinte ELSE " + CStr(codContribuinte) + " END"

        ' The first checked box wins; if none is checked, the template's own sort stays.
        If chkData.Checked Then
            sourceBand.Sort = {"ASC", "data"}
        ElseIf chkContribuinteNome.Checked Then
            sourceBand.Sort = {"ASC", "ContribuinteNome"}
        ElseIf chkContribuinteCod.Checked Then
            sourceBand.Sort = {"ASC", "contribuinte"}
        ElseIf chkUsuario.Checked Then
            sourceBand.Sort = {"ASC", "usuario"}
        End If

        sqlCmd.SqlCommand = strSQL

        ' The report is compiled with the changed dictionary and SQL before Show opens it in the
        ' viewer.
        objReport.Compile()
        objReport.Show()

    End Sub
End Class
