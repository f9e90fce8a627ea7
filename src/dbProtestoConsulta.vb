''' <summary>
''' Runs a filtered search over protest records and shows the result in a DevExpress grid, with a
''' row count and a summed amount on FrmProtestoConsulta. ALIMENTA_GRID builds one SQL query from a
''' fixed SELECT plus optional WHERE fragments, one per non-empty filter, and binds a typed
''' parameter for each. It fills a DataSet and binds it to the grid, which rebuilds its columns from
''' the result. It then sets captions and widths by column position, so the caption order must match
''' the SELECT list. Finally it totals the rows and writes the count and sum to the form; any
''' exception resets those totals and shows an error box.
''' </summary>
Public Class dbProtestoConsulta

    ''' <summary>
    ''' Every filter argument arrives as a string, and an empty string means "no filter". The status
    ''' argument only takes effect as "E", "P" or "1"; any other value adds no status condition. The
    ''' method returns nothing: its results are the grid contents and the two labels on
    ''' FrmProtestoConsulta.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView,
                            ByVal certidao As String, ByVal anocertidao As String, ByVal status As String, ByVal exercicio As String, ByVal data_inicial As String, ByVal data_final As String, ByVal cpfcnpj As String)
        Try

            'Vazio o grid para depois preencher dinamicamente.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()

            'Limpa a grid antes de preencher novamente
            consultaGridView.Columns.Clear()

            ' ssql is a fixed SELECT followed by WHERE fragments appended per filter. Each @name
            ' placed in the text must get a matching parameter added to the adapter further down,
            ' or the query fails and ends in the Catch.
            Dim ssql As String

            ' The ult subquery keeps only the highest detail id per (exercicio, certidao): if ids
            ' 5 and 9 both belong to 2023/100, only 9 is shown. The contributor join takes the
            ' text before the first " - ". Appending ' - ' guarantees CHARINDEX finds a match, so
            ' "123 - ABC" gives 4-1=3 characters, "123", and a bare "123" also gives "123". OUTER
            ' APPLY picks one log row per detail, preferring rows with data_status set, then the
            ' highest log id. When no log row exists, every ld column is null.
            ssql = "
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
                tc.cpf,
                tc.cnpj,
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

            LEFT JOIN dbo.tb_contribuinte tc
                ON tc.codigo = LEFT(pd.contribuinte, CHARINDEX(' - ', pd.contribuinte + ' - ') - 1)
                OR tc.codigo = LEFT(pd.contribuinte, CHARINDEX(' - ', pd.contribuinte + ' - ') - 1)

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

            ' This is the one unconditional condition and it opens the WHERE clause. Every later
            ' fragment starts with "and", so this line must stay first.
            ssql += " where not pc.nome_arquivo is null"

            ' exercicio matches the calendar year of the control row's generation date, not the
            ' certidão year; anocertidao below handles that.
            If exercicio <> "" Then
                ssql += " and year(pc.data_geracao) = @exercicio"
            End If

            If certidao <> "" Then
                ssql += " and pd.certidao = @certidao"
            End If

            If anocertidao <> "" Then
                ssql += " and pd.exercicio = @anocertidao"
            End If


            ' "E" keeps only remessas marked as transmitted, "P" keeps rows whose chosen log has a
            ' protocol date, and "1" matches detail status '1'. The three checks are separate Ifs,
            ' but status holds one value, so at most one applies.
            If status = "E" Then
                ssql += " and pc.transmitido_webservice = 'S'"
            End If

            ' This condition tests a column from the OUTER APPLY, so details without any log row
            ' have a null there and are dropped by this filter.
            If status = "P" Then
                ssql += " and ld.data_protocolo is not null"
            End If

            If status = "1" Then
                ssql += " and pd.status = '1'"
            End If

            ' The date range is applied only when both ends are given; a single date is ignored.
            ' BETWEEN includes both endpoints.
            If data_inicial <> "" And data_final <> "" Then
                ssql += " and ld.data_status BETWEEN @data_inicial AND @data_final"
            End If

            ' This is a substring match on either CPF or CNPJ, so "123" matches any document
            ' containing those digits. Rows with no matching contributor have null cpf and cnpj
            ' and are excluded while this filter is on.
            If cpfcnpj <> "" Then
                ssql += " AND (tc.cpf LIKE '%' + @pesquisa + '%' OR tc.cnpj LIKE '%' + @pesquisa + '%' ) "
            End If

            ' The ordering runs by certidão year and then number, matching the grouping used to
            ' pick the latest detail.
            ssql += " ORDER BY pd.exercicio, pd.certidao"

            ' Fill opens the shared conn itself when it is closed and returns it to that state
            ' afterwards.
            Dim da As New SqlClient.SqlDataAdapter(ssql, conn)

            If certidao <> "" Then
                ' The value is a string bound as Int, so it is converted when the command runs. A
                ' non-numeric entry raises an exception there and lands in the Catch.
                da.SelectCommand.Parameters.Add("@certidao", SqlDbType.Int).Value = certidao
            End If

            If anocertidao <> "" Then
                da.SelectCommand.Parameters.Add("@anocertidao", SqlDbType.Int).Value = anocertidao
            End If

            If exercicio <> "" Then
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            End If

            If cpfcnpj <> "" Then
                ' Only the raw search text is bound here; the % wildcards are concatenated inside
                ' the SQL, so the caller passes no wildcards.
                da.SelectCommand.Parameters.Add("@pesquisa", SqlDbType.VarChar).Value = cpfcnpj
            End If

            If data_inicial <> "" And data_final <> "" Then
                ' The date strings are converted to SQL Date when the command executes. A string
                ' that cannot be converted raises an exception that is handled by the Catch.
                da.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
                da.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            End If

            Dim ds As New DataSet
            ' The result has two columns named id (pc.id and pd.id). The DataSet keeps the first
            ' as "id" and names the second "id1", which matters when reading columns by name.
            da.Fill(ds)
            consultaGridControl.DataSource = ds

            ' A DataTable's ToString returns its TableName, so this binds the grid to the single
            ' table Fill created.
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True

            ' With auto width off, the fixed Width values below are kept as given, and the grid
            ' scrolls horizontally instead of squeezing all 32 columns.
            consultaGridView.OptionsView.ColumnAutoWidth = False

            Dim cont As Integer

            ' Starting at -1 lets each block begin with the same increment, so the first block
            ' handles index 0. There are 32 blocks, one per SELECT column in order. If the query
            ' returned fewer columns, an index would go out of range and end in the Catch after
            ' the grid was already bound.
            cont = -1

            'linha, coluna, descrição, habilitada
            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Controle"
            consultaGridView.Columns(cont).Width = 50
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Data Geração Arquivo"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Usuário"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Praça"
            consultaGridView.Columns(cont).Width = 80
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "IBGE"
            consultaGridView.Columns(cont).Width = 80
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Código"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Tipo Envio"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Nome Arquivo"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Transmitido Cartório"
            consultaGridView.Columns(cont).Width = 80
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Nome Transmissão"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Sequencia Transmissão"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            ' Index 11 is the second id column, from the detail table.
            consultaGridView.Columns(cont).Caption = "ID Detalhe"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "ID Protesto"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Ano Certidão"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "N.º Certidão"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            ' This column shows the full contribuinte text, including the code prefix that the
            ' join strips off.
            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Nome\Razão Social"
            consultaGridView.Columns(cont).Width = 150
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            ' CPF and CNPJ come from the left-joined contributor table, so either can be blank
            ' when no code matches.
            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "CPF"
            consultaGridView.Columns(cont).Width = 80
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "CNPJ"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Sistema"
            consultaGridView.Columns(cont).Width = 80
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Cadastro"
            consultaGridView.Columns(cont).Width = 80
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Valor"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Status"
            consultaGridView.Columns(cont).Width = 80
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            ' From index 22 onward the columns come from the chosen log row. They are all blank
            ' for a detail that has no log.
            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Data Ocorrência"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Log"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Cód. Cartório"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Protocolo Protesto"
            consultaGridView.Columns(cont).Width = 150
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Data Protocolo"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            ' This column's values are the ones summed into the total shown on the form.
            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Valor Título"
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Irregularidade"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Irregularidade 1"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Data Log."
            consultaGridView.Columns(cont).Width = 100
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            cont = cont + 1
            consultaGridView.Columns(cont).Visible = True
            consultaGridView.Columns(cont).Caption = "Tipo Cancelamento"
            consultaGridView.Columns(cont).Width = 60
            consultaGridView.Columns(cont).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(cont).OptionsColumn.AllowMove = False

            ' qtd ends up equal to the table's row count. val sums valor_titulo, skipping nulls,
            ' rather than the detail's valor column. For titles of 100.50, null and 20, qtd is 3
            ' and val is 120.50.
            Dim qtd As Integer = 0
            Dim val As Decimal = 0
            For Each row As DataRow In ds.Tables(0).Rows
                qtd = qtd + 1
                If Not IsDBNull(row("valor_titulo")) Then
                    ' The field comes back as Object and is converted to Decimal for the addition.
                    ' The IsDBNull check above prevents a null from reaching the conversion.
                    val = val + row("valor_titulo")
                End If
            Next

            ' These controls live on FrmProtestoConsulta rather than on the grid passed in, so
            ' this method always reports to that form.
            FrmProtestoConsulta.Label3.Text = "Qtd Registro(s): " & qtd
            ' FormatNumber rounds to two decimals and uses the current culture's separators for
            ' the displayed total.
            FrmProtestoConsulta.TxtTotal.Text = FormatNumber(val, 2)
            FrmProtestoConsulta.Label3.Refresh()

        Catch ex As Exception
            ' The count and total are reset here, but the grid is not. A failure before binding
            ' leaves it empty, because the DataSource was cleared first. A failure during the
            ' caption setup leaves the new data visible.
            FrmProtestoConsulta.Label3.Text = "Qtd Registro(s): 0"
            FrmProtestoConsulta.TxtTotal.Text = FormatNumber(0, 2)
            FrmProtestoConsulta.Label3.Refresh()
            MsgBox("Não foi possível realizar a consulta.", vbCritical)
        End Try
    End Sub


End Class
