Imports DevExpress.XtraGrid.Views.Base

''' <summary>
''' Lets the user filter recorded bookkeeping entries by a typed date range, type, status and
''' provider tax ID, then fills the grid and the two total labels through the data object held in
''' obj. Date boxes accept digits only and get slashes inserted as the user types. The small date
''' pickers copy their value into those boxes. The provider box resolves its registered name on
''' leaving focus, or opens a lookup dialog. Clicking the first column of a row builds and shows
''' that entry's receipt, and the statement button builds a report over the same filters, with both
''' reports loaded from templates under wk_caminho_rel.
''' </summary>
Public Class FrmNotaFiscalEscrituracao

   ''' <summary>
   ''' One data-access instance created with the form and shared by every handler: it fills the
   ''' combos, grid, lookups and both reports.
   ''' </summary>
   Dim obj As New dbNotaFiscalEscrituracao

    ''' <summary>
    ''' Maps a Portuguese month name to 1 to 12 after lowercasing it, so "Março" gives 3. Any other
    ''' name falls out of the Select and returns the Integer default 0. A Nothing argument throws on
    ''' ToLower.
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

#Region "Grid Notas"

    ''' <summary>
    ''' Runs only while a cell in the first visible column is being edited. Row 0 has no row above,
    ''' so focus steps down then back up. Other rows step up then back down. Either way the focus
    ''' leaves the row and returns to it.
    ''' </summary>
    Private Sub notasGridView_CellValueChanging(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
        If (e.Column.VisibleIndex = 0) Then
            If e.RowHandle = 0 Then
                SendKeys.Send("{DOWN}")
                SendKeys.Send("{UP}")
            Else
                SendKeys.Send("{UP}")
                SendKeys.Send("{DOWN}")
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Digit filter for a date box: a 0 from SoNumeros means the key was rejected and is swallowed.
    ''' The key code is then passed on to ToDate with the box. The handler has no Handles clause, so
    ''' it runs only if wired elsewhere.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        ValidaTextBox.ToDate(CType(sender, TextBox), KeyAscii)
    End Sub

    ''' <summary>
    ''' Both date boxes must hold text before searching. Their contents are not parsed here, so the
    ''' format rests on the KeyPress and LostFocus handlers below.
    ''' </summary>
    Private Sub buscarButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buscarButton.Click
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            TxtDataIni.Focus()
        Else
            ' The wait cursor covers the whole query. The grid, its view and both total labels are
            ' handed to ALIMENTA_GRID together with the raw date text, the provider ID text and
            ' the combos' selected values.
            Me.Cursor = Cursors.WaitCursor
            obj.ALIMENTA_GRID(notasGridControl, notasGridView, TxtDataIni.Text, TxtDataFin.Text, totalEmitidasLabel, totalISSLabel, TxtCpfCnpjPrestador.Text, CmbTipo.SelectedValue, CmbStatus.SelectedValue)
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Digits-only filter with no slash insertion. Like dataTextBox_KeyPress it has no Handles
    ''' clause.
    ''' </summary>
    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Emptying the tax ID also empties the name, so a name never stays beside a blank ID.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.TextChanged
        If TxtCpfCnpjPrestador.Text = "" Then
            TxtRazaoSocial.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same digits-only rule as the date boxes. Together with MaxLength 14 this holds the box to at
    ''' most 14 digits.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpjPrestador.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter on an empty box opens the provider lookup. The dialog result is ignored, and
    ''' ret_cpfcnpj is read however the dialog closed.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCpfCnpjPrestador.KeyDown
        If e.KeyCode = Keys.Enter Then
            If TxtCpfCnpjPrestador.Text = "" Then

                Using fCon As New FrmFiscalConsultaPrestador

                Dim result As DialogResult
                result = fCon.ShowDialog()
                Dim x As String
                x = fCon.ret_cpfcnpj
                ' With VB string comparison, Nothing and "" compare equal, so both checks catch a
                ' lookup that returned no ID. Focus then returns to the box.
                If x = Nothing Or x = "" Then
                    TxtCpfCnpjPrestador.Focus()
                Else
                    ' Setting a non-empty ID does not clear the name in TextChanged. The next
                    ' LostFocus looks the ID up again and may overwrite the name from the dialog.
                    TxtCpfCnpjPrestador.Text = x
                    TxtRazaoSocial.Text = fCon.ret_razaosocial
                End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving a non-empty box looks up the registered name, and BuscaCadastroFiscal's "0" marks no
    ''' match. On a miss the ID is cleared, which through TextChanged also clears the name, and
    ''' focus is pulled back.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.LostFocus
        If TxtCpfCnpjPrestador.Text <> "" Then
            Dim v_razaosocial As String
            v_razaosocial = obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text)
            If v_razaosocial <> "0" Then
                TxtRazaoSocial.Text = v_razaosocial
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpjPrestador.Text = ""
                TxtCpfCnpjPrestador.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the same provider lookup as Enter does, but whether or not the box already holds an
    ''' ID. A chosen ID replaces both the ID and the name.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Using fCon As New FrmFiscalConsultaPrestador

        Dim result As DialogResult
        result = fCon.ShowDialog()
        Dim x As String
        x = fCon.ret_cpfcnpj
        If x = Nothing Or x = "" Then
            TxtCpfCnpjPrestador.Focus()
        Else
            TxtCpfCnpjPrestador.Text = x
            TxtRazaoSocial.Text = fCon.ret_razaosocial
        End If
        End Using
    End Sub

    ''' <summary>
    ''' KeyPress fires before the typed character is inserted. So when the text is 2 or 5 long, the
    ''' slash is appended first and the key lands after it: typing 1, 2, 0 gives "12/0". Backspace
    ''' (8) is exempt, so deleting back over a slash does not re-add it.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then  ' 8 = Tecla BackSpace
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' A SelectionStart past the end is clamped to the end of the text, which puts the
            ' caret after the new slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' CadSis.ValidaData receives the box itself, so it can act on the box as well as read its
    ''' text.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    ''' <summary>
    ''' The 14-pixel-wide picker acts as a calendar button. Its short-format text is copied into the
    ''' box that the search and the statement actually read.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    ''' <summary>
    ''' Same slash insertion as the start date: after 2 and 5 characters, except on Backspace.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then  ' 8 = Tecla BackSpace
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    ''' <summary>
    ''' Fills both combos from the data object, then selects the first status so a status is
    ''' selected at the start. The type combo keeps its own default selection.
    ''' </summary>
    Private Sub FrmNotaFiscalEscrituracao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        obj.AlimentaStatus(CmbStatus)
        obj.AlimentaTipo(CmbTipo)
        CmbStatus.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Any exception in this handler, including a lookup that returns no rows, ends it with a
    ''' message and no report shown.
    ''' </summary>
    Private Sub notasGridView_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles notasGridView.RowCellClick
        Try
            If notasGridView.RowCount > 0 Then
                Dim cusIdNf As String
                Dim cusCpfCnpjDesOrig As String

                ' Only a click in the first visible column prints. Values are read from the
                ' focused row, not from e.RowHandle.
                If e.Column.VisibleIndex = 0 Then
                    cusIdNf = notasGridView.GetFocusedRowCellValue("ID").ToString
                    cusCpfCnpjDesOrig = notasGridView.GetFocusedRowCellValue("CPFCNPJOrigem").ToString

                    Dim report As New Stimulsoft.Report.StiReport
                    ' The receipt layout comes from a template file under wk_caminho_rel, and
                    ' every variable set below must exist in it.
                    report.Load(wk_caminho_rel & "\rel_escrituracao.mrt")

                    Dim dtTop As DataTable
                    dtTop = CarregarCabecalho()

                    ' Each header row overwrites the same variables, so with several rows the last
                    ' one wins, and with none the header variables keep their template values.
                    For Each row As DataRow In dtTop.Rows
                        report.Dictionary.Variables("TopoLinha1").Value = row("Nome").ToString
                        report.Dictionary.Variables("TopoLinha2").Value = row("Endereco").ToString & ", " &
                            row("Numero").ToString & "    Bairro: " &
                            row("Bairro").ToString
                        report.Dictionary.Variables("TopoLinha3").Value = "CNPJ: " & New Utils().FormatarCPFCNPJ(row("Documento").ToString, False) & "    " &
                            "Fone: " & New Utils().FormatarTelefone(row("Telefones").ToString) & "   /   " &
                            row("Cidade") & "-" & row("EstadoSigla")
                        report.Dictionary.Variables("EmpresaLogo").ValueObject = New Utils().ConverteByteParaImagem(row("Brasao"))
                    Next

                    ' The user stamp is the user code and name joined by " - ".
                    report.Dictionary.Variables("usuario").Value = WkCodUsuario & " - " & WkUsuario

                    Dim dt_origem As DataTable
                    dt_origem = obj.BuscarDadosOrigem(cusCpfCnpjDesOrig)

                    Dim dt_findest As DataTable
                    dt_findest = obj.BuscarEscrituracaoRel(CInt(cusIdNf))

                    Dim dt_itens As DataTable
                    dt_itens = obj.BuscarItens(CInt(cusIdNf))
                    Dim valor As Decimal = 0.0
                    Dim valorIss As Decimal = 0.0

                    Dim servicos As New DataTable
                    Dim retidos As New DataTable

                    Try
                        ' CopyToDataTable throws when Select returns no rows. The catch turns that
                        ' case into an empty table, so the split itself never fails.
                        servicos = dt_itens.Select("Retido = 0").CopyToDataTable

                    Catch ex As Exception
                        servicos = New DataTable
                    End Try

                    Try
                        retidos = dt_itens.Select("Retido = 1").CopyToDataTable

                    Catch ex As Exception
                        retidos = New DataTable
                    End Try

                    ' For type "P" the totals are the sums of the non-retained items, otherwise
                    ' of the retained ones. If the chosen table is empty, the totals stay zero.
                    For Each item As DataRow In If(dt_findest.Rows(0)("Tipo").ToString = "P", servicos, retidos).Rows
                        valor += CDec(item("Valor"))
                        valorIss += CDec(item("ValorIss"))
                    Next

                    report.Dictionary.Variables("Tipo").Value = dt_findest.Rows(0)("Tipo").ToString
                    report.Dictionary.Variables("DataEscrituracao").Value = Convert.ToDateTime(dt_findest.Rows(0)("DataEscrituracao")).ToShortDateString
                    report.Dictionary.Variables("ID").Value = dt_findest.Rows(0)("ID").ToString

                    report.Dictionary.Variables("NFStatus").Value = dt_findest.Rows(0)("NfStatus").ToString

                    ' The origin record fills the provider side for "P" and the taker side for
                    ' "T", and the entry's destination fields fill the other side. Any other type
                    ' leaves both sides at their template values.
                    If dt_findest.Rows(0)("Tipo").ToString = "P" Then

                        report.Dictionary.Variables("PrestadorCpfCnpj").Value = dt_origem.Rows(0)("CpfCnpj").ToString
                        report.Dictionary.Variables("PrestadorRazaoNome").Value = dt_origem.Rows(0)("RazaoSocial").ToString
                        report.Dictionary.Variables("PrestadorEndereco").Value = dt_origem.Rows(0)("LogradouroNome").ToString
                        report.Dictionary.Variables("PrestadorComplemento").Value = dt_origem.Rows(0)("Complemento").ToString
                        report.Dictionary.Variables("PrestadorBairro").Value = dt_origem.Rows(0)("Bairro").ToString
                        report.Dictionary.Variables("PrestadorCidade").Value = dt_origem.Rows(0)("CidNome").ToString
                        report.Dictionary.Variables("PrestadorUf").Value = dt_origem.Rows(0)("EstadoSigla").ToString
                        report.Dictionary.Variables("PrestadorTelefone").Value = dt_origem.Rows(0)("Tel_Comercial").ToString

                        report.Dictionary.Variables("TomadorCpfCnpj").Value = dt_findest.Rows(0)("CpfCnpjDestino").ToString
                        report.Dictionary.Variables("TomadorRazaoNome").Value = dt_findest.Rows(0)("Nome").ToString
                        report.Dictionary.Variables("TomadorEndereco").Value = dt_findest.Rows(0)("Endereco").ToString
                        report.Dictionary.Variables("TomadorComplemento").Value = dt_findest.Rows(0)("EnderecoComplemento").ToString
                        report.Dictionary.Variables("TomadorBairro").Value = dt_findest.Rows(0)("EnderecoBairro").ToString
                        report.Dictionary.Variables("TomadorCidade").Value = dt_findest.Rows(0)("CidNome").ToString
                        report.Dictionary.Variables("TomadorUf").Value = dt_findest.Rows(0)("EstadoSigla").ToString
                        report.Dictionary.Variables("TomadorTelefone").Value = dt_findest.Rows(0)("Telefone").ToString
                    ElseIf dt_findest.Rows(0)("Tipo").ToString = "T" Then
                        report.Dictionary.Variables("TomadorCpfCnpj").Value = dt_origem.Rows(0)("CpfCnpj").ToString
                        report.Dictionary.Variables("TomadorRazaoNome").Value = dt_origem.Rows(0)("RazaoSocial").ToString
                        report.Dictionary.Variables("TomadorEndereco").Value = dt_origem.Rows(0)("LogradouroNome").ToString
                        report.Dictionary.Variables("TomadorComplemento").Value = dt_origem.Rows(0)("Complemento").ToString
                        report.Dictionary.Variables("TomadorBairro").Value = dt_origem.Rows(0)("Bairro").ToString
                        report.Dictionary.Variables("TomadorCidade").Value = dt_origem.Rows(0)("CidNome").ToString
                        report.Dictionary.Variables("TomadorUf").Value = dt_origem.Rows(0)("EstadoSigla").ToString
                        report.Dictionary.Variables("TomadorTelefone").Value = dt_origem.Rows(0)("Tel_Comercial").ToString

                        report.Dictionary.Variables("PrestadorCpfCnpj").Value = dt_findest.Rows(0)("CpfCnpjDestino").ToString
                        report.Dictionary.Variables("PrestadorRazaoNome").Value = dt_findest.Rows(0)("Nome").ToString
                        report.Dictionary.Variables("PrestadorEndereco").Value = dt_findest.Rows(0)("Endereco").ToString
                        report.Dictionary.Variables("PrestadorComplemento").Value = dt_findest.Rows(0)("EnderecoComplemento").ToString
                        report.Dictionary.Variables("PrestadorBairro").Value = dt_findest.Rows(0)("EnderecoBairro").ToString
                        report.Dictionary.Variables("PrestadorCidade").Value = dt_findest.Rows(0)("CidNome").ToString
                        report.Dictionary.Variables("PrestadorUf").Value = dt_findest.Rows(0)("EstadoSigla").ToString
                        report.Dictionary.Variables("PrestadorTelefone").Value = dt_findest.Rows(0)("Telefone").ToString
                    End If

                    report.Dictionary.Variables("NFNumero").Value = dt_findest.Rows(0)("NfNumero").ToString
                    report.Dictionary.Variables("NFSerie").Value = dt_findest.Rows(0)("NfSerie").ToString
                    report.Dictionary.Variables("NFDataEmissão").Value = Convert.ToDateTime(dt_findest.Rows(0)("NfDataEmissao")).ToShortDateString

                    report.Dictionary.Variables("Observacao").Value = dt_findest.Rows(0)("Observacao").ToString
                    report.Dictionary.Variables("EscrituracaoTotal").Value = valor.ToString
                    report.Dictionary.Variables("EscrituracaoTotalIss").Value = valorIss.ToString
                    ' All items, retained and not, are registered for the report's detail band.
                    ' The split above only feeds the two totals.
                    report.RegBusinessObject("EscrituracaoItens", dt_itens)

                    ' Compile must run after every variable and business object is set, because
                    ' Show displays the compiled result.
                    report.Compile()
                    report.Show()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The statement uses the current filter controls directly, without running a search first. Any
    ''' exception, such as CDate on an empty or invalid date box, ends the handler with a message.
    ''' </summary>
    Private Sub imprimirExtratoButton_Click(sender As Object, e As EventArgs) Handles imprimirExtratoButton.Click
        Try
            Dim report As New Stimulsoft.Report.StiReport

            report.Load(wk_caminho_rel & "\rel_extratoEscrituracao.mrt")

            Dim dtTop As DataTable
            dtTop = CarregarCabecalho()

            For Each row As DataRow In dtTop.Rows
                report.Dictionary.Variables("TopoLinha1").Value = row("Nome").ToString
                report.Dictionary.Variables("TopoLinha2").Value = row("Endereco").ToString & ", " &
                    row("Numero").ToString & "    Bairro: " &
                    row("Bairro").ToString
                report.Dictionary.Variables("TopoLinha3").Value = "CNPJ: " & New Utils().FormatarCPFCNPJ(row("Documento").ToString, False) & "    " &
                            "Fone: " & New Utils().FormatarTelefone(row("Telefones").ToString) & "   /   " &
                            row("Cidade") & "-" & row("EstadoSigla")
                report.Dictionary.Variables("EmpresaLogo").ValueObject = New Utils().ConverteByteParaImagem(row("Brasao"))
            Next

            report.Dictionary.Variables("usuario").Value = WkCodUsuario & " - " & WkUsuario
            ' The period variables get the raw box text, while the query below gets the same text
            ' converted with CDate under the current culture.
            report.Dictionary.Variables("PeriodoInicio").Value = TxtDataIni.Text
            report.Dictionary.Variables("PeriodoFinal").Value = TxtDataFin.Text
            report.Dictionary.Variables("TipoFiltro").Value = CmbTipo.SelectedValue
            report.Dictionary.Variables("NfStatus").Value = CmbStatus.SelectedValue

            Dim dtEscrituracao As DataTable

            ' The query takes the provider ID text, the two dates and the two combo values, the
            ' same filters the grid search uses. The name box plays no part.
            dtEscrituracao = obj.BuscarExtratoEscrituracaoRel(TxtCpfCnpjPrestador.Text, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), CmbTipo.SelectedValue, CmbStatus.SelectedValue)
            report.RegBusinessObject("Escrituracao", dtEscrituracao)
            report.Compile()
            report.Show()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


End Class
