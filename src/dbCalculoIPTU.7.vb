' Database helpers behind the IPTU calculation form: they total and count point weights, total
' calculated values, count paid financial records, delete unpaid ones, and fill the form's combos
' and result grid. Every query runs on the shared connection conn, which each method opens only
' when it is closed and most close again afterwards, so the calls are meant to run one at a time.
' The scalar readers take the first cell of the first returned row and fall back to 0 on DBNull or
' on any exception. DeletaFinan walks the rows of FrmCalculoIptu.DtGrid and calls DeletaFinanceiro
' once per change of cadastro. AlimentaGrid fills a grid with exercicio in column 0 and cadastro
' in column 1, the same positions DeletaFinan reads.
Partial Public Class dbCalculoIptu

    ''' <summary>
    ''' Returns "" when every row has been handled and "Erro" as soon as any exception occurs,
    ''' including one raised inside DeletaFinanceiro. Rows after the failing one are then not
    ''' processed, and deletions already done stay done.
    ''' </summary>
    Public Function DeletaFinan() As Object
        Try
            Dim x As String

            x = ""

            ' Most of these locals never change from 0. RU4ALL, RU4PF, RU4AF and RU6AL are passed
            ' as mes, parcela, cddivida and cdsubdivida, so every delete targets debt code 0 and
            ' subdebt 0.
            Dim RU5 As Double
            Dim RU5F As Integer
            Dim RU7AL As Double
            Dim RU4PL As Integer
            Dim RU4ALL As Integer
            Dim RU4PF As Integer
            Dim RU4AF As Integer
            Dim RU6AL As Integer
            Dim RU7 As Decimal
            Dim RU6 As Decimal
            Dim RU6I As Decimal
            Dim RU3 As Double
            Dim RU3I As Integer

            RU5 = 0
            RU5F = 0
            RU7AL = 0
            RU4PL = 0
            RU4ALL = 0
            RU4PF = 0
            RU4AF = 0
            RU6AL = 0
            RU7 = 0
            RU6 = 0
            RU6I = 0
            RU3 = 0
            RU3I = 0

            ' Column 1 is read as cadastro and column 0 as exercicio. A delete runs only when
            ' cadastro differs from the previous row's value. Rows ordered by cadastro therefore
            ' trigger one delete per property, so cadastros 10, 10, 11 give two calls. The same
            ' cadastro appearing again later, not next to its earlier rows, triggers another call.
            For Each row As DataGridViewRow In FrmCalculoIptu.DtGrid.Rows
                ' Lets the form repaint and handle input while the loop issues one delete round
                ' trip per property.
                My.Application.DoEvents()
                RU5F = 2
                If RU7AL <> row.Cells(1).Value Then
                    RU7AL = row.Cells(1).Value
                    RU4PL = row.Cells(0).Value
                    RU4AF = 0
                    RU6AL = 0
                    ' RU3I is never changed from 0, so this guard always passes. RU5F is 2, the
                    ' sistema code that AlimentaGrid also uses for the tributo join.
                    If RU3I = 0 Then DeletaFinanceiro(RU5F, RU7AL, RU4PL, RU4ALL, RU4PF, RU4AF, RU6AL)
                End If
                My.Application.DoEvents()
            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Counts payments for debt 0 and subdebt 0 in one year. It checks a single seqsistema when
    ''' seqsistema1 is empty, and the inclusive range seqsistema to seqsistema1 when both are given.
    ''' </summary>
    Public Function VerificaPagamento(ByVal sistema As Integer, ByVal seqsistema As String, ByVal ano As Integer, ByVal seqsistema1 As String) As Object
        Try
            Dim adl As Integer
            Dim com As New SqlClient.SqlCommand("", conn)

            ' If seqsistema is empty and seqsistema1 is not, neither branch sets CommandText.
            ' Execution then throws, the message box appears and the method returns 0.
            If seqsistema1 = "" Then
                com.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema AND ano=@ano and cddivida=0 and cdsubdivida=0 and not pagamento is null"
            End If
            If seqsistema1 <> "" And seqsistema <> "" Then
                com.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and (seqsistema >= @seqsistema and seqsistema <=@seqsistema1) AND ano=@ano and cddivida=0 and cdsubdivida=0 and not pagamento is null"
            End If

            com.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' The string values are converted to BigInt when the command executes. Non-numeric
            ' text therefore fails at ExecuteScalar and ends up in the catch, which returns 0.
            com.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            If seqsistema1 <> "" Then
                com.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = seqsistema1
            End If
            com.Parameters.Add("@ano", SqlDbType.Int).Value = ano

            com.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' count(*) always yields one non-null value, so the Integer conversion only sees whole
            ' numbers.
            adl = com.ExecuteScalar

            conn.Close()

            Return adl
        Catch ex As Exception
            MsgBox("Erro no Verifica Pagamento!")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Removes the unpaid and not-yet-registered debt entries for one property, year, debt and
    ''' subdebt, doing the tb_cadastro_financeiro_seq rows first. mes and parcela are accepted but
    ''' never used in either filter, so every month and parcel of that year matches. The method has
    ''' no handler, so SQL errors propagate to the caller.
    ''' </summary>
    Public Sub DeletaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim com3 As New SqlClient.SqlCommand("", conn)
        Dim com4 As New SqlClient.SqlCommand("", conn)

        ' The seq delete finds its rows through the join to the financial rows. It must run before
        ' com4: once those rows are gone the join matches nothing, and the seq rows would stay
        ' behind.
        com3.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON (finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida and finan.mes = seq.mes and finan.parcela = seq.parcela) " & _
            " WHERE finan.data_inclusao_divida is null and finan.sistema = @sistema AND finan.seqsistema=@seqsistema and finan.ano=@ano and finan.cddivida=@cddivida and finan.cdsubdivida=@cdsubdivida and finan.pagamento is null"
        com3.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        com3.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        com3.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        com3.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        com3.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

        ' The two deletes are separate statements with no transaction around them. If com4 fails,
        ' the seq rows removed here are not restored.
        com3.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        com3.ExecuteNonQuery()
        conn.Close()
        com3.Dispose()

        ' Uses the same filters as the join above (pagamento null and data_inclusao_divida null),
        ' so the financial rows removed match the ones whose seq rows were just deleted.
        com4.CommandText = "DELETE from tb_cadastro_financeiro where  tb_cadastro_financeiro.sistema = @sistema AND tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.pagamento is null  and tb_cadastro_financeiro.data_inclusao_divida is null"
        com4.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        com4.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        com4.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        com4.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        com4.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

        com4.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        com4.ExecuteNonQuery()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Sums the peso of every subpoint recorded for the property in that year, whatever its
    ''' calculation type. SUM over no rows returns one NULL row, so an empty selection gives 0.
    ''' </summary>
    Public Function SomaPontos(ByVal exercicio As Integer, ByVal cadastro As Double) As Object
        ' Soma is Integer, so a fractional total is rounded on assignment. VB rounds halves to
        ' even, so 2.5 becomes 2 and 3.5 becomes 4. The Correcao and Multiplica variants keep
        ' Decimal.
        Dim Soma As Integer = 0
        Try
            Dim RS22 As New DataSet
            Dim RD22 As New SqlClient.SqlDataAdapter("Select sum(peso) from tb_subpontos_iptu " & _
                                                       "inner join tb_cadastro_iptu_pontos " & _
                                                       "on tb_cadastro_iptu_pontos.ponto = tb_subpontos_iptu.codigo_ponto  " & _
                                                       "and tb_cadastro_iptu_pontos.subponto = tb_subpontos_iptu.codigo_subponto " & _
                                                       "where tb_cadastro_iptu_pontos.cadastro = @cadastro " & _
                                                       "and tb_cadastro_iptu_pontos.exercicio = @exercicio " _
                                                        , conn)

            RD22.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            RD22.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            RD22.Fill(RS22)
            Dim rw0 As DataRow

            rw0 = RS22.Tables(0).Rows(0)
            If Not IsDBNull(rw0.Item(0)) Then
                Soma = rw0.Item(0)
            End If

            Return Soma

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same sum as SomaPontos, restricted through tb_pontos_iptu to points whose calculo is 'P -
    ''' Pontos Correcao'. The total keeps its fractional part, and no matching points gives 0.
    ''' </summary>
    Public Function SomaPontosCorrecao(ByVal exercicio As Integer, ByVal cadastro As Double) As Object
        Dim Soma As Decimal = 0
        Try
            Dim RS22 As New DataSet
            Dim RD22 As New SqlClient.SqlDataAdapter("Select sum(peso) from tb_subpontos_iptu " & _
                                                       "inner join tb_cadastro_iptu_pontos " & _
                                                       "on tb_cadastro_iptu_pontos.ponto = tb_subpontos_iptu.codigo_ponto  " & _
                                                       "and tb_cadastro_iptu_pontos.subponto = tb_subpontos_iptu.codigo_subponto " & _
                                                       "inner join tb_pontos_iptu " & _
                                                       "on tb_pontos_iptu.codigo = tb_subpontos_iptu.codigo_ponto " & _
                                                       "where tb_pontos_iptu.calculo = 'P - Pontos Correcao' and tb_cadastro_iptu_pontos.cadastro = @cadastro " & _
                                                       "and tb_cadastro_iptu_pontos.exercicio = @exercicio" _
                                                        , conn)

            RD22.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            RD22.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            RD22.Fill(RS22)
            Dim rw0 As DataRow

            rw0 = RS22.Tables(0).Rows(0)
            If Not IsDBNull(rw0.Item(0)) Then
                Soma = rw0.Item(0)
            End If

            Return Soma

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same sum restricted to points whose calculo is 'F - Multiplica Fator'. The query cannot tell
    ''' "no such points" apart from a real sum of 0; both return 0.
    ''' </summary>
    Public Function SomaPontosMultiplica(ByVal exercicio As Integer, ByVal cadastro As Double) As Object
        Dim Soma As Decimal = 0
        Try
            Dim RS22 As New DataSet
            Dim RD22 As New SqlClient.SqlDataAdapter("Select sum(peso) from tb_subpontos_iptu " & _
                                                       "inner join tb_cadastro_iptu_pontos " & _
                                                       "on tb_cadastro_iptu_pontos.ponto = tb_subpontos_iptu.codigo_ponto  " & _
                                                       "and tb_cadastro_iptu_pontos.subponto = tb_subpontos_iptu.codigo_subponto " & _
                                                       "inner join tb_pontos_iptu " & _
                                                       "on tb_pontos_iptu.codigo = tb_subpontos_iptu.codigo_ponto " & _
                                                       "where tb_pontos_iptu.calculo = 'F - Multiplica Fator' and tb_cadastro_iptu_pontos.cadastro = @cadastro " & _
                                                       "and tb_cadastro_iptu_pontos.exercicio = @exercicio " _
                                                        , conn)

            RD22.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            RD22.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            RD22.Fill(RS22)
            Dim rw0 As DataRow

            rw0 = RS22.Tables(0).Rows(0)
            If Not IsDBNull(rw0.Item(0)) Then
                Soma = rw0.Item(0)
            End If

            Return Soma

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the peso of the subpoint recorded under one point for the property and year. With no
    ''' row, Rows(0) throws and the catch returns 0. With several rows, only the first one returned
    ''' is used. The value is rounded to Integer as in SomaPontos.
    ''' </summary>
    Public Function BuscaPesoSubPonto(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal ponto As Integer) As Object
        Dim Soma As Integer = 0
        Try
            Dim RS22 As New DataSet
            Dim RD22 As New SqlClient.SqlDataAdapter("Select peso from tb_subpontos_iptu " & _
                                                       "inner join tb_cadastro_iptu_pontos " & _
                                                       "on tb_cadastro_iptu_pontos.ponto = tb_subpontos_iptu.codigo_ponto  " & _
                                                       "and tb_cadastro_iptu_pontos.subponto = tb_subpontos_iptu.codigo_subponto " & _
                                                       "where tb_cadastro_iptu_pontos.cadastro = @cadastro " & _
                                                       "and tb_cadastro_iptu_pontos.exercicio = @exercicio " & _
                                                       "and tb_cadastro_iptu_pontos.ponto = @ponto " _
                                                        , conn)
            RD22.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            RD22.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            RD22.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto

            RD22.Fill(RS22)
            Dim rw0 As DataRow

            rw0 = RS22.Tables(0).Rows(0)
            If Not IsDBNull(rw0.Item(0)) Then
                Soma = rw0.Item(0)
            End If

            Return Soma

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Totals valor over the property's non-excluded tb_calculo_iptu rows for the year. The values
    ''' are written directly into the SQL text, and the Double cadastro is rendered with its default
    ''' string form.
    ''' </summary>
    Public Function SomaTotalCalculo(ByVal exercicio As Integer, ByVal cadastro As Double) As Object
        Dim Soma As Decimal = 0
        Try
            Dim RS22 As New DataSet
            Dim RD22 As New SqlClient.SqlDataAdapter("Select exercicio,cadastro,sum(valor) as vvalor from tb_calculo_iptu " & _
                                                      "where exercicio=" & exercicio & " and cadastro = " & cadastro & " and data_exclusao is null group by exercicio,cadastro" _
                                                        , conn)
            RD22.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            RD22.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            RD22.Fill(RS22)
            Dim rw0 As DataRow

            ' GROUP BY yields no row when nothing matches, so Rows(0) throws and the catch returns
            ' 0. Item(2) is the vvalor sum column.
            rw0 = RS22.Tables(0).Rows(0)
            If Not IsDBNull(rw0.Item(2)) Then
                Soma = rw0.Item(2)
            End If

            Return Soma

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns how many times the exact point/subpoint pair is recorded for the property and year.
    ''' Callers can treat a result above 0 as "already chosen". Any error also returns 0.
    ''' </summary>
    Public Function VerificaSubPontos(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal ponto As Integer, ByVal subponto As Integer) As Object
        Dim Soma As Integer = 0
        Try
            Dim RS22 As New DataSet
            Dim RD22 As New SqlClient.SqlDataAdapter("Select count(*) from tb_cadastro_iptu_pontos where cadastro = @cadastro " & _
                                                        "and exercicio = @exercicio and ponto=@ponto and subponto=@subponto" _
                                                        , conn)
            RD22.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            RD22.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            RD22.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            RD22.SelectCommand.Parameters.Add("@subponto", SqlDbType.Int).Value = subponto

            RD22.Fill(RS22)
            Dim rw0 As DataRow

            rw0 = RS22.Tables(0).Rows(0)
            If Not IsDBNull(rw0.Item(0)) Then
                Soma = rw0.Item(0)
            End If

            Return Soma

        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Returns the contributor code as a Double, or 0 when the column is DBNull. If the property
    ''' has no row for the year, Rows(0) throws. The error is then shown and an empty string comes
    ''' back instead of a number, so callers get a String on failure.
    ''' </summary>
    Public Function BuscaContribuinteIptu(ByVal exercicio As Integer, ByVal cadastro As Double) As Object
        Dim WkCodigo As Double = 0
        Try
            Dim RS22 As New DataSet
            Dim RD22 As New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where cadastro = @cadastro and exercicio=@exercicio", conn)
            RD22.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            RD22.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            RD22.Fill(RS22)
            Dim rw0 As DataRow

            rw0 = RS22.Tables(0).Rows(0)
            If Not IsDBNull(rw0("contribuinte")) Then
                WkCodigo = rw0("contribuinte")
            End If
            Return WkCodigo
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists the properties for the year ordered by contributor name, with the property code as the
    ''' value. The inner join leaves out properties whose contributor is not in tb_contribuinte. On
    ''' error the message is shown and the combo is left unchanged.
    ''' </summary>
    Public Sub AlimentaCadastroIptu(ByVal exercicio As Integer)
        Try
            Dim rc As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad,contri.nome as nom from tb_cadastro_iptu" & _
                                                   " inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo" & _
                                                   " where tb_cadastro_iptu.exercicio = " & exercicio & " order by contri.nome", conn)
            Dim dsrc As New DataSet
            rc.Fill(dsrc)

            ' DataSource is assigned before DisplayMember and ValueMember, so the combo rebinds to
            ' the "nom" and "cad" aliases defined in the query.
            FrmCalculoIptu.CmbContribuinte.DataSource = dsrc.Tables(0).DefaultView
            FrmCalculoIptu.CmbContribuinte.DisplayMember = "nom"
            FrmCalculoIptu.CmbContribuinte.ValueMember = "cad"

        Catch a As Exception
            MsgBox(a.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same query as AlimentaCadastroIptu, bound to the second combo, which pairs with TxtCadastro1
    ''' for a range. Here errors are swallowed without any message, so a failure simply leaves the
    ''' combo as it was.
    ''' </summary>
    Public Sub AlimentaCadastroIptu1(ByVal exercicio As Integer)
        Try
            Dim rc As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad,contri.nome as nom from tb_cadastro_iptu" & _
                                                   " inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo" & _
                                                   " where tb_cadastro_iptu.exercicio = " & exercicio & " order by contri.nome", conn)
            Dim dsrc As New DataSet

            rc.Fill(dsrc)

            FrmCalculoIptu.CmbContribuinte1.DataSource = dsrc.Tables(0).DefaultView
            FrmCalculoIptu.CmbContribuinte1.DisplayMember = "nom"
            FrmCalculoIptu.CmbContribuinte1.ValueMember = "cad"

        Catch a As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Resets the search fields. The exercicio box is reset to WkExercicio, not cleared.
    ''' </summary>
    Public Sub Limpar()
        FrmCalculoIptu.TxtExercicio.Text = WkExercicio
        FrmCalculoIptu.TxtCadastro.Text = ""
        ' With the combo bound, a SelectedValue that matches no cad leaves no item selected.
        FrmCalculoIptu.CmbContribuinte.SelectedValue = -1

        FrmCalculoIptu.TxtCadastro1.Text = ""
        FrmCalculoIptu.CmbContribuinte1.SelectedValue = -1

        FrmCalculoIptu.TxtInscricao.Text = ""

    End Sub
    ''' <summary>
    ''' Loads non-excluded calculation rows for one year into grid. It joins tb_tributos on the same
    ''' exercicio and sistema 2, and can narrow by cadastro, by an inclusive cadastro range, or by
    ''' inscricao. Empty strings mean "no filter".
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer, ByVal cadastro As String, ByVal cadastro1 As String, ByVal inscricao As String)

        Try

            Dim ds As New DataSet
            Dim SQL As String

            SQL = "SELECT calculo.exercicio,calculo.cadastro,calculo.inscricao,calculo.tributo,tributo.descricao,calculo.base,calculo.valor,calculo.valor_venal, calculo.valor_referencia,calculo.valor_calculado,calculo.cod_isencao" & _
                    " from tb_calculo_iptu as calculo inner join tb_tributos as tributo on calculo.tributo = tributo.tributo and calculo.data_exclusao is null" & _
                    " and tributo.exercicio = @exercicio and tributo.sistema=2 and calculo.exercicio=@exercicio "


            ' cadastro alone gives an exact match, and both values give an inclusive range.
            ' cadastro1 without cadastro adds no condition, so the whole year is listed.
            If cadastro <> "" And cadastro1 = "" Then
                SQL = SQL & " and calculo.cadastro=@cadastro "
            End If

            If cadastro <> "" And cadastro1 <> "" Then
                SQL = SQL & " and calculo.cadastro>=@cadastro and calculo.cadastro<=@cadastro1 "
            End If

            If inscricao <> "" Then
                SQL = SQL & " and calculo.inscricao=@inscricao"
            End If

            ' Rows come sorted by exercicio then cadastro, which keeps each property's tributes
            ' adjacent. DeletaFinan depends on that to issue one delete per property.
            SQL = SQL & " ORDER BY calculo.exercicio,calculo.cadastro"

            Dim sql1 As New SqlClient.SqlCommand(SQL, conn)

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                sql1.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                If cadastro <> "" Then
                    sql1.Parameters.Add("cadastro", SqlDbType.BigInt).Value = cadastro
                End If
                If cadastro1 <> "" Then
                    sql1.Parameters.Add("cadastro1", SqlDbType.BigInt).Value = cadastro1
                End If

                If inscricao <> "" Then
                    ' inscricao is sent as BigInt, so non-numeric text fails at fill time. The
                    ' message box then shows it and the grid setup is skipped.
                    sql1.Parameters.Add("inscricao", SqlDbType.BigInt).Value = inscricao
                End If

                Dim da As New SqlClient.SqlDataAdapter(sql1)

                ' Turns off constraint checking on the DataSet so the fill cannot fail on
                ' constraint violations among the joined rows, which can repeat a cadastro once
                ' per tribute.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex1 As OleDb.OleDbException
                Throw New Exception("Erro BD : " + ex1.Message)
            Catch ex As Exception
                ' Non-database errors are shown here and execution continues. The Finally always
                ' closes the connection and disposes the command, even on error.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                sql1.Dispose()
            End Try

            ' If the fill failed, ds has no table. Tables(0) then throws, the outer handler
            ' ignores it silently, and the width and header setup never runs.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' Indexes 0 to 10 follow the order of the eleven columns in the SELECT. Adding,
            ' removing or reordering a selected column shifts every setting below.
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

            ' Sorting is disabled on every column, so the displayed order stays the one from ORDER
            ' BY that DeletaFinan relies on.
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
            ' Column 4 is tributo.descricao and is deliberately shown without a header.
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

        Catch a As Exception

        End Try


    End Sub

End Class
