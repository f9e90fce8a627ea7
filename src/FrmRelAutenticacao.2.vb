' Builds and previews an authentication report from a Stimulsoft template, optionally limited to a
' date range and to one kind of entry. The print button validates the two date boxes, then loads
' the template, swaps in its database connection, sets the header variables and overwrites the
' data band's SQL before compiling and showing it. Each date box inserts slashes as digits are
' typed, and each date picker copies its text into its box, so both inputs pass the same checks.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelAutenticacao

    Private Sub btnImpirmir_Click(sender As Object, e As EventArgs) Handles btnImpirmir.Click

        Dim wk_selecao = ""

        ' Dates are optional: with both boxes empty the checks are skipped and no date condition
        ' is added; once either is filled, both must be valid dates and the start may not be after
        ' the end.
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
            If CDate(txtDataInicial.Text).Date > CDate(txtDataFinal.Text).Date Then
                MsgBox("Data inicial não pode ser menor que a data final!")
                dtDataInicial.Focus()
                Exit Sub
            End If
        End If

        ' With neither option checked the label stays empty and the query keeps both kinds of
        ' entry.
        If RaBaixas.Checked = True Then
            wk_selecao = "Somente Baixa(s)"
        End If
        If RaEstorno.Checked = True Then
            wk_selecao = "Somente Estorno(s)"
        End If

        Dim report As New StiReport

        report.Load(wk_caminho_rel & "\rel_autenticacao.mrt")

        ' Clearing first leaves "fonte_dados", built on the connection string in rel_caminho, as
        ' the report's only database.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("data_ini").Value = txtDataInicial.Text
        ' The selection label is appended to the end-date variable after four spaces rather than
        ' having a variable of its own.
        report.Dictionary.Variables("data_fin").Value = txtDataFinal.Text & "    " & wk_selecao

        ' The template must hold a data band named DataBand1 whose source is an SQL source, since
        ' its command is replaced below.
        Dim band As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)

        Dim SQLSource As StiSqlSource = CType(band.DataSource, StiSqlSource)

        Dim wk_sql = ""

        ' The always-true id condition gives a WHERE clause that each later filter can extend with
        ' AND.
        wk_sql = "SELECT tb_autenticacao.*, tb_usuario.nome AS nome_usr, tb_sistemas.descricao FROM tb_autenticacao INNER JOIN tb_sistemas ON tb_autenticacao.sistema = tb_sistemas.codigo INNER JOIN tb_usuario ON tb_autenticacao.usuario = tb_usuario.id WHERE tb_autenticacao.id IS NOT NULL"

        If RaBaixas.Checked = True Then
            wk_sql = wk_sql & " and tb_autenticacao.tipo <> 'Extor'"
        End If
        If RaEstorno.Checked = True Then
            wk_sql = wk_sql & " and tb_autenticacao.tipo = 'Extor'"
        End If

        ' Sorting by id is added only together with the date range.
        If txtDataInicial.Text <> "" And txtDataFinal.Text <> "" Then
            ' Each box is converted to a date and written month first with dashes, so "12/05/2024"
            ' gives "05-12-2024 00:00:00".
            Dim d_orig As String = Format(CDate(txtDataInicial.Text), "MM-dd-yyyy") & " 00:00:00"

            ' Using 23:59:59 takes in the whole final day, so "12/05/2024" becomes "05-12-2024
            ' 23:59:59".
            Dim df_orig As String = Format(CDate(txtDataFinal.Text), "MM-dd-yyyy") & " 23:59:59"

            wk_sql = wk_sql & " AND tb_autenticacao.data_hora >= '" & d_orig & "' and tb_autenticacao.data_hora <= '" & df_orig & "' order by tb_autenticacao.id"
        End If

        SQLSource.SqlCommand = wk_sql

        report.Compile()
        report.Show()

    End Sub

    Private Sub txtDataInicial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDataInicial.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' A result of 0 marks a rejected key, which is swallowed by setting Handled.
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If

        ' A slash is added after 2 and 5 characters to build the 10-character layout. Key code 8
        ' is Backspace; a rejected key adds none.
        If (Len(txtDataInicial.Text) = 2 Or Len(txtDataInicial.Text) = 5) And keyAscii <> 8 And keyAscii <> 0 Then
            txtDataInicial.Text = txtDataInicial.Text & "/"
            ' Placing the caret past the end keeps typing after the inserted slash.
            txtDataInicial.SelectionStart = Len(txtDataInicial.Text) + 1
        End If
    End Sub
    ''' <summary>
    ''' Same digit filter and slash insertion as the start-date box.
    ''' </summary>
    Private Sub txtDataFinal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDataFinal.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If

        If (Len(txtDataFinal.Text) = 2 Or Len(txtDataFinal.Text) = 5) And keyAscii <> 8 And keyAscii <> 0 Then
            txtDataFinal.Text = txtDataFinal.Text & "/"
            txtDataFinal.SelectionStart = Len(txtDataFinal.Text) + 1
        End If
    End Sub


    ''' <summary>
    ''' The picker's displayed text is copied, so its format decides what IsDate later accepts.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        txtDataInicial.Text = dtDataInicial.Text
    End Sub
    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        txtDataFinal.Text = dtDataFinal.Text
    End Sub
    Private Sub txtDataInicial_TextChanged(sender As Object, e As EventArgs) Handles txtDataInicial.TextChanged

    End Sub
End Class
