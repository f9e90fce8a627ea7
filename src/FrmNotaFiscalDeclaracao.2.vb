' Windows form for searching tax-invoice records by date range, provider CPF/CNPJ and status, and
' for printing Stimulsoft reports from the results. A single data-access object (obj) loads the
' status list on Load, fills the grid and the total labels on search, resolves the provider's
' company name, and supplies the report tables. The date boxes insert slashes as digits are typed
' and are checked by ValidaData when they lose focus. The CPF/CNPJ box takes a typed code or one
' picked from the FrmFiscalConsultaPrestador lookup dialog, and the company-name box follows its
' value.
Imports System.Collections.Generic
Imports DevExpress.XtraGrid.Views.Base

Public Class FrmNotaFiscalDeclaracao
    ''' <summary>
    ''' Shared by every handler below, so the grid, the lookups and both reports all go through the
    ''' same instance.
    ''' </summary>
    Dim obj As New dbNotaFiscalDeclaracao()

    ''' <summary>
    ''' Compares lower-cased names, so "Março" and "MARÇO" both give 3. A name with no match reaches
    ''' End Function and returns the Integer default of 0.
    ''' </summary>
    Function MonthName(ByVal name As [String]) As Integer
        Select Case name.ToLower()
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
    ''' Only edits in the first visible column trigger this. The sent arrow keys move focus off the
    ''' edited row and back onto it. The first row has no row above, so it goes down then up; every
    ''' other row goes up then down.
    ''' </summary>
    Private Sub notasGridView_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
        If e.Column.VisibleIndex = 0 Then
            If e.RowHandle = 0 Then
                System.Windows.Forms.SendKeys.Send("{DOWN}")
                System.Windows.Forms.SendKeys.Send("{UP}")
            Else
                System.Windows.Forms.SendKeys.Send("{UP}")
                System.Windows.Forms.SendKeys.Send("{DOWN}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The key is swallowed when SoNumeros returns 0. ToDate still runs with that code either way.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim wkNumero As Short
        wkNumero = Asc(e.KeyChar)
        wkNumero = SoNumeros(wkNumero)
        If wkNumero = 0 Then e.Handled = True
        ToDate(sender, wkNumero)
    End Sub

    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click
        ' Or evaluates both sides. Either empty box stops the search, and focus always returns to
        ' the start date.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            TxtDataIni.Focus()
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' CDate parses the box text with the current culture. Status goes in as a string here,
        ' while the extract report converts the same SelectedValue with CInt.
        obj.ALIMENTA_GRID(notasGridControl, notasGridView, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), totalEmitidasLabel, totalEscrituradoLabel, totalISSLabel, TxtCpfCnpjPrestador.Text, CStr(CmbStatus.SelectedValue))
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim wkNumero As Short
        wkNumero = Asc(e.KeyChar)
        wkNumero = SoNumeros(wkNumero)
        If wkNumero = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCpfCnpjPrestador_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.TextChanged
        If TxtCpfCnpjPrestador.Text = "" Then
            TxtRazaoSocial.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Keys are filtered the same way as in the date boxes: a 0 from SoNumeros cancels the
    ''' keystroke.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpjPrestador.KeyPress
        Dim wkNumero As Short
        wkNumero = Asc(e.KeyChar)
        wkNumero = SoNumeros(wkNumero)
        If wkNumero = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter opens the lookup only when the box is empty. The result is read from ret_cpfcnpj
    ''' whatever DialogResult the dialog returned.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCpfCnpjPrestador.KeyDown
        If e.KeyCode = Keys.Enter Then
            If TxtCpfCnpjPrestador.Text = "" Then
                Dim formConsultaPrestador As New FrmFiscalConsultaPrestador()
                Dim ret As DialogResult = formConsultaPrestador.ShowDialog()
                Dim iResponse As String = formConsultaPrestador.ret_cpfcnpj
                ' An empty pick leaves the box empty and returns focus to it.
                If iResponse = Nothing Or iResponse = "" Then
                    TxtCpfCnpjPrestador.Focus()
                Else
                    TxtCpfCnpjPrestador.Text = iResponse
                    TxtRazaoSocial.Text = formConsultaPrestador.ret_razaosocial
                End If
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpjPrestador_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.LostFocus
        If TxtCpfCnpjPrestador.Text = "" Then
            Exit Sub
        End If
        ' A result of "0" is treated as not found. Any other value is shown as the company name.
        Dim resultado As String = CStr(obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text))
        If resultado <> "0" Then
            TxtRazaoSocial.Text = resultado
        Else
            MsgBox("CPF/CNPJ não encontrado!")
            ' Clearing the text fires TextChanged, which also empties TxtRazaoSocial.
            TxtCpfCnpjPrestador.Text = ""
            TxtCpfCnpjPrestador.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the same lookup as Enter in the CPF/CNPJ box, but without checking whether a code is
    ''' already typed.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim formConsultaPrestador As New FrmFiscalConsultaPrestador()
        Dim ret As DialogResult = formConsultaPrestador.ShowDialog()
        Dim iResponse As String = formConsultaPrestador.ret_cpfcnpj
        If iResponse = Nothing Or iResponse = "" Then
            TxtCpfCnpjPrestador.Focus()
        Else
            TxtCpfCnpjPrestador.Text = iResponse
            TxtRazaoSocial.Text = formConsultaPrestador.ret_razaosocial
        End If
    End Sub

    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim wkNumero As Short
        wkNumero = Asc(e.KeyChar)
        wkNumero = SoNumeros(wkNumero)
        If wkNumero = 0 Then e.Handled = True
        ' The slash is appended before the pressed character is inserted. Typing 0,1,0,3,2 gives
        ' "01/03/2": at the third key the length is 2, and at the fifth key it is 5. Key code 8
        ' (backspace) is excluded so deleting back to those lengths adds no slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And wkNumero <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' Setting SelectionStart past the end moves the caret to the end, so the typed digit
            ' lands after the slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' Copies the picker's display text into the box, so the box uses the picker's text format.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim wkNumero As Short
        wkNumero = Asc(e.KeyChar)
        wkNumero = SoNumeros(wkNumero)
        If wkNumero = 0 Then e.Handled = True
        ' Same slash rule as the start date: a slash is added after the day and after the month.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And wkNumero <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub FrmNotaFiscalDeclaracao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' AlimentaStatus fills the combo. Index 0 is then selected so SelectedValue is set before
        ' any search or extract.
        obj.AlimentaStatus(CmbStatus)
        CmbStatus.SelectedIndex = 0
    End Sub

    Private Sub notasGridView_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles notasGridView.RowCellClick
        Try
            If notasGridView.RowCount > 0 Then
                ' Only a click in the first visible column opens the report. The ID is taken from
                ' the focused row.
                If e.Column.VisibleIndex = 0 Then
                    Dim IdEscrituracao As String = notasGridView.GetFocusedRowCellValue("ID").ToString()

                    Dim relatorio = New Stimulsoft.Report.StiReport
                    relatorio.Load(wk_caminho_rel & "\rel_escrituracaoFinanceira.mrt")

                    Dim dtCabecalho As DataTable = CarregarCabecalho()
                    ' Each header row overwrites the same variables, so with several rows the last
                    ' one wins. With no rows, the template defaults stay.
                    For Each row As DataRow In dtCabecalho.Rows
                        relatorio.Dictionary.Variables("TopoLinha1").Value = row("Nome").ToString()
                        relatorio.Dictionary.Variables("TopoLinha2").Value = row("Endereco").ToString() & ", " & row("Numero").ToString & "    Bairro: " & row("Bairro").ToString()
                        relatorio.Dictionary.Variables("TopoLinha3").Value = "CNPJ: " & (New Utils()).FormatarCPFCNPJ(row("Documento").ToString(), False) & "    Fone: " & (New Utils()).FormatarTelefone(row("Telefones").ToString()) & "   /   " & row("Cidade") & "-" & row("EstadoSigla")
                        relatorio.Dictionary.Variables("EmpresaLogo").ValueObject = (New Utils()).ConverteByteParaImagem(row("Brasao"))
                    Next

                    relatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & " - " & WkUsuario
                    Dim dtEscrituracao As DataTable = obj.BuscarEscrituracaoRel(CInt(IdEscrituracao))
                    Dim dtItens As DataTable = obj.BuscarItens(CInt(IdEscrituracao))
                    ' The business-object names must match the names used in
                    ' rel_escrituracaoFinanceira.mrt. Compile runs after registration and before
                    ' Show.
                    relatorio.RegBusinessObject("Escrituracao", dtEscrituracao)
                    relatorio.RegBusinessObject("EscrituracaoItens", dtItens)
                    relatorio.Compile()
                    relatorio.Show()
                End If
            End If
        Catch ex As Exception
            ' Any failure in loading, data retrieval or display ends here as a message box, and no
            ' report is shown.
            MsgBox("Erro ao gerar relatório: " & ex.Message)
        End Try

    End Sub

    Private Sub imprimirExtratoButton_Click(sender As Object, e As EventArgs) Handles imprimirExtratoButton.Click
        Try
            Dim relatorio = New Stimulsoft.Report.StiReport
            relatorio.Load(wk_caminho_rel & "\rel_extratoEscrituracaoFinanceira.mrt")

            Dim dtCabecalho As DataTable = CarregarCabecalho()
            For Each row As DataRow In dtCabecalho.Rows
                relatorio.Dictionary.Variables("TopoLinha1").Value = row("Nome").ToString()
                relatorio.Dictionary.Variables("TopoLinha2").Value = row("Endereco").ToString() & ", " & row("Numero").ToString & "    Bairro: " & row("Bairro").ToString()
                relatorio.Dictionary.Variables("TopoLinha3").Value = "CNPJ: " & (New Utils()).FormatarCPFCNPJ(row("Documento").ToString(), False) & "    Fone: " & (New Utils()).FormatarTelefone(row("Telefones").ToString()) & "   /   " & row("Cidade") & "-" & row("EstadoSigla")
                relatorio.Dictionary.Variables("EmpresaLogo").ValueObject = (New Utils()).ConverteByteParaImagem(row("Brasao"))
            Next

            ' The period and status variables take the raw text and combo value, so the printed
            ' header matches what the user entered.
            relatorio.Dictionary.Variables("PeriodoInicio").Value = TxtDataIni.Text
            relatorio.Dictionary.Variables("PeriodoFinal").Value = TxtDataFin.Text
            relatorio.Dictionary.Variables("Status").Value = CmbStatus.SelectedValue.ToString()
            relatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & " - " & WkUsuario
            ' Runs the same filters as the search button. Unlike the search, status goes through
            ' CInt here, and an empty date box makes CDate throw into the catch below.
            Dim dtEscrituracao As DataTable = obj.BuscarExtratoEscrituracaoRel(TxtCpfCnpjPrestador.Text, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), CInt(CmbStatus.SelectedValue))
            relatorio.RegBusinessObject("Escrituracao", dtEscrituracao)
            relatorio.Compile()
            relatorio.Show()
        Catch ex As Exception
            MsgBox("Erro ao gerar relatório: " & ex.Message)
        End Try
    End Sub
End Class
