' Lets the user filter records by system, year, month and an optional payment-date range, then
' fills dtGrid and totals it through the shared dbConsultaLancamento object. It also prints
' whatever the grid holds with a Stimulsoft report. The load handler calls Limpar and then
' AlimentaSistema before any query runs. Key-press handlers block keys that
' ValidaTextBox.SoNumeros rejects and insert slashes into the date boxes. Lost-focus handlers
' clear date text that IsDate cannot parse.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class FrmConsultaLancamento


    ''' <summary>
    ''' Created once with the form and used by both the load handler and the query handler.
    ''' </summary>
    Protected objConsultaLancamento As New dbConsultaLancamento

    Private Sub FrmConsultaLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objConsultaLancamento.Limpar()
        objConsultaLancamento.AlimentaSistema()
    End Sub

    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click
        If cmbSistema.Text = "" Or TxtExercicio.Text = "" Then
            MsgBox("Exercício ou Sistema Inválido!")
            Exit Sub
        End If

        ' The date range is both-or-neither. For example, if only the start date is filled, the
        ' message appears and focus moves to the end box. Giving a range also switches off the
        ' due-date option.
        If TxtDataIni.Text <> "" Or TxtDataFin.Text <> "" Then
            If TxtDataIni.Text = "" Then
                MsgBox("Intervalo de Data Obrigatório!")
                TxtDataIni.Focus()
                Exit Sub
            End If
            If TxtDataFin.Text = "" Then
                MsgBox("Intervalo de Data Obrigatório!")
                TxtDataFin.Focus()
                Exit Sub
            End If
            If ChVencimento.Checked Then
                MsgBox("Opção Pagamento no Vencimento do Débito será inativada")
                ChVencimento.Checked = False
            End If
        End If

        ' Refresh forces the loading picture to paint now, because the query runs on the UI thread
        ' and blocks repainting until it returns. Finally restores the button and hides the
        ' picture even if AlimentaGrid throws.
        btnConsultar.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        Try
            Dim wsistema As Integer
            wsistema = CInt(cmbSistema.SelectedValue)

            objConsultaLancamento.AlimentaGrid(dtGrid, wsistema, CInt(TxtExercicio.Text), TxtMes.Text, ChVencimento.Checked, TxtDataIni.Text, TxtDataFin.Text)
            objConsultaLancamento.SomarValorGrid()
        Finally
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            btnConsultar.Enabled = True
        End Try
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key, and setting Handled stops that character from
        ' reaching the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim report As StiReport = New StiReport()

        report.Load(CadSis.wk_caminho_rel & "\rel_consulta_lancamentos_tributos.mrt")
        ' Drops the connections saved in the template and registers one named fonte_dados, so the
        ' report reads from CadSis.rel_caminho.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        report.Dictionary.Variables("exercicio").Value = TxtExercicio.Text
        report.Dictionary.Variables("mes").Value = TxtMes.Text
        report.Dictionary.Variables("sistema").Value = cmbSistema.Text

        If ChVencimento.Checked Then
            report.Dictionary.Variables("wvencimento").Value = "Pago no vencto."
        Else
            report.Dictionary.Variables("wvencimento").Value = "Pago no Exercício"
        End If

        ' wpagamento is set only when both dates are present. Otherwise it keeps the template's
        ' value.
        If TxtDataIni.Text <> "" And TxtDataFin.Text <> "" Then
            report.Dictionary.Variables("wpagamento").Value = "Pagos entre " & TxtDataIni.Text & " à " & TxtDataFin.Text
        End If

        Dim dTable As New DataTable
        Dim dSet As New DataSet("consulta")

        ' Cells are copied by position, so grid column y lands in the column added y-th here. The
        ' grid must not have more than these five columns.
        dTable = dSet.Tables.Add("tabela")
        dTable.Columns.Add("Tributo")
        dTable.Columns.Add("Valor_lançado")
        dTable.Columns.Add("valor_pago_original")
        dTable.Columns.Add("valor_pago")
        dTable.Columns.Add("valor_receber")

        dTable.Rows.Clear()

        Dim xLinha As DataRow

        Dim x As Integer
        For x = 0 To (dtGrid.Rows.Count - 1)
            xLinha = dTable.NewRow

            For y = 0 To (dtGrid.Columns.Count - 1)
                xLinha(y) = dtGrid.Rows(x).Cells(y).Value
            Next
            dTable.Rows.Add(xLinha)
        Next

        ' The name must match the data source the template expects. The rows are copied from the
        ' grid's current contents, not from a new query.
        report.RegData("fonte_dados_consulta", dSet)
        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' Runs before the typed character is inserted. For example, with "12" in the box and "0"
        ' typed, the text becomes "12/" and then "12/0", so typing 12032024 gives 12/03/2024.
        ' Backspace (8) is excluded so deleting does not re-add slashes.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub


    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text <> "" Then
            ' Empty text is allowed. Unparseable text is cleared and focus is pulled back into the
            ' box.
            If Not IsDate(TxtDataIni.Text) Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
            End If
        End If

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' Same auto-slash rule as the start date.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> "" Then
            ' Same check as the start date: empty text passes, and invalid text is cleared and
            ' refocused.
            If Not IsDate(TxtDataFin.Text) Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
            End If
        End If
    End Sub
End Class
