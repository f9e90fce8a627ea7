' Fills the statistics screen's grids with yearly water connection figures read from SQL Server
' and shows a total under each grid. Each Consulta method builds its SELECT, binds @exercicio (and
' @categoria only when a category is given), fills a DataSet through the shared conn connection,
' binds the first table to the grid it receives, sets widths and headers, then calls its matching
' Somar method. The Somar methods ignore that grid argument: each reads a fixed grid on
' FrmAguaDadosEstatisticos and writes to a fixed text box there, so a total matches the shown rows
' only when the Consulta call was given that same form grid.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class dbAguaDadosEstatisticos
    ''' <summary>
    ''' Counts connections per category, with the category description, over every connection
    ''' registered in or before exercicio or with no data_cadastro at all; a connection registered
    ''' in a later year than exercicio is left out.
    ''' </summary>
    Public Sub ConsultaLigacoes(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try
            Dim ds As New DataSet
            Dim strsql As String

            strsql = "SELECT tb_cadlig_agua.categoria,tb_agua_categoria.descricao, count(tb_cadlig_agua.cadastro) " & _
            "from tb_cadlig_agua inner join tb_agua_categoria on tb_cadlig_agua.categoria=tb_agua_categoria.codigo " & _
            "where (year(tb_cadlig_agua.data_cadastro) <= @exercicio OR data_cadastro IS NULL) group by tb_cadlig_agua.categoria,tb_agua_categoria.descricao order by categoria"

            Dim comm As New SqlCommand(strsql, conn)
            Try
                ' Opens conn only when it is closed; the Finally block closes it after every
                ' attempt, whether the fill succeeds or fails.
                If conn.State = ConnectionState.Closed Then conn.Open()

                Dim da As New SqlDataAdapter(comm)
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

                ' With constraint checking off, Fill can load the grouped rows without the DataSet
                ' raising constraint errors.
                ds.EnforceConstraints = False

                da.Fill(ds)
            Catch sqlex As SqlException
                ' Database errors are rethrown with an "Erro BD : " prefix; the Finally block
                ' still closes conn and disposes the command first, and the outer Catch then shows
                ' the message.
                Throw New Exception("Erro BD : " & sqlex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comm.Dispose()
            End Try

            grid.DataSource = ds
            ' DataTable.ToString returns the table name, so DataMember points at the table that
            ' Fill created.
            grid.DataMember = ds.Tables(0).ToString()
            grid.RowHeadersVisible = False
            ' Column indexes follow the SELECT list: 0 is the category code, 1 the description and
            ' 2 the count.
            grid.Columns(0).Width = 80
            grid.Columns(1).Width = 80
            grid.Columns(2).Width = 80
            grid.Columns(0).HeaderText = "Categoria"
            grid.Columns(1).HeaderText = "    "
            grid.Columns(2).HeaderText = "Ligações"
            ' Totals column 2 of the form's DtGrid into TxtQtd.
            SomarValorGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub ConsultaSituacoes(ByVal grid As DataGridView, ByVal exercicio As Integer, categoria As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String

            ' Counts connections per situacao with the same registration-year rule as
            ' ConsultaLigacoes, optionally narrowed to one category.
            strsql = "SELECT situacao,count(cadastro) " & _
            "from tb_cadlig_agua where (year(data_cadastro)<=@exercicio OR data_cadastro IS NULL) "
            ' An empty categoria means all categories. The clause here and the parameter below use
            ' the same test, so the SQL names @categoria only when it is bound, and the filter is
            ' appended before GROUP BY.
            If categoria <> "" Then
                strsql += " and categoria = @categoria"
            End If
            strsql += "  group by situacao order by situacao"

            Dim comm As New SqlCommand(strsql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()

                Dim da As New SqlDataAdapter(comm)
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                If categoria <> "" Then
                    da.SelectCommand.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria

                End If

                ds.EnforceConstraints = False

                da.Fill(ds)
            Catch sqlex As SqlException
                Throw New Exception("Erro BD : " & sqlex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comm.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()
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
    ''' Sums CONSUMO per connection situacao over the calculation rows of exactly exercicio, not
    ''' earlier years, and skips calculation rows that have a data_exclusao.
    ''' </summary>
    Public Sub ConsultaMicroMedido(ByVal grid As DataGridView, ByVal exercicio As Integer, categoria As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String

            strsql = "SELECT dbo.tb_cadlig_agua.situacao,SUM(CONSUMO) " & _
            "FROM dbo.tb_calculo_agua INNER JOIN dbo.tb_cadlig_agua ON dbo.tb_calculo_agua.cadastro = dbo.tb_cadlig_agua.cadastro " & _
            "WHERE dbo.tb_calculo_agua.exercicio = @exercicio AND dbo.tb_calculo_agua.data_exclusao IS null"
            If categoria <> "" Then
                strsql += " and tb_cadlig_agua.categoria = @categoria"
            End If
            strsql += " GROUP BY SITUACAO order by situacao"

            Dim comm As New SqlCommand(strsql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()

                Dim da As New SqlDataAdapter(comm)
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                If categoria <> "" Then
                    da.SelectCommand.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
                End If

                ds.EnforceConstraints = False

                da.Fill(ds)
            Catch sqlex As SqlException
                Throw New Exception("Erro BD : " & sqlex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comm.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()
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
    ''' Sums consumption per category over the calculations of exercicio that have no data_exclusao
    ''' and that match a tb_cadastro_financeiro row for the same cadastro, year and month with
    ''' sistema 1, cddivida 0, cdsubdivida 0 and parcela 1; a month with no such row adds nothing.
    ''' </summary>
    Public Sub ConsultaFaturado(ByVal grid As DataGridView, ByVal exercicio As Integer, categoria As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String

            strsql = "SELECT tb_cadlig_agua.categoria,tb_agua_categoria.descricao, sum(dbo.tb_calculo_agua.consumo) " & _
            "FROM dbo.tb_calculo_agua inner join tb_cadlig_agua on tb_calculo_agua.cadastro=tb_cadlig_agua.cadastro " & _
            "inner join tb_agua_categoria on tb_cadlig_agua.categoria=tb_agua_categoria.codigo " & _
            "INNER JOIN dbo.tb_cadastro_financeiro ON dbo.tb_calculo_agua.cadastro = dbo.tb_cadastro_financeiro.seqsistema AND dbo.tb_calculo_agua.exercicio = dbo.tb_cadastro_financeiro.ano AND dbo.tb_calculo_agua.mes = dbo.tb_cadastro_financeiro.mes " & _
            "WHERE dbo.tb_calculo_agua.exercicio = @exercicio  AND dbo.tb_calculo_agua.data_exclusao IS null " & _
            "and tb_cadastro_financeiro.sistema=1 and tb_cadastro_financeiro.cddivida=0 and tb_cadastro_financeiro.cdsubdivida=0 and tb_cadastro_financeiro.parcela=1 "
            If categoria <> "" Then
                strsql += " and tb_cadlig_agua.categoria = @categoria"
            End If
            strsql += " group by tb_cadlig_agua.categoria,tb_agua_categoria.descricao order by categoria"
            Dim comm As New SqlCommand(strsql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()

                Dim da As New SqlDataAdapter(comm)
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                If categoria <> "" Then
                    da.SelectCommand.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
                End If

                ds.EnforceConstraints = False

                da.Fill(ds)
            Catch sqlex As SqlException
                Throw New Exception("Erro BD : " & sqlex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comm.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()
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
    ''' Adds column 2 of every row of the form's DtGrid into an Integer and writes the total to
    ''' TxtQtd. For counts 120, 45 and 8 the box shows 173, and an empty grid shows 0.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim iCont As Integer = 0

        For Each Linha As DataGridViewRow In FrmAguaDadosEstatisticos.DtGrid.Rows
            iCont += Linha.Cells(2).Value
        Next

        FrmAguaDadosEstatisticos.TxtQtd.Text = iCont

    End Sub
    ''' <summary>
    ''' Uses the same summing pattern on column 1, the count column of the situation grid, and
    ''' writes the result to TxtQtdSituacoes.
    ''' </summary>
    Public Sub SomarValorGridSituacao()
        Dim iCont As Integer = 0

        For Each Linha As DataGridViewRow In FrmAguaDadosEstatisticos.DtGridSituacoes.Rows
            iCont += Linha.Cells(1).Value
        Next

        FrmAguaDadosEstatisticos.TxtQtdSituacoes.Text = iCont

    End Sub
    ''' <summary>
    ''' Totals column 1, the summed consumption per situacao, into TxtQtdMicroMedido.
    ''' </summary>
    Public Sub SomarValorGridMicromedido()
        Dim iCont As Integer = 0

        For Each Linha As DataGridViewRow In FrmAguaDadosEstatisticos.DtGridMicroMedido.Rows
            iCont += Linha.Cells(1).Value
        Next

        FrmAguaDadosEstatisticos.TxtQtdMicroMedido.Text = iCont
    End Sub
    ''' <summary>
    ''' Totals column 2, the summed consumption per category, into TxtQtdFaturado.
    ''' </summary>
    Public Sub SomarValorGridFaturado()
        Dim iCont As Integer = 0

        For Each Linha As DataGridViewRow In FrmAguaDadosEstatisticos.DtGridFaturado.Rows
            iCont += Linha.Cells(2).Value
        Next

        FrmAguaDadosEstatisticos.TxtQtdFaturado.Text = iCont

    End Sub
End Class
