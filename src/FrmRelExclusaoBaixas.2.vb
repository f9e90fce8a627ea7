''' <summary>
''' Prints the rows of tb_extorno_baixa through a Stimulsoft report, joined to their tb_sistemas,
''' tb_contribuinte and tb_usuario rows, and optionally limited to a range of dt_exclusao. The start
''' and end dates come either from text boxes or from two date pickers. The text boxes take keys
''' SoNumeros accepts and insert slashes as the user types. Each picker copies its text into its box
''' on every change. The print handler checks the pair, loads the template and points it at the
''' program's connection, then passes the user and the dates as report variables and replaces
''' DataBand1's query before showing the report.
''' </summary>
Public Class FrmRelExclusaoBaixas
    Private Sub btnImpirmir_Click(sender As System.Object, e As System.EventArgs) Handles btnImpirmir.Click

        ' The dates are optional only as a pair. With both boxes empty, the checks are skipped and
        ' every row is listed. Once either box is filled, both must be present, parse as dates and
        ' be in order. Each failure shows a message, focuses the matching picker and leaves the
        ' handler without printing.
        If txtDataInicial.Text <> "" Or txtDataFinal.Text <> "" Then

            If txtDataInicial.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtDataInicial.Focus()
                Exit Sub
            End If

            If txtDataFinal.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtDataFinal.Focus()
                Exit Sub
            End If

            If IsDate(txtDataInicial.Text) = False Then
                MsgBox("Data Inicial inválida!")
                dtDataInicial.Focus()
                Exit Sub
            End If

            If IsDate(txtDataFinal.Text) = False Then
                MsgBox("Data Final inválida!")
                dtDataFinal.Focus()
                Exit Sub
            End If

            ' A start later than the end is refused here, so the query below never receives an
            ' inverted range.
            If CDate(txtDataInicial.Text) > CDate(txtDataFinal.Text) Then
                MsgBox("Data inicial não pode ser menor que a data final!")
                dtDataInicial.Focus()
                Exit Sub
            End If
        End If

        Dim report As New Stimulsoft.Report.StiReport
        report.Load(CadSis.wk_caminho_rel & "\rel_exclusao_baixas.mrt")

        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables.Item("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        ' The raw box texts go to data_ini and data_fin as typed, possibly empty, and not in the
        ' reformatted form the query uses.
        report.Dictionary.Variables.Item("data_ini").Value = txtDataInicial.Text
        report.Dictionary.Variables.Item("data_fin").Value = txtDataFinal.Text
        Dim sourceBand1 As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")

        Dim sqlQuery1 As Stimulsoft.Report.Dictionary.StiSqlSource = sourceBand1.DataSource
        Dim sql As String = ""

        ' The condition id IS NOT NULL holds for every row, so the date filter below can always be
        ' appended with AND. Because these are inner joins, a row whose sistema, contribuinte or
        ' id_usuario_exclusao has no match in its table is left out.
        sql = "SELECT " _
            & "tb_extorno_baixa.id, " _
            & "tb_extorno_baixa.contribuinte, " _
            & "tb_contribuinte.nome, " _
            & "tb_extorno_baixa.sistema, " _
            & "tb_sistemas.descricao, " _
            & "tb_extorno_baixa.seqsistema, " _
            & "tb_extorno_baixa.ano, " _
            & "tb_extorno_baixa.mes, " _
            & "tb_extorno_baixa.parcela, " _
            & "tb_extorno_baixa.cddivida, " _
            & "tb_extorno_baixa.cdsubdivida, " _
            & "tb_extorno_baixa.valor, " _
            & "tb_extorno_baixa.valor_pago, " _
            & "tb_extorno_baixa.vencimento, " _
            & "tb_extorno_baixa.pagamento, " _
            & "tb_extorno_baixa.id_banco_baixa, " _
            & "tb_extorno_baixa.id_usuario_baixa, " _
            & "tb_extorno_baixa.dt_exclusao, " _
            & "tb_extorno_baixa.id_usuario_exclusao, " _
            & "tb_usuario.nome AS nome_usr " _
            & "FROM " _
            & "tb_extorno_baixa " _
            & "INNER JOIN tb_sistemas ON tb_extorno_baixa.sistema = tb_sistemas.codigo " _
            & "INNER JOIN tb_contribuinte ON tb_extorno_baixa.contribuinte = tb_contribuinte.codigo " _
            & "INNER JOIN tb_usuario ON tb_extorno_baixa.id_usuario_exclusao = tb_usuario.id " _
            & "WHERE tb_extorno_baixa.id IS NOT NULL"

        ' After the checks above, a filled box means both boxes are filled, so this branch runs
        ' whenever any date was entered. Without a filter, no ORDER BY is sent.
        If txtDataInicial.Text <> "" And txtDataFinal.Text <> "" Then
            ' Each box is converted to a date and written as mm-dd-yyyy for the query.
            Dim di_dt_Ini As String = Format(CDate(txtDataInicial.Text), "MM-dd-yyyy")

            Dim di_dt_fin As String = Format(CDate(txtDataFinal.Text), "MM-dd-yyyy")

            ' Both bounds are inclusive and are sent as quoted text for the database to convert.
            sql = sql & " AND tb_extorno_baixa.dt_exclusao >= '" & di_dt_Ini & "' and tb_extorno_baixa.dt_exclusao <= '" & di_dt_fin & "' order by tb_extorno_baixa.dt_exclusao"
        End If


        sqlQuery1.SqlCommand = sql

        report.Compile()
        report.Show()

    End Sub

    Private Sub txtDataInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataInicial.KeyPress
        ' SoNumeros returns 0 for a rejected key, so the handler swallows that key and the slash
        ' step below is skipped.
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
        ' Inserts the slash after the day (length 2) and after the month (length 5). Key 8 is
        ' backspace, so deleting does not add one, nor does a rejected key.
        If (Len(txtDataInicial.Text) = 2 Or Len(txtDataInicial.Text) = 5) And key <> 8 And key <> 0 Then
            txtDataInicial.Text = txtDataInicial.Text + "/"
            txtDataInicial.SelectionStart = Len(txtDataInicial.Text) + 1
        End If
    End Sub

    Private Sub txtDataFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataFinal.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
        ' With "12" in the box and 3 typed, the slash is appended first and the caret is moved
        ' past the end. The digit then lands after the slash, so the box reads "12/3".
        If (Len(txtDataFinal.Text) = 2 Or Len(txtDataFinal.Text) = 5) And key <> 8 And key <> 0 Then
            txtDataFinal.Text = txtDataFinal.Text + "/"
            txtDataFinal.SelectionStart = Len(txtDataFinal.Text) + 1
        End If
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtDataInicial.ValueChanged
        ' Choosing a date replaces whatever was typed with the picker's displayed text. The print
        ' handler then checks that text the same way it checks typed input.
        txtDataInicial.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtDataFinal.ValueChanged
        txtDataFinal.Text = dtDataFinal.Text
    End Sub
End Class
