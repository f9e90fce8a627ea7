Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms


Partial Public Class dbCalculoIptu
    ''' <summary>
    ''' Clears unpaid financial charges for the records listed in the calculation form's grid,
    ''' counts paid charges, totals rating-point weights and calculated tax values per record and
    ''' year, fills the form's taxpayer dropdowns and binds the grid of calculated items. Every
    ''' database method shares the connection conn: it opens it only when it is closed and closes it
    ''' after each command, so calls run one after another on that one connection. DeletaFinan reads
    ''' grid rows laid out as AlimentaGrid's query returns them, with the year in column 0 and the
    ''' record number in column 1. For each record it calls DeletaFinanceiro, which removes child
    ''' sequence rows before the parent charge rows. The sum and lookup functions return 0 both when
    ''' nothing matches and when an error occurs.
    ''' </summary>
    Protected objGeral As New dbGeral
    Protected WUfmCalc As Decimal = 0.00
    ''' <summary>
    ''' Walks the rows of FrmCalculoIptu.DtGrid and deletes the unpaid charges once for each run of
    ''' rows that share a record number. It returns "" when every row is processed. Any exception
    ''' stops the walk, leaves the records already deleted as they are, and returns "Erro".
    ''' </summary>
    Public Function DeletaFinan()
        Try
            Dim WcadAntes As String = ""
            Dim WcadAtual As Double = 0
            Dim Wsistema As Integer = 0
            ' Holds the record number of the previous row. It starts at 0, so a first row whose
            ' record number is 0 would not trigger a delete.
            Dim Wseqsistema As Double = 0
            Dim Wano As Integer = 0
            Dim Wmes As Integer = 0
            Dim Wparcela As Integer = 0
            Dim Wcddivida As Integer = 0
            Dim Wcdsubdivida As Integer = 0
            Dim Wupfr As Decimal = 0
            Dim Wreal As Decimal = 0
            Dim Wtotal As Decimal = 0
            Dim WvlrJ As Double = 0
            ' This is never assigned after its declaration, so the test below always passes and
            ' every new record is cleared.
            Dim Wpago As Integer = 0
            ' Rows are compared only with the row before them. If the grid is ordered by exercicio
            ' and cadastro, as AlimentaGrid orders it, all lines of one record sit together and
            ' the record is cleared once. For example, cadastro values 105, 105, 107 give two
            ' deletes.
            For Each row As DataGridViewRow In FrmCalculoIptu.DtGrid.Rows
                ' Lets the form repaint and handle input between rows while the loop runs.
                My.Application.DoEvents()
                Wsistema = 2
                ' Column 1 holds the record number and column 0 the year, matching the first two
                ' columns of AlimentaGrid's SELECT.
                If Wseqsistema <> row.Cells(1).Value Then
                    Wseqsistema = row.Cells(1).Value
                    Wano = row.Cells(0).Value
                    Wcddivida = 0
                    Wcdsubdivida = 0
                    If Wpago = 0 Then
                        ' The system code is always 2, and the debt and sub-debt codes are 0, so
                        ' only the base charge for that record and year is targeted. The month and
                        ' installment values stay 0, and DeletaFinanceiro does not use them in its
                        ' SQL.
                        DeletaFinanceiro(Wsistema, Wseqsistema, Wano, Wmes, Wparcela, Wcddivida, Wcdsubdivida)
                    End If
                End If
                My.Application.DoEvents()
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts the paid base charges (cddivida and cdsubdivida equal to 0, pagamento set) for one
    ''' record, or for an inclusive range when seqsistema1 is given. A result above 0 means at least
    ''' one charge was paid.
    ''' </summary>
    Public Function VerificaPagamento(ByVal sistema As Integer, ByVal seqsistema As String, ByVal ano As Integer, ByVal seqsistema1 As String)
        Try
            Dim WReserva As Integer
            Dim sqlcmd As New SqlClient.SqlCommand("", conn)
            ' An empty seqsistema1 selects the single-record query. If seqsistema1 is given but
            ' seqsistema is empty, neither branch runs, the command text stays empty, and the
            ' execution error below returns 0.
            If seqsistema1 = "" Then
                sqlcmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema AND ano=@ano and cddivida=0 and cdsubdivida=0 and not pagamento is null"
            End If
            If seqsistema1 <> "" And seqsistema <> "" Then
                sqlcmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and (seqsistema >= @seqsistema and seqsistema <=@seqsistema1) AND ano=@ano and cddivida=0 and cdsubdivida=0 and not pagamento is null"
            End If
            sqlcmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' The record numbers arrive as strings and are converted to BigInt when the command
            ' runs. Text that is not numeric makes the command fail, which shows the message and
            ' returns 0.
            sqlcmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            If seqsistema1 <> "" Then
                sqlcmd.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = seqsistema1
            End If
            sqlcmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sqlcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            WReserva = sqlcmd.ExecuteScalar
            conn.Close()
            ' An error also returns 0, which the caller cannot tell apart from "no paid charges".
            Return WReserva
        Catch ex As Exception
            MsgBox("Erro no Verifica Pagamento!")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Deletes one unpaid charge that has not yet been moved into debt, together with its sequence
    ''' rows. Errors are not caught here and go to the caller, which DeletaFinan turns into "Erro".
    ''' The mes and parcela arguments are not used in either statement.
    ''' </summary>
    Public Sub DeletaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim sqlcmd As New SqlClient.SqlCommand("", conn)
        Dim sqlcmd1 As New SqlClient.SqlCommand("", conn)

        ' The sequence rows must be deleted first because this statement finds them through a join
        ' on the parent charge row. If the parent were deleted first, the join would match nothing
        ' and the sequence rows would stay. Both statements repeat the filters pagamento is null
        ' and data_inclusao_divida is null, so paid charges and charges already moved into debt
        ' keep both their parent and child rows.
        sqlcmd.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq" & _
                " INNER JOIN tb_cadastro_financeiro as finan ON (finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano" & _
               " and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida and finan.mes = seq.mes and finan.parcela = seq.parcela) " & _
                " WHERE finan.data_inclusao_divida is null and finan.sistema = @sistema AND finan.seqsistema=@seqsistema and finan.ano=@ano " & _
                "and finan.cddivida=@cddivida and finan.cdsubdivida=@cdsubdivida and finan.pagamento is null"

        sqlcmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sqlcmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        sqlcmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        sqlcmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        sqlcmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        sqlcmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlcmd.ExecuteNonQuery()
        conn.Close()
        sqlcmd.Dispose()

        ' Deletes the parent charge rows only after their sequence rows are gone.
        sqlcmd1.CommandText = "DELETE from tb_cadastro_financeiro where " & _
                " tb_cadastro_financeiro.sistema = @sistema AND tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano " & _
                "and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.pagamento is null " & _
                " and tb_cadastro_financeiro.data_inclusao_divida is null"
        sqlcmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sqlcmd1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        sqlcmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        sqlcmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        sqlcmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        sqlcmd1.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlcmd1.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Adds up the weights of every subpoint recorded for the record and year. SUM over no rows
    ''' gives a single NULL, so the result stays 0. Because soma is an Integer, any fractional total
    ''' is rounded when it is assigned; for example 12.5 becomes 12 under VB rounding.
    ''' SomaPontosCorrecao keeps the decimals instead.
    ''' </summary>
    Public Function SomaPontos(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim soma As Integer = 0
        Try
            Dim Ds As New DataSet
            Dim Da As New SqlClient.SqlDataAdapter("Select sum(peso) from tb_subpontos_iptu inner join tb_cadastro_iptu_pontos on tb_cadastro_iptu_pontos.ponto = tb_subpontos_iptu.codigo_ponto and tb_cadastro_iptu_pontos.subponto = tb_subpontos_iptu.codigo_subponto where tb_cadastro_iptu_pontos.cadastro = @cadastro and tb_cadastro_iptu_pontos.exercicio = @exercicio ", conn)
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Da.Fill(Ds)
            Dim Dr As DataRow = Ds.Tables(0).Rows(0)
            If IsDBNull(Dr(0)) = False Then
                soma = Dr(0)
            End If
            Return soma
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same sum as SomaPontos, limited to points whose calculo category is 'P - Pontos Correcao'
    ''' and kept as a Decimal. For example, weights 1.5 and 2.25 give 3.75.
    ''' </summary>
    Public Function SomaPontosCorrecao(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim soma As Decimal = 0.00
        Try
            Dim Ds As New DataSet
            Dim Da As New SqlClient.SqlDataAdapter("Select sum(peso) from tb_subpontos_iptu inner join tb_cadastro_iptu_pontos on tb_cadastro_iptu_pontos.ponto = tb_subpontos_iptu.codigo_ponto and tb_cadastro_iptu_pontos.subponto = tb_subpontos_iptu.codigo_subponto " &
            " inner join tb_pontos_iptu on tb_pontos_iptu.codigo = tb_subpontos_iptu.codigo_ponto where tb_pontos_iptu.calculo = 'P - Pontos Correcao' and tb_cadastro_iptu_pontos.cadastro = @cadastro and tb_cadastro_iptu_pontos.exercicio = @exercicio", conn)
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Da.Fill(Ds)
            Dim Dr As DataRow = Ds.Tables(0).Rows(0)
            If IsDBNull(Dr(0)) = False Then
                soma = Dr(0)
            End If
            Return soma
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same sum, limited to points in the 'F - Multiplica Fator' category. If the record has no
    ''' such points, it returns 0.
    ''' </summary>
    Public Function SomaPontosMultiplica(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim soma As Decimal = 0
        Try
            Dim Ds As New DataSet
            Dim Da As New SqlClient.SqlDataAdapter("Select sum(peso) from tb_subpontos_iptu inner join tb_cadastro_iptu_pontos on tb_cadastro_iptu_pontos.ponto = tb_subpontos_iptu.codigo_ponto and tb_cadastro_iptu_pontos.subponto = tb_subpontos_iptu.codigo_subponto " & _
                        " inner join tb_pontos_iptu on tb_pontos_iptu.codigo = tb_subpontos_iptu.codigo_ponto where tb_pontos_iptu.calculo = 'F - Multiplica Fator' and tb_cadastro_iptu_pontos.cadastro = @cadastro and tb_cadastro_iptu_pontos.exercicio = @exercicio ", conn)
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Da.Fill(Ds)
            Dim Dr As DataRow = Ds.Tables(0).Rows(0)
            If IsDBNull(Dr(0)) = False Then
                soma = Dr(0)
            End If
            Return soma
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the weight from the first row found for the record, year and point. The ponto argument
    ''' filters the query, and without ORDER BY the row returned is not fixed. If no rows exist,
    ''' Rows(0) throws and the result is 0.
    ''' </summary>
    Public Function BuscaPesoSubPonto(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal ponto As Integer)
        Dim peso As Integer = 0
        Try
            Dim Ds As New DataSet
            Dim Da As New SqlClient.SqlDataAdapter("Select peso from tb_subpontos_iptu inner join tb_cadastro_iptu_pontos on tb_cadastro_iptu_pontos.ponto = tb_subpontos_iptu.codigo_ponto and tb_cadastro_iptu_pontos.subponto = tb_subpontos_iptu.codigo_subponto where tb_cadastro_iptu_pontos.cadastro = @cadastro and tb_cadastro_iptu_pontos.exercicio = @exercicio and tb_cadastro_iptu_pontos.ponto = @ponto ", conn)
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Da.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            Da.Fill(Ds)
            Dim Dr As DataRow = Ds.Tables(0).Rows(0)
            If IsDBNull(Dr(0)) = False Then
                peso = Dr(0)
            End If
            Return peso
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Totals the valor of the record's calculated tax lines that are not marked deleted. For
    ''' example, lines of 100.00 and 35.50 give 135.50. GROUP BY returns no rows when no line
    ''' matches, so Rows(0) throws and the result is 0.
    ''' </summary>
    Public Function SomaTotalCalculo(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim soma As Decimal = 0.00
        Try
            Dim Ds As New DataSet
            Dim Da As New SqlClient.SqlDataAdapter("Select exercicio,cadastro,sum(valor) as vvalor from tb_calculo_iptu where exercicio=@exercicio and cadastro = @cadastro and data_exclusao is null group by exercicio,cadastro", conn)
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Da.Fill(Ds)
            Dim Dr As DataRow = Ds.Tables(0).Rows(0)
            If IsDBNull(Dr(2)) = False Then
                soma = Dr(2)
            End If
            Return soma
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns how many times the given point and subpoint pair is recorded for the record and
    ''' year. A value above 0 means the subpoint is already assigned.
    ''' </summary>
    Public Function VerificaSubPontos(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal ponto As Integer, ByVal subponto As Integer)
        Dim soma As Integer = 0
        Try
            Dim Ds As New DataSet
            Dim Da As New SqlClient.SqlDataAdapter("Select count(*) from tb_cadastro_iptu_pontos where cadastro = @cadastro and exercicio = @exercicio and ponto=@ponto and subponto=@subponto", conn)
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Da.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            Da.SelectCommand.Parameters.Add("@subponto", SqlDbType.Int).Value = subponto
            Da.Fill(Ds)
            Dim Dr As DataRow = Ds.Tables(0).Rows(0)
            If IsDBNull(Dr(0)) = False Then
                soma = Dr(0)
            End If
            Return soma
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Looks up the taxpayer code of the record in the given year. A NULL code returns 0. When no
    ''' row matches, Rows(0) throws, which shows the message and returns "" instead of a number. The
    ''' function has no declared type, so callers receive an Object in either case.
    ''' </summary>
    Public Function BuscaContribuinteIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim contribuinte As Double = 0
        Try
            Dim Ds As New DataSet
            Dim Da As New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where cadastro = @cadastro and exercicio=@exercicio", conn)
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            ' The year is bound as BigInt here, while the other methods bind it as Int.
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            Da.Fill(Ds)
            Dim Dr As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(Dr.Item("contribuinte")) Then
                contribuinte = Dr.Item("contribuinte")
            End If
            Return contribuinte
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills CmbContribuinte with every record of the year, showing the taxpayer name and using the
    ''' record number as the value, sorted by name. Any error is shown and the combo keeps its
    ''' previous contents.
    ''' </summary>
    Public Sub AlimentaCadastroIptu(ByVal exercicio As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad,contri.nome as nom from tb_cadastro_iptu inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo where tb_cadastro_iptu.exercicio = @exercicio order by contri.nome", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCalculoIptu.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmCalculoIptu.CmbContribuinte.DisplayMember = "nom"
            FrmCalculoIptu.CmbContribuinte.ValueMember = "cad"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Identical to AlimentaCadastroIptu except that it fills the second combo, CmbContribuinte1.
    ''' </summary>
    Public Sub AlimentaCadastroIptu1(ByVal exercicio As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad,contri.nome as nom from tb_cadastro_iptu inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo where tb_cadastro_iptu.exercicio = @exercicio order by contri.nome", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCalculoIptu.CmbContribuinte1.DataSource = ds.Tables(0).DefaultView
            FrmCalculoIptu.CmbContribuinte1.DisplayMember = "nom"
            FrmCalculoIptu.CmbContribuinte1.ValueMember = "cad"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Resets the filter fields: the year returns to WkExercicio, and the text boxes and both
    ''' combos are cleared.
    ''' </summary>
    Public Sub Limpar()
        FrmCalculoIptu.TxtExercicio.Text = WkExercicio
        FrmCalculoIptu.TxtCadastro.Text = ""
        FrmCalculoIptu.CmbContribuinte.SelectedValue = -1
        FrmCalculoIptu.TxtCadastro1.Text = ""
        FrmCalculoIptu.CmbContribuinte1.SelectedValue = -1
        FrmCalculoIptu.TxtInscricao.Text = ""
    End Sub
    ''' <summary>
    ''' Loads the calculated tax lines for one year into the grid and formats the columns. The
    ''' filters depend on which strings are non-empty: cadastro alone gives an exact match, cadastro
    ''' with cadastro1 gives an inclusive range, and cadastro1 alone adds no filter. A non-empty
    ''' inscricao adds an equality filter. Only lines not marked deleted are included, joined to the
    ''' system 2 taxes of the same year.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer, ByVal cadastro As String, ByVal cadastro1 As String, ByVal inscricao As String)
        Try
            Dim sql As String
            Dim ds1 As New DataSet
            sql = " SELECT calculo.exercicio,calculo.cadastro,calculo.inscricao,calculo.tributo,tributo.descricao,calculo.base," & _
                    "calculo.valor,calculo.valor_venal, calculo.valor_referencia,calculo.valor_calculado,calculo.cod_isencao" & _
                    " from tb_calculo_iptu as calculo inner join" & _
                    " tb_tributos as tributo on calculo.tributo = tributo.tributo and calculo.data_exclusao is null and tributo.exercicio = @exercicio and tributo.sistema=2" & _
                    " and calculo.exercicio=@exercicio "
            If cadastro <> "" And cadastro1 = "" Then
                sql = sql & " and calculo.cadastro=@cadastro "
            End If
            If cadastro <> "" And cadastro1 <> "" Then
                sql = sql & " and calculo.cadastro>=@cadastro and calculo.cadastro<=@cadastro1 "
            End If
            If inscricao <> "" Then
                sql = sql & " and calculo.inscricao=@inscricao"
            End If
            ' Sorting by year and then record keeps each record's lines next to each other.
            ' DeletaFinan depends on this when it walks the grid.
            sql = sql & " ORDER BY calculo.exercicio,calculo.cadastro"

            Dim sqlcmd As New SqlClient.SqlCommand(sql, conn)

            Try

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' The record and registration strings are converted to BigInt when the command
                ' runs. Non-numeric input fails inside this block, which shows a message.
                sqlcmd.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                If cadastro <> "" Then
                    sqlcmd.Parameters.Add("cadastro", SqlDbType.BigInt).Value = cadastro
                End If
                If cadastro1 <> "" Then
                    sqlcmd.Parameters.Add("cadastro1", SqlDbType.BigInt).Value = cadastro1
                End If
                If inscricao <> "" Then
                    sqlcmd.Parameters.Add("inscricao", SqlDbType.BigInt).Value = inscricao
                End If
                Dim da1 As New SqlClient.SqlDataAdapter(sqlcmd)
                ds1.EnforceConstraints = False
                ' The fill opens and closes the shared connection itself if needed. The Finally
                ' below closes it whatever happens.
                da1.Fill(ds1)
            Catch ole As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ole.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                sqlcmd.Dispose()
            End Try


            ' If the fill failed, ds1 has no table, Tables(0) throws, and the outer Catch leaves
            ' the grid unchanged without a message.
            grid.DataSource = ds1
            grid.DataMember = ds1.Tables(0).ToString
            ' The column indexes follow the SELECT order, 0 through 10. Adding, removing or
            ' reordering selected columns means updating every block below.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 100
            grid.Columns(2).Width = 70
            grid.Columns(3).Width = 30
            grid.Columns(4).Width = 180
            grid.Columns(5).Width = 80
            grid.Columns(6).Width = 80
            grid.Columns(7).Width = 100
            grid.Columns(8).Width = 100
            grid.Columns(9).Width = 100
            grid.Columns(10).Width = 80

            ' Sorting by column header is turned off, so the grid keeps the SQL order that
            ' DeletaFinan relies on.
            grid.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(8).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(9).SortMode = DataGridViewColumnSortMode.NotSortable
            grid.Columns(10).SortMode = DataGridViewColumnSortMode.NotSortable

            grid.Columns(0).HeaderText = "Exercício"
            grid.Columns(1).HeaderText = "Cadastro"
            grid.Columns(2).HeaderText = "Inscrição"
            grid.Columns(3).HeaderText = "Trib."
            ' Column 4 shows the tax description and is left without a header.
            grid.Columns(4).HeaderText = ""
            grid.Columns(5).HeaderText = "Vlr. Base"
            grid.Columns(6).HeaderText = "Valor"
            grid.Columns(7).HeaderText = "Valor Venal"
            grid.Columns(8).HeaderText = "Valor Referência"
            grid.Columns(9).HeaderText = "Valor Calculado"
            grid.Columns(10).HeaderText = "Isençao"

            grid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Catch ex As Exception

        End Try
    End Sub
End Class
