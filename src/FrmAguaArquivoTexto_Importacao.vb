''' <summary>
''' Imports a fixed-column text file of water meter readings and turns each usable line into a
''' stored reading, a water calculation and financial entries. btnImportar_Click reads the file line
''' by line. With the "Inovação" type it sends D01 lines to LerLinhaD01 and handles D02 lines in
''' place; with any other type it looks up each line's nosso número and passes the line to
''' LerLinhaR. Both readers either insert through GravarLeituraCalculoeFinanceiro or, when rbSim is
''' checked, replace an existing reading through AtualizarLeituraCalculoeFinanceiro. Those in turn
''' call GerarFinanceiro and GerarFinanceiroSeq to write the header and per-tribute rows. Each
''' method returns "sucesso" or an error text that callers log with GravarLog and show on the
''' splash. The shared list verificaSobreposicao is cleared at the start of each read and filled by
''' LerLinhaD01, and D02 handling checks it, so a D02 line is only handled correctly after the D01
''' lines before it.
''' </summary>
Public Class FrmAguaArquivoTexto_Importacao

    'Criação dos objetos
    Protected objArquivoTexto As New dbAgua_ArquivoTexto
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Holds cadastros whose D01 line was stored or overwritten successfully during the current
    ''' Inovação import, plus a 0 for each cadastro skipped because a reading already existed. Once
    ''' any entry has been added, the list is no longer empty, so a D02 line is only processed when
    ''' its own cadastro is in the list.
    ''' </summary>
    Protected verificaSobreposicao As New List(Of Double)
    ''' <summary>
    ''' Used to write carried-over credit records with GravarDebitoCreditoDif when a credit is
    ''' larger than what it settles.
    ''' </summary>
    Protected objCalculoAgua As New dbCalculo_Agua

    Private Sub btnLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpar.Click
        ' Only the path box is cleared; the import options keep their state.
        txtLocalArquivo.Clear()
    End Sub

    Private Sub btnLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocalizar.Click
        ' A cancelled dialog empties the path, so a following import reports that the file does
        ' not exist instead of reading an older path.
        If openDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtLocalArquivo.Text = openDlg.FileName
        Else
            txtLocalArquivo.Text = ""
        End If
    End Sub

    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click

        'Desabilitar os Objetos da tela
        Me.Enabled = False
        ' The form and its controls stay disabled until the Finally block. This matters because
        ' the loop runs on the UI thread and calls DoEvents, which could otherwise let a second
        ' click start another import over the same reader and shared list.
        txtLocalArquivo.Enabled = False
        btnImportar.Enabled = False

        'Exibir a tela Aguarde
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
        ' DoEvents lets the splash form paint before the file work begins. Every later DoEvents
        ' keeps the window responsive during the loop.
        Application.DoEvents()

        Dim sr As IO.StreamReader = Nothing
        Dim linha As String
        Dim path As String()
        Dim nome As String
        ' The file name is the last segment after splitting on backslashes, so "C:\dados\ret.txt"
        ' gives "ret.txt". That name labels every log entry and stored raw line. An empty path
        ' gives a single empty segment.
        path = Split(Me.txtLocalArquivo.Text, "\")
        nome = path(path.Count - 1)
        Dim pagamentoCancelamento As Boolean = False
        Dim resultado As String
        Dim tbCreditoGerado As New ArrayList
        ' These three values are declared outside the loop, so each D02 line uses the period and
        ' date of the most recent D01 line before it. A D02 line before any D01 sees 0 and the
        ' default date.
        Dim exercicioAnterior As Integer
        Dim mesAnterior As Integer
        Dim data_leitura As Date

        Application.DoEvents()

        ' There is no Catch here. An exception on a D01 or D02 line stops the loop; the Finally
        ' block still closes the reader and restores the form, but the final message box is
        ' skipped. R lines have their own Try inside the loop.
        Try
        If System.IO.File.Exists(Me.txtLocalArquivo.Text) = True Then

            Application.DoEvents()

            'Ler o arquivo de texto
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Fazendo a leitura do arquivo...")
            sr = New IO.StreamReader(Me.txtLocalArquivo.Text)
            ' The first line is read before the loop. In VB a string compared with Nothing is
            ' compared as "", so the loop stops at end of file and also at the first empty line.
            linha = sr.ReadLine
            ' The list is reset for every import, so cadastros from an earlier file do not let D02
            ' lines through.
            verificaSobreposicao.Clear()
            ' Selecting "Inovação" chooses the D01/D02 layout. Any other selection treats every
            ' line as an R-layout line keyed by nosso número.
            If cmbTipo.SelectedItem = "Inovação" Then
                While linha <> Nothing
                    ' The first three characters are the record code. Lines with other codes are
                    ' read past without any database work.
                    Dim codigo_linha As String = Mid(linha, 1, 3)
                    Dim cadastro As Double
                    Application.DoEvents()
                    If codigo_linha = "D01" Then

                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Fazendo a leitura da linha D01...")
                        Application.DoEvents()
                        ' Mid is 1-based: cadastro is characters 4–18, month 165–166, year
                        ' 168–171, and a 10-character date starts at 223. Each numeric field must
                        ' parse and fit in Int32, otherwise the exception ends the whole import.
                        cadastro = Convert.ToInt32(Mid(linha, 4, 15))
                        exercicioAnterior = Convert.ToInt32(Mid(linha, 168, 4))
                        mesAnterior = Convert.ToInt32(Mid(linha, 165, 2))
                        ' CDate parses the date text using the current culture's format.
                        data_leitura = CDate(Mid(linha, 223, 10))
                        ' With ChPagos unchecked, a debt that is already paid or cancelled for the
                        ' period is skipped and logged. Checked, the check is bypassed and the
                        ' line is imported anyway. rbNao forces ChPagos off.
                        If Me.ChPagos.Checked = False Then
                            pagamentoCancelamento = objArquivoTexto.BuscarPagamentoCancelamento(1, cadastro, exercicioAnterior, mesAnterior, 1, 0, 0)
                        Else
                            pagamentoCancelamento = False
                        End If

                        If pagamentoCancelamento = False Then
                            Application.DoEvents()
                            resultado = LerLinhaD01(linha, nome)
                        Else
                            resultado = "Dívida com data de pagamento/cancelamento"
                            objArquivoTexto.GravarLog(nome, mesAnterior, exercicioAnterior, data_leitura, cadastro, resultado, Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTAÇÃO")
                            'Coloca o label texto na linha oculta do splash e exibe
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription(resultado)
                            ' The 100 ms pause keeps each skip message on the splash long enough
                            ' to be seen.
                            Threading.Thread.Sleep(100)
                            Application.DoEvents()
                        End If

                    ElseIf codigo_linha = "D02" Then

                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Fazendo a leitura da linha D02...")
                        Application.DoEvents()
                        ' Amounts in the line are in cents: a 12-digit field "000000012345" at
                        ' characters 26–37 becomes 123.45.
                        Dim valor_credito As Decimal = Convert.ToDecimal(CDbl(Mid(linha, 26, 12)) / 100)
                        Dim historico_credito As String = Mid(linha, 38, 70)
                        cadastro = Convert.ToInt32(Mid(linha, 4, 15))
                        ' The automatic-debit flag comes from the database as text and is compared
                        ' below against both "Sim" and "S".
                        Dim debito_automatico As String = objArquivoTexto.BuscarDebitoAutomatico(cadastro)
                        ' The automatic-debit value sits at characters 608–619, so a D02 line must
                        ' be at least that long or this conversion fails.
                        Dim valor_debito_automatico As Decimal = Convert.ToDecimal(CDbl(Mid(linha, 608, 12)) / 100)
                        resultado = ""
                        ' Characters 24–25 hold the coefficient. Only "05" triggers the credit
                        ' reconciliation below, which reads the same credit field again.
                        Dim coeficiente As String = Mid(linha, 24, 2)

                        If coeficiente = "05" Then
                            Dim valor_credito_novo As Decimal = Convert.ToDecimal(CDbl(Mid(linha, 26, 12)) / 100)
                            Dim valorDebitoCredito As Decimal

                            If valor_credito_novo > 0 Then
                                ' The returned list is read by position: item 0 is passed as the
                                ' id to GravarLancamentoDebitoCredito, and item 1 is an amount
                                ' subtracted from the file's credit. For example, a credit of
                                ' 150.00 against item 1 of 100.00 leaves 50.00 to carry. When item
                                ' 1 is not positive, nothing is carried.
                                tbCreditoGerado = objArquivoTexto.BuscarIdValorDebitoCreditoJtdr("C", 1, cadastro)
                                objArquivoTexto.GravarLancamentoDebitoCredito(cadastro, exercicioAnterior, mesAnterior, data_leitura, tbCreditoGerado(0))
                                valorDebitoCredito = 0.0
                                If tbCreditoGerado(1) > 0 Then
                                    valorDebitoCredito = valor_credito_novo - CDec(tbCreditoGerado(1))
                                Else
                                    valorDebitoCredito = 0.0
                                End If

                                If valorDebitoCredito > 0 Then
                                    ' A copy of exercicioAnterior and mesAnterior is moved back one
                                    ' month, e.g. 2020/1 becomes 2019/12. Only the carried credit
                                    ' uses the moved period.
                                    Dim exercicioCredito As Integer = exercicioAnterior
                                    Dim mesCredito As Integer = mesAnterior
                                    If mesCredito = 1 Then
                                        exercicioCredito = exercicioCredito - 1
                                        mesCredito = 12
                                    Else
                                        mesCredito = mesCredito - 1
                                    End If

                                    ' The carried credit is stored for the file's cadastro with
                                    ' data_leitura used as all three dates, and its description
                                    ' names the shifted period.
                                    Dim id_contribuinte_financeiro As Integer = objArquivoTexto.BuscaContribuinteAgua(cadastro)
                                    objCalculoAgua.GravarDebitoCreditoDif(0, 0, "C", id_contribuinte_financeiro, 1, cadastro, exercicioCredito, mesCredito, 1, 0, 0, 0, data_leitura, data_leitura, data_leitura, valorDebitoCredito, 0, valorDebitoCredito, "SALDO DE CRÉDITO GERADO AUTOMÁTICO - CONTA REF.: " & exercicioCredito & "\" & mesCredito)


                                End If

                            End If


                        End If
                        ' For an automatic-debit cadastro whose line has no credit, the
                        ' automatic-debit value is used as the credit. For example, credit 0 with
                        ' an automatic debit of 80.00 gives a credit of 80.00.
                        If (debito_automatico = "Sim" Or debito_automatico.ToUpper = "S") And valor_credito = 0 Then
                            valor_credito = valor_debito_automatico
                        End If

                        ' For this firm code the list is emptied on every D02 line, so the overlap
                        ' filter below always lets the line through.
                        If CadSis.WkCodFirma = 145 Then
                            verificaSobreposicao.Clear()
                        End If

                        ' A D02 line is handled when no D01 has registered anything yet, or when
                        ' its cadastro was stored by a D01. Cadastros skipped as already read were
                        ' registered as 0, which makes the list non-empty and blocks their D02
                        ' lines.
                        If verificaSobreposicao.Count = 0 Or verificaSobreposicao.Contains(cadastro) Then
                            ' This payment/cancellation check runs whatever ChPagos says, using
                            ' the period from the last D01 line.
                            pagamentoCancelamento = objArquivoTexto.BuscarPagamentoCancelamento(1, cadastro, exercicioAnterior, mesAnterior, 1, 0, 0)
                            If pagamentoCancelamento = False Then
                                ' The history text decides the route. Dots are removed from its
                                ' first four characters and the first two are compared in upper
                                ' case, so "O.S." and "os.1" both become "OS" and go to the
                                ' service-order branch. This needs the history field to have at
                                ' least four characters, with at least two left after dots are
                                ' removed.
                                If historico_credito.Substring(0, 4).Replace(".", "").ToUpper.Substring(0, 2) <> "OS" Then
                                    ' The anomaly code is read from characters 19–23.
                                    Dim codAnormalidade As Integer = Convert.ToInt32(Mid(linha, 19, 5))

                                    ' For this firm, anomaly 99 updates the expediente part of the
                                    ' calculation and 999 updates the "outros" part. The detail
                                    ' row then uses the anomaly code as its tribute, and 99 is the
                                    ' same tribute GerarFinanceiro uses for expediente.
                                    If CadSis.WkCodFirma = 145 And (codAnormalidade = 99 Or codAnormalidade = 999) Then
                                        If codAnormalidade = 99 Then
                                            resultado = objArquivoTexto.AtualizarCalculoExpedienteAgua(exercicioAnterior, mesAnterior, cadastro, valor_credito)
                                            If valor_credito > 0 Then
                                                resultado = GerarFinanceiroSeq(exercicioAnterior, mesAnterior, cadastro, valor_credito, data_leitura, codAnormalidade)
                                            End If
                                        Else
                                            resultado = objArquivoTexto.AtualizarCalculoOutrosAgua(exercicioAnterior, mesAnterior, cadastro, valor_credito)
                                            If valor_credito > 0 Then
                                                resultado = GerarFinanceiroSeq(exercicioAnterior, mesAnterior, cadastro, valor_credito, data_leitura, codAnormalidade)
                                            End If
                                        End If
                                    Else

                                        ' With no positive credit, resultado stays "". That skips
                                        ' both the spreading step and the error log that follow.
                                        If valor_credito > 0 Then
                                            resultado = objArquivoTexto.AtualizarCalculoCreditoAgua(exercicioAnterior, mesAnterior, cadastro, valor_credito)
                                        End If
                                        If valor_credito > 0 Then
                                            'Verificar se valor de crédito, não irá extrapolar o valor do financeiro
                                            Dim valor_credito_cadastrado As Decimal = objArquivoTexto.BuscaCredito(cadastro, exercicioAnterior, mesAnterior, 1, 0, 0)
                                            If valor_credito_cadastrado > valor_credito Then
                                                Dim valor_credito_diferente As Decimal = valor_credito_cadastrado - valor_credito
                                                Dim id_contribuinte_financeiro As Integer = objArquivoTexto.BuscaContribuinteAgua(cadastro)
                                                'Lancar Credito para algum mês que possa haver credito
                                                objArquivoTexto.GravarDebitoCreditoDif(0, 0, "C", id_contribuinte_financeiro, 1, cadastro, exercicioAnterior, mesAnterior, 1, 0, 1, 0, data_leitura, data_leitura, data_leitura, valor_credito_diferente, 0, valor_credito_diferente, "Saldo de crédito gerado automático - Conta Ref.: " & exercicioAnterior & "\" & mesAnterior)
                                            End If
                                        End If

                                        ' After a successful update, GerarFinanceiroSeqCredito
                                        ' spreads the credit over the water, sewer and expediente
                                        ' detail rows. This step is skipped for anomaly 999.
                                        If resultado = "sucesso" Then
                                            If valor_credito > 0 And codAnormalidade <> 999 Then
                                                resultado = GerarFinanceiroSeqCredito(exercicioAnterior, mesAnterior, cadastro, valor_credito, data_leitura, codAnormalidade)
                                            End If
                                            If resultado = "" Then
                                                resultado = "sucesso"
                                            End If
                                            If resultado = "sucesso" Then
                                                ' For a cadastro without automatic debit whose line
                                                ' still carries an automatic-debit value, the sum is
                                                ' recorded as remaining credit, provided
                                                ' GerarCredito(1) returns "S" first. For example,
                                                ' credit 50 and debit 30 store a record of 80 with
                                                ' 50 and 30 as its parts.
                                                If debito_automatico <> "Sim" And debito_automatico.ToUpper <> "S" Then
                                                    If valor_debito_automatico <> 0.0 Then
                                                        Dim objCalculoAgua2 As New dbCalculo_Agua
                                                        Dim arrayCredito As New ArrayList
                                                        arrayCredito = objGeral.GerarCredito(1)
                                                        If arrayCredito(0) = "S" Then
                                                            objCalculoAgua2.GravarDebitoCreditoDif(0, 0, "C", objArquivoTexto.BuscarContribuinte(cadastro), 1, cadastro, exercicioAnterior, mesAnterior, 1, 0, 0, 0, data_leitura, Date.Now.Date, Date.Now.Date, valor_credito + valor_debito_automatico, valor_credito, valor_debito_automatico, "SALDO REMANESCENTE DE CREDITO GERADO POR PAGAMENTO EM DUPLICIDADE")
                                                        End If
                                                    End If
                                                End If

                                            End If


                                        ElseIf resultado <> "" Then
                                            'Grava erro caso exista no Log
                                            objArquivoTexto.GravarLog(nome, mesAnterior, exercicioAnterior, data_leitura, cadastro, "CREDITO: " & resultado, Date.Now, CadSis.WkCodUsuario, "S", "N", "N", "IMPORTAÇÃO")
                                        End If
                                    End If
                                Else
                                    ' Service-order lines use the four-argument
                                    ' AtualizarCalculoAgua. When the credit is positive, a detail
                                    ' row is written with tribute 3.
                                    resultado = objArquivoTexto.AtualizarCalculoAgua(exercicioAnterior, mesAnterior, cadastro, valor_credito)
                                    If resultado = "sucesso" Then
                                        If valor_credito > 0 Then
                                            resultado = GerarFinanceiroSeq(exercicioAnterior, mesAnterior, cadastro, valor_credito, data_leitura, 3)
                                        End If
                                    Else
                                        objArquivoTexto.GravarLog(nome, mesAnterior, exercicioAnterior, data_leitura, cadastro, "O.S.: " & resultado, Date.Now, CadSis.WkCodUsuario, "S", "N", "N", "IMPORTAÇÃO")
                                    End If
                                End If
                                ' Any error text left by the branches above is logged again, this
                                ' time with the second flag set to "S".
                                If resultado <> "sucesso" And resultado <> "" Then
                                    objArquivoTexto.GravarLog(nome, mesAnterior, exercicioAnterior, data_leitura, cadastro, "O.S.: " & resultado, Date.Now, CadSis.WkCodUsuario, "S", "S", "N", "IMPORTAÇÃO")
                                End If
                            End If
                        End If

                    End If

                    ' Only real error texts reach the splash. resultado is declared outside the
                    ' loop, so a line with an unrecognised code shows the previous line's result
                    ' again.
                    If resultado <> "sucesso" And resultado <> "" Then
                        'Coloca o label texto na linha oculta do splash e exibe
                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription(resultado)
                        Threading.Thread.Sleep(100)
                        Application.DoEvents()
                    End If

                    ' Reading the next line at the end of the loop body is what moves the loop
                    ' forward.
                    linha = sr.ReadLine
                End While
            Else
                ' In the R layout, every line is processed, and each line's period and due date
                ' come from its nosso-número record rather than from the line.
                While linha <> Nothing

                    Try
                        ' Any exception on an R line is logged and skips that line, and the loop
                        ' goes on. Lines whose nosso número is not found are skipped without a
                        ' log entry.
                        Dim nossonumero As Integer = Convert.ToInt32(Mid(linha, 154, 17))
                        ' Characters 2–26 hold the cadastro. The nosso number at 154–170 must fit
                        ' in Int32; a larger 17-digit value raises OverflowException, which the
                        ' Catch logs before moving to the next line.
                        Dim cadastro As Integer = Convert.ToInt32(Mid(linha, 2, 25))
                        ' This single-argument lookup returns the record whose first row supplies
                        ' ano, mes, vencimento and contribuinte to LerLinhaR. That is why
                        ' LerLinhaR is only called when the table has rows.
                        Dim tb_nossonumero As DataTable = objArquivoTexto.BuscarDadosNossoNumero(nossonumero)
                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Fazendo a leitura da linha R...")
                        Application.DoEvents()
                        If tb_nossonumero.Rows.Count > 0 Then
                            resultado = LerLinhaR(linha, nome, tb_nossonumero, nossonumero)
                            Application.DoEvents()
                            If resultado <> "sucesso" And resultado <> "" Then
                                'Coloca o label texto na linha oculta do splash e exibe
                                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription(resultado)
                                Threading.Thread.Sleep(100)
                                Application.DoEvents()
                            End If
                        End If


                    Catch ex As Exception
                        ' Line breaks and apostrophes are replaced by spaces before the message is
                        ' logged. The log entry uses period 0/0 and cadastro 0 because the line
                        ' could not be parsed.
                        resultado = ("Erro na leitura da linha R (" & Trim(Mid(linha, 2, 25)) & "): " & ex.Message).Replace(vbCrLf, " ").Replace("'", " ")
                        objArquivoTexto.GravarLog(nome, 0, 0, Date.Now, 0, resultado, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription(resultado)
                        Threading.Thread.Sleep(100)
                        Application.DoEvents()

                    End Try

                    linha = sr.ReadLine
                End While
            End If

            ' The reader is closed here and again in Finally. A second Close on a StreamReader has
            ' no further effect.
            sr.Close()
            Application.DoEvents()
        Else
            Application.DoEvents()
            ' A missing file is only reported on the splash. The closing "Final da Importação!"
            ' box still appears.
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Arquivo " & Me.txtLocalArquivo.Text & " não existe")
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End If
        Finally
            ' The reader is closed and the form restored here on every exit, including when an
            ' exception leaves the loop.
            If sr IsNot Nothing Then
                sr.Close()
            End If

            'Finalizando a Leitura
            txtLocalArquivo.Enabled = True
            btnImportar.Enabled = True
            Me.Enabled = True
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Fim da leitura")
            Application.DoEvents()
            ' The splash is closed only after the form has been re-enabled.
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        End Try
        MsgBox("Final da Importação!")
    End Sub

    Public Function LerLinhaD01(ByVal linha As String, ByVal nome_arquivo As String)
        ' Handles one D01 line. It parses the fixed fields and requires some consumption or value.
        ' It then settles the nosso number, parses the reading date and derives the previous
        ' reading and the day count. Finally it inserts a new reading or, if allowed, overwrites
        ' the existing one. It returns "sucesso" or the error text it logged.
        Dim leitura As Object
        Dim leituraAnterior As Integer
        Dim total_dias As Integer
        Dim mensagem As String = ""
        Dim data_inclusao As Date = Date.Now
        Dim usuario As Integer = CadSis.WkCodUsuario

        Dim exercicio_anterior As Integer = Convert.ToInt32(Mid(linha, 168, 4))
        Dim mes_anterior As Integer = Convert.ToInt32(Mid(linha, 165, 2))
        ' The cadastro is parsed as Int32 and widened to Double. This matches the Double list
        ' verificaSobreposicao.
        Dim cadastro As Double = Convert.ToInt32(Mid(linha, 4, 15))

        Dim codigo_leiturista As Integer = Convert.ToInt32(Mid(linha, 372, 6))

        ' The due date is rebuilt as yyyy-MM-dd from the same 10 characters at 223 that
        ' btnImportar_Click reads as data_leitura. For example, "15/03/2021" becomes "2021-03-15".
        ' The string is then converted implicitly to Date.
        Dim vencimento As Date = Mid(linha, 229, 4) & "-" & Mid(linha, 226, 2) & "-" & Mid(linha, 223, 2)
        Dim codigo_anormalidade As Integer = Convert.ToInt32(Mid(linha, 153, 8))
        ' Water (71–82), sewer (95–106) and credit (131–142) are in cents and divided by 100. The
        ' expediente value at 304–307 is kept as an unscaled Integer.
        Dim valor_agua As Decimal = (Convert.ToDecimal(Mid(linha, 71, 12)) / 100)
        Dim valor_esgoto As Decimal = (Convert.ToDecimal(Mid(linha, 95, 12)) / 100)
        Dim consumo As Integer = Convert.ToInt32(Mid(linha, 46, 4))
        Dim valor_expediente As Integer = Convert.ToInt32(Mid(linha, 304, 4))
        Dim codigo_debito_pago_responsavel As Integer = Convert.ToInt32(Mid(linha, 148, 5))
        Dim valor_credito As Decimal = Convert.ToDecimal(CDbl(Mid(linha, 131, 12)) / 100)

        'Verifica se há leitura e o valor total da leitura
        If consumo > 0 Or (valor_credito > 0 Or valor_agua > 0 Or valor_esgoto > 0) Then
            'Apanhando o código de barras
            Dim linha_digitavel As String = Mid(linha, 253, 50)
            ' The nosso number stays 0 unless it can be read from the line. A value of 0 makes
            ' GerarFinanceiro take the nosso number from the database record instead.
            Dim nossonumero As Integer = 0

            'Capturar se o cadastro é do tipo Débito Automático
            Dim debitoAuto As String = Mid(linha, 58, 1)
            ' Character 58 marks automatic debit. "N" skips reading the nosso number. Otherwise
            ' characters 280–296 are parsed.
            If debitoAuto = "N" Then
                nossonumero = 0
            Else
                Try
                    'Apanhando o Nosso Numero (para Débito Automático)
                    nossonumero = Convert.ToInt32(Mid(linha, 280, 17))
                Catch ex As Exception
                    ' When the nosso number cannot be parsed, the line still proceeds with 0 in
                    ' three cases: the cadastro is automatic debit, there is no credit, or a
                    ' barcode line is present. Only a credit with a blank barcode aborts the line.
                    Dim debitoAutomatico As String = objArquivoTexto.BuscarDebitoAutomatico(cadastro)

                    If debitoAutomatico = "Sim" Then
                        'Se o cadastro for tipo Débito Automático então o Nosso Numero será 0 (zero)
                        nossonumero = 0
                    Else
                        If valor_credito = 0 Then
                            nossonumero = 0
                        Else
                            If (Trim(linha_digitavel)) <> "" Then
                                nossonumero = 0
                            Else
                                'Grava erro no log.
                                mensagem = "Não foi gerado código de barras para esse cadastro"
                                objArquivoTexto.GravarLog(nome_arquivo, mes_anterior, exercicio_anterior, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
                                Application.DoEvents()
                                Return mensagem
                            End If
                        End If
                    End If
                End Try
            End If

            ' Any exception from here on is logged as "Não há leitura" and returned as the result,
            ' so one bad line does not stop the import.
            Try
                Dim data_leitura As Date
                Try
                    ' The reading date is built from characters 28–29 (day), 31–32 (month) and
                    ' 34–37 (year). Text that does not convert aborts the line with a logged
                    ' message.
                    data_leitura = Mid(linha, 34, 4) & "-" & Mid(linha, 31, 2) & "-" & Mid(linha, 28, 2)
                Catch ex As Exception
                    mensagem = "Data de leitura em formato inválido. Cadastro " & cadastro
                    objArquivoTexto.GravarLog(nome_arquivo, mes_anterior, exercicio_anterior, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
                    Application.DoEvents()
                    Return mensagem
                End Try


                Dim tb_leituraAnterior As DataTable = objArquivoTexto.BuscarLeituraAnterior(cadastro, exercicio_anterior, mes_anterior)

                ' With a previous reading, the day count is the span from its data_inclusao to
                ' this reading date. For example, 2021-02-13 to 2021-03-15 gives 30. A null date
                ' gives 0 days. With no previous reading, the reading is 0 and the count is 30.
                If tb_leituraAnterior.Rows.Count > 0 Then
                    leituraAnterior = tb_leituraAnterior.Rows(0)("leitura")
                    If Not IsDBNull(tb_leituraAnterior.Rows(0)("data_inclusao")) Then
                        total_dias = DateDiff(DateInterval.Day, tb_leituraAnterior.Rows(0)("data_inclusao"), data_leitura)
                    Else
                        total_dias = 0
                    End If

                Else
                    leituraAnterior = 0
                    total_dias = 30
                End If


                Application.DoEvents()
                'Verificar se já existe leitura para esse cadastro
                Dim tb_leitura As DataTable = objArquivoTexto.BuscarLeitura(exercicio_anterior, mes_anterior, cadastro)

                ' Arguments bind by position. The anomaly field fills the leitura parameter, the
                ' debt-paid code fills consumo, consumo fills codigo_anormalidade, the expediente
                ' value fills codigo_leiturista, and the file credit is passed as valor_total with
                ' a credit of 0. Because of this, the proportional credit reduction inside is not
                ' applied for D01 lines.
                If tb_leitura.Rows.Count = 0 Then
                    'Todos os dados estão ok
                    mensagem = GravarLeituraCalculoeFinanceiro(exercicio_anterior, mes_anterior, cadastro, data_leitura, codigo_anormalidade, codigo_debito_pago_responsavel, consumo, valor_expediente, leituraAnterior, total_dias, data_inclusao, usuario, valor_agua, valor_esgoto, 0, 0, vencimento, valor_credito, nossonumero, nome_arquivo, 0)
                    Application.DoEvents()
                    If mensagem = "sucesso" Then

                        'Armazena o cadastro que já foi gravado leitura, calculo e financeiro, para verificar se não haverá sobreposição de leitura
                        verificaSobreposicao.Add(cadastro)
                        ' The first 450 characters of the raw line are stored. The final flag is
                        ' False for a new reading and True for an overwrite.
                        objArquivoTexto.GravarLinhaArquivo(nome_arquivo, "IMPORTACAO", Date.Now, CadSis.WkCodUsuario, exercicio_anterior, mes_anterior, cadastro, Mid(linha, 1, 450), False)
                        Application.DoEvents()
                    Else
                        objArquivoTexto.GravarLog(nome_arquivo, mes_anterior, exercicio_anterior, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
                    End If
                Else

                    'Sobrepor leitura apenas se for autorizado
                    If Me.rbSim.Checked = True Then
                        ' Overwriting is only allowed when rbSim is checked. By position, the file
                        ' credit goes in as valor_total and the local leitura, which holds
                        ' Nothing, goes in as valor_credito. Nothing converts to 0, so the
                        ' proportional reduction in the called method is skipped.
                        mensagem = AtualizarLeituraCalculoeFinanceiro(tb_leitura, cadastro, exercicio_anterior, mes_anterior, vencimento, valor_credito, valor_agua, valor_esgoto, 0, nome_arquivo, nossonumero, data_leitura, codigo_anormalidade, codigo_debito_pago_responsavel, consumo, valor_expediente, 0, leituraAnterior, total_dias, data_inclusao, usuario, leitura)
                        Application.DoEvents()
                        If mensagem = "sucesso" Then
                            'Armazena o cadastro que já foi gravado leitura, calculo e financeiro, para verificar se não haverá sobreposição de leitura
                            verificaSobreposicao.Add(cadastro)
                            objArquivoTexto.GravarLinhaArquivo(nome_arquivo, "IMPORTACAO", Date.Now, CadSis.WkCodUsuario, exercicio_anterior, mes_anterior, cadastro, Mid(linha, 1, 450), True)
                            Application.DoEvents()
                        Else
                            objArquivoTexto.GravarLog(nome_arquivo, mes_anterior, exercicio_anterior, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")

                        End If
                    Else
                        ' Without permission to overwrite, the existing reading is kept and the
                        ' line is only logged.
                        mensagem = "Leitura do cadastro " & cadastro & " já cadastrada no sistema"
                        objArquivoTexto.GravarLog(nome_arquivo, mes_anterior, exercicio_anterior, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")

                        'Se há leitura anterior, não armazenar o cadastro no array verificaSobreposicao
                        verificaSobreposicao.Add(0)
                        Application.DoEvents()
                    End If
                End If

            Catch ex As Exception
                ' This catch records the same "no reading" text as the empty-line case below, so
                ' the log does not show which step failed.
                mensagem = "Não há leitura para o cadastro " & cadastro
                'grava erro.
                objArquivoTexto.GravarLog(nome_arquivo, mes_anterior, exercicio_anterior, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
                Application.DoEvents()
            End Try
        Else
            mensagem = "Não há leitura para o cadastro " & cadastro
            'grava erro.
            objArquivoTexto.GravarLog(nome_arquivo, mes_anterior, exercicio_anterior, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
            Application.DoEvents()
        End If

        ' An empty message means no step reported an error, so the line counts as a success.
        If mensagem = "" Then
            mensagem = "sucesso"
        End If

        Return mensagem
    End Function

    ''' <summary>
    ''' Handles one R line whose nosso number has already been found. The billing period and due
    ''' date come from the nosso-número table. Amounts are taken as they appear, with no division by
    ''' 100. After checking that the debt is not paid or cancelled, it stores or overwrites the
    ''' reading, then splits any service value into detail rows and carries any excess credit. It
    ''' returns "sucesso" or the logged error text.
    ''' </summary>
    Public Function LerLinhaR(ByVal linha As String, ByVal nome_arquivo As String, ByVal tb_nossonumero As DataTable, ByVal nossonumero As Integer)
        Dim cadastro As Integer = Convert.ToInt32(Mid(linha, 2, 25))
        Dim leituraAnterior As Integer
        Dim mensagem As String = ""
        Dim data_inclusao As Date = Date.Now
        Dim usuario As Integer = CadSis.WkCodUsuario


        Dim data_leitura As Date
        Dim total_dias As Integer

        ' Anomaly is 29–36, reader code 51–54, consumption 55–62, and water, sewer and expediente
        ' are 8-character fields at 71, 79 and 95. Services are the sum of the fields at 87 and
        ' 103.
        Dim codigo_anormalidade As Integer = Convert.ToInt32(Mid(linha, 29, 8))
        Dim codigo_leiturista As Integer = Convert.ToInt32(Mid(linha, 51, 4))
        Dim consumo As Integer = Convert.ToInt32(Mid(linha, 55, 8))
        Dim valor_agua As Decimal = Convert.ToDecimal(Mid(linha, 71, 8))
        Dim valor_esgoto As Decimal = Convert.ToDecimal(Mid(linha, 79, 8))
        Dim valor_expediente As Decimal = Convert.ToDecimal(Mid(linha, 95, 8))
        Dim valor_servicos As Decimal = Convert.ToDecimal(Mid(linha, 87, 8)) + Convert.ToDecimal(Mid(linha, 103, 8))
        Dim codigo_debito_automatico As Decimal = Convert.ToDecimal(Mid(linha, 111, 8))
        Dim codigo_debito_pago_responsavel As Decimal = Convert.ToDecimal(Mid(linha, 119, 8))

        ' The credit is at 459–466 and the second anomaly code at 384–388. A line shorter than
        ' that fails these conversions, and the caller's Catch logs it.
        Dim valor_credito As Decimal = Convert.ToDecimal(Mid(linha, 459, 8))
        Dim valor_diferencao As Decimal = 0.0
        Dim tbCreditoGerado As New ArrayList
        Dim codAnormalidade As Integer = Convert.ToInt32(Mid(linha, 384, 5))

        Dim exercicio_novo As Integer = 0
        Dim mes_novo As Integer = 0
        Dim vencimento As Date

        'Declara Variavel para pagamento em duplicidade
        Dim existe As Boolean = False

        Application.DoEvents()
        ' Only the first row of the nosso-número table is used. The caller guarantees the table
        ' has at least one row.
        exercicio_novo = tb_nossonumero.Rows(0)("ano")
        mes_novo = tb_nossonumero.Rows(0)("mes")
        vencimento = tb_nossonumero.Rows(0)("vencimento")

        ''*********************************************
        'Verifica se Debito já foi pago ou cancelado
        ''*********************************************
        existe = objArquivoTexto.BuscarPagamentoCancelamento(1, cadastro, exercicio_novo, mes_novo, 1, 0, 0)

        ' A debt already paid or cancelled for the period is logged and nothing is written.
        If existe = False Then
            ' A line is handled when it has a reader code, a debt-paid code, water, sewer or an
            ' anomaly. Otherwise it is logged as having no reading.
            If codigo_leiturista > 0 Or (codigo_debito_pago_responsavel > 0 Or valor_agua > 0 Or valor_esgoto > 0 Or codigo_anormalidade > 0) Then
                Try
                    ' The reading date is built from characters 43–44 (day), 45–46 (month) and
                    ' 47–50 (year).
                    data_leitura = Mid(linha, 47, 4) & "-" & Mid(linha, 45, 2) & "-" & Mid(linha, 43, 2)
                Catch ex As Exception
                    mensagem = "Data de leitura em formato inválido. Cadastro " & cadastro
                    objArquivoTexto.GravarLog(nome_arquivo, mes_novo, exercicio_novo, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
                    Return mensagem
                End Try

                Application.DoEvents()
                Dim tb_leituraAnterior As DataTable = objArquivoTexto.BuscarLeituraAnterior(cadastro, exercicio_novo, mes_novo)
                If tb_leituraAnterior.Rows.Count > 0 Then
                    leituraAnterior = tb_leituraAnterior.Rows(0)("leitura")
                    If Not IsDBNull(tb_leituraAnterior.Rows(0)("data_inclusao")) Then
                        total_dias = DateDiff(DateInterval.Day, tb_leituraAnterior.Rows(0)("data_inclusao"), data_leitura)
                    Else
                        total_dias = 0
                    End If
                Else
                    leituraAnterior = 0
                    total_dias = 30
                End If

                Application.DoEvents()
                'Verificar se já existe leitura para esse cadastro
                Dim tb_leitura As DataTable = objArquivoTexto.BuscarLeitura(exercicio_novo, mes_novo, cadastro)

                If tb_leitura.Rows.Count = 0 Then
                    ' Arguments bind by position. The anomaly fills leitura, the reader code fills
                    ' codigo_anormalidade, the second anomaly fills codigo_leiturista, and the
                    ' debt-paid code is passed as valor_total.
                    mensagem = GravarLeituraCalculoeFinanceiro(exercicio_novo, mes_novo, cadastro, data_leitura, codigo_anormalidade, consumo, codigo_leiturista, codAnormalidade, leituraAnterior, total_dias, data_inclusao, usuario, valor_agua, valor_esgoto, valor_expediente, valor_servicos, vencimento, codigo_debito_pago_responsavel, nossonumero, nome_arquivo, valor_credito)

                    'Verifica se há algum serviço somado ao valor final, para poder verificar os itens que foram pagos e subtrair para poder descobrir se há algum serviço a mais na Arrecadação
                    If valor_servicos > 0 And (mensagem = "sucesso" Or mensagem = "") Then
                        ' The services total is split in two. The part covered by
                        ' SomaDebitosJurosMulta becomes tribute 999 and the rest becomes tribute
                        ' 4. For example, services 50 with 20 covered writes 20 and 30. If the
                        ' covered amount reaches the full services value, no tribute 4 row is
                        ' written.
                        valor_diferencao = objArquivoTexto.SomaDebitosJurosMulta(cadastro, exercicio_novo, mes_novo)
                        If valor_diferencao > 0 Then
                            mensagem = GerarFinanceiroSeq(exercicio_novo, mes_novo, cadastro, valor_diferencao, vencimento, 999)
                            valor_servicos = valor_servicos - valor_diferencao
                        End If
                        If valor_servicos > 0 Then
                            mensagem = GerarFinanceiroSeq(exercicio_novo, mes_novo, cadastro, valor_servicos, vencimento, 4)
                        End If

                        ' Only the last detail result is checked. The raw line is stored only on
                        ' this path, that is, only when the line has services.
                        If mensagem <> "sucesso" Then
                            objArquivoTexto.GravarLog(nome_arquivo, mes_novo, exercicio_novo, vencimento, cadastro, "O.S.: " & mensagem, Date.Now, CadSis.WkCodUsuario, "S", "S", "N", "IMPORTAÇÃO")
                        Else
                            objArquivoTexto.GravarLinhaArquivo(nome_arquivo, "IMPORTACAO", Date.Now, CadSis.WkCodUsuario, exercicio_novo, mes_novo, cadastro, Mid(linha, 1, 450), False)
                        End If


                    End If

                    ' Credit reconciliation works as it does for D02 lines. Here the period
                    ' variables themselves are moved back one month, so the carried record and its
                    ' description name the previous month.
                    If valor_credito > 0 Then
                        tbCreditoGerado = objArquivoTexto.BuscarIdValorDebitoCreditoJtdr("C", 1, cadastro)

                        objArquivoTexto.GravarLancamentoDebitoCredito(cadastro, exercicio_novo, mes_novo, vencimento, tbCreditoGerado(0))
                        Dim valorDebitoCredito As Decimal = 0.0
                        If tbCreditoGerado(1) > 0 Then
                            valorDebitoCredito = valor_credito - CDec(tbCreditoGerado(1))
                        Else
                            valorDebitoCredito = 0.0
                        End If

                        If valorDebitoCredito > 0 Then
                            If mes_novo = 1 Then
                                exercicio_novo = exercicio_novo - 1
                                mes_novo = 12
                            Else
                                mes_novo = mes_novo - 1
                            End If
                            ' The contributor for the carried credit comes from the nosso-número
                            ' record rather than from a separate lookup.
                            objCalculoAgua.GravarDebitoCreditoDif(0, 0, "C", tb_nossonumero.Rows(0)("contribuinte"), 1, cadastro, exercicio_novo, mes_novo, 1, 0, 0, 0, vencimento, vencimento, vencimento, valorDebitoCredito, 0, valorDebitoCredito, "SALDO DE CRÉDITO GERADO AUTOMÁTICO - CONTA REF.: " & exercicio_novo & "\" & mes_novo)
                        End If

                    End If

                Else
                    'Sobrepor leitura apenas se for autorizado
                    If Me.rbSim.Checked = True Then
                        ' When overwriting, the day count is taken from the previous reading's
                        ' stored total_dias column, not from the date difference computed above.
                        If tb_leituraAnterior.Rows.Count > 0 Then
                            total_dias = tb_leituraAnterior.Rows(0)("total_dias")
                        Else
                            total_dias = 30
                        End If

                        ' The debt-paid code goes in as valor_total and the file credit as
                        ' valor_credito, so the proportional reduction can apply here.
                        mensagem = AtualizarLeituraCalculoeFinanceiro(tb_leitura, cadastro, exercicio_novo, mes_novo, vencimento, codigo_debito_pago_responsavel, valor_agua, valor_esgoto, valor_expediente, nome_arquivo, nossonumero, data_leitura, codigo_anormalidade, consumo, codigo_leiturista, codAnormalidade, valor_servicos, leituraAnterior, total_dias, data_inclusao, usuario, valor_credito)

                        ' Services are split in the same way as for a new reading. The raw line is
                        ' stored with the overwrite flag True.
                        If valor_servicos > 0 Then
                            valor_diferencao = objArquivoTexto.SomaDebitosJurosMulta(cadastro, exercicio_novo, mes_novo)
                            If valor_diferencao > 0 Then
                                mensagem = GerarFinanceiroSeq(exercicio_novo, mes_novo, cadastro, valor_diferencao, vencimento, 999)
                                valor_servicos = valor_servicos - valor_diferencao
                            End If
                            If valor_servicos > 0 Then
                                mensagem = GerarFinanceiroSeq(exercicio_novo, mes_novo, cadastro, valor_servicos, vencimento, 4)
                            End If
                            If mensagem <> "sucesso" Then
                                objArquivoTexto.GravarLog(nome_arquivo, mes_novo, exercicio_novo, vencimento, cadastro, "O.S.: " & mensagem, Date.Now, CadSis.WkCodUsuario, "S", "S", "N", "IMPORTAÇÃO")
                            Else
                                objArquivoTexto.GravarLinhaArquivo(nome_arquivo, "IMPORTACAO", Date.Now, CadSis.WkCodUsuario, exercicio_novo, mes_novo, cadastro, Mid(linha, 1, 450), True)
                            End If
                        End If
                    Else
                        ' Without permission to overwrite, only a log entry is written.
                        mensagem = "Leitura do cadastro " & cadastro & " já cadastrada no sistema"
                        objArquivoTexto.GravarLog(nome_arquivo, mes_novo, exercicio_novo, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")

                    End If
                End If

                Application.DoEvents()
            Else
                mensagem = "Não há leitura para o cadastro " & cadastro
                'grava erro.
                objArquivoTexto.GravarLog(nome_arquivo, mes_novo, exercicio_novo, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
                Application.DoEvents()
            End If
        Else
            ' The log uses the period from the nosso-number record, because the line itself has no
            ' period.
            mensagem = "Dívida com data de pagamento/cancelamento"
            objArquivoTexto.GravarLog(nome_arquivo, mes_novo, exercicio_novo, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
            Application.DoEvents()
        End If

        ' An empty message means every step either succeeded or had nothing to do.
        If mensagem = "" Then
            mensagem = "sucesso"
        End If

        Return mensagem
    End Function


    ''' <summary>
    ''' Writes the reading first, then the calculation. If the calculation fails, the reading just
    ''' written is deleted so no reading remains without a calculation. The financial entry is
    ''' generated last, and only for cadastros that are not exempt. The calculation is stored with
    ''' the original values, so any credit reduction below changes only the amounts passed to
    ''' GerarFinanceiro.
    ''' </summary>
    Public Function GravarLeituraCalculoeFinanceiro(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal data_leitura As Date, ByVal leitura As Integer, ByVal consumo As Integer, ByVal codigo_anormalidade As Integer, ByVal codigo_leiturista As Integer, ByVal leitura_anterior As Integer, ByVal total_dias As Integer, ByVal data_inclusao As Date, ByVal usuario As Integer, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_expediente As Decimal, ByVal valor_servicos As Decimal, ByVal vencimento As Date, ByVal valor_total As Decimal, ByVal nossonumero As Integer, ByVal nome_arquivo As String, ByVal valor_credito As Decimal)
        Dim resultado_geral As String
        Dim isencao As String = ""

        resultado_geral = objArquivoTexto.GravarLeitura(exercicio, mes, cadastro, data_leitura, leitura, consumo, codigo_anormalidade, codigo_leiturista, leitura_anterior, total_dias, data_inclusao, usuario, "S")

        If resultado_geral = "sucesso" Then
            resultado_geral = objArquivoTexto.GravarCalculoAgua(exercicio, mes, cadastro, valor_agua, valor_esgoto, valor_expediente, valor_servicos, vencimento, data_inclusao, usuario, consumo, "S", valor_credito)

            If resultado_geral = "sucesso" Then
                'Verificar se a soma dos valores é maior que o valor_total, além de verificar se há valor de crédito
                If valor_credito > 0 Then
                    ' Services are reduced here too, but GerarFinanceiro receives only water,
                    ' sewer and expediente.
                    If valor_total < (valor_agua + valor_esgoto + valor_expediente + valor_servicos) Then
                        Dim valor_diferenca As Decimal = valor_agua + valor_esgoto + valor_expediente + valor_servicos
                        Dim porcentagem As Decimal = Math.Round((valor_credito * 100) / valor_diferenca, 2)

                        If valor_agua > 0 Then
                            valor_agua = valor_agua - Math.Round((valor_agua * porcentagem) / 100, 2)
                        End If

                        If valor_esgoto > 0 Then
                            valor_esgoto = valor_esgoto - Math.Round((valor_esgoto * porcentagem) / 100, 2)
                        End If

                        If valor_expediente > 0 Then
                            valor_expediente = valor_expediente - Math.Round((valor_expediente * porcentagem) / 100, 2)
                        End If

                        If valor_servicos > 0 Then
                            valor_servicos = valor_servicos - Math.Round((valor_servicos * porcentagem) / 100, 2)
                        End If

                        valor_diferenca = valor_agua + valor_esgoto + valor_expediente + valor_servicos

                        If valor_diferenca <> valor_total Then
                            If valor_diferenca > valor_total Then
                                valor_agua = valor_agua - (valor_diferenca - valor_total)
                            End If
                        End If

                    End If
                End If

                'Em seguida, verifica se o contribuinte tem isentação por um Termo de Parcelamento, caso tenha, não será gerado financeiro.
                Dim tbIsencao As DataTable = objArquivoTexto.BuscarTipoIsencao(cadastro)

                ' No exemption row, or a null code, counts as "Nao Isento". Otherwise the code is
                ' converted to its text by BuscaCodIsencao.
                If tbIsencao.Rows.Count > 0 Then
                    If Not IsDBNull(tbIsencao.Rows(0)("codigo_isencao")) Then
                        isencao = objArquivoTexto.BuscaCodIsencao(tbIsencao.Rows(0)("codigo_isencao"))
                    Else
                        isencao = "Nao Isento"
                    End If
                Else
                    isencao = "Nao Isento"

                End If

                ' The financial entry is generated for any of the three "not exempt" spellings,
                ' for an empty text (which VB treats as equal to Nothing), and for "NORMAL" with a
                ' positive total. Any other exemption text skips it and the result stays
                ' "sucesso".
                If isencao = "Nao Isento" Or isencao = "Não Isento" Or isencao = "Não isento" Or isencao = Nothing Or (isencao = "NORMAL" And valor_total > 0) Then
                    resultado_geral = GerarFinanceiro(exercicio, mes, cadastro, vencimento, valor_total, valor_agua, valor_esgoto, valor_expediente, nome_arquivo, nossonumero)
                End If
            Else
                'Deleta a leitura registrada anteriormente
                objArquivoTexto.DeletarLeitura(cadastro, exercicio, mes)
                ' The reading has already been removed, so the log records a calculation failure
                ' for a period that no longer has a reading.
                objArquivoTexto.GravarLog(nome_arquivo, mes, exercicio, vencimento, cadastro, resultado_geral, Date.Now, CadSis.WkCodUsuario, "S", "N", " ", "IMPORTACAO")
            End If
        Else
            ' Line breaks and apostrophes are replaced by spaces in the error text before it is
            ' logged.
            objArquivoTexto.GravarLog(nome_arquivo, mes, exercicio, vencimento, cadastro, resultado_geral.Replace(vbCrLf, " ").Replace("'", " "), Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
        End If

        Return resultado_geral
    End Function

    'Atualiza a leitura no mês/ano
    Public Function AtualizarLeituraCalculoeFinanceiro(ByVal tb_leitura As DataTable, ByVal cadastro As Double, ByVal exercicio As Integer, ByVal mes As Integer, ByVal vencimento As Date, ByVal valor_total As Decimal, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_expediente As Decimal, ByVal nome_arquivo As String, ByVal nossonumero As Integer, ByVal data_leitura As Date, ByVal leitura As Integer, ByVal consumo As Integer, ByVal codigo_anormalidade As Integer, ByVal codigo_leiturista As Integer, ByVal valor_servicos As Decimal, ByVal leitura_anterior As Integer, ByVal total_dias As Integer, ByVal data_inclusao As Date, ByVal usuario As Integer, ByVal valor_credito As Decimal)
        ' Replaces the reading for a period in a set order. First any existing financial entry is
        ' deleted. Then the exemption is resolved, the credit reduction applied and the financial
        ' entry regenerated. Only after that succeeds are the consumption change recorded, the
        ' reading updated, and the calculation updated or inserted. If any step fails, the error
        ' is logged and the steps after it are skipped.
        Dim resultado As String
        Dim isencao As String = ""

        'Verifica se há financeiro. Se houver, deleta o financeiro
        Dim financeiroGerado As Boolean = objArquivoTexto.VerificarFinanceiro(1, cadastro, exercicio, mes, 1, 0, 0)
        ' If the existing financial entry cannot be deleted, nothing else runs and the error is
        ' returned.
        If financeiroGerado = True Then
            resultado = objArquivoTexto.DeletarFinanceiro(cadastro, 1, exercicio, mes, 1, 0, 0)
        Else
            resultado = "sucesso"
        End If

        If resultado = "sucesso" Then

            Dim tbIsencao As DataTable = objArquivoTexto.BuscarTipoIsencao(cadastro)

            If tbIsencao.Rows.Count > 0 Then
                If Not IsDBNull(tbIsencao.Rows(0)("codigo_isencao")) Then
                    isencao = objArquivoTexto.BuscaCodIsencao(tbIsencao.Rows(0)("codigo_isencao"))
                Else
                    isencao = "Nao Isento"
                End If
            Else
                isencao = "Nao Isento"

            End If

            ' The same proportional credit reduction as in GravarLeituraCalculoeFinanceiro,
            ' applied to the values passed to GerarFinanceiro and also to the calculation written
            ' below.
            If valor_credito > 0 Then
                If valor_total < (valor_agua + valor_esgoto + valor_expediente + valor_servicos) Then
                    Dim valor_diferenca As Decimal = valor_agua + valor_esgoto + valor_expediente + valor_servicos
                    Dim porcentagem As Decimal = Math.Round((valor_credito * 100) / valor_diferenca, 2)

                    If valor_agua > 0 Then
                        valor_agua = valor_agua - Math.Round((valor_agua * porcentagem) / 100, 2)
                    End If

                    If valor_esgoto > 0 Then
                        valor_esgoto = valor_esgoto - Math.Round((valor_esgoto * porcentagem) / 100, 2)
                    End If

                    If valor_expediente > 0 Then
                        valor_expediente = valor_expediente - Math.Round((valor_expediente * porcentagem) / 100, 2)
                    End If

                    If valor_servicos > 0 Then
                        valor_servicos = valor_servicos - Math.Round((valor_servicos * porcentagem) / 100, 2)
                    End If

                    valor_diferenca = valor_agua + valor_esgoto + valor_expediente + valor_servicos

                    If valor_diferenca <> valor_total Then
                        If valor_diferenca > valor_total Then
                            valor_agua = valor_agua - (valor_diferenca - valor_total)
                        End If
                    End If

                End If
            End If

            ' The same exemption rule as for a new reading. An exempt cadastro gets no financial
            ' entry, but its reading and calculation are still updated.
            If isencao = "Nao Isento" Or isencao = "Não Isento" Or isencao = "Não isento" Or isencao = Nothing Or (isencao = "NORMAL" And valor_total > 0) Then
                resultado = GerarFinanceiro(exercicio, mes, cadastro, vencimento, valor_total, valor_agua, valor_esgoto, valor_expediente, nome_arquivo, nossonumero)
            End If

            ' A failed financial entry leaves the old reading and calculation in place.
            If resultado <> "" And resultado <> "sucesso" Then
                Application.DoEvents()
                'Grava erro caso exista no Log
                objArquivoTexto.GravarLog(nome_arquivo, mes, exercicio, vencimento, cadastro, resultado, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
            Else

                ' The old consumption comes from the first row of the existing reading, so the
                ' change record keeps the value before the overwrite.
                objArquivoTexto.GravarAltConsumo(exercicio, mes, cadastro, tb_leitura.Rows(0)("consumo"), consumo, "Nova leitura para o mesmo período", Date.Now, CadSis.WkCodUsuario)
                Application.DoEvents()
                ' The update targets the existing row by its id, so the reading keeps its
                ' identity.
                resultado = objArquivoTexto.AtualizarLeitura(tb_leitura.Rows(0)("id"), exercicio, mes, cadastro, data_leitura, leitura, consumo, codigo_anormalidade, codigo_leiturista, leitura_anterior, total_dias, data_inclusao, usuario, "S")
                If resultado = "sucesso" Then
                    'Atualiza o calculo caso exista, se não existir grava
                    If objArquivoTexto.BuscarCalculoAgua(exercicio, mes, cadastro) > 0 Then
                        ' An existing calculation is updated. Otherwise one is inserted dated
                        ' today with a credit of 0.
                        resultado = objArquivoTexto.AtualizarCalculoAgua(exercicio, mes, cadastro, valor_agua, valor_esgoto, valor_expediente, valor_servicos, vencimento, Date.Now, usuario, consumo, "S")
                    Else
                        resultado = objArquivoTexto.GravarCalculoAgua(exercicio, mes, cadastro, valor_agua, valor_esgoto, valor_expediente, valor_servicos, vencimento, Date.Now.Date, usuario, consumo, "S", 0.0)
                    End If

                    Application.DoEvents()
                Else
                    'Grava erro caso exista no Log
                    objArquivoTexto.GravarLog(nome_arquivo, mes, exercicio, vencimento, cadastro, resultado, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
                    Application.DoEvents()
                End If
            End If
        Else
            'Grava erro caso exista no Log
            objArquivoTexto.GravarLog(nome_arquivo, mes, exercicio, vencimento, cadastro, resultado, Date.Now, CadSis.WkCodUsuario, "N", "N", "N", "IMPORTACAO")
            Application.DoEvents()
        End If

        Return resultado

    End Function

    Public Function GerarFinanceiro(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Integer, ByVal vencimento As Date, ByVal valor_total As Decimal, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_expediente As Decimal, ByVal nome_arquivo As String, ByVal nossonumero As Integer)
        Dim mensagem As String = ""
        ' Although named resultado, this holds the contributor returned by BuscarContribuinte and
        ' is passed to GravarFinanceiro.
        Dim resultado As Double = 0

        ' The nosso-number record for the period, cadastro and due date must exist. Without it,
        ' the reading and calculation just written are deleted so no incomplete set remains.
        Dim tb_nossonumero As DataTable = objArquivoTexto.BuscarDadosNossoNumero(1, exercicio, mes, 1, cadastro, 0, 0, vencimento)

        If tb_nossonumero.Rows.Count > 0 Then
            resultado = objArquivoTexto.BuscarContribuinte(cadastro)
            ' A nosso number of 0 from the caller means the one stored in the database record is
            ' used.
            If nossonumero = 0 Then
                mensagem = objArquivoTexto.GravarFinanceiro(resultado, 1, cadastro, exercicio, mes, 1, 0, 0, valor_total, vencimento, tb_nossonumero.Rows(0)("nossonumero"))
            Else
                mensagem = objArquivoTexto.GravarFinanceiro(resultado, 1, cadastro, exercicio, mes, 1, 0, 0, valor_total, vencimento, nossonumero)
            End If

            ' GravarFinanceiro returns "" on success. Only then are the detail rows written:
            ' tribute 1 for water, 2 for sewer and 99 for expediente.
            If mensagem = "" Then
                If valor_agua > 0 Then
                    mensagem = GerarFinanceiroSeq(exercicio, mes, cadastro, valor_agua, vencimento, 1)
                    If mensagem <> "sucesso" Then
                        objArquivoTexto.GravarLog(nome_arquivo, mes, exercicio, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "S", "S", "N", "IMPORTACAO")
                        ' A failed detail row is logged and the message reset, so the remaining
                        ' rows are still attempted. The returned text is therefore the last row's
                        ' "sucesso", or "" if no row was written or the last one failed.
                        mensagem = ""
                    End If
                End If


                If valor_esgoto > 0 Then
                    mensagem = GerarFinanceiroSeq(exercicio, mes, cadastro, valor_esgoto, vencimento, 2)
                    If mensagem <> "sucesso" Then
                        objArquivoTexto.GravarLog(nome_arquivo, mes, exercicio, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "S", "S", "N", "IMPORTACAO")
                        mensagem = ""
                    End If
                End If

                If valor_expediente > 0 Then
                    mensagem = GerarFinanceiroSeq(exercicio, mes, cadastro, valor_expediente, vencimento, 99)
                    If mensagem <> "sucesso" Then
                        objArquivoTexto.GravarLog(nome_arquivo, mes, exercicio, vencimento, cadastro, mensagem, Date.Now, CadSis.WkCodUsuario, "S", "S", "N", "IMPORTACAO")
                        mensagem = ""
                    End If
                End If

            Else
                ' If the header fails, the reading and calculation are removed just as when the
                ' nosso number is missing.
                mensagem = "Erro ao gerar o financeiro do " & cadastro
                objArquivoTexto.DeletarLeitura(cadastro, exercicio, mes)
                objArquivoTexto.DeletarCalculo(cadastro, exercicio, mes)
            End If

        Else
            mensagem = "Leitura do cadastro " & cadastro & " não encontrada no banco de dados"
            objArquivoTexto.DeletarLeitura(cadastro, exercicio, mes)
            objArquivoTexto.DeletarCalculo(cadastro, exercicio, mes)
        End If

        Return mensagem

    End Function

    Public Function GerarFinanceiroSeq(ByVal exercicio As Integer, ByVal mes As Integer, ByVal seqsistema As Double, ByVal valor_servico As Decimal, ByVal vencimento As Date, ByVal tributo As Integer)
        Dim mensagem As String = ""

        'Verificar se já existe refaturamento para esse cadastro, mês, ano, coeficiente 05
        mensagem = objArquivoTexto.BuscarFinanceiroSeq(1, seqsistema, exercicio, mes, 1, 0, 0, tributo)

        If mensagem > 0 Then
            'Se já existir, os dados são atualizados
            mensagem = objArquivoTexto.AtualizarFinanceiroSeq(1, seqsistema, exercicio, mes, 1, 0, 0, valor_servico, vencimento, tributo)
        Else
            'Grava um novo registro
            mensagem = objGeral.GravarFinanceiroSeq(1, seqsistema, exercicio, mes, 1, 0, 0, tributo, valor_servico, vencimento)
        End If

        ' Both writers return "" on success. Within this file the tribute codes used are 1 water,
        ' 2 sewer, 3, 4, 99 expediente and 999.
        If mensagem = "" Then
            mensagem = "sucesso"
        End If

        Return mensagem

    End Function

    Public Function GerarFinanceiroSeqCredito(ByVal exercicio As Integer, ByVal mes As Integer, ByVal seqsistema As Double, ByVal valor_credito As Decimal, ByVal vencimento As Date, ByVal idCreditoDebito As Integer)
        ' Spreads a credit over the water, sewer and expediente detail rows of an existing
        ' financial entry. Anything beyond the components and the derived multa is carried to the
        ' previous month. Nothing is done unless exactly one calculation row exists; the result is
        ' "sucesso" or the first failed update's text.
        Dim mensagem As String = ""
        Dim valor_totalAgua As Decimal = 0.0

        'Buscar os valores do calculo para esse cadastro, mês, ano
        Dim tbCalculoAgua As DataTable = objArquivoTexto.BuscarValoresCalculoAgua(seqsistema, exercicio, mes)

        If tbCalculoAgua.Rows.Count = 1 Then
            'Se já existir, os dados são atualizados
            Dim valor_totalFinanceiro As Decimal = objArquivoTexto.BuscarValorTotalFinanceiro(1, seqsistema, exercicio, mes, 1, 0, 0)
            Dim valor_agua As Decimal = tbCalculoAgua.Rows(0)("valor_agua")
            Dim valor_esgoto As Decimal = tbCalculoAgua.Rows(0)("valor_esgoto")
            Dim valor_servicos As Object
            Dim valor_expediente As Decimal = 0.0
            Dim valor_corrigido_agua As Decimal = 0.0
            Dim valor_corrigido_esgoto As Decimal = 0.0
            Dim valor_corrigido_expediente As Decimal = 0.0
            Dim valor_multa As Decimal = 0.0
            Dim valor_multa_calculado As Decimal = 0.0
            Dim valor_juros As Decimal = 0.0
            ' The contributor of the existing financial entry receives any carried credit.
            Dim contribuinte_financeiro As Integer = objArquivoTexto.BuscarContribuinteFinanceiro(1, seqsistema, exercicio, mes, 1, 0, 0)
            ' valor_calculo_total is summed once valor_expediente is loaded and before valor_multa
            ' is set, so it holds water, sewer and expediente.
            Dim valor_calculo_total As Decimal = 0.0

            'Correção de erro cadastral. Banco de 09/02/2016 apresentou valor zerado de servicos
            If Not IsDBNull(tbCalculoAgua.Rows(0)("valor_servicos")) Then
                valor_servicos = tbCalculoAgua.Rows(0)("valor_servicos")
            End If
            If Not IsDBNull(tbCalculoAgua.Rows(0)("valor_expediente")) Then
                valor_expediente = tbCalculoAgua.Rows(0)("valor_expediente")
            End If
            valor_calculo_total = valor_agua + valor_esgoto + valor_expediente + valor_multa
            ' valor_multa is still zero here. The part of the financial total above water, sewer
            ' and expediente becomes the multa. For example, a total of 110 over parts of 60 + 40
            ' + 0 gives a multa of 10.
            If valor_multa = 0 Then
                Dim valor_multa_dif As Decimal = valor_totalFinanceiro - valor_agua - valor_esgoto - valor_expediente - valor_multa
                If valor_multa_dif > 0 Then
                    valor_multa = valor_multa_dif
                End If
            End If

            ' With a zero financial total, no reduction is computed and the corrected values stay
            ' 0. The writes below then set the rows to 0.
            If valor_totalFinanceiro <> 0 Then
                ' This is the credit as a percentage of parts plus multa, so at least one of them
                ' must be non-zero. With parts 60 and 40, multa 10 and credit 22, it gives 20.
                valor_totalAgua = (valor_credito * 100) / (valor_agua + valor_esgoto + valor_expediente + valor_multa)

                ' Each part loses its rounded share. In the example, water loses 12 (to 48), and
                ' since 12 is below 22, sewer loses 8 (to 32). Sewer and expediente are reduced
                ' only while the accumulated reduction is still below the credit.
                If valor_agua > 0 Then
                    valor_juros = Math.Round(((valor_agua / 100) * valor_totalAgua), 2)
                    valor_multa_calculado = valor_multa_calculado + valor_juros
                    valor_corrigido_agua = valor_agua - valor_juros
                End If

                If valor_multa_calculado < valor_credito Then
                    If valor_esgoto > 0 Then
                        valor_juros = Math.Round(((valor_esgoto / 100) * valor_totalAgua), 2)
                        valor_multa_calculado = valor_multa_calculado + valor_juros
                        valor_corrigido_esgoto = valor_esgoto - valor_juros
                    End If
                End If


                If valor_multa_calculado < valor_credito Then
                    If valor_expediente > 0 Then
                        valor_juros = Math.Round(((valor_expediente / 100) * valor_totalAgua), 2)
                        valor_multa_calculado = valor_multa_calculado + valor_juros
                        valor_corrigido_expediente = valor_expediente - valor_juros
                    End If
                End If
            End If


            ' Rows are written for tribute 1, then 2, then 99, stopping at the first update that
            ' returns a non-empty text.
            If valor_agua <> 0 Then
                mensagem = objArquivoTexto.AtualizarValorFinanceiroSeq(1, seqsistema, exercicio, mes, 1, 0, 0, valor_corrigido_agua, vencimento, 1)
            End If

            If mensagem = "" Then
                If valor_esgoto <> 0 Then
                    mensagem = objArquivoTexto.AtualizarValorFinanceiroSeq(1, seqsistema, exercicio, mes, 1, 0, 0, valor_corrigido_esgoto, vencimento, 2)
                End If
                If mensagem = "" Then
                    If valor_expediente > 0 Then
                        mensagem = objArquivoTexto.AtualizarValorFinanceiroSeq(1, seqsistema, exercicio, mes, 1, 0, 0, valor_corrigido_expediente, vencimento, 99)
                    End If
                End If
            End If

            'Verificar Calculo se há algum serviço, caso o total do Calculo somado com o credito for diferente de o valor total do financeiro, então desmembrar o credito.
            If valor_calculo_total <> valor_totalFinanceiro Then
                ' The following steps run only when the financial total differs from the sum of
                ' the calculation parts. A zero financial total also marks the financial entry as
                ' paid today.
                If valor_totalFinanceiro = 0 Then
                    'Atualizando o valor pago do calculo
                    objArquivoTexto.AtualizarFinanceiroPagto(1, seqsistema, exercicio, mes, 1, 0, 0, Date.Now.Date)
                End If
                ' The caller's sixth argument is recorded as the credit/debit launch for this
                ' period.
                objArquivoTexto.GravarLancamentoDebitoCredito(seqsistema, exercicio, mes, vencimento, idCreditoDebito)

                ' Only credit above all parts plus multa is carried. In the example, 22 − 110 is
                ' negative, so nothing is carried.
                Dim valorDebitoCredito As Decimal = valor_credito - (valor_agua + valor_esgoto + valor_expediente + valor_multa)

                If valorDebitoCredito > 0 Then
                    If mes = 1 Then
                        exercicio = exercicio - 1
                        mes = 12
                    Else
                        mes = mes - 1
                    End If
                    ' The carried credit is written only when the first item returned by
                    ' GerarCredito(1) is "S". Its period is moved back one month, so January 2021
                    ' becomes December 2020.
                    Dim arrayCredito As New ArrayList
                    arrayCredito = objGeral.GerarCredito(1)
                    If arrayCredito(0) = "S" Then
                        objCalculoAgua.GravarDebitoCreditoDif(0, 0, "C", contribuinte_financeiro, 1, seqsistema, exercicio, mes, 1, 0, 0, 0, vencimento, vencimento, vencimento, valorDebitoCredito, 0, valorDebitoCredito, "SALDO DE CRÉDITO GERADO AUTOMÁTICO - CONTA REF.: " & exercicio & "\" & mes)
                    End If

                End If
            End If

        End If

        ' An empty message covers both a successful run and the case where no single calculation
        ' row was found.
        If mensagem = "" Then
            mensagem = "sucesso"
        End If

        Return mensagem

    End Function

    Private Sub FrmAguaArquivoTexto_Importacao_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub rbNao_CheckedChanged(sender As Object, e As EventArgs) Handles rbNao.CheckedChanged
        ' Turning overwriting off also forces ChPagos off, so the payment/cancellation check
        ' always runs for D01 lines in that mode.
        Me.ChPagos.Checked = False
        Me.ChPagos.Enabled = False
        Me.ChPagos.Refresh()
    End Sub

    Private Sub rbSim_CheckedChanged(sender As Object, e As EventArgs) Handles rbSim.CheckedChanged
        ' ChPagos becomes available again but keeps its unchecked state until the user changes it.
        Me.ChPagos.Enabled = True
        Me.ChPagos.Refresh()
    End Sub

    Private Sub rbNao_Click(sender As Object, e As EventArgs) Handles rbNao.Click

    End Sub

    Private Sub rbSim_Click(sender As Object, e As EventArgs) Handles rbSim.Click

    End Sub

End Class
