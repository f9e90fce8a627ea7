' A form for searching bookkeeping records of service invoices by date range, provider CPF/CNPJ,
' type and status, showing them in a DevExpress grid and printing Stimulsoft reports. Load fills
' the type and status combos, and the key handlers limit the text boxes to digits and insert date
' slashes. LostFocus checks the dates and looks up the provider name. The search button passes
' every filter value to ALIMENTA_GRID, which fills the grid and the two total labels. Clicking the
' first visible column of a row prints a detail report for that record, and the extract button
' prints a summary report from the same filters, each with the same company header block.
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports Stimulsoft.Report
Imports DevExpress.XtraGrid.Columns

Public Class FrmNotaFiscalEscrituracao

#Region "Function Gerais"

    ''' <summary>
    ''' Lowercases the name before matching, so "Março" and "MARÇO" both give 3. Any name outside
    ''' the twelve cases falls past End Select and returns the Integer default 0. A Nothing name
    ''' throws on ToLower.
    ''' </summary>
    Function MonthName(ByVal name As String) As Integer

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


#End Region

    ''' <summary>
    ''' The single data-access instance that every handler of the form uses for combo filling,
    ''' searches, lookups and report queries.
    ''' </summary>
    Dim obj As New dbNotaFiscalEscrituracao

    ''' <summary>
    ''' While a cell in the first visible column is edited, a key pair moves the grid off the row
    ''' and back. Row 0 goes down then up because it has no row above it, and every other row goes
    ''' up then down.
    ''' </summary>
    Private Sub notasGridView_CellValueChanging(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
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
    ''' SoNumeros returns 0 for a rejected key, and setting Handled drops that character. ToDate
    ''' then receives the resulting key code, which may be 0. No Handles clause attaches this
    ''' method.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ValidaTextBox.ToDate(CType(sender, TextBox), KeyAscii)
    End Sub

    ''' <summary>
    ''' Both date boxes must hold text before any query runs. Otherwise the message is shown and
    ''' focus goes to the start date.
    ''' </summary>
    Private Sub buscarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buscarButton.Click

        'validações de datas
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            TxtDataIni.Focus()
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor

        ' CDate parses the date text with the current culture. The combos contribute their
        ' SelectedValue, and an empty provider text is passed through as it is.
        obj.ALIMENTA_GRID(notasGridControl, notasGridView, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), totalEmitidasLabel, totalISSLabel, TxtCpfCnpjPrestador.Text, CStr(CmbTipo.SelectedValue), CStr(CmbStatus.SelectedValue))

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Digit-only filter with the same SoNumeros rule as the other key handlers. No Handles clause
    ''' attaches it.
    ''' </summary>
    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing the document also clears the company name, so a name never remains beside an empty
    ''' CPF/CNPJ.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.TextChanged
        If TxtCpfCnpjPrestador.Text = "" Then
            TxtRazaoSocial.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Only keys that SoNumeros accepts reach the CPF/CNPJ box.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpjPrestador.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter is the only key that acts, and only when the box is empty. Then the provider lookup
    ''' dialog opens modally.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCpfCnpjPrestador.KeyDown

        If e.KeyCode <> Keys.Return Then
            Exit Sub
        End If

        If TxtCpfCnpjPrestador.Text = "" Then
            'frm-> Responsável pela chamada do formulário
            Dim frm As New FrmFiscalConsultaPrestador
            Dim retornoValidacao As DialogResult

            ' The DialogResult is stored but not checked, so the outcome is read from ret_cpfcnpj
            ' alone.
            retornoValidacao = frm.ShowDialog()

            'txt-> CPF\CNPJ do Prestador selecionado
            Dim txt As String = frm.ret_cpfcnpj

            ' For a String, comparing with Nothing in VB is the same as comparing with "", so an
            ' empty or missing pick returns focus to the box. A real pick fills both the document
            ' and the name.
            If txt = Nothing Or txt = "" Then
                TxtCpfCnpjPrestador.Focus()

            Else
                TxtCpfCnpjPrestador.Text = txt
                TxtRazaoSocial.Text = frm.ret_razaosocial

            End If

        End If

    End Sub

    ''' <summary>
    ''' A non-empty document is looked up with BuscaCadastroFiscal. The result "0" means not found,
    ''' and any other value is shown as the company name.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.LostFocus
        If TxtCpfCnpjPrestador.Text <> "" Then
            Dim dsRetorno As String
            dsRetorno = CStr(obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text))

            If dsRetorno <> "0" Then
                TxtRazaoSocial.Text = dsRetorno
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                ' Emptying the text also fires TextChanged, which clears the name before focus is
                ' put back.
                TxtCpfCnpjPrestador.Text = ""
                TxtCpfCnpjPrestador.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs the same lookup dialog as Enter in the empty CPF/CNPJ box, but whatever the box holds.
    ''' A non-empty pick overwrites the document and the name.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        'frm-> Responsável pela chamada do formulário
        Dim frm As New FrmFiscalConsultaPrestador
        Dim retornoValidacao As DialogResult

        retornoValidacao = frm.ShowDialog()

        'txt-> CPF\CNPJ do Prestador selecionado
        Dim txt As String = frm.ret_cpfcnpj

        If txt = Nothing Or txt = "" Then
            TxtCpfCnpjPrestador.Focus()

        Else
            TxtCpfCnpjPrestador.Text = txt
            TxtRazaoSocial.Text = frm.ret_razaosocial

        End If

    End Sub

    ''' <summary>
    ''' Builds the dd/mm/yyyy shape while typing. With "12" already typed and "0" pressed, the slash
    ''' is appended first, giving "12/". The key then lands after it, giving "12/0". A backspace (8)
    ''' never adds a slash.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 Then

            TxtDataIni.Text = TxtDataIni.Text & "/"

            ' Puts the caret at the end so the pending character goes after the new slash and not
            ' before it.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1

        End If

    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        ' Checking of the typed start date is left to CadSis.ValidaData when the box loses focus.
        Call CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' Copies the picker's display text into the text box, so the text box stays the one value
        ' that search and printing read.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    ''' <summary>
    ''' Same slash insertion as the start date: at lengths 2 and 5, a "/" is appended before the
    ''' typed digit unless the key is backspace.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"

            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If

    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        ' The end date gets the same CadSis.ValidaData check when its box loses focus.
        Call CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    ''' <summary>
    ''' Fills both combos from obj and then selects the first status, so CmbStatus.SelectedValue is
    ''' set before the first search. SelectedIndex = 0 throws if AlimentaStatus added no items.
    ''' </summary>
    Private Sub FrmNotaFiscalEscrituracao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        obj.AlimentaStatus(CmbStatus)
        obj.AlimentaTipo(CmbTipo)

        CmbStatus.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Acts only on clicks in the first visible column of a non-empty grid. ID and CPFCNPJOrigem
    ''' are read from the focused row.
    ''' </summary>
    Private Sub notasGridView_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles notasGridView.RowCellClick
        ' Any failure while loading, querying or filling the report ends in the Catch, which
        ' shows the error message to the user.
        Try
            If notasGridView.RowCount > 0 Then
                If e.Column.VisibleIndex = 0 Then

                    Dim vID As String = notasGridView.GetFocusedRowCellValue("ID").ToString
                    Dim vCpfCnpjPrestador As String = notasGridView.GetFocusedRowCellValue("CPFCNPJOrigem").ToString

                    ' Create new report instance
                    Dim report As New StiReport()
                    ' The template comes from the report folder in CadSis.wk_caminho_rel. A
                    ' missing file makes Load throw, which ends in the Catch.
                    report.Load(CadSis.wk_caminho_rel & "\rel_escrituracao.mrt")

                    'Colocar cabeçalho
                    Dim tabCabecalho As DataTable = CadSis.CarregarCabecalho()

                    ' Each header row overwrites the same variables, so with several rows the last
                    ' one wins. With no rows, the header keeps the template's own values.
                    For Each linha As DataRow In tabCabecalho.Rows
                        'converter byte para imagem
                        report.Dictionary.Variables("TopoLinha1").Value = linha("Nome").ToString
                        report.Dictionary.Variables("TopoLinha2").Value = linha("Endereco").ToString & ", " & linha("Numero").ToString & "    Bairro: " & linha("Bairro").ToString
                        ' Produces a line such as "CNPJ: <formatted document>    Fone: <formatted
                        ' phones>   /   <city>-<state>".
                        report.Dictionary.Variables("TopoLinha3").Value = CStr("CNPJ: " & New Utils().FormatarCPFCNPJ(linha("Documento").ToString, False) & "    Fone: " & New Utils().FormatarTelefone(linha("Telefones").ToString) & "   /   " & linha("Cidade") & "-" & linha("EstadoSigla"))
                        report.Dictionary.Variables("EmpresaLogo").ValueObject = New Utils().ConverteByteParaImagem(linha("Brasao"))

                    Next

                    report.Dictionary.Variables("usuario").Value = CStr(CadSis.WkCodUsuario) & " - " & CadSis.WkUsuario


                    ' Three queries: the origin party by the clicked CPF/CNPJ, then the record and
                    ' its items by the clicked ID. CInt throws for a non-numeric ID.
                    Dim dtOrigem As DataTable = obj.BuscarDadosOrigem(vCpfCnpjPrestador)

                    Dim dtEscrituracao As DataTable = obj.BuscarEscrituracaoRel(CInt(vID))

                    Dim dtItens As DataTable = obj.BuscarItens(CInt(vID))

                    Dim vtotGeral As Decimal = 0
                    Dim vtotGeralIss As Decimal = 0
                    Dim dtItemCredito As New DataTable
                    Dim dtItemDebito As New DataTable


                    ' CopyToDataTable throws when Select returns no rows, so an empty table is put
                    ' in its place and the totals below sum no rows.
                    Try
                        dtItemCredito = dtItens.Select("Retido = 0").CopyToDataTable
                    Catch ex As Exception
                        dtItemCredito = New DataTable
                    End Try

                    Try
                        dtItemDebito = dtItens.Select("Retido = 1").CopyToDataTable
                    Catch ex As Exception
                        dtItemDebito = New DataTable
                    End Try


                    ' The totals are the sums over one item subset: credit items (Retido = 0)
                    ' for Tipo "P", debit items (Retido = 1) for any other Tipo. If that subset
                    ' is empty, the totals stay zero.
                    For Each rItem As DataRow In If(dtEscrituracao.Rows(0).Item("Tipo").ToString = "P", dtItemCredito, dtItemDebito).Rows
                        ' For example, Tipo "P" with credit items of Valor 100 and 50 and a debit
                        ' item of 30 gives vtotGeral = 150. A DBNull in Valor or ValorIss makes
                        ' CDec throw.
                        vtotGeral += CDec(rItem.Item("Valor"))
                        vtotGeralIss += CDec(rItem.Item("ValorIss"))
                    Next


                    ' Assigning DataTable to StiReport
                    report.Dictionary.Variables("Tipo").Value = dtEscrituracao.Rows(0).Item("Tipo").ToString
                    ' Rows(0) requires at least one row from BuscarEscrituracaoRel. An empty
                    ' result throws, and the Catch reports it.
                    report.Dictionary.Variables("DataEscrituracao").Value = Convert.ToDateTime(dtEscrituracao.Rows(0).Item("DataEscrituracao")).ToShortDateString
                    report.Dictionary.Variables("ID").Value = dtEscrituracao.Rows(0).Item("ID").ToString
                    report.Dictionary.Variables("NFStatus").Value = dtEscrituracao.Rows(0).Item("NfStatus").ToString
                    ' With Tipo "P", the origin party fills the Prestador block and the record's
                    ' destination fields fill the Tomador block. Tipo "T" swaps the two roles. Any
                    ' other Tipo leaves both blocks at their template values.
                    If dtEscrituracao.Rows(0).Item("Tipo").ToString = "P" Then
                        report.Dictionary.Variables("PrestadorCpfCnpj").Value = dtOrigem.Rows(0).Item("CpfCnpj").ToString
                        report.Dictionary.Variables("PrestadorRazaoNome").Value = dtOrigem.Rows(0).Item("RazaoSocial").ToString
                        report.Dictionary.Variables("PrestadorEndereco").Value = dtOrigem.Rows(0).Item("LogradouroNome").ToString
                        report.Dictionary.Variables("PrestadorComplemento").Value = dtOrigem.Rows(0).Item("Complemento").ToString
                        report.Dictionary.Variables("PrestadorBairro").Value = dtOrigem.Rows(0).Item("Bairro").ToString
                        report.Dictionary.Variables("PrestadorCidade").Value = dtOrigem.Rows(0).Item("CidNome").ToString
                        report.Dictionary.Variables("PrestadorUf").Value = dtOrigem.Rows(0).Item("EstadoSigla").ToString
                        report.Dictionary.Variables("PrestadorTelefone").Value = dtOrigem.Rows(0).Item("Tel_Comercial").ToString

                        report.Dictionary.Variables("TomadorCpfCnpj").Value = dtEscrituracao.Rows(0).Item("CpfCnpjDestino").ToString
                        report.Dictionary.Variables("TomadorRazaoNome").Value = dtEscrituracao.Rows(0).Item("Nome").ToString
                        report.Dictionary.Variables("TomadorEndereco").Value = dtEscrituracao.Rows(0).Item("Endereco").ToString
                        report.Dictionary.Variables("TomadorComplemento").Value = dtEscrituracao.Rows(0).Item("EnderecoComplemento").ToString
                        report.Dictionary.Variables("TomadorBairro").Value = dtEscrituracao.Rows(0).Item("EnderecoBairro").ToString
                        report.Dictionary.Variables("TomadorCidade").Value = dtEscrituracao.Rows(0).Item("CidNome").ToString
                        report.Dictionary.Variables("TomadorUf").Value = dtEscrituracao.Rows(0).Item("EstadoSigla").ToString
                        report.Dictionary.Variables("TomadorTelefone").Value = dtEscrituracao.Rows(0).Item("Telefone").ToString


                    ElseIf dtEscrituracao.Rows(0).Item("Tipo").ToString = "T" Then
                        report.Dictionary.Variables("TomadorCpfCnpj").Value = dtOrigem.Rows(0).Item("CpfCnpj").ToString
                        report.Dictionary.Variables("TomadorRazaoNome").Value = dtOrigem.Rows(0).Item("RazaoSocial").ToString
                        report.Dictionary.Variables("TomadorEndereco").Value = dtOrigem.Rows(0).Item("LogradouroNome").ToString
                        report.Dictionary.Variables("TomadorComplemento").Value = dtOrigem.Rows(0).Item("Complemento").ToString
                        report.Dictionary.Variables("TomadorBairro").Value = dtOrigem.Rows(0).Item("Bairro").ToString
                        report.Dictionary.Variables("TomadorCidade").Value = dtOrigem.Rows(0).Item("CidNome").ToString
                        report.Dictionary.Variables("TomadorUf").Value = dtOrigem.Rows(0).Item("EstadoSigla").ToString
                        report.Dictionary.Variables("TomadorTelefone").Value = dtOrigem.Rows(0).Item("Tel_Comercial").ToString

                        report.Dictionary.Variables("PrestadorCpfCnpj").Value = dtEscrituracao.Rows(0).Item("CpfCnpjDestino").ToString
                        report.Dictionary.Variables("PrestadorRazaoNome").Value = dtEscrituracao.Rows(0).Item("Nome").ToString
                        report.Dictionary.Variables("PrestadorEndereco").Value = dtEscrituracao.Rows(0).Item("Endereco").ToString
                        report.Dictionary.Variables("PrestadorComplemento").Value = dtEscrituracao.Rows(0).Item("EnderecoComplemento").ToString
                        report.Dictionary.Variables("PrestadorBairro").Value = dtEscrituracao.Rows(0).Item("EnderecoBairro").ToString
                        report.Dictionary.Variables("PrestadorCidade").Value = dtEscrituracao.Rows(0).Item("CidNome").ToString
                        report.Dictionary.Variables("PrestadorUf").Value = dtEscrituracao.Rows(0).Item("EstadoSigla").ToString
                        report.Dictionary.Variables("PrestadorTelefone").Value = dtEscrituracao.Rows(0).Item("Telefone").ToString
                    End If


                    report.Dictionary.Variables("NFNumero").Value = dtEscrituracao.Rows(0).Item("NfNumero").ToString
                    report.Dictionary.Variables("NFSerie").Value = dtEscrituracao.Rows(0).Item("NfSerie").ToString
                    ' The variable name keeps its accented spelling and must match the name in the
                    ' template exactly.
                    report.Dictionary.Variables("NFDataEmissão").Value = Convert.ToDateTime(dtEscrituracao.Rows(0).Item("NfDataEmissao")).ToShortDateString
                    report.Dictionary.Variables("Observacao").Value = dtEscrituracao.Rows(0).Item("Observacao").ToString
                    ' Decimal.ToString uses the current culture's decimal separator, so the report
                    ' shows the totals as already formatted text.
                    report.Dictionary.Variables("EscrituracaoTotal").Value = vtotGeral.ToString
                    report.Dictionary.Variables("EscrituracaoTotalIss").Value = vtotGeralIss.ToString

                    ' The registered name must match the data source name in rel_escrituracao.mrt.
                    ' The report receives all items, and the totals above sum one subset of
                    ' them.
                    report.RegBusinessObject("EscrituracaoItens", dtItens)

                    ' The report must be compiled before Show opens the viewer with the registered
                    ' data.
                    report.Compile()
                    report.Show()

                End If
            End If

        Catch es As Exception
            MsgBox(es.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the search button, this handler does not check for empty dates. CDate on empty text
    ''' throws, and the Catch shows the message.
    ''' </summary>
    Private Sub imprimirExtratoButton_Click(sender As Object, e As EventArgs) Handles imprimirExtratoButton.Click
        Try

            ' Create new report instance
            Dim report As New StiReport()
            report.Load(CadSis.wk_caminho_rel & "\rel_extratoEscrituracao.mrt")

            'Colocar cabeçalho
            Dim tabCabecalho As DataTable = CadSis.CarregarCabecalho()

            For Each linha As DataRow In tabCabecalho.Rows
                report.Dictionary.Variables("TopoLinha1").Value = linha("Nome").ToString
                report.Dictionary.Variables("TopoLinha2").Value = linha("Endereco").ToString & ", " & linha("Numero").ToString & "    Bairro: " & linha("Bairro").ToString
                report.Dictionary.Variables("TopoLinha3").Value = CStr("CNPJ: " & New Utils().FormatarCPFCNPJ(linha("Documento").ToString, False) & "    Fone: " & New Utils().FormatarTelefone(linha("Telefones").ToString) & "   /   " & linha("Cidade") & "-" & linha("EstadoSigla"))
                report.Dictionary.Variables("EmpresaLogo").ValueObject = New Utils().ConverteByteParaImagem(linha("Brasao"))
            Next

            report.Dictionary.Variables("usuario").Value = CStr(CadSis.WkCodUsuario) & " - " & CadSis.WkUsuario
            ' The period variables take the raw text from the boxes, and the filter variables take
            ' the combos' SelectedValue as strings.
            report.Dictionary.Variables("PeriodoInicio").Value = TxtDataIni.Text
            report.Dictionary.Variables("PeriodoFinal").Value = TxtDataFin.Text
            report.Dictionary.Variables("TipoFiltro").Value = CStr(CmbTipo.SelectedValue)
            report.Dictionary.Variables("NfStatus").Value = CStr(CmbStatus.SelectedValue)

            Dim dtExtrato As DataTable = obj.BuscarExtratoEscrituracaoRel(TxtCpfCnpjPrestador.Text, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), CStr(CmbTipo.SelectedValue), CStr(CmbStatus.SelectedValue))

            ' The extract query result is registered under "Escrituracao" for the extract
            ' template's data binding.
            report.RegBusinessObject("Escrituracao", dtExtrato)
            report.Compile()

            report.Show()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
