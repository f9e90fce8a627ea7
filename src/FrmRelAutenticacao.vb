''' <summary>
''' Prints the authentication report for an optional period and a movement filter. The date boxes
''' take typed digits with automatic slashes, or the text of the picker beside them. On print, the
''' click handler validates the period, loads the report template, connects it to
''' CadSis.rel_caminho, fills the header variables and replaces DataBand1's SQL with a query built
''' from the same choices. Typed day/month/year dates are rebuilt as month-day-year strings for the
''' filter.
''' </summary>
Public Class FrmRelAutenticacao
    Private Sub btnImpirmir_Click(sender As Object, e As EventArgs) Handles btnImpirmir.Click
        Dim tp_mov As String = ""

        ' Validation runs only when either box has text; with both empty, no date filter is added.
        If txtDataInicial.Text <> "" Or txtDataFinal.Text <> "" Then
            If txtDataInicial.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtDataInicial.Focus()
                Exit Sub
            ElseIf txtDataFinal.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtDataFinal.Focus()
                Exit Sub
            End If
            ' The filter below converts the same text with CDate, so IsDate screens out unparsable
            ' text.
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

        If RaBaixas.Checked = True Then
            tp_mov = "Somente Baixa(s)"
        End If
        If RaEstorno.Checked = True Then
            tp_mov = "Somente Estorno(s)"
        End If

        Dim rel As New Stimulsoft.Report.StiReport
        rel.Load(CadSis.wk_caminho_rel & "\rel_autenticacao.mrt")
        ' The template's own connections are dropped, so the report always reads through the
        ' "fonte_dados" connection built from CadSis.rel_caminho.
        rel.Dictionary.Databases.Clear()
        rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        rel.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        rel.Dictionary.Variables("data_ini").Value = txtDataInicial.Text
        ' The movement label travels in the end-date variable, four spaces after the date.
        rel.Dictionary.Variables("data_fin").Value = txtDataFinal.Text & "    " & tp_mov
        Dim databand1 As Stimulsoft.Report.Components.StiDataBand
        databand1 = DirectCast(rel.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim dbs As Stimulsoft.Report.Dictionary.StiSqlSource
        dbs = databand1.DataSource

        Dim sql As String = ""
        ' The always-true condition lets every filter below begin with "and".
        sql = "SELECT tb_autenticacao.*, tb_usuario.nome AS nome_usr, tb_sistemas.descricao " & _
"FROM tb_autenticacao INNER JOIN tb_sistemas ON tb_autenticacao.sistema = tb_sistemas.codigo INNER JOIN tb_usuario ON tb_autenticacao.usuario = tb_usuario.id " & _
"WHERE tb_autenticacao.id IS NOT NULL"


        ' Rows of type 'Extor' are reversals: Baixas excludes them and Estorno keeps only them.
        If RaBaixas.Checked = True Then
            sql = sql & " and tb_autenticacao.tipo <> 'Extor'"
        End If
        If RaEstorno.Checked = True Then
            sql = sql & " and tb_autenticacao.tipo = 'Extor'"
        End If

        If txtDataInicial.Text <> "" And txtDataFinal.Text <> "" Then
            ' Each box is converted to a date and written month-day-year.
            Dim dt_completa As String = Format(CDate(txtDataInicial.Text), "MM-dd-yyyy") & " 00:00:00"
            ' 23:59:59 makes the final day count in full.
            Dim dt_completa_fin As String = Format(CDate(txtDataFinal.Text), "MM-dd-yyyy") & " 23:59:59"
            sql = sql & " AND tb_autenticacao.data_hora >= '" & dt_completa & "' and tb_autenticacao.data_hora <= '" & dt_completa_fin & "' order by tb_autenticacao.id"
        End If

        ' The query must be set before Compile so the compiled report runs it.
        dbs.SqlCommand = sql
        rel.Compile()
        rel.Show()

    End Sub


    Private Sub txtDataInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataInicial.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        ' A result of 0 from SoNumeros cancels the keystroke.
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If

        ' After two or five characters a slash is appended, giving dd/MM/yyyy; key 8 (backspace)
        ' and a rejected key skip this.
        If (Len(txtDataInicial.Text) = 2 Or Len(txtDataInicial.Text) = 5) And key <> 8 And key <> 0 Then

            txtDataInicial.Text = txtDataInicial.Text & "/"
            ' Replacing Text moves the caret, so it is placed back after the slash.
            txtDataInicial.SelectionStart = (Len(txtDataInicial.Text)) + 1
        End If
    End Sub

    Private Sub txtDataFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataFinal.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If

        If (Len(txtDataFinal.Text) = 2 Or Len(txtDataFinal.Text) = 5) And key <> 8 And key <> 0 Then

            txtDataFinal.Text = txtDataFinal.Text & "/"
            txtDataFinal.SelectionStart = (Len(txtDataFinal.Text)) + 1
        End If
    End Sub

    ''' <summary>
    ''' Picking a date writes the picker's short-format text into the box.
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
