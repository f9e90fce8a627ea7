' Handles the generate button. It checks the reference year, month, collection type and output
' folder, stores several choices with SaveSetting, then asks objArquivoTexto for the connections
' that match the filters and writes them as a fixed-layout text file. The reader-company combo
' picks the layout: "Inovação" gives a .REM file of A01–A14 records, plus A27 when a Pix agreement
' exists, and any other choice gives a .txt of A–G records. Every record group is built by a
' GerarString* method before the file is opened, then written in a fixed order while a DevExpress
' wait form reports progress. The export is then registered through InserirRegistroImportacao, and
' failures are logged with GravarLog under "EXPORTACAO". The form is disabled during the run and
' re-enabled before each later Exit Sub and at the end.
Imports DevExpress.XtraSplashScreen

Partial Public Class FrmAguaArquivoTexto
    Inherits Form

    Private Sub btnGerar_Click(sender As Object, e As EventArgs) Handles btnGerar.Click

        ' An empty year skips this confirmation. A year that differs from CadSis.WkExercicio only
        ' prompts, with No as the default button, and answering No stops before anything is saved.
        If Not (txtExercicio.Text = "") Then
            If Not (txtExercicio.Text = CadSis.WkExercicio) Then
                If MsgBox("Ano de Referência Diferente do Exercício Atual, Deseja Continuar?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' Only emptiness is checked here; month and year are converted with CInt further down.
        If txtMes.Text = "" Then
            MsgBox("Mês Inválido!")
            Exit Sub
        End If

        ' The selected value of this combo is the collection id used for AtualizaID, the Pix
        ' lookup and the A27 block.
        If CmbArrecadacao.Text = "" Then
            MsgBox("Tipo de Arrecadação Obrigatório!")
            Exit Sub
        End If

        If txtCaminho.Text = "" Then
            MsgBox("Caminho para geração do aquivo obrigatório!")
            Exit Sub
        End If

        ' An empty message leaves the previously stored instructions as they were instead of
        ' clearing them.
        If Not (txtMensagem1.Text = "") Then
            SaveSetting("BeldaTia", "Padrao", "instrucoes_carga_agua", txtMensagem1.Text)
        End If

        ' These two calls run before the route-grid and mandatory-field checks below, so they take
        ' effect even when generation is aborted later.
        objArquivoTexto.GravarAnaliseAgua(txtExercicio.Text, txtMes.Text)
        objArquivoTexto.AtualizaID(CInt(CmbArrecadacao.SelectedValue))

        ' From here on, each Exit Sub re-enables the form first, and the form is enabled again
        ' after the whole block.
        Me.Enabled = False

        SaveSetting("BeldaTia", "Padrao", "caminho_remessa_agua_termica", txtCaminho.Text)
        ' Stores the index of the combo, not its text. The selected item is what chooses the
        ' layout below.
        SaveSetting("BeldaTia", "Padrao", "empresa_leitor", cmbTipo.SelectedIndex)

        Dim caminho As String = txtCaminho.Text

        ' The folder comes from the raw text of txtCaminho; CreateDirectory also creates any
        ' missing parent folders.
        If System.IO.Directory.Exists(caminho) = False Then
            System.IO.Directory.CreateDirectory(caminho)
        End If

        ' In razão/rota mode at least one grid row is required, because each row becomes one
        ' import registration at the end.
        If chkRazaoRota.Checked Then
            If GridRazaoRota.Rows.Count = 0 Then
                MsgBox("Favor adicionar Razão e Rota de Leitura!")
                Me.Enabled = True
                Exit Sub
            End If
        End If

        ' When VerificarCamposObrigatorios returns False, nothing is generated and control falls
        ' through to re-enabling the form.
        If VerificarCamposObrigatorios() = True Then

            Dim arquivoNome As String = ""
            Dim ano As Integer = CInt(txtExercicio.Text)
            Dim mes As Integer = CInt(txtMes.Text)

            ' This applies only to firm code 145. A zero from BuscaUFMCompetencia stops the run
            ' with no message from this method, and WkUfmCompetencia is not read again here.
            If CadSis.WkCodFirma = 145 Then
                WkUfmCompetencia = objArquivoTexto.BuscaUFMCompetencia(ano, mes)
                If WkUfmCompetencia = 0 Then
                    Me.Enabled = True
                    Exit Sub
                End If
            End If

            ' Filters come from razão, rota, reader, sequence range, route grid, the ignore
            ' checkbox and the route combo. The returned table feeds the A11–A14 or E–G records.
            Dim resultado As DataTable = objArquivoTexto.BuscarParametrosLigacao(ano, mes, CInt(txtMes.Text), TxtRazao.Text, TxtRota.Text, CmbLeiturista.SelectedValue, txtSequenciaIni.Text, txtSequenciaFin.Text, GridRotaLeitura, ChIgnorar.Checked, cmbRotaLeitura.Text)

            ' The wait form opens only after the query, so the query runs with no progress
            ' display. DoEvents lets the form paint before the long work starts.
            SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
            Application.DoEvents()
            ' The outer handler catches anything thrown outside the inner handlers, such as errors
            ' while building the record lists. It closes the wait form and shows the exception
            ' text.
            Try

            If resultado.Rows.Count > 0 Then

                ' recCodigo stays empty unless the collection type has a Pix agreement. An empty
                ' value turns off both the Pix tail on A11 lines and the A27 block.
                Dim recCodigo As String = ""
                Dim dtDadosPix As DataTable = objArquivoTexto.BuscarDadosPix(CInt(CmbArrecadacao.SelectedValue))
                If dtDadosPix.Rows.Count > 0 Then
                    If Not IsDBNull(dtDadosPix.Rows(0)("convenioPix")) Then
                        ' Appends the digit sum to the agreement code. For convenioPix "12345" the
                        ' sum is 1+2+3+4+5 = 15, so recCodigo becomes "REC1234515". Each character
                        ' goes through CDbl, so the agreement must consist of digits.
                        Dim totalDigitos As Integer = 0
                        Dim lenDigitos As Integer = Len(dtDadosPix.Rows(0)("convenioPix"))
                        For i = 0 To lenDigitos - 1
                            totalDigitos += CDbl(Mid(dtDadosPix.Rows(0)("convenioPix"), i + 1, 1))
                        Next
                        recCodigo = "REC" & dtDadosPix.Rows(0)("convenioPix") & totalDigitos
                    End If
                End If

                If cmbTipo.SelectedItem = "Inovação" Then
                    ' The name is the two-digit year, month and day plus the reader code padded to
                    ' two digits. Year 2024, month 3, day 5 and reader 7 give "24030507.REM". A
                    ' second run on the same day for the same reader reuses that name.
                    arquivoNome = Date.Now.Year.ToString.Substring(2, 2) & Date.Now.Month.ToString.PadLeft(2, "0") & Date.Now.Day.ToString.PadLeft(2, "0") & CmbLeiturista.SelectedValue.ToString.PadLeft(2, "0") & ".REM"
                    ' In this layout the name is joined to the text of txtCaminho, with a separator
                    ' added only when the path does not already end with one.
                    Dim arquivoNomeCompleto As String = System.IO.Path.Combine(caminho, arquivoNome)
                    Dim arquivo As System.IO.FileStream

                    ' The calculation type is fetched once and passed to the A01, A03, A04, A05,
                    ' A11 and A12 builders, so they all work from the same value.
                    Dim wkTpCalc As String = objArquivoTexto.BuscarTipoCalculo()

                    Dim stringA01 As String = GerarStringA01(wkTpCalc)
                    ' The array starts with four empty slots, so with no message typed it is still
                    ' not Nothing. Its Nothing entries are skipped when writing, and no A02 line
                    ' appears.
                    Dim stringA02(3) As String
                    If Not (txtMensagem1.Text = "") Then
                        stringA02 = GerarStringA02(txtMensagem1.Text)
                    End If
                    ' All record lists are built before the file is created. A builder error
                    ' therefore creates no new file and lands in the outer handler.
                    Dim stringA03 As ArrayList
                    stringA03 = GerarStringA03(wkTpCalc)
                    Dim stringA04 As String() = GerarStringA04(ano, wkTpCalc)
                    Dim stringA05 As ArrayList
                    stringA05 = GerarStringA05(wkTpCalc)
                    Dim stringA06 As ArrayList
                    stringA06 = GerarStringA06()
                    Dim stringA07 As ArrayList
                    stringA07 = GerarStringA07(Convert.ToInt32(txtExercicio.Text), Convert.ToInt32(txtMes.Text))

                    Dim stringA11 As ArrayList
                    stringA11 = GerarStringA11(ano, mes, txtVencimento.Value, txtProxLeitura.Value, resultado, wkTpCalc, ChVencOpc.Checked) '/*se tem vencimento diferenciado*/

                    Dim StringA12 As ArrayList
                    ' Firm 145 uses its own A12 builder and is the only case that builds A13 debit
                    ' lines. For other firms stringA13Debito stays Nothing and its block is
                    ' skipped.
                    If CadSis.WkCodFirma = 145 Then
                        StringA12 = GerarStringA12RINCAO(ano, mes, resultado, wkTpCalc)
                    Else
                        StringA12 = GerarStringA12(ano, mes, resultado, wkTpCalc)
                    End If

                    Dim stringA13 As ArrayList
                    stringA13 = GerarStringA13(resultado)

                    Dim stringA13Debito As ArrayList
                    If CadSis.WkCodFirma = 145 Then
                        stringA13Debito = GerarStringA13Debito(resultado)
                    End If

                    Dim stringA14 As ArrayList
                    stringA14 = GerarStringA14(resultado, ano, mes)

                    ' A04 lines are written in sorted string order. GerarStringA04 must return an
                    ' array, since Array.Sort throws on Nothing.
                    Array.Sort(stringA04)

                    Try

                        Application.DoEvents()
                        SplashScreenManager.Default.SetWaitFormDescription("Criando arquivo " & arquivoNome)
                        Application.DoEvents()

                        ' Creating and then closing the file truncates any earlier file with the
                        ' same name, so the appending StreamWriter starts from an empty file.
                        arquivo = System.IO.File.Create(arquivoNomeCompleto)
                        arquivo.Close()
                        If System.IO.File.Exists(arquivoNomeCompleto) Then
                            ' Groups are written in the order A01, A02–A07, A11–A14, debit lines,
                            ' A27. The Using block closes the writer even when a write throws.
                            Using file As New System.IO.StreamWriter(arquivoNomeCompleto, True)

                                Application.DoEvents()
                                SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A01 no arquivo")
                                Application.DoEvents()

                                file.WriteLine(stringA01)

                                If stringA02 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A02 no arquivo")
                                    ' Entries equal to Nothing are skipped. For String, VB treats
                                    ' an empty string as equal to Nothing, so empty entries are
                                    ' dropped as well.
                                    For Each item As String In stringA02
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If

                                If stringA03 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A03 no arquivo")
                                    For Each item In stringA03
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If
                                If stringA04 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A04 no arquivo")
                                    For Each item As String In stringA04
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If
                                If stringA05 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A05 no arquivo")
                                    For Each item In stringA05
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If
                                If stringA06 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A06 no arquivo")
                                    For Each item In stringA06
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If

                                If stringA07 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A07 no arquivo")
                                    For Each item In stringA07
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If

                                If stringA11 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A11 no arquivo")
                                    For Each item In stringA11
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            ' Each A11 line is rebuilt. The first 455 characters
                                            ' are kept, then 31 characters are added (8 for the
                                            ' reordered field at 487, 17 for the nosso número, 6
                                            ' spaces), then the original text from 487 on. That
                                            ' puts the copied tail back at position 487.
                                            Dim restoLinhaA11 As String = Mid(item, 1, 455)
                                            ' A new number is fetched for each A11 line, so every
                                            ' line carries its own nosso número.
                                            Dim nossoNumero As Integer = objGeral.BuscaNossoNumero().ToString().PadLeft(20, "0")
                                            'contribuinte não tem matricula, incluido o COD
                                            Dim codContribuinte As Integer = objArquivoTexto.BuscarContribuinte(Convert.ToInt32(Mid(item, 4, 15)))
                                            ' The 15 characters from position 4 are the connection
                                            ' code. The 2, 2 and 4 characters at 487, 490 and 493,
                                            ' say "ab", "cd" and "efgh", are passed as
                                            ' "efgh-cd-ab".
                                            Dim gravarNossoNumero As String = objGeral.GravarTbNossoNumero(codContribuinte, 1, Convert.ToInt32(Mid(item, 4, 15)), txtExercicio.Text, txtMes.Text, 1, 0, 0, 0D, Mid(item, 493, 4) & "-" & Mid(item, 490, 2) & "-" & Mid(item, 487, 2), nossoNumero)
                                            ' A return of "Erro" means the number was not stored,
                                            ' and the original line is then written unchanged.
                                            If gravarNossoNumero <> "Erro" Then
                                                restoLinhaA11 &= Mid(item, 493, 4) & Mid(item, 490, 2) & Mid(item, 487, 2)
                                                restoLinhaA11 &= nossoNumero.ToString.PadLeft(17, "0")
                                                restoLinhaA11 &= "".PadLeft(6, " ")
                                                restoLinhaA11 &= Mid(item, 487)
                                                ' With a Pix agreement, 205 spaces, recCodigo and
                                                ' the nosso número padded to 14 digits are added
                                                ' after the copied tail.
                                                If recCodigo <> "" Then
                                                    restoLinhaA11 &= Space(205) & recCodigo & nossoNumero.ToString.PadLeft(14, "0")
                                                End If
                                                file.WriteLine(restoLinhaA11)
                                            Else
                                                file.WriteLine(item)
                                            End If
                                        End If
                                    Next

                                End If
                                If StringA12 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A12 no arquivo")
                                    For Each item In StringA12
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If
                                If stringA13 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A13 no arquivo")
                                    For Each item In stringA13
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If
                                ' Debit lines follow the A13 lines and reuse the A13 progress
                                ' text.
                                If stringA13Debito IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A13 no arquivo")
                                    For Each item In stringA13Debito
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If
                                If stringA14 IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A14 no arquivo")
                                    For Each item In stringA14
                                        Application.DoEvents()
                                        If (Not item = Nothing) Then
                                            file.WriteLine(item)
                                        End If
                                    Next
                                End If

                                ' The A27 block is written only when recCodigo was built, which
                                ' needs a Pix agreement for the chosen collection type.
                                If recCodigo <> "" Then
                                    Dim stringA27 As ArrayList
                                    stringA27 = GerarStringA27(CmbArrecadacao.SelectedValue)
                                    If stringA27 IsNot Nothing Then
                                        Application.DoEvents()
                                        SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A27 no arquivo")
                                        For Each item In stringA27
                                            Application.DoEvents()
                                            If (Not item = Nothing) Then
                                                file.WriteLine(item)
                                            End If
                                        Next
                                    End If
                                End If

                            End Using

                            ' Route logging happens only in this layout and only after the file is
                            ' closed. Each checked grid row is logged with the file name, then the
                            ' grid is reloaded so it shows the new log.
                            If chkRotaLeitura.Checked Then
                                For Each item As DataGridViewRow In GridRotaLeitura.Rows
                                    If item.Cells("check").Value = True Then
                                        objArquivoTexto.GravarRotaLog(mes, ano, arquivoNome, CmbLeiturista.SelectedValue, item.Cells("codigoLogradouro").Value, Date.Now, CadSis.WkCodUsuario)
                                    End If
                                Next
                                CarregarRotasLeitura(txtMes.Text, txtExercicio.Text, CmbLeiturista.SelectedValue, GridRotaLeitura, cmbRotaLeitura.SelectedValue)
                            End If
                        Else
                            ' If the file is missing right after creation, the failure is logged,
                            ' but the run still continues to the import registration and the
                            ' success message.
                            objArquivoTexto.GravarLog(arquivoNome, mes, ano, txtVencimento.Value, 0, "Não foi possível gravar arquivo no banco de dados", Now, CadSis.WkCodUsuario, Nothing, Nothing, Nothing, "EXPORTACAO")
                            Application.DoEvents()
                        End If
                    Catch ex As Exception
                        ' The one-second pause keeps the error text visible before the wait form
                        ' closes. Exit Sub skips the import registration and the final message
                        ' box.
                        SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar o arquivo")
                        Threading.Thread.Sleep(100)
                        SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
                        objArquivoTexto.GravarLog(arquivoNome, mes, ano, txtVencimento.Value, 0, ex.Message, Now, CadSis.WkCodUsuario, Nothing, Nothing, Nothing, "EXPORTACAO")

                        Threading.Thread.Sleep(1000)
                        Application.DoEvents()
                        SplashScreenManager.CloseForm()
                        Me.Enabled = True
                        Exit Sub
                    End Try

                Else
                    ' Same date-plus-reader name as the other layout, but with a .txt extension.
                    arquivoNome = Date.Now.Year.ToString.Substring(2, 2) & Date.Now.Month.ToString.PadLeft(2, "0") & Date.Now.Day.ToString.PadLeft(2, "0") & CmbLeiturista.SelectedValue.ToString.PadLeft(2, "0") & ".txt"

                    ' A backslash is added to the typed path whatever it ends with. This reassigns
                    ' caminho for the rest of the method.
                    caminho = txtCaminho.Text & "\"

                    Dim sequenciaEntrega As Boolean = False

                    ' The delivery-sequence option only reaches GerarStringE.
                    If chkSequenciaEntrega.Checked = True Then
                        sequenciaEntrega = True
                    End If

                    Dim arquivoNomeCompleto As String = caminho & arquivoNome
                    Dim arquivo As System.IO.FileStream

                    ' As in the other layout, every group is built before the file is opened. Only
                    ' E, F and G are built from the connection table.
                    Dim stringA As ArrayList = GerarStringA(ano)
                    Dim stringB As String = GerarStringB()
                    Dim stringC As ArrayList = GerarStringC()
                    Dim stringD As ArrayList = GerarStringD(ano, mes)
                    Dim stringE As ArrayList = GerarStringE(resultado, CmbLeiturista, ano, mes, sequenciaEntrega, ChVencOpc.Checked)
                    Dim stringF As ArrayList = GerarStringF(resultado)
                    Dim stringG As ArrayList = GerarStringG(resultado, ano)

                    Try
                        Application.DoEvents()
                        SplashScreenManager.Default.SetWaitFormDescription("Criando arquivo " & arquivoNome)
                        Threading.Thread.Sleep(100)
                        arquivo = System.IO.File.Create(arquivoNomeCompleto)
                        arquivo.Close()
                        ' Groups are written A, B, C, D, E, F, G, and B is a single string skipped
                        ' when empty. Unlike the other layout, a missing file here is not logged.
                        If System.IO.File.Exists(arquivoNomeCompleto) Then
                            Using file As New System.IO.StreamWriter(arquivoNomeCompleto, True)
                                If stringA IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha A no arquivo")
                                    Application.DoEvents()
                                    For Each i In stringA
                                        If (Not i = Nothing) Then file.WriteLine(i)
                                        Application.DoEvents()
                                    Next
                                End If

                                If stringB <> "" Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha B no arquivo")
                                    Application.DoEvents()
                                    file.WriteLine(stringB)
                                End If
                                If stringC IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha C no arquivo")
                                    Application.DoEvents()
                                    For Each i In stringC
                                        If (Not i = Nothing) Then file.WriteLine(i)
                                        Application.DoEvents()
                                    Next
                                End If
                                If stringD IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha D no arquivo")
                                    Application.DoEvents()
                                    For Each i In stringD
                                        If (Not i = Nothing) Then file.WriteLine(i)
                                        Application.DoEvents()
                                    Next
                                End If
                                If stringE IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha E no arquivo")
                                    Application.DoEvents()
                                    For Each i In stringE
                                        If (Not i = Nothing) Then file.WriteLine(i)
                                        Application.DoEvents()
                                    Next
                                End If
                                If stringF IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha F no arquivo")
                                    Application.DoEvents()
                                    For Each i In stringF
                                        If (Not i = Nothing) Then file.WriteLine(i)
                                        Application.DoEvents()
                                    Next
                                End If
                                If stringG IsNot Nothing Then
                                    Application.DoEvents()
                                    SplashScreenManager.Default.SetWaitFormDescription("Gravando linha G no arquivo")
                                    Application.DoEvents()
                                    For Each i In stringG
                                        If Not i = Nothing Then file.WriteLine(i)
                                        Application.DoEvents()
                                    Next
                                End If
                            End Using
                        End If

                    Catch ex As Exception
                        ' Logged with the same EXPORTACAO tag as the other layout. The run stops
                        ' before the import registration.
                        SplashScreenManager.Default.SetWaitFormDescription("Erro ao criar o arquivo. ")
                        Threading.Thread.Sleep(100)
                        SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
                        objArquivoTexto.GravarLog(arquivoNome, mes, ano, txtVencimento.Value, 0, ex.Message, Now, CadSis.WkCodUsuario, Nothing, Nothing, Nothing, "EXPORTACAO")
                        Threading.Thread.Sleep(1000)
                        Application.DoEvents()
                        SplashScreenManager.CloseForm()
                        Me.Enabled = True
                        Exit Sub
                    End Try
                End If
                ' Reached only after either layout finishes without an error caught by its
                ' handler.
                Application.DoEvents()
                SplashScreenManager.Default.SetWaitFormDescription("Gravando Log no banco de dados")
                Threading.Thread.Sleep(100)
                Try
                    ' In razão/rota mode one import record is inserted per grid row, carrying its
                    ' razão and rota. Otherwise a single record puts the sequence range in those
                    ' two argument positions. The note prefix tells the two modes apart.
                    If chkRazaoRota.Checked Then
                        For Each linha As DataGridViewRow In GridRazaoRota.Rows
                            objArquivoTexto.InserirRegistroImportacao(CInt(txtExercicio.Text), CInt(txtMes.Text),
                                                                          txtVencimento.Value, txtProxLeitura.Value,
                                                                          CmbLeiturista.SelectedValue, arquivoNome, linha.Cells("razao").Value, linha.Cells("rota").Value, "ordem: raz/rota - " & txtMensagem1.Text)
                        Next
                    Else
                        objArquivoTexto.InserirRegistroImportacao(CInt(txtExercicio.Text), CInt(txtMes.Text),
                                                                          txtVencimento.Value, txtProxLeitura.Value,
                                                                          CmbLeiturista.SelectedValue, arquivoNome, txtSequenciaIni.Text, txtSequenciaFin.Text, "ordem: seq - " & txtMensagem1.Text)
                    End If

                Catch ex As Exception
                    ' A failure here is logged, but the file already written stays on disk.
                    SplashScreenManager.Default.SetWaitFormDescription("Erro ao gravar log. ")
                    Threading.Thread.Sleep(100)
                    SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
                    objArquivoTexto.GravarLog(arquivoNome, mes, ano, txtVencimento.Value, 0, ex.Message, Now, CadSis.WkCodUsuario, Nothing, Nothing, Nothing, "EXPORTACAO")
                    Threading.Thread.Sleep(1000)
                    Application.DoEvents()
                    SplashScreenManager.CloseForm()
                    Me.Enabled = True
                    Exit Sub
                End Try
                Application.DoEvents()
                SplashScreenManager.Default.SetWaitFormDescription("Arquivo criado com sucesso!")
                Application.DoEvents()
                SplashScreenManager.CloseForm()
            Else

                ' No connections matched, so no file is created. The log entry gets an empty file
                ' name, and the final message box still appears.
                SplashScreenManager.Default.SetWaitFormDescription("Não há ligações com esses parâmetros")
                Threading.Thread.Sleep(100)
                objArquivoTexto.GravarLog(arquivoNome, mes, ano, txtVencimento.Value, 0, "A consulta não retornou cadastro de ligações para gerar as leituras. ", Now, CadSis.WkCodUsuario, Nothing, Nothing, Nothing, "EXPORTACAO")

                Threading.Thread.Sleep(1000)
                Application.DoEvents()
                SplashScreenManager.CloseForm()
            End If

            Catch ex As Exception
                ' Shows the exception text in a message box and skips the final "Final Da
                ' Operação!" message.
                SplashScreenManager.CloseForm(False)
                MsgBox(ex.Message)
                Me.Enabled = True
                Exit Sub
            End Try

            ' Shown both after a written file and after an empty query result, but not after a
            ' handled error.
            MsgBox("Final Da Operação!")

        End If

        Me.Enabled = True

    End Sub

End Class
