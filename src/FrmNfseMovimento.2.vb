' Lists and prints the records of nfs_nota for a typed date range, optionally filtered by provider
' CPF/CNPJ and by Simples Nacional option. The search button hands the dates, CPF/CNPJ and a
' Simples label to obj.ALIMENTA_GRID, which fills the grid and the two total labels. The
' print-panel button builds its own SQL for a Stimulsoft report instead. The date boxes accept
' only filtered keys, get slashes inserted as the user types, and are checked by ValidaData when
' they lose focus. The provider box either opens a lookup dialog or resolves the typed number
' through obj.BuscaCadastroFiscal.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class FrmNfseMovimento
    ''' <summary>
    ''' Shared by the grid load and the CPF/CNPJ lookup, so both go through the same instance.
    ''' </summary>
    Private obj As New dbNFSeMovimento()

    ''' <summary>
    ''' Lower-cases the name and matches it against Portuguese month names, so "Março" gives 3. Any
    ''' other text falls through the Select and returns 0, the Integer default.
    ''' </summary>
    Public Function MonthName(ByVal name As String) As Integer

        Dim month As Integer

        Select Case name.ToLower
            Case "janeiro"
                month = 1
            Case "fevereiro"
                month = 2
            Case "março"
                month = 3
            Case "abril"
                month = 4
            Case "maio"
                month = 5
            Case "junho"
                month = 6
            Case "julho"
                month = 7
            Case "agosto"
                month = 8
            Case "setembro"
                month = 9
            Case "outubro"
                month = 10
            Case "novembro"
                month = 11
            Case "dezembro"
                month = 12
        End Select

        Return month

    End Function

    ''' <summary>
    ''' Only edits in the first visible column react. The focused row is moved one step away and
    ''' back by simulated arrow keys. Row 0 has no row above it, so it goes down first; every other
    ''' row goes up first.
    ''' </summary>
    Private Sub notasGridView_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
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
    ''' SoNumeros returns 0 for keys it rejects, and setting Handled discards them. The filtered key
    ''' code is then passed with the sender to ToDate.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim nro As Short = Asc(e.KeyChar)

        nro = SoNumeros(nro)
        If nro = 0 Then e.Handled = True

        ToDate(sender, nro)

    End Sub

    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click

        ' Both dates are required because they are converted with CDate below, and an empty string
        ' cannot be converted.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            TxtDataIni.Focus()
            Exit Sub
        End If

        ' Stays empty if no option is checked. These labels ("Ambos", "Sim", "Nao") are what
        ' ALIMENTA_GRID receives and differ from the upper-case labels sent to the report.
        Dim SimplesNacional As String = ""
        If RaSimplesAmbos.Checked = True Then
            SimplesNacional = "Ambos"
        End If

        If RaSimplesSim.Checked = True Then
            SimplesNacional = "Sim"
        End If

        If RaSimplesNao.Checked = True Then
            SimplesNacional = "Nao"
        End If

        Cursor = Cursors.WaitCursor
        ' CDate parses the text using the current culture's date format. The total labels are
        ' passed in to be filled by the call.
        obj.ALIMENTA_GRID(notasGridControl, notasGridView, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), totalEmitidasLabel, totalRecolherLabel, TxtCpfCnpjPrestador.Text, SimplesNacional)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies the same SoNumeros key filter, with no date formatting.
    ''' </summary>
    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim nro As Short = Asc(e.KeyChar)

        nro = SoNumeros(nro)
        If nro = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCpfCnpjPrestador_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.TextChanged
        ' Keeps the name box from showing a provider that no longer matches the emptied number.
        If TxtCpfCnpjPrestador.Text = "" Then
            TxtRazaoSocial.Text = ""
        End If
    End Sub

    Private Sub TxtCpfCnpjPrestador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpjPrestador.KeyPress

        Dim nro As Short = Asc(e.KeyChar)

        nro = SoNumeros(nro)
        If nro = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCpfCnpjPrestador_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCpfCnpjPrestador.KeyDown

        ' Enter opens the lookup dialog only when the box is empty. A typed number is resolved in
        ' LostFocus instead.
        If e.KeyCode = Keys.Enter Then
            If TxtCpfCnpjPrestador.Text = "" Then

                Using frm_consulta As New FrmFiscalConsultaPrestador
                Dim ret As DialogResult = frm_consulta.ShowDialog
                Dim wld_cpfcnpj As String = frm_consulta.ret_cpfcnpj

                ' In VB, comparing a String with Nothing treats Nothing as "", so a cancelled or
                ' empty dialog result takes this branch.
                If (wld_cpfcnpj = Nothing) Or (wld_cpfcnpj = "") Then
                    TxtCpfCnpjPrestador.Focus()
                    Exit Sub
                Else
                    TxtCpfCnpjPrestador.Text = wld_cpfcnpj
                    TxtRazaoSocial.Text = frm_consulta.ret_razaosocial
                End If
                End Using

            End If
        End If

    End Sub

    Private Sub TxtCpfCnpjPrestador_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpjPrestador.LostFocus

        If TxtCpfCnpjPrestador.Text <> "" Then
            ' BuscaCadastroFiscal's result is turned into text, and "0" is treated as "not found".
            Dim NomeCadastro As String = CStr(obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text))
            If (NomeCadastro <> "0") Then
                TxtRazaoSocial.Text = NomeCadastro
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                ' Clearing the box also fires TextChanged, which empties the name box.
                TxtCpfCnpjPrestador.Text = ""
                TxtCpfCnpjPrestador.Focus()
            End If
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        ' Opens the same provider lookup as the Enter key, but without checking whether the box is
        ' empty.
        Using frm_consulta As New FrmFiscalConsultaPrestador
        Dim ret As DialogResult = frm_consulta.ShowDialog
        Dim wld_cpfcnpj As String = frm_consulta.ret_cpfcnpj

        If (wld_cpfcnpj = Nothing) Or (wld_cpfcnpj = "") Then
            TxtCpfCnpjPrestador.Focus()
            Exit Sub
        Else
            TxtCpfCnpjPrestador.Text = wld_cpfcnpj
            TxtRazaoSocial.Text = frm_consulta.ret_razaosocial
        End If
        End Using

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim nro As Short = Asc(e.KeyChar)
        nro = SoNumeros(nro)

        If nro = 0 Then e.Handled = True

        ' Before the third or sixth character is accepted, a slash is appended, so typing eight
        ' digits builds dd/mm/yyyy. Key code 8 (backspace) is excluded so deleting does not add
        ' slashes.
        If ((Len(TxtDataIni.Text) = 2) Or (Len(TxtDataIni.Text) = 5)) And (nro <> 8) Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' The position is past the end of the text, which places the caret after the new
            ' slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If

    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' Copies the picker's displayed text, so the box takes whatever format the picker is set
        ' to show.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress

        Dim nro As Short = Asc(e.KeyChar)
        nro = SoNumeros(nro)

        If nro = 0 Then e.Handled = True

        If ((Len(TxtDataFin.Text) = 2) Or (Len(TxtDataFin.Text) = 5)) And (nro <> 8) Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub FrmNfseMovimento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnAtualizarDadosFiscaisPnl_Click(sender As Object, e As EventArgs) Handles btnAtualizarDadosFiscaisPnl.Click
        ' These labels are only shown by the report through the "simples" variable. The filtering
        ' itself is added to the SQL further down.
        Dim SimplesNacional As String = ""

        If RaSimplesAmbos.Checked = True Then
            SimplesNacional = "AMBOS"
        End If

        If RaSimplesSim.Checked = True Then
            SimplesNacional = "SIM"
        End If

        If RaSimplesNao.Checked = True Then
            SimplesNacional = "NÃO"
        End If

        Dim rpt As New StiReport

        ' The template's stored connections are removed and replaced by one named "fonte_dados"
        ' built from rel_caminho, so the report queries the application's database.
        rpt.Load(wk_caminho_rel & "\rel_nfse_movimentacao.mrt")
        rpt.Dictionary.Databases.Clear()

        rpt.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        'Variaveis para o Relatorio
        rpt.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario
        rpt.Dictionary.Variables("dataini").Value = TxtDataIni.Text
        rpt.Dictionary.Variables("datafin").Value = TxtDataFin.Text
        rpt.Dictionary.Variables("simples").Value = SimplesNacional

        ' The data source of DataBand1 is used as an SQL source, and its command is replaced
        ' below.
        Dim band As Stimulsoft.Report.Components.StiDataBand = rpt.GetComponentByName("DataBand1")
        Dim sqlSource As StiSqlSource = band.DataSource

        ' Doubling single quotes keeps typed text from closing the SQL string literals.
        Dim dataIni As String = TxtDataIni.Text.Replace("'", "''")
        Dim dataFin As String = TxtDataFin.Text.Replace("'", "''")

        Dim txt_select As String = "SELECT dbo.nfs_nota.PrestadorCpfCnpj, dbo.nfs_nota.PrestadorRazaoSocial, dbo.nfs_nota.NumeroNfs, dbo.nfs_nota.CodigoVerificacao, dbo.nfs_nota.DataEmissaoNfs, dbo.nfs_nota.Competencia, dbo.nfs_nota.ValorServicos, dbo.nfs_nota.ValorDeducoes, dbo.nfs_nota.AliquotaServicos, dbo.nfs_nota.IssRetido, dbo.nfs_nota.ItemListaServico, dbo.nfs_nota.MunicipioIncidenciaCod, dbo.tb_cidades.CidNome, dbo.nfs_nota.OptanteSimplesNacional, dbo.nfs_nota.ValorRecolher, dbo.nfs_nota.TomadorCpfCnpj, dbo.nfs_nota.TomadorRazaoSocial, dbo.nfs_nota.TomadorEndereco, dbo.nfs_nota.TomadorEnderecoNumero, dbo.nfs_nota.TomadorEnderecoCidade, dbo.nfs_nota.TomadorTelefone, dbo.nfs_nota.Status FROM dbo.nfs_nota INNER JOIN dbo.tb_cidades ON dbo.nfs_nota.MunicipioIncidenciaCod = dbo.tb_cidades.CidadeID"
        ' Mid is 1-based, so dd/mm/yyyy becomes yyyy-mm-dd from characters 7-10, 4-5 and 1-2.
        ' CONVERT style 23 renders the emission date the same way, so the string comparison orders
        ' correctly. BETWEEN includes both ends of the range.
        txt_select = txt_select & " where CONVERT(CHAR(10),nfs_nota.DataEmissaoNfs,23) " & " " & " BETWEEN '" & Mid(dataIni, 7, 4) & "-" & Mid(dataIni, 4, 2) & "-" & Mid(dataIni, 1, 2) & "' and '" & Mid(dataFin, 7, 4) & "-" & Mid(dataFin, 4, 2) & "-" & Mid(dataFin, 1, 2) & "'"

        If TxtCpfCnpjPrestador.Text <> "" Then
            txt_select = txt_select & " And nfs_nota.PrestadorCpfCnpj = '" & TxtCpfCnpjPrestador.Text.Replace("'", "''") & "'"
        End If

        ' "Sim" filters on value 1 and "Não" on value 2. "Ambos" adds no condition.
        If RaSimplesSim.Checked = True Then
            txt_select = txt_select & " And nfs_nota.OptanteSimplesNacional = 1"
        End If

        If RaSimplesNao.Checked = True Then
            txt_select = txt_select & " And nfs_nota.OptanteSimplesNacional = 2"
        End If

        sqlSource.SqlCommand = txt_select

        ' Compiles the report with the new SQL and data source before showing it.
        rpt.Compile()
        rpt.Show()
    End Sub

End Class
