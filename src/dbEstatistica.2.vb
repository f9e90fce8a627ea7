''' <summary>
''' Counts the tb_cadastro_iptu records with edificacao = 0 (TERRENOS) and with edificacao &gt; 0
''' (CASAS). The counts can be grouped by any mix of setor, bairro, loteamento and quadra, and the
''' result is written into the form's GridItens. AlimentaGrid builds SQL fragments from the four
''' flags and assembles them into one statement with two CTEs. A FULL JOIN on the chosen keys
''' matches the CTE rows. The query runs with an optional EXERCICIO filter, and then the grid is
''' rebuilt row by row. The form is reached through its default instance, so GridItens must already
''' hold six columns: the four keys, then the two counts.
''' </summary>
Public Class dbEstatistica

    ''' <summary>
    ''' Each True flag adds its column to both CTE selects, the group-by, the join condition, the
    ''' outer select list and the ordering. Fragments that are never assigned stay Nothing, which VB
    ''' concatenation and string comparison treat as empty.
    ''' </summary>
    Public Sub AlimentaGrid(setor As Boolean, bairro As Boolean, loteamento As Boolean, quadra As Boolean)

        Dim ds As New DataSet

        Dim SqlString, sqlSelect, sqlCampos, sqlGroup, sqlJoin, sqlLeftJoin, sqlOrder As String

        ' With at least one key checked, both prefixes are set. With none checked, they stay
        ' Nothing and each CTE yields one ungrouped total.
        If setor Or
            bairro Or
            loteamento Or
            quadra Then

            sqlGroup = " Group by "
            sqlJoin = "UL1 FULL JOIN UL2 ON "

        End If

        If setor = True Then

            ' Code and DESCRICAO are shown as one text value but keep the alias codigo_setor, so
            ' the outer ISNULL and the grid read it under the key name.
            sqlSelect &= ",CAST(codigo_setor as varchar) + ' - ' + CAST(DESCRICAO AS VARCHAR(255)) AS codigo_setor"
            sqlCampos &= "isnull(UL1.codigo_setor, UL2.codigo_setor) as codigo_setor,"
            sqlJoin &= "UL1.CODIGO_SETOR = UL2.CODIGO_SETOR"
            ' Only setor needs TB_SETOR_IPTU, matched on code and EXERCICIO, to supply DESCRICAO.
            ' This is why the EXERCICIO filter names TB_CADASTRO_IPTU explicitly.
            sqlLeftJoin = " LEFT JOIN TB_SETOR_IPTU ON TB_SETOR_IPTU.CODIGO = tb_CADASTRO_IPTU.CODIGO_SETOR AND TB_SETOR_IPTU.EXERCICIO = tb_CADASTRO_IPTU.EXERCICIO "
            sqlGroup &= "CODIGO_SETOR,DESCRICAO,"
            sqlOrder &= " CODIGO_SETOR,"

        End If

        If bairro = True Then
            sqlSelect &= ",bairro"
            ' The prefix "UL1 FULL JOIN UL2 ON " is 21 characters, so Mid from position 22 is
            ' non-empty only once a condition follows it. For example, with setor set it returns
            ' "UL1.CODIGO_SETOR = UL2.CODIGO_SETOR", and " AND " is inserted.
            If Mid(sqlJoin, 22) <> "" Then
                sqlJoin &= " AND "
            End If
            sqlCampos &= "isnull(UL1.bairro, UL2.bairro) as bairro,"
            sqlJoin &= "UL1.BAIRRO = UL2.BAIRRO"
            sqlGroup &= "BAIRRO,"
            sqlOrder &= "BAIRRO,"
        End If

        If loteamento = True Then
            sqlSelect &= ",loteamento"
            sqlCampos &= "isnull(UL1.loteamento, UL2.loteamento) as loteamento,"
            If Mid(sqlJoin, 22) <> "" Then
                sqlJoin &= " AND "
            End If
            sqlJoin &= "UL1.LOTEAMENTO = UL2.LOTEAMENTO"
            sqlGroup &= "LOTEAMENTO,"
            sqlOrder &= "LOTEAMENTO,"
        End If

        If quadra = True Then
            sqlSelect &= ",quadra"
            sqlCampos &= "ISNULL(UL1.quadra, UL2.QUADRA) as quadra,"
            If Mid(sqlJoin, 22) <> "" Then
                sqlJoin &= " AND "
            End If
            sqlJoin &= "UL1.QUADRA = UL2.QUADRA"
            sqlGroup &= "QUADRA,"
            sqlOrder &= "QUADRA,"
        End If

        ' Each key leaves a trailing comma, which is dropped here. For example, "
        ' CODIGO_SETOR,BAIRRO," becomes " ORDER BY  CODIGO_SETOR,BAIRRO".
        If sqlOrder <> "" Then
            sqlOrder = " ORDER BY " & Mid(sqlOrder, 1, Len(sqlOrder) - 1)
        End If

        ' GROUP BY is trimmed the same way. sqlCampos keeps its trailing comma because the
        ' TERRENOS column follows it in the outer select.
        If sqlGroup <> "" Then
            sqlGroup = Mid(sqlGroup, 1, Len(sqlGroup) - 1)
        End If

        ' With no key chosen, each CTE returns a single total row, and the comma join pairs them
        ' into one result row.
        If sqlJoin = "" Then
            sqlJoin = "UL1, UL2"
        End If

        Dim Filtro As String
        ' The condition refers to a parameter that is bound below under the same test, so the SQL
        ' text and the parameter list stay in step.
        If FrmEstatistica.txtExercicio.Text <> "" Then
            Filtro = " AND TB_CADASTRO_IPTU.EXERCICIO = @exercicio"
        End If

        ' The leading semicolon ends any previous statement before WITH. The FULL JOIN keeps key
        ' combinations present on only one side. ISNULL takes the key from whichever side exists
        ' and turns a missing count into 0.
        SqlString = ";" &
                    "WITH UL1 AS (" &
                    " SELECT COUNT (*) AS QTD_TERRENOS" & sqlSelect & " FROM tb_cadastro_iptu" & sqlLeftJoin & " WHERE edificacao = 0" & Filtro & sqlGroup & "), " &
                    "UL2 AS (" &
                    " SELECT COUNT (*) AS QTD_CASAS" & sqlSelect & " FROM tb_cadastro_iptu" & sqlLeftJoin & " WHERE edificacao > 0" & Filtro & sqlGroup & ") " &
                    "SELECT " &
                    sqlCampos &
                    "ISNULL(UL1.QTD_TERRENOS, 0) AS TERRENOS, " &
                    "ISNULL(UL2.QTD_CASAS, 0) AS CASAS " &
                    "FROM " & sqlJoin &
                    sqlOrder
        Dim idx As Integer
        Try
            Dim da As System.Data.SqlClient.SqlDataAdapter
            da = New System.Data.SqlClient.SqlDataAdapter(SqlString, CadSis.conn)
            If FrmEstatistica.txtExercicio.Text <> "" Then
                da.SelectCommand.Parameters.AddWithValue("@exercicio", FrmEstatistica.txtExercicio.Text)
            End If
            ' Fill runs before Rows.Clear; a failed query clears the grid and shows the error. An
            ' empty result leaves the column visibility from the previous search.
            da.Fill(ds)
            FrmEstatistica.GridItens.Rows.Clear()

            ' Every row gets all six cells, so cell positions match grid columns 0 to 5. An
            ' unchecked key gets empty text and its column is hidden.
            For Each dr As DataRow In ds.Tables(0).Rows()

                Dim row As DataGridViewRow = New DataGridViewRow()

                Dim col1 As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
                ' idx holds the 1-based position of the first checked key column, or 5 when no key
                ' is checked. For example, with bairro and quadra checked, idx becomes 2.
                If setor Then
                    col1.Value = dr.Item("codigo_setor").ToString()
                    FrmEstatistica.GridItens.Columns(0).Visible = True
                    idx = 1
                Else
                    col1.Value = ""
                    FrmEstatistica.GridItens.Columns(0).Visible = False
                End If
                row.Cells.Add(col1)

                Dim col2 As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
                If bairro Then
                    col2.Value = dr.Item("bairro").ToString()
                    If idx = 0 Then
                        idx = 2
                    End If

                    FrmEstatistica.GridItens.Columns(1).Visible = True
                Else
                    col2.Value = ""
                    FrmEstatistica.GridItens.Columns(1).Visible = False
                End If
                row.Cells.Add(col2)

                Dim col3 As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
                If loteamento Then
                    col3.Value = dr.Item("loteamento").ToString()
                    FrmEstatistica.GridItens.Columns(2).Visible = True
                    If idx = 0 Then
                        idx = 3
                    End If
                Else
                    col3.Value = ""
                    FrmEstatistica.GridItens.Columns(2).Visible = False
                End If
                row.Cells.Add(col3)

                Dim col4 As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
                If quadra Then
                    col4.Value = dr.Item("quadra").ToString()
                    FrmEstatistica.GridItens.Columns(3).Visible = True
                    If idx = 0 Then
                        idx = 4
                    End If
                Else
                    col4.Value = ""
                    FrmEstatistica.GridItens.Columns(3).Visible = False
                End If
                row.Cells.Add(col4)

                If idx = 0 Then
                    idx = 5
                End If

                Dim col5 As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
                ' The outer select aliases are TERRENOS and CASAS. DataRow lookup by column name
                ' ignores case, so the lower-case names match.
                col5.Value = dr.Item("terrenos").ToString()
                row.Cells.Add(col5)

                Dim col6 As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
                col6.Value = dr.Item("casas").ToString()
                row.Cells.Add(col6)

                FrmEstatistica.GridItens.Rows.Add(row)
                ' All six columns are given fixed widths with NotSet, and only afterwards is one
                ' of them switched to Fill.
                FrmEstatistica.GridItens.Columns.Item(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns.Item(0).Width = 50
                FrmEstatistica.GridItens.Columns.Item(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns.Item(1).Width = 100
                FrmEstatistica.GridItens.Columns.Item(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns.Item(2).Width = 70
                FrmEstatistica.GridItens.Columns.Item(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns.Item(3).Width = 50

                FrmEstatistica.GridItens.Columns.Item(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns.Item(4).Width = 45
                FrmEstatistica.GridItens.Columns.Item(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns.Item(5).Width = 55
                ' The first visible key column, or TERRENOS when idx is 5, fills the remaining
                ' width.
                FrmEstatistica.GridItens.Columns.Item(idx - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                FrmEstatistica.GridItens.Columns.Item(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                FrmEstatistica.GridItens.Columns.Item(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                FrmEstatistica.GridItens.Columns.Item(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            Next 'ds.Tables
        Catch ex As Exception
            ' An exception raised partway through the loop also removes the rows already added, so
            ' a partial result is not left in the grid.
            FrmEstatistica.GridItens.Rows.Clear()
            MsgBox(ex.Message)
        End Try

    End Sub


End Class
