' Loads protest-control records into a DevExpress grid. It builds a SQL Server query that pairs
' each control row with the newest detail row for each certificate and with one chosen log row,
' then appends filters only for the arguments that are non-empty. It binds the result, then
' captions and locks each column by its position. Finally it counts the rows, sums the log's title
' value and writes both to FrmProtestoConsulta. A failure at any step lands in one handler, which
' zeroes those totals and shows a message, and the grid keeps no data.
Imports System.Data.SqlClient

Public Class dbProtestoConsulta

    ''' <summary>
    ''' Every argument arrives as a string, and an empty string means "no filter". The certificate,
    ''' year and exercise values must be numeric text, and both dates must be parseable, because
    ''' they are bound as Int and Date parameters. Text that cannot convert raises an error inside
    ''' the Try, so the user gets the failure message instead of a partial grid.
    ''' </summary>
    Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal certidao As String, ByVal anocertidao As String, ByVal status As String, ByVal exercicio As String, ByVal data_inicial As String, ByVal data_final As String)

        Try

            ' Unbinding and clearing the columns first makes the view build a fresh column set
            ' from the new result. If the query then fails, no rows from the earlier search are
            ' left on screen.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()

            consultaGridView.Columns.Clear()


            Dim query As String

            ' The derived table "ult" keeps one detail row per (exercicio, certidao), the one with
            ' the highest id across the whole detail table. For example, if certificate 123/2020
            ' has details 10 and 25, only 25 is shown. OUTER APPLY then attaches at most one log
            ' row. Rows that have data_status win first, and among those the highest log id wins,
            ' so logs 5 (dated) and 7 (undated) give 5. A detail with no log is kept, and its ld
            ' columns are null.
            query = "
            SELECT
                pc.id,
                pc.data_geracao,
                pc.usuario,
                pc.nome_praca,
                pc.ibge,
                pc.codigo_bp,
                pc.tipo_envio,
                pc.nome_arquivo,
                pc.transmitido_webservice,
                pc.nome_arq_webservice,
                pc.sequencia_remessa_web,
                pd.id,
                pd.id_protesto,
                pd.exercicio,
                pd.certidao,
                pd.contribuinte,
                pd.sistema,
                pd.cadastro,
                pd.valor,
                pd.status,
                ld.data_status,
                ld.log,
                ld.codigo_cartorio,
                ld.numero_protocolo,
                ld.data_protocolo,
                ld.valor_titulo,
                ld.codigo_irregularidade,
                ld.codigo_irregularidade_complemento,
                ld.data_log,
                ld.tipo_cancelamento
            FROM dbo.tb_protesto_controle pc

            INNER JOIN dbo.tb_protesto_detalhe pd
                ON pc.id = pd.id_protesto

            INNER JOIN (
                SELECT MAX(id) AS id
                FROM dbo.tb_protesto_detalhe
                GROUP BY exercicio, certidao
            ) ult
                ON ult.id = pd.id
            OUTER APPLY
            (
                SELECT TOP (1) LD.*
                FROM dbo.tb_protesto_log_detalhes LD
                WHERE LD.id_protesto_detalhe = pd.id
                  AND LD.exercicio = pd.exercicio
                  AND LD.certidao = pd.certidao
                ORDER BY
                    CASE WHEN LD.data_status IS NOT NULL THEN 0 ELSE 1 END,
                    LD.id DESC
            ) ld
            "

            ' Every later filter starts with " and", so this base WHERE clause must come first.
            ' Each placeholder added here needs a parameter added under the same condition below;
            ' otherwise Fill fails on an undeclared variable.
            query += " where not pc.nome_arquivo is null"
            If exercicio <> "" Then
                ' The exercicio argument filters on the year the file was generated, while
                ' anocertidao filters on the detail's own exercicio. The newest detail is picked
                ' before this filter runs. So a certificate whose newest detail belongs to a file
                ' from another year is left out, even if an older detail would match.
                query += " and year(pc.data_geracao) = @exercicio"
            End If
            If certidao <> "" Then
                query += " and pd.certidao = @certidao"
            End If
            If anocertidao <> "" Then
                query += " and pd.exercicio = @anocertidao"
            End If
            ' "E" keeps rows sent via the web service, "P" keeps rows whose chosen log has a
            ' protocol date, and "1" keeps detail status '1'. Any other value, including empty,
            ' adds no status filter.
            If status = "E" Then
                query = query + " and pc.transmitido_webservice = 'S'"
            ElseIf status = "P" Then
                ' Because the log comes from OUTER APPLY, a detail with no log has a null
                ' data_protocolo, so this filter drops it.
                query = query + " and ld.data_protocolo is not null"
            ElseIf status = "1" Then
                query = query + " and pd.status = '1'"
            End If

            ' The date range is applied only when both ends are given; a single date is ignored.
            ' BETWEEN includes both end dates. Rows whose chosen log has a null data_status never
            ' satisfy it.
            If data_inicial <> "" And data_final <> "" Then
                query = query + " and ld.data_status BETWEEN @data_inicial AND @data_final"
            End If

            ' Sorting by year and then certificate number groups the grid by certificate.
            query += " ORDER BY pd.exercicio, pd.certidao"

            ' The adapter opens the shared connection for Fill and returns it to its prior state
            ' afterwards. No transaction is involved.
            Dim da As New SqlDataAdapter(query, RenvaTec.conn)


            If certidao <> "" Then
                ' The string is converted to an integer when the command runs, so "12a" throws
                ' during Fill rather than here.
                da.SelectCommand.Parameters.Add("@certidao", SqlDbType.Int).Value = certidao
            End If
            If anocertidao <> "" Then
                da.SelectCommand.Parameters.Add("@anocertidao", SqlDbType.Int).Value = anocertidao
            End If
            If exercicio <> "" Then
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            End If
            If data_inicial <> "" And data_final <> "" Then
                ' The range ends are sent as Date values, so any time part in the input strings
                ' does not reach the server.
                da.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
                da.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            End If

            Dim ds As New DataSet
            ' Fill puts the rows into one table named "Table". The counting loop below reads that
            ' same table.
            da.Fill(ds)


            consultaGridControl.DataSource = ds
            ' DataTable.ToString returns the table's name, so this binds the grid to the single
            ' table that Fill created.
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = False


            ' Columns are configured by position, not by name. idx starts at -1 and is incremented
            ' before each block, so the first block sets column 0. The 30 blocks follow the 30
            ' fields of the SELECT in order. Adding, removing or reordering a field in the query
            ' shifts every caption after it, and the blocks must be changed to match.
            Dim idx As Integer = -1

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Controle"
            consultaGridView.Columns(idx).Width = 50
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Data Geração Arquivo"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Usuário"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Praça"
            consultaGridView.Columns(idx).Width = 80
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "IBGE"
            consultaGridView.Columns(idx).Width = 80
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Código"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False


            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Tipo Envio"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Nome Arquivo"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Transmitido Cartório"
            consultaGridView.Columns(idx).Width = 80
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Nome Transmissão"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Sequencia Transmissão"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            ' This position holds pd.id. It is the second field named id in the result, after
            ' pc.id at position 0.
            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "ID Detalhe"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "ID Protesto"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Ano Certidão"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "N.º Certidão"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Nome\Razão Social"
            consultaGridView.Columns(idx).Width = 150
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Sistema"
            consultaGridView.Columns(idx).Width = 80
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Cadastro"
            consultaGridView.Columns(idx).Width = 80
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            ' This is the detail's own pd.valor. The total computed below uses the log's
            ' valor_titulo instead.
            consultaGridView.Columns(idx).Caption = "Valor"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Status"
            consultaGridView.Columns(idx).Width = 80
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Data Ocorrência"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Log"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Cód. Cartório"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Protocolo Protesto"
            consultaGridView.Columns(idx).Width = 150
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Data Protocolo"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            ' This is ld.valor_titulo, the field summed into the total. It is null when the detail
            ' has no log row.
            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Valor Título"
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Irregularidade"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Irregularidade 1"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Data Log."
            consultaGridView.Columns(idx).Width = 100
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            idx = idx + 1
            consultaGridView.Columns(idx).Visible = True
            consultaGridView.Columns(idx).Caption = "Tipo Cancelamento"
            consultaGridView.Columns(idx).Width = 60
            consultaGridView.Columns(idx).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(idx).OptionsColumn.AllowMove = False

            ' qtd counts every returned row, whether or not it has a title value.
            Dim qtd As Integer = 0
            Dim total As Decimal = 0

            For Each dr As DataRow In ds.Tables(0).Rows
                qtd += 1
                ' Null title values are skipped rather than counted as zero. For example, rows
                ' with 100.50, null and 20 give qtd 3 and total 120.50.
                If Not IsDBNull(dr("valor_titulo")) Then
                    total += dr("valor_titulo")
                End If
            Next

            ' These results go to the form's default instance, whatever grid was passed in.
            ' FormatNumber uses the current culture's separators and two decimals.
            FrmProtestoConsulta.Label3.Text = "Qtd Registro(s): " & qtd
            FrmProtestoConsulta.TxtTotal.Text = FormatNumber(total, 2)
            FrmProtestoConsulta.Label3.Refresh()


            Return

        Catch ex As Exception
            ' On any error the counters show zero, so the grid and the totals agree that nothing
            ' was loaded.
            FrmProtestoConsulta.Label3.Text = "Qtd Registro(s): 0"
            FrmProtestoConsulta.TxtTotal.Text = FormatNumber(0, 2)
            FrmProtestoConsulta.Label3.Refresh()
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
            Return
        End Try

    End Sub

End Class
