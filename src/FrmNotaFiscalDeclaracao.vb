Imports Stimulsoft.Report
Imports Stimulsoft.Base.Drawing
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base

''' <summary>
''' Collects search filters and prints reports for service-tax declarations. The issue period can be
''' typed as dd/mm/yyyy or picked from the small date pickers, and the status combo is filled when
''' the form loads. The provider tax ID is typed or chosen from a lookup dialog, then checked
''' against the registry. Buscar sends these filters to obj.ALIMENTA_GRID, which fills the grid and
''' the three total labels. Clicking the first column of a row prints that declaration's report, and
''' the statement button prints the period statement by reading the same filters again from the
''' controls.
''' </summary>
Public Class FrmNotaFiscalDeclaracao

    ''' <summary>
    ''' Single data-access instance shared by every handler: status list, registry lookup, grid fill
    ''' and all report queries.
    ''' </summary>
    Private obj As New dbNotaFiscalDeclaracao

    ''' <summary>
    ''' Matches a Portuguese month name without regard to case, so "Março" becomes "março" and
    ''' returns 3. Any other text matches no Case and returns the Integer default 0. A Nothing name
    ''' throws on ToLower.
    ''' </summary>
    Public Function MonthName(ByVal name As String) As Integer

        Select Case name.ToLower
            Case "janeiro"
                Return 1
            Case "fevereiro"
                Return 2
            Case "março"
                Return 3
            Case "abril"
                Return 4
            Case "maio"
                Return 5
            Case "junho"
                Return 6
            Case "julho"
                Return 7
            Case "agosto"
                Return 8
            Case "setembro"
                Return 9
            Case "outubro"
                Return 10
            Case "novembro"
                Return 11
            Case "dezembro"
                Return 12
        End Select

    End Function

    ''' <summary>
    ''' When a first-column cell is edited, the handler queues two arrow keys that move focus off
    ''' the row and back. On row 0 it goes Down first, because there is no row above; elsewhere Up
    ''' then Down returns to the same row.
    ''' </summary>
    Private Sub notasGridView_CellValueChanging(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
        If e.Column.VisibleIndex = 0 Then
            If e.RowHandle = 0 Then
                SendKeys.Send("{DOWN}")
                SendKeys.Send("{UP}")
            Else
                SendKeys.Send("{UP}")
                SendKeys.Send("{DOWN}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rejects the key when SoNumeros returns 0, then hands the text box and key code to
    ''' ValidaTextBox.ToDate.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True

        ValidaTextBox.ToDate(DirectCast(sender, TextBox), KeyAscii)
    End Sub

    ''' <summary>
    ''' Both dates are required. CDate parses them with the current culture, so text that is not a
    ''' date throws here.
    ''' </summary>
    Private Sub buscarButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buscarButton.Click
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            TxtDataIni.Focus()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' CmbStatus.SelectedValue is passed as an Object. The tax ID may be empty, and
        ' ALIMENTA_GRID writes the totals straight into the labels it receives.
        obj.ALIMENTA_GRID(notasGridControl, notasGridView, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), totalEmitidasLabel, totalEscrituradoLabel, totalISSLabel, TxtCpfCnpjPrestador.Text, CmbStatus.SelectedValue)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Digits-only filter: a key that SoNumeros turns into 0 is suppressed.
    ''' </summary>
    Private Sub TxtAno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Clearing the tax ID also clears the company name, so no name stays behind without its ID.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpjPrestador.TextChanged
        If TxtCpfCnpjPrestador.Text = "" Then
            TxtRazaoSocial.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Only keys that SoNumeros accepts reach the box; the designer caps the length at 14
    ''' characters.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpjPrestador.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter on an empty box opens the provider lookup. If the lookup returns blank, focus goes
    ''' back to the box; otherwise both the ID and the name are filled. Enter on a non-empty box
    ''' does nothing here, because checking happens on LostFocus.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCpfCnpjPrestador.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then

            If TxtCpfCnpjPrestador.Text = "" Then
                Using Formulario As New FrmFiscalConsultaPrestador
                Dim res As DialogResult = Formulario.ShowDialog
                Dim ret As String = Formulario.ret_cpfcnpj

                If ret = Nothing Or ret = "" Then
                    TxtCpfCnpjPrestador.Focus()
                    Exit Sub
                Else
                    TxtCpfCnpjPrestador.Text = ret
                    TxtRazaoSocial.Text = Formulario.ret_razaosocial
                End If
                End Using
            End If

        End If
    End Sub

    Private Sub TxtCpfCnpjPrestador_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpjPrestador.LostFocus
        If TxtCpfCnpjPrestador.Text <> "" Then
            ' BuscaCadastroFiscal returns "0" when the ID is not registered. Clearing the box then
            ' fires TextChanged, which also clears the name.
            Dim razao As String = obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text)
            If razao <> "0" Then
                TxtRazaoSocial.Text = razao
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpjPrestador.Text = ""
                TxtCpfCnpjPrestador.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The magnifier button always opens the lookup, whatever the box holds, and replaces both
    ''' fields when a value comes back.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Using Formulario As New FrmFiscalConsultaPrestador
        Dim res As DialogResult = Formulario.ShowDialog
        Dim ret As String = Formulario.ret_cpfcnpj

        If ret = Nothing Or ret = "" Then
            TxtCpfCnpjPrestador.Focus()
            Exit Sub
        Else
            TxtCpfCnpjPrestador.Text = ret
            TxtRazaoSocial.Text = Formulario.ret_razaosocial
        End If
        End Using
    End Sub

    ''' <summary>
    ''' KeyPress runs before the key is inserted. With "12" in the box, typing "0" first appends
    ''' "/", and the key then lands at the caret, giving "12/0"; at length 5 the second slash is
    ''' added. Setting Text resets the caret, so it is moved to the end. Backspace (8) is excluded
    ''' so deleting never adds a slash.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And Not (KeyAscii = 8) And Not (KeyAscii = 0) Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Passes the box and its text to ValidaData whenever focus leaves.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    ''' <summary>
    ''' The pickers are 14 pixels wide, so they show only as drop-down buttons; a chosen date is
    ''' copied as short-format text into the text box beside it.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub TxtDataFin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And Not (KeyAscii = 8) And Not (KeyAscii = 0) Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    ''' <summary>
    ''' Selecting index 0 right away means SelectedValue is set before any search or statement reads
    ''' it.
    ''' </summary>
    Private Sub FrmNotaFiscalDeclaracao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        obj.AlimentaStatus(CmbStatus)
        CmbStatus.SelectedIndex = 0
    End Sub

    Private Sub notasGridView_RowCellClick(ByVal sender As Object, ByVal e As RowCellClickEventArgs) Handles notasGridView.RowCellClick

        Try

            If notasGridView.RowCount > 0 Then
                ' Only clicks in the first visible column open the report; the row's ID comes from
                ' the focused row.
                If e.Column.VisibleIndex = 0 Then
                    Dim id As String = notasGridView.GetFocusedRowCellValue("ID").ToString()

                    Dim report As New StiReport

                    report.Load(wk_caminho_rel & "\rel_escrituracaoFinanceira.mrt")

                    ' Every header row writes the same variables, so with several rows the last
                    ' one wins, and with none the template's own values remain.
                    For Each linha As DataRow In CarregarCabecalho.Rows

                        report.Dictionary.Variables("TopoLinha1").Value = linha("Nome").ToString
                        report.Dictionary.Variables("TopoLinha2").Value = linha("Endereco").ToString & ", " & linha("Numero").ToString & "    Bairro: " & linha("Bairro").ToString
                        report.Dictionary.Variables("TopoLinha3").Value = "CNPJ: " & New Utils().FormatarCPFCNPJ(linha("Documento").ToString, False) & "    Fone: " & New Utils().FormatarTelefone(linha("Telefones").ToString) & "   /   " & linha("Cidade") & "-" & linha("EstadoSigla")
                        report.Dictionary.Variables("EmpresaLogo").ValueObject = New Utils().ConverteByteParaImagem(linha("Brasao"))

                    Next

                    report.Dictionary.Variables("usuario").Value = WkCodUsuario & " - " & WkUsuario

                    ' Both queries use the same ID: one gives the declaration header, the other
                    ' its items.
                    Dim EscrituracaoDataTable As DataTable = obj.BuscarEscrituracaoRel(id)
                    Dim EscrituracaoItensDataTable As DataTable = obj.BuscarItens(id)

                    report.RegBusinessObject("Escrituracao", EscrituracaoDataTable)
                    report.RegBusinessObject("EscrituracaoItens", EscrituracaoItensDataTable)

                    ' Variables and business objects are all set before Compile, so the compiled
                    ' report uses them when Show renders it.
                    report.Compile()
                    report.Show()

                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Filters are read again from the controls, not from the grid, so a statement printed after
    ''' the fields were edited uses the new values. An empty date makes CDate throw inside the Try,
    ''' and then no report is shown.
    ''' </summary>
    Private Sub imprimirExtratoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imprimirExtratoButton.Click

        Try

            Dim extratoReport As New StiReport
            extratoReport.Load(wk_caminho_rel & "\rel_extratoEscrituracaoFinanceira.mrt")

            For Each linha As DataRow In CarregarCabecalho.Rows

                extratoReport.Dictionary.Variables("TopoLinha1").Value = linha("Nome").ToString
                extratoReport.Dictionary.Variables("TopoLinha2").Value = linha("Endereco").ToString & ", " & linha("Numero").ToString & "    Bairro: " & linha("Bairro").ToString
                extratoReport.Dictionary.Variables("TopoLinha3").Value = "CNPJ: " & New Utils().FormatarCPFCNPJ(linha("Documento").ToString, False) & "    Fone: " & New Utils().FormatarTelefone(linha("Telefones").ToString) & "   /   " & linha("Cidade") & "-" & linha("EstadoSigla")
                extratoReport.Dictionary.Variables("EmpresaLogo").ValueObject = New Utils().ConverteByteParaImagem(linha("Brasao"))

            Next

            extratoReport.Dictionary.Variables("PeriodoInicio").Value = TxtDataIni.Text
            extratoReport.Dictionary.Variables("PeriodoFinal").Value = TxtDataFin.Text
            ' The same SelectedValue is printed as text here and passed as the status filter
            ' below.
            extratoReport.Dictionary.Variables("Status").Value = CmbStatus.SelectedValue.ToString

            extratoReport.Dictionary.Variables("usuario").Value = WkCodUsuario & " - " & WkUsuario

            Dim EscrituracaoDataTable As DataTable = obj.BuscarExtratoEscrituracaoRel(TxtCpfCnpjPrestador.Text, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), CmbStatus.SelectedValue)
            extratoReport.RegBusinessObject("Escrituracao", EscrituracaoDataTable)

            extratoReport.Compile()
            extratoReport.Show()

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

End Class
