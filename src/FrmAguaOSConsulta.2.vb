Public Class FrmAguaOSConsulta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object created once per form instance and reused by every search.
    ''' </summary>
    Protected objAguaOS As New dbAguaOS

    ''' <summary>
    ''' Limits the date box to the digits and keys that SoNumeros passes; a returned 0 means the key
    ''' was rejected, and Handled stops it from reaching the text.
    ''' </summary>
    Private Sub txtDataAbertura_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataAbertura.KeyPress
        ' KeyAscii starts as the character code of the pressed key, narrowed to Short to suit
        ' SoNumeros.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If (KeyAscii = 0) Then e.Handled = True

        ' KeyPress fires before the character is inserted, so a length of 2 or 5 means the day or
        ' month is complete. Typing a third digit after "12" first gives "12/", and the digit then
        ' lands after the slash. Backspace (8) is excluded so that deleting back to a slash does
        ' not add it again.
        If (Len(txtDataAbertura.Text) = 2 Or Len(txtDataAbertura.Text) = 5) And KeyAscii <> 8 Then
            txtDataAbertura.Text = txtDataAbertura.Text & "/"
            ' Changing Text moves the caret back to the start, so it is pushed to the end;
            ' otherwise the pending digit would be inserted before the day.
            txtDataAbertura.SelectionStart = Len(txtDataAbertura.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Digit-only typing keeps this text in a form Convert.ToInt32 in ImprimirRelatorio can read;
    ''' the requester and record boxes below use the same filter.
    ''' </summary>
    Private Sub txtServico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServico.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
    Private Sub txtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContribuinte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
    Private Sub txtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Checking the order-number sort clears every other sort box except chkStatus. Those boxes'
    ''' handlers react only to being checked, so unchecking them does not loop back to chkOS.
    ''' </summary>
    Private Sub chkOS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOS.CheckedChanged
        If chkOS.Checked Then
            DesmarcarParametros()
        End If
    End Sub
    ''' <summary>
    ''' Checking any field sort clears chkOS. The CheckedChanged event this raises on chkOS sees
    ''' False and does nothing.
    ''' </summary>
    Private Sub chkAbertura_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAbertura.CheckedChanged
        If chkAbertura.Checked Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkConclusao_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConclusao.CheckedChanged
        If chkConclusao.Checked Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkExclusao_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExclusao.CheckedChanged
        If chkExclusao.Checked Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkOcorrencia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOcorrencia.CheckedChanged
        If chkOcorrencia.Checked Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkServico_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkServico.CheckedChanged
        If chkServico.Checked Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkContribuinte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkContribuinte.CheckedChanged
        If chkContribuinte.Checked Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub chkLigacao_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLigacao.CheckedChanged
        If chkLigacao.Checked Then
            DesmarcarOS()
        End If
    End Sub
    Private Sub btnLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpar.Click
        LimparCampos()
    End Sub
    ''' <summary>
    ''' Clears the field sort boxes, leaving chkOS and chkStatus as they are.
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

        ' Unbinding both properties empties the grid, so results from an earlier search are not
        ' left on screen.
        GridConsulta.DataSource = Nothing
        GridConsulta.DataMember = Nothing

    End Sub
    ''' <summary>
    ''' Takes the filter values and sort boxes as parameters, so the checkbox parameters shadow the
    ''' form's controls of the same names inside this method. Convert.ToInt32 below throws on
    ''' non-numeric or out-of-range text. That exception leaves the method before the report is
    ''' shown.
    ''' </summary>
    Public Sub ImprimirRelatorio(ByVal status As String, ByVal dataAbertura As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String,
                                 ByVal chkStatus As CheckBox, ByVal chkOS As CheckBox, ByVal chkAbertura As CheckBox, ByVal chkConclusao As CheckBox, ByVal chkExclusao As CheckBox,
                                 ByVal chkServico As CheckBox, ByVal chkOcorrencia As CheckBox, ByVal chkContribuinte As CheckBox, ByVal chkLigacao As CheckBox)
        Dim rel_relacao As New Stimulsoft.Report.StiReport

        ' The template file is read from the report folder held in CadSis.wk_caminho_rel.
        rel_relacao.Load(CadSis.wk_caminho_rel & "\rel_os_relacao.mrt")
        ' The template's stored connections are dropped and replaced by one named "fonte_dados"
        ' that uses CadSis.rel_caminho, so the report queries that database.
        rel_relacao.Dictionary.Databases.Clear()
        rel_relacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        ' The raw filter texts are passed to the template exactly as typed; empty strings are
        ' passed when a filter is unused.
        rel_relacao.Dictionary.Variables("dataAbertura").Value = dataAbertura
        rel_relacao.Dictionary.Variables("servico").Value = servico
        rel_relacao.Dictionary.Variables("contribuinte").Value = contribuinte
        rel_relacao.Dictionary.Variables("cadastro").Value = cadastro

        ' DataBand1's source must be an StiSqlSource, because CType throws if the template binds
        ' it to anything else. Its SqlCommand is overwritten further down.
        Dim datab1 As Stimulsoft.Report.Components.StiDataBand = CType(rel_relacao.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim fonte_dados As Stimulsoft.Report.Dictionary.StiSqlSource = CType(datab1.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        ' An order with both a conclusion and a deletion date is labelled 'Concluídas', because
        ' the CASE tests concluido first. The tb_tributos conditions sit in the LEFT JOIN, so an
        ' order with no tributos match for sistema 1 in its opening year is still listed.
        Dim strSql As String = "SELECT CASE WHEN [dbo].[tb_agua_os].[concluido] IS NOT NULL THEN 'Concluídas' WHEN [dbo].[tb_agua_os].[dtexclusao] IS NOT NULL THEN 'Excluídas' ELSE 'Abertas' END AS status, " &
                                "[dbo].[tb_agua_os].[id], [dbo].[tb_agua_os].[data_hora_abertura], CAST ( [dbo].[tb_agua_os].[codigo_ocorrencia] AS VARCHAR ) + ' - ' + dbo.tb_anormalidade_agua.descricao AS ocorrencia, " &
                                "CAST ( [dbo].[tb_agua_os].[codigo_servico] AS VARCHAR ) + ' - ' + [dbo].[tb_tributos].[descricao] AS servico, CAST ( [dbo].[tb_agua_os].[contribuinte_requerente] AS VARCHAR )" &
                                " + ' - ' + [dbo].[tb_contribuinte].[nome] AS contribuinte_requerente, [dbo].[tb_agua_os].[cadastro_ligacao], [dbo].[tb_agua_os].[valor_servico], [dbo].[tb_agua_os].[qtd_parcela], " &
                                "CAST ( [dbo].[tb_agua_os].[ano_inicio_cobranca] AS VARCHAR ) + '/' + CAST ( [dbo].[tb_agua_os].[mes_inicio_cobranca] AS VARCHAR ) AS inicioCobranca, [dbo].[tb_agua_os].[prioridade], " &
                                "[dbo].[tb_agua_os].[previsao_conclusao], [dbo].[tb_agua_os].[concluido], [dbo].[tb_agua_os].[dtexclusao],  [dbo].[tb_agua_os].[conclusao] AS obsConclusao, [dbo].[tb_agua_os].[observacoes] " &
                                "FROM [dbo].[tb_agua_os] LEFT JOIN [dbo].[tb_anormalidade_agua] " &
                                "ON [dbo].[tb_agua_os].[codigo_ocorrencia] = [dbo].[tb_anormalidade_agua].[codigo] LEFT JOIN [dbo].[tb_tributos] " &
                                "ON [dbo].[tb_agua_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = 1 AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_agua_os].[data_hora_abertura] ) LEFT JOIN [dbo].[tb_contribuinte] " &
                                "ON [dbo].[tb_agua_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] " &
                                "WHERE 1 = 1"

        'status
        If status = "ABERTOS" Then
            strSql = strSql & " AND [dbo].[tb_agua_os].[dtexclusao] IS NULL AND [dbo].[tb_agua_os].[concluido] IS NULL"
        ElseIf status = "CONCLUÍDOS" Then
            ' This also returns orders that were later deleted, and the CASE labels them
            ' 'Concluídas'.
            strSql = strSql & " AND [dbo].[tb_agua_os].[concluido] IS NOT NULL"
        ElseIf status = "EXCLUÍDOS" Then
            ' An order that has both dates appears here too, but its status column still reads
            ' 'Concluídas'.
            strSql = strSql & " AND [dbo].[tb_agua_os].[dtexclusao] IS NOT NULL"
        End If

        'caso exista algum parametro de pesquisa
        If dataAbertura <> "" Then strSql = strSql & " AND CAST([dbo].[tb_agua_os].[data_hora_abertura] AS DATE) = '" & Replace(Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2), "'", "''") & "'"
        ' The date condition just above rearranges the typed dd/mm/yyyy text by position
        ' (characters 7–10, 4–5 and 1–2) into yyyy-mm-dd. It compares that with the opening
        ' timestamp cast to DATE, so any time of day matches. The numeric filters are concatenated
        ' as integers, after Convert.ToInt32 has parsed them.
        If servico <> "" Then strSql = strSql & " AND [dbo].[tb_agua_os].[codigo_servico] = " & Convert.ToInt32(servico)
        If contribuinte <> "" Then strSql = strSql & " AND [dbo].[tb_agua_os].[contribuinte_requerente] = " & Convert.ToInt32(contribuinte)
        If cadastro <> "" Then strSql = strSql & " AND [dbo].[tb_agua_os].[cadastro_ligacao] = " & Convert.ToInt32(cadastro)

        ' The ORDER BY clause is added only when at least one
        ' of these boxes is checked.
        If chkStatus.Checked Or chkOS.Checked Or chkAbertura.Checked Or chkConclusao.Checked Or chkExclusao.Checked Or chkContribuinte.Checked Or chkLigacao.Checked Or chkOcorrencia.Checked Or chkServico.Checked Then

            ' dr is the separator between sort columns: empty before the first column, then ", ".
            ' With only status and service checked, the clause becomes "ORDER BY status,
            ' [dbo].[tb_agua_os].[codigo_servico]", with no leading comma.
            Dim dr As String = ""

            strSql = strSql & " ORDER BY "

            ' "status" refers to the CASE alias, which SQL Server accepts in ORDER BY, so rows
            ' sort alphabetically by label: Abertas, Concluídas, Excluídas.
            If chkStatus.Checked Then
                strSql = strSql & "status"
                dr = ", "
            End If

            ' Sort precedence follows the order of these blocks, not the order in which the user
            ' checked the boxes.
            If chkOS.Checked Then
                strSql = strSql & dr & "[dbo].[tb_agua_os].[id]"
                dr = ", "
            End If

            If chkAbertura.Checked Then
                strSql = strSql & dr & "[dbo].[tb_agua_os].[data_hora_abertura]"
                dr = ", "
            End If

            If chkConclusao.Checked Then
                strSql = strSql & dr & " [dbo].[tb_agua_os].[concluido]"
                dr = ", "
            End If

            If chkExclusao.Checked Then
                strSql = strSql & dr & " [dbo].[tb_agua_os].[dtexclusao]"
                dr = ", "
            End If

            If chkServico.Checked Then
                strSql = strSql & dr & " [dbo].[tb_agua_os].[codigo_servico]"
                dr = ", "
            End If

            If chkOcorrencia.Checked Then
                strSql = strSql & dr & " [dbo].[tb_agua_os].[codigo_ocorrencia]"
                dr = ", "
            End If

            If chkContribuinte.Checked Then
                strSql = strSql & dr & " [dbo].[tb_agua_os].[contribuinte_requerente]"
                dr = ", "
            End If

            If chkLigacao.Checked Then
                strSql = strSql & dr & " [dbo].[tb_agua_os].[cadastro_ligacao]"
                dr = ", "
            End If
        End If

        ' This query replaces whatever SQL the template defines for DataBand1.
        fonte_dados.SqlCommand = strSql

        ' The report is compiled after its source and variables are set, then opened in the
        ' Stimulsoft preview window.
        rel_relacao.Compile()
        rel_relacao.Show()
    End Sub
    ''' <summary>
    ''' Sets the same defaults as LimparCampos. When CadSis.WkAguaContrib_Usuario is "Sim", the
    ''' requester label reads "Usuário" instead.
    ''' </summary>
    Private Sub FrmAguaOSConsulta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        cmbStatus.SelectedItem = "TODOS"
        chkStatus.Checked = True
        If CadSis.WkAguaContrib_Usuario = "Sim" Then LblContribuinte.Text = "Usuário"

    End Sub

    Private Sub btnPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btnPesquisar.Click
        ' The loading splash is shown before the query, and DoEvents lets it paint. The success,
        ' empty and exception paths below each close it.
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Application.DoEvents()

        Try
            ' The column setup below addresses columns by index 0 to 13, so it depends on the
            ' order of the columns in the returned table. Any columns after index 13 keep the
            ' grid's default settings.
            Dim dtConsulta As DataTable = objAguaOS.BuscaOSRelatorio(cmbStatus.SelectedItem, txtDataAbertura.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text, chkAbertura, chkConclusao, chkExclusao,
                                                                     chkContribuinte, chkLigacao, chkOcorrencia, chkServico, chkStatus, chkOS)
            If dtConsulta.Rows.Count > 0 Then
                GridConsulta.DataSource = dtConsulta
                GridConsulta.DataMember = dtConsulta.ToString
                GridView1.ClearColumnsFilter()
                GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
                GridView1.OptionsFind.ClearFindOnClose = True
                ' Auto width is turned off so the fixed widths below apply; the grid scrolls
                ' sideways instead of squeezing the columns.
                GridView1.OptionsView.ColumnAutoWidth = False

                ' Every listed column is made visible and read-only; only captions and widths
                ' differ.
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

                GridView1.Columns(3).Caption = "Ocorrência"
                GridView1.Columns(3).Width = 170
                GridView1.Columns(3).Visible = True
                GridView1.Columns(3).OptionsColumn.AllowEdit = False

                GridView1.Columns(4).Caption = "Serviço"
                GridView1.Columns(4).Width = 170
                GridView1.Columns(4).Visible = True
                GridView1.Columns(4).OptionsColumn.AllowEdit = False

                GridView1.Columns(5).Caption = "Contribuinte Requerente"
                GridView1.Columns(5).Width = 180
                GridView1.Columns(5).Visible = True
                GridView1.Columns(5).OptionsColumn.AllowEdit = False

                GridView1.Columns(6).Caption = "Cad. Ligação"
                GridView1.Columns(6).Width = 80
                GridView1.Columns(6).Visible = True
                GridView1.Columns(6).OptionsColumn.AllowEdit = False

                GridView1.Columns(7).Caption = "Valor"
                GridView1.Columns(7).Width = 50
                GridView1.Columns(7).Visible = True
                GridView1.Columns(7).OptionsColumn.AllowEdit = False

                GridView1.Columns(8).Caption = "Parcelas"
                GridView1.Columns(8).Width = 50
                GridView1.Columns(8).Visible = True
                GridView1.Columns(8).OptionsColumn.AllowEdit = False

                GridView1.Columns(9).Caption = "Inicio cobrança"
                GridView1.Columns(9).Width = 80
                GridView1.Columns(9).Visible = True
                GridView1.Columns(9).OptionsColumn.AllowEdit = False

                GridView1.Columns(10).Caption = "Prioridade"
                GridView1.Columns(10).Width = 80
                GridView1.Columns(10).Visible = True
                GridView1.Columns(10).OptionsColumn.AllowEdit = False

                GridView1.Columns(11).Caption = "Prev. Conclusão"
                GridView1.Columns(11).Width = 80
                GridView1.Columns(11).Visible = True
                GridView1.Columns(11).OptionsColumn.AllowEdit = False

                GridView1.Columns(12).Caption = "Data Conclusão"
                GridView1.Columns(12).Width = 90
                GridView1.Columns(12).Visible = True
                GridView1.Columns(12).OptionsColumn.AllowEdit = False

                GridView1.Columns(13).Caption = "Data Exclusão"
                GridView1.Columns(13).Width = 90
                GridView1.Columns(13).Visible = True
                GridView1.Columns(13).OptionsColumn.AllowEdit = False


                ' Closed here, after the layout work, so the splash stays up while the grid is
                ' built.
                Application.DoEvents()
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

            Else
                Application.DoEvents()
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

                ' An empty result unbinds the grid rather than leaving the previous search
                ' visible.
                GridConsulta.DataSource = Nothing
                GridConsulta.DataMember = Nothing

                MsgBox("Registro não encontrada!")
                Exit Sub
            End If

        Catch ex As Exception
            ' The splash is closed before the message box, so it does not sit over the error.
            Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            MsgBox("Erro: " + ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' PerformClick runs the search synchronously before the report opens, so the grid and the
    ''' report reflect the same inputs. The report is built even when the search found nothing or
    ''' failed.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        btnPesquisar.PerformClick()
        ImprimirRelatorio(cmbStatus.SelectedItem, txtDataAbertura.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text, chkStatus, chkOS, chkAbertura, chkConclusao, chkExclusao,
                          chkServico, chkOcorrencia, chkContribuinte, chkLigacao)

    End Sub
End Class
