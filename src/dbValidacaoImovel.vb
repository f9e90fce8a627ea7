' Lists the tb_cadastro_iptu properties of the current exercicio in a DevExpress grid, together
' with their latest SINTER validation and send results. The user can correct classification
' columns through combo editors, then validate or send the checked rows to the SINTER API.
' ALIMENTA_GRID binds the query built by MontarSqlConsulta and wires the grid handlers;
' view_ShowingEditor fills each combo, and view_CellValueChanged copies the picked code into a
' hidden code column. VALIDAR_SELECIONADOS runs MontarPayloadSinter as a check, logs a VALIDACAO
' row and writes the edits back through AtualizarCadastro, while SALVAR_SELECIONADOS builds one
' payload per row, gets a client-credentials token, posts a single NDJSON batch and matches the
' returned list to the rows by position. Every outcome is written to tb_log_sinter_imovel, whose
' newest ENVIO and VALIDACAO rows per property set the status, colors and filters on the next
' load, and all database access shares the connection conn.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Net
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Text
Imports Arrecadacao.dbSinterApiMap


''' <summary>
''' Keeps no fields; its state is the grid's bound DataTable, the database tables it reads and
''' writes, and the members conn, WkExercicio, WkCidade_Empresa and FrmValidacaoImovel that it uses
''' by name.
''' </summary>
Public Class dbValidacaoImovel
    ''' <summary>
    ''' Reloads the grid for one status filter: it queries, binds a fresh DataTable, rebuilds
    ''' columns and editors, then attaches handlers. The binding has to come before ConfigurarGrid
    ''' because PopulateColumns builds the columns from the bound table's fields.
    ''' </summary>
    Public Sub ALIMENTA_GRID(consultaGridControl As GridControl,
                         consultaGridView As GridView,
                         filtro As FiltroStatusSinter)
        Try
            ' BeginUpdate stops the view from repainting while the source and columns are swapped;
            ' the EndUpdate in Finally pairs with it even when the query or the configuration
            ' throws.
            consultaGridView.BeginUpdate()
            Dim sql As String = MontarSqlConsulta(filtro)
            Dim dt As New DataTable()
            ' SqlDataAdapter.Fill opens conn itself when it is closed and closes it again
            ' afterwards; a connection that is already open is left open.
            Using da As New SqlDataAdapter(sql, conn)
                da.Fill(dt)
            End Using
            ' Each load binds a new DataTable, so grid edits not yet written by AtualizarCadastro
            ' are replaced by the database values.
            consultaGridControl.DataSource = dt
            ConfigurarGrid(consultaGridView)
            ' Removing before adding keeps one subscription per handler even though ALIMENTA_GRID
            ' runs on every reload; RemoveHandler for a handler that is not attached does nothing.
            RemoveHandler consultaGridView.SelectionChanged, AddressOf Grid_SelectionChanged
            AddHandler consultaGridView.SelectionChanged, AddressOf Grid_SelectionChanged
            ' Same guard for the row coloring in Grid_RowStyle, which reads statusSinter and
            ' validado of each row.
            RemoveHandler consultaGridView.RowStyle, AddressOf Grid_RowStyle
            AddHandler consultaGridView.RowStyle, AddressOf Grid_RowStyle
            ' Refreshes the total and selected counts in the form label for the new data.
            AtualizarContador(consultaGridView)
            consultaGridView.RefreshData()
        Catch ex As Exception
            ' Any exception from the query, the binding or the column setup ends up here and is
            ' only shown to the user; nothing is rethrown.
            MessageBox.Show(
            "Não foi possível realizar a consulta." & Environment.NewLine &
            ex.Message,
            "Consulta SINTER",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error
        )
        Finally
            consultaGridView.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the grid query: one row per tb_cadastro_iptu record of WkExercicio. Each coded
    ''' attribute is returned twice, as a numeric code column that ConfigurarGrid hides and as a
    ''' 'code - text' description column that the user edits. The filter adds AND conditions to the
    ''' WHERE clause before ORDER BY is appended.
    ''' </summary>
    Private Function MontarSqlConsulta(ByVal filtro As FiltroStatusSinter) As String

        ' UltimosLogs keeps, per cadastro and exercicio, the highest id_log of each tipoLog, so
        ' the envio and validacao joins see only the newest ENVIO and the newest VALIDACAO row.
        ' statusSinter is 0 without an ENVIO row, 1 when the newest one has sucesso = 1, and -1
        ' otherwise; validado is NULL until a VALIDACAO row exists.
        Dim sql As String

        ' WkExercicio enters through String.Format's {0}, so any brace added to this SQL must be
        ' doubled. destImovel reads the number before the first hyphen of dest_imovel: '02 -
        ' Comercial' gives LEFT(text, 3) = '02 ', cast to 2, and '5' with no hyphen still gives 5
        ' thanks to the appended '-'. mensagemValidacao prefers the text between the first
        ' "erro":" of camposInvalidos and the next quote, then the send message when sucesso = 0,
        ' then the validation message after its first colon.
        sql = String.Format("

        DECLARE @exercicio INT = {0};

        WITH UltimosLogs AS (
          SELECT
            lg.cadastro,
            lg.exercicio,
            MAX( CASE WHEN lg.tipoLog = 'ENVIO' THEN lg.id_log END ) AS id_log_envio,
            MAX( CASE WHEN lg.tipoLog = 'VALIDACAO' THEN lg.id_log END ) AS id_log_validacao 
          FROM
            tb_log_sinter_imovel lg 
          WHERE
            lg.exercicio = @exercicio 
            AND lg.tipoLog IN ( 'ENVIO', 'VALIDACAO' ) 
          GROUP BY
            lg.cadastro,
            lg.exercicio 
        ) SELECT
        tb1.exercicio,
        tb1.cadastro,
        CASE
            WHEN LOWER(LTRIM(RTRIM(tb1.classiImovel))) = 'territorial' THEN
                1
            WHEN LOWER(LTRIM(RTRIM(tb1.classiImovel))) = 'predial' THEN
                2           
            WHEN LOWER(LTRIM(RTRIM(tb1.classiImovel))) = 'outro' THEN
                3
            ELSE
                0
        END AS tipoImovel,
        CASE
            WHEN LOWER(LTRIM(RTRIM(tb1.classiImovel))) = 'territorial' THEN
                '1 - Territorial'
            WHEN LOWER(LTRIM(RTRIM(tb1.classiImovel))) = 'predial' THEN
                '2 - Predial'            
            WHEN LOWER(LTRIM(RTRIM(tb1.classiImovel))) = 'outro' THEN
                '3 - Outro'
            ELSE
                ''
        END AS tipoImovelDescricao,
        CASE
            WHEN tb1.bice IS NULL THEN
                NULL
            ELSE
        tb1.bice
            END AS biceCodigo,
            CASE
                WHEN tb1.bice = 1 THEN
                    '01 - Usinas nucleares, hidrelétricas e termoelétricas'
                WHEN tb1.bice = 2 THEN
                    '02 - Parques eólicos e plantas solares'
                WHEN tb1.bice = 3 THEN
                    '03 - Plataformas, sondas de prospecção e plantas de refino de petróleo e gás'
                WHEN tb1.bice = 4 THEN
                    '04 - Portos, eclusas, aeroportos, terminais rodoviários, ferroviários e hidroviários'
                WHEN tb1.bice = 5 THEN
                    '05 - Aquedutos, gasodutos e minerodutos'
                WHEN tb1.bice = 6 THEN
                    '06 - Aquíferos e jazidas minerais'
                WHEN tb1.bice = 7 THEN
                    '07 - Rodovias, estradas, vias vicinais, túneis, pontes e viadutos'
                WHEN tb1.bice = 8 THEN
                    '08 - Praças e logradouros'
                WHEN tb1.bice = 9 THEN
                    '09 - Museus, prédios e monumentos históricos e sítios arqueológicos'
                WHEN tb1.bice = 10 THEN
                    '10 - Terras indígenas e terras devolutas'
                WHEN tb1.bice = 11 THEN
                    '11 - Lagos, lagoas, rios, quedas d''água, reservatórios de barragens, açudes, cursos d''água navegáveis, mananciais e espelho d''água'
                WHEN tb1.bice = 12 THEN
                    '12 - Parques, florestas, áreas ambientais e unidades de conservação'
            END AS bice,
          DP0.codigo_novo AS tpArquitetonico,
          CASE DP0.codigo_novo
            WHEN 1 THEN '01 - Casa'
            WHEN 2 THEN '02 - Apartamento'
            WHEN 3 THEN '03 - Vaga de garagem'
            WHEN 4 THEN '04 - Lage'
            WHEN 5 THEN '05 - Sala'
            WHEN 6 THEN '06 - Conjunto de salas'
            WHEN 7 THEN '07 - Loja'
            WHEN 8 THEN '08 - Sobreloja'
            WHEN 9 THEN '09 - Estacionamento'
            WHEN 10 THEN '10 - Barraco'
            WHEN 11 THEN '11 - Galpão'
            ELSE ''
          END AS tipoArquitetonico,
         CASE
            WHEN tb1.dest_imovel IS NULL
                 OR LTRIM(RTRIM(tb1.dest_imovel)) = ''
            THEN NULL
            ELSE CAST(
                LTRIM(
                    LEFT(
                        tb1.dest_imovel,
                        CHARINDEX('-', tb1.dest_imovel + '-') - 1
                    )
                ) AS INT
            )
        END AS destImovel,       
        tb1.dest_imovel AS destinacaoImovel,
          CAST ( tb1.lote_inscricao AS VARCHAR ( 35 ) ) AS idParcela,
          tb1.terreno AS areaTerreno,
          tb1.edificacao AS areaConstruida,
          tb1.codigo_logradouro AS codigoLogradouro,
          tb2.nome AS nomeLogradouro,
        CASE
            tb2.tipo 
            WHEN 'Alameda' THEN
            10 
            WHEN 'Avenida' THEN
            26 
            WHEN 'Rua' THEN
            250 
            WHEN 'Viela' THEN
            297 ELSE 184 
          END AS tipoLogradouro,
        CASE
            tb2.tipo 
            WHEN 'Alameda' THEN
            '10 - Alameda' 
            WHEN 'Avenida' THEN
            '26 - Avenida' 
            WHEN 'Rua' THEN
            '250 - Rua' 
            WHEN 'Viela' THEN
            '297 - Viela' ELSE '184 - Outros' 
          END AS tipoLogradouroDescricao,
          tb1.cep,
          tb1.numero AS numeroImovel,
          RTRIM(SUBSTRING(tb1.bairro, 1, 30)) AS bairro,
          tb1.complemento AS complEndereco,
          tb1.cidade AS codigoCidade,
          tb1.uf AS codigoUf,
        CASE    
            WHEN envio.id_log IS NULL THEN
            0 
            WHEN envio.sucesso = 1 THEN
            1 ELSE - 1 
          END AS statusSinter,
        CASE    
            WHEN validacao.id_log IS NULL THEN
            NULL 
              WHEN validacao.validado = 1 THEN
              CAST ( 1 AS BIT ) ELSE CAST ( 0 AS BIT ) 
          END AS validado,
          CASE
            WHEN envio.camposInvalidos IS NOT NULL
                 AND LTRIM(RTRIM(envio.camposInvalidos)) <> ''
            THEN
                SUBSTRING(
                    envio.camposInvalidos,
                    CHARINDEX('""erro"":""', envio.camposInvalidos) + 8,
                    CHARINDEX(
                        '""',
                        envio.camposInvalidos,
                        CHARINDEX('""erro"":""', envio.camposInvalidos) + 8
                    ) -
                    (CHARINDEX('""erro"":""', envio.camposInvalidos) + 8)
                )
            WHEN envio.id_log IS NOT NULL
                 AND envio.sucesso = 0
            THEN ISNULL(envio.mensagem, '')
            ELSE
                CASE
                    WHEN CHARINDEX(':', validacao.mensagem) > 0
                    THEN LTRIM(
                        SUBSTRING(
                            validacao.mensagem,
                            CHARINDEX(':', validacao.mensagem) + 1,
                            LEN(validacao.mensagem)
                        )
                    )
                    ELSE ISNULL(validacao.mensagem, '')
                END
        END AS mensagemValidacao 
        FROM
          tb_cadastro_iptu tb1
          LEFT JOIN tb_logradouro tb2 ON tb2.codigo = tb1.codigo_logradouro  
          LEFT JOIN UltimosLogs ul ON ul.cadastro = tb1.cadastro 
          AND ul.exercicio = tb1.exercicio
          LEFT JOIN tb_log_sinter_imovel envio ON envio.id_log = ul.id_log_envio
          LEFT JOIN tb_log_sinter_imovel validacao ON validacao.id_log = ul.id_log_validacao 
          LEFT JOIN tb_depara_codigo DP0 ON DP0.codigo_antigo = tb1.codigo_tipoimovel AND DP0.tipo_validacao = 0          
        WHERE
          tb1.exercicio = @exercicio
    ", WkExercicio)

        Select Case filtro
            ' Pendentes: the newest validation passed and no ENVIO row exists yet.
            Case FiltroStatusSinter.Pendentes
                sql &= "
            AND validacao.id_log IS NOT NULL
            AND validacao.validado = 1
            AND envio.id_log IS NULL
            AND ISNULL(envio.sucesso, 0) <> 1
        "
            ' Enviados: the newest ENVIO row succeeded, the same rows that Grid_RowStyle paints
            ' green and view_ShowingEditor locks.
            Case FiltroStatusSinter.Enviados
                sql &= "
            AND envio.id_log IS NOT NULL
            AND envio.sucesso = 1
        "
            ' ErrosEnvio: the newest ENVIO row has sucesso 0 or NULL, which includes the rows
            ' written by RegistrarLogImovelFalha for payload, token or network failures.
            Case FiltroStatusSinter.ErrosEnvio
                sql &= "
            AND envio.id_log IS NOT NULL
            AND ISNULL(envio.sucesso, 0) = 0
        "
            ' Inconsistentes: never sent, and either never validated or the newest validation
            ' failed.
            Case FiltroStatusSinter.Inconsistentes
                sql &= "
            AND (
                validacao.id_log IS NULL
                OR ISNULL(validacao.validado, 0) = 0
            )
            AND envio.id_log IS NULL
        "
            Case FiltroStatusSinter.Todos
        End Select

        ' Appended last so that the filter text always sits between WHERE and ORDER BY.
        sql &= "
        ORDER BY
            tb1.cadastro
    "

        Return sql
    End Function

    ''' <summary>
    ''' Rebuilds the columns from the bound table, sets captions and widths, attaches a combo editor
    ''' to each of the four editable description columns and hides the code columns. It runs after
    ''' every bind, so it has to clean up what its previous run created.
    ''' </summary>
    Private Sub ConfigurarGrid(view As GridView)
        ' Removes the previous run's combo items from RepositoryItems while the old columns still
        ' reference them; without this, each reload would leave four more unused items in the grid
        ' control.
        For Each nomeColuna As String In {"tipoImovelDescricao", "tipoArquitetonico", "destinacaoImovel", "bice"}
            Dim colunaAnterior As GridColumn = view.Columns(nomeColuna)
            If colunaAnterior IsNot Nothing AndAlso colunaAnterior.ColumnEdit IsNot Nothing Then
                view.GridControl.RepositoryItems.Remove(colunaAnterior.ColumnEdit)
            End If
        Next
        With view
            ' Clear followed by PopulateColumns creates one column per DataTable field, named
            ' after the query alias, so every name used below must match an alias in
            ' MontarSqlConsulta.
            .Columns.Clear()
            .PopulateColumns()
            .OptionsFind.ClearFindOnClose = True
            .OptionsView.ColumnAutoWidth = False
            .OptionsSelection.MultiSelect = True
            ' Check box row selection: the checked rows are what GetSelectedRows returns to
            ' AtualizarContador and AtualizarEstadoBotaoEnviar.
            .OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect
            .OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DefaultBoolean.True
            .OptionsSelection.CheckBoxSelectorColumnWidth = 35
        End With

        ' ConfigurarColuna shows the column and makes it read-only; table columns not named in
        ' these calls keep the caption and visibility PopulateColumns gave them unless hidden
        ' below.
        ConfigurarColuna(view.Columns("exercicio"), "Exercício", 80)
        ConfigurarColuna(view.Columns("cadastro"), "Cadastro", 80)
        ConfigurarColuna(view.Columns("tipoImovelDescricao"), "Tipo Imóvel", 140)
        ConfigurarColuna(view.Columns("bice"), "Bice", 140)
        ConfigurarColuna(view.Columns("tipoArquitetonico"), "Tipo Arquitetônico", 180)
        ConfigurarColuna(view.Columns("destinacaoImovel"), "Destinação Imóvel", 180)
        ' Re-enables editing for the four description columns after ConfigurarColuna locked them;
        ' view_ShowingEditor still decides per row whether the editor may open.
        view.Columns("tipoImovelDescricao").OptionsColumn.AllowEdit = True
        view.Columns("tipoArquitetonico").OptionsColumn.AllowEdit = True
        view.Columns("destinacaoImovel").OptionsColumn.AllowEdit = True
        view.Columns("bice").OptionsColumn.AllowEdit = True

        ' HideTextEditor lets the user only pick from the list, never type, which keeps the cell
        ' in the 'code - text' form that view_CellValueChanged parses. The item list starts empty
        ' and is filled by view_ShowingEditor each time an editor opens.
        Dim repTipoImovel = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        repTipoImovel.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        view.GridControl.RepositoryItems.Add(repTipoImovel)
        view.Columns("tipoImovelDescricao").ColumnEdit = repTipoImovel

        Dim repTipoArquit = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        repTipoArquit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        view.GridControl.RepositoryItems.Add(repTipoArquit)
        view.Columns("tipoArquitetonico").ColumnEdit = repTipoArquit

        Dim repDestImovel = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        repDestImovel.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        view.GridControl.RepositoryItems.Add(repDestImovel)
        view.Columns("destinacaoImovel").ColumnEdit = repDestImovel

        ' The bice combo only gets items for rows whose type is '3 - Outro'; other rows cannot
        ' open it.
        Dim repBice As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        repBice.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        view.GridControl.RepositoryItems.Add(repBice)
        view.Columns("bice").ColumnEdit = repBice

        ConfigurarColuna(view.Columns("idParcela"), "Parcela", 100)
        ConfigurarColuna(view.Columns("areaTerreno"), "Área Terreno", 100)
        ConfigurarColuna(view.Columns("areaConstruida"), "Área Construída", 110)
        ConfigurarColuna(view.Columns("nomeLogradouro"), "Logradouro", 200)
        ConfigurarColuna(view.Columns("tipoLogradouroDescricao"), "Tipo Logradouro", 150)
        ConfigurarColuna(view.Columns("cep"), "CEP", 90)
        ConfigurarColuna(view.Columns("numeroImovel"), "Número", 70)
        ConfigurarColuna(view.Columns("bairro"), "Bairro", 150)
        ConfigurarColuna(view.Columns("complEndereco"), "Complemento", 150)

        ' Wide column for the message built by the query or written by VALIDAR_SELECIONADOS.
        ConfigurarColuna(view.Columns("mensagemValidacao"), "Mensagem Validação", 500)

        ' Code columns stay in the DataTable while hidden, because MontarPayloadSinter,
        ' AtualizarCadastro and the grid handlers read and write them by field name.
        view.Columns("tipoImovel").Visible = False
        view.Columns("biceCodigo").Visible = False
        view.Columns("tpArquitetonico").Visible = False
        view.Columns("destImovel").Visible = False
        view.Columns("tipoLogradouro").Visible = False
        view.Columns("codigoCidade").Visible = False
        view.Columns("codigoUf").Visible = False
        view.Columns("validado").Visible = False
        ' Hidden, statusSinter still drives row colors, edit locking and the send filters.
        view.Columns("statusSinter").Visible = False

        ' Same remove-then-add guard as in ALIMENTA_GRID, so repeated configuration does not run
        ' the editor handlers more than once per event.
        RemoveHandler view.ShowingEditor, AddressOf view_ShowingEditor
        AddHandler view.ShowingEditor, AddressOf view_ShowingEditor
        RemoveHandler view.CellValueChanged, AddressOf view_CellValueChanged
        AddHandler view.CellValueChanged, AddressOf view_CellValueChanged

    End Sub

    ''' <summary>
    ''' Colors a row by its state, in order of precedence: a failed newest send is red, a successful
    ''' send is green, and otherwise a passed validation is blue; rows matching none of these keep
    ''' the default look.
    ''' </summary>
    Private Sub Grid_RowStyle(sender As Object, e As RowStyleEventArgs)

        Dim view As GridView = DirectCast(sender, GridView)

        ' Negative handles are group rows or the new-item row, which have no data cells to read.
        If e.RowHandle < 0 Then Exit Sub

        Dim statusValue As Object = view.GetRowCellValue(e.RowHandle, "statusSinter")

        If statusValue IsNot Nothing AndAlso statusValue IsNot DBNull.Value Then

            Dim statusCode As Integer = 0
            ' TryParse on the text form accepts the Integer returned by the query and leaves 0 for
            ' anything else, which falls through to the validado check.
            Integer.TryParse(Convert.ToString(statusValue), statusCode)

            Select Case statusCode

                ' HighPriority lets this appearance win over the selection and focus colors; Exit
                ' Sub keeps the validado check from overriding it.
                Case -1
                    e.Appearance.BackColor = Color.FromArgb(250, 220, 220)
                    e.Appearance.ForeColor = Color.DarkRed
                    e.HighPriority = True
                    Exit Sub

                Case 1
                    e.Appearance.BackColor = Color.FromArgb(220, 245, 220)
                    e.Appearance.ForeColor = Color.DarkGreen
                    e.HighPriority = True
                    Exit Sub

            End Select

        End If

        ' Reached for status 0 or a missing status; validado is NULL until a VALIDACAO row exists
        ' or VALIDAR_SELECIONADOS writes the cell.
        Dim validadoValue As Object = view.GetRowCellValue(e.RowHandle, "validado")

        If validadoValue IsNot Nothing AndAlso validadoValue IsNot DBNull.Value Then

            ' Convert.ToBoolean handles both the BIT value from the query and the Boolean that
            ' VALIDAR_SELECIONADOS stores with SetRowCellValue.
            If Convert.ToBoolean(validadoValue) Then

                e.Appearance.BackColor = Color.FromArgb(220, 235, 255)
                e.Appearance.ForeColor = Color.DarkBlue
                e.HighPriority = True

            Else

            End If

        End If

    End Sub

    ''' <summary>
    ''' Gives a column its caption and width, shows it and locks it against editing. A Nothing
    ''' column, such as an alias the query does not return, is ignored.
    ''' </summary>
    Private Sub ConfigurarColuna(coluna As GridColumn, caption As String, largura As Integer)
        If coluna Is Nothing Then Exit Sub

        coluna.Caption = caption
        coluna.Width = largura
        coluna.Visible = True

        ' Read-only by default; ConfigurarGrid turns editing back on only for the four description
        ' columns.
        coluna.OptionsColumn.AllowEdit = False
    End Sub

    ''' <summary>
    ''' Shows the number of data rows and of checked rows in FrmValidacaoImovel.Label3, for example
    ''' 'Qtd Registro(s): 120 / Selecionados: 3'.
    ''' </summary>
    Private Sub AtualizarContador(view As GridView)

        ' DataRowCount counts the data rows the view currently shows, so an active filter or find
        ' text lowers the total.
        Dim total As Integer = view.DataRowCount

        ' Keeps only non-negative handles, dropping group rows that can appear in the selection.
        Dim selecionados As Integer =
            view.GetSelectedRows().
            Count(Function(rowHandle) rowHandle >= 0)

        Dim validados As Integer = 0
        Dim enviados As Integer = 0
        Dim errosEnvio As Integer = 0

        For i As Integer = 0 To view.DataRowCount - 1

            Dim validadoValue As Object = view.GetRowCellValue(i, "validado")
            Dim statusSinterValue As Object = view.GetRowCellValue(i, "statusSinter")

            If validadoValue IsNot Nothing AndAlso validadoValue IsNot DBNull.Value AndAlso Convert.ToBoolean(validadoValue) Then
                validados += 1
            Else

                If statusSinterValue IsNot Nothing AndAlso statusSinterValue IsNot DBNull.Value Then

                    Dim statusCode As Integer = 0
                    Integer.TryParse(Convert.ToString(statusSinterValue), statusCode)

                    Select Case statusCode
                        Case 1
                            enviados += 1

                        Case -1
                            errosEnvio += 1
                    End Select

                End If

            End If

        Next

        ' Form.ActiveForm is Nothing when no form of the application has focus; the label then
        ' keeps its previous text until the next selection change.
        If Windows.Forms.Form.ActiveForm IsNot Nothing Then

            FrmValidacaoImovel.Label3.Text =
                $"Qtd Registro(s): {total} / " &
                $"Selecionados: {selecionados}"

        End If

    End Sub

    ''' <summary>
    ''' Recounts whenever a row is checked or unchecked.
    ''' </summary>
    Private Sub Grid_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim view As GridView = DirectCast(sender, GridView)
        AtualizarContador(view)
    End Sub

    ''' <summary>
    ''' Sends the given rows to SINTER in one request. Rows whose payload cannot be built are logged
    ''' as failed and left out, the rest go as NDJSON, and each response entry is matched to its row
    ''' by position. A summary of sent and failed counts is shown at the end.
    ''' </summary>
    Public Sub SALVAR_SELECIONADOS(view As GridView, rows() As Integer)

        ' PostEditor moves a still-open editor's value into the cell, and UpdateCurrentRow commits
        ' it to the DataTable, so a combo choice made just before the click is part of the
        ' payload.
        view.PostEditor()
        view.UpdateCurrentRow()

        ' An empty or Nothing selection stops before any logging or network call.
        If rows Is Nothing OrElse rows.Length = 0 Then

            MessageBox.Show(
            "Selecione pelo menos um imóvel.",
            "Envio SINTER",
            MessageBoxButtons.OK,
            MessageBoxIcon.Warning
        )

            Return

        End If

        ' identificacoes and payloads are appended together, so entry i of each, line i of the
        ' NDJSON and entry i of the response all refer to the same property; ProcessarRetornos
        ' depends on this.
        Dim identificacoes As New List(Of ImovelEnvio)

        Dim payloads As New List(Of String)

        Dim mensagens As New List(Of String)

        ' Counts failures from both stages, payload building and the response, and is passed ByRef
        ' into ProcessarRetornos.
        Dim erros As Integer = 0

        For Each rowHandle In rows

            ' Built outside the Try so that the failure path below still has cadastro and
            ' exercicio for the log row.
            Dim identificacao = CriarIdentificacao(view, rowHandle)

            ' Lets ProcessarRetornos write the edits of the right grid row back to the database.
            identificacao.RowHandle = rowHandle

            Try

                ' Throws on the first invalid field, with the same checks that
                ' VALIDAR_SELECIONADOS runs.
                Dim payload = MontarPayloadSinter(view, rowHandle)

                Dim json = SerializarPayload(payload)

                ' Kept so that each log row for this property stores the exact JSON that was sent.
                identificacao.JsonEnviado = json

                identificacoes.Add(identificacao)

                payloads.Add(json)

            Catch ex As Exception

                ' The property gets a failed ENVIO log row and is left out of the batch; the loop
                ' goes on with the next row.
                erros += 1

                RegistrarLogImovelFalha(identificacao, ex.Message)

                mensagens.Add($"Cadastro {identificacao.Cadastro}: {ex.Message}")

            End Try

        Next

        '' Encerra cedo se nenhum payload foi montado

        If identificacoes.Count = 0 Then
            ' With nothing to send, the summary shows zero sent and every row as an error.
            MostrarResumo(rows.Length, 0, erros, mensagens)
            Exit Sub
        End If

        Try
            ' Carrega config da API, valida campos obrigatórios
            Dim config = CarregarConfiguracao()
            ' CarregarConfiguracao returns Nothing when tb_parametros_sinter has no qualifying
            ' row.
            If config Is Nothing Then Throw New Exception("Não foi possível carregar a configuração do SINTER.")
            ' Throws for the first blank credential or address, which the Catch below turns into a
            ' failure for every queued property.
            ValidarConfiguracao(config)

            '' Junta os payloads em NDJSON — uma linha por imóvel
            Dim ndjson As String = String.Join(Environment.NewLine, payloads)

            '' Lê o código da cidade do 1º imóvel do grid para obter o código IBGE usado na URL do endpoint
            Dim codigoCidade As Integer = ObterInteger(view, rows(0), "codigoCidade")
            ' Only the first row's city is read: MontarPayloadSinter has already required every
            ' row's city to equal WkCidade_Empresa, so the whole batch shares one city code.
            If codigoCidade <= 0 Then Throw New Exception("O código da cidade não foi informado.")

            ' Returns 'Nome-UF', the form that BuscarCodigoIBGE splits at its last hyphen.
            Dim cidade As String = BuscarCidadeComUF(codigoCidade)

            If String.IsNullOrWhiteSpace(cidade) Then
                Throw New Exception(
            $"Não foi possível localizar a cidade/UF para o código {codigoCidade}.")
            End If

            Dim codigoIBGE As Integer = BuscarCodigoIBGE(cidade)

            ' Covers both results of BuscarCodigoIBGE that are not codes: 0 for no matching row
            ' and -1 for a query error.
            If codigoIBGE <= 0 Then
                Throw New Exception(
            $"Não foi possível localizar o código IBGE da cidade {cidade}.")
            End If

            ' Solicita o token OAuth ao servidor de autenticação do SINTER
            Dim accessToken As String = GetAccessToken(
             config.clientId, config.clientSecret, config.tokenEndpoint)

            If String.IsNullOrWhiteSpace(accessToken) Then
                Throw New Exception("A API não retornou um access_token válido.")
            End If

            '' Faz o POST ao endpoint /v1/{codigoIBGE}/uis com o lote completo.

            '' ResultadoEnvioSinter contém: HttpStatus, Conteudo (bruto),
            '' e Retornos (lista desserializada com id, mensagem, ui_incluida.cib).
            Dim resposta = EnviarImoveisSinter(
            ndjson, accessToken, config.urlApi, codigoIBGE)
            ' Logs every property as sent or failed, writes successful ones back to
            ' tb_cadastro_iptu, and adds to erros and mensagens.
            ProcessarRetornos(resposta, identificacoes, view, mensagens, erros)


        Catch ex As Exception

            ' Exceção geral (token, rede, resposta) — registra falha para todos os imóveis do lote
            '' e adiciona a mensagem na lista de mensagens para o usuário

            For Each ident In identificacoes

                ' Every queued property gets a failure row with the same message, including any
                ' that ProcessarRetornos had already logged before the exception.
                RegistrarLogImovelFalha(ident, ex.Message)

                erros += 1

                mensagens.Add($"Cadastro {ident.Cadastro}: {ex.Message}")

            Next

        End Try

        ' Rows that failed during payload building are already in erros, so rows minus erros
        ' leaves those that SINTER accepted and the database stored.
        Dim enviados As Integer = rows.Length - erros

        ' Clamped at zero so the summary never shows a negative sent count.
        If enviados < 0 Then enviados = 0

        MostrarResumo(rows.Length, enviados, erros, mensagens)

    End Sub

    ''' <summary>
    ''' Copies the key fields of a grid row into an ImovelEnvio used for logging; a missing or
    ''' non-numeric value becomes 0 through ObterInteger.
    ''' </summary>
    Private Function CriarIdentificacao(view As GridView,
                               rowHandle As Integer) As ImovelEnvio

        Dim identificacao As New ImovelEnvio

        identificacao.Cadastro = ObterInteger(view, rowHandle, "cadastro")
        identificacao.TipoImovel = ObterInteger(view, rowHandle, "tipoImovel")
        identificacao.Exercicio = ObterInteger(view, rowHandle, "exercicio")
        identificacao.DataEnvio = DateTime.Now

        Return identificacao

    End Function
    ''' <summary>
    ''' Posts a prepared NDJSON batch to urlApi plus '/v1/{codigoIBGE}/uis' with a bearer token, and
    ''' returns the status, the raw body and the deserialized list of per-property results. Any
    ''' failure, including a non-2xx status or an empty body, is rethrown with the prefix 'Erro ao
    ''' enviar lote para o SINTER.'.
    ''' </summary>
    Private Function EnviarImoveisSinter(ndjson As String,
                                     accessToken As String,
                                     urlApi As String,
                                     codigoIBGE As Integer) As ResultadoEnvioSinter

        Try

            ' Sets TLS 1.2 for every later connection of the process, not only for this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            ' TrimEnd avoids a double slash: urlApi 'X/' with code 123 gives 'X/v1/123/uis'.
            Dim url As String =
            urlApi.TrimEnd("/"c) & "/v1/" & codigoIBGE.ToString() & "/uis"

            Dim clientePost As New RestClient(url)
            Dim requestPost As New RestRequest(Method.POST)

            ' The body goes out as the request body with the NDJSON content type, one JSON object
            ' per line as joined by SALVAR_SELECIONADOS.
            requestPost.AddHeader("Content-Type", "application/x-ndjson; charset=UTF-8")
            requestPost.AddHeader("Accept", "application/json")
            requestPost.AddHeader("Authorization", $"Bearer {accessToken}")

            requestPost.AddParameter(
            "application/x-ndjson",
            ndjson,
            ParameterType.RequestBody
        )

            ' RestSharp reports transport errors through the response instead of throwing, usually
            ' with StatusCode 0, which the range check below rejects.
            Dim respostaPost As IRestResponse = clientePost.Execute(requestPost)

            If respostaPost Is Nothing Then

                Throw New Exception("Nenhuma resposta foi recebida da API.")

            End If

            ' Filled before the status check, but on a non-2xx status the exception replaces it
            ' and the caller never receives it.
            Dim resultado As New ResultadoEnvioSinter()

            resultado.HttpStatus = CInt(respostaPost.StatusCode)
            resultado.Conteudo = respostaPost.Content

            ''' ValidaResposta webService
            If CInt(respostaPost.StatusCode) < 200 OrElse
           CInt(respostaPost.StatusCode) >= 300 Then

                ' The message carries the status code and the response body, so SINTER's own error
                ' text reaches the user and the log rows.
                Throw New Exception(
                "Erro HTTP: " & CInt(respostaPost.StatusCode).ToString() &
                Environment.NewLine &
                respostaPost.Content
            )

            End If

            ' A 2xx status with an empty body is also treated as failure, because
            ' ProcessarRetornos needs one entry per property.
            If String.IsNullOrWhiteSpace(respostaPost.Content) Then

                Throw New Exception("A API não retornou conteúdo.")

            End If

            ''' Deserealizando resposta
            resultado.Retornos =
            JsonConvert.DeserializeObject(Of List(Of RetornoSinter))(
                respostaPost.Content
            )

            ' Retornos can still be Nothing, for example when the body is the JSON literal null;
            ' ProcessarRetornos handles that case.
            Return resultado

        Catch ex As Exception

            ' Keeps the original exception as InnerException.
            Throw New Exception(
            "Erro ao enviar lote para o SINTER." &
            Environment.NewLine &
            ex.Message,
            ex
        )

        End Try

    End Function

    ''' <summary>
    ''' Turns the per-property results into log rows, database updates and summary messages, pairing
    ''' response entry i with identificacoes(i). erros is ByRef, so the caller's total includes
    ''' everything counted here.
    ''' </summary>
    Private Sub ProcessarRetornos(
                              resposta As ResultadoEnvioSinter,
                              identificacoes As List(Of ImovelEnvio),
                              view As GridView,
                              mensagens As List(Of String),
                              ByRef erros As Integer
)
        Dim sucessos As Integer = 0

        ' Se a lista ficou nula (falha na deserialização), registra erro para todos
        ' e interrompe o processamento.
        If resposta.Retornos Is Nothing Then

            ' Without a list nothing can be paired, so every property is logged and counted as
            ' failed.
            For Each ident In identificacoes

                erros += 1

                RegistrarLogImovelFalha(
                ident,
                "A API não retornou os registros dos imóveis."
            )

                mensagens.Add(
                $"Cadastro {ident.Cadastro}: API não retornou registro."
            )

            Next

            Exit Sub

        End If

        ' -----------------------------------------------------------------------
        ' 4.1) Percorre cada identificação enviada e verifica se o retorno
        ' indica sucesso ou erro
        ' -----------------------------------------------------------------------
        For i As Integer = 0 To identificacoes.Count - 1

            Dim ident = identificacoes(i)

            ' Pega o retorno no mesmo índice do envio — 1ª entrada do array corresponde
            ' à 1ª entrada da lista de identificações
            ' Itens sem retorno são registrados na etapa 4.2
            If i >= resposta.Retornos.Count Then Continue For
            ' Position matching: entry i answers NDJSON line i, so a response that skipped or
            ' reordered entries would attach results to the wrong property.
            Dim retorno As RetornoSinter = resposta.Retornos(i)

            ' Possui CIB = sucesso; ausente ou sem cib = erro.
            Dim sucesso As Boolean =
            retorno IsNot Nothing AndAlso
            retorno.UiIncluida IsNot Nothing AndAlso
            retorno.UiIncluida.Cib IsNot Nothing AndAlso
            Not String.IsNullOrWhiteSpace(retorno.UiIncluida.Cib.Valor)

            If sucesso Then

                ' --- SUCESSO: persiste o cadastro no arrecadador ---

                Try
                    ' The grid edits are written first; if that throws, no success row is logged,
                    ' so the newest ENVIO row becomes the failure written in the Catch, even
                    ' though the API returned a CIB.
                    AtualizarCadastro(view, ident.RowHandle)

                    ' Grava log ENVIO + JSON + retorno completo
                    RegistrarLogImovel(ident, retorno, True)

                    ' The CIB goes into mensagens, the list collected for the summary.
                    mensagens.Add(
                    $"Cadastro {ident.Cadastro}: CIB {retorno.UiIncluida.Cib.Valor}"
                )

                Catch ex As Exception

                    ' envio ao SINTER deu certo MAS o salvamento no banco falhou

                    erros += 1

                    ' Also reached when RegistrarLogImovel rethrows after inserting its success
                    ' row; this failure row then has the higher id_log, so the grid's statusSinter
                    ' shows -1 for the property.
                    RegistrarLogImovelFalha(
                    ident,
                    "API OK, mas erro ao salvar no banco: " & ex.Message
                )

                    mensagens.Add(
                    $"Cadastro {ident.Cadastro}: API OK, mas erro ao salvar no banco: {ex.Message}"
                )

                End Try

            Else
                ' Erro de envio SINTER
                erros += 1

                ' Grava log ENVIO com mensagem de erro, campos inválidos e JSON enviado
                RegistrarLogImovel(ident, retorno, False)

                ' Adiciona mensagem de erro na lista para exibição no resumo
                mensagens.Add(
                $"Cadastro {ident.Cadastro}: {ObterMensagemErro(retorno)}"
            )

            End If

        Next

        ' -----------------------------------------------------------------------
        ' 4.2) Registra falha para os itens que ficaram sem retorno
        ' -----------------------------------------------------------------------
        If resposta.Retornos.Count < identificacoes.Count Then

            ' When the response is shorter than the batch, the remaining properties had no answer
            ' and are logged as failed; they add to erros but not to mensagens.
            For i As Integer = resposta.Retornos.Count To identificacoes.Count - 1

                erros += 1

                RegistrarLogImovelFalha(
                identificacoes(i),
                "A API retornou quantidade de registros inferior à quantidade enviada."
            )

            Next

        End If

    End Sub

    ''' <summary>
    ''' Records a validation outcome for a property. It reuses the property's newest VALIDACAO row
    ''' when one exists and inserts one otherwise, so repeated validations keep updating the same
    ''' row. Any error is swallowed so that a logging failure never stops VALIDAR_SELECIONADOS.
    ''' </summary>
    Private Sub RegistrarLogValidacao(identificacao As ImovelEnvio, resultadoValidacao As ResultadoValidacao)
        Try
            If resultadoValidacao Is Nothing Then Exit Sub

            Dim mensagem As String = resultadoValidacao.Mensagem
            Dim validado As Boolean = resultadoValidacao.Valido
            ' Commands here run directly on conn, so it must be open before ExecuteScalar.
            AbrirConexao()
            Dim idLog As Object = Nothing
            ' The highest id_log is the newest row, the same one UltimosLogs picks for the grid.
            Using cmd As New SqlCommand("
            SELECT TOP 1
                id_log
            FROM tb_log_sinter_imovel
            WHERE
                cadastro = @cadastro
                AND exercicio = @exercicio
                AND tipoLog = 'VALIDACAO'
            ORDER BY
                id_log DESC
            ", conn)

                AdicionarParametro(cmd, "@cadastro", SqlDbType.Int, identificacao.Cadastro)
                AdicionarParametro(cmd, "@exercicio", SqlDbType.Int, identificacao.Exercicio)

                ' ExecuteScalar returns Nothing when no row matches, which leads to the insert
                ' below.
                idLog = cmd.ExecuteScalar()
            End Using

            ' =========================================================
            ' ATUALIZAÇÃO
            ' =========================================================
            If idLog IsNot Nothing AndAlso idLog IsNot DBNull.Value Then
                ' dataEnvio is refreshed too, so it holds the time of the latest validation.
                Using cmd As New SqlCommand("
                UPDATE tb_log_sinter_imovel
                SET
                    dataEnvio = GETDATE(),
                    mensagem = @mensagem,
                    validado = @validado
                WHERE
                    id_log = @id_log
                ", conn)
                    AdicionarParametro(cmd, "@id_log", SqlDbType.Int, Convert.ToInt32(idLog))
                    AdicionarParametro(cmd, "@mensagem", SqlDbType.VarChar, ValorNulo(mensagem))
                    AdicionarParametro(cmd, "@validado", SqlDbType.Bit, validado)
                    cmd.ExecuteNonQuery()
                End Using

                ' The update replaces the insert; one call never runs both.
                Exit Sub
            End If

            ' =========================================================
            ' INSERÇÃO CASO NÃO EXISTA VALIDAÇÃO ANTERIOR
            ' =========================================================
            Using cmd As New SqlCommand("
            INSERT INTO tb_log_sinter_imovel
            (
                cadastro,
                exercicio,
                inscricaoImobiliaria,
                dataEnvio,
                sucesso,
                mensagem,
                tipoLog,
                validado
            )
            VALUES
            (
                @cadastro,
                @exercicio,
                @inscricaoImobiliaria,
                GETDATE(),
                0,
                @mensagem,
                'VALIDACAO',
                @validado
            )
            ", conn)

                ' sucesso is fixed at 0 here; the grid's statusSinter ignores it because only
                ' ENVIO rows feed the envio join.
                AdicionarParametro(cmd, "@cadastro", SqlDbType.Int, identificacao.Cadastro)
                AdicionarParametro(cmd, "@exercicio", SqlDbType.Int, identificacao.Exercicio)
                AdicionarParametro(cmd, "@inscricaoImobiliaria", SqlDbType.VarChar, ValorNulo(identificacao.Inscricao), 45)
                AdicionarParametro(cmd, "@mensagem", SqlDbType.VarChar, ValorNulo(mensagem))
                AdicionarParametro(cmd, "@validado", SqlDbType.Bit, validado)
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Inserts one log row from a per-property API result, storing the CIB, its situation, the
    ''' SINTER id, the message, the invalid fields, the sent JSON and the whole result as JSON. On
    ''' success it also writes the CIB into tb_cadastro_iptu, and any failure is then rethrown so
    ''' ProcessarRetornos counts the property as an error; for unsuccessful results, errors are
    ''' swallowed.
    ''' </summary>
    Private Sub RegistrarLogImovel(identificacao As ImovelEnvio,
                               retorno As RetornoSinter,
                               sucesso As Boolean, Optional validacao As Boolean = False, Optional resultadoValidacao As ResultadoValidacao = Nothing)
        Try
            Dim cib As String = Nothing
            Dim situacaoCib As String = Nothing
            Dim mensagem As String = Nothing
            Dim camposInvalidos As String = Nothing
            Dim retornoJson As String = Nothing
            ' DBNull rather than Nothing, so an absent SINTER id is stored as NULL.
            Dim idSinter As Object = DBNull.Value

            If retorno IsNot Nothing Then
                mensagem = retorno.Mensagem

                ' An Id of 0 is taken as no id and stored as NULL.
                If retorno.Id <> 0 Then
                    idSinter = retorno.Id
                End If

                ' Read even when blank; ValorNulo turns a blank CIB into NULL.
                If retorno.UiIncluida IsNot Nothing AndAlso
               retorno.UiIncluida.Cib IsNot Nothing Then

                    cib = retorno.UiIncluida.Cib.Valor
                    situacaoCib = retorno.UiIncluida.Cib.Situacao

                End If

                ' Serialized only when the list has entries; MontarSqlConsulta later takes the
                ' first "erro":" value from this text for the grid message.
                If retorno.CamposInvalidos IsNot Nothing AndAlso
               retorno.CamposInvalidos.Count > 0 Then

                    camposInvalidos =
                    JsonConvert.SerializeObject(
                        retorno.CamposInvalidos,
                        Formatting.None
                    )

                End If

                ' The whole result as compact JSON, kept in retornoJson.
                retornoJson =
                JsonConvert.SerializeObject(
                    retorno,
                    Formatting.None
                )

            End If

            If validacao AndAlso resultadoValidacao IsNot Nothing Then mensagem = resultadoValidacao.Mensagem
            ' Parameters are added with explicit types, and AdicionarParametro passes every value
            ' through ValorNulo, so Nothing and blank strings become NULL.
            Using cmd As New SqlCommand("
            INSERT INTO tb_log_sinter_imovel
            (
                cadastro,
                exercicio,
                inscricaoImobiliaria,
                dataEnvio,
                sucesso,
                cib,
                situacaoCib,
                idSinter,
                mensagem,
                camposInvalidos,
                payloadJson,
                retornoJson,
                tipoLog,
                validado
            )
            VALUES
            (
                @cadastro,
                @exercicio,
                @inscricaoImobiliaria,
                GETDATE(),
                @sucesso,
                @cib,
                @situacaoCib,
                @idSinter,
                @mensagem,
                @camposInvalidos,
                @payloadJson,
                @retornoJson,
                @tipoLog,
                @validado
            )
            ", conn)
                AdicionarParametro(cmd, "@cadastro", SqlDbType.Int, identificacao.Cadastro)
                AdicionarParametro(cmd, "@exercicio", SqlDbType.Int, identificacao.Exercicio)
                AdicionarParametro(cmd, "@inscricaoImobiliaria", SqlDbType.VarChar, ValorNulo(identificacao.Inscricao), 45)
                AdicionarParametro(cmd, "@sucesso", SqlDbType.Bit, sucesso)
                ' Sizes 50 and 100 bound the text sent for cib and situacaoCib.
                AdicionarParametro(cmd, "@cib", SqlDbType.VarChar, ValorNulo(cib), 50)
                AdicionarParametro(cmd, "@situacaoCib", SqlDbType.VarChar, ValorNulo(situacaoCib), 100)
                AdicionarParametro(cmd, "@idSinter", SqlDbType.Int, idSinter)
                AdicionarParametro(cmd, "@mensagem", SqlDbType.VarChar, ValorNulo(mensagem))
                AdicionarParametro(cmd, "@camposInvalidos", SqlDbType.VarChar, ValorNulo(camposInvalidos))
                AdicionarParametro(cmd, "@payloadJson", SqlDbType.VarChar, ValorNulo(identificacao.JsonEnviado))
                AdicionarParametro(cmd, "@retornoJson", SqlDbType.VarChar, ValorNulo(retornoJson))
                AdicionarParametro(cmd, "@tipoLog", SqlDbType.VarChar, If(validacao, "VALIDACAO", "ENVIO"), 20)
                Dim validadoValue As Object = DBNull.Value
                If validacao AndAlso resultadoValidacao IsNot Nothing Then validadoValue = resultadoValidacao.Valido
                AdicionarParametro(cmd, "@validado", SqlDbType.Bit, validadoValue)

                ' Opened only now, after the command is fully built.
                AbrirConexao()
                cmd.ExecuteNonQuery()

                ' The log row is inserted first, so if the CIB update fails the log already holds
                ' the CIB. AtualizarCibsExistentes copies the latest logged CIB back into
                ' tb_cadastro_iptu. The failure is rethrown below for the caller to report.
                If sucesso AndAlso
               Not String.IsNullOrWhiteSpace(cib) Then

                    AtualizarCibCadastroIptu(
                    identificacao.Exercicio,
                    identificacao.Cadastro,
                    cib
                )

                End If

            End Using

        Catch ex As Exception
            ' Falha de log de erro não interrompe o fluxo principal
            If sucesso Then Throw

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a failed ENVIO row that carries only the message and the sent JSON, with all API
    ''' fields NULL. That row becomes the newest ENVIO row, so on the next load the property shows
    ''' statusSinter -1, appears under ErrosEnvio and displays this message in mensagemValidacao.
    ''' Errors are swallowed because it is called from catch blocks.
    ''' </summary>
    Private Sub RegistrarLogImovelFalha(identificacao As ImovelEnvio,
                                   mensagem As String)

        Try

            Using cmd As New SqlCommand("
        INSERT INTO tb_log_sinter_imovel
        (
            cadastro,
            exercicio,
            inscricaoImobiliaria,
            dataEnvio,
            sucesso,
            cib,
            situacaoCib,
            idSinter,
            mensagem,
            camposInvalidos,
            payloadJson,
            retornoJson,
            tipoLog,
            validado
        )
        VALUES
        (
            @cadastro,
            @exercicio,
            @inscricaoImobiliaria,
            GETDATE(),
            0,
            @cib,
            @situacaoCib,
            @idSinter,
            @mensagem,
            @camposInvalidos,
            @payloadJson,
            @retornoJson,
            @tipoLog,
            @validado
        )
        ", conn)

                AdicionarParametro(cmd, "@cadastro", SqlDbType.Int, identificacao.Cadastro)
                AdicionarParametro(cmd, "@exercicio", SqlDbType.Int, identificacao.Exercicio)
                AdicionarParametro(cmd, "@inscricaoImobiliaria", SqlDbType.VarChar, ValorNulo(identificacao.Inscricao), 45)
                AdicionarParametro(cmd, "@cib", SqlDbType.VarChar, DBNull.Value, 50)
                AdicionarParametro(cmd, "@situacaoCib", SqlDbType.VarChar, DBNull.Value, 100)
                AdicionarParametro(cmd, "@idSinter", SqlDbType.Int, DBNull.Value)
                AdicionarParametro(cmd, "@mensagem", SqlDbType.VarChar, ValorNulo(mensagem))
                AdicionarParametro(cmd, "@camposInvalidos", SqlDbType.VarChar, DBNull.Value)
                AdicionarParametro(cmd, "@payloadJson", SqlDbType.VarChar, ValorNulo(identificacao.JsonEnviado))
                AdicionarParametro(cmd, "@retornoJson", SqlDbType.VarChar, DBNull.Value)
                AdicionarParametro(cmd, "@tipoLog", SqlDbType.VarChar, "ENVIO", 20)
                AdicionarParametro(cmd, "@validado", SqlDbType.Bit, DBNull.Value)

                ' Opened just before executing, as in the other log writers.
                AbrirConexao()
                cmd.ExecuteNonQuery()

            End Using

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Shows the total, sent and failed counts in one message box, with a warning icon when any
    ''' failure occurred.
    ''' </summary>
    Private Sub MostrarResumo(
        total As Integer,
        enviados As Integer,
        erros As Integer,
        mensagens As List(Of String))

        Dim texto As String =
        "Resumo" & Environment.NewLine & Environment.NewLine &
        "Total: " & total.ToString() & Environment.NewLine &
        "Enviados: " & enviados.ToString() & Environment.NewLine &
        "Erros: " & erros.ToString()

        MessageBox.Show(
        texto,
        "Envio SINTER",
        MessageBoxButtons.OK,
        If(erros > 0,
           MessageBoxIcon.Warning,
           MessageBoxIcon.Information)
    )

    End Sub

    ''' <summary>
    ''' Builds a readable error for a failed result: SINTER's message, then one line per invalid
    ''' field. For example, message 'Falha' plus field cep with error 'inválido' and IdFalha 'F1'
    ''' gives 'Falha', a newline, then 'Campo: cep | Erro: inválido | ID Falha: F1'.
    ''' </summary>
    Private Function ObterMensagemErro(
    retorno As RetornoSinter) As String

        ' Used when the entry at this position was Nothing.
        If retorno Is Nothing Then
            Return "Nenhum retorno foi recebido para este imóvel."
        End If

        Dim mensagens As New List(Of String)

        If Not String.IsNullOrWhiteSpace(retorno.Mensagem) Then
            mensagens.Add(retorno.Mensagem)
        End If

        If retorno.CamposInvalidos IsNot Nothing Then

            For Each campoInvalido In retorno.CamposInvalidos

                Dim mensagem As String =
                "Campo: " & campoInvalido.Campo &
                " | Erro: " & campoInvalido.Erro

                ' IdFalha is appended only when present.
                If Not String.IsNullOrWhiteSpace(campoInvalido.IdFalha) Then
                    mensagem &= " | ID Falha: " &
                                campoInvalido.IdFalha
                End If

                mensagens.Add(mensagem)

            Next

        End If

        ' Neither a message nor invalid fields were returned.
        If mensagens.Count = 0 Then
            Return "Erro desconhecido."
        End If

        Return String.Join(
        Environment.NewLine,
        mensagens
    )

    End Function

    ''' <summary>
    ''' Requests a token with the client-credentials grant by posting client id and secret as form
    ''' fields to tokenEndpoint, and returns the access token. Every failure is rethrown with the
    ''' prefix 'Erro na autenticação do SINTER.' and the original as InnerException.
    ''' </summary>
    Private Function GetAccessToken(clientId As String,
                                clientSecret As String,
                                tokenEndpoint As String) As String
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim cliente As New RestClient(tokenEndpoint)
            Dim request As New RestRequest(Method.POST)

            ' Form encoding: RestSharp sends the three AddParameter values as the form body of
            ' this POST.
            request.AddHeader("Content-Type", "application/x-www-form-urlencoded")
            request.AddParameter("grant_type", "client_credentials")
            request.AddParameter("client_id", clientId)
            request.AddParameter("client_secret", clientSecret)

            Dim response As IRestResponse = cliente.Execute(request)

            If response Is Nothing Then

                Throw New Exception(
                "Nenhuma resposta foi recebida do servidor de autenticação."
            )

            End If

            ' Only 200 counts as success here, while EnviarImoveisSinter accepts any 2xx.
            If response.StatusCode <> Net.HttpStatusCode.OK Then

                Throw New Exception(
                "Erro ao obter token." & Environment.NewLine &
                "HTTP: " & CInt(response.StatusCode).ToString() &
                Environment.NewLine &
                response.Content
            )

            End If

            Dim tokenInfo =
            JsonConvert.DeserializeObject(Of TokenSinterGet)(
                response.Content
            )

            ' A 200 response without a token is still a failure.
            If tokenInfo Is Nothing OrElse
           String.IsNullOrWhiteSpace(tokenInfo.AccessToken) Then

                Throw New Exception(
                "A resposta de autenticação não contém access_token."
            )

            End If

            Return tokenInfo.AccessToken

        Catch ex As Exception

            Throw New Exception(
            "Erro na autenticação do SINTER." & Environment.NewLine &
            ex.Message,
            ex
        )

        End Try

    End Function

    ' Lê do banco as informações para fazer a autenticação na API do SINTER
    Private Function CarregarConfiguracao() As SinterApiConfig
        ' Reads the active row of tb_parametros_sinter, and returns Nothing when there is
        ' none. Columns map to SinterApiConfig properties by name, ignoring case. NULL columns and
        ' columns without a writable property are skipped, so those properties keep their
        ' defaults.
        Dim config As SinterApiConfig = Nothing
        ' Only rows with data_exclusao NULL qualify, and TOP 1 takes one of them.
        Dim sql As String = "SELECT TOP 1 * FROM tb_parametros_sinter WHERE data_exclusao IS NULL"

        Using command As New SqlCommand(sql, conn)
            ' Opened here and closed by FecharConexao at the end.
            AbrirConexao()

            Using reader As SqlDataReader = command.ExecuteReader()

                If reader.Read() Then

                    config = New SinterApiConfig()

                    For i As Integer = 0 To reader.FieldCount - 1

                        Dim colunaNome As String = reader.GetName(i)
                        Dim valor As Object = reader(i)

                        If valor Is DBNull.Value Then Continue For

                        Dim prop = config.GetType().GetProperty(
                        colunaNome,
                        Reflection.BindingFlags.Public Or
                        Reflection.BindingFlags.Instance Or
                        Reflection.BindingFlags.IgnoreCase
                    )

                        ' Se não existir propriedade correspondente, ignora
                        If prop Is Nothing OrElse Not prop.CanWrite Then Continue For

                        ' Conversão simples
                        If prop.PropertyType Is GetType(String) Then
                            prop.SetValue(config, Convert.ToString(valor), Nothing)
                        Else
                            ' Convert.ChangeType throws when a value does not fit the property
                            ' type, which ends the method with that exception.
                            prop.SetValue(config, Convert.ChangeType(valor, prop.PropertyType), Nothing)
                        End If

                    Next

                End If

            End Using

        End Using
        ' The only method here that closes conn; the others open it when needed and leave it open.
        FecharConexao()

        Return config

    End Function

    ''' <summary>
    ''' Checks, in order, the four settings needed for the token and the send, and throws for the
    ''' first blank one, so the message names one missing setting at a time.
    ''' </summary>
    Private Sub ValidarConfiguracao(config As SinterApiConfig)

        If config Is Nothing Then
            Throw New Exception("Configuração do SINTER não encontrada.")
        End If

        If String.IsNullOrWhiteSpace(config.clientId) Then
            Throw New Exception("clientId não configurado.")
        End If

        If String.IsNullOrWhiteSpace(config.clientSecret) Then
            Throw New Exception("clientSecret não configurado.")
        End If

        If String.IsNullOrWhiteSpace(config.tokenEndpoint) Then
            Throw New Exception("tokenEndpoint não configurado.")
        End If

        If String.IsNullOrWhiteSpace(config.urlApi) Then
            Throw New Exception("urlApi não configurado.")
        End If

    End Sub

    ''' <summary>
    ''' Opens only from the Closed state; an open connection is reused by whichever command runs
    ''' next.
    ''' </summary>
    Private Sub AbrirConexao()
        If conn.State = ConnectionState.Closed Then conn.Open()
    End Sub

    Private Sub FecharConexao()
        If conn.State = ConnectionState.Open Then conn.Close()
    End Sub

    ''' <summary>
    ''' Maps values meant for SQL parameters: Nothing and blank or whitespace strings become DBNull,
    ''' and everything else passes unchanged, so '  ' is stored as NULL while 0 and False stay as
    ''' they are.
    ''' </summary>
    Private Function ValorNulo(valor As Object) As Object

        If valor Is Nothing Then
            Return DBNull.Value
        End If

        If TypeOf valor Is String AndAlso
       String.IsNullOrWhiteSpace(CStr(valor)) Then
            Return DBNull.Value
        End If

        Return valor

    End Function

    ''' <summary>
    ''' Adds a typed parameter, with a size only when tamanho is positive, and always stores
    ''' ValorNulo(valor); callers that already pass DBNull.Value get it back unchanged.
    ''' </summary>
    Private Sub AdicionarParametro(cmd As SqlCommand,
                               nome As String,
                               tipo As SqlDbType,
                               valor As Object,
                               Optional tamanho As Integer = 0)

        Dim parametro As SqlParameter

        If tamanho > 0 Then
            parametro = cmd.Parameters.Add(nome, tipo, tamanho)
        Else
            parametro = cmd.Parameters.Add(nome, tipo)
        End If

        parametro.Value = ValorNulo(valor)

    End Sub

    ''' <summary>
    ''' Reads a cell as trimmed text, with Nothing and DBNull both giving an empty string.
    ''' </summary>
    Private Function ObterString(
    view As GridView,
    handle As Integer,
    coluna As String) As String

        Dim valor As Object =
        view.GetRowCellValue(handle, coluna)

        If valor Is Nothing OrElse valor Is DBNull.Value Then
            Return String.Empty
        End If

        Return Convert.ToString(valor).Trim()

    End Function

    ''' <summary>
    ''' Reads a cell as Integer through its text form; Nothing, DBNull and text that is not an
    ''' integer give 0, so '12' gives 12 while '12.5' gives 0. Callers therefore treat 0 or less as
    ''' missing.
    ''' </summary>
    Private Function ObterInteger(
    view As GridView,
    handle As Integer,
    coluna As String) As Integer

        Dim valor As Object =
        view.GetRowCellValue(handle, coluna)

        If valor Is Nothing OrElse valor Is DBNull.Value Then
            Return 0
        End If

        Dim retorno As Integer

        If Integer.TryParse(
        Convert.ToString(valor),
        retorno) Then

            Return retorno

        End If

        Return 0

    End Function

    ''' <summary>
    ''' Reads a cell as Decimal using the current culture; missing or unconvertible values give 0.
    ''' </summary>
    Private Function ObterDecimal(
    view As GridView,
    handle As Integer,
    coluna As String) As Decimal

        Dim valor As Object =
        view.GetRowCellValue(handle, coluna)

        If valor Is Nothing OrElse valor Is DBNull.Value Then
            Return 0D
        End If

        Try

            Return Convert.ToDecimal(
            valor,
            CultureInfo.CurrentCulture
        )

        Catch
            Return 0D
        End Try

    End Function

    ''' <summary>
    ''' Keeps only digits: '01310-100' becomes '01310100', eight digits, which passes the CEP check.
    ''' </summary>
    Private Function SomenteNumeros(valor As String) As String

        If String.IsNullOrWhiteSpace(valor) Then
            Return String.Empty
        End If

        Return New String(
        valor.
        Where(Function(c) Char.IsDigit(c)).
        ToArray()
    )

    End Function

    ''' <summary>
    ''' Strips accents by decomposing to FormD, dropping the combining marks and recomposing to
    ''' FormC, so 'São José' becomes 'Sao Jose'. The text is trimmed first, and a blank or Nothing
    ''' input is returned as given.
    ''' </summary>
    Public Shared Function RemoverAcentos(texto As String) As String

        If String.IsNullOrWhiteSpace(texto) Then
            Return texto
        End If

        texto = texto.Trim()

        Dim formD As String = texto.Normalize(
        NormalizationForm.FormD
    )

        Dim resultado As New StringBuilder()

        For Each c As Char In formD

            Dim uc As UnicodeCategory =
            CharUnicodeInfo.GetUnicodeCategory(c)

            If uc <> UnicodeCategory.NonSpacingMark Then
                resultado.Append(c)
            End If

        Next

        Return resultado.ToString().Normalize(
        NormalizationForm.FormC
    )

    End Function

    ''' <summary>
    ''' Returns 'Nome-UF' for a city code, for example 'Londrina-PR'. Returns an empty string when
    ''' the code is not positive, no row matches, or the query fails.
    ''' </summary>
    Private Function BuscarCidadeComUF(
    codigoCidade As Integer) As String

        If codigoCidade <= 0 Then
            Return String.Empty
        End If

        Try

            Dim sql As String = "
            SELECT TOP 1
                c.CidNome + '-' + e.EstadoSigla
            FROM tb_cidades AS c

            INNER JOIN tb_estados AS e
                ON e.EstadoID = c.EstadoID

            WHERE c.CidadeID = @codigoCidade
        "

            Using cmd As New SqlCommand(sql, conn)

                cmd.Parameters.Add(
                "@codigoCidade",
                SqlDbType.Int
            ).Value = codigoCidade

                AbrirConexao()

                Dim resultado As Object =
                cmd.ExecuteScalar()

                If resultado Is Nothing OrElse
               resultado Is DBNull.Value Then

                    Return String.Empty

                End If

                Return Convert.ToString(resultado).Trim()

            End Using

        Catch ex As Exception

            ' Errors are swallowed, and callers read the empty string as city not found.
            Return String.Empty

        End Try

    End Function

    ''' <summary>
    ''' Splits 'Nome-UF' at the last hyphen, so 'Sao Paulo-SP' matches Cidade 'SAO PAULO' and
    ''' Estado 'SP'. The city comparison uses an accent- and case-insensitive collation. Returns 0
    ''' when no row matches and -1 on a query error.
    ''' </summary>
    Private Function BuscarCodigoIBGE(cidade As String) As Integer

        Dim codigoIBGE As Integer = 0

        If String.IsNullOrWhiteSpace(cidade) Then
            Return codigoIBGE
        End If

        Try

            ' Accents are removed and the text is uppercased before the query, so it matches
            ' through the case- and accent-insensitive collation.
            cidade = RemoverAcentos(cidade).ToUpper().Trim()

            ' LEN(@cidade) minus the position of '-' in the reversed text is the length before the
            ' last hyphen. 'LONDRINA-PR' has length 11 and '-' is third in 'RP-ANIRDNOL', so LEFT
            ' takes 8 characters, 'LONDRINA', and RIGHT takes 'PR'. A name that itself holds a
            ' hyphen, such as 'A-B-SP', keeps 'A-B'.
            Dim sql As String = "
                SELECT TOP 1
                    IBGE
                FROM nfs_municipio_ibge
                WHERE
                    UPPER(Cidade) COLLATE Latin1_General_CI_AI =
                        UPPER(
                            LEFT(
                                @cidade,
                                LEN(@cidade) - CHARINDEX('-', REVERSE(@cidade))
                            )
                        ) COLLATE Latin1_General_CI_AI
                    AND
                    UPPER(Estado) =
                        UPPER(
                            RIGHT(@cidade, 2)
                        )
            "

            Using cmd As New SqlCommand(sql, conn)

                cmd.Parameters.Add(
                "@cidade",
                SqlDbType.VarChar,
                255
            ).Value = cidade

                AbrirConexao()

                Dim valor As Object = cmd.ExecuteScalar()

                If valor Is Nothing OrElse valor Is DBNull.Value Then
                    codigoIBGE = 0
                Else
                    codigoIBGE = Convert.ToInt32(valor)
                End If


            End Using

        Catch ex As Exception
            ' Any query or conversion error yields -1, distinct from 0 for no match.
            codigoIBGE = -1
        End Try

        Return codigoIBGE

    End Function

    ''' <summary>
    ''' Validates the given rows one by one: each is checked with MontarPayloadSinter, logged as a
    ''' VALIDACAO row and, when valid, written back to tb_cadastro_iptu. The results are then copied
    ''' into the grid's validado and mensagemValidacao cells, the send button is re-evaluated and a
    ''' summary is shown.
    ''' </summary>
    Public Sub VALIDAR_SELECIONADOS(view As GridView, rows() As Integer)
        ' Commits a pending editor value first, as in SALVAR_SELECIONADOS, so the check sees the
        ' latest combo choice.
        view.PostEditor()
        view.UpdateCurrentRow()
        If rows.Length = 0 Then
            MessageBox.Show("Selecione pelo menos um imóvel para validar.", "Validação", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim validados As Integer = 0
        Dim erros As Integer = 0
        Dim mensagens As New List(Of String)
        ' Keyed by row handle; Add throws if the same handle appears twice in rows.
        Dim resultados As New Dictionary(Of Integer, ResultadoValidacao)

        For Each rowHandle In rows

            Dim resultado = ValidarImovel(view, rowHandle)
            resultados.Add(rowHandle, resultado)

            Dim identificacaoLog As ImovelEnvio = CriarIdentificacao(view, rowHandle)
            ' The log is written before the database update, so an update failure below changes
            ' the grid result but not the logged validado.
            RegistrarLogValidacao(identificacaoLog, resultado)

            If resultado.Valido Then
                Try
                    ' Writes the edited classification even though only validation was requested,
                    ' so a valid row's edits persist without sending.
                    AtualizarCadastro(view, rowHandle)
                    validados += 1
                Catch ex As Exception
                    ' The row is shown as invalid, with the database error as its message.
                    resultado.Valido = False
                    resultado.Mensagem = "Validação OK, mas não foi possível atualizar o cadastro: " & ex.Message
                    erros += 1

                    mensagens.Add(
                    $"Cadastro {identificacaoLog.Cadastro}: {resultado.Mensagem}"
                )
                End Try
            Else
                erros += 1
                Dim cadastro As String = ObterString(view, rowHandle, "cadastro")
                mensagens.Add($"Cadastro {cadastro}: {resultado.Mensagem}")
            End If
        Next
        ' Grid cells are set after every row was logged and updated; the validado written here is
        ' what Grid_RowStyle and AtualizarEstadoBotaoEnviar read.
        For Each item In resultados
            Dim rowHandle As Integer = item.Key
            Dim valor As ResultadoValidacao = item.Value

            view.SetRowCellValue(
            rowHandle,
            "validado",
            valor.Valido
        )

            view.SetRowCellValue(
            rowHandle,
            "mensagemValidacao",
            valor.Mensagem
        )

        Next

        ' Redraws rows so the new validado values change their colors.
        view.RefreshData()

        ' Enables sending only when every checked row is now validated.
        AtualizarEstadoBotaoEnviar(view)
        Dim texto As String =
        "Resumo" & Environment.NewLine & Environment.NewLine &
        "Total: " & rows.Length.ToString() & Environment.NewLine &
        "Validados: " & validados.ToString() & Environment.NewLine &
        "Erros: " & erros.ToString()
        MessageBox.Show(
        texto,
        "Validação dos imóveis",
        MessageBoxButtons.OK,
        If(erros > 0,
           MessageBoxIcon.Warning,
           MessageBoxIcon.Information)
    )

    End Sub

    ''' <summary>
    ''' Enables btnEnviar on FrmValidacaoImovel when at least one data row is checked and every
    ''' checked row has validado True; a NULL or False value on any checked row disables it.
    ''' </summary>
    Private Sub AtualizarEstadoBotaoEnviar(view As GridView)
        ' Without an active form, the button keeps its state.
        If Windows.Forms.Form.ActiveForm Is Nothing Then Exit Sub
        Dim rowsValidacao As Integer() =
        view.
        GetSelectedRows().
        Where(Function(rowHandle) rowHandle >= 0).
        ToArray()


        Dim habilitar As Boolean = rowsValidacao.Length > 0
        For Each rowHandle In rowsValidacao
            Dim validadoValue As Object = view.GetRowCellValue(rowHandle, "validado")
            If validadoValue Is Nothing OrElse validadoValue Is DBNull.Value OrElse Not Convert.ToBoolean(validadoValue) Then
                habilitar = False
                Exit For
            End If
        Next

        FrmValidacaoImovel.btnEnviar.Enabled = habilitar
    End Sub


    ''' <summary>
    ''' Runs the payload builder only for its checks: no exception means valid with message 'OK',
    ''' and an exception's message becomes the validation message.
    ''' </summary>
    Private Function ValidarImovel(view As GridView, handle As Integer) As ResultadoValidacao
        Dim resultadoValidacao As New ResultadoValidacao()
        Try
            Dim payload = MontarPayloadSinter(view, handle)
            resultadoValidacao.Valido = True
            resultadoValidacao.Mensagem = "OK"
        Catch ex As Exception
            resultadoValidacao.Valido = False
            resultadoValidacao.Mensagem = ex.Message
        End Try
        Return resultadoValidacao
    End Function

    ''' <summary>
    ''' Builds the SINTER payload of one grid row and throws on the first rule it breaks; messages
    ''' about the row start with 'Imóvel {cadastro}: ', which MontarSqlConsulta later cuts at the
    ''' first colon for display. The row's city must equal the configured city, tipoImovel must be 1
    ''' to 3, areaTerreno must not be negative, and bairro must have at most 30 characters. Each
    ''' type adds its own required fields, and a street type, a street name and an 8-digit CEP are
    ''' always needed.
    ''' </summary>
    Private Function MontarPayloadSinter(view As GridView, handle As Integer) As PayloadSinter
        Dim cadastro As String = ObterString(view, handle, "cadastro")
        If String.IsNullOrWhiteSpace(cadastro) Then Throw New Exception("A inscrição imobiliária é obrigatória.")

        ' The text check comes first; a non-numeric city then fails the integer check with the
        ' same message.
        Dim cidade As String = ObterString(view, handle, "codigoCidade")
        If String.IsNullOrWhiteSpace(cidade) Then Throw New Exception($"Imóvel {cadastro}: cidade é obrigatória.")

        Dim cidadeCodigo As Integer = ObterInteger(view, handle, "codigoCidade")
        If cidadeCodigo <= 0 Then
            Throw New Exception($"Imóvel {cadastro}: cidade é obrigatória.")
        End If

        Dim cidadeInfo As String = BuscarCidadeComUF(cidadeCodigo)

        If String.IsNullOrWhiteSpace(cidadeInfo) Then Throw New Exception($"Imóvel {cadastro}: " & $"não foi encontrada a cidade com código {cidadeCodigo}.")

        Dim wkCodigoCidade As Integer = 0
        ' WkCidade_Empresa is the configured city; a value that is not a positive integer stops
        ' every row.
        Integer.TryParse(Convert.ToString(WkCidade_Empresa), wkCodigoCidade)
        If wkCodigoCidade <= 0 Then Throw New Exception("A cidade configurada no sistema é inválida.")

        Dim wkCidade As String = BuscarCidadeComUF(wkCodigoCidade)

        If String.IsNullOrWhiteSpace(wkCidade) Then Throw New Exception("Não foi possível localizar a cidade " & $"configurada no sistema (código {wkCodigoCidade}).")
        ' Compares codes, not names; the names appear only in the message.
        If cidadeCodigo <> wkCodigoCidade Then
            Throw New Exception(
        $"Imóvel {cadastro}: pertence à cidade " &
        $"'{cidadeInfo}', " &
        "mas o sistema está configurado para " &
        $"'{wkCidade}'."
    )
        End If


        ' The type decides which extra fields are required below; 0 from a missing or unparsable
        ' cell fails here.
        Dim tipoImovel As Integer = ObterInteger(view, handle, "tipoImovel")
        If tipoImovel < 1 OrElse tipoImovel > 3 Then Throw New Exception($"Imóvel {cadastro}: " & $"tipoImovel inválido ({tipoImovel}).")
        Dim areaTerreno As Decimal = ObterDecimal(view, handle, "areaTerreno")
        ' Zero passes; only a negative land area is rejected.
        If areaTerreno < 0 Then Throw New Exception($"Imóvel {cadastro}: " & "areaTerreno inválida.")

        Dim bairro As String = ObterString(view, handle, "bairro")
        Dim temBairro As Boolean = Not String.IsNullOrWhiteSpace(bairro)

        If temBairro AndAlso bairro.Length > 30 Then Throw New Exception($"Imóvel {cadastro}: " & "bairro excede 30 caracteres.")
        Dim dadosGerais As New DadosGeraisImovel()
        dadosGerais.InscricaoImobiliaria = cadastro
        dadosGerais.TipoImovel = tipoImovel
        dadosGerais.AreaTerreno = areaTerreno
        dadosGerais.TemBairro = temBairro
        ' Type 1 needs nothing beyond the general data; type 2 needs architectural type,
        ' destination, a positive built area and a parcel id; type 3 needs a bice code from 1 to
        ' 12 and a destination.
        Select Case tipoImovel
            Case 1
            Case 2
                ' tpArquitetonico is the new code, set by the query through tb_depara_codigo or by
                ' view_CellValueChanged.
                Dim tpArquitetonico As Integer = ObterInteger(view, handle, "tpArquitetonico")
                If tpArquitetonico <= 0 Then Throw New Exception($"Imóvel {cadastro}: " & "tpArquitetonico é obrigatório para imóvel predial.")
                Dim destImovel As Integer = ObterInteger(view, handle, "destImovel")
                If destImovel <= 0 Then Throw New Exception($"Imóvel {cadastro}: " & "destinacaoImovel é obrigatório para imóvel predial.")
                Dim areaConstruida As Decimal = ObterDecimal(view, handle, "areaConstruida")
                If areaConstruida <= 0 Then Throw New Exception($"Imóvel {cadastro}: " & "areaConstruida é obrigatória para imóvel predial.")
                Dim idParcela As String = ObterString(view, handle, "idParcela")
                If String.IsNullOrWhiteSpace(idParcela) Then Throw New Exception($"Imóvel {cadastro}: " & "idParcela é obrigatório para imóvel predial.")
                dadosGerais.TpArquitetonico = tpArquitetonico
                dadosGerais.DestinacaoImovel = destImovel
                dadosGerais.AreaConstruida = areaConstruida
                dadosGerais.IdParcela = idParcela
            Case 3
                Dim bice As Integer = ObterInteger(view, handle, "biceCodigo")
                If bice < 1 OrElse bice > 12 Then Throw New Exception($"Imóvel {cadastro}: " & $"bice inválido ({bice}). " & "O valor deve estar entre 1 e 12.")
                Dim destImovel As Integer = ObterInteger(view, handle, "destImovel")
                If destImovel <= 0 Then Throw New Exception($"Imóvel {cadastro}: " & "destinacaoImovel é obrigatório.")
                dadosGerais.Bice = bice
                dadosGerais.DestinacaoImovel = destImovel
        End Select
        ' The query maps missing and unknown street types to 184, so loaded rows always have a
        ' positive value here.
        Dim tipoLogradouro As Integer = ObterInteger(view, handle, "tipoLogradouro")
        If tipoLogradouro <= 0 Then Throw New Exception($"Imóvel {cadastro}: " & "tipoLogradouro é obrigatório.")
        Dim nomeLogradouro As String = ObterString(view, handle, "nomeLogradouro")
        If String.IsNullOrWhiteSpace(nomeLogradouro) Then Throw New Exception($"Imóvel {cadastro}: " & "nomeLogradouro é obrigatório.")
        ' Non-digits are removed first, so '01310-100' and '01310100' both pass while 7 or 9
        ' digits fail.
        Dim cep As String = SomenteNumeros(ObterString(view, handle, "cep"))
        If cep.Length <> 8 Then Throw New Exception($"Imóvel {cadastro}: " & "CEP deve possuir 8 dígitos.")
        Dim enderecoImovel As New EnderecoImovel()
        enderecoImovel.TipoLogradouro = tipoLogradouro
        enderecoImovel.NomeLogradouro = nomeLogradouro
        enderecoImovel.Cep = cep

        ' Optional address fields are left Nothing when blank, and SerializarPayload's
        ' NullValueHandling.Ignore then omits them from the JSON.
        If temBairro Then
            enderecoImovel.Bairro = bairro
        End If

        Dim numeroImovel As String = ObterString(view, handle, "numeroImovel")
        If Not String.IsNullOrWhiteSpace(numeroImovel) Then
            enderecoImovel.NumeroImovel = numeroImovel
        End If

        Dim complEndereco As String = ObterString(view, handle, "complEndereco")
        If Not String.IsNullOrWhiteSpace(complEndereco) Then
            enderecoImovel.ComplEndereco = complEndereco
        End If

        Dim payload As New PayloadSinter()
        payload.DadosGeraisImovel = dadosGerais
        payload.EnderecoImovel = enderecoImovel

        Return payload

    End Function

    ''' <summary>
    ''' Serializes without indentation so each payload stays on one line, which the NDJSON batch
    ''' needs. Null properties are omitted, and numbers use invariant culture, so an area of 12.5 is
    ''' written with a dot whatever the local culture.
    ''' </summary>
    Private Function SerializarPayload(payload As PayloadSinter) As String
        Return JsonConvert.SerializeObject(payload, Formatting.None, New JsonSerializerSettings() With
        {
        .NullValueHandling = NullValueHandling.Ignore,
        .Culture = CultureInfo.InvariantCulture
    })
    End Function

    Private Function BuscarCidade(codigoCidade As Integer) As CidadeInfo

        If codigoCidade <= 0 Then Return Nothing

        Try

            Dim sql As String = "
            SELECT TOP 1
                c.CidadeID,
                c.CidNome,
                e.EstadoSigla
            FROM tb_cidades AS c

            INNER JOIN tb_estados AS e
                ON e.EstadoID = c.EstadoID

            WHERE c.CidadeID = @codigoCidade
        "

            Using cmd As New SqlCommand(sql, conn)

                cmd.Parameters.Add("@codigoCidade", SqlDbType.Int).Value = codigoCidade

                AbrirConexao()

                Using reader As SqlDataReader = cmd.ExecuteReader()

                    If Not reader.Read() Then
                        Return Nothing
                    End If

                    Dim cidade As New CidadeInfo()

                    cidade.Codigo = Convert.ToInt32(reader("CidadeID"))
                    cidade.Nome = Convert.ToString(reader("CidNome")).Trim()
                    cidade.UF = Convert.ToString(reader("EstadoSigla")).Trim()

                    Return cidade

                End Using

            End Using

        Catch

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Runs before an editor opens in one of the four description columns. Rows already sent
    ''' successfully are locked; otherwise the column's combo is refilled with current options, and
    ''' the editor is cancelled when no option applies.
    ''' </summary>
    Private Sub view_ShowingEditor(sender As Object, e As CancelEventArgs)
        Dim view As GridView = DirectCast(sender, GridView)
        If view.FocusedColumn Is Nothing Then Exit Sub
        Dim coluna As String = view.FocusedColumn.FieldName
        If coluna <> "tipoImovelDescricao" AndAlso
           coluna <> "tipoArquitetonico" AndAlso
           coluna <> "destinacaoImovel" AndAlso
            coluna <> "bice" Then
            Exit Sub
        End If
        ' statusSinter 1 means the newest send succeeded; those rows cannot be changed.
        Dim statusSinterValue As Object =
        view.GetRowCellValue(view.FocusedRowHandle, "statusSinter")

        If statusSinterValue IsNot Nothing AndAlso
       statusSinterValue IsNot DBNull.Value Then
            Dim statusCode As Integer = 0
            Integer.TryParse(
            Convert.ToString(statusSinterValue),
            statusCode
        )

            If statusCode = 1 Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Options 1 to 3 come from ObterDescricaoTipoImovel, matching the texts the query returns
        ' and view_CellValueChanged expects.
        If coluna = "tipoImovelDescricao" Then
            Dim combo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox =
            TryCast(view.FocusedColumn.ColumnEdit,
                    DevExpress.XtraEditors.Repository.RepositoryItemComboBox)

            If combo Is Nothing Then Exit Sub
            combo.Items.Clear()

            For codigo As Integer = 1 To 3
                Dim descricao As String =
                ObterDescricaoTipoImovel(codigo)

                If Not String.IsNullOrWhiteSpace(descricao) Then
                    combo.Items.Add(descricao)
                End If
            Next
        ElseIf coluna = "bice" Then
            ' bice applies only to type 3; the check reads the description cell, not tipoImovel.
            Dim tipoImovelDescricao As String =
            Convert.ToString(
            view.GetRowCellValue(
                view.FocusedRowHandle,
                "tipoImovelDescricao"
            )
        ).Trim()

            If Not tipoImovelDescricao.Equals(
                                "3 - Outro",
                                StringComparison.OrdinalIgnoreCase) Then

                e.Cancel = True

            Else

                Dim combo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox =
                TryCast(
                    view.FocusedColumn.ColumnEdit,
                    DevExpress.XtraEditors.Repository.RepositoryItemComboBox
                )

                If combo Is Nothing Then Exit Sub

                combo.Items.Clear()

                ' All twelve bice descriptions from ObterDescricaoBice.
                For codigo As Integer = 1 To 12

                    Dim descricao As String =
                    ObterDescricaoBice(codigo)

                    If Not String.IsNullOrWhiteSpace(descricao) Then
                        combo.Items.Add(descricao)
                    End If

                Next

            End If

        ElseIf coluna = "destinacaoImovel" Then
            ' Fixed destination list; each entry keeps the 'NN - text' form because
            ' view_CellValueChanged reads the number before the hyphen into destImovel and
            ' AtualizarCadastro stores the full text in dest_imovel.
            Dim combo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox =
            TryCast(view.FocusedColumn.ColumnEdit,
                    DevExpress.XtraEditors.Repository.RepositoryItemComboBox)

            If combo Is Nothing Then Exit Sub
            combo.Items.Clear()

            combo.Items.Add("01 - Residencial")
            combo.Items.Add("02 - Comercial")
            combo.Items.Add("03 - Prestação de serviço")
            combo.Items.Add("04 - Industrial")
            combo.Items.Add("05 - Educacional")
            combo.Items.Add("06 - Lazer")
            combo.Items.Add("07 - Desportos")
            combo.Items.Add("08 - Religioso")
            combo.Items.Add("09 - Institucional")
            combo.Items.Add("10 - Transporte")
            combo.Items.Add("11 - Comunicação")
            combo.Items.Add("12 - Saúde")
            combo.Items.Add("13 - Hotelaria")
            combo.Items.Add("14 - Uso misto")
            combo.Items.Add("15 - Urbano com destinação rural")
            combo.Items.Add("16 - Bem de uso comum do povo")
            combo.Items.Add("17 - Saneamento")
            combo.Items.Add("99 - Não Residencial")
        Else
            ' The remaining column is tipoArquitetonico, whose options come from the active
            ' de-para codes in tb_depara_codigo.
            Dim exercicio As Integer =
            ObterInteger(
                view,
                view.FocusedRowHandle,
                "exercicio"
            )

            If exercicio <= 0 Then
                Exit Sub
            End If

            ' Type 0 selects the de-para rows that are not tied to an exercicio, so the query does
            ' not use exercicio.
            Dim tipoValidacao As Integer = 0

            Dim combo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox =
            TryCast(
                view.FocusedColumn.ColumnEdit,
                DevExpress.XtraEditors.Repository.RepositoryItemComboBox
            )

            If combo Is Nothing Then
                Exit Sub
            End If

            Dim codigosNovos As List(Of Integer)

            Try
                codigosNovos =
                ObterCodigosNovosPermitidos(
                    tipoValidacao,
                    exercicio
                )

            Catch ex As Exception

                MessageBox.Show(
                    ex.Message,
                    "De-Para",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error
                )

                ' A database error cancels the editor instead of showing an empty list.
                e.Cancel = True
                Exit Sub

            End Try

            combo.Items.Clear()

            ' Codes outside 1 to 11 have no description and are skipped.
            For Each codigoNovo In codigosNovos

                Dim descricao As String =
                ObterDescricaoTipoArquitetonico(
                    codigoNovo
                )

                If Not String.IsNullOrWhiteSpace(
                descricao
            ) Then

                    combo.Items.Add(descricao)

                End If

            Next

            If combo.Items.Count = 0 Then

                MessageBox.Show(
                    "Não existem opções configuradas na tabela de-para para este exercício.",
                    "De-Para",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning
                )

                e.Cancel = True

            End If

        End If
    End Sub


    ''' <summary>
    ''' Keeps each hidden code column in step with the description the user picked, reading the
    ''' number before the first hyphen.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
        Dim view As GridView = DirectCast(sender, GridView)
        If e.RowHandle < 0 Then Exit Sub
        If e.Column.FieldName = "tipoImovelDescricao" Then
            Dim descricao As String =
            Convert.ToString(e.Value).Trim()

            Select Case descricao
                Case "1 - Territorial"
                    ' SetRowCellValue raises CellValueChanged again for tipoImovel, which none of
                    ' the branches handles, so there is no loop.
                    view.SetRowCellValue(e.RowHandle, "tipoImovel", 1)
                Case "2 - Predial"
                    view.SetRowCellValue(e.RowHandle, "tipoImovel", 2)
                Case "3 - Outro"
                    view.SetRowCellValue(e.RowHandle, "tipoImovel", 3)
            End Select
        End If
        If e.Column.FieldName = "tipoArquitetonico" Then
            Dim descricao As String =
            Convert.ToString(e.Value).Trim()

            Dim codigoNovo As Integer = 0

            ' '07 - Loja' splits at '-' into '07 ', which is trimmed to '07' and parsed to 7;
            ' blank or unparsable text leaves 0, stored below as DBNull.
            If Not String.IsNullOrWhiteSpace(descricao) Then
                Integer.TryParse(
                descricao.Split("-"c)(0).Trim(),
                codigoNovo
            )
            End If

            view.SetRowCellValue(
            e.RowHandle,
            "tpArquitetonico",
            If(codigoNovo > 0,
               CObj(codigoNovo),
               DBNull.Value)
        )
        End If
        ' Same parsing for the destination: '14 - Uso misto' stores 14 in destImovel.
        If e.Column.FieldName = "destinacaoImovel" Then
            Dim descricao As String =
            Convert.ToString(e.Value).Trim()

            Dim codigoDestino As Integer = 0

            If Not String.IsNullOrWhiteSpace(descricao) Then
                Integer.TryParse(
                descricao.Split("-"c)(0).Trim(),
                codigoDestino
            )
            End If

            view.SetRowCellValue(
            e.RowHandle,
            "destImovel",
            If(codigoDestino > 0,
               CObj(codigoDestino),
               DBNull.Value)
        )
        End If
        ' Same parsing for bice, feeding biceCodigo, which MontarPayloadSinter checks against 1 to
        ' 12.
        If e.Column.FieldName = "bice" Then
            Dim descricao As String =
            Convert.ToString(e.Value).Trim()

            Dim codigoBice As Integer = 0

            If Not String.IsNullOrWhiteSpace(descricao) Then
                Integer.TryParse(
                descricao.Split("-"c)(0).Trim(),
                codigoBice
            )
            End If

            view.SetRowCellValue(
            e.RowHandle,
            "biceCodigo",
            If(codigoBice >= 0,
               CObj(codigoBice),
               DBNull.Value)
        )
        End If

    End Sub

    ''' <summary>
    ''' Writes the row's edited classification back to its tb_cadastro_iptu record for (exercicio,
    ''' cadastro) inside a transaction. The update must touch exactly one row, or it is rolled back
    ''' and an exception is thrown.
    ''' </summary>
    Private Sub AtualizarCadastro(view As GridView, rowHandle As Integer)
        Dim exercicio As Integer = ObterInteger(view, rowHandle, "exercicio")
        Dim cadastro As Integer = ObterInteger(view, rowHandle, "cadastro")
        Dim tipoImovel As Integer =
        ObterInteger(view, rowHandle, "tipoImovel")
        ' The grid holds the new architectural code, but the database column expects the old one,
        ' so it is translated through tb_depara_codigo.
        Dim tpArquitetonico As Integer =
        ObterInteger(view, rowHandle, "tpArquitetonico")
        Dim destinacaoImovel As String =
        Convert.ToString(
            view.GetRowCellValue(
                rowHandle,
                "destinacaoImovel"
            )
        ).Trim()
        Dim bice As Integer =
        ObterInteger(view, rowHandle, "biceCodigo")

        Dim codigoTipoImovelAntigo As Integer = 0

        ' With no architectural type, codigo_tipoimovel is written as NULL.
        If tpArquitetonico > 0 Then

            codigoTipoImovelAntigo =
            ObterCodigoAntigo(
                tpArquitetonico,
                0
            )

            ' A new code without a type 0 mapping stops the update.
            If codigoTipoImovelAntigo <= 0 Then

                Throw New Exception(
            $"Cadastro {cadastro}: " &
            "não foi encontrado o código antigo do tipo arquitetônico."
        )

            End If

        End If

        ' bice is written only for type 3 rows; other rows keep their stored bice.
        Dim isOutro As Boolean = (tipoImovel = 3)

        Dim valorBice As Integer = 0

        If isOutro Then
            valorBice = bice
        End If
        ' classiImovel is stored as the text after the hyphen: 2 gives '2 - Predial' and then
        ' 'Predial', which the query trims and lowercases back to 'predial' to get type 2. An
        ' unknown type leaves an empty string, written as NULL.
        Dim classiImovel As String =
        ObterDescricaoTipoImovel(tipoImovel)

        If Not String.IsNullOrWhiteSpace(classiImovel) Then
            Dim indexHifen As Integer =
            classiImovel.IndexOf("-"c)

            If indexHifen >= 0 Then
                classiImovel =
                classiImovel.Substring(indexHifen + 1).Trim()
            End If
        End If
        Dim sql As String

        ' The SET list is built in pieces: the bice assignment is inserted before WHERE only for
        ' type 3.
        sql = "
        UPDATE tb_cadastro_iptu
        SET
            codigo_tipoimovel = @codigo_tipoimovel,
            dest_imovel = @dest_imovel,
            classiImovel = @classiImovel
    "
        If isOutro Then
            sql &= ",
            bice = @bice"
        End If
        sql &= "
        WHERE
            exercicio = @exercicio
            AND cadastro = @cadastro
    "
        ' Opened first because BeginTransaction needs an open connection.
        AbrirConexao()
        Using tran As SqlTransaction = conn.BeginTransaction()

            Try
                Using cmd As New SqlCommand(sql, conn, tran)

                    AdicionarParametro(
            cmd,
            "@codigo_tipoimovel",
            SqlDbType.Int,
            If(codigoTipoImovelAntigo > 0,
               CObj(codigoTipoImovelAntigo),
               DBNull.Value)
        )

                    ' dest_imovel keeps the whole description, such as '02 - Comercial'; the query
                    ' derives destImovel from its leading number.
                    AdicionarParametro(
            cmd,
            "@dest_imovel",
            SqlDbType.VarChar,
            If(Not String.IsNullOrWhiteSpace(destinacaoImovel),
               CObj(destinacaoImovel),
               DBNull.Value)
        )


                    AdicionarParametro(cmd, "@classiImovel", SqlDbType.VarChar, If(Not String.IsNullOrWhiteSpace(classiImovel), CObj(classiImovel), DBNull.Value))

                    If isOutro Then

                        AdicionarParametro(
                cmd,
                "@bice",
                SqlDbType.Int,
                valorBice
            )

                    End If

                    AdicionarParametro(
            cmd,
            "@exercicio",
            SqlDbType.Int,
            exercicio
        )

                    AdicionarParametro(
            cmd,
            "@cadastro",
            SqlDbType.Int,
            cadastro
        )

                    Dim totalAtualizado As Integer =
            cmd.ExecuteNonQuery()

                    ' Any count other than 1 undoes the change through the Catch below.
                    If totalAtualizado <> 1 Then

                        Throw New Exception(
($"Cadastro {cadastro}: registro não localizado para atualização."))

                    End If

                End Using

                tran.Commit()

            Catch

                ' A failing rollback is ignored, so the original exception is the one rethrown.
                Try
                    tran.Rollback()

                Catch
                End Try

                Throw

            End Try

        End Using

    End Sub


    ''' <summary>
    ''' Translates a new code into the old code via tb_depara_codigo: type 0 rows are looked up by
    ''' code alone, type 1 rows by code and WkExercicio. Returns 0 for a non-positive code or no
    ''' match.
    ''' </summary>
    Private Function ObterCodigoAntigo(
        codigoNovo As Integer,
        tipoValidacao As Integer) As Integer

        If codigoNovo <= 0 Then
            Return 0
        End If

        ' Thrown before the Try, so it reaches the caller without the de/para wrapper message.
        If tipoValidacao <> 0 AndAlso tipoValidacao <> 1 Then
            Throw New ArgumentException("O tipo de validação deve ser 0 ou 1.")
        End If

        Dim sqlVigente As String

        If tipoValidacao = 0 Then

            sqlVigente = "
            SELECT TOP 1
                codigo_antigo
            FROM tb_depara_codigo
            WHERE
                codigo_novo = @codigo_novo
                AND tipo_validacao = 0
        "

        Else

            sqlVigente = "
            SELECT TOP 1
                codigo_antigo
            FROM tb_depara_codigo
            WHERE
                codigo_novo = @codigo_novo
                AND tipo_validacao = 1
                AND exercicio = @exercicio
        "

        End If

        Try
            AbrirConexao()
            Using cmd As New SqlCommand(sqlVigente, conn)

                AdicionarParametro(
                cmd,
                "@codigo_novo",
                SqlDbType.Int,
                codigoNovo
            )

                ' @exercicio exists only in the type 1 query, so it is added only then.
                If tipoValidacao = 1 Then

                    AdicionarParametro(
                    cmd,
                    "@exercicio",
                    SqlDbType.Int,
                    WkExercicio
                )

                End If

                Dim valor As Object =
                cmd.ExecuteScalar()

                If valor Is Nothing OrElse
               valor Is DBNull.Value Then

                    Return 0

                End If

                Return Convert.ToInt32(valor)

            End Using

        Catch ex As Exception

            Throw New Exception(
            "Erro ao obter código antigo do de/para." &
            Environment.NewLine &
            ex.Message,
            ex
        )

        End Try

    End Function


    ''' <summary>
    ''' Lists the distinct active new codes of tb_depara_codigo for a validation type, in ascending
    ''' order; type 1 also filters by exercicio. NULL codes are skipped, and errors are rethrown
    ''' wrapped.
    ''' </summary>
    Private Function ObterCodigosNovosPermitidos(tipoValidacao As Integer,
                                             exercicio As Integer) As List(Of Integer)
        Dim codigos As New List(Of Integer)()
        Dim sqlVigente As String
        If tipoValidacao = 0 Then
            sqlVigente = "
            SELECT DISTINCT
                codigo_novo
            FROM tb_depara_codigo
            WHERE
                tipo_validacao = 0
                AND ativo = 1
            ORDER BY
                codigo_novo
        "
        Else
            sqlVigente = "
            SELECT DISTINCT
                codigo_novo
            FROM tb_depara_codigo
            WHERE
                tipo_validacao = 1
                AND exercicio = @exercicio
                AND ativo = 1
            ORDER BY
                codigo_novo
        "
        End If
        Try
            AbrirConexao()
            Using cmd As New SqlCommand(sqlVigente, conn)
                If tipoValidacao = 1 Then
                    AdicionarParametro(
                    cmd,
                    "@exercicio",
                    SqlDbType.Int,
                    exercicio
                )
                End If
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        If Not reader.IsDBNull(
                        reader.GetOrdinal("codigo_novo")
                    ) Then
                            codigos.Add(
                            Convert.ToInt32(
                                reader("codigo_novo")
                            )
                        )
                        End If
                    End While
                End Using
            End Using
        Catch ex As Exception
            Throw New Exception(
            "Erro ao consultar os códigos do de-para." &
            Environment.NewLine &
            ex.Message,
            ex
        )
        End Try
        Return codigos
    End Function

    ''' <summary>
    ''' A blank CIB changes nothing. Errors are rethrown wrapped, and RegistrarLogImovel passes them
    ''' on to ProcessarRetornos, which counts the property as an error.
    ''' </summary>
    Private Sub AtualizarCibCadastroIptu(
    exercicio As Integer,
    cadastro As Long,
    cib As String)
        Try
            ' Checked inside the Try, so a blank CIB returns without touching the database.
            If String.IsNullOrWhiteSpace(cib) Then Exit Sub
            Using cmdUpdate As New SqlCommand("
            UPDATE tb_cadastro_iptu
            SET cib = @cib
            WHERE exercicio = @exercicio
              AND cadastro = @cadastro
            ", conn)

                ' The parameter is declared with size 8, which bounds the cib text sent.
                AdicionarParametro(
                cmdUpdate,
                "@cib",
                SqlDbType.VarChar,
                cib,
                8
            )

                AdicionarParametro(
                cmdUpdate,
                "@exercicio",
                SqlDbType.Int,
                exercicio
            )

                ' cadastro is a Long here and is sent as BigInt, while the other statements send
                ' it as Int.
                AdicionarParametro(
                cmdUpdate,
                "@cadastro",
                SqlDbType.BigInt,
                cadastro
            )
                AbrirConexao()
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            Throw New Exception(
            "Erro ao atualizar o código cib no cadastro iptu." &
            Environment.NewLine &
            ex.Message,
            ex
        )
        End Try
    End Sub

    ''' <summary>
    ''' Copies into tb_cadastro_iptu, for every property, the newest non-blank CIB found in
    ''' tb_log_sinter_imovel; properties without a logged CIB are left unchanged.
    ''' </summary>
    Public Sub AtualizarCibsExistentes()
        Try
            ' ROW_NUMBER numbers each property's logged CIBs from the highest id_log down, and the
            ' rn = 1 join keeps only the newest. The leading semicolon ends any previous
            ' statement, which a WITH clause requires.
            Using cmd As New SqlCommand("
            ;WITH UltimoCib AS
            (
                SELECT
                    cadastro,
                    exercicio,
                    cib,
                    ROW_NUMBER() OVER (
                        PARTITION BY exercicio, cadastro
                        ORDER BY id_log DESC
                    ) AS rn
                FROM tb_log_sinter_imovel
                WHERE cib IS NOT NULL
                  AND LTRIM(RTRIM(cib)) <> ''
            )
            UPDATE c
            SET c.cib = l.cib
            FROM tb_cadastro_iptu c
            INNER JOIN UltimoCib l
                ON l.exercicio = c.exercicio
                AND l.cadastro = c.cadastro
            WHERE l.rn = 1;
            ", conn)
                AbrirConexao()
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            Throw New Exception(
            "Erro ao atualizar os códigos cib no cadastro iptu." &
            Environment.NewLine &
            ex.Message,
            ex
        )
        End Try
    End Sub

    ''' <summary>
    ''' Maps a type code to the description used by the query, the editor combo and
    ''' AtualizarCadastro; any other code gives an empty string.
    ''' </summary>
    Private Function ObterDescricaoTipoImovel(codigo As Integer) As String
        Select Case codigo
            Case 1
                Return "1 - Territorial"
            Case 2
                Return "2 - Predial"
            Case 3
                Return "3 - Outro"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' These texts must stay identical to the query's tipoArquitetonico texts, so that a loaded
    ''' value matches a combo item.
    ''' </summary>
    Private Function ObterDescricaoTipoArquitetonico(codigo As Integer) As String
        Select Case codigo
            Case 1
                Return "01 - Casa"
            Case 2
                Return "02 - Apartamento"
            Case 3
                Return "03 - Vaga de garagem"
            Case 4
                Return "04 - Lage"
            Case 5
                Return "05 - Sala"
            Case 6
                Return "06 - Conjunto de salas"
            Case 7
                Return "07 - Loja"
            Case 8
                Return "08 - Sobreloja"
            Case 9
                Return "09 - Estacionamento"
            Case 10
                Return "10 - Barraco"
            Case 11
                Return "11 - Galpão"
            Case Else
                Return String.Empty
        End Select
    End Function
    Private Function ObterDescricaoDestinacao(codigo As Integer) As String
        Select Case codigo
            Case 1 : Return "01 - Residencial"
            Case 2 : Return "02 - Comercial"
            Case 3 : Return "03 - Prestação de serviço"
            Case 4 : Return "04 - Industrial"
            Case 5 : Return "05 - Educacional"
            Case 6 : Return "06 - Lazer"
            Case 7 : Return "07 - Desportos"
            Case 8 : Return "08 - Religioso"
            Case 9 : Return "09 - Institucional"
            Case 10 : Return "10 - Transporte"
            Case 11 : Return "11 - Comunicação"
            Case 12 : Return "12 - Saúde"
            Case 13 : Return "13 - Hotelaria"
            Case 14 : Return "14 - Uso misto"
            Case 15 : Return "15 - Urbano com destinação rural"
            Case 16 : Return "16 - Bem de uso comum do povo"
            Case 17 : Return "17 - Saneamento"
            Case 99 : Return "99 - Não Residencial"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Same texts as the query's bice column, where the apostrophes are doubled for SQL.
    ''' </summary>
    Private Function ObterDescricaoBice(codigo As Integer) As String
        Select Case codigo
            Case 1
                Return "01 - Usinas nucleares, hidrelétricas e termoelétricas"
            Case 2
                Return "02 - Parques eólicos e plantas solares"
            Case 3
                Return "03 - Plataformas, sondas de prospecção e plantas de refino de petróleo e gás"
            Case 4
                Return "04 - Portos, eclusas, aeroportos, terminais rodoviários, ferroviários e hidroviários"
            Case 5
                Return "05 - Aquedutos, gasodutos e minerodutos"
            Case 6
                Return "06 - Aquíferos e jazidas minerais"
            Case 7
                Return "07 - Rodovias, estradas, vias vicinais, túneis, pontes e viadutos"
            Case 8
                Return "08 - Praças e logradouros"
            Case 9
                Return "09 - Museus, prédios e monumentos históricos e sítios arqueológicos"
            Case 10
                Return "10 - Terras indígenas e terras devolutas"
            Case 11
                Return "11 - Lagos, lagoas, rios, quedas d'água, reservatórios de barragens, açudes, cursos d'água navegáveis, mananciais e espelho d'água"
            Case 12
                Return "12 - Parques, florestas, áreas ambientais e unidades de conservação"
            Case Else
                Return String.Empty
        End Select
    End Function

    Private Function AtualizarImovelSinter(jsonImovel As String,
                                       accessToken As String,
                                       urlApi As String,
                                       codigoIBGE As Integer,
                                       cib As String) As ResultadoEnvioSinter

        Try

            Net.ServicePointManager.SecurityProtocol =
            Net.SecurityProtocolType.Tls12

            If String.IsNullOrWhiteSpace(cib) Then

                Throw New Exception(
                "O CIB do imóvel não foi informado."
            )

            End If

            If String.IsNullOrWhiteSpace(jsonImovel) Then

                Throw New Exception(
                "O JSON do imóvel não foi informado."
            )

            End If

            Dim url As String =
            urlApi.TrimEnd("/"c) &
            "/v1/" &
            codigoIBGE.ToString() &
            "/ui/" &
            Uri.EscapeDataString(cib)

            Dim cliente As New RestClient(url)

            Dim request As New RestRequest(Method.PUT)

            request.AddHeader(
            "Content-Type",
            "application/json;charset=UTF-8"
        )

            request.AddHeader(
            "Accept",
            "application/json"
        )

            request.AddHeader(
            "Authorization",
            "Bearer " & accessToken
        )

            request.AddParameter(
            "application/json",
            jsonImovel,
            ParameterType.RequestBody
        )

            Dim response As IRestResponse =
            cliente.Execute(request)

            If response Is Nothing Then

                Throw New Exception(
                "Nenhuma resposta foi recebida da API."
            )

            End If

            Dim resultado As New ResultadoEnvioSinter()

            resultado.HttpStatus = CInt(response.StatusCode)
            resultado.Conteudo = response.Content

            If CInt(response.StatusCode) < 200 OrElse
           CInt(response.StatusCode) >= 300 Then

                Throw New Exception(
                "Erro HTTP: " & CInt(response.StatusCode).ToString() &
                Environment.NewLine &
                response.Content
            )

            End If

            If String.IsNullOrWhiteSpace(response.Content) Then

                Throw New Exception(
                "A API não retornou conteúdo."
            )

            End If

            Dim retornoAlteracao As RetornoAlteracaoSinter =
            JsonConvert.DeserializeObject(
                Of RetornoAlteracaoSinter
            )(response.Content)

            If retornoAlteracao Is Nothing Then

                Throw New Exception(
                "Não foi possível interpretar o retorno da API."
            )

            End If

            '=========================================================
            ' CONVERTE A RESPOSTA PARA O FORMATO PADRÃO
            '=========================================================

            Dim retorno As New RetornoSinter()

            retorno.Id = retornoAlteracao.Id
            retorno.Mensagem = "Imóvel alterado com sucesso."
            retorno.CamposInvalidos = retornoAlteracao.CamposInvalidos

            If retornoAlteracao.UiAlterada IsNot Nothing Then

                Dim uiIncluida As New UiIncluida()

                uiIncluida.InscricaoImobiliaria =
                retornoAlteracao.UiAlterada.InscricaoImobiliaria

                uiIncluida.Cib =
                retornoAlteracao.UiAlterada.Cib

                retorno.UiIncluida = uiIncluida

            End If

            resultado.Retornos =
            New List(Of RetornoSinter) From {
                retorno
            }

            If retornoAlteracao.CamposInvalidos IsNot Nothing AndAlso
           retornoAlteracao.CamposInvalidos.Count > 0 Then

                Throw New Exception(
                "A API informou campos inválidos." &
                Environment.NewLine &
                response.Content
            )

            End If

            Return resultado

        Catch ex As Exception

            Throw New Exception(
            "Erro ao atualizar imóvel no SINTER." &
            Environment.NewLine &
            ex.Message,
            ex
        )

        End Try

    End Function

End Class
