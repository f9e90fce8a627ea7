' Builds fixed-width "F" and "G" lines for a remittance text file and handles the form controls
' that choose which routes are selected. GerarStringF and GerarStringG each walk a DataTable with
' a "cadastro" column and fetch related rows per cadastro through objArquivoTexto. They read the
' period from txtMes and txtExercicio, pad every field to a fixed width and return an ArrayList of
' lines. If either one fails, it shows the exception on the DevExpress wait form for about ten
' seconds and returns an empty list. The event handlers switch between three selection groups
' (razão/rota, sequência de entrega, rota de leitura), clearing the inputs of the groups being
' left. Once exercise, month and leiturista are all filled, they reload GridRotaLeitura through
' CarregarRotasLeitura.
Imports DevExpress.XtraSplashScreen
Imports System.Text
Imports System.Threading

Partial Public Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

#Region "Gerar Arquivo de Remessa"

    ''' <summary>
    ''' Emits one F line per OS row from BuscarParametrosOS, followed by one line per debit row with
    ''' a value from BuscarParametrosDebitos, for each cadastro in order. With no As clause the
    ''' ArrayList is returned as Object.
    ''' </summary>
    Function GerarStringF(ByVal dt As DataTable)

        ' DoEvents lets the wait form repaint its new caption, and the short sleep keeps it
        ' visible before the loop starts.
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha F")
        Thread.Sleep(100)

        Dim observacao As String = ""
        Dim linha As String
        Dim descricao As String
        Dim listaLinhasF As New ArrayList

        Try
            For Each row As Object In dt.Rows

                Application.DoEvents()
                ' dt_os is Object, so the Rows access below is late-bound, as is row.item on the
                ' untyped row.
                Dim dt_os As Object = objArquivoTexto.BuscarParametrosOS(row.item("cadastro"), txtExercicio.Text, txtMes.Text)

                For Each rowOs As DataRow In dt_os.rows

                    If (Not IsDBNull(rowOs("observacoes").ToString)) Then
                        observacao = rowOs("observacoes").ToString
                    Else
                        observacao = ""
                    End If

                    linha = "F"
                    ' Cadastro is zero-filled to 9 digits, then space-filled to 25, e.g. "1234"
                    ' becomes "000001234" plus 16 spaces. PadLeft and PadRight never truncate, so
                    ' a value longer than its width makes the line longer than the intended 122
                    ' characters (1+25+2+5+70+12+7).
                    linha &= row.Item("cadastro").ToString.PadLeft(9, "0").PadRight(25, " "c)
                    linha &= "".PadLeft(2, "0"c)
                    linha &= rowOs("id_os").ToString.PadLeft(5, "0"c)

                    Dim nova_descricao As String
                    Dim descricao_correta As String
                    ' The observation is cut to 70 characters and uppercased before CRLF pairs are
                    ' removed, so the result can be shorter than 70. A lone CR or LF is kept.
                    nova_descricao = Mid(observacao, 1, 70).ToUpper
                    descricao_correta = Replace(nova_descricao, vbCrLf, "")
                    ' Strings.Replace returns Nothing for a zero-length input, so an empty
                    ' observation arrives here as Nothing and is normalised to "".
                    If (descricao_correta = Nothing) Then
                        descricao_correta = ""
                    End If

                    ' With no observation, the OS description is used instead. It is not
                    ' truncated, so a description over 70 characters widens the line.
                    If (descricao_correta = "") Then
                        descricao_correta = rowOs("descricao").ToString
                    End If

                    linha &= descricao_correta.PadRight(70, " "c)
                    ' The decimal comma becomes a dot and the value is zero-filled to 12, e.g.
                    ' "45,50" becomes "000000045.50".
                    linha &= rowOs("valor").ToString.Replace(",", ".").PadLeft(12, "0"c)
                    ' Month is zero-filled to two digits and joined to the exercise with "/", e.g.
                    ' month "3" gives "03/" followed by the exercise text, space-filled to 7.
                    linha &= (txtMes.Text.PadLeft(2, "0"c) & "/" & txtExercicio.Text).PadRight(7, " "c)

                    ' Accents are mapped to plain letters first. RemoveUnicode then turns anything
                    ' still outside ASCII into the ASCII encoder's replacement character.
                    linha = RemoveAcentos(linha)
                    linha = RemoveUnicode(linha)
                    listaLinhasF.Add(linha)

                Next

                ' The debit lines come after all OS lines of the same cadastro.
                Dim dt_debitos As Object = objArquivoTexto.BuscarParametrosDebitos(row.item("cadastro"), txtExercicio.Text, txtMes.Text)

                For Each rowDebito As DataRow In dt_debitos.rows

                    ' A debit row with a null value yields no line and records no entry.
                    If IsDBNull(rowDebito("valor")) = False Then
                        linha = "F"
                        linha &= row.Item("cadastro").ToString.PadLeft(9, "0").PadRight(25, " "c)
                        linha &= "".PadLeft(2, "0"c)
                        ' The fixed code 00999 and the fixed description set these debit lines
                        ' apart from the OS lines.
                        linha &= "00999"
                        descricao = "CORR\MULTA\JUROS - DIFERENCA PAGTO CONTA(S) ANTERIOR(ES)"
                        linha &= descricao.PadRight(70, " "c)
                        linha &= rowDebito("valor").ToString.Replace(",", ".").PadLeft(12, "0"c)
                        linha &= (txtMes.Text.PadLeft(2, "0"c) & "/" & txtExercicio.Text).PadRight(7, " "c)

                        linha = RemoveAcentos(linha)
                        linha = RemoveUnicode(linha)
                        ' Each qualifying debit row also records an entry through
                        ' GravarLancamentoDebitoCreditoDebitos, with the same cadastro and period
                        ' arguments every time. Entries recorded before an exception stay in place
                        ' even though the returned list is cleared.
                        listaLinhasF.Add(linha)
                        'GRAVAR LANÇAMENTO
                        objArquivoTexto.GravarLancamentoDebitoCreditoDebitos(row.item("cadastro"), txtExercicio.Text, txtMes.Text, txtVencimento.Value)
                    End If

                Next

            Next
        Catch ex As Exception

            ' This runs on the UI thread, so the ten-second sleep blocks the form while the
            ' message is shown.
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha F")
            Thread.Sleep(100)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Thread.Sleep(10000)
            ' Clearing the list means the caller gets no lines at all rather than a partial set.
            listaLinhasF.Clear()
        End Try

        Return listaLinhasF

    End Function

    ''' <summary>
    ''' For each cadastro, reads the readings of the given exercise and emits at most six G lines,
    ''' numbered 1 to 6. The sort at the end orders all lines by their leading text.
    ''' </summary>
    Function GerarStringG(ByVal dt As DataTable, ByVal exercicio As Integer)

        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha G")

        Dim conta_linha As Integer = 1
        Dim linha As String
        Dim listaLinhasG As New ArrayList

        Try

            For Each row As DataRow In dt.Rows

                Application.DoEvents()
                Dim dt_parametros As DataTable = objArquivoTexto.BuscarParametrosLeiturasAnterioresAno(row.Item("cadastro"), exercicio)
                ' The sequence counter restarts at 1 for each cadastro and also controls how many
                ' rows feed the average.
                conta_linha = 1

                For Each rowCadastro As DataRow In dt_parametros.Rows

                    Dim consumoSoma As Integer
                    Dim i As Integer
                    Dim mediaConsumo As Integer
                    Dim novo_exercicio As String
                    Dim valorMedia As String
                    Dim consumoAtual_correto As Integer

                    linha = ""
                    consumoSoma = 0
                    mediaConsumo = 0
                    valorMedia = "0.00"
                    i = dt_parametros.Rows.Count
                    novo_exercicio = "0000"
                    consumoAtual_correto = rowCadastro("consumo")
                    ' Negative consumption is counted as zero, both here and in the sum.
                    If consumoAtual_correto < 0 Then
                        consumoAtual_correto = 0
                    End If

                    ' Row number conta_linha sums rows 0 to count minus conta_linha and always
                    ' divides by the full count. For example, consumptions 10, 20 and 30 give
                    ' averages 60/3=20, 30/3=10 and 10/3, which CInt rounds to 3.
                    For le As Integer = 0 To i - conta_linha

                        Dim consumoCalculo As Integer
                        consumoCalculo = dt_parametros.Rows(le).Item("consumo")
                        If consumoCalculo < 0 Then
                            consumoCalculo = 0
                        End If
                        consumoSoma = consumoSoma + consumoCalculo

                    Next
                    Try
                        ' i is at least 1 inside this loop, and CInt rounds half to even.
                        mediaConsumo = CInt(consumoSoma / i)
                    Catch ex As Exception
                    End Try

                    If (Not IsDBNull(rowCadastro("total_dias"))) Then

                        ' The day count is zero-filled to four, e.g. 30 becomes "0030"; it stays
                        ' "0000" when the column is null.
                        novo_exercicio = rowCadastro("total_dias").ToString.PadLeft(4, "0")

                        If (rowCadastro("total_dias") > 0) Then
                            ' Daily consumption is formatted with N2, thousands dots are dropped
                            ' and the decimal comma becomes a dot. This assumes a culture with "."
                            ' for thousands and "," for decimals, e.g. 45/30 gives "1,50" and then
                            ' "1.50".
                            valorMedia = String.Format("{0:N2}", consumoAtual_correto / rowCadastro("total_dias")).Replace(".", "").PadLeft(2, "0"c).Replace(",", ".")
                        Else
                            ' With zero or negative days, the consumption itself is used in place
                            ' of a daily figure.
                            valorMedia = String.Format("{0:N2}", consumoAtual_correto).Replace(".", "").PadLeft(2, "0"c).Replace(",", ".")
                        End If
                    End If

                    ' Rows past the sixth still run the calculations above but add no line.
                    If (conta_linha <= 6) Then

                        linha = "G"
                        linha &= row.Item("cadastro").ToString.PadLeft(9, "0").PadRight(25, " "c)
                        linha &= "".PadLeft(2, "0"c)
                        linha &= conta_linha.ToString.PadLeft(3, "0"c)
                        linha &= (rowCadastro("mes").ToString.PadLeft(2, "0"c) & "/" & rowCadastro("exercicio")).ToString.PadRight(20, " "c)
                        ' "#0000" gives at least four digits, and PadLeft then makes five, e.g. 87
                        ' becomes "0087" and then "00087".
                        linha &= Convert.ToInt32((consumoAtual_correto)).ToString("#0000").PadLeft(5, "0"c)
                        linha &= novo_exercicio
                        ' Starting at length minus 3 and taking 4 characters keeps the last four
                        ' characters of the formatted average, e.g. 3 gives "3.00" and 20 gives
                        ' "0.00".
                        linha &= Mid(String.Format("{0:N2}", mediaConsumo).Replace(".", "").PadLeft(4, "0"c).Replace(",", "."), CStr(String.Format("{0:N2}", mediaConsumo).Replace(".", "").Length - 3), 4)
                        ' The last four characters of the daily value are kept the same way, e.g.
                        ' "12.34" becomes "2.34".
                        linha &= Mid(valorMedia, valorMedia.Length - 3, 4)
                        If (Not IsDBNull(rowCadastro("codigo_anormalidade"))) Then
                            linha &= rowCadastro("codigo_anormalidade").ToString.PadLeft(4, "0"c)
                        Else
                            linha &= "".PadLeft(4, "0"c)
                        End If

                        listaLinhasG.Add(linha)

                    End If

                    conta_linha = conta_linha + 1

                Next

            Next

            ' ArrayList.Sort uses the default culture-aware string comparer. Because each line
            ' starts with "G", the cadastro and the sequence number, lines are grouped by cadastro
            ' in sequence order.
            listaLinhasG.Sort()

        Catch ex As Exception

            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha E")
            Thread.Sleep(100)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Thread.Sleep(10000)
            listaLinhasG.Clear()

        End Try

        Return listaLinhasG

    End Function

    ''' <summary>
    ''' Converts the UTF-16 text to ASCII bytes and back. Characters with no ASCII form become the
    ''' encoder's replacement character, and the char array is sized from GetCharCount so the string
    ''' is exactly as long as the decoded text.
    ''' </summary>
    Protected Function RemoveUnicode(ByVal texto As String) As String

        Dim coding_ASCII As Encoding = Encoding.ASCII
        Dim coding_unicode As Encoding = Encoding.Unicode
        Dim unicodeBytes As Byte() = coding_unicode.GetBytes(texto)
        Dim asciiBytes As Byte() = Encoding.Convert(coding_unicode, coding_ASCII, unicodeBytes)
        Dim asciiChars(coding_ASCII.GetCharCount(asciiBytes, 0, asciiBytes.Length) - 1) As Char
        coding_ASCII.GetChars(asciiBytes, 0, asciiBytes.Length, asciiChars, 0)
        Return New String(asciiChars)

    End Function

    ''' <summary>
    ''' Replaces each character of the first string with the character at the same index in the
    ''' second, one pass per pair. Both strings must keep the same length and order, and "º" maps to
    ''' a space.
    ''' </summary>
    Function RemoveAcentos(ByVal texto As String) As String

        Dim comAcentos As String = "ŠŒŽšœžŸ¥µÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖØÙÚÛÜÝßàáâãäåæçèéêëìíîïðñòóôõöøùúûüýÿº"
        Dim semAcentos As String = "SOZsozYYuAAAAAAACEEEEIIIIDNOOOOOOUUUUYsaaaaaaaceeeeiiiionoooooouuuuyy "

        For i As Integer = 0 To comAcentos.Length - 1
            texto = Replace(texto, comAcentos.Chars(i), semAcentos.Chars(i))
        Next

        Return texto

    End Function

#End Region

#Region "Radio Button"

    ''' <summary>
    ''' Razão/rota mode clears the route combo, the sequence range and the route grid, but keeps
    ''' GridRazaoRota.
    ''' </summary>
    Private Sub chkRazaoRota_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRazaoRota.CheckedChanged
        If (chkRazaoRota.Checked) Then

            gpbSequenciaEntrega.Enabled = False
            gpbRotaLeitura.Enabled = False
            gpbRazaoRota.Enabled = True

            cmbRotaLeitura.SelectedValue = -1

            txtSequenciaIni.Clear()
            txtSequenciaFin.Clear()

            GridRotaLeitura.Rows.Clear()

        End If
    End Sub

    ''' <summary>
    ''' Sequence mode clears both route grids and keeps the sequence range.
    ''' </summary>
    Private Sub chkSequenciaEntrega_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSequenciaEntrega.CheckedChanged
        If (chkSequenciaEntrega.Checked) Then

            gpbRazaoRota.Enabled = False
            gpbRotaLeitura.Enabled = False
            gpbSequenciaEntrega.Enabled = True

            cmbRotaLeitura.SelectedValue = -1

            GridRazaoRota.Rows.Clear()
            GridRotaLeitura.Rows.Clear()

        End If
    End Sub

    ''' <summary>
    ''' Route-reading mode needs exercise, month and a non-zero leiturista. If any is missing,
    ''' checking chkRazaoRota raises its own handler, which switches the groups back.
    ''' </summary>
    Private Sub chkRotaLeitura_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRotaLeitura.CheckedChanged
        If (chkRotaLeitura.Checked) Then
            If (txtExercicio.Text = "") Then
                MsgBox("Selecione o exercício, por favor.", MsgBoxStyle.Information)
                chkRazaoRota.Checked = True
                txtExercicio.Select()
            ElseIf (txtMes.Text = "") Then
                MsgBox("Selecione o mês, por favor.", MsgBoxStyle.Information)
                chkRazaoRota.Checked = True
                txtMes.Select()
            ElseIf (CmbLeiturista.SelectedValue = Nothing) Or (CmbLeiturista.SelectedValue = 0) Then
                If (gpbRazaoRota.Enabled) Then
                    chkRazaoRota.Checked = True
                ElseIf (gpbSequenciaEntrega.Enabled) Then
                    chkSequenciaEntrega.Checked = True
                End If
                MsgBox("Selecione um leiturista, por favor.", MsgBoxStyle.Information)
                chkRazaoRota.Checked = True
            Else
                txtSequenciaIni.Clear()
                txtSequenciaFin.Clear()
                gpbRazaoRota.Enabled = False
                gpbSequenciaEntrega.Enabled = False
                gpbRotaLeitura.Enabled = True
                ' The currently selected reading route is passed along as the filter for the grid
                ' load.
                CarregarRotasLeitura(txtMes.Text, txtExercicio.Text, CmbLeiturista.SelectedValue, GridRotaLeitura, cmbRotaLeitura.SelectedValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A razão/rota pair is added only when both boxes are filled; the boxes are then emptied and
    ''' focus returns for the next entry.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If (TxtRazao.Text <> "" And TxtRota.Text <> "") Then
            objArquivoTexto.AdicionaItem(TxtRazao.Text, TxtRota.Text)
            TxtRazao.Text = ""
            TxtRota.Text = ""
            TxtRazao.Focus()
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' The count check avoids calling Remove on an empty grid; the row removed is the current
        ' one.
        If (GridRazaoRota.Rows.Count > 0) Then
            GridRazaoRota.Rows.Remove(GridRazaoRota.CurrentRow)
        End If

    End Sub

#End Region

    Private Sub cmbTipo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTipo.SelectedIndexChanged
        ' "Inovação" uses a fixed folder, and any other type reads the saved path through
        ' GetSetting, which gives "" when nothing is saved.
        If cmbTipo.Text = "Inovação" Then
            txtCaminho.Text = "c:\Inova\ReaderManager\Interface\"
            Exit Sub
        End If
        txtCaminho.Text = GetSetting("BeldaTia", "Padrao", "caminho_remessa_agua_termica")
    End Sub

    Private Sub CmbLeiturista_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The routes are reloaded only in route-reading mode with a positive leiturista; otherwise
        ' the route grid is emptied.
        If (chkRotaLeitura.Checked) Then

            If Not (IsNothing(CmbLeiturista.SelectedValue)) And CmbLeiturista.SelectedValue > 0 Then

                objArquivoTexto.AlimentaRotaLeitura(CmbLeiturista.SelectedValue)
                CarregarRotasLeitura(txtMes.Text, txtExercicio.Text, CmbLeiturista.SelectedValue, GridRotaLeitura, cmbRotaLeitura.SelectedValue)

            Else

                GridRotaLeitura.Rows.Clear()

            End If

        End If

    End Sub

    Private Sub cmbRotaLeitura_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbRotaLeitura.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete in the route combo moves the leiturista combo to value -1, which raises its
            ' change handlers.
            CmbLeiturista.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbLeiturista_SelectedValueChanged_1(sender As Object, e As EventArgs) Handles CmbLeiturista.SelectedValueChanged
        VerificarRotaLeitura()
    End Sub

    ''' <summary>
    ''' Needs a column named "check"; every row is marked, visible or not.
    ''' </summary>
    Sub marcar_todos(ByVal gridItens As DataGridView)

        For Each row As DataGridViewRow In gridItens.Rows
            row.Cells("check").Value = True
        Next

    End Sub

    Sub desmarcar_todos(ByVal gridItens As DataGridView)

        For Each row As DataGridViewRow In gridItens.Rows
            row.Cells("check").Value = False
        Next

    End Sub

    ''' <summary>
    ''' This runs on Click, so Checked already holds the new state.
    ''' </summary>
    Private Sub chkMarcarTodos_Click(sender As System.Object, e As System.EventArgs) Handles chkMarcarTodos.Click

        If chkMarcarTodos.Checked Then
            marcar_todos(GridRotaLeitura)
        Else
            desmarcar_todos(GridRotaLeitura)
        End If

    End Sub

    ''' <summary>
    ''' Same checks as the route-reading handler, except that only a Nothing leiturista is rejected.
    ''' It refreshes AlimentaRotaLeitura before reloading the grid.
    ''' </summary>
    Private Sub VerificarRotaLeitura()
        If (chkRotaLeitura.Checked) Then
            If (txtExercicio.Text = "") Then
                MsgBox("Selecione o exercício, por favor.", MsgBoxStyle.Information)
                txtExercicio.Select()
            ElseIf (txtMes.Text = "") Then
                MsgBox("Selecione o mês, por favor.", MsgBoxStyle.Information)
                txtMes.Select()
            ElseIf (CmbLeiturista.SelectedValue = Nothing) Then
                MsgBox("Selecione um leiturista, por favor")
                GridRotaLeitura.Rows.Clear()
                chkRazaoRota.Checked = True
                CmbLeiturista.Select()
            Else
                objArquivoTexto.AlimentaRotaLeitura(CmbLeiturista.SelectedValue)
                CarregarRotasLeitura(txtMes.Text, txtExercicio.Text, CmbLeiturista.SelectedValue, GridRotaLeitura, cmbRotaLeitura.SelectedValue)
            End If
        End If
    End Sub

    Private Sub txtExercicio_Leave(sender As Object, e As EventArgs) Handles txtExercicio.Leave
        VerificarRotaLeitura()
    End Sub

    Private Sub txtMes_Leave(sender As Object, e As EventArgs) Handles txtMes.Leave
        VerificarRotaLeitura()
    End Sub

    Private Sub GridRotaLeitura_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridRotaLeitura.CellContentClick
        ' Acts on the first selected row, not on e.RowIndex, so a selected row must exist. The
        ' check toggles only where "checkRota" is True.
        If GridRotaLeitura.SelectedRows(0).Cells("checkRota").Value = True Then
            If GridRotaLeitura.SelectedRows(0).Cells("check").Value = False Then
                GridRotaLeitura.SelectedRows(0).Cells("check").Value = True
            Else
                GridRotaLeitura.SelectedRows(0).Cells("check").Value = False
            End If
        End If
    End Sub

    Private Sub CmbLeiturista_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLeiturista.SelectedIndexChanged
        Try
            ' Any error here is swallowed, and the route combo is reset on every change of
            ' leiturista.
            If CmbLeiturista.Text <> "" Then objArquivoTexto.AlimentaRotaLeitura(CmbLeiturista.SelectedValue)
            cmbRotaLeitura.SelectedValue = -1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same checks as chkRotaLeitura_CheckedChanged, with load errors reported in a message box.
    ''' </summary>
    Private Sub cmbRotaLeitura_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRotaLeitura.SelectedIndexChanged
        Try
            If (chkRotaLeitura.Checked) Then
                If (txtExercicio.Text = "") Then
                    MsgBox("Selecione o exercício, por favor.", MsgBoxStyle.Information)
                    chkRazaoRota.Checked = True
                    txtExercicio.Select()
                ElseIf (txtMes.Text = "") Then
                    MsgBox("Selecione o mês, por favor.", MsgBoxStyle.Information)
                    chkRazaoRota.Checked = True
                    txtMes.Select()
                ElseIf (CmbLeiturista.SelectedValue = Nothing) Or (CmbLeiturista.SelectedValue = 0) Then
                    If (gpbRazaoRota.Enabled) Then
                        chkRazaoRota.Checked = True
                    ElseIf (gpbSequenciaEntrega.Enabled) Then
                        chkSequenciaEntrega.Checked = True
                    End If
                    MsgBox("Selecione um leiturista, por favor.", MsgBoxStyle.Information)
                    chkRazaoRota.Checked = True
                Else
                    txtSequenciaIni.Clear()
                    txtSequenciaFin.Clear()
                    gpbRazaoRota.Enabled = False
                    gpbSequenciaEntrega.Enabled = False
                    gpbRotaLeitura.Enabled = True

                    CarregarRotasLeitura(txtMes.Text, txtExercicio.Text, CmbLeiturista.SelectedValue, GridRotaLeitura, cmbRotaLeitura.SelectedValue)
                End If
            End If

        Catch ex As Exception
            MsgBox("Erro ao carregar as rotas de leitura: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub ChLogradouro_CheckedChanged(sender As Object, e As EventArgs) Handles ChLogradouro.CheckedChanged
        ' Runs on both check and uncheck, switching to the sequence group and clearing both route
        ' grids.
        gpbRazaoRota.Enabled = False
        gpbRotaLeitura.Enabled = False
        gpbSequenciaEntrega.Enabled = True

        cmbRotaLeitura.SelectedValue = -1

        GridRazaoRota.Rows.Clear()
        GridRotaLeitura.Rows.Clear()
    End Sub

End Class
