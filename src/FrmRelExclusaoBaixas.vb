Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components

''' <summary>
''' Prints the log of deleted payment records, optionally limited to a range of deletion dates. Each
''' date box is filled either by typing, with slashes inserted by its KeyPress handler, or by its
''' paired picker, whose ValueChanged copies the picker's text across. On print the boxes are
''' validated, then the template is loaded, connected, given the user and range, and its SQL is
''' rebuilt before the preview.
''' </summary>
Public Class FrmRelExclusaoBaixas

    Private Sub btnImpirmir_Click(sender As Object, e As EventArgs) Handles btnImpirmir.Click

        ' Filling either box makes both required. Leaving both empty skips validation and prints
        ' every deleted record.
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

            ' IsDate and CDate parse with the current culture, so any form that culture reads as a
            ' date passes here, not only dd/MM/yyyy.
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

            ' Equal start and end dates pass this check.
            If CDate(txtDataInicial.Text) > CDate(txtDataFinal.Text) Then
                MsgBox("Data inicial não pode ser menor que a data final!")
                dtDataInicial.Focus()
                Exit Sub
            End If
        End If

        Dim report As StiReport
        report = New StiReport

        report.Load(CadSis.wk_caminho_rel & "\rel_exclusao_baixas.mrt")
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        ' The raw text is passed, so both variables are empty when no range was entered.
        report.Dictionary.Variables("data_ini").Value = txtDataInicial.Text
        report.Dictionary.Variables("data_fin").Value = txtDataFinal.Text
        Dim dataBand As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim sqlSource As StiSqlSource = CType(dataBand.DataSource, StiSqlSource)

        Dim strsql As String = ""
        ' The always-true id IS NOT NULL condition lets the optional date filter be appended with
        ' AND. The inner joins drop deleted records whose system, taxpayer or deleting user has no
        ' matching row.
        strsql = "SELECT tb_extorno_baixa.id, " _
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
        & "FROM tb_extorno_baixa " _
        & "INNER JOIN tb_sistemas ON tb_extorno_baixa.sistema = tb_sistemas.codigo " _
        & "INNER JOIN tb_contribuinte ON tb_extorno_baixa.contribuinte = tb_contribuinte.codigo " _
        & "INNER JOIN tb_usuario ON tb_extorno_baixa.id_usuario_exclusao = tb_usuario.id " _
        & "WHERE tb_extorno_baixa.id IS NOT NULL"

        If txtDataInicial.Text <> "" And txtDataFinal.Text <> "" Then

            ' Each box is parsed as a date and written month first. For example, "05/03/2024" becomes
            ' "03-05-2024", the month-first text placed in the query.
            Dim WKDataRef As String = Format(CDate(txtDataInicial.Text), "MM-dd-yyyy")

            Dim WKDataRef1 As String = Format(CDate(txtDataFinal.Text), "MM-dd-yyyy")

            ' Results are ordered by deletion date only when filtered.
            strsql = strsql & " AND tb_extorno_baixa.dt_exclusao >= '" & WKDataRef & "' and tb_extorno_baixa.dt_exclusao <= '" & WKDataRef1 & "' order by tb_extorno_baixa.dt_exclusao"

        End If
        sqlSource.SqlCommand = strsql
        report.Compile()
        report.Show()

    End Sub

    Private Sub txtDataInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataInicial.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
        ' At two or five characters, just after the day or month, a slash is appended before the
        ' typed key is inserted, so typing 1, 2, 0 gives "12/0". Key code 8 (backspace) is
        ' excluded so that deleting does not add slashes.
        If ((Len(txtDataInicial.Text) = 2) Or (Len(txtDataInicial.Text) = 5)) And Tecla <> 8 And Tecla <> 0 Then
            txtDataInicial.Text = txtDataInicial.Text & "/"
            ' Puts the caret after the appended slash so the pending key lands behind it.
            txtDataInicial.SelectionStart = Len(txtDataInicial.Text) + 1
        End If
    End Sub
    Private Sub txtDataFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataFinal.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
        If ((Len(txtDataFinal.Text) = 2) Or (Len(txtDataFinal.Text) = 5)) And Tecla <> 8 And Tecla <> 0 Then
            txtDataFinal.Text = txtDataFinal.Text & "/"
            txtDataFinal.SelectionStart = Len(txtDataFinal.Text) + 1
        End If
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' The picker's Short-format text is copied as is, and the print handler parses it with
        ' the current culture.
        txtDataInicial.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        txtDataFinal.Text = dtDataFinal.Text
    End Sub
End Class
