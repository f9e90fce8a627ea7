''' <summary>
''' Builds and previews a debit/credit inclusion report with Stimulsoft from an optional date range
''' and two radio-button choices. The print handler validates the dates, loads the .mrt template and
''' points its database at CadSis.rel_caminho. It then sets the title, group condition and
''' header/detail labels, and replaces the data band's SQL with a query whose ORDER BY matches the
''' chosen grouping. The date text boxes are filled either by typing, with slashes inserted
''' automatically, or from the date pickers, and are checked with IsDate when they lose focus.
''' </summary>
Public Class FrmRelInclusaoDebitoCredito

    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimir.Click
        ' The date filter is optional. If either box has text, both become required and the start
        ' may not be later than the end. If both are empty, validation is skipped and the query
        ' gets no date condition.
        If (txtDataInicial.Text <> "") Or (txtDataFinal.Text <> "") Then
            If txtDataInicial.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtpDataInicial.Focus()
                Exit Sub
            End If
            If txtDataFinal.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtpDataFinal.Focus()
                Exit Sub
            End If
            ' Comparing .Date ignores any time part, so equal days pass. A start of 10/03 against
            ' an end of 05/03 in the same year stops here.
            If Convert.ToDateTime(txtDataInicial.Text).Date > Convert.ToDateTime(txtDataFinal.Text).Date Then
                MsgBox("Data inicial não pode ser menor que a data final!")
                dtpDataInicial.Focus()
                Exit Sub
            End If
        End If

        Dim report As New Stimulsoft.Report.StiReport
        report.Load(CadSis.wk_caminho_rel & "\rel_inclusao_debito_credito.mrt")

        ' Clearing first and re-adding a database named "fonte_dados" makes the connection come
        ' from CadSis.rel_caminho at run time rather than from the template file.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho))

        ' para saber os dados do usuário logado, temos as variaveis globais de sessão
        ' utilizamos o comando abaixo para imprimir o usuário no rodapé do report por exemplo
        report.Dictionary.Variables.Item("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' These component names must exist in the template with these exact types: DirectCast
        ' throws on a type mismatch, and a missing name leaves Nothing that fails on first use
        ' below.
        Dim txtTitulo As Stimulsoft.Report.Components.StiText = DirectCast(report.GetComponentByName("Text7"), Stimulsoft.Report.Components.StiText)
        Dim GrupoCodigo As Stimulsoft.Report.Components.StiGroupHeaderBand = DirectCast(report.GetComponentByName("GroupHeaderBand1"), Stimulsoft.Report.Components.StiGroupHeaderBand)

        Dim txtLabel1 As Stimulsoft.Report.Components.StiText = DirectCast(report.GetComponentByName("Text11"), Stimulsoft.Report.Components.StiText)
        Dim txtLabel2 As Stimulsoft.Report.Components.StiText = DirectCast(report.GetComponentByName("Text9"), Stimulsoft.Report.Components.StiText)
        Dim txtLabel3 As Stimulsoft.Report.Components.StiText = DirectCast(report.GetComponentByName("Text14"), Stimulsoft.Report.Components.StiText)
        Dim txtLabel4 As Stimulsoft.Report.Components.StiText = DirectCast(report.GetComponentByName("Text15"), Stimulsoft.Report.Components.StiText)
        ' rbContribuinte chooses which entity the report groups by, and rbCodigo chooses grouping
        ' by code or by name. The labels swap so the header shows the grouping entity and the
        ' detail lines show the other one.
        If rbContribuinte.Checked = True Then
            txtTitulo.Text.Value = "Relação de Inclusão de Débito e Crédito por Contribuinte"
            If rbCodigo.Checked = True Then
                ' Text in braces is a Stimulsoft expression evaluated for each row, so these field
                ' names must match the aliases in the SQL below.
                GrupoCodigo.Condition.Value = "{tb_controle_debito_credito.contribuinte}"
            Else
                GrupoCodigo.Condition.Value = "{tb_controle_debito_credito.nomecontribuinte}"
            End If
            txtLabel1.Text.Value = "Contribuinte:"
            txtLabel2.Text.Value = "{tb_controle_debito_credito.contribuinte} - {tb_controle_debito_credito.nomecontribuinte}"
            txtLabel3.Text.Value = "Sistema:"
            txtLabel4.Text.Value = "{tb_controle_debito_credito.sistema} - {tb_controle_debito_credito.descsistema}"
        Else
            txtTitulo.Text.Value = "Relação de Inclusão de Débito e Crédito por Sistema"
            If rbCodigo.Checked = True Then
                GrupoCodigo.Condition.Value = "{tb_controle_debito_credito.sistema}"
            Else
                GrupoCodigo.Condition.Value = "{tb_controle_debito_credito.descsistema}"
            End If
            txtLabel1.Text.Value = "Sistema:"
            txtLabel2.Text.Value = "{tb_controle_debito_credito.sistema} - {tb_controle_debito_credito.descsistema}"
            txtLabel3.Text.Value = "Contribuinte:"
            txtLabel4.Text.Value = "{tb_controle_debito_credito.contribuinte} - {tb_controle_debito_credito.nomecontribuinte}"
        End If

        Dim databand As Stimulsoft.Report.Components.StiDataBand = DirectCast(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim ssrc As Stimulsoft.Report.Dictionary.StiSqlSource = DirectCast(databand.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
        ' The aliases nomecontribuinte and descsistema are what the label expressions above
        ' reference, so renaming one requires changing both. Any credito_debito value other than
        ' 'C' is shown as Débito. "DC.id > 0" gives a WHERE clause that later filters can extend
        ' with AND.
        Dim str As String = "SELECT DC.id, CASE DC.credito_debito WHEN 'C' THEN 'Crédito' ELSE 'Débito' END AS credito_debito, " & _
                            "DC.data_operacao, DC.contribuinte, C.nome AS nomecontribuinte, DC.sistema, S.descricao AS descsistema, " & _
                            "DC.seqsistema, DC.ano, DC.mes, DC.parcela, DC.cddivida, DC.cdsubdivida, DC.nossonumero, DC.vencimento, " & _
                            "DC.pagamento, DC.credito, DC.valor_original, DC.valor_pago, DC.valor_diferenca, DC.observacao " & _
                            "FROM tb_controle_debito_credito DC " & _
                            "INNER JOIN tb_contribuinte C ON C.codigo = DC.contribuinte " & _
                            "INNER JOIN tb_sistemas S ON S.codigo = DC.sistema " & _
                            "WHERE DC.id > 0"

        ' Both dates are rewritten as yyyy-MM-dd so SQL Server reads them the same way whatever
        ' the client culture. Converting data_operacao to DATE drops its time, so rows from
        ' anywhere in the final day are included.
        If (txtDataInicial.Text <> "") And (txtDataFinal.Text <> "") Then
            str &= " AND (CONVERT (DATE, DC.data_operacao, 103) BETWEEN '" & Format(Convert.ToDateTime(txtDataInicial.Text), "yyyy-MM-dd") & "' AND '" & Format(Convert.ToDateTime(txtDataFinal.Text), "yyyy-MM-dd") & "')"
        End If

        ' The ORDER BY mirrors the group condition chosen earlier so that rows with the same key
        ' arrive together and form a single group.
        If rbContribuinte.Checked = True Then
            If rbCodigo.Checked = True Then
                str &= " ORDER BY DC.contribuinte"
            Else
                str &= " ORDER BY C.nome"
            End If
        Else
            If rbCodigo.Checked = True Then
                str &= " ORDER BY DC.sistema"
            Else
                str &= " ORDER BY S.descricao"
            End If
        End If
        ' The SQL has to be replaced before Compile, which builds the report from the current data
        ' sources.
        ssrc.SqlCommand = str

        report.Compile()
        report.Show()
    End Sub

    Private Sub txtDataInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataInicial.KeyPress
        ' When SoNumeros returns 0, the keystroke is swallowed via e.Handled.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' At lengths 2 and 5 a slash is appended before the typed character lands, so typing 1, 2,
        ' 0 yields "12/0". The 8 check keeps the slash from being re-added after a backspace. A
        ' SelectionStart past the end moves the caret to the end.
        If ((Len(txtDataInicial.Text) = 2) Or (Len(txtDataInicial.Text) = 5)) And KeyAscii <> 8 Then
            txtDataInicial.Text = txtDataInicial.Text & "/"
            txtDataInicial.SelectionStart = Len(txtDataInicial.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same digit filter and slash insertion as the start-date box.
    ''' </summary>
    Private Sub txtDataFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If ((Len(txtDataFinal.Text) = 2) Or (Len(txtDataFinal.Text) = 5)) And KeyAscii <> 8 Then
            txtDataFinal.Text = txtDataFinal.Text & "/"
            txtDataFinal.SelectionStart = Len(txtDataFinal.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' The picker writes the date in the current culture's short format, which Convert.ToDateTime
    ''' in the print handler parses back with the same culture.
    ''' </summary>
    Private Sub dtpDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataInicial.ValueChanged
        txtDataInicial.Text = dtpDataInicial.Value.ToShortDateString
    End Sub

    Private Sub dtpDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataFinal.ValueChanged
        txtDataFinal.Text = dtpDataFinal.Value.ToShortDateString
    End Sub

    ''' <summary>
    ''' An empty box is accepted because the date filter is optional. Unparseable text is cleared
    ''' and focus is returned to the box.
    ''' </summary>
    Private Sub txtDataInicial_LostFocus(sender As Object, e As EventArgs) Handles txtDataInicial.LostFocus
        If txtDataInicial.Text <> "" Then
            If IsDate(txtDataInicial.Text) = False Then
                MsgBox("Data Inválida!")
                txtDataInicial.Text = ""
                txtDataInicial.Focus()
            End If
        End If
    End Sub

    Private Sub txtDataFinal_LostFocus(sender As Object, e As EventArgs) Handles txtDataFinal.LostFocus
        If txtDataFinal.Text <> "" Then
            If IsDate(txtDataFinal.Text) = False Then
                MsgBox("Data Inválida!")
                txtDataFinal.Text = ""
                txtDataFinal.Focus()
            End If
        End If
    End Sub
End Class
