Imports System.Data.SqlClient
''' <summary>
''' Backs the debt-exclusion form: it fills the taxpayer and system combo boxes, searches registered
''' debts into the form's grid, copies a debt's rows into the exclusion tables and deletes the debt
''' from three tables, and answers due-date, payment and closed-period questions for one debt. Every
''' method shares the module-level connection conn, opening it only when closed and closing it after
''' each command, so helpers can be called between other steps. A debt is always addressed by the
''' same seven keys (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida), passed as
''' strings that ADO.NET converts to the declared SqlDbType when the command executes.
''' SalvaDadosExcluidos reads the rows that ExcluiDividas removes, so for one debt it must run
''' before ExcluiDividas. Most failures are swallowed or turned into a return value instead of being
''' raised.
''' </summary>
Public Class dbExclusao_Divida

    ''' <summary>
    ''' Lists only taxpayers whose dt_exclusao is null, sorted by name. SqlDataAdapter.Fill opens a
    ''' closed connection and closes it again, so no explicit Open is needed. Any error is swallowed
    ''' and leaves the combo box as it was.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            ' Binding to the DefaultView with ValueMember "codigo" makes SelectedValue return the
            ' taxpayer code, while the list shows the name.
            FrmExclusaoDivida.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmExclusaoDivida.CmbContribuinte.DisplayMember = "nome"
            FrmExclusaoDivida.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no taxpayer has the given code and an empty string when at least one
    ''' does. There is no Try, so an exception from ExecuteScalar reaches the caller.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim test As Integer = 0
        ' The code is concatenated into the SQL text, but because the argument is an Integer only
        ' digits and a sign can appear there.
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        test = cmd.ExecuteScalar
        conn.Close()
        If test = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function


    ''' <summary>
    ''' Resets every search filter and the observation box. SelectedIndex -1 leaves the combo boxes
    ''' with no selection. The results grid is not cleared here.
    ''' </summary>
    Sub Limpar()
        With FrmExclusaoDivida
            .TxtContribuinte.Clear()
            .CmbSistema.SelectedIndex = -1
            .CmbContribuinte.SelectedIndex = -1
            .TxtAno.Clear()
            .TxtCadastro.Clear()
            .TxtCodDivida.Clear()
            .TxtCodSubDivida.Clear()
            .TxtMes.Clear()
            .TxtParcela.Clear()
            .txtobservacao.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Each entry is shown as "code - description". For example, codigo 3 with descricao "X"
    ''' displays "3 - X". CAST to varchar without a length uses SQL Server's default of 30
    ''' characters for the code. Errors are swallowed, as in AlimentaContribuinte.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(255))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExclusaoDivida.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmExclusaoDivida.CmbSistema.DisplayMember = "coluna12"
            FrmExclusaoDivida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String)
        Dim ds As New DataSet
        ' The LEFT JOIN keeps debts whose taxpayer code has no tb_contribuinte row. For such a
        ' debt, concatenating a null name makes the displayed contribuinte column null. The filter
        ' clauses refer to the table column, not this concatenated alias, because SELECT aliases
        ' are not visible in WHERE.
        Dim sqlstring As String = "SELECT id, data_inclusao, CAST (contribuinte AS VARCHAR) + ' - ' + CAST (nome AS VARCHAR(255)) AS contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor FROM tb_inclusao_divida TBID LEFT JOIN tb_contribuinte TBC ON TBID.contribuinte = TBC.codigo WHERE not data_inclusao is null"
        If contribuinte <> "" Then
            sqlstring = sqlstring + " and contribuinte = @contribuinte"
        End If

        If sistema <> "" Then
            sqlstring = sqlstring + " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            sqlstring = sqlstring + " and seqsistema = @cadastro"
        End If
        If ano <> "" Then
            sqlstring = sqlstring + " and ano = @ano"
        End If
        If mes <> "" Then
            sqlstring = sqlstring + " and mes = @mes"
        End If
        If parcela <> "" Then
            sqlstring = sqlstring + " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            sqlstring = sqlstring + " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            sqlstring = sqlstring + " and cdsubdivida = @codsubdivida"
        End If

        Try
            Dim da As New SqlDataAdapter(sqlstring, conn)

            ' Each parameter is added under exactly the same condition as its clause above. If the
            ' two lists drift apart, SQL Server rejects the query with an undeclared-variable
            ' error, or the query carries an unused parameter. A non-numeric filter string fails
            ' conversion at Fill and is reported by the Catch.
            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            End If

            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            da.Fill(ds)

            ' The grid is cleared here after Fill succeeds. A failed search clears it in the
            ' Catch, so previous results are not left on screen.
            FrmExclusaoDivida.GridItens.Rows.Clear()

            For Each rw As DataRow In ds.Tables(0).Rows
                ' Cells are added in a fixed order: checkbox, id, inclusion date, taxpayer,
                ' system, record, year, month, instalment, debt, sub-debt, value. That order must
                ' match the grid's column layout, because rows are built by position and not by
                ' column name.
                Dim newRow As New DataGridViewRow()

                ' The first cell is the selection checkbox, and it always starts unchecked for
                ' each new search.
                Dim selectCell As New DataGridViewCheckBoxCell()
                selectCell.Value = False
                newRow.Cells.Add(selectCell)

                Dim CellId As New DataGridViewTextBoxCell
                CellId.Value = rw("id").ToString
                newRow.Cells.Add(CellId)

                Dim CellData As New DataGridViewTextBoxCell
                ' The WHERE clause excludes null data_inclusao, so Convert.ToDateTime never
                ' receives DBNull here. ToShortDateString formats the date in the current culture.
                CellData.Value = Convert.ToDateTime(rw("data_inclusao")).ToShortDateString
                newRow.Cells.Add(CellData)

                Dim CellContribuinte As New DataGridViewTextBoxCell
                CellContribuinte.Value = rw("contribuinte").ToString
                newRow.Cells.Add(CellContribuinte)

                Dim CellSistema As New DataGridViewTextBoxCell
                CellSistema.Value = rw("sistema").ToString
                newRow.Cells.Add(CellSistema)

                Dim CellCadastro As New DataGridViewTextBoxCell
                CellCadastro.Value = rw("seqsistema").ToString
                newRow.Cells.Add(CellCadastro)

                Dim CellAno As New DataGridViewTextBoxCell
                CellAno.Value = rw("ano").ToString
                newRow.Cells.Add(CellAno)

                Dim CellMes As New DataGridViewTextBoxCell
                CellMes.Value = rw("mes").ToString
                newRow.Cells.Add(CellMes)

                Dim CellParcela As New DataGridViewTextBoxCell
                CellParcela.Value = rw("parcela").ToString
                newRow.Cells.Add(CellParcela)

                Dim CellDivida As New DataGridViewTextBoxCell
                CellDivida.Value = rw("cddivida").ToString
                newRow.Cells.Add(CellDivida)

                Dim CellSubDivida As New DataGridViewTextBoxCell
                CellSubDivida.Value = rw("cdsubdivida").ToString
                newRow.Cells.Add(CellSubDivida)

                Dim CellValor As New DataGridViewTextBoxCell
                CellValor.Value = rw("valor").ToString
                newRow.Cells.Add(CellValor)


                FrmExclusaoDivida.GridItens.Rows.Add(newRow)
                newRow = Nothing

            Next
        Catch ex As Exception
            FrmExclusaoDivida.GridItens.Rows.Clear()
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the debt from tb_cadastro_financeiro_seq, then tb_cadastro_financeiro, then
    ''' tb_inclusao_divida, in one transaction: a failure on a later step rolls back the earlier
    ''' deletions, closes the connection and reaches the caller.
    ''' </summary>
    Sub ExcluiDividas(ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String)
        Dim query As String = "DELETE FROM tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
        Dim query1 As String = "DELETE FROM tb_cadastro_financeiro where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
        Dim query2 As String = "DELETE FROM tb_inclusao_divida where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
        Dim cmd As New SqlCommand("", conn)
        cmd.Dispose()
        cmd.CommandText = query
        cmd.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.BigInt).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.BigInt).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.BigInt).Value = cdsubdivida


        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.Transaction = conn.BeginTransaction()
        Try
            cmd.ExecuteNonQuery()

            ' The same command and its parameter collection are reused for the second and third
            ' deletes, which works because all three statements use the same seven parameter names.
            cmd.CommandText = query1
            cmd.ExecuteNonQuery()

            cmd.CommandText = query2
            cmd.ExecuteNonQuery()
            cmd.Transaction.Commit()
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the debt before deletion in two phases. First, its tb_inclusao_divida rows go to
    ''' tb_exclusao_divida with today's date, the observation and the due date. Then its
    ''' tb_cadastro_financeiro_seq rows go to tb_exclusao_divida_seq. It returns an empty string on
    ''' success and an error message on any exception. Inserts are not wrapped in a transaction, so
    ''' rows written before a failure remain.
    ''' </summary>
    Function SalvaDadosExcluidos(ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String, ByVal observacao As String)
        Dim tbi As String = "select * from tb_inclusao_divida where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
        Dim tbf As String = "select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
        Dim dsi As New DataSet
        Dim dsf As New DataSet
        Try
            Dim da As New SqlDataAdapter(tbi, conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(dsi)

            For Each rw As DataRow In dsi.Tables(0).Rows
                Dim instrfi = "INSERT INTO tb_exclusao_divida (data, hora, usuario, data_inclusao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, observacao, vencimento) " &
                    "VALUES (@data, @hora, @usuario, @data_inclusao, @contribuinte, @sistema, @cadastro, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @valor, @observacao, @vencimento)"
                Dim cmdexf As New SqlCommand(instrfi, conn)
                ' Only @data is taken from the clock. Now.Date drops the time, while hora and
                ' usuario are copied unchanged from the source inclusion row.
                cmdexf.Parameters.Add("@data", SqlDbType.Date).Value = Now.Date
                cmdexf.Parameters.Add("@hora", SqlDbType.VarChar).Value = rw("hora").ToString
                cmdexf.Parameters.Add("@usuario", SqlDbType.VarChar).Value = rw("usuario").ToString
                ' Source values go through ToString and are converted back to the declared
                ' SqlDbType on execute. A null column becomes an empty string, which cannot
                ' convert to a number or date, so the command fails and control jumps to the
                ' Catch.
                cmdexf.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = rw("data_inclusao").ToString
                cmdexf.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = rw("contribuinte").ToString
                cmdexf.Parameters.Add("@sistema", SqlDbType.BigInt).Value = rw("sistema").ToString
                cmdexf.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = rw("seqsistema").ToString
                cmdexf.Parameters.Add("@ano", SqlDbType.Int).Value = rw("ano").ToString
                cmdexf.Parameters.Add("@mes", SqlDbType.Int).Value = rw("mes").ToString
                cmdexf.Parameters.Add("@parcela", SqlDbType.Int).Value = rw("parcela").ToString
                cmdexf.Parameters.Add("@cddivida", SqlDbType.Int).Value = rw("cddivida").ToString
                cmdexf.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = rw("cdsubdivida").ToString
                cmdexf.Parameters.Add("@valor", SqlDbType.Decimal).Value = rw("valor").ToString
                cmdexf.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
                ' The due date comes from tb_cadastro_financeiro using this method's own key
                ' arguments, not the row's. BuscaVencimento closes the shared connection, which is
                ' why the open check sits after all parameters are built. Its DBNull result on
                ' error is stored as NULL.
                cmdexf.Parameters.Add("@vencimento", SqlDbType.Date).Value = BuscaVencimento(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)

                cmdexf.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmdexf.ExecuteNonQuery()
                conn.Close()

            Next

            ' The second phase reads the per-row sequence entries. Their own vencimento and
            ' tributo are copied directly instead of being looked up.
            Dim da1 As New SqlDataAdapter(tbf, conn)
            da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da1.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da1.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da1.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da1.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da1.Fill(dsf)

            For Each rwi As DataRow In dsf.Tables(0).Rows
                Dim cmdexi = "INSERT INTO tb_exclusao_divida_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, tributo) " &
                    "VALUES (@sistema, @cadastro, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @valor, @vencimento, @tributo)"
                Dim cmdexfs As New SqlCommand(cmdexi, conn)
                cmdexfs.Parameters.Add("@sistema", SqlDbType.BigInt).Value = rwi("sistema").ToString
                cmdexfs.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = rwi("seqsistema").ToString
                cmdexfs.Parameters.Add("@ano", SqlDbType.Int).Value = rwi("ano").ToString
                cmdexfs.Parameters.Add("@mes", SqlDbType.Int).Value = rwi("mes").ToString
                cmdexfs.Parameters.Add("@parcela", SqlDbType.Int).Value = rwi("parcela").ToString
                cmdexfs.Parameters.Add("@cddivida", SqlDbType.Int).Value = rwi("cddivida").ToString
                cmdexfs.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = rwi("cdsubdivida").ToString
                cmdexfs.Parameters.Add("@valor", SqlDbType.Decimal).Value = rwi("valor").ToString
                cmdexfs.Parameters.Add("@vencimento", SqlDbType.Date).Value = rwi("vencimento").ToString
                cmdexfs.Parameters.Add("@tributo", SqlDbType.VarChar).Value = rwi("tributo").ToString

                cmdexfs.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmdexfs.ExecuteNonQuery()
                conn.Close()
            Next

            Return ""

        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then conn.Close()
            ' Every failure in either phase returns this fixed message and discards the exception,
            ' so callers can only test for a non-empty result.
            Return "Erro na Exclusão - Contate o Suporte técnico informando o erro: 933"
        End Try

    End Function

    ''' <summary>
    ''' Returns the vencimento of the matching financial row as a Date, or DBNull.Value if no row
    ''' matches or any step throws. When several rows match, ExecuteScalar takes the first column
    ''' of the first row.
    ''' </summary>
    Function BuscaVencimento(ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String)
        Dim cmd As New SqlCommand("", conn)
        Try
            cmd.CommandText = "Select vencimento from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            cmd.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' If no row matches, ExecuteScalar returns Nothing, and DBNull.Value is returned so
            ' that the due date is stored as NULL.
            Dim venc As Object = cmd.ExecuteScalar
            conn.Close()

            Return If(venc, DBNull.Value)

        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return DBNull.Value
        End Try

    End Function

    ''' <summary>
    ''' Returns False when no row matches or data_inscricao_divida is null or later than
    ''' WkEncerrado.Value. It returns True when that date is on or before WkEncerrado.Value, and
    ''' DBNull.Value if anything throws.
    ''' </summary>
    Function VerificaEncerramento(ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String)
        Dim cmd As New SqlCommand("", conn)
        Try
            cmd.CommandText = "Select data_inscricao_divida from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            cmd.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim status As Boolean
            ' The query runs once and its result is kept for the null test and the comparison.
            ' If no row matches, ExecuteScalar returns Nothing, which is treated like a null date.
            Dim dinsc As Object = cmd.ExecuteScalar
            If dinsc Is Nothing OrElse IsDBNull(dinsc) Then
                status = False
            Else
                If CDate(dinsc) > WkEncerrado.Value Then
                    status = False
                Else
                    status = True
                End If
            End If

            conn.Close()

            Return status

        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return DBNull.Value
        End Try

    End Function

    ''' <summary>
    ''' Treats any non-null pagamento as paid, returns True for it, and returns DBNull.Value if an
    ''' exception occurs.
    ''' </summary>
    Function VerificaPagamento(ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String)
        Dim cmd As New SqlCommand("", conn)
        Try
            cmd.CommandText = "Select pagamento from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            cmd.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim status As Boolean
            ' IsDBNull is False for Nothing, so when no financial row matches, the Nothing from
            ' ExecuteScalar is tested separately and False is returned, as for an unpaid debt.
            Dim pag As Object = cmd.ExecuteScalar
            If pag Is Nothing OrElse IsDBNull(pag) Then
                status = False
            Else
                status = True
            End If

            conn.Close()

            Return status

        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return DBNull.Value
        End Try

    End Function

End Class
