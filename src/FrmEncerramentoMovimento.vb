' Writes period-closing records for service providers' invoices. The user picks a year, a
' reference month and optionally a CPF/CNPJ, and the search fills a grid of providers. The closing
' step works on the ticked rows of that grid. Choosing a month fills a default due date from a
' configured tax-collection day. For each selected row, closing writes a closing record, a fiscal
' book with the row's notes and one log per note; when the amount due is positive it also writes
' financial, nossonúmero, detail and slip records. A later failure deletes the earlier writes, and
' the grid's DataSet is the state shared between search and closing.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Repository

Public Class FrmEncerramentoMovimento

    ''' <summary>
    ''' Data-access helper used by nearly every handler here; objGeral below supplies only the next
    ''' nossonúmero for a slip.
    ''' </summary>
    Dim obj As New dbEncerramentoMovimento
    Dim objGeral As New dbGeral

    ''' <summary>
    ''' Maps a Portuguese month name to its number, ignoring case through ToLower. A name that
    ''' matches no Case leaves the Select without a Return, so the function yields Integer's default
    ''' 0. A Nothing argument throws on ToLower.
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
    ''' Only edits in the first visible grid column react. Moving the focus off the row and back
    ''' makes the grid post the pending cell value. Row 0 goes down first because Up would not move
    ''' from the top row. Other rows go up first, which also works on the last row.
    ''' </summary>
    Private Sub notasGridView_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
        If e.Column.VisibleIndex = 0 Then
            If e.RowHandle = 0 Then
                ' SendKeys queues the keystrokes to the active window, so they are processed after
                ' this handler returns.
                SendKeys.Send("{DOWN}")
                SendKeys.Send("{UP}")
            Else
                SendKeys.Send("{UP}")
                SendKeys.Send("{DOWN}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the reference-month list and derives a default due date, using the same steps as
    ''' referenciaComboBox_SelectedIndexChanged.
    ''' </summary>
    Private Sub FrmEncerramentoMovimento_Load(sender As Object, e As EventArgs) Handles Me.Load
        obj.ALIMENTA_REFERENCIA(referenciaComboBox)

        If referenciaComboBox.SelectedIndex > -1 Then
            ' The year comes from CadSis.WkExercicio, while the configured collection day below is
            ' looked up for Now.Year.
            Dim ano As Integer = CadSis.WkExercicio
            ' Takes the first two characters of the selected text as the month number, so items
            ' must begin with a two-digit month such as "03"; CInt throws otherwise.
            Dim mes As Integer = CInt(Mid(referenciaComboBox.Text, 1, 2))
            Dim dia = System.DateTime.DaysInMonth(ano, mes)
            Dim nfsDay As Integer = 0

            ' BUSCAR is called once to test for a record and again to read its Valor field.
            If obj.BUSCAR("DiaRecolhimentoImposto", Now.Year) IsNot Nothing Then
                nfsDay = obj.BUSCAR("DiaRecolhimentoImposto", Now.Year)("Valor")
            End If

            ' A missing or zero stored value falls back to CONFIGURAR_DIA_RECOLHIMENTO_IMPOSTO,
            ' which is also called twice.
            If nfsDay = 0 Then
                If obj.CONFIGURAR_DIA_RECOLHIMENTO_IMPOSTO IsNot Nothing Then
                    nfsDay = obj.CONFIGURAR_DIA_RECOLHIMENTO_IMPOSTO()("Valor")
                Else
                    'Sem aviso de erro para carnê, para o caso do cliente não quiser configurar o dia do imposto.
                End If
            End If

            ' With no usable day the field is left empty and the user must type the due date by
            ' hand.
            If nfsDay < 1 Then
                dataTextBox.Text = ""
                Exit Sub
            End If

            Dim primeiroDia
            ' The configured day is clamped to the month's length before one month is added. For
            ' example, day 31 in April gives April 30, then May 30. Day 31 in January gives
            ' January 31, and AddMonths then returns the last day of February, because AddMonths
            ' clamps to the target month.
            If nfsDay > dia Then
                primeiroDia = New Date(ano, mes, dia).Date.AddMonths(1)
            Else
                primeiroDia = New Date(ano, mes, nfsDay).Date.AddMonths(1)
            End If

            ' primeiroDia is declared without a type, so it is an Object and CDate converts it
            ' back before formatting. The dd/MM/yyyy result is 10 characters long, which the
            ' closing check requires.
            dataTextBox.Text = CDate(primeiroDia).ToString("dd/MM/yyyy")
        Else
            dataTextBox.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a rejected key, and this handler then swallows the key. ToDate still
    ''' receives the key, even when it is 0.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles dataTextBox.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)

        If key = 0 Then
            e.Handled = True
        End If

        ValidaTextBox.ToDate(sender, key)
    End Sub

    Private Sub dataTextBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dataTextBox.KeyDown
        ' Enter moves the focus straight to the closing button.
        If e.KeyCode = Keys.Enter Then
            encerrarMovimentoButton.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Validates the year and month, then has ALIMENTA_GRID fill the grid and the two total labels
    ''' for that period. The CPF/CNPJ text is passed along with them and may be empty.
    ''' </summary>
    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click
        If TxtAno.Text = "" Then
            MsgBox("Ano de Referência Obrigatório!")
            TxtAno.Focus()
            Exit Sub
        End If
        If referenciaComboBox.SelectedIndex = -1 Then
            MsgBox("Informe o mês de Referência.", vbExclamation)
            referenciaComboBox.Focus()
        Else

            ' Implicit String-to-Integer conversion; TxtAno_KeyPress filters typed keys through
            ' SoNumeros.
            Dim Ano As Integer = TxtAno.Text
            Dim Mes As Integer = CInt(Mid(referenciaComboBox.Text, 1, 2))
            Me.Cursor = Cursors.WaitCursor
            obj.ALIMENTA_GRID(notasGridControl, notasGridView, Ano, Mes, totalEmitidasLabel, totalRecolherLabel, TxtCpfCnpjPrestador.Text)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub FrmEncerramentoMovimento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

    ''' <summary>
    ''' Runs the whole closing for every ticked grid row, after checking the due date and asking for
    ''' confirmation. Each row is handled on its own, so a failure on one row shows its message and
    ''' the loop moves on to the next row.
    ''' </summary>
    Private Sub encerrarMovimentoButton_Click(sender As Object, e As EventArgs) Handles encerrarMovimentoButton.Click
        ' Both tests run, because Or does not short-circuit. The text must parse as a date and be
        ' exactly 10 characters after trimming, matching dd/MM/yyyy.
        If IsDate(dataTextBox.Text) = False Or Not dataTextBox.Text.Trim.Length = 10 Then
            MsgBox("Informe a Data de Vencimento.", vbExclamation)
            dataTextBox.Focus()
        Else
            If notasGridView.RowCount = 0 Then
                MsgBox("Não existe nota para ser encerrada.", vbCritical)
            Else
                If MsgBox("Tem certeza que deseja encerrar o movimento?" & vbNewLine & "Após o procedimento não será possível reverter.", vbYesNo + vbQuestion) = vbYes Then
                    Me.Cursor = Cursors.WaitCursor

                    Dim ano As Integer = TxtAno.Text
                    Dim mes As Integer = CInt(Mid(referenciaComboBox.Text, 1, 2))

                    ' A single debit object is reused for all rows. The positive-amount branch
                    ' overwrites every field it uses before the print step reads Nossonumero and
                    ' Valor.
                    Dim debit As New CadastroFinanceiro

                    Dim vencimento = CDate(dataTextBox.Text)
                    Dim cdDivida, cdSubdivida As Integer

                    ' The debt and subdebt codes stay 0 for every entry written here.
                    cdDivida = 0
                    cdSubdivida = 0

                    ' Success flag for the current row: above zero means the last step succeeded.
                    ' Each branch assigns it before it is tested.
                    Dim err As Integer = 0

                    Dim erro As String

                    Dim ds As DataSet = New DataSet
                    ' The grid's DataSource must be the DataSet that ALIMENTA_GRID bound, with the
                    ' provider rows in Tables(0).
                    ds = notasGridControl.DataSource

                    For Each dr As DataRow In ds.Tables(0).Rows
                        ' Only rows whose Seleção column is True are closed.
                        If dr("Seleção") = True Then

                            ' The provider's notes for the period; they go into each fiscal book
                            ' and get one log each.
                            Dim nota As List(Of NfsNotaFiscal) = obj.BUSCAR_NOTAS(0, dr("PrestadorCpfCnpj"), ano, mes)
                            Dim valor As Decimal = CDec(dr("ValorRecolher"))
                            ' The next nossonúmero is fetched for every selected row, including
                            ' zero-amount rows, whose logs also record it.
                            Dim lastBoleto = objGeral.BuscaNossoNumero
                            Dim gerarBoleto As Boolean = True

                            ' A positive amount to collect leads to the full financial path.
                            ' Otherwise only the closing record, book and logs are written.
                            If valor > 0 Then
                                Dim prestador = obj.CADASTRO_MOBILIARIO(dr("PrestadorCpfCnpj"))
                                Dim encerrar As New NfsEncerramentoMovimento
                                encerrar.Data_geracao = Date.Now
                                encerrar.Id_usuario = 9999
                                encerrar.CpfCnpj = prestador("CpfCnpj")
                                encerrar.Vencimento = vencimento
                                encerrar.Tipo = "NOTA FISCAL"
                                encerrar.Ano_competencia = ano
                                encerrar.Mes_competencia = mes
                                encerrar.Seqsistema = prestador("Cadastro")

                                ' Gravar returns the new closing record's id; 0 or less means the
                                ' insert failed.
                                Dim idEncerramento = obj.Gravar(encerrar)
                                If idEncerramento > 0 Then
                                    ' This first book is linked to the closing record id, and its
                                    ' boleto argument is Nothing.
                                    Dim livro As New NfsLivroFiscal(obj.GerarCodigoRastreamento(dbEncerramentoMovimento.CertidaoTipo.Livro_Fiscal), prestador("CpfCnpj"), ano.ToString, mes.ToString, 1, Date.Now, "", Nothing, "", Nothing, idEncerramento)
                                    Dim retLivro = obj.GravarLivro(livro, nota)

                                    ' A book result of 0 means the book was not stored, so the
                                    ' closing record just written is deleted and the row fails.
                                    If retLivro = 0 Then

                                        obj.DeletarFinanceiroSeq(0, 0, 0, 0, 0, 0, 0)
                                        obj.DeletarFinanceiro(0, 0, 0, 0, 0, 0, 0, 0, 0)
                                        obj.DeletarEncerramentoControle(idEncerramento)

                                        erro = "Não foi possível gravar o livro fiscal no banco de dados"
                                        err = 0

                                    Else

                                        ' Each of the provider's notes is logged as Fechada, with
                                        ' the closing id, the nossonúmero and the due date.
                                        For Each n As NfsNotaFiscal In nota
                                            Dim log As New NfsLog
                                            log.LogData = Now.Date
                                            log.LogIp = obj.GetIP
                                            log.NfsId = n.ID
                                            log.NfsStatus = NfsNotaFiscal.NfsNotaFiscalStatus.Fechada
                                            log.ReferenciaAno = ano
                                            log.ReferenciaMes = mes
                                            log.BoletoNossonumero = lastBoleto
                                            log.BoletoVencimento = vencimento
                                            log.IdEncerramento = idEncerramento
                                            obj.GravarLog(log)
                                        Next

                                        err = 1

                                    End If
                                Else
                                    erro = "Não foi possível gravar os dados no banco de dados"
                                    err = 0
                                End If

                                ' The financial steps run only when the closing record, book and
                                ' logs were written.
                                If err > 0 Then
                                Dim recuperarParcela As Integer
                                ' Finds the parcela number to use for this contributor and period.
                                ' The same number goes into the debit, the detail row and the
                                ' slip.
                                recuperarParcela = obj.RecuperarParcela(prestador("contribuinte"), 8, prestador("Cadastro"), ano, mes)

                                debit.Ano = ano
                                debit.Cddivida = cdDivida
                                debit.Cdsubdivida = cdSubdivida
                                debit.Contribuinte = prestador("contribuinte")
                                debit.Mes = mes
                                debit.Nossonumero = lastBoleto
                                debit.Parcela = recuperarParcela
                                debit.Seqsistema = prestador("Cadastro")
                                debit.Sistema = 8
                                debit.Valor = valor
                                debit.Vencimento = vencimento

                                ' Financial entry, nossonúmero and detail row are written in
                                ' order. Each returns above zero on success, and each failure
                                ' deletes what the earlier steps wrote before setting erro.
                                err = obj.GravarFinanceiro(debit)

                                If err > 0 Then
                                    err = obj.GravarNossoNumero(debit)
                                    If err > 0 Then
                                        err = obj.GravarFinanceiroSeq(debit.Sistema, debit.Seqsistema, ano, mes, recuperarParcela, cdDivida, cdSubdivida, 1, valor, vencimento)

                                        If err = 0 Then

                                            obj.DeletarFinanceiroSeq(debit.Sistema, debit.Seqsistema, debit.Ano, debit.Mes, debit.Parcela, debit.Cddivida, debit.Cdsubdivida)
                                            obj.DeletarFinanceiro(debit.Contribuinte, debit.Sistema, debit.Seqsistema, debit.Ano, debit.Mes, debit.Parcela, debit.Cddivida, debit.Cdsubdivida, debit.Nossonumero)
                                            erro = "Não foi possível gravar o detalhamento do financeiro no banco de dados"

                                        Else

                                            ' Slip record built from the same nossonúmero, amount,
                                            ' parcela and due date as the debit. Its collection
                                            ' type comes from BuscarBanco's ID field.
                                            Dim RetBoleto1 As New NfsBoleto
                                            RetBoleto1.Data_geracao = Date.Now
                                            RetBoleto1.Id_usuario = 9999
                                            RetBoleto1.CpfCnpj = dr("PrestadorCpfCnpj")
                                            RetBoleto1.Id_tipo_arrecadacao = obj.BuscarBanco(False)("ID")
                                            RetBoleto1.Vencimento_guia = vencimento
                                            RetBoleto1.Valor = debit.Valor
                                            RetBoleto1.Nossonumero = lastBoleto
                                            RetBoleto1.Parcela = debit.Parcela
                                            RetBoleto1.Tipo = "NOTA FISCAL"
                                            RetBoleto1.Ano_competencia = ano
                                            RetBoleto1.Mes_competencia = mes

                                            RetBoleto1.Seqsistema = prestador("Cadastro")
                                            Dim boleto = obj.GravarBoleto(RetBoleto1)

                                            ' Second fiscal book, this time linked to the slip id
                                            ' instead of the closing record id.
                                            Dim livro2 As New NfsLivroFiscal(obj.GerarCodigoRastreamento(dbEncerramentoMovimento.CertidaoTipo.Livro_Fiscal), prestador("CpfCnpj"), ano.ToString, mes.ToString, 1, Date.Now, "", Nothing, "", boleto, Nothing)
                                            Dim retLivro = obj.GravarLivro(livro2, nota)

                                            ' If this book fails, the debit rows and, when it was
                                            ' stored, the slip are removed.
                                            If retLivro = 0 Then
                                                obj.DeletarFinanceiroSeq(debit.Sistema, debit.Seqsistema, debit.Ano, debit.Mes, debit.Parcela, debit.Cddivida, debit.Cdsubdivida)
                                                obj.DeletarFinanceiro(debit.Contribuinte, debit.Sistema, debit.Seqsistema, debit.Ano, debit.Mes, debit.Parcela, debit.Cddivida, debit.Cdsubdivida, debit.Nossonumero)
                                                If boleto > 0 Then
                                                    obj.DeletarControleBoleto(boleto)
                                                End If

                                                erro = "Não foi possível gravar o livro fiscal no banco de dados"
                                                err = 0
                                            Else
                                                ' The slip was stored, so each note gets a second
                                                ' Fechada log, this one carrying the slip id.
                                                If boleto > 0 Then

                                                    For Each n As NfsNotaFiscal In nota
                                                        Dim log As New NfsLog
                                                        log.LogData = Now.Date
                                                        log.LogIp = obj.GetIP
                                                        log.NfsId = n.ID
                                                        log.NfsStatus = NfsNotaFiscal.NfsNotaFiscalStatus.Fechada
                                                        log.ReferenciaAno = ano
                                                        log.ReferenciaMes = mes
                                                        log.BoletoNossonumero = lastBoleto
                                                        log.BoletoVencimento = vencimento
                                                        log.IdBoleto = boleto
                                                        obj.GravarLog(log)
                                                    Next

                                                Else
                                                    ' The slip was not stored, so the debit rows and the
                                                    ' second book are deleted and the row fails.
                                                    obj.DeletarFinanceiroSeq(debit.Sistema, debit.Seqsistema, debit.Ano, debit.Mes, debit.Parcela, debit.Cddivida, debit.Cdsubdivida)
                                                    obj.DeletarFinanceiro(debit.Contribuinte, debit.Sistema, debit.Seqsistema, debit.Ano, debit.Mes, debit.Parcela, debit.Cddivida, debit.Cdsubdivida, debit.Nossonumero)

                                                    If retLivro > 0 Then
                                                        obj.DeletarLivro(retLivro)
                                                        erro = "Não foi possível gravar o boleto no banco de dados"
                                                    End If
                                                    err = 0
                                                End If
                                            End If
                                        End If
                                    Else
                                        obj.DeletarFinanceiro(debit.Contribuinte, debit.Sistema, debit.Seqsistema, debit.Ano, debit.Mes, debit.Parcela, debit.Cddivida, debit.Cdsubdivida, debit.Nossonumero)
                                        erro = "Não foi possível gravar o nossonumero no banco de dados"
                                    End If
                                Else
                                    erro = "Não foi possível gravar o financeiro no banco de dados"
                                End If
                                End If
                            Else

                                ' Marks the row so the print step below skips it, since no slip
                                ' exists for a zero amount.
                                gerarBoleto = False

                                Dim prestador = obj.CADASTRO_MOBILIARIO(dr("PrestadorCpfCnpj"))
                                Dim encerrar As New NfsEncerramentoMovimento
                                encerrar.Data_geracao = Date.Now
                                encerrar.Id_usuario = 9999
                                encerrar.CpfCnpj = prestador("CpfCnpj")
                                encerrar.Vencimento = vencimento
                                encerrar.Tipo = "NOTA FISCAL"
                                encerrar.Ano_competencia = ano
                                encerrar.Mes_competencia = mes
                                encerrar.Seqsistema = prestador("Cadastro")

                                ' Same closing record, book and logs as the positive branch, with
                                ' the same rollback when the book fails.
                                Dim idEncerramento = obj.Gravar(encerrar)
                                If idEncerramento > 0 Then
                                    Dim livro As New NfsLivroFiscal(obj.GerarCodigoRastreamento(dbEncerramentoMovimento.CertidaoTipo.Livro_Fiscal), prestador("CpfCnpj"), ano.ToString, mes.ToString, 1, Date.Now, "", Nothing, "", Nothing, idEncerramento)
                                    Dim retLivro = obj.GravarLivro(livro, nota)

                                    If retLivro = 0 Then

                                        obj.DeletarFinanceiroSeq(0, 0, 0, 0, 0, 0, 0)
                                        obj.DeletarFinanceiro(0, 0, 0, 0, 0, 0, 0, 0, 0)
                                        obj.DeletarEncerramentoControle(idEncerramento)

                                        erro = "Não foi possível gravar o livro fiscal no banco de dados"
                                        err = 0

                                    Else

                                        For Each n As NfsNotaFiscal In nota
                                            Dim log As New NfsLog
                                            log.LogData = Now.Date
                                            log.LogIp = obj.GetIP
                                            log.NfsId = n.ID
                                            log.NfsStatus = NfsNotaFiscal.NfsNotaFiscalStatus.Fechada
                                            log.ReferenciaAno = ano
                                            log.ReferenciaMes = mes
                                            log.BoletoNossonumero = lastBoleto
                                            log.BoletoVencimento = vencimento
                                            log.IdEncerramento = idEncerramento
                                            obj.GravarLog(log)
                                        Next

                                        err = 1
                                    End If
                                Else
                                    erro = "Não foi possível gravar os dados no banco de dados"
                                    err = 0
                                End If
                            End If

                            ' Only a run that ended with err above zero and generated a slip is
                            ' queued for printing. A failed run shows its error.
                            If err > 0 AndAlso gerarBoleto Then
                                ' The bank record is read again here; its id_tipo_arrecadacao
                                ' column is the one passed to the print-control insert.
                                Dim retornoBanco = obj.BuscarBanco(False)
                                obj.GravarControleImpressao(debit.Nossonumero, debit.Valor, retornoBanco("id_tipo_arrecadacao"), 9999)
                            ElseIf err <= 0 Then
                                MsgBox(erro, vbCritical)
                            End If

                        End If
                    Next

                    Me.Cursor = Cursors.Default

                    ' Re-runs the search so the grid reflects the closed period; this repeats the
                    ' year and month checks.
                    buscarButton.PerformClick()
                End If

            End If
        End If
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    ''' <summary>
    ''' Same digit-only filter as the date field, which keeps the implicit Integer conversions of
    ''' TxtAno.Text from seeing letters.
    ''' </summary>
    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dataTextBox_TextChanged(sender As Object, e As EventArgs) Handles dataTextBox.TextChanged

    End Sub

    ''' <summary>
    ''' Recomputes the default due date whenever the month changes, with the same rules as the Load
    ''' handler.
    ''' </summary>
    Private Sub referenciaComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles referenciaComboBox.SelectedIndexChanged
        If referenciaComboBox.SelectedIndex > -1 Then
            Dim ano As Integer = CadSis.WkExercicio
            Dim mes As Integer = CInt(Mid(referenciaComboBox.Text, 1, 2))
            Dim dia = System.DateTime.DaysInMonth(ano, mes)
            Dim nfsDay As Integer = 0

            If obj.BUSCAR("DiaRecolhimentoImposto", Now.Year) IsNot Nothing Then
                nfsDay = obj.BUSCAR("DiaRecolhimentoImposto", Now.Year)("Valor")
            End If

            If nfsDay = 0 Then
                If obj.CONFIGURAR_DIA_RECOLHIMENTO_IMPOSTO IsNot Nothing Then
                    nfsDay = obj.CONFIGURAR_DIA_RECOLHIMENTO_IMPOSTO()("Valor")
                Else
                    'Sem aviso de erro para carnê, para o caso do cliente não quiser configurar o dia do imposto.
                End If
            End If

            If nfsDay < 1 Then
                dataTextBox.Text = ""
                Exit Sub
            End If

            Dim primeiroDia
            If nfsDay > dia Then
                primeiroDia = New Date(ano, mes, dia).Date.AddMonths(1)
            Else
                primeiroDia = New Date(ano, mes, nfsDay).Date.AddMonths(1)
            End If

            dataTextBox.Text = CDate(primeiroDia).ToString("dd/MM/yyyy")
        Else
            dataTextBox.Text = ""
        End If
    End Sub

    Private Sub TxtCpfCnpjPrestador_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.TextChanged
        ' Clearing the CPF/CNPJ also clears the name shown beside it.
        If TxtCpfCnpjPrestador.Text = "" Then
            TxtRazaoSocial.Text = ""
        End If
    End Sub

    Private Sub TxtCpfCnpjPrestador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpjPrestador.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty CPF/CNPJ field opens the provider lookup dialog. Enter on a filled field
    ''' does nothing here; LostFocus handles it instead.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCpfCnpjPrestador.KeyDown
        If e.KeyCode = Keys.Enter Then
            If TxtCpfCnpjPrestador.Text = "" Then
                Dim fcp As New FrmFiscalConsultaPrestador
                Dim resultado As DialogResult = fcp.ShowDialog()

                Dim retorno As String = fcp.ret_cpfcnpj
                ' In VB, comparing a String with = Nothing is also true for an empty string, so
                ' both tests accept a cancelled or blank lookup.
                If retorno = Nothing Or retorno = "" Then
                    TxtCpfCnpjPrestador.Focus()
                Else
                    TxtCpfCnpjPrestador.Text = retorno
                    TxtRazaoSocial.Text = fcp.ret_razaosocial
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Looks up the typed CPF/CNPJ when leaving the field. BuscaCadastroFiscal returns the name, or
    ''' "0" when nothing is found, in which case the field is cleared and refocused.
    ''' </summary>
    Private Sub TxtCpfCnpjPrestador_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.LostFocus
        If TxtCpfCnpjPrestador.Text <> "" Then
            Dim value As String
            value = obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text)
            If value <> "0" Then
                TxtRazaoSocial.Text = value
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpjPrestador.Text = ""
                TxtCpfCnpjPrestador.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the same provider lookup dialog as Enter on an empty CPF/CNPJ field and copies back
    ''' its CPF/CNPJ and name.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim fcp As New FrmFiscalConsultaPrestador
        Dim resultado As DialogResult = fcp.ShowDialog()

        Dim retorno As String = fcp.ret_cpfcnpj
        If retorno = Nothing Or retorno = "" Then
            TxtCpfCnpjPrestador.Focus()
        Else
            TxtCpfCnpjPrestador.Text = retorno
            TxtRazaoSocial.Text = fcp.ret_razaosocial
        End If
    End Sub

    Private Sub notasGridControl_Click(sender As Object, e As EventArgs) Handles notasGridControl.Click

    End Sub
End Class
