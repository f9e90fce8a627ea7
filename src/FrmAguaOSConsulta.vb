Imports DevExpress.XtraSplashScreen

''' <summary>
''' Checking chkOS clears the field sort boxes, and checking any field box clears chkOS, so ordering
''' is by OS number or by fields but never both, while chkStatus combines with either. Searching
''' fills the grid through objAguaOS; printing reruns that search and then builds its own SQL for
''' the report from the same inputs.
''' </summary>
Public Class FrmAguaOSConsulta

    ''' <summary>
    ''' One data-access instance kept for the form's lifetime; only the search handler uses it,
    ''' since the report builds its query itself.
    ''' </summary>
    Protected objAguaOS As New dbAguaOS
    Private Sub btnPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btnPesquisar.Click

        ' The loading splash stays up until one of the three CloseForm calls below, and every exit
        ' path of the Try closes it, so any new exit path must close it too.
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        ' Pumps pending messages so the splash can paint before the query blocks the UI thread.
        Application.DoEvents()

        Try
            ' The checkbox order here is the one this data method takes, and it differs from
            ' ImprimirRelatorio's parameter order, so each call must keep its own order.
            Dim TabelaOS As DataTable = objAguaOS.BuscaOSRelatorio(cmbStatus.SelectedItem, txtDataAbertura.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text, chkAbertura, chkConclusao, chkExclusao, chkContribuinte, chkLigacao, chkOcorrencia, chkServico, chkStatus, chkOS)
            ' An empty result unbinds the grid instead of leaving the previous search's rows on
            ' screen.
            If TabelaOS.Rows.Count > 0 Then
                GridConsulta.DataSource = TabelaOS
                ' DataTable.ToString gives the table's name, so the grid binds to this table as
                ' its member.
                GridConsulta.DataMember = TabelaOS.ToString
                ' Drops auto-filter row criteria left from an earlier search, which would
                ' otherwise hide rows of the new result.
                GridView1.ClearColumnsFilter()
                GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
                GridView1.OptionsFind.ClearFindOnClose = True
                ' With auto width off, the fixed widths below are kept and the grid scrolls
                ' sideways instead of squeezing columns to fit.
                GridView1.OptionsView.ColumnAutoWidth = False

                'Status
                GridView1.Columns(0).Caption = "Status"
                ' Columns are addressed by position, so the query must return at least fourteen
                ' columns in this order: status, OS number, opening date, occurrence, service,
                ' requester, connection, value, instalments, billing start, priority, expected
                ' conclusion, conclusion and exclusion dates; a shorter table throws and lands in
                ' the Catch.
                GridView1.Columns(0).Width = 60
                GridView1.Columns(0).Visible = True
                ' Editing is turned off on every column, so the grid only displays the results.
                GridView1.Columns(0).OptionsColumn.AllowEdit = False

                'Nº OS
                GridView1.Columns(1).Caption = "N.º OS"
                GridView1.Columns(1).Width = 50
                GridView1.Columns(1).Visible = True
                GridView1.Columns(1).OptionsColumn.AllowEdit = False

                'Data Abertura
                GridView1.Columns(2).Caption = "Data Abertura"
                GridView1.Columns(2).Width = 80
                GridView1.Columns(2).Visible = True
                GridView1.Columns(2).OptionsColumn.AllowEdit = False

                'Ocorrência
                GridView1.Columns(3).Caption = "Ocorrência"
                GridView1.Columns(3).Width = 170
                GridView1.Columns(3).Visible = True
                GridView1.Columns(3).OptionsColumn.AllowEdit = False

                'Serviço
                GridView1.Columns(4).Caption = "Serviço"
                GridView1.Columns(4).Width = 170
                GridView1.Columns(4).Visible = True
                GridView1.Columns(4).OptionsColumn.AllowEdit = False

                'contribuinte_requerente
                GridView1.Columns(5).Caption = "Contribuinte Requerente"
                GridView1.Columns(5).Width = 180
                GridView1.Columns(5).Visible = True
                GridView1.Columns(5).OptionsColumn.AllowEdit = False

                'cadastro_ligacao
                GridView1.Columns(6).Caption = "Cad. Ligação"
                GridView1.Columns(6).Width = 80
                GridView1.Columns(6).Visible = True
                GridView1.Columns(6).OptionsColumn.AllowEdit = False

                'valor_servico
                GridView1.Columns(7).Caption = "Valor"
                GridView1.Columns(7).Width = 50
                GridView1.Columns(7).Visible = True
                GridView1.Columns(7).OptionsColumn.AllowEdit = False

                'qtd_parcela
                GridView1.Columns(8).Caption = "Parcelas"
                GridView1.Columns(8).Width = 50
                GridView1.Columns(8).Visible = True
                GridView1.Columns(8).OptionsColumn.AllowEdit = False

                'inicioCobranca
                GridView1.Columns(9).Caption = "Inicio cobrança"
                GridView1.Columns(9).Width = 80
                GridView1.Columns(9).Visible = True
                GridView1.Columns(9).OptionsColumn.AllowEdit = False

                'prioridade
                GridView1.Columns(10).Caption = "Prioridade"
                GridView1.Columns(10).Width = 80
                GridView1.Columns(10).Visible = True
                GridView1.Columns(10).OptionsColumn.AllowEdit = False

                'previsao_conclusao
                GridView1.Columns(11).Caption = "Prev. Conclusão"
                GridView1.Columns(11).Width = 80
                GridView1.Columns(11).Visible = True
                GridView1.Columns(11).OptionsColumn.AllowEdit = False

                'concluido
                GridView1.Columns(12).Caption = "Data Conclusão"
                GridView1.Columns(12).Width = 90
                GridView1.Columns(12).Visible = True
                GridView1.Columns(12).OptionsColumn.AllowEdit = False

                'dtexclusao
                GridView1.Columns(13).Caption = "Data Exclusão"
                GridView1.Columns(13).Width = 90
                GridView1.Columns(13).Visible = True
                GridView1.Columns(13).OptionsColumn.AllowEdit = False

                ' Closed only after the columns are configured, so the splash covers the whole
                ' setup.
                Application.DoEvents()
                SplashScreenManager.CloseForm()
            Else
                Application.DoEvents()
                SplashScreenManager.CloseForm()
                GridConsulta.DataSource = Nothing
                GridConsulta.DataMember = Nothing
                ' Ends only this handler; when reached through btnImprimir's PerformClick, the
                ' report is still built afterwards.
                MsgBox("Registro não encontrada!")
                Exit Sub
            End If
        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.CloseForm()
            ' Any failure, from the data call or from a column index beyond the returned table,
            ' ends up as a message box here instead of propagating.
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    Private Sub txtDataAbertura_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataAbertura.KeyPress
        ' Asc gives the character code of the pressed key, which SoNumeros then checks.
        Dim iKey As Int16 = Asc(e.KeyChar)

        ' Permite apenas números.
        iKey = ValidaTextBox.SoNumeros(iKey)
        ' A zero from SoNumeros means the key is rejected, and Handled stops the TextBox from
        ' inserting it.
        If iKey = 0 Then e.Handled = True

        ' The length is read before the key is inserted, so after the second and fifth characters
        ' a slash is added ahead of the new one: typing a third digit after "15" yields "15/"
        ' followed by that digit, building the dd/mm/yyyy shape that ImprimirRelatorio slices with
        ' Mid.
        If Len(txtDataAbertura.Text) = 2 Or Len(txtDataAbertura.Text) = 5 Then
            ' 8 is the backspace code, so deleting back to length 2 or 5 does not add a slash
            ' again; a key rejected above (0) adds none either.
            If Not iKey = 8 And Not iKey = 0 Then
                txtDataAbertura.Text = txtDataAbertura.Text + "/"
                ' Replacing Text moves the caret, so it is sent to the end and the pending
                ' character lands after the slash.
                txtDataAbertura.SelectionStart = Len(txtDataAbertura.Text) + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the date box without the slash logic; together with MaxLength 2 this keeps
    ''' the text short before Convert.ToInt32 reads it in ImprimirRelatorio.
    ''' </summary>
    Private Sub txtServico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtServico.KeyPress
        Dim iKey As Int16 = Asc(e.KeyChar)

        ' Permite apenas números.
        iKey = ValidaTextBox.SoNumeros(iKey)
        If iKey = 0 Then e.Handled = True
    End Sub

    Private Sub txtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtContribuinte.KeyPress
        Dim iKey As Int16 = Asc(e.KeyChar)

        ' Permite apenas números.
        iKey = ValidaTextBox.SoNumeros(iKey)
        If iKey = 0 Then e.Handled = True
    End Sub

    Private Sub txtCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadastro.KeyPress
        Dim iKey As Int16 = Asc(e.KeyChar)

        ' Permite apenas números.
        iKey = ValidaTextBox.SoNumeros(iKey)
        If iKey = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only a check acts; unchecking OS leaves the other boxes as they are.
    ''' </summary>
    Private Sub chkOS_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkOS.CheckedChanged
        If chkOS.Checked Then DesmarcarParametros()
    End Sub

    ''' <summary>
    ''' Setting Checked to False from DesmarcarParametros or DesmarcarOS raises these handlers
    ''' again, but they act only on a check, so the two sides cannot keep clearing each other.
    ''' </summary>
    Private Sub chkAbertura_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkAbertura.CheckedChanged
        If chkAbertura.Checked Then DesmarcarOS()
    End Sub

    Private Sub chkConclusao_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkConclusao.CheckedChanged
        If chkConclusao.Checked Then DesmarcarOS()
    End Sub

    Private Sub chkExclusao_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkExclusao.CheckedChanged
        If chkExclusao.Checked Then DesmarcarOS()
    End Sub

    Private Sub chkOcorrencia_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkOcorrencia.CheckedChanged
        If chkOcorrencia.Checked Then DesmarcarOS()
    End Sub

    Private Sub chkServico_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkServico.CheckedChanged
        If chkServico.Checked Then DesmarcarOS()
    End Sub

    Private Sub chkContribuinte_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkContribuinte.CheckedChanged
        If chkContribuinte.Checked Then DesmarcarOS()
    End Sub

    Private Sub chkLigacao_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkLigacao.CheckedChanged
        If chkLigacao.Checked Then DesmarcarOS()
    End Sub

    Private Sub btnLimpar_Click(sender As System.Object, e As System.EventArgs) Handles btnLimpar.Click
        LimparCampos()
    End Sub

    ''' <summary>
    ''' chkStatus is left untouched, so status ordering survives a switch to OS order.
    ''' </summary>
    Public Sub DesmarcarParametros()
        chkAbertura.Checked = False
        chkConclusao.Checked = False
        chkExclusao.Checked = False
        chkContribuinte.Checked = False
        chkLigacao.Checked = False
        chkServico.Checked = False
        chkOcorrencia.Checked = False
        chkLigacao.Checked = False
    End Sub

    Public Sub DesmarcarOS()
        chkOS.Checked = False
    End Sub

    Public Sub LimparCampos()
        chkStatus.Checked = True
        DesmarcarOS()
        DesmarcarParametros()
        cmbStatus.SelectedItem = "TODOS"
        txtDataAbertura.Clear()
        txtServico.Clear()
        txtContribuinte.Clear()
        txtCadastro.Clear()
        GridConsulta.DataSource = Nothing
        GridConsulta.DataMember = Nothing
    End Sub

    ''' <summary>
    ''' Builds the report's SQL from scratch instead of reusing the grid's DataTable, so grid
    ''' filters, find text and column sorting are not reflected in the print.
    ''' </summary>
    Public Sub ImprimirRelatorio(status As String, dataAbertura As String, servico As String, contribuinte As String, cadastro As String, chkStatus As CheckBox, chkOS As CheckBox, chkAbertura As CheckBox, chkConclusao As CheckBox, chkExclusao As CheckBox, chkServico As CheckBox, chkOcorrencia As CheckBox, chkContribuinte As CheckBox, chkLigacao As CheckBox)
        Dim FileName As String = CadSis.wk_caminho_rel & "\rel_os_relacao.mrt"
        Dim report As New Stimulsoft.Report.StiReport

        report.Load(FileName)
        ' Replaces any connection stored in the template with one named fonte_dados built from
        ' CadSis.rel_caminho, so the connection string comes from the program and not from the
        ' template file.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' These variables only pass the raw text into the template; the actual filtering is done
        ' by the clauses appended to the SQL below.
        report.Dictionary.Variables("dataAbertura").Value = dataAbertura
        report.Dictionary.Variables("servico").Value = servico
        report.Dictionary.Variables("contribuinte").Value = contribuinte
        report.Dictionary.Variables("cadastro").Value = cadastro

        ' The template must contain a data band named DataBand1 whose source is an SQL source,
        ' otherwise reading its DataSource or the DirectCast fails.
        Dim d As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
        Dim dSource As Stimulsoft.Report.Dictionary.StiSqlSource = DirectCast(d.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        ' The CASE tests concluido before dtexclusao, so an order with both dates is labelled
        ' Concluídas, yet it still matches the EXCLUÍDOS filter, which tests dtexclusao alone. The
        ' tb_tributos conditions sit in the LEFT JOIN, so an order with no matching tb_tributos row
        ' is still listed, with an empty service text.
        Dim sql As String = "SELECT CASE WHEN [dbo].[tb_agua_os].[concluido] IS NOT NULL THEN 'Concluídas' " & _
                            "WHEN [dbo].[tb_agua_os].[dtexclusao] IS NOT NULL THEN 'Excluídas' ELSE 'Abertas' END AS status, " & _
                            "[dbo].[tb_agua_os].[id], " & _
                            "[dbo].[tb_agua_os].[data_hora_abertura], " & _
                            "CAST ( [dbo].[tb_agua_os].[codigo_ocorrencia] AS VARCHAR ) + ' - ' + dbo.tb_anormalidade_agua.descricao AS ocorrencia, " & _
                            "CAST ( [dbo].[tb_agua_os].[codigo_servico] AS VARCHAR ) + ' - ' + [dbo].[tb_tributos].[descricao] AS servico, " & _
                            "CAST ( [dbo].[tb_agua_os].[contribuinte_requerente] AS VARCHAR ) + ' - ' + [dbo].[tb_contribuinte].[nome] AS contribuinte_requerente, " & _
                            "[dbo].[tb_agua_os].[cadastro_ligacao], " & _
                            "[dbo].[tb_agua_os].[valor_servico], " & _
                            "[dbo].[tb_agua_os].[qtd_parcela], " & _
                            "CAST ( [dbo].[tb_agua_os].[ano_inicio_cobranca] AS VARCHAR ) + '/' + CAST ( [dbo].[tb_agua_os].[mes_inicio_cobranca] AS VARCHAR ) AS inicioCobranca, " & _
                            "[dbo].[tb_agua_os].[prioridade], " & _
                            "[dbo].[tb_agua_os].[previsao_conclusao], " & _
                            "[dbo].[tb_agua_os].[concluido], " & _
                            "[dbo].[tb_agua_os].[dtexclusao],  " & _
                            "[dbo].[tb_agua_os].[conclusao] AS obsConclusao, " & _
                            "[dbo].[tb_agua_os].[observacoes] " & _
                            "FROM [dbo].[tb_agua_os] " & _
                            "LEFT JOIN [dbo].[tb_anormalidade_agua] ON [dbo].[tb_agua_os].[codigo_ocorrencia] = [dbo].[tb_anormalidade_agua].[codigo] " & _
                            "LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_agua_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = 1 AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_agua_os].[data_hora_abertura] ) " & _
                            "LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_agua_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] " & _
                            "WHERE 1 = 1"

        Select Case status
            Case "ABERTOS"
                sql = sql + " AND [dbo].[tb_agua_os].[dtexclusao] IS NULL AND [dbo].[tb_agua_os].[concluido] IS NULL"
            Case "CONCLUÍDOS"
                sql = sql + " AND [dbo].[tb_agua_os].[concluido] IS NOT NULL"
            Case "EXCLUÍDOS"
                sql = sql + " AND [dbo].[tb_agua_os].[dtexclusao] IS NOT NULL"
        End Select

        If Not dataAbertura = "" Then
            Dim dtAbertura As Date
            If Not Date.TryParseExact(dataAbertura, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtAbertura) Then
                MsgBox("Data de abertura inválida!")
                Exit Sub
            End If
            ' Rearranges dd/mm/yyyy into yyyy-mm-dd by position, taking characters 7 to 10 as the
            ' year, 4 to 5 as the month and 1 to 2 as the day; quotes are doubled before wrapping,
            ' and casting the timestamp to DATE lets any time of that day match.
            sql = sql + " AND CAST([dbo].[tb_agua_os].[data_hora_abertura] AS DATE) = '" & Replace(Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2), "'", "''") & "'"
        End If

        If Not servico = "" Then
            ' Convert.ToInt32 turns the text into a number before appending, so "05" becomes 5;
            ' text that is not a whole number throws, and nothing in this method catches it.
            sql = sql + " AND [dbo].[tb_agua_os].[codigo_servico] = " & Convert.ToInt32(servico)
        End If

        If Not contribuinte = "" Then
            sql = sql + " AND [dbo].[tb_agua_os].[contribuinte_requerente] = " & Convert.ToInt32(contribuinte)
        End If

        If Not cadastro = "" Then
            sql = sql + " AND [dbo].[tb_agua_os].[cadastro_ligacao] = " & Convert.ToInt32(cadastro)
        End If

        ' Columns are appended in this fixed code order, not the order the boxes were ticked, and
        ' with none ticked there is no ORDER BY; Status plus Data Abertura give "ORDER BY status,
        ' [dbo].[tb_agua_os].[data_hora_abertura]".
        If chkStatus.Checked Or chkOS.Checked Or chkAbertura.Checked Or chkConclusao.Checked Or chkExclusao.Checked Or chkContribuinte.Checked Or chkLigacao.Checked Or chkOcorrencia.Checked Or chkServico.Checked Then
            ' virgula stays empty until the first column is written, so only later columns get a
            ' leading comma.
            Dim virgula = ""
            sql = sql + " ORDER BY "

            If chkStatus.Checked Then
                ' status is the alias of the CASE expression, which SQL Server accepts in ORDER
                ' BY, so groups sort by label: Abertas, Concluídas, Excluídas.
                sql = sql + "status"
                virgula = ", "
            End If

            If chkOS.Checked Then
                sql = sql + virgula + "[dbo].[tb_agua_os].[id]"
                virgula = ", "
            End If

            If chkAbertura.Checked Then
                sql = sql + virgula + "[dbo].[tb_agua_os].[data_hora_abertura]"
                virgula = ", "
            End If

            If chkConclusao.Checked Then
                sql = sql + virgula + " [dbo].[tb_agua_os].[concluido]"
                virgula = ", "
            End If

            If chkExclusao.Checked Then
                sql = sql + virgula + " [dbo].[tb_agua_os].[dtexclusao]"
                virgula = ", "
            End If

            If chkServico.Checked Then
                sql = sql + virgula + " [dbo].[tb_agua_os].[codigo_servico]"
                virgula = ", "
            End If

            If chkOcorrencia.Checked Then
                sql = sql + virgula + " [dbo].[tb_agua_os].[codigo_ocorrencia]"
                virgula = ", "
            End If

            If chkContribuinte.Checked Then
                sql = sql + virgula + " [dbo].[tb_agua_os].[contribuinte_requerente]"
                virgula = ", "
            End If

            If chkLigacao.Checked Then
                sql = sql + virgula + " [dbo].[tb_agua_os].[cadastro_ligacao]"
                virgula = ", "
            End If
        End If

        ' The query must be set before Compile and Show, because the band reads it when the report
        ' renders.
        dSource.SqlCommand = sql
        report.Compile()
        report.Show()
    End Sub

    Private Sub FrmAguaOSConsulta_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        cmbStatus.SelectedItem = "TODOS"
        chkStatus.Checked = True

        ' Only the label text changes; the box is still sent as the requester filter.
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário"
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As System.EventArgs) Handles btnImprimir.Click
        ' PerformClick runs the search first, so the grid reflects the same filters; the report is
        ' built afterwards even if the search found nothing or failed.
        btnPesquisar.PerformClick()
        Call ImprimirRelatorio(cmbStatus.SelectedItem, txtDataAbertura.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text, chkStatus, chkOS, chkAbertura, chkConclusao, chkExclusao, chkServico, chkOcorrencia, chkContribuinte, chkLigacao)
    End Sub
End Class
