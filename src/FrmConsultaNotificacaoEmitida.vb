''' <summary>
''' Lets the user list the notifications emitted within a date range, see their count and summed
''' amounts, open one notification's detail in a panel over the main grid, and preview or export a
''' PDF report. The Consultar button validates the two date boxes, asks objConsulta for the rows,
''' keeps them in dtConsulta, binds the main grid and fills the total boxes through SomarTotais. The
''' preview and export handlers reuse that stored table and the formatted totals, so a successful
''' query must come first. The date boxes insert slashes as digits are typed, reject invalid text
''' when they lose focus and fill in today's date when entered empty.
''' </summary>
Public Class FrmConsultaNotificacaoEmitida

    Private objConsulta As New dbConsultaNotificacaoEmitida
    ''' <summary>
    ''' Stays Nothing until the first successful query and is then shared by the preview, export and
    ''' TemConsulta checks.
    ''' </summary>
    Private dtConsulta As DataTable

    Private Sub FrmConsultaNotificacaoEmitida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both boxes start on today, so a single-day range is ready without typing.
        TxtDataIni.Text = Now.Date.ToString("dd/MM/yyyy")
        TxtDataFin.Text = Now.Date.ToString("dd/MM/yyyy")
        TxtQtd.Text = "0"
        TxtValorNotificado.Text = "0,00"
        TxtValorPago.Text = "0,00"
        GrDetalhe.Visible = False
    End Sub

    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click

        ' The checks run in order (empty, unparsable, reversed range) and the first failure warns
        ' and stops before any query.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Informe o intervalo de datas da geração.", vbExclamation)
            Exit Sub
        End If

        If Not IsDate(TxtDataIni.Text) Or Not IsDate(TxtDataFin.Text) Then
            MsgBox("Data inválida.", vbExclamation)
            Exit Sub
        End If

        ' Equal dates pass, so a range such as 10/05 to 10/05 queries that single day.
        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Data final menor que a data inicial.", vbExclamation)
            Exit Sub
        End If

        Try
            Cursor = Cursors.WaitCursor

            ' If Consultar throws, the assignment never happens and the previous table, grid and
            ' totals stay in place for the report buttons.
            dtConsulta = objConsulta.Consultar(CDate(TxtDataIni.Text), CDate(TxtDataFin.Text))

            objConsulta.ConfigurarGridPrincipal(DtGrid, dtConsulta)

            SomarTotais(dtConsulta)

            ' The detail panel is hidden because it may show a notification from the earlier
            ' result.
            GrDetalhe.Visible = False

        Catch ex As Exception
            MsgBox("Erro na consulta: " & ex.Message, vbCritical)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Treats an empty table like no query at all and shows the warning itself, so callers only
    ''' need to exit on False.
    ''' </summary>
    Private Function TemConsulta() As Boolean

        If dtConsulta Is Nothing OrElse dtConsulta.Rows.Count = 0 Then
            MsgBox("Consulte os dados antes de gerar o relatório.", vbExclamation)
            Return False
        End If

        Return True

    End Function

    Private Sub btnVisualizar_Click(sender As Object, e As EventArgs) Handles btnVisualizar.Click

        If Not TemConsulta() Then Exit Sub

        Try
            Cursor = Cursors.WaitCursor
            ' Passes the quantity and paid total as the formatted text left by SomarTotais, not
            ' recomputed values.
            objConsulta.VisualizarRelatorio(dtConsulta, TxtDataIni.Text, TxtDataFin.Text, TxtQtd.Text, TxtValorPago.Text)
        Catch ex As Exception
            MsgBox("Erro ao visualizar relatório: " & ex.Message, vbCritical)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnExportarPdf_Click(sender As Object, e As EventArgs) Handles btnExportarPdf.Click

        If Not TemConsulta() Then Exit Sub

        Dim sfd As New SaveFileDialog()
        sfd.Filter = "PDF (*.pdf)|*.pdf"
        sfd.Title = "Exportar Notificações Emitidas"
        sfd.FileName = "Notificacoes_Emitidas_" & Now.ToString("yyyyMMdd_HHmm") & ".pdf"

        ' Cancelling the dialog leaves everything unchanged, before the cursor is switched.
        If sfd.ShowDialog() <> DialogResult.OK Then Exit Sub

        Try
            Cursor = Cursors.WaitCursor

            objConsulta.ExportarPdf(dtConsulta, TxtDataIni.Text, TxtDataFin.Text, TxtQtd.Text, TxtValorPago.Text, sfd.FileName)

            If MsgBox("PDF gerado com sucesso." & vbCrLf & "Deseja abrir o arquivo?", vbYesNo + vbInformation) = vbYes Then
                ' An error while opening the file falls into the Catch below and is reported as an
                ' export error, even though the PDF was already written.
                Process.Start(sfd.FileName)
            End If

        Catch ex As Exception
            MsgBox("Erro ao exportar PDF: " & ex.Message, vbCritical)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Every row counts toward the quantity, but DBNull amounts are skipped in the sums. For
    ''' example, valor_notificado values 100, DBNull and 50.5 give quantity 3 and a notified total
    ''' of 150.5, shown with two decimals.
    ''' </summary>
    Private Sub SomarTotais(dt As DataTable)

        Dim qtd As Integer = 0
        Dim totalNotificado As Decimal = 0
        Dim totalPago As Decimal = 0

        For Each row As DataRow In dt.Rows
            qtd += 1
            If Not IsDBNull(row("valor_notificado")) Then totalNotificado += Convert.ToDecimal(row("valor_notificado"))
            If Not IsDBNull(row("valor_pago")) Then totalPago += Convert.ToDecimal(row("valor_pago"))
        Next

        TxtQtd.Text = qtd.ToString()
        TxtValorNotificado.Text = FormatNumber(totalNotificado, 2)
        TxtValorPago.Text = FormatNumber(totalPago, 2)

    End Sub

#Region " Detalhar "

    Private Sub btnDetalhar_Click(sender As Object, e As EventArgs) Handles btnDetalhar.Click
        AbrirDetalhe()
    End Sub

    Private Sub DtGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellDoubleClick
        ' RowIndex -1 is the header row, so double-clicking a header does not open the detail.
        If e.RowIndex >= 0 Then AbrirDetalhe()
    End Sub

    Private Sub AbrirDetalhe()

        If DtGrid.CurrentRow Is Nothing Then
            MsgBox("Selecione uma notificação.", vbExclamation)
            Exit Sub
        End If

        Try
            Dim row As DataGridViewRow = DtGrid.CurrentRow

            ' The cells are read by column name. A missing column or a DBNull id, year or number
            ' throws and is reported by the Catch; a DBNull name becomes an empty string.
            Dim idNotif As Int64 = Convert.ToInt64(row.Cells("id_notificacao").Value)
            Dim anoNotif As Integer = Convert.ToInt32(row.Cells("ano_notificacao").Value)
            Dim numNotif As Int64 = Convert.ToInt64(row.Cells("numero_notificacao").Value)
            Dim contrib As String = Convert.ToString(row.Cells("contribuinte").Value)
            Dim nome As String = Convert.ToString(row.Cells("nome_contribuinte").Value)

            Cursor = Cursors.WaitCursor

            Dim dtDet As DataTable = objConsulta.ConsultarDetalhe(idNotif, anoNotif, numNotif)

            objConsulta.ConfigurarGridDetalhe(DtGridDetalhe, dtDet)

            lblDetalhe.Text = "Notificação " & anoNotif & "/" & numNotif & " - Contribuinte: " & contrib & " - " & nome

            ' BringToFront keeps the panel above the main grid that occupies the same area.
            GrDetalhe.BringToFront()
            GrDetalhe.Visible = True

        Catch ex As Exception
            MsgBox("Erro ao detalhar: " & ex.Message, vbCritical)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        GrDetalhe.Visible = False
        ' Removes both the data and the columns, so nothing from the previous notification remains
        ' when another one is opened.
        DtGridDetalhe.DataSource = Nothing
        DtGridDetalhe.Columns.Clear()
    End Sub

#End Region

#Region " Datas "

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress

        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        ' SoNumeros returns 0 for keys it rejects, and the key is then swallowed.
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then e.Handled = True

        ' Adds a slash after the day (length 2) and the month (length 5), so typing 15032024
        ' yields 15/03/2024. Backspace (8) is excluded so deleting back over a slash does not add
        ' it again. The length test also runs when the key was just rejected.
        If ((Len(TxtDataIni.Text) = 2) Or (Len(TxtDataIni.Text) = 5)) And iKeyAscii <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' A start past the end puts the caret after the added slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress

        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then e.Handled = True

        If ((Len(TxtDataFin.Text) = 2) Or (Len(TxtDataFin.Text) = 5)) And iKeyAscii <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If

    End Sub

    ''' <summary>
    ''' An empty box is accepted here, but btnConsultar still rejects it.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text <> "" Then
            If Not IsDate(TxtDataIni.Text) Then
                MsgBox("Data inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> "" Then
            If Not IsDate(TxtDataFin.Text) Then
                MsgBox("Data inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty box gets today's date. Otherwise the whole text is selected so the next typed
    ''' digits replace it.
    ''' </summary>
    Private Sub TxtDataIni_GotFocus(sender As Object, e As EventArgs) Handles TxtDataIni.GotFocus
        If TxtDataIni.Text = "" Then
            TxtDataIni.Text = Now.Date.ToString("dd/MM/yyyy")
        Else
            TxtDataIni.SelectionStart = 0
            TxtDataIni.SelectionLength = Len(TxtDataIni.Text)
        End If
    End Sub

    Private Sub TxtDataFin_GotFocus(sender As Object, e As EventArgs) Handles TxtDataFin.GotFocus
        If TxtDataFin.Text = "" Then
            TxtDataFin.Text = Now.Date.ToString("dd/MM/yyyy")
        Else
            TxtDataFin.SelectionStart = 0
            TxtDataFin.SelectionLength = Len(TxtDataFin.Text)
        End If
    End Sub

#End Region

End Class
