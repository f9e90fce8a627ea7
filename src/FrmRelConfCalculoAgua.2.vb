''' <summary>
''' Collects a year, a month and optional numeric filters, then builds a SQL query and feeds it to a
''' Stimulsoft report listing calculated water charges per connection. The print handler checks the
''' required fields, loads the report template and replaces its database connection. It then sets
''' the usuario variable and rewrites the SQL of the DataBand1 data source before compiling and
''' showing the report. The KeyPress handlers on the four text boxes share one pattern: a keystroke
''' is discarded when ValidaTextBox.SoNumeros returns 0.
''' </summary>
Public Class FrmRelConfCalculoAgua
    Private Sub btImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btImprimir.Click
        Try

            ' Year and month are both required; a missing one shows an error and returns before
            ' any report work starts.
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If cmbMes.SelectedIndex = -1 Then
                MsgBox("Selecione o mês!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim report As New Stimulsoft.Report.StiReport

            ' The template is read from the folder in wk_caminho_rel; if loading fails, control
            ' falls to the generic error message at the end.
            report.Load(wk_caminho_rel & "\rel_calculo_agua.mrt")

            ' Clearing first leaves the report with exactly one database, fonte_dados, built from
            ' the connection string in rel_caminho.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            ' Shown as code and name joined by a hyphen, e.g. code 7 and name ADMIN give
            ' "7-ADMIN".
            report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

            ' The data band must exist under this name with an SQL source, because its SqlCommand
            ' is replaced below.
            Dim DataBand As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
            Dim dataSource4 As Stimulsoft.Report.Dictionary.StiSqlSource = DataBand.DataSource

            ' valor_total is summed in the query from water, sewage, fee and service values, e.g.
            ' 30 + 15 + 2 + 0 = 47. The month is SelectedIndex + 1, so the first list item (index
            ' 0) filters mes = 1. Rows with data_exclusao set are left out.
            Dim sql_abrir As String = _
                "SELECT tb_calculo_agua.exercicio, tb_calculo_agua.mes, tb_calculo_agua.cadastro, tb_calculo_agua.valor_agua, tb_calculo_agua.valor_esgoto, tb_calculo_agua.valor_expediente, tb_calculo_agua.valor_servicos, tb_calculo_agua.vencimento, tb_contribuinte.nome, ( tb_calculo_agua.valor_agua + tb_calculo_agua.valor_esgoto + tb_calculo_agua.valor_expediente + tb_calculo_agua.valor_servicos ) AS valor_total,tb_calculo_agua.consumo,tb_cadlig_agua.categoria,tb_agua_categoria.descricao " & _
                "FROM tb_contribuinte INNER JOIN tb_cadlig_agua ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo INNER JOIN tb_calculo_agua ON tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro " & _
                "inner join tb_agua_categoria on tb_cadlig_agua.categoria = tb_agua_categoria.codigo " & _
                "WHERE tb_calculo_agua.exercicio = " & Long.Parse(TxtExercicio.Text) & " AND tb_calculo_agua.mes = " & cmbMes.SelectedIndex + 1 & " " & _
                "AND tb_calculo_agua.data_exclusao IS NULL"

            ' Each optional filter is appended only when its box is non-empty, as an extra AND on
            ' the connection record; text that Long.Parse cannot read or that exceeds Long's range
            ' throws and ends in the generic error message.
            If TxtRazao.Text <> "" Then
                sql_abrir = sql_abrir & " and tb_cadlig_agua.razao = " & Long.Parse(TxtRazao.Text)
            End If
            If TxtRota.Text <> "" Then
                sql_abrir = sql_abrir & " and tb_cadlig_agua.rota = " & Long.Parse(TxtRota.Text)
            End If
            If TxtSequencia.Text <> "" Then
                sql_abrir = sql_abrir & " and tb_cadlig_agua.sequencia = " & Long.Parse(TxtSequencia.Text)
            End If

            ' The built query replaces the SQL stored in the template's data source.
            dataSource4.SqlCommand = sql_abrir

            ' Compiling comes after the data source and variables are set; Show then opens the
            ' result.
            report.Compile()
            report.Show()

        Catch ex As Exception
            ' Every failure, whether template, parsing, SQL or rendering, ends here with one fixed
            ' message and no detail from ex.
            MsgBox("Erro ao Imprimir Relatório!", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' When SoNumeros returns 0 the event is marked handled, so the typed character never
        ' reaches the box; the other three boxes repeat this.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRazao_TextChanged(sender As Object, e As EventArgs) Handles TxtRazao.TextChanged

    End Sub

    Private Sub TxtRazao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRazao.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRota_TextChanged(sender As Object, e As EventArgs) Handles TxtRota.TextChanged

    End Sub

    Private Sub TxtRota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSequencia_TextChanged(sender As Object, e As EventArgs) Handles TxtSequencia.TextChanged

    End Sub

    Private Sub TxtSequencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSequencia.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
