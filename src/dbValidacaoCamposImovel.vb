' Loads codes from one of two lookup tables, selected by tipoValidacao, into a grid. Each code is
' paired with the replacement code stored for it in tb_depara_codigo, and the user picks
' replacements from a fixed list in an editable column. ALIMENTA_GRID builds a DataTable, merges
' existing mappings through CarregarDePara, rebuilds the grid columns and attaches the editor from
' CriarComboCodigo. SALVAR_GRID reads every data-source row back and deletes, updates or inserts
' mappings inside one transaction. Type 1 scopes every query to the year in WkExercicio, type 0 to
' rows whose exercicio is NULL, and all database work shares the connection conn.
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class dbValidacaoCamposImovel

    Private Function ObterMapa(ByVal tipoValidacao As Integer) As MapaValidacao

        Select Case tipoValidacao
            Case 0
                Return New MapaValidacao With {
                    .TipoValidacao = 0,
                    .Descricao = "Tipo Arquitetônico",
                    .Tabela = "tb_tipoimovel_iptu",
                    .ExercicioObrigatorio = False
                }

            Case 1
                Return New MapaValidacao With {
                    .TipoValidacao = 1,
                    .Descricao = "Destinação do Imóvel",
                    .Tabela = "tb_tipoconstrucao_iptu",
                    .ExercicioObrigatorio = True
                }
        End Select

        Return Nothing

    End Function

    ''' <summary>
    ''' Rebuilds the grid from scratch on each call: columns are cleared and regenerated from the
    ''' new DataTable, so any column layout applied earlier is lost. Errors are shown in a message
    ''' box instead of being thrown.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl,
                             ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView,
                             ByVal tipoValidacao As Integer,
                             ByVal somenteInconsistentes As Boolean)

        Try
            ' Suppresses repainting while columns are rebuilt; EndUpdate in Finally balances it,
            ' including on the early Exit Sub below.
            consultaGridView.BeginUpdate()

            Dim mapa = ObterMapa(tipoValidacao)
            If mapa Is Nothing Then
                MsgBox("Tipo de validação inválido.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim descricaoColuna As String = ""
            Dim sql As String = ""

            ' SQL para carregar J
            Select Case tipoValidacao

                Case 0

                    ' The display column joins code and description, e.g. code 3 with description
                    ' "X" gives "3 - X"; ISNULL keeps a null description from turning the whole
                    ' text NULL. Converting to INT in ORDER BY sorts numerically, so 10 follows 9
                    ' instead of 1.
                    sql = "
                        SELECT
                            codigo AS codigoId,
                            CAST(codigo AS VARCHAR(10))
                                + ' - ' +
                            ISNULL(descricao, '') AS codigo
                        FROM tb_tipoimovel_iptu
                        ORDER BY CONVERT(INT, codigo)
                    "

                    descricaoColuna = "Tipo Arquitetônico Sinter"


                Case 1
                    ' Display text is "year - code - description - valor_predial", with the value
                    ' cast to four decimals and its point replaced by a comma, so 12.5 shows as
                    ' "12,5000". A NULL valor_predial leaves that last segment empty. Only rows of
                    ' the current year are loaded.
                    sql = "
                        SELECT
                            codigo AS codigoId,

                            CAST(exercicio AS VARCHAR(4))
                                + ' - ' +
                            CAST(codigo AS VARCHAR(10))
                                + ' - ' +
                            ISNULL(descricao, '')
                                + ' - ' +
                            ISNULL(
                                REPLACE(
                                    CONVERT(
                                        VARCHAR(20),
                                        CAST(valor_predial AS DECIMAL(18,4))
                                    ),
                                    '.',
                                    ','
                                ),
                                ''
                            ) AS codigo

                        FROM tb_tipoconstrucao_iptu

                        WHERE exercicio = @exercicio

                        ORDER BY CONVERT(INT, codigo)
                    "

                    descricaoColuna = "Destinação Imóvel Sinter"

            End Select

            Dim dt As New DataTable

            Using da As New SqlDataAdapter(sql, conn)

                ' The type 0 query has no @exercicio placeholder, so the parameter is added only
                ' when the descriptor requires it.
                If mapa.ExercicioObrigatorio Then
                    da.SelectCommand.Parameters.Add("@exercicio",
                        SqlDbType.Int).Value = WkExercicio
                End If

                ' Fill opens conn itself when it is closed and returns it to its prior state
                ' afterwards.
                da.Fill(dt)

            End Using

            ' COLUNAS AUXILIARES DO DE / PARA
            dt.Columns.Add("codigoNovoId", GetType(Integer))
            dt.Columns.Add("codigoNovo", GetType(String))

            ' CARREGA O DE/PARA JÁ MAPEADO
            CarregarDePara(dt, tipoValidacao)

            ' The lookup editor from a previous load is captured before Columns.Clear drops the
            ' column. It is then removed from the repository and disposed, so repeated loads do
            ' not pile up editors in RepositoryItems.
            Dim comboAnterior As RepositoryItem = Nothing
            If consultaGridView.Columns("codigoNovoId") IsNot Nothing Then
                comboAnterior = consultaGridView.Columns("codigoNovoId").ColumnEdit
            End If
            ' Detaching the data source first lets PopulateColumns generate columns from the new
            ' table's schema.
            consultaGridControl.DataSource = Nothing
            consultaGridView.Columns.Clear()
            If comboAnterior IsNot Nothing Then
                consultaGridControl.RepositoryItems.Remove(comboAnterior)
                comboAnterior.Dispose()
            End If
            consultaGridControl.DataSource = dt
            consultaGridView.PopulateColumns()
            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = True

            ' CONFIGURA COLUNA j
            With consultaGridView.Columns("codigo")
                .Caption = "Código"
                .Width = 350
                .OptionsColumn.AllowEdit = False
            End With

            ' codigoId stays in the data so SALVAR_GRID can read the old code, but it is never
            ' shown. codigoNovoId is made visible again just below with its own caption.
            consultaGridView.Columns("codigoId").Visible = False
            consultaGridView.Columns("codigoNovoId").Visible = False

            ' CONFIGURA COLUNA K
            With consultaGridView.Columns("codigoNovoId")
                ' The caption depends on the validation type chosen in the Select Case above.
                .Caption = descricaoColuna
                .Width = 350
                .Visible = True
                .OptionsColumn.AllowEdit = True
            End With

            consultaGridView.Columns("codigoNovo").Visible = False

            ' CRIAR E ASSOCIAR O COMBO
            Dim combo = CriarComboCodigo(tipoValidacao)

            ' The editor's ValueMember is an integer codigoId, matching the integers stored in
            ' codigoNovoId, so a mapped cell displays the list text for its code.
            consultaGridControl.RepositoryItems.Add(combo)
            consultaGridView.Columns("codigoNovoId").ColumnEdit = combo

            ' The count covers every loaded row, mapped or not, and is written to a label on the
            ' form FrmValidacaoCamposImovel.
            FrmValidacaoCamposImovel.Label3.Text = "Qtd Registro(s): " & dt.Rows.Count

        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            consultaGridView.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' For each active mapping of this type, the method finds the first dt row whose codigoId
    ''' equals codigo_antigo and writes codigo_novo into codigoNovoId. Mappings whose old code is
    ''' not in dt are ignored. When two active mappings share an old code, the one read last
    ''' overwrites the earlier value.
    ''' </summary>
    Private Sub CarregarDePara(ByVal dt As DataTable, tipoValidacao As Integer)

        Dim sql = "
        SELECT
            codigo_antigo,
            codigo_novo
        FROM tb_depara_codigo
        WHERE tipo_validacao = @tipo_validacao
          AND ativo = 1
    "

        ' Uses the same year filter as the write helpers, so loading and saving see the same set
        ' of rows.
        If tipoValidacao = 1 Then
            sql &= "
            AND exercicio = @exercicio
        "
        Else
            sql &= "
            AND exercicio IS NULL
        "
        End If

        Using cmd As New SqlClient.SqlCommand(sql, conn)

            cmd.Parameters.Add("@tipo_validacao", SqlDbType.Int).Value = tipoValidacao

            If tipoValidacao = 1 Then
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If

            ' The connection is opened only when it is closed; an already open conn is reused as
            ' it is.
            If conn.State = ConnectionState.Closed Then conn.Open()

            Using rd = cmd.ExecuteReader()

                Dim codigoAntigo As Integer
                Dim codigoNovo As Integer

                While rd.Read()

                    codigoAntigo = Convert.ToInt32(rd("codigo_antigo"))
                    codigoNovo = Convert.ToInt32(rd("codigo_novo"))

                    ' Percorre os registros do "dt" e procura qq Código é um codigoAntigo e qq Código Novo é o codigoNovo
                    For Each r As DataRow In dt.Rows

                        If Convert.ToInt32(r("codigoId")) = codigoAntigo Then

                            r("codigoNovoId") = codigoNovo
                            ' Only the first row with a matching codigoId receives the new code.
                            Exit For

                        End If
                    Next

                End While

            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Linear search that returns the display text of the row whose codigoId equals codigo, or an
    ''' empty string when no row matches.
    ''' </summary>
    Private Function BuscarDescricaoCodigo(ByVal dt As DataTable, codigo As Integer) As String
        For Each r As DataRow In dt.Rows

            If Convert.ToInt32(r("codigoId")) = codigo Then
                Return r("codigo").ToString()
            End If

        Next
        Return ""
    End Function
    ''' <summary>
    ''' Commits any pending cell edit, then writes all rows in one transaction. Any exception rolls
    ''' back every change made so far and is reported in a message box.
    ''' </summary>
    Public Sub SALVAR_GRID(ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView,
                               tipoValidacao As Integer)
        Try

            ' Obtém o mapa com todas as informações necessárias da tabela (tipo, descrição, exercício).
            Dim mapa = ObterMapa(tipoValidacao)
            If mapa Is Nothing Then
                MsgBox("Tipo de validação inválido.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Finaliza edição aberta no grid e confirma alterações da linha atual.
            consultaGridView.CloseEditor()
            ' Without CloseEditor and UpdateCurrentRow, a value still in the active cell editor
            ' would not reach the DataTable and would not be saved.
            consultaGridView.UpdateCurrentRow()

            ' BeginTransaction needs an open connection.
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' Inicia uma transação para garantir que todas as operações sejam efetuadas com sucesso ou descartadas caso ocorra algum erro.
            Using tr As SqlTransaction = conn.BeginTransaction()

                Try

                    ' ListSourceRowCount counts every row of the data source, so rows hidden by
                    ' the find panel are saved too.
                    For linha As Integer = 0 To consultaGridView.DataController.ListSourceRowCount - 1

                        ' Código que já existe no banco
                        Dim codigoAntigo As Object = consultaGridView.GetListSourceRowCellValue(linha, "codigoId")

                        ' Se não tem codigoAntigo, não tem como criar DE/PARA.
                        If codigoAntigo Is Nothing OrElse IsDBNull(codigoAntigo) Then
                            ' Rows without an old code are skipped.
                            Continue For
                        End If

                        ' Código escolhido na coluna editável
                        Dim codigoNovo As Object = consultaGridView.GetListSourceRowCellValue(linha, "codigoNovoId")

                        ' Na segunda coluna quando for clicava em exluir, virá (nulo) ou
                        If codigoNovo Is Nothing OrElse IsDBNull(codigoNovo) OrElse String.IsNullOrWhiteSpace(codigoNovo.ToString()) Then

                            ' Excluir DE → PARA
                            ExcluirDePara(conn, tr, tipoValidacao, Convert.ToInt32(codigoAntigo))
                            ' A cleared cell deletes the stored active row outright rather than
                            ' setting ativo to 0; inactive rows are kept, and when nothing active
                            ' is stored the DELETE affects no rows.
                            Continue For

                        End If

                        ' Example: a row with codigoId 5 and a picked value of 2 updates the
                        ' stored mapping for 5 to 2 if one exists, otherwise it inserts (type,
                        ' year or NULL, 5, 2, user, 1). Every row with a value is written, even
                        ' when unchanged, so usuario is refreshed on each save.
                        Dim dep = Convert.ToInt32(codigoAntigo)
                        Dim dn = Convert.ToInt32(codigoNovo)

                        ' Verifica se já existe DE/PARA para o codigoAntigo
                        Dim existeDePara As Boolean = Me.ExisteDePara(conn, tr, tipoValidacao, dep)

                        ' Caso já exista um DE→PARA, atualiza codigoNovo
                        If existeDePara Then
                            ' ExisteDePara ignores ativo, so an inactive mapping is updated here
                            ' rather than duplicated by an insert.
                            AtualizarDePara(conn, tr, tipoValidacao, dep, dn)

                            ' Caso não exista, cria um novo registro de DE→PARA
                        Else
                            ' Reached only when no row for this old code exists at all, active or
                            ' inactive.
                            InserirDePara(conn, tr, tipoValidacao, dep, dn)
                        End If

                    Next

                    ' Commit happens only after every row has been written without error.
                    tr.Commit()

                    MsgBox("DE → PARA salvo com sucesso.", MsgBoxStyle.Information)

                Catch
                    ' Rollback and rethrow, so the outer Catch reports the error and nothing from
                    ' this save is kept.
                    tr.Rollback()
                    Throw
                End Try

            End Using

        Catch ex As Exception
            MsgBox("Erro ao salvar:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closes conn whenever it is open, even if it was already open before this call.
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new lookup editor over a fixed in-memory list: 11 entries (1 to 11) for type 0 and
    ''' 18 entries (1 to 17 and 99) for type 1. Any other type gives an empty list. ALIMENTA_GRID
    ''' owns the editor after adding it to the grid's repository.
    ''' </summary>
    Private Function CriarComboCodigo(tipoValidacao As Integer) As RepositoryItemLookUpEdit
        Dim combo As New RepositoryItemLookUpEdit

        ' An empty NullText leaves unmapped cells blank, and HideTextEditor makes the cell
        ' pick-only, so no free text can be typed.
        combo.NullText = ""
        combo.TextEditStyle = TextEditStyles.HideTextEditor

        Dim dt As New DataTable
        dt.Columns.Add("codigoId", GetType(Integer))
        dt.Columns.Add("codigoNovo", GetType(String))

        Select Case tipoValidacao

            Case 0

                dt.Rows.Add(1, "01 - Casa")
                dt.Rows.Add(2, "02 - Apartamento")
                dt.Rows.Add(3, "03 - Vaga de garagem")
                dt.Rows.Add(4, "04 - Lage")
                dt.Rows.Add(5, "05 - Sala")
                dt.Rows.Add(6, "06 - Conjunto de salas")
                dt.Rows.Add(7, "07 - Loja")
                dt.Rows.Add(8, "08 - Sobreloja")
                dt.Rows.Add(9, "09 - Estacionamento")
                dt.Rows.Add(10, "10 - Barraco")
                dt.Rows.Add(11, "11 - Galpão")

            Case 1

                dt.Rows.Add(1, "01 - Residencial")
                dt.Rows.Add(2, "02 - Comercial")
                dt.Rows.Add(3, "03 - Prestação de serviço")
                dt.Rows.Add(4, "04 - Industrial")
                dt.Rows.Add(5, "05 - Educacional")
                dt.Rows.Add(6, "06 - Lazer")
                dt.Rows.Add(7, "07 - Desportos")
                dt.Rows.Add(8, "08 - Religioso")
                dt.Rows.Add(9, "09 - Institucional")
                dt.Rows.Add(10, "10 - Transporte")
                dt.Rows.Add(11, "11 - Comunicação")
                dt.Rows.Add(12, "12 - Saúde")
                dt.Rows.Add(13, "13 - Hotelaria")
                dt.Rows.Add(14, "14 - Uso misto")
                dt.Rows.Add(15, "15 - Urbano com destinação rural")
                dt.Rows.Add(16, "16 - Bem de uso comum do povo")
                dt.Rows.Add(17, "17 - Saneamento")
                dt.Rows.Add(99, "99 - Não Residencial")

        End Select

        combo.DataSource = dt
        combo.DisplayMember = "codigoNovo"
        combo.ValueMember = "codigoId"

        ' The default columns are replaced, so the dropdown shows only the display text and not
        ' the id.
        combo.Columns.Clear()
        combo.Columns.Add(New LookUpColumnInfo("codigoNovo", "Código"))
        combo.Columns("codigoNovo").Width = 300

        Return combo
    End Function

    ''' <summary>
    ''' Returns True when at least one row exists for this type, old code and year scope, regardless
    ''' of ativo. It runs inside the save transaction, so it sees rows inserted earlier in the same
    ''' save.
    ''' </summary>
    Private Function ExisteDePara(ByVal conn As SqlConnection,
                                     ByVal transaction As SqlTransaction,
                                     ByVal tipoValidacao As Integer,
                                     ByVal codigoAntigo As Integer) As Boolean

        Dim sql As String = "
        SELECT COUNT(1)
        FROM tb_depara_codigo
        WHERE tipo_validacao = @tipo_validacao
          AND codigo_antigo = @codigo_antigo
    "

        If tipoValidacao = 1 Then
            sql &= "
            AND exercicio = @exercicio
        "
        Else
            sql &= "
            AND exercicio IS NULL
        "
        End If

        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless that transaction is attached, so it is passed here.
        Using cmd As New SqlCommand(sql, conn, transaction)

            cmd.Parameters.Add("@tipo_validacao", SqlDbType.Int).Value = tipoValidacao
            cmd.Parameters.Add("@codigo_antigo", SqlDbType.Int).Value = codigoAntigo

            If tipoValidacao = 1 Then
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If

            Return Convert.ToInt32(cmd.ExecuteScalar()) > 0

        End Using

    End Function

    ''' <summary>
    ''' Sets ativo to 1, so an inactive row becomes active again and is shown on reload.
    ''' </summary>
    Private Sub AtualizarDePara(ByVal conn As SqlConnection,
                                   ByVal transaction As SqlTransaction,
                                   ByVal tipoValidacao As Integer,
                                   ByVal codigoAntigo As Integer,
                                   ByVal codigoNovo As Integer)

        ' Changes every row matching type, old code and year scope, and records the current
        ' Windows login name from Environment.UserName in usuario.
        Dim sql As String = "
        UPDATE tb_depara_codigo
        SET
            codigo_novo = @codigo_novo,
            usuario = @usuario,
            ativo = 1
        WHERE tipo_validacao = @tipo_validacao
          AND codigo_antigo = @codigo_antigo
    "

        If tipoValidacao = 1 Then
            sql &= "
            AND exercicio = @exercicio
        "
        Else
            sql &= "
            AND exercicio IS NULL
        "
        End If

        Using cmd As New SqlCommand(sql, conn, transaction)

            cmd.Parameters.Add("@tipo_validacao", SqlDbType.Int).Value = tipoValidacao
            cmd.Parameters.Add("@codigo_antigo", SqlDbType.Int).Value = codigoAntigo
            cmd.Parameters.Add("@codigo_novo", SqlDbType.Int).Value = codigoNovo
            cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 100).Value = Environment.UserName

            If tipoValidacao = 1 Then
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    Private Sub InserirDePara(ByVal conn As SqlConnection,
                                 ByVal transaction As SqlTransaction,
                                 ByVal tipoValidacao As Integer,
                                 ByVal codigoAntigo As Integer,
                                 ByVal codigoNovo As Integer)

        ' The year is written explicitly, NULL for type 0, so later lookups filtering on exercicio
        ' IS NULL find the new row.
        Dim sql As String = "
        INSERT INTO tb_depara_codigo
        (
            tipo_validacao,
            exercicio,
            codigo_antigo,
            codigo_novo,
            usuario,
            ativo
        )
        VALUES
        (
            @tipo_validacao,
            @exercicio,
            @codigo_antigo,
            @codigo_novo,
            @usuario,
            1
        )
    "

        Using cmd As New SqlCommand(sql, conn, transaction)

            cmd.Parameters.Add("@tipo_validacao", SqlDbType.Int).Value = tipoValidacao

            If tipoValidacao = 1 Then
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Else
                ' DBNull.Value is used because a parameter whose Value is Nothing is treated as
                ' not supplied and makes the command fail.
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = DBNull.Value
            End If

            cmd.Parameters.Add("@codigo_antigo", SqlDbType.Int).Value = codigoAntigo
            cmd.Parameters.Add("@codigo_novo", SqlDbType.Int).Value = codigoNovo
            cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 100).Value = Environment.UserName

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Removes only active mappings for this type, old code and year scope; the number of affected
    ''' rows is not checked.
    ''' </summary>
    Private Sub ExcluirDePara(ByVal conn As SqlConnection,
                                 ByVal transaction As SqlTransaction,
                                 ByVal tipoValidacao As Integer,
                                 ByVal codigoAntigo As Integer)

        Dim sql As String = "
        DELETE FROM tb_depara_codigo
        WHERE tipo_validacao = @tipo_validacao
          AND codigo_antigo = @codigo_antigo
          AND ativo = 1
    "

        If tipoValidacao = 1 Then
            sql &= "
            AND exercicio = @exercicio
        "
        Else
            sql &= "
            AND exercicio IS NULL
        "
        End If

        Using cmd As New SqlCommand(sql, conn, transaction)

            cmd.Parameters.Add("@tipo_validacao", SqlDbType.Int).Value = tipoValidacao
            cmd.Parameters.Add("@codigo_antigo", SqlDbType.Int).Value = codigoAntigo

            If tipoValidacao = 1 Then
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If

            cmd.ExecuteNonQuery()

        End Using

    End Sub

End Class
