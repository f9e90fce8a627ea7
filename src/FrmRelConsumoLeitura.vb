''' <summary>
''' Builds and shows a report counting reading records per consumption value for one year and a
''' month range, optionally limited to a consumption range. The print click loads the template,
''' swaps in the application's connection, fills header variables, validates the form, then replaces
''' the SQL of the band's source before compiling and showing it. The KeyPress handlers drop
''' rejected keys, and Load seeds the year and both month combos.
''' </summary>
Public Class FrmRelConsumoLeitura
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim report As New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel & "\rel_leitura_agua_consumo.mrt")
        ' Clears the template's connections and adds rel_caminho under the name fonte_dados, so
        ' the report uses this application's connection instead of one saved in the template.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        ' Header variables take the raw control text before validation runs, so they show what the
        ' user typed.
        report.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario
        report.Dictionary.Variables("wperiodoini").Value = cmbMesInicial.Text
        report.Dictionary.Variables("wperiodofin").Value = cmbMesFinal.Text
        report.Dictionary.Variables("wconsumoini").Value = txtConsumoInicial.Text
        report.Dictionary.Variables("wconsumofin").Value = txtConsumoFinal.Text

        Dim dtbReportPrincipal As Stimulsoft.Report.Dictionary.StiSqlSource

        Dim databand As Stimulsoft.Report.Components.StiDataBand
        ' The SQL source behind DataBand1 is fetched so its command can be replaced below, so the
        ' template must have a band with this name whose source is SQL.
        databand = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        dtbReportPrincipal = CType(databand.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        Dim sSQLConsumo As String = ""

        If Me.txtAno.Text = "" Then
            MsgBox("Ano de Referência obrigatório!")
            Me.txtAno.Focus()
            Exit Sub
        Else
            If Me.cmbMesInicial.SelectedIndex > Me.cmbMesFinal.SelectedIndex Then
                MsgBox("Mês Inicial não pode ser maior que o Mês Final!")
                Me.cmbMesInicial.Focus()
                Exit Sub
            End If
        End If

        ' When both bounds are filled, each must parse as Int32 and the lower must not exceed the
        ' upper. For example, 10 and 5 is rejected.
        If Me.txtConsumoInicial.Text <> "" And Me.txtConsumoFinal.Text <> "" Then
            Dim wConsumoIni As Integer, wConsumoFin As Integer
            If Not Int32.TryParse(Me.txtConsumoInicial.Text, wConsumoIni) OrElse Not Int32.TryParse(Me.txtConsumoFinal.Text, wConsumoFin) Then
                MsgBox("Consumo deve ser numérico!")
                Me.txtConsumoInicial.Focus()
                Exit Sub
            End If
            If wConsumoIni > wConsumoFin Then
                MsgBox("Consumo Inicial não pode ser mario que o Consumo Final!")
                Me.txtConsumoInicial.Focus()
                Exit Sub
            End If
        End If

        ' A single filled bound is rejected. With both bounds empty, no consumption filter is
        ' added.
        If Me.txtConsumoInicial.Text = "" And Me.txtConsumoFinal.Text <> "" Then
            MsgBox("Consumo Inicial Obrigatório!")
            Me.txtConsumoInicial.Focus()
            Exit Sub
        ElseIf Me.txtConsumoInicial.Text <> "" And Me.txtConsumoFinal.Text = "" Then
            MsgBox("Consumo Final Obrigatório!")
            Me.txtConsumoFinal.Focus()
            Exit Sub
        End If

        ' The combo index is 0-based and mes is 1-based, so index 2 becomes mes 3. The combo items
        ' must therefore be in month order.
        sSQLConsumo = "SELECT COUNT (cadastro) AS total_cadastro, consumo FROM tb_cadleitura_agua " & _
                      "WHERE exercicio = " & CStr(Me.txtAno.Value) & " AND mes BETWEEN " & Me.cmbMesInicial.SelectedIndex + 1 & " AND " & Me.cmbMesFinal.SelectedIndex + 1
        If Me.txtConsumoInicial.Text <> "" And Me.txtConsumoFinal.Text <> "" Then
            sSQLConsumo = sSQLConsumo & " AND consumo BETWEEN " & Me.txtConsumoInicial.Text & " AND " & Me.txtConsumoFinal.Text
        End If
        ' Grouping by consumo gives one row per distinct consumption value with its count of
        ' cadastro values.
        sSQLConsumo = sSQLConsumo & " GROUP BY consumo"

        dtbReportPrincipal.SqlCommand = sSQLConsumo
        report.Compile()
        report.Show()

    End Sub

    Private Sub txtAno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects. Setting Handled then keeps that character out
        ' of the box.
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtConsumoInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtConsumoInicial.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtConsumoFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtConsumoFinal.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub FrmRelConsumoLeitura_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Both combos start on the first entry, so the initial range covers a single month.
        txtAno.Text = Year(Now)
        cmbMesInicial.SelectedIndex = 0
        cmbMesFinal.SelectedIndex = 0
    End Sub

End Class
