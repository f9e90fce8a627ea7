''' <summary>
''' Lists the protested certificates of an exercise, lets the user tick rows and writes a
''' fixed-width file of cancellations, withdrawals or cancellation authorizations for them.
''' Consultar fills GridItens from dbProtesto, and the checkbox column drives the ticked count in
''' txtQtdeSelecionada and the select-all box ch_sel. Each generate button checks the compensation
''' code, runs Validar, maps the procedure combo to a type letter, obtains a batch sequence from
''' objProtesto and calls a file builder. The builders write a header, then a header, transactions
''' and a trailer per cartório, then a file trailer, and store each record and a log entry through
''' objProtesto. Record numbers start at 1 for the header and rise by one per written line.
''' </summary>
Public Class FrmProtestoCancelamento
    ''' <summary>
    ''' Data-access object used by every query and write on the form; one instance lives as long as
    ''' the form.
    ''' </summary>
    Protected objProtesto As New dbProtesto


    ''' <summary>
    ''' Sets the seleciona checkbox of every grid row to opcao, then recounts; each assignment also
    ''' raises CellValueChanged, which recounts as well.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        ''Marcando na Gride de Certidões
        For Each row As DataGridViewRow In GridItens.Rows
            'aqui marca os boleanos
            If opcao Then
                row.Cells("seleciona").Value = True
            Else
                row.Cells("seleciona").Value = False
            End If
        Next row

        contaSelecionado()
        
    End Sub
    ''' <summary>
    ''' Unticks every row and recounts; used on load and by ch_sel_Click before the new state is
    ''' applied.
    ''' </summary>
    Public Sub DesmarcaTodos()
        For Each row As DataGridViewRow In GridItens.Rows
            row.Cells("seleciona").Value = False
        Next row

        contaSelecionado()
    End Sub
    ''' <summary>
    ''' Counts ticked rows into txtQtdeSelecionada, which the generate buttons later pass on as the
    ''' file total. ch_sel is only touched while a ticked row is counted, so it ends checked only
    ''' when the last ticked row brings the count up to the grid's row count; with nothing ticked it
    ''' keeps its state. Example: 3 rows all ticked count 1, 2, 3, and at 3 ch_sel becomes checked.
    ''' </summary>
    Public Sub contaSelecionado()
        Dim contador As Integer = 0
        For Each row As DataGridViewRow In GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                contador += 1
                If contador = GridItens.Rows.Count Then
                    ch_sel.Checked = True
                Else
                    ch_sel.Checked = False
                End If
            End If
        Next row
        txtQtdeSelecionada.Text = contador
    End Sub

    ''' <summary>
    ''' Recounts on every cell change, including the commits forced by the dirty-state handler; any
    ''' exception while counting is ignored.
    ''' </summary>
    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            contaSelecionado()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A checkbox edit stays uncommitted until the cell loses focus; committing here makes
    ''' CellValueChanged fire right after each click, so the count follows the mouse.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Checked already holds the state after the click; all rows are cleared first and then set to
    ''' that state.
    ''' </summary>
    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        Dim marcar As Boolean = ch_sel.Checked
        DesmarcaTodos()
        MarcarTodos(marcar)
    End Sub

    ''' <summary>
    ''' Resets the form after a saved file or on demand. Setting SelectedIndex to -1 raises
    ''' SelectedIndexChanged, which hides all three generate buttons and clears the grid again.
    ''' </summary>
    Private Sub btLimpar_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        TxtExercicio.Text = CadSis.WkExercicio
        txtQtdeSelecionada.Text = "0"
        TxtData.Value = Now
        GridItens.Rows.Clear()
        ch_sel.Checked = False
        cmbTipoProcedimento.SelectedIndex = -1
        cmbTipoProcedimento.Select()
    End Sub

    ''' <summary>
    ''' Starts with no selection and with the exercise held in the shared CadSis settings.
    ''' </summary>
    Private Sub FrmProtestoCancelamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DesmarcaTodos()
        TxtExercicio.Text = CadSis.WkExercicio
    End Sub

    ''' <summary>
    ''' Cancellation flow: needs a compensation code, a valid selection and a cancellation type on
    ''' every ticked row. The form is disabled during the work and re-enabled on each exit path.
    ''' </summary>
    Private Sub btCancelamento_Click(sender As Object, e As EventArgs) Handles btnCancelamento.Click
        Me.Enabled = False
        Dim wCompensacao As String = ""
        Dim wSequencia As Integer
        Dim wTipo As String = ""


        wCompensacao = objProtesto.BuscaCodigoBP
        ' An empty code stops the flow before anything is recorded.
        If wCompensacao = "" Then
            MsgBox("Favor cadastrar Código de Compensação do Banco/Portador ou 999 para ambiente de testes! Menu: Cadastros/Empresa")
            Me.Enabled = True
        Else
            'começo
            If Not Validar() = "" Then
                ' Validar has already shown a message and unticked the bad rows; stop so the user
                ' can review the selection.
                Me.Enabled = True
                Exit Sub
            End If
            ' Maps the procedure combo to one letter: CANCELAMENTO gives C, DESISTÊNCIA gives D,
            ' and anything else, including no selection, gives A.
            If cmbTipoProcedimento.SelectedItem = "CANCELAMENTO" Then
                wTipo = "C"
            ElseIf cmbTipoProcedimento.SelectedItem = "DESISTÊNCIA" Then
                wTipo = "D"
            Else
                wTipo = "A"
            End If

            If GridItens.Rows.Count > 0 Then
                Dim existeRegistroSelecionado = (From row As DataGridViewRow In GridItens.Rows Where row.Cells("seleciona").Value = True).Count()
                If existeRegistroSelecionado > 0 Then
                    ' Counts ticked rows whose type combo holds a value; And evaluates both sides.
                    ' With 3 rows ticked and only 2 typed, 2 differs from 3 and the user is asked
                    ' to fill in the rest.
                    Dim ExisteTipoRegistro = (From row As DataGridViewRow In GridItens.Rows
                                                Where row.Cells("tipo_cancelamento").Value IsNot Nothing And row.Cells("seleciona").Value = True).Count()
                    If ExisteTipoRegistro = existeRegistroSelecionado Then
                        ' The returned sequence names the file and ties every later database write
                        ' to this batch; the total is the text of txtQtdeSelecionada converted to
                        ' Integer.
                        wSequencia = objProtesto.GravarCancelamento(TxtData.Value.Date, wCompensacao, txtQtdeSelecionada.Text, wTipo)

                        ' The form is cleared only when the builder returns True, that is, when
                        ' the user saved the file.
                        If GerarArquivoCancelamento(TxtData.Value.Date, txtQtdeSelecionada.Text, wCompensacao, wSequencia) Then btLimpar.PerformClick()
                    Else
                        MsgBox("Por favor, selecione o tipo de cancelamento de todos os registros selecionados", MsgBoxStyle.Critical)
                    End If
                Else
                    MsgBox("Por favor, selecione ao menos 1 registro.", MsgBoxStyle.Critical)
                End If
            Else
                MsgBox("Não há registros listados. Por favor, clique em consultar.", MsgBoxStyle.Critical)
            End If
            Me.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Withdrawal flow: same checks as the cancellation flow except that no per-row cancellation
    ''' type is required, and the batch is opened with GravarDesistencia.
    ''' </summary>
    Private Sub btnDesistencia_Click(sender As Object, e As EventArgs) Handles btnDesistencia.Click
        Me.Enabled = False
        Dim wCompensacao As String = ""
        Dim wSequencia As Integer
        Dim wTipo As String = ""


        wCompensacao = objProtesto.BuscaCodigoBP
        If wCompensacao = "" Then
            MsgBox("Favor cadastrar Código de Compensação do Banco/Portador ou 999 para ambiente de testes! Menu: Cadastros/Empresa")
            Me.Enabled = True
        Else
            'começo
            If Not Validar() = "" Then
                Me.Enabled = True
                Exit Sub
            End If
            If cmbTipoProcedimento.SelectedItem = "CANCELAMENTO" Then
                wTipo = "C"
            ElseIf cmbTipoProcedimento.SelectedItem = "DESISTÊNCIA" Then
                wTipo = "D"
            Else
                wTipo = "A"
            End If

            If GridItens.Rows.Count > 0 Then
                Dim existeRegistroSelecionado = (From row As DataGridViewRow In GridItens.Rows Where row.Cells("seleciona").Value = True).Count()
                If existeRegistroSelecionado > 0 Then
                    ' The type letter is passed on so the builder picks the file prefix, the log
                    ' text and the transaction code.
                    wSequencia = objProtesto.GravarDesistencia(TxtData.Value.Date, wCompensacao, txtQtdeSelecionada.Text, wTipo)

                    If GerarArquivoDesistencia(TxtData.Value.Date, txtQtdeSelecionada.Text, wCompensacao, wSequencia, wTipo) Then btLimpar.PerformClick()
                Else
                    MsgBox("Por favor, selecione ao menos 1 registro.", MsgBoxStyle.Critical)
                End If
            Else
                MsgBox("Não há registros listados. Por favor, clique em consultar.", MsgBoxStyle.Critical)
            End If
            Me.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the cancellation file and stores each record through objProtesto. Returns True after
    ''' a save; when the dialog is cancelled it calls ExcluirCancelamento and returns the default
    ''' False.
    ''' </summary>
    Private Function GerarArquivoCancelamento(data As Date, totalCancelamento As Integer, codigoBP As String, sequencia As Integer) As Boolean
        ''nome do arquivo
        Dim NomeArquivo As String = "CP" & codigoBP & Mid(Now.ToString("ddMMyyyy"), 1, 4) & "." & Mid(Now.ToString("ddMMyyyy"), 7, 2) & sequencia

        ' The suggested name is CP, the compensation code, day and month (the first four
        ' characters of ddMMyyyy), a dot, the last two year digits (characters 7 and 8) and the
        ' sequence; code 123 and sequence 7 give CP123ddMM.yy7.
        Dim dialog As New SaveFileDialog()
        dialog.InitialDirectory = "C:\"
        dialog.FileName = NomeArquivo

        If dialog.ShowDialog() = DialogResult.OK Then
            ' Shows the loading splash over the parent form; DoEvents lets it paint before the
            ' long loop. It is closed once the file is written.
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
            Application.DoEvents()

            ' FileMode.Create overwrites an existing file; Encoding.Default writes in the system's
            ' ANSI code page.
            Dim tw As IO.StreamWriter = New IO.StreamWriter(New IO.FileStream(dialog.FileName, IO.FileMode.Create), System.Text.Encoding.Default)

            ' Company name and IBGE value come from the first row of BuscarEmpresa, so that query
            ' must return at least one row.
            Dim dt As DataTable = objProtesto.BuscarEmpresa
            Dim NomeEmpresa As String = dt.Rows(0)("nome")
            Dim Ibge As String = dt.Rows(0)("ibge")
            Dim wQtdeRegistroTrailler As Integer = 0
            Dim wValorTotalRegistrosTrailler As Decimal
            ' The header always carries record number 00001, so the next record starts at 2 and
            ' every written line adds one.
            Dim sequenciaRegistro As Integer = 2

            Dim Header As String

            Header = GerarHeaderString(NomeEmpresa, codigoBP, data, totalCancelamento)

            objProtesto.GravarCancelamentoHdb(NomeEmpresa, codigoBP, data, totalCancelamento, sequencia, "C")

            'gerando log e obetendo o id
            Dim idlog As Integer
            ' The returned log id links each transaction's GravarLogDetalhe entry to this file.
            idlog = objProtesto.GravarLog(NomeArquivo, Date.Now, CadSis.WkCodUsuario, "GERAÇÃO - ARQUIVO CANCELAMENTO", sequencia)

            tw.WriteLine(Header)

            ' The shared CadSis connection is closed after each database write step.
            CadSis.conn.Close()

            'HEADER CARTORIO
            Dim cartorios() As String = (From row As DataGridViewRow In GridItens.Rows.Cast(Of DataGridViewRow)()
                                        Where Not row.IsNewRow And row.Cells("seleciona").Value = True
                                        Select CStr(row.Cells("codigo_cartorio").Value)).Distinct.ToArray

            ' cartorios holds each distinct cartório code of the ticked rows as text; each code
            ' gets its own header, transactions and trailer. Validar has already unticked rows
            ' with a blank code, so each entry converts to Integer.
            For j = 0 To cartorios.Length - 1
                Dim codCartorio As Integer = cartorios(j)
                Dim TotalRegistroCartorio As Integer = 0
                Dim HeaderCartorio As String = ""

                ' Ticked rows for this cartório; the late-bound = compares the cell text with the
                ' Integer code.
                Dim qtdeSolicitadaCartorio = GridItens.Rows.Cast(Of DataGridViewRow).Where(Function(row) row.Cells("codigo_cartorio").Value = codCartorio And row.Cells("seleciona").Value = True).Count()

                ' The IBGE value fills the 7-character field that GerarHeaderCartorioString names
                ' codigoBP.
                HeaderCartorio = GerarHeaderCartorioString(codCartorio, qtdeSolicitadaCartorio, Ibge, sequenciaRegistro)
                objProtesto.GravarCancelamentoHdc(codCartorio, qtdeSolicitadaCartorio, Ibge, sequenciaRegistro, sequencia, "C")
                tw.WriteLine(HeaderCartorio)

                CadSis.conn.Close()

                sequenciaRegistro += 1

                ' Rows are visited in grid order and only ticked rows of this cartório are
                ' written, so its transactions form one consecutive block.
                For Each row As DataGridViewRow In GridItens.Rows
                    ' aqui escreve os itens
                    If row.Cells("seleciona").Value = True And row.Cells("codigo_cartorio").Value = codCartorio Then

                        ' Transaction code C; the row's cancellation type decides the reference
                        ' field.
                        Dim textoItem As String = GerarTransacaoString(row, sequenciaRegistro, "C")
                        objProtesto.GravarCancelamentoTr(row, sequenciaRegistro, "C", sequencia, "C", codCartorio)

                        ' Adds the valor cell to the file trailer total; TotalRegistroCartorio and
                        ' wQtdeRegistroTrailler count written lines per cartório and per file.
                        wValorTotalRegistrosTrailler += row.Cells("valor").Value
                        TotalRegistroCartorio = TotalRegistroCartorio + 1
                        wQtdeRegistroTrailler = wQtdeRegistroTrailler + 1

                        tw.WriteLine(textoItem)

                        CadSis.conn.Close()

                        'óLOGDETALHE
                        objProtesto.GravarLogDetalhe(idlog, row.Cells("idProtestoDetalhe").Value, row.Cells("exercicio").Value, row.Cells("certidao").Value, row.Cells("codigo_cartorio").Value, _
                                                     row.Cells("numero_protocolo").Value, row.Cells("data_protocolo").Value, Nothing, Nothing, "", "",
                                                     "ARQUIVO DE CANCELAMENTO", "SIM", Date.Now, row.Cells("valor").Value, row.Cells("tipo_cancelamento").Value)

                        ' Next record number, taken after the log entry.
                        sequenciaRegistro += 1
                    End If
                Next
                ' The cartório trailer takes the current number, one past its last transaction.
                Dim TrailerCartorio As String = GerarTraillerCartorioString(codCartorio, qtdeSolicitadaCartorio, TotalRegistroCartorio, sequenciaRegistro)

                objProtesto.GravarCancelamentoTlc(codCartorio, qtdeSolicitadaCartorio, TotalRegistroCartorio, sequenciaRegistro, sequencia, "C")
                tw.WriteLine(TrailerCartorio)
                CadSis.conn.Close()

                sequenciaRegistro += 1
            Next

            Dim Trailler As String = GerarTraillerString(NomeEmpresa, codigoBP, data, totalCancelamento, wQtdeRegistroTrailler,
                                                         wValorTotalRegistrosTrailler, sequenciaRegistro)

            objProtesto.GravarCancelamentoTlb(NomeEmpresa, codigoBP, data, totalCancelamento, wQtdeRegistroTrailler,
                                                         wValorTotalRegistrosTrailler, sequenciaRegistro, sequencia, "C")

            tw.WriteLine(Trailler)
            CadSis.conn.Close()

            sequenciaRegistro += 1

            ' The file is closed before its name is recorded and the splash is removed.
            tw.Close()
            CadSis.conn.Close()

            ' Stores the generated name, not the path chosen in the dialog.
            objProtesto.AtualizarCancelamentoNomeArquivo(sequencia, NomeArquivo)

            Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            'FimEsperar------------------------------------------

            MsgBox("Arquivo de Cancelamento Gerado")
            GerarArquivoCancelamento = True
        Else
            ' Dialog cancelled: ExcluirCancelamento gets the sequence the caller obtained, nothing
            ' is written and the result stays False.
            objProtesto.ExcluirCancelamento(sequencia)
        End If
    End Function
    ''' <summary>
    ''' Writes withdrawal (D), cancellation (C) or cancellation-authorization (any other letter)
    ''' files with the same layout and numbering as GerarArquivoCancelamento. WTIPO picks the file
    ''' prefix DP, CP or AC, the log text and the transaction code.
    ''' </summary>
    Private Function GerarArquivoDesistencia(data As Date, totalDesistencias As Integer, codigoBP As String, sequencia As Integer, WTIPO As String) As Boolean
        Dim NomeArquivo As String = ""
        If WTIPO = "D" Then
            NomeArquivo = "DP" & codigoBP & Mid(Now.ToString("ddMMyyyy"), 1, 4) & "." & Mid(Now.ToString("ddMMyyyy"), 7, 2) & sequencia
        ElseIf WTIPO = "C" Then
            NomeArquivo = "CP" & codigoBP & Mid(Now.ToString("ddMMyyyy"), 1, 4) & "." & Mid(Now.ToString("ddMMyyyy"), 7, 2) & sequencia
        Else
            NomeArquivo = "AC" & codigoBP & Mid(Now.ToString("ddMMyyyy"), 1, 4) & "." & Mid(Now.ToString("ddMMyyyy"), 7, 2) & sequencia
        End If

        Dim dialog As New SaveFileDialog()
        Dim idlog As Integer = 0
        Dim tipo_log As String = ""
        ' The log text is stored on the file log and on every detail entry.
        If WTIPO = "D" Then
            tipo_log = "GERAÇÃO - ARQUIVO DESISTÊNCIA"
        ElseIf WTIPO = "C" Then
            tipo_log = "GERAÇÃO - ARQUIVO CANCELAMENTO"
        Else
            tipo_log = "GERAÇÃO - ARQUIVO AUT. CANCELAMENTO"
        End If
        dialog.InitialDirectory = "C:\"
        dialog.FileName = NomeArquivo

        If dialog.ShowDialog() = DialogResult.OK Then
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
            Application.DoEvents()

            Dim tw As IO.StreamWriter = New IO.StreamWriter(New IO.FileStream(dialog.FileName, IO.FileMode.Create), System.Text.Encoding.Default)

            Dim dt As DataTable = objProtesto.BuscarEmpresa
            Dim NomeEmpresa As String = dt.Rows(0)("nome")
            Dim Ibge As String = dt.Rows(0)("ibge")
            Dim wQtdeRegistroTrailler As Integer = 0
            Dim wValorTotalRegistrosTrailler As Decimal
            Dim sequenciaRegistro As Integer = 2

            Dim Header As String

            Header = GerarHeaderString(NomeEmpresa, codigoBP, data, totalDesistencias)
            ' The batch header is stored with WTIPO, so the tables keep the type.
            objProtesto.GravarCancelamentoHdb(NomeEmpresa, codigoBP, data, totalDesistencias, sequencia, WTIPO)
            'GRAVAR LOG
            idlog = objProtesto.GravarLog(NomeArquivo, Date.Now, CadSis.WkCodUsuario, tipo_log, sequencia)

            tw.WriteLine(Header)

            CadSis.conn.Close()

            'HEADER CARTORIO
            Dim cartorios() As String = (From row As DataGridViewRow In GridItens.Rows.Cast(Of DataGridViewRow)()
                                        Where Not row.IsNewRow And row.Cells("seleciona").Value = True
                                        Select CStr(row.Cells("codigo_cartorio").Value)).Distinct.ToArray

            For j = 0 To cartorios.Length - 1
                Dim codCartorio As Integer = cartorios(j)
                Dim TotalRegistroCartorio As Integer = 0
                Dim HeaderCartorio As String = ""

                Dim qtdeSolicitadaCartorio = GridItens.Rows.Cast(Of DataGridViewRow).Where(Function(row) row.Cells("codigo_cartorio").Value = codCartorio And row.Cells("seleciona").Value = True).Count()

                HeaderCartorio = GerarHeaderCartorioString(codCartorio, qtdeSolicitadaCartorio, Ibge, sequenciaRegistro)
                objProtesto.GravarCancelamentoHdc(codCartorio, qtdeSolicitadaCartorio, Ibge, sequenciaRegistro, sequencia, WTIPO)
                tw.WriteLine(HeaderCartorio)

                CadSis.conn.Close()

                sequenciaRegistro += 1

                For Each row As DataGridViewRow In GridItens.Rows
                    ' aqui escreve os itens
                    If row.Cells("seleciona").Value = True And row.Cells("codigo_cartorio").Value = codCartorio Then

                        Dim textoItem As String = ""

                        ' D writes transaction code S and every other type writes A. Neither is C,
                        ' so the reference always stays exercise followed by certificate.
                        If WTIPO = "D" Then
                            textoItem = GerarTransacaoString(row, sequenciaRegistro, "S")
                            objProtesto.GravarCancelamentoTr(row, sequenciaRegistro, "S", sequencia, WTIPO, codCartorio)
                        Else
                            textoItem = GerarTransacaoString(row, sequenciaRegistro, "A")
                            objProtesto.GravarCancelamentoTr(row, sequenciaRegistro, "A", sequencia, WTIPO, codCartorio)
                        End If
                        wValorTotalRegistrosTrailler += row.Cells("valor").Value
                        TotalRegistroCartorio = TotalRegistroCartorio + 1
                        wQtdeRegistroTrailler = wQtdeRegistroTrailler + 1

                        tw.WriteLine(textoItem)

                        CadSis.conn.Close()
                        ' Numbered here, before the log call; the order does not change the
                        ' numbers written. No cancellation type is logged for these files.
                        sequenciaRegistro += 1

                        'GRAVAR LOG DETALHE
                        objProtesto.GravarLogDetalhe(idlog, row.Cells("idProtestoDetalhe").Value, row.Cells("exercicio").Value, row.Cells("certidao").Value, row.Cells("codigo_cartorio").Value, _
                                                     row.Cells("numero_protocolo").Value, row.Cells("data_protocolo").Value, Nothing, Nothing, "", "",
                                                     tipo_log, "SIM", Date.Now, row.Cells("valor").Value, Nothing)

                    End If
                Next
                Dim TrailerCartorio As String = GerarTraillerCartorioString(codCartorio, qtdeSolicitadaCartorio, TotalRegistroCartorio, sequenciaRegistro)

                objProtesto.GravarCancelamentoTlc(codCartorio, qtdeSolicitadaCartorio, TotalRegistroCartorio, sequenciaRegistro, sequencia, WTIPO)
                tw.WriteLine(TrailerCartorio)
                CadSis.conn.Close()

                sequenciaRegistro += 1
            Next

            Dim Trailler As String = GerarTraillerString(NomeEmpresa, codigoBP, data, totalDesistencias, wQtdeRegistroTrailler,
                                                         wValorTotalRegistrosTrailler, sequenciaRegistro)

            objProtesto.GravarCancelamentoTlb(NomeEmpresa, codigoBP, data, totalDesistencias, wQtdeRegistroTrailler,
                                                         wValorTotalRegistrosTrailler, sequenciaRegistro, sequencia, WTIPO)

            tw.WriteLine(Trailler)
            CadSis.conn.Close()

            sequenciaRegistro += 1

            tw.Close()
            CadSis.conn.Close()

            ' Records the generated name with AtualizarDesistenciaNomeArquivo.
            objProtesto.AtualizarDesistenciaNomeArquivo(sequencia, NomeArquivo)

            Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            'FimEsperar------------------------------------------

            MsgBox("Arquivo de Desistência Gerado")
            GerarArquivoDesistencia = True
        Else
            ' Dialog cancelled: the same ExcluirCancelamento call as the cancellation builder,
            ' with the sequence from GravarDesistencia.
            objProtesto.ExcluirCancelamento(sequencia)
        End If
    End Function
    ''' <summary>
    ''' Type 0 file header. With a 3-character code the line is 127 characters: 1 + 3 + 45 + 8 + 5 +
    ''' 5 + 55 + 5. PadRight pads but never cuts, so a company name over 45 characters lengthens the
    ''' line. The requested total appears twice, and the record number is always 00001.
    ''' </summary>
    Private Function GerarHeaderString(empresa As String, codigoBP As String, data As Date, totalSolicitado As Integer)
        Dim reg As String = ""

        reg = "0"
        reg &= codigoBP
        reg &= empresa.PadRight(45, " ")
        reg &= data.ToString("ddMMyyyy").PadLeft(8, "0")
        reg &= totalSolicitado.ToString.PadLeft(5, "0")
        reg &= totalSolicitado.ToString.PadLeft(5, "0")
        reg &= "".PadRight(55, " ")
        reg &= "00001" 'fixo

        GerarHeaderString = reg
    End Function
    'fim headerString

    Private Function GerarHeaderCartorioString(codCartorio As String, qtdeSolicitadaCart As Integer, codigoBP As String, sequencia As Integer)
        ' Type 1 cartório header of 127 characters: code to 2 digits, ticked count to 5, the third
        ' argument to 7 and the record number to 5. Example: cartório 3 with 4 rows starts 1, 03,
        ' 00004.
        Dim reg As String = ""

        reg = "1"
        reg &= codCartorio.ToString.PadLeft(2, "0")
        reg &= qtdeSolicitadaCart.ToString.PadLeft(5, "0")
        reg &= codigoBP.PadLeft(7, "0")
        reg &= "".PadRight(107, " ")
        reg &= sequencia.ToString.PadLeft(5, "0")

        GerarHeaderCartorioString = reg
    End Function
    'fim headerCartorioString

    Private Function GerarTransacaoString(row As DataGridViewRow, sequencia As Integer, solicitacao As Char)
        ' Type 2 transaction line, 127 characters when no field exceeds its width: protocol
        ' number, protocol date, certificate, taxpayer, value, request code, reference and record
        ' number.
        Dim reg As String = ""
        Dim DataProtesto As String = ""

        ' The taxpayer name is fetched from the database by exercise and certificate, not read
        ' from the grid, and is cut to exactly 45 characters.
        Dim contribuinte As String = objProtesto.BuscarContribuinte(row.Cells("exercicio").Value, row.Cells("certidao").Value)
        ' The default reference is exercise followed by certificate, e.g. 12 and 345 give 12345.
        Dim Referencia As String = (row.Cells("exercicio").Value & row.Cells("certidao").Value).ToString

        ' A blank protocol date leaves eight spaces in the date field.
        If Not row.Cells("data_protocolo").Value = "" Then
            DataProtesto = CDate(row.Cells("data_protocolo").Value).ToString("ddMMyyyy")
        End If

        ' Only request C changes the reference: ANUÊNCIA DO TÍTULO blanks it, CANCELAMENTO
        ' IMEDIATO sets it to P, and any other type keeps the default.
        If solicitacao = "C" Then
            If row.Cells("tipo_cancelamento").Value = "ANUÊNCIA DO TÍTULO" Then
                Referencia = ""
            ElseIf row.Cells("tipo_cancelamento").Value = "CANCELAMENTO IMEDIATO" Then
                Referencia = "P"
            End If
        End If

        reg = "2"
        reg &= row.Cells("numero_protocolo").Value.ToString.PadLeft(10, "0")
        reg &= DataProtesto.PadRight(8, " ")
        reg &= row.Cells("certidao").Value.ToString.PadRight(11, " ")
        reg &= contribuinte.PadRight(45, " ").Substring(0, 45)
        ' Commas are removed from the value text and the result is zero-filled: with a comma
        ' decimal separator, 123,45 becomes 00000000012345.
        reg &= row.Cells("valor").Value.ToString.Replace(",", "").PadLeft(14, "0")
        reg &= solicitacao.ToString
        reg &= "".PadRight(12, " ")
        reg &= Referencia.PadRight(11, " ")
        reg &= "".PadRight(9, " ")
        reg &= sequencia.ToString.PadLeft(5, "0")

        GerarTransacaoString = reg
    End Function
    'fim transacao string

    Private Function GerarTraillerCartorioString(codigoCartorio As Integer, qtdeSolicitadaCart As Integer, totalRegistroCart As Integer, sequencia As Integer)
        ' Type 8 cartório trailer, 127 characters. Its count adds the requested count to the
        ' written count; both are that cartório's ticked rows, so 2 rows give 00004.
        Dim reg As String = ""

        reg = "8"
        reg &= codigoCartorio.ToString.PadLeft(2, "0")
        reg &= (qtdeSolicitadaCart + totalRegistroCart).ToString.PadLeft(5, "0")
        reg &= "".PadRight(114, " ")
        reg &= sequencia.ToString.PadLeft(5, "0")

        GerarTraillerCartorioString = reg
    End Function
    'fim trailerCartorioString

    Private Function GerarTraillerString(empresa As String, codigoBP As String, data As Date, totalSolicitado As Integer, totalRegistrosArquivo As Integer, valorTotalSoma As Decimal, sequencia As String)
        ' Type 9 file trailer, 127 characters with a 3-character code. The count field adds the
        ' requested total to the written total, so 3 rows across the file give 00006. The value
        ' sum loses its commas as the transaction values do.
        Dim reg As String = ""

        reg = "9"
        reg &= codigoBP
        reg &= empresa.PadRight(45, " ")
        reg &= data.ToString("ddMMyyyy").PadLeft(8, "0")
        reg &= (totalSolicitado + totalRegistrosArquivo).ToString.PadLeft(5, "0")
        reg &= valorTotalSoma.ToString.Replace(",", "").PadLeft(14, "0")
        reg &= "".PadRight(46, " ")
        reg &= sequencia.ToString.PadLeft(5, "0")

        GerarTraillerString = reg
    End Function
    'fim trailerString

    Private Sub btConsultar_Click(sender As Object, e As EventArgs) Handles btConsultar.Click
        If cmbTipoProcedimento.SelectedIndex = -1 Then
            MsgBox("Por favor, selecione um tipo de procedimento", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Me.btConsultar.Enabled = False
        Dim WTIPO As String = ""
        If cmbTipoProcedimento.SelectedItem = "CANCELAMENTO" Then
            WTIPO = "C"
        Else
            WTIPO = "D"
        End If

        ' Loads every protest of the typed exercise; AlimentaGrid rebuilds the grid from scratch.
        Dim dt As DataTable = objProtesto.BuscarProtestos(TxtExercicio.Text)
        AlimentaGrid(dt, GridItens)

        'aqui ocorre a exibição ou não da coluna
        If cmbTipoProcedimento.SelectedItem = "CANCELAMENTO" Then
            ' Column 1 is the cancellation-type combo added by AlimentaGrid; it is shown only for
            ' CANCELAMENTO, the flow that requires it.
            GridItens.Columns.Item(1).Visible = True
        Else
            GridItens.Columns.Item(1).Visible = False
        End If

        Me.btConsultar.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds each grid row by hand, cell by cell, in the order of the grid's columns: checkbox,
    ''' type combo, then text cells. The other methods read cells by column name, so changing this
    ''' order shifts every value they read.
    ''' </summary>
    Private Sub AlimentaGrid(dt As DataTable, GridItens As DataGridView)
        GridItens.Rows.Clear()

        For Each row As DataRow In dt.Rows
            Dim itemGrid As New DataGridViewRow

            ' One extra query per protest supplies cartório, value, protocol and status; only its
            ' first row is read, so it must return at least one.
            Dim dtRemessaDetalheCartorio As DataTable = objProtesto.BuscarProtestoDetalhe(row("idProtestoDetalhe"), row("status_id"))

            Dim celC As New DataGridViewCheckBoxCell
            ' New rows start unticked.
            celC.Value = False
            itemGrid.Cells.Add(CType(celC, DataGridViewCell))

            Dim comboCelula As New DataGridViewComboBoxCell
            ' These two texts are the exact values GerarTransacaoString tests for.
            comboCelula.Items.Add("ANUÊNCIA DO TÍTULO")
            comboCelula.Items.Add("CANCELAMENTO IMEDIATO")
            itemGrid.Cells.Add(CType(comboCelula, DataGridViewCell))

            Dim cel01 As New DataGridViewTextBoxCell
            cel01.Value = row("idProtestoDetalhe").ToString
            itemGrid.Cells.Add(CType(cel01, DataGridViewCell))

            Dim cel02 As New DataGridViewTextBoxCell
            cel02.Value = row("idProtesto").ToString
            itemGrid.Cells.Add(CType(cel02, DataGridViewCell))

            Dim cel03 As New DataGridViewTextBoxCell
            cel03.Value = row("data_remessa").ToString
            itemGrid.Cells.Add(CType(cel03, DataGridViewCell))

            Dim cel04 As New DataGridViewTextBoxCell
            ' A null cartório code becomes an empty string, which Validar later rejects.
            If Not IsDBNull(dtRemessaDetalheCartorio.Rows(0)("codigo_cartorio")) Then
                cel04.Value = dtRemessaDetalheCartorio.Rows(0)("codigo_cartorio").ToString
            Else
                cel04.Value = ""
            End If
            itemGrid.Cells.Add(CType(cel04, DataGridViewCell))

            'celuas normais
            Dim cel05 As New DataGridViewTextBoxCell
            cel05.Value = row("nome_praca").ToString
            itemGrid.Cells.Add(CType(cel05, DataGridViewCell))

            Dim cel06 As New DataGridViewTextBoxCell
            cel06.Value = row("exercicio").ToString
            itemGrid.Cells.Add(CType(cel06, DataGridViewCell))

            Dim cel07 As New DataGridViewTextBoxCell
            cel07.Value = row("certidao").ToString
            itemGrid.Cells.Add(CType(cel07, DataGridViewCell))

            Dim cel08 As New DataGridViewTextBoxCell
            cel08.Value = row("contribuinte").ToString
            itemGrid.Cells.Add(CType(cel08, DataGridViewCell))

            Dim cel09 As New DataGridViewTextBoxCell
            cel09.Value = row("sistema").ToString
            itemGrid.Cells.Add(CType(cel09, DataGridViewCell))

            Dim cel10 As New DataGridViewTextBoxCell
            cel10.Value = row("cadastro").ToString
            itemGrid.Cells.Add(CType(cel10, DataGridViewCell))

            Dim cel11 As New DataGridViewTextBoxCell
            cel11.Value = dtRemessaDetalheCartorio.Rows(0)("valor").ToString
            itemGrid.Cells.Add(CType(cel11, DataGridViewCell))

            Dim cel12 As New DataGridViewTextBoxCell
            cel12.Value = dtRemessaDetalheCartorio.Rows(0)("numero_protocolo").ToString
            itemGrid.Cells.Add(CType(cel12, DataGridViewCell))

            Dim cel13 As New DataGridViewTextBoxCell
            cel13.Value = dtRemessaDetalheCartorio.Rows(0)("data_protocolo").ToString
            itemGrid.Cells.Add(CType(cel13, DataGridViewCell))

            Dim cel14 As New DataGridViewTextBoxCell
            cel14.Value = dtRemessaDetalheCartorio.Rows(0)("data_importacao").ToString
            itemGrid.Cells.Add(CType(cel14, DataGridViewCell))

            Dim cel15 As New DataGridViewTextBoxCell
            cel15.Value = dtRemessaDetalheCartorio.Rows(0)("status").ToString
            itemGrid.Cells.Add(CType(cel15, DataGridViewCell))

            'celulas extras
            Dim cel16 As New DataGridViewTextBoxCell
            cel16.Value = dtRemessaDetalheCartorio.Rows(0)("id_log").ToString
            itemGrid.Cells.Add(CType(cel16, DataGridViewCell))

            Dim cel17 As New DataGridViewTextBoxCell
            cel17.Value = dtRemessaDetalheCartorio.Rows(0)("data_status").ToString
            itemGrid.Cells.Add(CType(cel17, DataGridViewCell))

            Dim cel19 As New DataGridViewTextBoxCell
            cel19.Value = row("status_id").ToString
            itemGrid.Cells.Add(CType(cel19, DataGridViewCell))

            GridItens.Rows.Add(itemGrid)

            ' Lets the window repaint while long lists load.
            My.Application.DoEvents()
            'FimEsperar------------------------------------------

            itemGrid = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Delete clears the procedure, which through SelectedIndexChanged hides the buttons and
    ''' empties the grid.
    ''' </summary>
    Private Sub cmbTipoProcedimento_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbTipoProcedimento.KeyDown
        If e.KeyCode = Keys.Delete Then
            cmbTipoProcedimento.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Shows only the generate button that matches the chosen procedure and empties the grid, so a
    ''' new search is needed after every change of type.
    ''' </summary>
    Private Sub cmbTipoProcedimento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoProcedimento.SelectedIndexChanged
        If cmbTipoProcedimento.SelectedItem = "CANCELAMENTO" Then
            btnDesistencia.Visible = False
            btnCancelamento.Visible = True
            BtnAutCancel.Visible = False
        ElseIf cmbTipoProcedimento.SelectedItem = "DESISTÊNCIA" Then
            btnCancelamento.Visible = False
            btnDesistencia.Visible = True
            BtnAutCancel.Visible = False
        ElseIf cmbTipoProcedimento.SelectedItem = "AUTORIZAÇÃO DE CANCELAMENTO" Then
            BtnAutCancel.Visible = True
            btnCancelamento.Visible = False
            btnDesistencia.Visible = False
        Else
            BtnAutCancel.Visible = False
            btnCancelamento.Visible = False
            btnDesistencia.Visible = False
        End If

        GridItens.Rows.Clear()
        ch_sel.Checked = False
    End Sub
    ''' <summary>
    ''' Checks each ticked row for a cartório, protocol number and protocol date. A failing row gets
    ''' a message and is unticked, which also updates the count through CellValueChanged. Returns S
    ''' if any row failed and an empty string otherwise; the callers stop on S.
    ''' </summary>
    Public Function Validar()
        Dim Cartório As String = ""
        Dim Protocolo As String = ""
        Dim DataP As String = ""

        Dim Resultado As String = ""

        For Each row As DataGridViewRow In GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                Cartório = row.Cells("codigo_cartorio").Value
                Protocolo = row.Cells("numero_protocolo").Value
                DataP = row.Cells("data_protocolo").Value

                If Trim(Cartório) = "" Or Trim(Protocolo) = "" Or Trim(DataP) = "" Then
                    MsgBox("Cartório\N.º Protocolo\Dt. Protocolo inválido na cda: " & row.Cells("certidao").Value & "\" & row.Cells("exercicio").Value)
                    Resultado = "S"
                    row.Cells("seleciona").Value = False
                End If
            End If
        Next row



        Return Resultado

    End Function

    ''' <summary>
    ''' Cancellation-authorization flow: same checks as the withdrawal flow, then
    ''' GerarArquivoDesistencia with the type letter, which is A when the combo holds AUTORIZAÇÃO DE
    ''' CANCELAMENTO, the only choice that shows this button.
    ''' </summary>
    Private Sub BtnAutCancel_Click(sender As Object, e As EventArgs) Handles BtnAutCancel.Click
        Me.Enabled = False
        Dim wCompensacao As String = ""
        Dim wSequencia As Integer
        Dim WTIPO As String = ""


        wCompensacao = objProtesto.BuscaCodigoBP
        If wCompensacao = "" Then
            MsgBox("Favor cadastrar Código de Compensação do Banco/Portador ou 999 para ambiente de testes! Menu: Cadastros/Empresa")
            Me.Enabled = True
        Else
            'começo
            If Not Validar() = "" Then
                Me.Enabled = True
                Exit Sub
            End If


            If cmbTipoProcedimento.SelectedItem = "CANCELAMENTO" Then
                WTIPO = "C"
            ElseIf cmbTipoProcedimento.SelectedItem = "DESISTÊNCIA" Then
                WTIPO = "D"
            Else
                WTIPO = "A"
            End If

            If GridItens.Rows.Count > 0 Then
                Dim existeRegistroSelecionado = (From row As DataGridViewRow In GridItens.Rows Where row.Cells("seleciona").Value = True).Count()
                If existeRegistroSelecionado > 0 Then
                    wSequencia = objProtesto.GravarDesistencia(TxtData.Value.Date, wCompensacao, txtQtdeSelecionada.Text, WTIPO)

                    GerarArquivoDesistencia(TxtData.Value.Date, txtQtdeSelecionada.Text, wCompensacao, wSequencia, WTIPO)
                    ' Unlike the other two flows, the form is cleared whether or not the file was
                    ' saved.
                    btLimpar.PerformClick()
                Else
                    MsgBox("Por favor, selecione ao menos 1 registro.", MsgBoxStyle.Critical)
                End If
            Else
                MsgBox("Não há registros listados. Por favor, clique em consultar.", MsgBoxStyle.Critical)
            End If
            Me.Enabled = True
        End If
    End Sub
    'fim autorizacao cancelamento
End Class
