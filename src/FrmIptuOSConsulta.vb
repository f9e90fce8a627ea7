Imports DevExpress.XtraGrid.Views.Grid
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class FrmIptuOSConsulta
    Protected objIptuOS As New dbIptuOS

    Private Sub FrmIptuOSConsulta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbStatus.SelectedItem = "TODOS"
        chkStatus.Checked = True
    End Sub

    ''' <summary>
    ''' Runs the grid search on the UI thread while a loading splash is shown. It then binds the
    ''' result and formats the columns by position. On every path (rows found, no rows, exception)
    ''' the splash is closed explicitly inside that branch, so a new branch must close it too.
    ''' </summary>
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click

        '------------------------------------------
        'Exibi form de carregando
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        ' Lets the splash paint before the query blocks the UI thread.
        Application.DoEvents()


        Try
            Dim dt As DataTable
            ' Passes the check boxes themselves rather than their Checked values, together with
            ' the raw text of the filters. The check box order here differs from the order
            ' ImprimirRelatorio takes, so each call has to be matched against its own parameter
            ' list.
            dt = objIptuOS.BuscaOSRelatorio(cmbStatus.SelectedItem, txtDataAbertura.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text, _
                                            chkAbertura, chkConclusao, chkExclusao, chkContribuinte, chkLigacao, chkOcorrencia, _
                                            chkServico, chkStatus, chkOS)

            'Verifica o retorno do SQL
            If dt.Rows.Count > 0 Then
                'Atribui pro grid
                GridConsulta.DataSource = dt
                GridConsulta.DataMember = dt.ToString

                ' The grid shows an auto-filter row. Filters typed there for a previous result
                ' would otherwise stay active and could hide rows of the new one.
                GridView1.ClearColumnsFilter()
                GridView1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
                GridView1.OptionsFind.ClearFindOnClose = True
                ' Auto width is turned off so the fixed widths below are used as given. They add
                ' up to 1230 pixels (60+50+80+170+180+80+50+50+80+80+80+90+90+90) against a grid
                ' 852 pixels wide, so the grid scrolls horizontally.
                GridView1.OptionsView.ColumnAutoWidth = False

                'Status
                GridView1.Columns(0).Caption = "Status"
                ' Columns are addressed by index 0 to 13. The columns returned by BuscaOSRelatorio
                ' must come in exactly this order, or captions land on the wrong data.
                GridView1.Columns(0).Width = 60
                GridView1.Columns(0).Visible = True
                ' Turning off editing on each column keeps the grid a read-only view of the query
                ' result.
                GridView1.Columns(0).OptionsColumn.AllowEdit = False

                'N.º OS
                GridView1.Columns(1).Caption = "N.º OS"
                GridView1.Columns(1).Width = 50
                GridView1.Columns(1).Visible = True
                GridView1.Columns(1).OptionsColumn.AllowEdit = False

                'Data Abertura OS
                GridView1.Columns(2).Caption = "Data Abertura"
                GridView1.Columns(2).Width = 80
                GridView1.Columns(2).Visible = True
                GridView1.Columns(2).OptionsColumn.AllowEdit = False

                'Serviço
                GridView1.Columns(3).Caption = "Serviço"
                GridView1.Columns(3).Width = 170
                GridView1.Columns(3).Visible = True
                GridView1.Columns(3).OptionsColumn.AllowEdit = False

                'Contribuinte Requerente
                GridView1.Columns(4).Caption = "Contribuinte Requerente"
                GridView1.Columns(4).Width = 180
                GridView1.Columns(4).Visible = True
                GridView1.Columns(4).OptionsColumn.AllowEdit = False

                'Cad. Ligação
                GridView1.Columns(5).Caption = "Cad. Ligação"
                GridView1.Columns(5).Width = 80
                GridView1.Columns(5).Visible = True
                GridView1.Columns(5).OptionsColumn.AllowEdit = False

                'Valor Serviço
                GridView1.Columns(6).Caption = "Valor"
                GridView1.Columns(6).Width = 50
                GridView1.Columns(6).Visible = True
                GridView1.Columns(6).OptionsColumn.AllowEdit = False

                'Qtd parcelas
                GridView1.Columns(7).Caption = "Parcelas"
                GridView1.Columns(7).Width = 50
                GridView1.Columns(7).Visible = True
                GridView1.Columns(7).OptionsColumn.AllowEdit = False

                'Início Cobranca
                GridView1.Columns(8).Caption = "Inicio cobrança"
                GridView1.Columns(8).Width = 80
                GridView1.Columns(8).Visible = True
                GridView1.Columns(8).OptionsColumn.AllowEdit = False

                'Prioridade
                GridView1.Columns(9).Caption = "Prioridade"
                GridView1.Columns(9).Width = 80
                GridView1.Columns(9).Visible = True
                GridView1.Columns(9).OptionsColumn.AllowEdit = False

                'Prev. Conclusão
                GridView1.Columns(10).Caption = "Prev. Conclusão"
                GridView1.Columns(10).Width = 80
                GridView1.Columns(10).Visible = True
                GridView1.Columns(10).OptionsColumn.AllowEdit = False

                'Data Conclusão
                GridView1.Columns(11).Caption = "Data Conclusão"
                GridView1.Columns(11).Width = 90
                GridView1.Columns(11).Visible = True
                GridView1.Columns(11).OptionsColumn.AllowEdit = False

                'Data Exclusão
                GridView1.Columns(12).Caption = "Data Exclusão"
                GridView1.Columns(12).Width = 90
                GridView1.Columns(12).Visible = True
                GridView1.Columns(12).OptionsColumn.AllowEdit = False

                'Guia Lançada
                GridView1.Columns(13).Caption = "Guia Lançada"
                GridView1.Columns(13).Width = 90
                GridView1.Columns(13).Visible = True
                GridView1.Columns(13).OptionsColumn.AllowEdit = False

                Application.DoEvents()


                ' Closed only after the column setup, so the splash stays up while the grid is
                ' being formatted.
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            Else
                Application.DoEvents()


                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
                ' Unbinding here keeps the rows of an earlier search from staying on screen under
                ' a "not found" message.
                GridConsulta.DataSource = Nothing
                GridConsulta.DataMember = Nothing
                MsgBox("Registro não encontrada!")
                Exit Sub
            End If

        Catch ex As Exception

            Application.DoEvents()


            ' Closing the splash before the message box keeps the message from showing up behind
            ' the loading form.
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            MsgBox("Erro: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' PerformClick runs the search handler synchronously, so the grid is refreshed before the
    ''' report is built. The report then runs its own SQL with the same filters. It is built and
    ''' shown whether or not the search found rows.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        btnPesquisar.PerformClick()


        ' Arguments are matched by position. Their order follows ImprimirRelatorio's signature
        ' (status, OS, opening, conclusion, deletion, service, occurrence, taxpayer, property),
        ' not the order used for BuscaOSRelatorio.
        ImprimirRelatorio(cmbStatus.SelectedItem, txtDataAbertura.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text, chkStatus, chkOS, chkAbertura, chkConclusao, chkExclusao, chkServico, chkOcorrencia, chkContribuinte, chkLigacao)

    End Sub

    ''' <summary>
    ''' Filters keys to what SoNumeros accepts and builds a day/month/year mask as the user types.
    ''' SoNumeros returning 0 means the key is dropped. When the box already holds 2 or 5
    ''' characters, a slash is appended before the new key is inserted. Typing 1, 5 gives "15"; the
    ''' next digit first adds "/", giving "15/" plus that digit. MaxLength 10 then stops at the full
    ''' two/two/four-digit form that ImprimirRelatorio slices with Mid. Code 8 is the ASCII
    ''' backspace, so deleting never adds a slash; a dropped key adds none either.
    ''' </summary>
    Private Sub txtDataAbertura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataAbertura.KeyPress

        Dim bKcode As Int16

        bKcode = Asc(e.KeyChar)
        bKcode = SoNumeros(bKcode)

        If bKcode = 0 Then
            e.Handled = True
        End If

        If Len(txtDataAbertura.Text) = 2 Or Len(txtDataAbertura.Text) = 5 Then
            If bKcode <> 8 And bKcode <> 0 Then
                txtDataAbertura.Text = txtDataAbertura.Text + "/"
                ' A caret position past the end is clamped to the end of the text, so the typed
                ' character lands after the new slash.
                txtDataAbertura.SelectionStart = Len(txtDataAbertura.Text) + 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Digits-only filter, the same as for the taxpayer and property boxes. Together with MaxLength
    ''' (2 here, 5 for the others) it keeps values within what Convert.ToInt32 accepts in
    ''' ImprimirRelatorio.
    ''' </summary>
    Private Sub txtServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtServico.KeyPress

        Dim bKcode As Int16

        bKcode = Asc(e.KeyChar)
        bKcode = SoNumeros(bKcode)

        If bKcode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContribuinte.KeyPress

        Dim bKcode As Int16

        bKcode = Asc(e.KeyChar)
        bKcode = SoNumeros(bKcode)

        If bKcode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCadastro.KeyPress

        Dim bKcode As Int16

        bKcode = Asc(e.KeyChar)
        bKcode = SoNumeros(bKcode)

        If bKcode = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' OS ordering and the other sort options exclude each other: ticking OS clears them, and
    ''' ticking any of them clears OS. Status is independent of both. Handlers act only when a box
    ''' becomes checked, so the unchecking done here does not trigger a chain of further clearing.
    ''' </summary>
    Private Sub chkOS_CheckedChanged(sender As Object, e As EventArgs) Handles chkOS.CheckedChanged
        If chkOS.Checked = True Then
            'Desmarca outro parâmetro
            DesmarcarParametros()
        End If
    End Sub

    Private Sub chkAbertura_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbertura.CheckedChanged
        If chkAbertura.Checked = True Then
            'Desmarca outro parâmetro
            DesmarcarOS()
        End If
    End Sub

    Private Sub chkConclusao_CheckedChanged(sender As Object, e As EventArgs) Handles chkConclusao.CheckedChanged
        If chkConclusao.Checked = True Then
            'Desmarca outro parâmetro
            DesmarcarOS()
        End If
    End Sub

    Private Sub chkExclusao_CheckedChanged(sender As Object, e As EventArgs) Handles chkExclusao.CheckedChanged
        If chkExclusao.Checked = True Then
            'Desmarca outro parâmetro
            DesmarcarOS()
        End If
    End Sub

    Private Sub chkOcorrencia_CheckedChanged(sender As Object, e As EventArgs) Handles chkOcorrencia.CheckedChanged
        If chkOcorrencia.Checked = True Then
            'Desmarca outro parâmetro
            DesmarcarOS()
        End If
    End Sub

    Private Sub chkServico_CheckedChanged(sender As Object, e As EventArgs) Handles chkServico.CheckedChanged
        If chkServico.Checked = True Then
            'Desmarca outro parâmetro
            DesmarcarOS()
        End If
    End Sub

    Private Sub chkContribuinte_CheckedChanged(sender As Object, e As EventArgs) Handles chkContribuinte.CheckedChanged
        If chkContribuinte.Checked = True Then
            'Desmarca outro parâmetro
            DesmarcarOS()
        End If
    End Sub

    Private Sub chkLigacao_CheckedChanged(sender As Object, e As EventArgs) Handles chkLigacao.CheckedChanged
        If chkLigacao.Checked = True Then
            'Desmarca outro parâmetro
            DesmarcarOS()
        End If
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        LimparCampos()

    End Sub

    ''' <summary>
    ''' Clears every sort option except Status and OS.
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
    ''' Builds and shows the printed report. It loads the template, replaces its connection, writes
    ''' the filter texts into report variables, and rewrites the SQL of DataBand1's source. The
    ''' parameters carry the same names as the form's controls and shadow them inside this method,
    ''' so only the passed-in values are read. The template must contain DataBand1 with an SQL
    ''' source, otherwise the DirectCast calls throw.
    ''' </summary>
    Sub ImprimirRelatorio(ByVal status As String, ByVal dataAbertura As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String, _
                          ByVal chkStatus As CheckBox, ByVal chkOS As CheckBox, ByVal chkAbertura As CheckBox, ByVal chkConclusao As CheckBox, _
                          ByVal chkExclusao As CheckBox, ByVal chkServico As CheckBox, ByVal chkOcorrencia As CheckBox, ByVal chkContribuinte As CheckBox, _
                          ByVal chkLigacao As CheckBox)

        '------------------------------------------
        Dim report As New StiReport

        ' The template file is looked up in the folder held by wk_caminho_rel. The connection
        ' added below uses rel_caminho.
        report.Load(wk_caminho_rel & "\rel_iptu_os_relacao.mrt")

        'Limpa todas as conexões com os SQL da página
        report.Dictionary.Databases.Clear()

        'Conecta com o SQL e define um ID para ele
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ' These variables only receive the raw filter texts. The actual filtering is done by the
        ' WHERE clause built below.
        report.Dictionary.Variables("dataAbertura").Value = dataAbertura
        report.Dictionary.Variables("servico").Value = servico
        report.Dictionary.Variables("contribuinte").Value = contribuinte
        report.Dictionary.Variables("cadastro").Value = cadastro

        ' The SQL source is reached through the band's DataSource, so the command replaced below
        ' is the one feeding DataBand1.
        Dim dataBand1 As StiDataBand = DirectCast(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim fonteSQL As StiSqlSource = DirectCast(dataBand1.DataSource, StiSqlSource)

        ' Status is derived in the query. concluido is tested first, so an order that has both a
        ' conclusion and a deletion date is labeled Concluídas. Such an order still matches the
        ' EXCLUÍDOS filter, which only checks dtexclusao. The conditions on tb_tributos sit in the
        ' LEFT JOIN, so an order with no service row for its sistema and the year of its opening
        ' date is still listed, with an empty service text.
        Dim sql As String = "SELECT " _
                          & "CASE " _
                          & "WHEN [dbo].[tb_iptu_os].[concluido] IS NOT NULL THEN 'Concluídas' " _
                          & "WHEN [dbo].[tb_iptu_os].[dtexclusao] IS NOT NULL THEN 'Excluídas' " _
                          & "ELSE 'Abertas' " _
                          & "END AS status, " _
                          & "[dbo].[tb_iptu_os].[id], " _
                          & "[dbo].[tb_iptu_os].[data_hora_abertura], " _
                          & "CAST ( [dbo].[tb_iptu_os].[codigo_servico] AS VARCHAR ) + ' - ' + [dbo].[tb_tributos].[descricao] AS servico, " _
                          & "CAST ( [dbo].[tb_iptu_os].[contribuinte_requerente] AS VARCHAR ) + ' - ' + [dbo].[tb_contribuinte].[nome] AS contribuinte_requerente, " _
                          & "[dbo].[tb_iptu_os].[cadastro_iptu], " _
                          & "[dbo].[tb_iptu_os].[valor_servico], " _
                          & "[dbo].[tb_iptu_os].[qtd_parcela], " _
                          & "CAST ( [dbo].[tb_iptu_os].[ano_inicio_cobranca] AS VARCHAR ) + '/' + CAST ( [dbo].[tb_iptu_os].[mes_inicio_cobranca] AS VARCHAR ) AS inicioCobranca, " _
                          & "[dbo].[tb_iptu_os].[prioridade], " _
                          & "[dbo].[tb_iptu_os].[previsao_conclusao], " _
                          & "[dbo].[tb_iptu_os].[concluido], " _
                          & "[dbo].[tb_iptu_os].[dtexclusao], " _
                          & " [dbo].[tb_iptu_os].[conclusao] AS obsConclusao, " _
                          & "[dbo].[tb_iptu_os].[observacoes]," _
                          & "tb_iptu_os.valor_total " _
                          & "FROM [dbo].[tb_iptu_os] " _
                          & "LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_iptu_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] " _
                          & "AND [dbo].[tb_tributos].[sistema] = tb_iptu_os.sistema AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_iptu_os].[data_hora_abertura] ) " _
                          & "LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_iptu_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] " _
                          & "WHERE 1 = 1"

        'Status
        If status = "ABERTOS" Then
            sql = sql & " AND [dbo].[tb_iptu_os].[dtexclusao] IS NULL AND [dbo].[tb_iptu_os].[concluido] IS NULL"
        ElseIf status = "CONCLUÍDOS" Then
            sql = sql & " AND [dbo].[tb_iptu_os].[concluido] IS NOT NULL"
        ElseIf status = "EXCLUÍDOS" Then
            sql = sql & " AND [dbo].[tb_iptu_os].[dtexclusao] IS NOT NULL"
        End If

        'Data de Abertura
        If dataAbertura <> "" Then
            Dim dtAbertura As Date
            If Not Date.TryParseExact(dataAbertura, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtAbertura) Then
                MsgBox("Data de abertura inválida!")
                Exit Sub
            End If
            ' Rearranges the typed date from positions 1-2 (day), 4-5 (month) and 7-10 (year) into
            ' year-month-day text, and doubles any quote. Casting to DATE compares the day only,
            ' so every time on that day matches.
            sql = sql & " AND CAST([dbo].[tb_iptu_os].[data_hora_abertura] AS DATE) = '" & Replace(Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2), "'", "''") & "'"
        End If

        'Serviço
        If servico <> "" Then
            ' The typed value is converted to a number and placed in the SQL as an integer
            ' literal. Text that is not a number throws here, before the report is shown.
            sql = sql & " AND [dbo].[tb_iptu_os].[codigo_servico] = " & Convert.ToInt32(servico)
        End If

        'Contribuinte
        If contribuinte <> "" Then
            sql = sql & " AND [dbo].[tb_iptu_os].[contribuinte_requerente] = " & Convert.ToInt32(contribuinte)
        End If

        'Cadastro
        If cadastro <> "" Then
            sql = sql & " AND [dbo].[tb_iptu_os].[cadastro_iptu] = " & Convert.ToInt32(cadastro)
        End If

        'ORDER BY

        'Verifica qual campo está marcado para poder assim definir o campo para a ordenação
        If chkStatus.Checked = True Or chkOS.Checked = True Or chkAbertura.Checked = True Or chkConclusao.Checked = True Or chkExclusao.Checked = True Or chkContribuinte.Checked = True Or chkLigacao.Checked = True Or chkOcorrencia.Checked = True Or chkServico.Checked = True Then

            'Variável para controlar o uso da vírgula no sql
            Dim v As String = ""

            ' v stays empty until the first sort key is written, and then holds the comma
            ' separator for every later key.
            sql = sql & " ORDER BY "

            'Status
            If chkStatus.Checked = True Then
                ' Refers to the CASE alias from the SELECT list. Sorting on it gives the text
                ' order Abertas, Concluídas, Excluídas.
                sql = sql & "status"
                v = ", "
            End If

            'OS
            If chkOS.Checked = True Then
                ' Sort keys always follow this fixed order, not the order in which the boxes were
                ' ticked. With Status, Serviço and Data Abertura ticked, the result is "status,
                ' data_hora_abertura, codigo_servico".
                sql = sql & v & "[dbo].[tb_iptu_os].[id]"
                v = ", "
            End If

            'Data de Abertura
            If chkAbertura.Checked = True Then
                sql = sql & v & "[dbo].[tb_iptu_os].[data_hora_abertura]"
                v = ", "
            End If

            'Data Conclusão
            If chkConclusao.Checked = True Then
                sql = sql & v & " [dbo].[tb_iptu_os].[concluido]"
                v = ", "
            End If

            'Data Exclusão
            If chkExclusao.Checked = True Then
                sql = sql & v & " [dbo].[tb_iptu_os].[dtexclusao]"
                v = ", "
            End If

            'Serviço
            If chkServico.Checked = True Then
                sql = sql & v & " [dbo].[tb_iptu_os].[codigo_servico]"
                v = ", "
            End If

            'Tipo de Ocorrência
            If chkOcorrencia.Checked = True Then
                sql = sql & v & " [dbo].[tb_iptu_os].[codigo_ocorrencia]"
                v = ", "
            End If

            'Contribuinte órgão requerente
            If chkContribuinte.Checked = True Then
                sql = sql & v & " [dbo].[tb_iptu_os].[contribuinte_requerente]"
                v = ", "
            End If

            'Ligação
            If chkLigacao.Checked = True Then
                sql = sql & v & " [dbo].[tb_iptu_os].[cadastro_iptu]"
                v = ", "
            End If

        End If

        ' Replaces the template's own command, so the report shows only the filters and ordering
        ' built here.
        fonteSQL.SqlCommand = sql

        ' Compile builds the report with the new connection, variables and command before Show
        ' renders it into the viewer.
        report.Compile()
        report.Show()

    End Sub


End Class
