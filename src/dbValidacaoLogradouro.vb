' Loads the non-deleted rows of tb_logradouro into a DevExpress grid and writes the chosen tipo
' values back to the table. ALIMENTA_GRID runs the query, optionally keeps only rows whose tipo is
' null or empty, and rebuilds the grid columns with a fixed dropdown for tipo. SALVAR_GRID reads
' codigo and tipo from that grid's data source, so it relies on ALIMENTA_GRID having bound it
' first. Both use the shared CadSis.conn.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient

Public Class dbValidacaoLogradouro
    ''' <summary>
    ''' BeginUpdate is paired with EndUpdate in Finally, so the grid is unlocked and redrawn once
    ''' even when the query or setup throws.
    ''' </summary>
    Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal somenteInconsistentes As Boolean)
        Try
            consultaGridView.BeginUpdate()

            Dim strSQL As String = "
            SELECT
                codigo,
                tipo,
                nome
            FROM tb_logradouro
            WHERE dt_exclusao IS NULL
            "

            ' The filter is appended before ORDER BY because a WHERE condition must precede the
            ' ordering clause.
            If somenteInconsistentes Then
                strSQL &= " AND (tipo IS NULL OR tipo = '')"
            End If

            strSQL &= " ORDER BY codigo"

            Dim dt As New DataTable()
            ' SqlDataAdapter.Fill opens a closed connection itself and returns it to its prior
            ' state, so no explicit Open is needed here.
            Using da As New SqlDataAdapter(strSQL, CadSis.conn)
                da.Fill(dt)
            End Using

            ' Limpar e recriar colunas
            Dim riAnterior As DevExpress.XtraEditors.Repository.RepositoryItem = Nothing
            ' The previous combo is captured before Columns.Clear drops the column that references
            ' it; removing and disposing it keeps repeated reloads from piling up repository
            ' items.
            If consultaGridView.Columns("tipo") IsNot Nothing Then riAnterior = consultaGridView.Columns("tipo").ColumnEdit
            consultaGridControl.DataSource = Nothing
            consultaGridView.Columns.Clear()
            If riAnterior IsNot Nothing Then
                consultaGridControl.RepositoryItems.Remove(riAnterior)
                riAnterior.Dispose()
            End If
            consultaGridControl.DataSource = dt
            ' PopulateColumns builds columns from the DataTable, so the Columns lookups below
            ' depend on the query returning codigo, tipo and nome; a missing one gives Nothing and
            ' ends in the Catch message.
            consultaGridView.PopulateColumns()

            ' Configurações do grid (apresentação)
            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = True

            ' Coluna Código
            With consultaGridView.Columns("codigo")
                .Caption = "Código"
                .Width = 100
                .OptionsColumn.AllowEdit = False
                .OptionsColumn.FixedWidth = True
            End With

            ' Coluna Tipo
            With consultaGridView.Columns("tipo")
                .Caption = "Tipo"
                .Width = 100
                .OptionsColumn.AllowEdit = True
                .OptionsColumn.FixedWidth = True
            End With

            ' Coluna Nome
            With consultaGridView.Columns("nome")
                .Caption = "Nome"
                .Width = 300
                .OptionsColumn.AllowEdit = False
            End With

            ' Configurar ComboBox para coluna Tipo
            Dim riTipo As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
            riTipo.Items.AddRange(New String() {"Avenida", "Alameda", "Rua", "Viela", "Outros"})
            ' With text editing disabled, tipo can only be set to one of the five listed values.
            riTipo.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
            consultaGridControl.RepositoryItems.Add(riTipo)
            consultaGridView.Columns("tipo").ColumnEdit = riTipo

            ' Atualiza o label com a quantidade de registros
            FrmValidacaoLogradouro.Label3.Text = "Qtd Registro(s): " & dt.Rows.Count

        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            consultaGridView.EndUpdate()
        End Try
    End Sub

    Sub SALVAR_GRID(ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            ' The connection is opened only when closed, so an already open connection is reused.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            ' ListSourceRowCount counts every row of the data source, so rows hidden by the find
            ' filter are saved too.
            For i As Integer = 0 To consultaGridView.DataController.ListSourceRowCount - 1
                Dim codigo As Integer = CInt(consultaGridView.GetListSourceRowCellValue(i, "codigo"))
                ' A NULL tipo comes back as DBNull, whose ToString is an empty string, so such
                ' rows fail the next check and are not updated.
                Dim tipo As String = consultaGridView.GetListSourceRowCellValue(i, "tipo").ToString()

                If tipo <> "" Then
                    Dim cmd As New SqlCommand("
                    UPDATE tb_logradouro
                    SET tipo = @tipo
                    WHERE codigo = @codigo", CadSis.conn)
                    cmd.Parameters.AddWithValue("@tipo", tipo)
                    cmd.Parameters.AddWithValue("@codigo", codigo)
                    ' Each UPDATE runs on its own, so rows updated before an exception keep their
                    ' new tipo.
                    cmd.ExecuteNonQuery()
                End If
            Next

            If CadSis.conn.State = ConnectionState.Open Then CadSis.conn.Close()

        Catch ex As Exception
            If CadSis.conn.State = ConnectionState.Open Then CadSis.conn.Close()
            MsgBox("Erro ao salvar: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
