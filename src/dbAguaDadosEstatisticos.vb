Imports System.Data.SqlClient

Public Class dbAguaDadosEstatisticos

    ''' <summary>
    ''' Shows how many connections each category has as of the chosen year: it fills a three-column
    ''' grid (category code, description, count) and then writes the total to the form's quantity
    ''' box; any exception after the query is shown and ends the method.
    ''' </summary>
    Public Sub ConsultaLigacoes(ByVal grid As DataGridView, ByVal exercicio As Int32)
        Try
            Dim ds As New DataSet()
            ' For exercicio 2020, a connection registered in 2019 and one with no registration
            ' date are both counted, while one registered in 2021 is not; categories with no
            ' connections are absent from the result.
            Dim s As String = "SELECT tb_cadlig_agua.categoria,tb_agua_categoria.descricao, count(tb_cadlig_agua.cadastro) from tb_cadlig_agua " & _
            "inner join tb_agua_categoria on tb_cadlig_agua.categoria=tb_agua_categoria.codigo " & _
            "where (year(tb_cadlig_agua.data_cadastro) <= @exercicio OR data_cadastro IS NULL) " & _
            "group by tb_cadlig_agua.categoria,tb_agua_categoria.descricao order by categoria"
            Dim xcmd As New SqlCommand(s, conn)

            Try
                ' conn is shared by all methods here; it is opened only if closed, and the Finally
                ' block always closes it and disposes the command, whether or not Fill succeeded.
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim daI As New SqlDataAdapter(xcmd)
                daI.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

                ' Constraints are turned off before Fill, so the DataSet is never checked against
                ' keys or unique rules while it loads.
                ds.EnforceConstraints = False
                daI.Fill(ds)
            Catch exc As SqlException
                Throw New Exception("Erro BD : " & exc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                xcmd.Dispose()
            End Try

            grid.DataSource = ds
            ' DataTable.ToString returns the table name that Fill gave it; if Fill failed and the
            ' DataSet has no table, Tables(0) throws here and the outer Catch ends the method with
            ' the grid unchanged.
            grid.DataMember = ds.Tables(0).ToString
            grid.RowHeadersVisible = False

            grid.Columns(0).Width = 80
            grid.Columns(1).Width = 80
            grid.Columns(2).Width = 80

            ' The count column has no alias in the SQL, so columns are addressed by position, and
            ' the order 0..2 must match the SELECT list.
            grid.Columns(0).HeaderText = "Categoria"


            grid.Columns(1).HeaderText = "    "
            grid.Columns(2).HeaderText = "Ligações"

            ' The total is read back from the form's grid rather than from the grid parameter, so
            ' it matches only when the caller passed DtGrid.
            SomarValorGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counts connections per status as of the chosen year; an empty categoria (or Nothing, which
    ''' VB compares equal to "") drops the category filter and counts every category.
    ''' </summary>
    Public Sub ConsultaSituacoes(ByVal grid As DataGridView, ByVal exercicio As Int32, ByVal categoria As String)
        Try
            Dim ds As New DataSet()
            Dim s As String = "SELECT situacao,count(cadastro) from tb_cadlig_agua " & _
            "where (year(data_cadastro)<=@exercicio OR data_cadastro IS NULL) "
            If categoria <> "" Then
                ' The filter text and the @categoria parameter are added under the same condition,
                ' so the SQL never names a parameter that was not supplied.
                s = s & " and categoria = @categoria"
            End If
            s = s & "  group by situacao order by situacao"
            Dim xcmd As New SqlCommand(s, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim daI As New SqlDataAdapter(xcmd)
                daI.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                If categoria <> "" Then
                    daI.SelectCommand.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
                End If


                ds.EnforceConstraints = False
                daI.Fill(ds)
            Catch exc As SqlException
                Throw New Exception("Erro BD : " & exc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                xcmd.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.RowHeadersVisible = False

            grid.Columns(0).Width = 180
            grid.Columns(1).Width = 60


            grid.Columns(0).HeaderText = "Situação"
            grid.Columns(1).HeaderText = "Qtd."

            SomarValorGridSituacao()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sums consumption from the calculation rows of exactly the chosen year, grouped by connection
    ''' status, skipping rows that have an exclusion date; its status column lines up with
    ''' ConsultaSituacoes.
    ''' </summary>
    Public Sub ConsultaMicroMedido(ByVal grid As DataGridView, ByVal exercicio As Int32, ByVal categoria As String)
        Try
            Dim ds As New DataSet()
            ' Unlike the connection counts, this filters tb_calculo_agua.exercicio by equality, so
            ' only that year's calculations are summed.
            Dim s As String = "SELECT dbo.tb_cadlig_agua.situacao,SUM(CONSUMO) FROM dbo.tb_calculo_agua " & _
        "INNER JOIN dbo.tb_cadlig_agua ON dbo.tb_calculo_agua.cadastro = dbo.tb_cadlig_agua.cadastro " & _
        "WHERE dbo.tb_calculo_agua.exercicio = @exercicio AND dbo.tb_calculo_agua.data_exclusao IS null"
            If categoria <> "" Then
                s = s & " and tb_cadlig_agua.categoria = @categoria"
            End If
            s = s & " GROUP BY SITUACAO order by situacao"

            Dim xcmd As New SqlCommand(s, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim daI As New SqlDataAdapter(xcmd)
                daI.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                If categoria <> "" Then
                    daI.SelectCommand.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
                End If

                ds.EnforceConstraints = False
                daI.Fill(ds)
            Catch exc As SqlException
                Throw New Exception("Erro BD : " & exc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                xcmd.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.RowHeadersVisible = False

            grid.Columns(0).Width = 180
            grid.Columns(1).Width = 60


            grid.Columns(0).HeaderText = "Situação"
            grid.Columns(1).HeaderText = "Qtd M2"

            SomarValorGridMicromedido()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sums billed consumption per category for the chosen year and then writes the total to
    ''' TxtQtdFaturado.
    ''' </summary>
    Public Sub ConsultaFaturado(ByVal grid As DataGridView, ByVal exercicio As Int32, ByVal categoria As String)
        Try
            Dim ds As New DataSet()
            ' A calculation row counts only if a financial record exists for the same connection,
            ' year and month with sistema 1, cddivida 0, cdsubdivida 0 and parcela 1; each
            ' matching financial row adds the row's consumption once.
            Dim s As String = "SELECT tb_cadlig_agua.categoria,tb_agua_categoria.descricao, sum(dbo.tb_calculo_agua.consumo) FROM dbo.tb_calculo_agua " & _
            "inner join tb_cadlig_agua on tb_calculo_agua.cadastro=tb_cadlig_agua.cadastro " & _
            "inner join tb_agua_categoria on tb_cadlig_agua.categoria=tb_agua_categoria.codigo " & _
            "INNER JOIN dbo.tb_cadastro_financeiro ON dbo.tb_calculo_agua.cadastro = dbo.tb_cadastro_financeiro.seqsistema " & _
            "AND dbo.tb_calculo_agua.exercicio = dbo.tb_cadastro_financeiro.ano AND dbo.tb_calculo_agua.mes = dbo.tb_cadastro_financeiro.mes " & _
            "WHERE dbo.tb_calculo_agua.exercicio = @exercicio " & _
            " AND dbo.tb_calculo_agua.data_exclusao IS null" & _
            " and tb_cadastro_financeiro.sistema=1 and tb_cadastro_financeiro.cddivida=0 and tb_cadastro_financeiro.cdsubdivida=0 and tb_cadastro_financeiro.parcela=1 "
            If categoria <> "" Then
                s = s & " and tb_cadlig_agua.categoria = @categoria"
            End If
            s = s & " group by tb_cadlig_agua.categoria,tb_agua_categoria.descricao order by categoria"
            Dim xcmd As New SqlCommand(s, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim daI As New SqlDataAdapter(xcmd)
                daI.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                If categoria <> "" Then
                    daI.SelectCommand.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
                End If

                ds.EnforceConstraints = False
                daI.Fill(ds)
            Catch exc As SqlException
                Throw New Exception("Erro BD : " & exc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                xcmd.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.RowHeadersVisible = False

            grid.Columns(0).Width = 80
            grid.Columns(1).Width = 80
            grid.Columns(2).Width = 80

            grid.Columns(0).HeaderText = "Categoria"


            grid.Columns(1).HeaderText = "    "
            grid.Columns(2).HeaderText = "Qtd M2"

            SomarValorGridFaturado()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the third cell of every row, so rows of 120, 35 and 5 connections put "160" in TxtQtd.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim total As Integer = 0
        For Each linha As DataGridViewRow In FrmAguaDadosEstatisticos.DtGrid.Rows
            total += linha.Cells(2).Value
        Next
        FrmAguaDadosEstatisticos.TxtQtd.Text = total
    End Sub

    ''' <summary>
    ''' Adds the second cell (the count) of each status row in DtGridSituacoes; with rows 40 and 12,
    ''' TxtQtdSituacoes shows "52".
    ''' </summary>
    Public Sub SomarValorGridSituacao()
        Dim total As Integer = 0
        For Each linha As DataGridViewRow In FrmAguaDadosEstatisticos.DtGridSituacoes.Rows
            total += linha.Cells(1).Value
        Next
        FrmAguaDadosEstatisticos.TxtQtdSituacoes.Text = total
    End Sub

    ''' <summary>
    ''' Adds the summed consumption in the second cell of each DtGridMicroMedido row and writes it
    ''' to TxtQtdMicroMedido.
    ''' </summary>
    Public Sub SomarValorGridMicromedido()
        Dim total As Integer = 0
        For Each linha As DataGridViewRow In FrmAguaDadosEstatisticos.DtGridMicroMedido.Rows
            total += linha.Cells(1).Value
        Next
        FrmAguaDadosEstatisticos.TxtQtdMicroMedido.Text = total
    End Sub

    ''' <summary>
    ''' Adds the third cell of each DtGridFaturado row, the same position as in SomarValorGrid,
    ''' because both grids come from a three-column query.
    ''' </summary>
    Public Sub SomarValorGridFaturado()
        Dim total As Integer = 0
        For Each linha As DataGridViewRow In FrmAguaDadosEstatisticos.DtGridFaturado.Rows
            total += linha.Cells(2).Value
        Next
        FrmAguaDadosEstatisticos.TxtQtdFaturado.Text = total
    End Sub

End Class
