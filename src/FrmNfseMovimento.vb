Imports System.Net.NetworkInformation
Imports DevExpress.XtraGrid.Views.Grid


''' <summary>
''' Lists the service invoices issued in a period, either in the grid or as a printed report,
''' optionally filtered by provider CPF/CNPJ and by Simples Nacional status. The search button
''' passes the dates, the ID and a Simples choice to the shared dbNFSeMovimento object, which fills
''' the grid and both total labels. The print button does not use that object: it builds its own SQL
''' from the same controls and runs it through a Stimulsoft template. The ID box and the
''' company-name box are kept in step by a lookup dialog, by a register check on leaving the box,
''' and by clearing the name whenever the ID is emptied. Dates come from typing, with slashes
''' inserted automatically, or from the small pickers, which overwrite the text boxes.
''' </summary>
Public Class FrmNfseMovimento
    ''' <summary>
    ''' Data-access object shared by the grid search and the CPF/CNPJ register check.
    ''' </summary>
    Dim obj As New dbNFSeMovimento()

    ''' <summary>
    ''' Converts a Portuguese month name, in any letter case, to 1–12. A name not in the list leaves
    ''' mes at its Integer default, so the function returns 0.
    ''' </summary>
    Public Function MonthName(ByVal name As String) As Integer

        Dim mes As Integer

        Select Case name.ToLower
            Case "janeiro"
                mes = 1
            Case "fevereiro"
                mes = 2
            Case "março"
                mes = 3
            Case "abril"
                mes = 4
            Case "maio"
                mes = 5
            Case "junho"
                mes = 6
            Case "julho"
                mes = 7
            Case "agosto"
                mes = 8
            Case "setembro"
                mes = 9
            Case "outubro"
                mes = 10
            Case "novembro"
                mes = 11
            Case "dezembro"
                mes = 12
        End Select
        Return mes
    End Function

    Private Sub notasGridView_CellValueChanging(ByVal sender As System.Object, _
                                                ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) _
Handles notasGridView.CellValueChanging

        ' While a cell in the first visible column is being edited, the focus is moved off the row
        ' and back again. Row 0 has no row above it, so it goes down then up. Every other row goes
        ' up then down, which also works on the last row.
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
    ''' Digit filter plus date formatting, delegated to ValidaTextBox. It is used by any text box
    ''' whose KeyPress is wired to it.
    ''' </summary>
    Private Sub dataTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ascii As Short

        'Chama a função para aceitar apenas números no textBox 
        ascii = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)

        'Aceita apenas números mais o Backspace
        If ascii = 0 Then e.Handled = True

        'Chama a função para formatar data nos textBoxes
        ValidaTextBox.ToDate(CType(sender, TextBox), ascii)

    End Sub
    Private Sub buscarButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buscarButton.Click

        Dim rstSimples As String = ""
        ' Only emptiness is checked here. The two CDate calls below then parse the text using the
        ' current culture.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            TxtDataIni.Focus()
            Return
        End If
        ' These spellings are what ALIMENTA_GRID receives. The print handler builds its own
        ' uppercase labels for display.
        If RaSimplesAmbos.Checked = True Then rstSimples = "Ambos"
        If RaSimplesSim.Checked = True Then rstSimples = "Sim"
        If RaSimplesNao.Checked = True Then rstSimples = "Nao"
        Me.Cursor = Cursors.WaitCursor
        obj.ALIMENTA_GRID(notasGridControl, notasGridView, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), totalEmitidasLabel, totalRecolherLabel, TxtCpfCnpjPrestador.Text, rstSimples)
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim ascii As Short


        'Chama a função para aceitar apenas números no textBox 
        ascii = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)

        'Aceita apenas números mais o Backspace
        If ascii = 0 Then e.Handled = True

    End Sub
    Private Sub TxtCpfCnpjPrestador_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpjPrestador.TextChanged

        ' Blanking the ID also blanks the name, so a stale company name never sits beside an empty
        ' ID. Programmatic clears, as in the not-found branch of LostFocus, take this path too.
        If TxtCpfCnpjPrestador.Text = "" Then TxtRazaoSocial.Text = ""

    End Sub
    Private Sub TxtCpfCnpjPrestador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
      Handles TxtCpfCnpjPrestador.KeyPress

        Dim ascii As Short

        'Chama a função para aceitar apenas números no textBox 
        ascii = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)

        'Aceita apenas números mais o Backspace
        If ascii = 0 Then e.Handled = True

    End Sub
    Private Sub TxtCpfCnpjPrestador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles TxtCpfCnpjPrestador.KeyDown

        ' Enter opens the provider lookup only when the box is empty. Enter on a typed ID does
        ' nothing here, and that ID is checked on LostFocus instead.
        If e.KeyCode = Keys.Enter Then
            If TxtCpfCnpjPrestador.Text = "" Then
                Using frm As New FrmFiscalConsultaPrestador()
                Dim resultado As DialogResult = frm.ShowDialog()
                Dim wkCpfCnpj As String = frm.ret_cpfcnpj
                ' In VB, comparing a Nothing string with "" yields True, so a dialog closed
                ' without a choice lands in this branch.
                If wkCpfCnpj = vbNullString Or wkCpfCnpj = "" Then
                    TxtCpfCnpjPrestador.Focus()
                Else
                    TxtCpfCnpjPrestador.Text = wkCpfCnpj
                    TxtRazaoSocial.Text = frm.ret_razaosocial
                End If
                End Using
            End If
        End If

    End Sub
    Private Sub TxtCpfCnpjPrestador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TxtCpfCnpjPrestador.LostFocus

        ' An empty box skips the lookup, so leaving the field blank is allowed and means no
        ' provider filter.
        If TxtCpfCnpjPrestador.Text = "" Then Exit Sub
        Dim rstRazao_Social As String
        rstRazao_Social = obj.BuscaCadastroFiscal(TxtCpfCnpjPrestador.Text)
        ' BuscaCadastroFiscal signals "not found" with the string "0". Any other value is taken as
        ' the company name.
        If rstRazao_Social <> "0" Then
            TxtRazaoSocial.Text = rstRazao_Social
        Else
            MsgBox("CPF/CNPJ não encontrado!", MsgBoxStyle.OkOnly)
            ' Clearing the text raises TextChanged, which also empties TxtRazaoSocial.
            TxtCpfCnpjPrestador.Text = ""
            TxtCpfCnpjPrestador.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Opens the same provider lookup as Enter on an empty ID box, but without that condition, so a
    ''' chosen provider replaces any ID already typed.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnImprimir.Click

        Using frm As New FrmFiscalConsultaPrestador()
        Dim resultado As DialogResult = frm.ShowDialog()
        Dim wkCpfCnpj As String = frm.ret_cpfcnpj
        If wkCpfCnpj = vbNullString Or wkCpfCnpj = "" Then
            TxtCpfCnpjPrestador.Focus()
        Else
            TxtCpfCnpjPrestador.Text = wkCpfCnpj
            TxtRazaoSocial.Text = frm.ret_razaosocial
        End If
        End Using

    End Sub
    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress

        Dim ascii As Short

        'Chama a função para aceitar apenas números no textBox 
        ascii = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)

        'Aceita apenas números mais o Backspace
        If ascii = 0 Then e.Handled = True

        ' Builds dd/mm/yyyy as the user types. When the text already holds 2 or 5 characters, a
        ' slash is appended before the key lands. For example, "15" followed by "0" becomes
        ' "15/0". Backspace (8) is exempt so that deleting does not add slashes back. With
        ' MaxLength 10, entry stops at a full dd/mm/yyyy.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And ascii <> 8 And ascii <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' A SelectionStart past the end is clamped to the end, which keeps the caret after the
            ' new slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If

    End Sub
    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        Call CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub
    Private Sub dtDataInicial_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged

        ' The pickers are sized to show little more than their drop-down button. Choosing a date
        ' writes the picker's short-format text into the box that the search and the report both
        ' read.
        TxtDataIni.Text = dtDataInicial.Text

    End Sub
    Private Sub dtDataFinal_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDataFinal.ValueChanged

        TxtDataFin.Text = dtDataFinal.Text

    End Sub
    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress

        Dim ascii As Short

        'Chama a função para aceitar apenas números no textBox 
        ascii = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)

        'Aceita apenas números mais o Backspace
        If ascii = 0 Then e.Handled = True

        ' Same slash insertion as the start date, applied to the end date.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And ascii <> 8 And ascii <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If

    End Sub
    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        Call CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub
    Private Sub FrmNfseMovimento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Function EscapaSql(ByVal valor As String) As String
        ' Doubles single quotes so the value can sit inside a quoted SQL literal. For example, O'X
        ' becomes O''X.
        Return Replace(valor, "'", "''")
    End Function
    Private Sub btnAtualizarDadosFiscaisPnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtualizarDadosFiscaisPnl.Click

        Dim limite As Integer = 0
        Dim percentual As Integer = 0
        Dim rstsimples As String = ""
        ' These labels are only shown in the report through the "simples" variable. The actual
        ' filter is added to the SQL further down.
        If RaSimplesAmbos.Checked = True Then rstsimples = "AMBOS"
        If RaSimplesSim.Checked = True Then rstsimples = "SIM"
        If RaSimplesNao.Checked = True Then rstsimples = "NÃO"

        'inicio procedimento para gerar o relatório
        Dim report As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport()
        report.Load(wk_caminho_rel & "\rel_nfse_movimentacao.mrt")

        ' Removes the connections stored in the template and adds one named "fonte_dados" built
        ' from rel_caminho, so the report reads from the database configured at run time.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase _
                                        ("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = wkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("dataini").Value = TxtDataIni.Text
        report.Dictionary.Variables("datafin").Value = TxtDataFin.Text
        report.Dictionary.Variables("simples").Value = rstsimples

        ' The template must contain a data band named DataBand1 whose source is an SQL source, or
        ' these casts and the SqlCommand assignment fail.
        Dim bdBand As Stimulsoft.Report.Components.StiDataBand = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim bdSource As Stimulsoft.Report.Dictionary.StiSqlSource = CType(bdBand.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        Dim rstWhere As String = ""

        '-------- inicio definicao comando sql---------------------
        Dim rstSqlCmd As String = "SELECT dbo.nfs_nota.PrestadorCpfCnpj, dbo.nfs_nota.PrestadorRazaoSocial, dbo.nfs_nota.NumeroNfs, dbo.nfs_nota.CodigoVerificacao, " & _
                                  "dbo.nfs_nota.DataEmissaoNfs, dbo.nfs_nota.Competencia, dbo.nfs_nota.ValorServicos, dbo.nfs_nota.ValorDeducoes, dbo.nfs_nota.AliquotaServicos, " & _
                                  "dbo.nfs_nota.IssRetido, dbo.nfs_nota.ItemListaServico, dbo.nfs_nota.MunicipioIncidenciaCod, dbo.tb_cidades.CidNome, dbo.nfs_nota.OptanteSimplesNacional, " & _
                                  "dbo.nfs_nota.ValorRecolher, dbo.nfs_nota.TomadorCpfCnpj, dbo.nfs_nota.TomadorRazaoSocial, dbo.nfs_nota.TomadorEndereco, dbo.nfs_nota.TomadorEnderecoNumero, " & _
                                  "dbo.nfs_nota.TomadorEnderecoCidade, dbo.nfs_nota.TomadorTelefone, dbo.nfs_nota.Status " & _
                                  "FROM dbo.nfs_nota INNER JOIN dbo.tb_cidades ON dbo.nfs_nota.MunicipioIncidenciaCod = dbo.tb_cidades.CidadeID"
        ' Rearranges dd/mm/yyyy text by position into yyyy-mm-dd. CONVERT style 23 renders
        ' DataEmissaoNfs in that same form, so the string BETWEEN compares whole days and includes
        ' both ends. The text is assumed to follow the dd/mm/yyyy layout exactly.
        rstSqlCmd = rstSqlCmd & " where CONVERT(CHAR(10),nfs_nota.DataEmissaoNfs,23)  BETWEEN '" & EscapaSql(Mid(TxtDataIni.Text, 7, 4)) & "-" & EscapaSql(Mid(TxtDataIni.Text, 4, 2)) & "-" & EscapaSql(Mid(TxtDataIni.Text, 1, 2)) & "' and '" & EscapaSql(Mid(TxtDataFin.Text, 7, 4)) & "-" & EscapaSql(Mid(TxtDataFin.Text, 4, 2)) & "-" & EscapaSql(Mid(TxtDataFin.Text, 1, 2)) & "'"
        If TxtCpfCnpjPrestador.Text <> "" Then rstSqlCmd = rstSqlCmd & " And nfs_nota.PrestadorCpfCnpj = '" & EscapaSql(TxtCpfCnpjPrestador.Text) & "'"
        ' "Sim" filters on code 1 and "Não" on code 2. "Ambos" adds no condition.
        If RaSimplesSim.Checked = True Then rstSqlCmd = rstSqlCmd & " And nfs_nota.OptanteSimplesNacional = 1"
        If RaSimplesNao.Checked = True Then rstSqlCmd = rstSqlCmd & " And nfs_nota.OptanteSimplesNacional = 2"
        bdSource.SqlCommand = rstSqlCmd
        '-------- fim definicao comando sql------

        report.Compile()
        ' The SQL command is replaced before Compile, so the compiled report runs the filtered
        ' query and not the one saved in the template.
        report.Show()
        Return
    End Sub
End Class
