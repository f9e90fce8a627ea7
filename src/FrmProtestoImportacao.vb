' Imports fixed-width protest files and writes a log entry for each record, matched against
' protests already in the database. The confirmation button works out the file kind from letters
' in the file name, shows a loading splash and calls Importar. Importar first writes a file-level
' log row, then looks up an id for the file name and, if that id is positive, asks whether to
' import again. It then reads the file line by line: a header line starting with "0" sets the
' control number used by the detail lines starting with "1" that follow it. The splash is closed
' before every message box, reopened after the question, and closed again in the handler's
' Finally.
Imports System.IO
Imports DevExpress.XtraSplashScreen

Public Class FrmProtestoImportacao
    ''' <summary>
    ''' Data-access object shared by every import run from this form instance; it does all the
    ''' lookups and log writes.
    ''' </summary>
    Protected objProtesto As New dbProtesto


    ''' <summary>
    ''' The existence check uses txtLocalArquivo.Text but the reader opens localArquivo; the only
    ''' caller passes the same text, so the two agree.
    ''' </summary>
    Private Sub Importar(ByVal localArquivo As String, ByVal tipoArquivo As String)
        Dim L As Integer
        Dim ln As String
        Dim teveErro As Boolean = False
        Dim mensagem As String = "Fim da operação"
        ' Taken from the most recent header line; detail lines that come before any header use 0.
        Dim idControleReemissao As Integer
        Dim sr As StreamReader
        ' Assigned only when the file id lookup is positive, and read only under that same
        ' condition.
        Dim resposta As MsgBoxResult

        If System.IO.File.Exists(txtLocalArquivo.Text) = True Then
            Dim NomeArquivoRemessa As String = System.IO.Path.GetFileName(localArquivo)
            Dim nArquivo As Integer = 0


            sr = New StreamReader(localArquivo)
            Try
                ln = sr.ReadLine()

                ' L is the id of the file-level log row; every GravarLogDetalhe call passes it so
                ' the detail rows attach to this run.
                L = objProtesto.GravarLog(NomeArquivoRemessa, Date.Now, WkCodUsuario, tipoArquivo, 0)
                nArquivo = objProtesto.BuscarIdArquivo(NomeArquivoRemessa)
                ' The splash is closed so it cannot cover the question box, then reopened for the
                ' rest of the import.
                If nArquivo > 0 Then
                    Application.DoEvents()
                    SplashScreenManager.CloseForm()
                    resposta = MsgBox("Esse arquivo já foi importado anteriormente. Deseja importar novamente?", MsgBoxStyle.YesNo, "Atenção")
                    SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
                    Application.DoEvents()
                End If

                ' ReadLine returns Nothing at end of file, but VB string equality treats Nothing
                ' as "", so a blank line also ends the loop.
                Do Until ln = Nothing
                    ' Mid is 1-based; header positions 62 to 67 hold the six-digit control number,
                    ' which is converted to Integer implicitly.
                    If Mid(ln, 1, 1) = "0" Then
                        idControleReemissao = Mid(ln, 62, 6)
                    End If
                    If Mid(ln, 1, 1) = "1" Then
                        Application.DoEvents()
                        Dim NumProtesto As Integer = 0
                        ' Detail layout: distribution 199-202, certificate 203-213, presenter code
                        ' 446-447, name 448-457, status 458, status date 459-466; non-numeric text
                        ' in the numeric fields throws and ends the import.
                        Dim NDistribuicao As Integer = Mid(ln, 199, 4)
                        Dim Certidao = Convert.ToDouble(Mid(ln, 203, 11))
                        Dim apresentante = Mid(ln, 446, 2)
                        Dim nomeApresentante = Mid(ln, 448, 10)
                        Dim statusCertidao = Mid(ln, 458, 1)
                        Dim dataStatusCertidao = Mid(ln, 459, 8)
                        Dim valorCertidao As Decimal
                        Dim dataStatusNova As Date?

                        ' Eight zeros mean no date; otherwise DDMMYYYY is rebuilt as DD/MM/YYYY
                        ' and converted to Date using the current culture.
                        If dataStatusCertidao = "00000000" Then
                            dataStatusNova = Nothing
                        Else
                            dataStatusNova = Mid(dataStatusCertidao, 1, 2) + "/" + Mid(dataStatusCertidao, 3, 2) + "/" + Mid(dataStatusCertidao, 5, 4)
                        End If
                        ' Positions 247-260 hold 14 digits with two implied decimals, so
                        ' "00000000012345" becomes 123.45.
                        valorCertidao = Convert.ToDecimal(CDbl(Mid(ln, 247, 14)) / 100)
                        Dim dataControleNova As String = Mid(ln, 478, 8)
                        Dim dataControle As Date?
                        If dataControleNova = "00000000" Then
                            dataControle = Nothing
                        Else
                            dataControle = Mid(dataControleNova, 1, 2) + "/" + Mid(dataControleNova, 3, 2) + "/" + Mid(dataControleNova, 5, 4)
                        End If

                        ' Return code at 486-487, padded to two characters; return reason at
                        ' 558-565.
                        Dim retorno As String = Mid(ln, 486, 2).ToString.PadLeft(2, "0"c)
                        Dim motivoRetorno As String = Mid(ln, 558, 8)
                        Dim isValido As String = "SIM"
                        Dim DataImportacao As Date = Date.Now

                        ' A blank status is recorded as "0", and the control date read from the
                        ' file is replaced with today's date.
                        If statusCertidao = " " Then
                            statusCertidao = "0"
                            dataControle = Date.Now.Date
                        End If

                        ' The match key is distribution, certificate and the header control
                        ' number; only the first row returned is used.
                        Dim DtCarregar As DataTable = objProtesto.BuscarProtestoDetalhe(NDistribuicao, Certidao, idControleReemissao)
                        If DtCarregar.Rows.Count > 0 Then
                            ' A null status is set to 99 in the in-memory row only, so the
                            ' comparisons with "1" below never see DBNull.
                            If IsDBNull(DtCarregar.Rows(0)("status")) Then
                                DtCarregar.Rows(0)("status") = 99
                            End If
                            NumProtesto = DtCarregar.Rows(0)("id")

                            '******************************************************************************************************
                            '*******************   VERIFICAÇÃO PARA REEMITENTES/REAPRESENTANTES    *********************************
                            '******************************************************************************************************
                            If nArquivo > 0 Then
                                ' A "Yes" to the re-import question follows the same rules as a
                                ' first import.
                                If resposta = MsgBoxResult.Yes Then
                                    ' A confirmation file line for a protest whose stored status
                                    ' is "1" is logged as invalid "PROTESTO PAGO", with no status
                                    ' or control date.
                                    If tipoArquivo = "IMPORTAÇÃO - ARQUIVO CONFIRMAÇÃO" And DtCarregar.Rows(0)("status") = "1" Then

                                        isValido = "NÃO"
                                        objProtesto.GravarLogDetalhe(L, NumProtesto, NDistribuicao, Certidao, apresentante, nomeApresentante, dataStatusNova, Nothing, Nothing, retorno, motivoRetorno, "PROTESTO PAGO", isValido, DataImportacao, valorCertidao, Nothing)
                                    Else
                                        objProtesto.GravarLogDetalhe(L, NumProtesto, NDistribuicao, Certidao, apresentante, nomeApresentante, dataStatusNova, statusCertidao, dataControle, retorno, motivoRetorno, "", isValido, DataImportacao, valorCertidao, Nothing)
                                    End If
                                Else
                                    ' If the user declines, the stored status and its date are
                                    ' logged instead of the file values, the row is marked invalid
                                    ' and the final warning is raised.
                                    statusCertidao = DtCarregar.Rows(0)("status")
                                    dataControle = objProtesto.BuscarDataStatus(statusCertidao, NumProtesto)
                                    objProtesto.GravarLogDetalhe(L, NumProtesto, NDistribuicao, Certidao, apresentante, nomeApresentante, dataStatusNova, statusCertidao, dataControle, retorno, motivoRetorno, "ARQUIVO JÁ IMPORTADO ANTERIORMENTE. ", "NÃO", DataImportacao, valorCertidao, Nothing)
                                    teveErro = True
                                End If

                            ElseIf tipoArquivo = "IMPORTAÇÃO - ARQUIVO CONFIRMAÇÃO" And DtCarregar.Rows(0)("status") = "1" Then
                                ' First import of the file: same paid-protest rule as the
                                ' re-import branch.
                                isValido = "NÃO"
                                objProtesto.GravarLogDetalhe(L, NumProtesto, NDistribuicao, Certidao, apresentante, nomeApresentante, dataStatusNova, Nothing, Nothing, retorno, motivoRetorno, "PROTESTO PAGO", isValido, DataImportacao, valorCertidao, Nothing)
                            Else
                                objProtesto.GravarLogDetalhe(L, NumProtesto, NDistribuicao, Certidao, apresentante, nomeApresentante, dataStatusNova, statusCertidao, dataControle, retorno, motivoRetorno, "", isValido, DataImportacao, valorCertidao, Nothing)
                            End If

                        Else
                            '*************************************************************************************
                            '*****************  GRAVAR CERTID?ES NAO ENCONTRADAS    ******************************
                            '*************************************************************************************
                            objProtesto.GravarLogDetalhe(L, NumProtesto, NDistribuicao, Certidao, apresentante, nomeApresentante, dataStatusNova, 99, DateTime.Now.Date, retorno, motivoRetorno, "CERTIDÃO " & Certidao & "/" & NDistribuicao & " NÃO ENCONTRADA NO ARQUIVO DE REMESSA OU PROTESTO NÃO ENCONTRADO NO BANCO DE DADOS. CONTROLE PROTESTO: " & idControleReemissao, "NÃO", DataImportacao, valorCertidao, Nothing)
                            ' An unmatched record is logged with status 99 and today's date, with
                            ' a message that names the certificate, distribution and control
                            ' number, and it raises the final warning.
                            teveErro = True

                        End If
                    End If
                    ln = sr.ReadLine()
                Loop
            Finally
                ' Runs even when a parse error escapes the loop, so the file handle is always
                ' released.
                sr.Close()
            End Try
            ' The warning is appended on a new line (CR LF) after the completion message.
            If teveErro = True Then
                mensagem = mensagem & Chr(13) & Chr(10) & "ATENÇÃO! Alguns arquivos não puderam ser importados"
            End If
            Application.DoEvents()
            SplashScreenManager.CloseForm()
            MsgBox(mensagem, MsgBoxStyle.Information)
        Else
            ' Shown when the path in the text box does not point to an existing file.
            Application.DoEvents()
            SplashScreenManager.CloseForm()
            MsgBox("Não há arquivo a ser importado." & Chr(13) & Chr(10) & "Por favor, selecione um arquivo primeiro", MsgBoxStyle.Information)
        End If
    End Sub


    Private Sub btnLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpar.Click
        txtLocalArquivo.Clear()
    End Sub


    ''' <summary>
    ''' Cancelling the dialog clears any path chosen earlier.
    ''' </summary>
    Private Sub btnLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocalizar.Click
        If openDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtLocalArquivo.Text = openDlg.FileName
        Else
            txtLocalArquivo.Text = ""
        End If
    End Sub

    Private Sub btnImportarConfirmacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportarConfirmacao.Click
        ' Disabling the form blocks repeat clicks during the import; Finally enables it again even
        ' if Importar throws.
        Me.Enabled = False
        Try
            SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
            Application.DoEvents()
            ' The tests run in order and are case-sensitive: a name with "C" but no "CP" is a
            ' confirmation file, even if it also has "R"; otherwise any "R" makes it a return
            ' file; a name with "CP" and no "R" is rejected.
            If System.IO.Path.GetFileName(txtLocalArquivo.Text).IndexOf("C") >= 0 And System.IO.Path.GetFileName(txtLocalArquivo.Text).IndexOf("CP") < 0 Then
                Importar(txtLocalArquivo.Text, "IMPORTAÇÃO - ARQUIVO CONFIRMAÇÃO")
            ElseIf System.IO.Path.GetFileName(txtLocalArquivo.Text).IndexOf("R") >= 0 Then
                Importar(txtLocalArquivo.Text, "IMPORTAÇÃO - ARQUIVO RETORNO")
            Else
                Application.DoEvents()
                SplashScreenManager.CloseForm()
                MsgBox("ARQUIVO NÃO PERMITIDO PARA IMPORTAÇÃO", MsgBoxStyle.Critical)
            End If
        Finally
            ' Closes the splash again after every branch, including when Importar throws.
            SplashScreenManager.CloseForm(False)
            Me.Enabled = True
        End Try
    End Sub

End Class
