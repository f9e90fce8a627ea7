Imports Stimulsoft.Report

''' <summary>
''' Report filter form: the text boxes hold the date range, the small pickers next to them only fill
''' those boxes, and the print button turns the choices into the report's SQL and layout.
''' </summary>
Public Class FrmRelInclusaoDebitoCredito

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Both boxes empty means no date filter. Filling only one is rejected, and focus goes to
        ' the picker beside the empty box.
        If txtDataInicial.Text <> "" Or txtDataFinal.Text <> "" Then
            If txtDataInicial.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtpDataInicial.Focus()
                Exit Sub
            ElseIf txtDataFinal.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtpDataFinal.Focus()
                Exit Sub
            ElseIf CDate(txtDataInicial.Text) > CDate(txtDataFinal.Text) Then
                MsgBox("Data inicial não pode ser menor que a data final!")
                dtpDataInicial.Focus()
                Exit Sub
            End If
        End If

        Dim Rel As StiReport = New StiReport
        ' The template must contain the components named below, because GetComponentByName is used
        ' without any check.
        Rel.Load(wk_caminho_rel & "\rel_inclusao_debito_credito.mrt")
        ' The template's own connections are dropped, so the report connects through a single
        ' "fonte_dados" entry built from rel_caminho.
        Rel.Dictionary.Databases.Clear()
        Rel.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        Rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        Dim titulo As Stimulsoft.Report.Components.StiText = Rel.GetComponentByName("Text7")
        Dim grupo As Stimulsoft.Report.Components.StiGroupHeaderBand = Rel.GetComponentByName("GroupHeaderBand1")

        Dim textoTitulo1 As Stimulsoft.Report.Components.StiText = Rel.GetComponentByName("Text11")
        Dim textoTitulo2 As Stimulsoft.Report.Components.StiText = Rel.GetComponentByName("Text9")

        Dim textoGrupo1 As Stimulsoft.Report.Components.StiText = Rel.GetComponentByName("Text14")
        Dim textoGrupo2 As Stimulsoft.Report.Components.StiText = Rel.GetComponentByName("Text15")

        ' The grouping choice sets the report title, the group key and the two caption pairs, so
        ' group headers and detail captions swap roles with it.
        If rbContribuinte.Checked Then
            titulo.Text.Value = "Relação de Inclusão de Débito e Crédito por Contribuinte"

            If rbCodigo.Checked Then
                ' The group condition uses the same field as the ORDER BY built below. A group
                ' header band groups consecutive rows, so the two must stay in step or one
                ' taxpayer or system would appear as several groups.
                grupo.Condition.Value = "{tb_controle_debito_credito.contribuinte}"
            Else
                grupo.Condition.Value = "{tb_controle_debito_credito.nomecontribuinte}"
            End If

            textoTitulo1.Text.Value = "Contribuinte:"
            textoTitulo2.Text.Value = "{tb_controle_debito_credito.contribuinte} - {tb_controle_debito_credito.nomecontribuinte}"

            textoGrupo1.Text.Value = "Sistema:"
            textoGrupo2.Text.Value = "{tb_controle_debito_credito.sistema} - {tb_controle_debito_credito.descsistema}"
        Else
            titulo.Text.Value = "Relação de Inclusão de Débito e Crédito por Sistema"

            If rbCodigo.Checked Then
                grupo.Condition.Value = "{tb_controle_debito_credito.sistema}"
            Else
                grupo.Condition.Value = "{tb_controle_debito_credito.descsistema}"
            End If

            textoTitulo1.Text.Value = "Sistema:"
            textoTitulo2.Text.Value = "{tb_controle_debito_credito.sistema} - {tb_controle_debito_credito.descsistema}"

            textoGrupo1.Text.Value = "Contribuinte:"
            textoGrupo2.Text.Value = "{tb_controle_debito_credito.contribuinte} - {tb_controle_debito_credito.nomecontribuinte}"
        End If


        ' The SQL is set on DataBand1's data source before Compile, replacing whatever query the
        ' template holds.
        Dim banda As Stimulsoft.Report.Components.StiDataBand = Rel.GetComponentByName("DataBand1")
        Dim fonte_dados As Dictionary.StiSqlSource = banda.DataSource

        Dim SqlCmd = "SELECT DC.id, "
        ' Any value other than 'C', including NULL, is shown as Débito.
        SqlCmd = SqlCmd & "CASE DC.credito_debito WHEN 'C' THEN 'Crédito' ELSE 'Débito' END AS credito_debito, "
        SqlCmd = SqlCmd & "DC.data_operacao, "
        SqlCmd = SqlCmd & "DC.contribuinte, C.nome AS nomecontribuinte, "
        SqlCmd = SqlCmd & "DC.sistema, S.descricao AS descsistema, "
        SqlCmd = SqlCmd & "DC.seqsistema, DC.ano, DC.mes, DC.parcela, DC.cddivida, DC.cdsubdivida, "
        SqlCmd = SqlCmd & "DC.nossonumero, DC.vencimento, DC.pagamento, DC.credito, DC.valor_original, "
        SqlCmd = SqlCmd & "DC.valor_pago, DC.valor_diferenca, DC.observacao "
        SqlCmd = SqlCmd & "FROM tb_controle_debito_credito DC "
        SqlCmd = SqlCmd & "INNER JOIN tb_contribuinte C ON C.codigo = DC.contribuinte "
        SqlCmd = SqlCmd & "INNER JOIN tb_sistemas S ON S.codigo = DC.sistema "
        ' An always-true base condition, so the optional date clause can simply start with AND.
        SqlCmd = SqlCmd & "WHERE DC.id > 0"

        If Me.txtDataInicial.Text <> "" And Me.txtDataFinal.Text <> "" Then
            ' Style 103 reads data_operacao as dd/mm/yyyy. The typed dates are sent as yyyy-MM-dd,
            ' and BETWEEN includes both ends, so 01/03/2024 to 31/03/2024 becomes '2024-03-01' AND
            ' '2024-03-31' and covers the whole of March 31.
            SqlCmd = SqlCmd & " AND (CONVERT (DATE, DC.data_operacao, 103) BETWEEN '" & Format(CDate(Me.txtDataInicial.Text), "yyyy-MM-dd") & "' AND '" & Format(CDate(Me.txtDataFinal.Text), "yyyy-MM-dd") & "')"
        End If

        If rbContribuinte.Checked Then
            If rbCodigo.Checked Then
                SqlCmd = SqlCmd & " ORDER BY DC.contribuinte"
            Else
                SqlCmd = SqlCmd & " ORDER BY C.nome"
            End If
        Else
            If rbCodigo.Checked Then
                SqlCmd = SqlCmd & " ORDER BY DC.sistema"
            Else
                SqlCmd = SqlCmd & " ORDER BY S.descricao"
            End If
        End If

        fonte_dados.SqlCommand = SqlCmd

        ' Compile must come after every template and SQL change, or the preview would not show
        ' them. Show opens the print preview.
        Rel.Compile()
        Rel.Show()

    End Sub

    Private Sub txtDataInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataInicial.KeyPress
        ' A zero result from SoNumeros is treated as a rejected key and swallowed.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' A slash is added once the box holds 2 or 5 characters and the key is not backspace (8).
        ' Typing 15062024 builds 15/06/2024, and MaxLength 10 stops further input.
        If (Len(txtDataInicial.Text) = 2 Or Len(txtDataInicial.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            txtDataInicial.Text = txtDataInicial.Text + "/"
            txtDataInicial.SelectionStart = Len(txtDataInicial.Text) + 1
        End If
    End Sub

    Private Sub txtDataFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataFinal.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(txtDataFinal.Text) = 2 Or Len(txtDataFinal.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            txtDataFinal.Text = txtDataFinal.Text + "/"
            txtDataFinal.SelectionStart = Len(txtDataFinal.Text) + 1
        End If
    End Sub

    Private Sub dtpDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDataInicial.ValueChanged
        ' The picker is only button-wide, so picking a date writes its short date string into the
        ' text box. The validation and the query read only that box.
        txtDataInicial.Text = dtpDataInicial.Value.ToShortDateString
    End Sub

    Private Sub dtpDataFinal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDataFinal.ValueChanged
        txtDataFinal.Text = dtpDataFinal.Value.ToShortDateString
    End Sub

    Private Sub txtDataInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataInicial.LostFocus
        If txtDataInicial.Text <> "" Then
            ' An unparseable entry is cleared, so an invalid date never reaches the print checks;
            ' the only failures left there are the empty-box and order cases.
            If Not IsDate(txtDataInicial.Text) Then
                MsgBox("Data Inválida!")
                txtDataInicial.Text = ""
                txtDataInicial.Focus()
            End If
        End If
    End Sub

    Private Sub txtDataFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataFinal.LostFocus
        If txtDataFinal.Text <> "" Then
            ' Same rule as the start date: invalid text is cleared and focus returns to the box.
            If Not IsDate(txtDataFinal.Text) Then
                MsgBox("Data Inválida!")
                txtDataFinal.Text = ""
                txtDataFinal.Focus()
            End If
        End If
    End Sub
End Class
