Public Class dbEstatistica

    ''' <summary>
    ''' Builds one SQL statement from the four grouping flags, runs it on the shared connection conn
    ''' and rewrites the rows of FrmEstatistica.GridItens, reading the year from
    ''' FrmEstatistica.txtExercicio through the form's default instance.
    ''' </summary>
    Public Sub AlimentaGrid(setor As Boolean, bairro As Boolean, loteamento As Boolean, quadra As Boolean)
        Dim tabela As DataSet = New DataSet
        Dim sql As String = ""
        Dim Selects As String = ""
        Dim SelectsMaster As String = ""
        Dim Groupbys As String = ""
        Dim OrderBys As String = ""
        Dim joinsColuna As String = ""
        Dim JoinsTabela As String = ""

        ' True when at least one flag is set; only then are GROUP BY and a FULL JOIN between the
        ' two count queries needed.
        If Not setor = False OrElse Not bairro = False OrElse Not loteamento = False OrElse Not quadra = False Then
            Groupbys += " Group by "
            joinsColuna += "UL1 FULL JOIN UL2 ON "
        End If

        If setor = True Then
            ' The sector shows as its code and description joined by " - ", under the alias
            ' codigo_setor so the outer query and ORDER BY can use it.
            Selects += ",CAST(codigo_setor as varchar) + ' - ' + CAST(DESCRICAO AS VARCHAR(255)) AS codigo_setor"
            SelectsMaster += "isnull(UL1.codigo_setor, UL2.codigo_setor) as codigo_setor,"
            joinsColuna += "UL1.CODIGO_SETOR = UL2.CODIGO_SETOR"
            ' LEFT JOIN keeps register rows that have no sector entry for the same fiscal year.
            JoinsTabela += " LEFT JOIN TB_SETOR_IPTU ON TB_SETOR_IPTU.CODIGO = tb_CADASTRO_IPTU.CODIGO_SETOR AND TB_SETOR_IPTU.EXERCICIO = tb_CADASTRO_IPTU.EXERCICIO "
            Groupbys += "CODIGO_SETOR,DESCRICAO,"
            OrderBys += " CODIGO_SETOR,"
        End If

        If bairro = True Then
            Selects += ",bairro"
            ' The prefix "UL1 FULL JOIN UL2 ON " is 21 characters, so any text from position 22 on
            ' means a condition is already there and the next one needs " AND ".
            If Not Mid(joinsColuna, 22) = "" Then joinsColuna += " AND "
            SelectsMaster += "isnull(UL1.bairro, UL2.bairro) as bairro,"
            joinsColuna += "UL1.BAIRRO = UL2.BAIRRO"
            Groupbys += "BAIRRO,"
            OrderBys += "BAIRRO,"
        End If

        If loteamento = True Then
            Selects += ",loteamento"
            SelectsMaster += "isnull(UL1.loteamento, UL2.loteamento) as loteamento,"
            If Not Mid(joinsColuna, 22) = "" Then joinsColuna += " AND "
            joinsColuna += "UL1.LOTEAMENTO = UL2.LOTEAMENTO"
            Groupbys += "LOTEAMENTO,"
            OrderBys += "LOTEAMENTO,"
        End If

        If quadra = True Then
            Selects += ",quadra"
            SelectsMaster += "ISNULL(UL1.quadra, UL2.QUADRA) as quadra,"
            If Not Mid(joinsColuna, 22) = "" Then joinsColuna += " AND "
            joinsColuna += "UL1.QUADRA = UL2.QUADRA"
            Groupbys += "QUADRA,"
            OrderBys += "QUADRA,"
        End If

        ' Strips the trailing comma each field left, e.g. with setor and bairro "
        ' CODIGO_SETOR,BAIRRO," becomes " ORDER BY  CODIGO_SETOR,BAIRRO".
        If OrderBys <> "" Then
            OrderBys = " ORDER BY " & Mid(OrderBys, 1, Len(OrderBys) - 1)
        End If
        If Groupbys <> "" Then
            Groupbys = Mid(Groupbys, 1, Len(Groupbys) - 1)
        End If
        ' With no grouping, each CTE returns one total row, and the comma cross join pairs them
        ' into a single result row.
        If joinsColuna = "" Then
            joinsColuna = "UL1, UL2"
        End If

        Dim filtro As String = ""

        ' An empty year leaves out the filter, so every year in the register is counted.
        If FrmEstatistica.txtExercicio.Text <> "" Then
            filtro = " AND TB_CADASTRO_IPTU.EXERCICIO = @exercicio"
        End If

        ' UL1 counts rows with edificacao = 0 and UL2 rows with edificacao > 0 under the same
        ' grouping; the FULL JOIN keeps groups found on only one side, taking the key from
        ' whichever side has it and 0 for the missing count.
        sql = ";WITH UL1 AS ( SELECT COUNT (*) AS QTD_TERRENOS" & Selects & " FROM tb_cadastro_iptu" & JoinsTabela & " WHERE edificacao = 0" & filtro & Groupbys & "), " & _
             "UL2 AS ( SELECT COUNT (*) AS QTD_CASAS" & Selects & " FROM tb_cadastro_iptu" & JoinsTabela & " WHERE edificacao > 0" & filtro & Groupbys & ") " & _
             "SELECT " & SelectsMaster & "ISNULL(UL1.QTD_TERRENOS, 0) AS TERRENOS, ISNULL(UL2.QTD_CASAS, 0) AS CASAS FROM " & joinsColuna & OrderBys

        ' Any exception from the query or the grid ends the method, clears the grid and shows
        ' the error message.
        Try
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            ' The year goes in as text through a parameter, added only when the filter refers to
            ' @exercicio.
            If filtro <> "" Then da.SelectCommand.Parameters.AddWithValue("@exercicio", FrmEstatistica.txtExercicio.Text)
            da.Fill(tabela)

            FrmEstatistica.GridItens.Rows.Clear()

            ' x holds one more than the index of the first grouping column shown and picks the
            ' column that fills the remaining width; it keeps its value across rows.
            Dim x As Integer
            For Each linha As DataRow In tabela.Tables(0).Rows()
                Dim Row As DataGridViewRow
                Row = New DataGridViewRow

                Dim xsetor As DataGridViewCell
                xsetor = New DataGridViewTextBoxCell

                ' Every row gets six cells in grid column order, with empty text for groupings not
                ' selected, so cells line up with columns 0 to 5.
                If setor Then
                    xsetor.Value = linha("codigo_setor").ToString()
                    FrmEstatistica.GridItens.Columns(0).Visible = True
                    x = 1
                Else
                    xsetor.Value = ""
                    FrmEstatistica.GridItens.Columns(0).Visible = False
                End If
                Row.Cells.Add(xsetor)

                Dim xbairro As DataGridViewCell
                xbairro = New DataGridViewTextBoxCell

                If bairro Then
                    xbairro.Value = linha("bairro").ToString
                    If x = 0 Then x = 2
                    FrmEstatistica.GridItens.Columns(1).Visible = True
                Else
                    xbairro.Value = ""
                    FrmEstatistica.GridItens.Columns(1).Visible = False
                End If
                Row.Cells.Add(xbairro)

                Dim xloteamento As DataGridViewCell
                xloteamento = New DataGridViewTextBoxCell

                If loteamento Then
                    xloteamento.Value = linha("loteamento").ToString()
                    FrmEstatistica.GridItens.Columns(2).Visible = True
                    If x = 0 Then x = 3
                Else
                    xloteamento.Value = ""
                    FrmEstatistica.GridItens.Columns(2).Visible = False
                End If
                Row.Cells.Add(xloteamento)

                Dim xquadra As DataGridViewCell
                xquadra = New DataGridViewTextBoxCell

                If quadra Then
                    xquadra.Value = linha("quadra").ToString()
                    FrmEstatistica.GridItens.Columns(3).Visible = True
                    If x = 0 Then x = 4
                Else
                    xquadra.Value = ""
                    FrmEstatistica.GridItens.Columns(3).Visible = False
                End If
                Row.Cells.Add(xquadra)

                ' With no grouping selected x becomes 5, so column 4 takes the fill.
                If x = 0 Then x = 5
                Dim xTerrenos As DataGridViewCell
                xTerrenos = New DataGridViewTextBoxCell
                xTerrenos.Value = linha("terrenos").ToString()
                Row.Cells.Add(xTerrenos)

                Dim xCasas As DataGridViewCell
                xCasas = New DataGridViewTextBoxCell
                xCasas.Value = linha("casas").ToString()
                Row.Cells.Add(xCasas)

                FrmEstatistica.GridItens.Rows.Add(Row)

                ' Widths are reset on every row, then the column chosen through x is set to Fill,
                ' e.g. bairro and quadra selected gives x = 2, so column 1 fills.
                FrmEstatistica.GridItens.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns(0).Width = 50
                FrmEstatistica.GridItens.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns(1).Width = 100
                FrmEstatistica.GridItens.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns(2).Width = 70
                FrmEstatistica.GridItens.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns(3).Width = 50
                FrmEstatistica.GridItens.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns(4).Width = 45
                FrmEstatistica.GridItens.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                FrmEstatistica.GridItens.Columns(5).Width = 55
                FrmEstatistica.GridItens.Columns(x - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                FrmEstatistica.GridItens.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                FrmEstatistica.GridItens.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                FrmEstatistica.GridItens.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Row = Nothing
            Next
        Catch ex As Exception
            FrmEstatistica.GridItens.Rows.Clear()
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
