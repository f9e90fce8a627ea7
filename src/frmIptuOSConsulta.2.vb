' Lets the user look up IPTU service orders by status, opening date, service, taxpayer and
' registration number, show them in a DevExpress grid, and print them as a Stimulsoft report.
' Searching goes through dbIptuOS.BuscaOSRelatorio, while printing builds its own SQL text and
' puts it into the report's data band, so the two paths filter independently from the same
' controls. The sort checkboxes exclude each other in two groups: checking chkOS clears every
' other sort option, and checking any of those clears chkOS. chkStatus stands outside both groups.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen

Public Class FrmIptuOSConsulta
    ''' <summary>
    ''' One data-access object per form instance, reused by every search.
    ''' </summary>
    Protected objIptuOS As New dbIptuOS
    Private Sub FrmIptuOSConsulta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbStatus.SelectedItem = "TODOS"
        chkStatus.Checked = True
    End Sub
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        ' The splash is shown before the query and DoEvents lets it paint. Each exit path below
        ' (results, no rows, exception) closes it again.
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Application.DoEvents()
        Try
            ' Checkboxes go in a different order here than in ImprimirRelatorio, so match the
            ' parameter order of each method when adding an option.
            Dim dt As DataTable = objIptuOS.BuscaOSRelatorio(cmbStatus.SelectedItem, txtDataAbertura.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text, chkAbertura, chkConclusao, chkExclusao, chkContribuinte, chkLigacao, chkOcorrencia, chkServico, chkStatus, chkOS)
            If dt.Rows.Count > 0 Then
                GridConsulta.DataSource = dt
                ' DataMember is set from the table's string form, so it names the table just
                ' bound.
                GridConsulta.DataMember = dt.ToString
                GridView1.ClearColumnsFilter()
                GridView1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
                GridView1.OptionsFind.ClearFindOnClose = True
                GridView1.OptionsView.ColumnAutoWidth = False
                'COLUNAS DO GRID
                GridView1.Columns(0).Caption = "Status"
                GridView1.Columns(0).Width = 60
                GridView1.Columns(0).Visible = True
                GridView1.Columns(0).OptionsColumn.AllowEdit = False

                GridView1.Columns(1).Caption = "N.º OS"
                GridView1.Columns(1).Width = 50
                GridView1.Columns(1).Visible = True
                GridView1.Columns(1).OptionsColumn.AllowEdit = False

                GridView1.Columns(2).Caption = "Data Abertura"
                GridView1.Columns(2).Width = 80
                GridView1.Columns(2).Visible = True
                GridView1.Columns(2).OptionsColumn.AllowEdit = False

                GridView1.Columns(3).Caption = "Serviço"
                GridView1.Columns(3).Width = 170
                GridView1.Columns(3).Visible = True
                GridView1.Columns(3).OptionsColumn.AllowEdit = False

                GridView1.Columns(4).Caption = "Contribuinte Requerente"
                GridView1.Columns(4).Width = 180
                GridView1.Columns(4).Visible = True
                GridView1.Columns(4).OptionsColumn.AllowEdit = False

                GridView1.Columns(5).Caption = "Cad. Ligação"
                GridView1.Columns(5).Width = 80
                GridView1.Columns(5).Visible = True
                GridView1.Columns(5).OptionsColumn.AllowEdit = False

                GridView1.Columns(6).Caption = "Valor"
                GridView1.Columns(6).Width = 50
                GridView1.Columns(6).Visible = True
                GridView1.Columns(6).OptionsColumn.AllowEdit = False

                GridView1.Columns(7).Caption = "Parcelas"
                GridView1.Columns(7).Width = 50
                GridView1.Columns(7).Visible = True
                GridView1.Columns(7).OptionsColumn.AllowEdit = False

                GridView1.Columns(8).Caption = "Inicio cobrança"
                GridView1.Columns(8).Width = 80
                GridView1.Columns(8).Visible = True
                GridView1.Columns(8).OptionsColumn.AllowEdit = False

                GridView1.Columns(9).Caption = "Prioridade"
                GridView1.Columns(9).Width = 80
                GridView1.Columns(9).Visible = True
                GridView1.Columns(9).OptionsColumn.AllowEdit = False

                GridView1.Columns(10).Caption = "Prev. Conclusão"
                GridView1.Columns(10).Width = 80
                GridView1.Columns(10).Visible = True
                GridView1.Columns(10).OptionsColumn.AllowEdit = False

                GridView1.Columns(11).Caption = "Data Conclusão"
                GridView1.Columns(11).Width = 90
                GridView1.Columns(11).Visible = True
                GridView1.Columns(11).OptionsColumn.AllowEdit = False

                GridView1.Columns(12).Caption = "Data Exclusão"
                GridView1.Columns(12).Width = 90
                GridView1.Columns(12).Visible = True
                GridView1.Columns(12).OptionsColumn.AllowEdit = False

                GridView1.Columns(13).Caption = "Guia Lançada"
                GridView1.Columns(13).Width = 90
                GridView1.Columns(13).Visible = True
                GridView1.Columns(13).OptionsColumn.AllowEdit = False

                Application.DoEvents()
                SplashScreenManager.CloseForm()
            Else
                Application.DoEvents()
                SplashScreenManager.CloseForm()
                ' Unbinding the grid keeps earlier results from staying on screen after a search
                ' that finds nothing.
                GridConsulta.DataSource = Nothing
                GridConsulta.DataMember = Nothing
                MsgBox("Registro não encontrada!")
                Exit Sub
            End If
        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.CloseForm()
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Runs the grid search first, but the report below is still built even when that search
        ' found no rows or failed, because it queries the database on its own.
        btnPesquisar.PerformClick()
        ImprimirRelatorio(cmbStatus.SelectedItem, txtDataAbertura.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text, chkStatus, chkOS, chkAbertura, chkConclusao, chkExclusao, chkServico, chkOcorrencia, chkContribuinte, chkLigacao)
    End Sub
    Private Sub txtDataAbertura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataAbertura.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' ValidaTextBox.SoNumeros returns 0 for a key it rejects, and setting Handled stops that
        ' key from reaching the text box.
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Adds the slashes as the user types. At length 2 (day typed) or 5 (month typed) a "/" is
        ' appended before the next key, so digits build up to dd/MM/yyyy. Backspace (8) is left
        ' out so deleting does not put a slash back.
        If (Len(txtDataAbertura.Text) = 2 Or (Len(txtDataAbertura.Text) = 5)) And KeyAscii <> 8 Then
            txtDataAbertura.Text = txtDataAbertura.Text + "/"
            ' Moves the caret to the end so the key being typed lands after the new slash.
            txtDataAbertura.SelectionStart = Len(txtDataAbertura.Text) + 1
        End If
    End Sub
    Private Sub txtServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtServico.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContribuinte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub chkOS_CheckedChanged(sender As Object, e As EventArgs) Handles chkOS.CheckedChanged
        ' Sorting by order number alone clears the other sort options. Handlers run only when a
        ' box becomes checked, so unchecking never cascades.
        If chkOS.Checked = True Then
            DesmarcarParametros()
        End If
    End Sub
    Private Sub chkAbertura_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbertura.CheckedChanged
        If chkAbertura.Checked = True Then
            ' Any other sort option turns off the order-number sort, and that uncheck does not
            ' trigger DesmarcarParametros.
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkConclusao_CheckedChanged(sender As Object, e As EventArgs) Handles chkConclusao.CheckedChanged
        If chkConclusao.Checked = True Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkExclusao_CheckedChanged(sender As Object, e As EventArgs) Handles chkExclusao.CheckedChanged
        If chkExclusao.Checked = True Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkOcorrencia_CheckedChanged(sender As Object, e As EventArgs) Handles chkOcorrencia.CheckedChanged
        If chkOcorrencia.Checked = True Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkServico_CheckedChanged(sender As Object, e As EventArgs) Handles chkServico.CheckedChanged
        If chkServico.Checked = True Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkContribuinte_CheckedChanged(sender As Object, e As EventArgs) Handles chkContribuinte.CheckedChanged
        If chkContribuinte.Checked = True Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkLigacao_CheckedChanged(sender As Object, e As EventArgs) Handles chkLigacao.CheckedChanged
        If chkLigacao.Checked = True Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        LimparCampos()
    End Sub
    ''' <summary>
    ''' Clears every sort option except chkStatus and chkOS.
    ''' </summary>
    Sub DesmarcarParametros()
        chkAbertura.Checked = False
        chkConclusao.Checked = False
        chkExclusao.Checked = False
        chkContribuinte.Checked = False
        chkLigacao.Checked = False
        chkServico.Checked = False
        chkOcorrencia.Checked = False
        chkLigacao.Checked = False
    End Sub
    Sub DesmarcarOS()
        chkOS.Checked = False
    End Sub
    Sub LimparCampos()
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
    ''' Parameters named after the form's checkboxes hide those fields inside this method, so only
    ''' the values passed in are read here.
    ''' </summary>
    Sub ImprimirRelatorio(status As String, dataAbertura As String, servico As String, contribuinte As String, cadastro As String, chkStatus As CheckBox, chkOS As CheckBox, chkAbertura As CheckBox, chkConclusao As CheckBox, chkExclusao As CheckBox, chkServico As CheckBox, chkOcorrencia As CheckBox, chkContribuinte As CheckBox, chkLigacao As CheckBox)
        Dim report As New Stimulsoft.Report.StiReport()
        ' The template is loaded from the folder in wk_caminho_rel. Its data connections are then
        ' replaced by one SQL connection named "fonte_dados" built from rel_caminho, which is the
        ' name the template's sources use.
        report.Load(wk_caminho_rel & "\rel_iptu_os_relacao.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        ' These variables only carry the filter values for the report to display. Filtering is
        ' done by the SQL built below.
        report.Dictionary.Variables("dataAbertura").Value = dataAbertura
        report.Dictionary.Variables("servico").Value = servico
        report.Dictionary.Variables("contribuinte").Value = contribuinte
        report.Dictionary.Variables("cadastro").Value = cadastro

        ' The data band "DataBand1" must exist in the template and use an SQL source, because its
        ' command text is replaced wholesale.
        Dim band As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
        Dim source As Stimulsoft.Report.Dictionary.StiSqlSource = band.DataSource
        'variáveis para receber a caixa de pesquisa
        Dim where As String = "SELECT CASE WHEN [dbo].[tb_iptu_os].[concluido] IS NOT NULL THEN 'Concluídas' WHEN [dbo].[tb_iptu_os].[dtexclusao] IS NOT NULL THEN 'Excluídas' ELSE 'Abertas' END AS status, [dbo].[tb_iptu_os].[id], [dbo].[tb_iptu_os].[data_hora_abertura], CAST ( [dbo].[tb_iptu_os].[codigo_servico] AS VARCHAR ) + ' - ' + [dbo].[tb_tributos].[descricao] AS servico, CAST ( [dbo].[tb_iptu_os].[contribuinte_requerente] AS VARCHAR ) + ' - ' + [dbo].[tb_contribuinte].[nome] AS contribuinte_requerente, [dbo].[tb_iptu_os].[cadastro_iptu], [dbo].[tb_iptu_os].[valor_servico], [dbo].[tb_iptu_os].[qtd_parcela], CAST ( [dbo].[tb_iptu_os].[ano_inicio_cobranca] AS VARCHAR ) + '/' + CAST ( [dbo].[tb_iptu_os].[mes_inicio_cobranca] AS VARCHAR ) AS inicioCobranca, [dbo].[tb_iptu_os].[prioridade], [dbo].[tb_iptu_os].[previsao_conclusao], [dbo].[tb_iptu_os].[concluido], [dbo].[tb_iptu_os].[dtexclusao],  [dbo].[tb_iptu_os].[conclusao] AS obsConclusao, [dbo].[tb_iptu_os].[observacoes],tb_iptu_os.valor_total FROM [dbo].[tb_iptu_os] LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_iptu_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = tb_iptu_os.sistema AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_iptu_os].[data_hora_abertura] ) LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_iptu_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] WHERE 1 = 1"


        If status = "ABERTOS" Then
            where &= " AND [dbo].[tb_iptu_os].[dtexclusao] IS NULL AND [dbo].[tb_iptu_os].[concluido] IS NULL"
        ElseIf status = "CONCLUÍDOS" Then
            where &= " AND [dbo].[tb_iptu_os].[concluido] IS NOT NULL"
        ElseIf status = "EXCLUÍDOS" Then
            where &= " AND [dbo].[tb_iptu_os].[dtexclusao] IS NOT NULL"
        End If
        ' An empty field means no date filter. A bad date shows a message and returns before the
        ' report is compiled or shown.
        If dataAbertura <> "" Then
            Dim dtAbertura As Date
            If Not Date.TryParseExact(dataAbertura, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtAbertura) Then
                MsgBox("Data de abertura inválida!")
                Exit Sub
            End If
            where &= " AND CAST([dbo].[tb_iptu_os].[data_hora_abertura] AS DATE) = '" & Replace(Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2), "'", "''") & "'"
        End If
        ' Converting to Int32 means only a number is written into the SQL text. Text that is not
        ' an Int32, including values out of range, throws here.
        If servico <> "" Then
            where &= " AND [dbo].[tb_iptu_os].[codigo_servico] = " & Convert.ToInt32(servico)
        End If
        If contribuinte <> "" Then
            where &= " AND [dbo].[tb_iptu_os].[contribuinte_requerente] = " & Convert.ToInt32(contribuinte)
        End If
        If cadastro <> "" Then
            where &= " AND [dbo].[tb_iptu_os].[cadastro_iptu] = " & Convert.ToInt32(cadastro)
        End If
        ' ORDER BY is added only if at least one sort box is checked. Keys are appended in this
        ' fixed order, whatever order they were checked in.
        If chkStatus.Checked = True Or chkOS.Checked = True Or chkAbertura.Checked = True Or chkConclusao.Checked = True Or chkExclusao.Checked = True Or chkContribuinte.Checked = True Or chkLigacao.Checked = True Or chkOcorrencia.Checked = True Or chkServico.Checked = True Then
            ' condicao stays empty until the first key is written, so no leading comma appears.
            ' With chkStatus and chkAbertura checked the clause becomes " ORDER BY status,
            ' [dbo].[tb_iptu_os].[data_hora_abertura]".
            Dim condicao As String = ""
            where &= " ORDER BY "
            If chkStatus.Checked = True Then
                where &= "status"
                condicao = ", "
            End If

            If chkOS.Checked = True Then
                where &= condicao & "[dbo].[tb_iptu_os].[id]"
                condicao = ", "
            End If

            If chkAbertura.Checked = True Then
                where &= condicao & "[dbo].[tb_iptu_os].[data_hora_abertura]"
                condicao = ", "
            End If

            If chkConclusao.Checked = True Then
                where &= condicao & " [dbo].[tb_iptu_os].[concluido]"
                condicao = ", "
            End If

            If chkExclusao.Checked = True Then
                where &= condicao & " [dbo].[tb_iptu_os].[dtexclusao]"
                condicao = ", "
            End If

            If chkServico.Checked = True Then
                where &= condicao & " [dbo].[tb_iptu_os].[codigo_servico]"
                condicao = ", "
            End If

            ' Sorts on codigo_ocorrencia, a column that is not in the SELECT list. This is allowed
            ' because there is no DISTINCT or GROUP BY.
            If chkOcorrencia.Checked = True Then
                where &= condicao & " [dbo].[tb_iptu_os].[codigo_ocorrencia]"
                condicao = ", "
            End If

            If chkContribuinte.Checked = True Then
                where &= condicao & " [dbo].[tb_iptu_os].[contribuinte_requerente]"
                condicao = ", "
            End If

            ' The "Ligação" option sorts by cadastro_iptu, the same column the cadastro filter
            ' uses.
            If chkLigacao.Checked = True Then
                where &= condicao & " [dbo].[tb_iptu_os].[cadastro_iptu]"
                condicao = ", "
            End If
        End If
        ' Replaces the template's query with the one built here, so the report shows exactly these
        ' filters and this ordering.
        source.SqlCommand = where

        report.Compile()
        ' Compile must come before Show so the report runs with the new command and connection.
        report.Show()
    End Sub
End Class
