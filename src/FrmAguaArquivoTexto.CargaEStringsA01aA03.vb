' Helpers for the text-file export form: a check of the form's fields before export, loaders for
' the leiturista combo, the reading-route grid, the collection type and the next reading date, and
' builders of the A01, A02 and A03 records. Data comes from objArquivoTexto as DataTables and is
' bound to or copied into form controls. The record builders turn parameters and free text into
' fixed-width strings. The builders report progress on the DevExpress wait form through
' SplashScreenManager.Default, so that form must be showing, and they call Application.DoEvents
' between steps to keep the form responsive. VerificarCamposObrigatorios reads the leiturista
' combo filled by CarregarLeituristas and treats its initial -1 as no choice.
Imports DevExpress.XtraSplashScreen

Partial Public Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

#Region "   Funções"
    ''' <summary>
    ''' Checks the inputs in order and stops at the first problem, focusing the related control
    ''' where there is one. It returns True only when every check passes. On a failure it returns
    ''' the MsgBoxResult of the message shown, so callers must test for True rather than for False.
    ''' </summary>
    Protected Function VerificarCamposObrigatorios()
        If cmbTipo.SelectedItem = "" Then
            cmbTipo.Select()
            Return MsgBox("Selecione um tipo do arquivo a ser exportado, por favor.")
        End If

        ' "Inovação" exports need no file path; every other type does.
        If cmbTipo.SelectedItem <> "Inovação" Then
            If txtCaminho.Text = "" Then
                txtCaminho.Focus()
                Return MsgBox("Selecione o caminho do arquivo, por favor")
            End If
        End If

        If txtExercicio.Text = "" Or txtMes.Text = "" Then
            Return MsgBox("Digite o ano e o mês de referência, por favor.")
        End If

        ' Only the length is checked here, so a value such as "20a5" passes this test.
        If txtExercicio.Text.Length < 4 Then
            Return MsgBox("Digite um ano com 4 dígitos, por favor")
        End If

        ' A non-numeric or blank month counts as invalid.
        Dim mes As Integer
        If Not Integer.TryParse(txtMes.Text, mes) OrElse mes < 1 OrElse mes > 12 Then
            Return MsgBox("Digite mês válido, por favor.")
        End If

        ' Razão and rota go together, so filling one without the other is rejected. The same
        ' pairing rule applies to the initial and final sequence below.
        If TxtRazao.Text <> "" And TxtRota.Text = "" Then
            Return MsgBox("Digite a rota, por favor.")
        End If

        If TxtRota.Text <> "" And TxtRazao.Text = "" Then
            Return MsgBox("Digite a Razão, por favor.")
        End If

        If txtSequenciaIni.Text <> "" And txtSequenciaFin.Text = "" Then
            Return MsgBox("Digite a sequência final, por favor.")
        End If

        If txtSequenciaFin.Text <> "" And txtSequenciaIni.Text = "" Then
            Return MsgBox("Digite a sequência inicial, por favor.")
        End If

        ' -1 is the value CarregarLeituristas leaves in the combo, so a combo nobody has touched
        ' counts as no leiturista chosen.
        If CmbLeiturista.SelectedValue = -1 Or CmbLeiturista.SelectedValue = Nothing Then
            Return MsgBox("Selecione um leiturista, por favor.")
        Else
            ' When route-based reading is on, at least one row of GridRotaLeitura must have its
            ' "check" cell set to True.
            If Me.chkRotaLeitura.Checked Then
                Dim selecionou As Boolean = False
                For Each item As DataGridViewRow In Me.GridRotaLeitura.Rows
                    If item.Cells("check").Value = True Then
                        selecionou = True
                    End If
                Next

                If Not selecionou Then
                    Return MsgBox("Selecione ao menos uma rua, por favor.")
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Binds codigo as the value and nome as the text. The selection is cleared after binding
    ''' because binding a ComboBox selects its first row.
    ''' </summary>
    Private Sub CarregarLeituristas()
        Dim dtTemp As DataTable = objArquivoTexto.BuscarLeituristas()
        CmbLeiturista.DataSource = dtTemp.DefaultView
        CmbLeiturista.ValueMember = "codigo"
        CmbLeiturista.DisplayMember = "nome"

        CmbLeiturista.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with one row per reading route of the leiturista, filtered by rota, and
    ''' marks the routes that already have streets linked for mes and ano. Cells are added by
    ''' position: a selection checkbox, a second checkbox holding the opposite value, the route code
    ''' and the route name. The grid's first four columns must follow that order.
    ''' </summary>
    Private Sub CarregarRotasLeitura(ByVal mes As Integer, ByVal ano As Integer, ByVal codigoLeiturista As Integer, ByVal GridItens As DataGridView, ByVal rota As Integer)

        ' Clearing first stops rows from an earlier leiturista or month from mixing with the new
        ' list.
        GridItens.Rows.Clear()

        Dim dtTemp As DataTable = objArquivoTexto.BuscarRotasLeitura(codigoLeiturista, rota)
        Dim dtTemp1 As DataTable = objArquivoTexto.BuscarLogradouroRotaLeitura(mes, ano, codigoLeiturista)

        For Each item As DataRow In dtTemp.Rows

            Dim novaLinha As New DataGridViewRow

            ' Late-bound equality between "Rota do Leiturista" and the route code. For example, a
            ' route with codigo 7 matches any linked row whose "Rota do Leiturista" is 7.
            Dim TesteselectChkLinha As IEnumerable(Of DataRow) = From t As DataRow In dtTemp1 Where t("Rota do Leiturista") = item("codigo")

            ' Linked routes come in checked and ReadOnly, so they cannot be unticked. Unlinked
            ' routes come in unchecked and editable, with the second box set.
            If TesteselectChkLinha.Count > 0 Then
                Dim dgvChk As New DataGridViewCheckBoxCell
                dgvChk.Value = True
                novaLinha.Cells.Add(dgvChk)

                Dim dgvChkDes As New DataGridViewCheckBoxCell
                dgvChkDes.Value = False
                novaLinha.Cells.Add(dgvChkDes)

                novaLinha.ReadOnly = True
            Else
                Dim dgvChk As New DataGridViewCheckBoxCell
                dgvChk.Value = False
                novaLinha.Cells.Add(dgvChk)

                Dim dgvChkDes As New DataGridViewCheckBoxCell
                dgvChkDes.Value = True
                novaLinha.Cells.Add(dgvChkDes)

                novaLinha.ReadOnly = False
            End If

            Dim dgvLancCod As New DataGridViewTextBoxCell
            dgvLancCod.Value = item("codigo").ToString
            novaLinha.Cells.Add(dgvLancCod)

            Dim dgvLancDesc As New DataGridViewTextBoxCell
            dgvLancDesc.Value = item("nome").ToString
            novaLinha.Cells.Add(dgvLancDesc)
            GridItens.Rows.Add(novaLinha)
            novaLinha = Nothing
            ' Lets the form repaint row by row while a long route list loads.
            My.Application.DoEvents()

        Next
        ' Reset so the "mark all" box does not carry a state over from the previous list.
        chkMarcarTodos.Checked = False
    End Sub

    ''' <summary>
    ''' Adds 30 calendar days, not one month, so the day of the month shifts with the month's
    ''' length.
    ''' </summary>
    Private Sub CarregarDataProximaFatura()
        txtProxLeitura.Value = Me.txtVencimento.Value.AddDays(30)
    End Sub
    Private Sub CarregarTipoArrecadacao()
        Dim strNomeArq As String = Application.ExecutablePath
        Dim intCont As Integer

        ' Takes the four characters just before ".EXE". For example, "...\agua.EXE" gives "agua".
        ' If ".EXE" is not found, the whole path is kept and the comparison below picks the
        ' "BeldaTia" key.
        intCont = InStr(1, strNomeArq, ".EXE", CompareMethod.Text)
        If intCont > 0 Then
            strNomeArq = Mid(strNomeArq, intCont - 4, 4)
        End If

        ' The combo is filled before a value is chosen so that SelectedValue can match an item. A
        ' missing setting reads as "", Val gives 0, and 0 becomes the selected value.
        objArquivoTexto.AlimentaTipoArrecadacao(CmbArrecadacao)
        ' The settings key depends on the executable stem: "agua" reads "BeldaTiaagua" and any
        ' other stem reads "BeldaTia".
        If strNomeArq <> "agua" Then
            Me.CmbArrecadacao.SelectedValue = CInt(Val(GetSetting("BeldaTia", "Padrao", "idbanco", "")))
        Else
            Me.CmbArrecadacao.SelectedValue = CInt(Val(GetSetting("BeldaTiaagua", "Padrao", "idbanco", "")))
        End If
    End Sub
#End Region

#Region "Imposto Predial"
    ''' <summary>
    ''' Builds the single A01 header record as one fixed-width string of constant fields. Only the
    ''' flag after the "use header value" field depends on tipoCalculo: it is "S" for any type other
    ''' than "Tabela Cobrança" and "N" for that type.
    ''' </summary>
    Protected Function GerarStringA01(ByVal tipoCalculo As String)
        Application.DoEvents()

        ' This call sits outside the Try and uses SplashScreenManager.Default directly, so the
        ' wait form must already be open.
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A01")

        Dim A01 As String

        A01 = ""

        Try
            Application.DoEvents()

            A01 &= "A01"
            A01 &= "01" 'Tributo
            A01 &= "02" 'Exercício
            A01 &= "03"
            A01 &= "04"
            A01 &= "05"
            A01 &= "S" 'Dados referência atualizados
            A01 &= "02" 'Vencimento
            A01 &= "01" 'Vencimento
            A01 &= "TARIFA DE AGUA                          " '1. Descrição
            A01 &= "TARIFA DE ESGOTO                         " '2. Descrição
            A01 &= "                                                                               " '3. Descrição
            A01 &= "N" 'Usar valor colocado neste header de arquivo texto
            If tipoCalculo <> "Tabela Cobrança" Then
                A01 &= "S"
            Else
                A01 &= "N"
            End If
            A01 &= "000000000.00"
            A01 &= "N"
            A01 &= "S"
            A01 &= "00"
            A01 &= "00000"
            A01 &= "00000"
            A01 &= "000000000.00"
            A01 &= "00"
            A01 &= "S"
            A01 &= "N"

            Application.DoEvents()
        Catch ex As Exception
            ' Errors are not rethrown. The message stays on the wait form for about 11 seconds,
            ' blocking the calling thread, and whatever part of A01 was built is returned.
            Application.DoEvents()

            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A01. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
        End Try

        Return A01
    End Function
    ''' <summary>
    ''' Breaks free text into up to four A02 records of at most 42 text characters each, prefixed
    ''' "A0201" to "A0204", with accents and special characters removed and the text uppercased.
    ''' Returns a four-element array in which slots for lines the text does not reach stay Nothing.
    ''' posicao is the 1-based start in texto of the next segment. Each branch sets tamanho so that
    ''' the next start lands on or just before the first unused character.
    ''' </summary>
    Protected Function GerarStringA02(ByVal texto As String)
        Application.DoEvents()

        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A02")
        Application.DoEvents()

        Dim A02 As String
        Dim A02linha2 As String
        Dim A02linha3 As String
        Dim A02linha4 As String
        Dim linhas(3) As String
        Dim identific As String
        Dim numeroLinha As Integer
        Dim tamanho As Integer
        Dim posicao As Integer

        A02 = ""
        A02linha2 = ""
        A02linha3 = ""
        A02linha4 = ""
        identific = "A0201"
        numeroLinha = 1
        posicao = 42 'setando para pegar os primeiros da string
        tamanho = 43

        Try
            Application.DoEvents()

            ' Only the first line is measured by this split. Later segments are cut from texto
            ' itself, so each block checks for embedded vbNewLine pairs with InStr.
            Dim linhasTexto As String() = Split(texto, vbNewLine)
            If linhasTexto(0).Length > 42 Then
                Dim temp As String() = Mid(linhasTexto(0), 1, 42).Split(" ")
                If temp.Length > 0 Then
                    A02 &= identific & "01"

                    If InStr(Mid(texto, 1, 42), vbNewLine) > 0 Then
                        temp = Split(Mid(texto, 1, 42), vbNewLine)
                        numeroLinha = temp.Length - 1
                        If temp(0) = "" Or temp(0) = " " Then
                            A02 &= temp(1)
                            tamanho = temp(1).Length + 2
                        Else
                            A02 &= temp(0)
                            tamanho = temp(0).Length + 1
                        End If
                    Else
                        If posicao < texto.Length Then
                            ' A non-space 42nd character means a word runs past the limit, so the
                            ' last space-separated piece of the window is dropped. For example, if
                            ' that piece is "COBRAN" (6 characters), only 36 characters are taken
                            ' and the next segment starts at the space in position 36.
                            If Mid(texto, posicao, 1) <> " " And Mid(texto, posicao, 1) <> "" Then
                                numeroLinha = temp.Length - 1
                                tamanho = (Mid(texto, 1, 42 - temp(numeroLinha).Length)).Length
                                A02 &= Mid(texto, 1, 42 - temp(numeroLinha).Length)
                            Else
                                ' A space at position 42 ends the segment cleanly, and 43 moves
                                ' the next start past it.
                                tamanho = 43
                                A02 &= Mid(texto, 1, 42)
                            End If
                        Else
                            Dim pos As Integer = texto.Length + 1
                            A02 &= Mid(texto, 1, pos)
                            posicao &= pos
                        End If
                    End If
                End If

                Application.DoEvents()
            Else
                ' A first line of 42 characters or fewer is used whole. tamanho then points at the
                ' character after it, which is the newline when more text follows.
                A02 &= identific & "01" & linhasTexto(0)
                tamanho = linhasTexto(0).Length + 1
                Application.DoEvents()
            End If


            posicao = tamanho 'setando com o tamanho ultima busca

            linhas(0) = RemoveUnicode(RemoveAcentos(A02)).ToUpper()

            Dim temp2 As String() = Mid(texto, posicao, 42).Split(" ")
            ' More than one piece means the 42-character window holds a space. A single non-empty
            ' piece is taken whole below as the second line.
            If temp2.Length > 1 Then 'verificando se ainda possui conteudo na linha
                Application.DoEvents()
                ' Content exists if either of the first two pieces is non-empty, so a window that
                ' begins with a space still produces a line.
                If temp2(0) <> "" Or temp2(1) <> "" Then
                    A02linha2 &= identific & "02"
                    If InStr(Mid(texto, posicao, 42), vbNewLine) > 0 Then
                        temp2 = Split(Mid(texto, posicao, 42), vbNewLine)
                        numeroLinha = temp2.Length - 1
                        ' An empty first piece means the window starts at the newline, and the +2
                        ' skips the two characters of vbNewLine.
                        If temp2(0) = "" Or temp2(0) = " " Then
                            temp2 = Split(Mid(texto, posicao + 2, 42), vbNewLine)
                            numeroLinha = temp2.Length - 1
                            A02linha2 &= Mid(texto, posicao + 2, 42)
                            tamanho = Mid(texto, posicao + 2, 42).Length + 1
                        Else
                            A02linha2 &= temp2(0)
                            tamanho = temp2(0).Length + 1
                        End If
                    Else
                        If posicao + 42 < texto.Length Then
                            ' Substring is 0-based, so index posicao + 40 is the 42nd character of
                            ' the 1-based Mid window starting at posicao. A non-space there means
                            ' a word is cut, and its piece is dropped as for the first line.
                            Dim car As String = texto.Substring(posicao + 40, 1)
                            If car <> " " Then
                                numeroLinha = temp2.Length - 1
                                tamanho = (Mid(texto, posicao, 42 - temp2(numeroLinha).Length)).Length
                                A02linha2 &= Mid(texto, posicao, 42 - temp2(numeroLinha).Length)
                            Else
                                tamanho = 42
                                A02linha2 &= Mid(texto, posicao, 42)
                            End If
                        Else
                            Dim pos As Integer = (texto.Length - posicao) + 1
                            A02linha2 &= Mid(texto, posicao, pos)
                            posicao += pos
                        End If
                    End If

                    ' The first segment sets posicao to tamanho, but here tamanho is added to it
                    ' to give the absolute start of the third line.
                    posicao += tamanho 'Somando o tamanho da ultima busca

                    linhas(1) = RemoveUnicode(RemoveAcentos(A02linha2)).ToUpper()

                    Application.DoEvents()
                End If
            Else
                If temp2(0) <> "" Then
                    posicao += temp2(0).Length
                    linhas(1) = (identific & "02" & RemoveUnicode(RemoveAcentos(temp2(0)))).ToUpper()
                End If
            End If

            ' The third line repeats the method of the second, but its newline skip, look-ahead
            ' index and length correction use offsets of 3, 43, 47 and -3. The blocks therefore
            ' cannot be edited as copies of one another.
            temp2 = Mid(texto, posicao, 42).Split(" ")
            If temp2.Length > 1 Then 'verificando se ainda possui conteudo na linha
                Application.DoEvents()
                If temp2(0) <> "" Or temp2(1) <> "" Then
                    A02linha3 &= identific & "03"
                    If InStr(Mid(texto, posicao, 42), vbNewLine) > 0 Then
                        temp2 = Split(Mid(texto, posicao + 3), vbNewLine)
                        If temp2(0) = "" Or temp2(0) = " " Then
                            numeroLinha = temp2.Length - 1
                            A02linha3 &= Mid(texto, posicao + 3, 42)
                            tamanho = Mid(texto, posicao + 3, 42).Length + 1
                        Else
                            numeroLinha = temp2.Length - 1
                            A02linha3 &= temp2(0)
                            tamanho = temp2(0).Length + 2
                        End If
                    Else
                        If posicao + 47 < texto.Length Then
                            Dim car As String = texto.Substring(posicao + 43, 1)
                            If car <> " " Then
                                numeroLinha = temp2.Length - 1
                                tamanho = (Mid(texto, posicao, 42 - temp2(numeroLinha).Length)).Length - 3
                                A02linha3 &= Mid(texto, posicao, 42 - temp2(numeroLinha).Length)
                            Else
                                tamanho = 42
                                A02linha3 &= Mid(texto, posicao, tamanho)
                            End If
                        Else
                            Dim pos As Integer = (texto.Length - posicao) + 1
                            A02linha3 &= Mid(texto, posicao, pos)
                            tamanho = pos
                        End If
                    End If

                    posicao += tamanho 'Somando o tamanho da ultima busca

                    linhas(2) = RemoveUnicode(RemoveAcentos(A02linha3)).ToUpper

                    Application.DoEvents()
                End If
            Else
                If temp2(0) <> "" Then
                    posicao += temp2(0).Length
                    linhas(2) = (identific & "03" & RemoveUnicode(RemoveAcentos(temp2(0)))).ToUpper()
                End If
            End If

            ' The fourth window starts three characters past posicao. posicao is not advanced
            ' after it because no line follows.
            temp2 = Mid(texto, posicao + 3, 42).Split(" ")
            If temp2.Length > 1 Then 'verificando se ainda possui conteudo na linha
                Application.DoEvents()
                If temp2(0) <> "" Or temp2(1) <> "" Then
                    A02linha4 &= identific & "04"
                    If InStr(Mid(texto, posicao, 42), vbNewLine) > 0 Then
                        temp2 = Split(Mid(texto, posicao + 3), vbNewLine)
                        numeroLinha = temp2.Length - 1
                        If temp2(0) = "" Or temp2(0) = " " Then
                            A02linha4 &= Mid(texto, posicao + 4, 42)
                        Else
                            A02linha4 &= temp2(0)
                        End If
                    Else
                        If posicao + 43 < texto.Length Then
                            Dim car As String = texto.Substring(posicao + 43, 1)
                            If car <> " " Then
                                numeroLinha = temp2.Length - 1
                                A02linha4 &= Mid(texto, posicao + 3, 42 - temp2(numeroLinha).Length)
                            Else
                                A02linha4 &= Mid(texto, posicao + 3, 42)
                            End If
                        Else
                            Dim pos As Integer = (texto.Length - posicao) + 1
                            A02linha4 &= Mid(texto, posicao + 3, pos)
                        End If
                    End If

                    linhas(3) = RemoveUnicode(RemoveAcentos(A02linha4)).ToUpper()

                    Application.DoEvents()
                End If
            Else
                If temp2(0) <> "" Then
                    linhas(3) = (identific & "04" & RemoveUnicode(RemoveAcentos(temp2(0)))).ToUpper()
                End If
            End If
        Catch ex As Exception
            ' Unlike A01 and A03, the error is shown for about two seconds and then rethrown to
            ' the caller.
            Application.DoEvents()

            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A02. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(1000)
            Throw
        End Try

        Return linhas
    End Function
    ''' <summary>
    ''' Produces one A03 record per category that BuscarParametrosCategoriaInovacao returns for
    ''' tipoCalculo, as an ArrayList of strings. The list is empty when the query returns no rows.
    ''' </summary>
    Protected Function GerarStringA03(ByVal tipoCalculo As String)
        Application.DoEvents()

        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A03")

        Dim A03 As ArrayList = New ArrayList

        Try
            Application.DoEvents()

            Dim dt As DataTable = objArquivoTexto.BuscarParametrosCategoriaInovacao(tipoCalculo)

            If dt.Rows.Count > 0 Then
                For Each item As DataRow In dt.Rows
                    Dim strDescricao As String
                    If tipoCalculo <> "Tabela Cobrança" Then

                        ' For other types, the record is the category code padded to two digits
                        ' plus fixed zero fields. For example, categoria 3 gives
                        ' "A0303000000000.00000000000.00000". PadLeft never truncates, so a
                        ' three-digit category makes the record one character longer.
                        strDescricao = ""
                        strDescricao &= "A03"
                        strDescricao &= item("categoria").ToString.PadLeft(2, "0")
                        strDescricao &= "000"
                        strDescricao &= "000000.00000"
                        strDescricao &= "000000.00000"
                    Else
                        ' "Tabela Cobrança" maps the description text to a two-digit code, and any
                        ' description not listed falls to "05".
                        Dim categoriaOmega As String = "05"
                        Select Case item("descricao")
                            Case "RESIDENCIAL"
                                categoriaOmega = "01"
                            Case "COMERCIAL"
                                categoriaOmega = "02"
                            Case "OUTROS"
                                categoriaOmega = "05"
                            Case "OUTRAS"
                                categoriaOmega = "05"
                            Case "P?blica"
                                categoriaOmega = "04"
                            Case "PÚBLICA"
                                categoriaOmega = "04"
                            Case "INDUSTRIAL"
                                categoriaOmega = "03"
                            Case Else
                                categoriaOmega = "05"
                        End Select

                        strDescricao = ""
                        strDescricao &= "A03"
                        strDescricao &= categoriaOmega
                        ' Company code 145 gets a zero category field and two value fields of
                        ' different widths, 15 and 9 characters against 12 and 12. Both layouts
                        ' add 27 characters after the code. For example, "COMERCIAL" with
                        ' categoria 2 under another company gives
                        ' "A0302002000000.00000000000.00000".
                        If CadSis.WkCodFirma = 145 Then
                            strDescricao &= "000"
                            strDescricao &= "000000000.00000"
                            strDescricao &= "000000.00"
                        Else
                            strDescricao &= item("categoria").ToString.PadLeft(3, "0")
                            strDescricao &= "000000.00000"
                            strDescricao &= "000000.00000"
                        End If
                    End If

                    A03.Add(strDescricao)
                    Application.DoEvents()

                Next
            End If

        Catch ex As Exception
            ' Errors are swallowed after about 11 seconds on the wait form, and the records added
            ' before the failure are returned.
            Application.DoEvents()

            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A03. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
        End Try

        Return A03
    End Function
#End Region

End Class
