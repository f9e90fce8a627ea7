''' <summary>
''' Fills and totals a query screen on FrmConsultaLancamento from SQL Server through the shared
''' connection conn. AlimentaSistema loads the system picker. AlimentaGrid reads one launched total
''' per tributo for a system and year, then runs six scalar sums for each one (paid base,
''' valor_multa, valor_juros, valor_correcao, valor_desconto and the amount still to receive) and
''' hands the row to AdicionarGrid. AdicionarGrid adds cells by position, and SomarValorGrid reads
''' them back by column name into the four total boxes, so it only gives meaningful totals after
''' AlimentaGrid has run. Limpar resets those totals and the date filters to their empty state.
''' </summary>
Public Class dbConsultaLancamento

    ''' <summary>
    ''' Binds the system combo box. The value is the code and the text is "code - description".
    ''' </summary>
    Sub AlimentaSistema()
        ' Fill opens and closes conn itself when it is closed. Any failure leaves the combo
        ' unbound and shows only a generic message.
        Try
            ' Both columns are cast to varchar so the + joins text instead of adding numbers, and
            ' ordering by codigo keeps the list in code order.
            Dim dta As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            dta.Fill(ds)
            ' The view is bound before DisplayMember and ValueMember are set, and SelectedValue
            ' then returns the codigo of the chosen row.
            FrmConsultaLancamento.cmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmConsultaLancamento.cmbSistema.DisplayMember = "coluna12"
            FrmConsultaLancamento.cmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the four total boxes to the comma-decimal zero and clears the payment date range and
    ''' the due-date check. The grid rows themselves are left in place, so the totals no longer
    ''' describe the grid until SomarValorGrid runs again.
    ''' </summary>
    Sub Limpar()
        FrmConsultaLancamento.TxtAReceber.Text = "0,00"
        FrmConsultaLancamento.TxtLancado.Text = "0,00"
        FrmConsultaLancamento.TxtPago.Text = "0,00"
        FrmConsultaLancamento.TxtPagoOriginal.Text = "0,00"
        FrmConsultaLancamento.TxtDataIni.Text = ""
        FrmConsultaLancamento.TxtDataFin.Text = ""
        FrmConsultaLancamento.ChVencimento.Checked = False
    End Sub

    ''' <summary>
    ''' Appends one row to FrmConsultaLancamento.dtGrid. Cells go in by position in the order name,
    ''' lancado, receber, pago, pago original, which differs from the parameter order. The grid's
    ''' columns must be laid out in that order for SomarValorGrid's lookups by name to pick up the
    ''' intended values.
    ''' </summary>
    Sub AdicionarGrid(ByVal tributo_nome As String, ByVal valor_lancado As Decimal, ByVal valor_pago_original As Decimal, ByVal valor_pago As Decimal, ByVal valor_receber As Decimal)
        Dim aRow As New DataGridViewRow()
        Dim aCell As DataGridViewCell
        aCell = New DataGridViewTextBoxCell()
        aCell.Value = tributo_nome
        aRow.Cells.Add(aCell)
        aCell = New DataGridViewTextBoxCell()
        aCell.Value = valor_lancado
        aRow.Cells.Add(aCell)
        aCell = New DataGridViewTextBoxCell()
        aCell.Value = valor_receber
        aRow.Cells.Add(aCell)
        aCell = New DataGridViewTextBoxCell()
        aCell.Value = valor_pago
        aRow.Cells.Add(aCell)
        aCell = New DataGridViewTextBoxCell()
        aCell.Value = valor_pago_original
        aRow.Cells.Add(aCell)
        ' Adding a prebuilt row this way requires the grid not to be data-bound; a bound grid
        ' rejects the call.
        FrmConsultaLancamento.dtGrid.Rows.Add(aRow)
        ' DoEvents lets the form repaint as each row arrives during a long AlimentaGrid loop. It
        ' also means input the user queued is handled before the load finishes.
        Application.DoEvents()
        aRow = Nothing
    End Sub


    ''' <summary>
    ''' Recomputes all four totals from zero over every grid row, so it can be called again after
    ''' the grid changes without double counting.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim soma_lancado As Decimal = 0
        Dim soma_receber As Decimal = 0
        Dim soma_pago As Decimal = 0
        Dim soma_pago_original As Decimal = 0

        ' Cell values are Objects added to Decimals through late binding. A cell holding
        ' non-numeric text raises an exception, and this method does not catch it.
        For Each row As DataGridViewRow In FrmConsultaLancamento.dtGrid.Rows
            soma_lancado += row.Cells("Valor_Lancado").Value
            soma_receber += row.Cells("ValorReceber").Value
            soma_pago += row.Cells("Valor_Pago").Value
            soma_pago_original += row.Cells("Valor_Pago_Original").Value
        Next
        ' FormatNumber uses two decimals and the current culture. Under a comma-decimal culture a
        ' total of 1234.5 shows as 1.234,50, matching the 0,00 that Limpar writes.
        FrmConsultaLancamento.TxtLancado.Text = FormatNumber(soma_lancado, 2)
        FrmConsultaLancamento.TxtAReceber.Text = FormatNumber(soma_receber, 2)
        FrmConsultaLancamento.TxtPago.Text = FormatNumber(soma_pago, 2)
        FrmConsultaLancamento.TxtPagoOriginal.Text = FormatNumber(soma_pago_original, 2)
    End Sub

    ''' <summary>
    ''' Rebuilds the rows for one sistema and exercicio, optionally narrowed to a month (mes) and to
    ''' payments between dataini and datafin. With pgvencimento set, it counts only payments made by
    ''' their due date. Empty strings switch the mes and date filters off.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal sistema As Integer, ByVal exercicio As Integer, ByVal mes As String, ByVal pgvencimento As Boolean, ByVal dataini As String, ByVal datafin As String)
        Dim lancado As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim desconto As Decimal = 0
        Dim pago As Decimal = 0
        Dim devolucao As String = ""
        Dim cad As String = ""
        Dim sql As String = ""
        Try
            ' Clears the grid passed in, while AdicionarGrid always writes to
            ' FrmConsultaLancamento.dtGrid. The result starts empty only when the caller passes
            ' that same grid.
            grid.Rows.Clear()
            Dim Dts8 As New DataSet

            ' The outer query gives one row per tributo with the summed valor of installments 1 to
            ' 899 whose cddivida and cdsubdivida are 0. The inner join on the six key columns is
            ' what lets cancelled records be dropped further down.
            sql = "SELECT DISTINCT dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.tributo, (Cast(dbo.tb_cadastro_financeiro_seq.tributo AS VARCHAR) + ' - ' + Cast(dbo.tb_tributos.descricao AS VARCHAR)) as tributo_nome, SUM ( dbo.tb_cadastro_financeiro_seq.valor ) AS valor_lancado FROM dbo.tb_cadastro_financeiro_seq inner join tb_cadastro_financeiro on tb_cadastro_financeiro_seq.sistema= tb_cadastro_financeiro.sistema"
            sql = sql & " and tb_cadastro_financeiro_seq.seqsistema= tb_cadastro_financeiro.seqsistema and tb_cadastro_financeiro_seq.ano= tb_cadastro_financeiro.ano"
            sql = sql & " and tb_cadastro_financeiro_seq.mes= tb_cadastro_financeiro.mes and tb_cadastro_financeiro_seq.parcela= tb_cadastro_financeiro.parcela"
            sql = sql & " and tb_cadastro_financeiro_seq.cddivida= tb_cadastro_financeiro.cddivida and tb_cadastro_financeiro_seq.cdsubdivida= tb_cadastro_financeiro.cdsubdivida"
            ' The LEFT JOIN keeps tributos that have no tb_tributos entry for that year. Their
            ' descricao is NULL, so the concatenated tributo_nome comes back NULL and is replaced
            ' further down.
            sql = sql & " LEFT JOIN dbo.tb_tributos ON dbo.tb_cadastro_financeiro_seq.ano = dbo.tb_tributos.exercicio AND dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_tributos.sistema AND dbo.tb_cadastro_financeiro_seq.tributo = dbo.tb_tributos.tributo " & _
                   " WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.parcela > 0 and dbo.tb_cadastro_financeiro_seq.parcela < 900 AND dbo.tb_cadastro_financeiro_seq.ano=@ano"
            ' @mes is referenced only when a month is chosen, and its parameter is added under the
            ' same test, so the query text and its parameters stay in step.
            If mes <> "" Then
                sql = sql & " and dbo.tb_cadastro_financeiro_seq.mes=@mes "
            End If
            ' Rows whose tb_cadastro_financeiro parent has data_cancelamento set are excluded from
            ' the launched total only. The per-tributo sums below do not join that table.
            sql = sql & " and tb_cadastro_financeiro.data_cancelamento is null GROUP BY dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_tributos.descricao order by dbo.tb_cadastro_financeiro_seq.tributo"

            Dim dts7 As New SqlClient.SqlDataAdapter(sql, conn)
            dts7.SelectCommand.Parameters.Add("@Sistema", SqlDbType.Int).Value = sistema
            dts7.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
            ' mes is text but the parameter is Int, so a non-numeric month fails at Fill and ends
            ' in the catch block with the grid left empty.
            If mes <> "" Then dts7.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            ' The timeout is raised to 240 seconds for this aggregate only. The per-tributo
            ' commands keep the default.
            dts7.SelectCommand.CommandTimeout = 240
            dts7.Fill(Dts8)

            ' For each tributo, six scalar sums run in turn. Each one opens conn if needed and
            ' closes it afterwards.
            For Each dr As DataRow In Dts8.Tables(0).Rows
                If sistema = 1 Then
                    ' Paid base: sums valor_pago of this tributo's rows that have a positive
                    ' payment and a pagamento date, with no parcela range and no cancellation
                    ' check.
                    sql = "SELECT SUM (dbo.tb_cadastro_financeiro_seq.valor_pago) AS valor_pago_original FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                Else
                    sql = "SELECT SUM (dbo.tb_cadastro_financeiro_seq.valor_pago) AS valor_pago_original FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                End If
                If mes <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.mes=@mes"
                End If
                ' The BETWEEN range is added only when both dates are given. BETWEEN is inclusive,
                ' so a payment dated on datafin itself is counted.
                If dataini <> "" And datafin <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento BETWEEN @dataini and @datafin"
                End If
                ' With pgvencimento set, only payments made on or before vencimento are summed.
                ' The next four queries repeat this filter, so every part refers to the same set
                ' of payments.
                If pgvencimento Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento <= dbo.tb_cadastro_financeiro_seq.vencimento"
                End If
                ' Parameters are built afresh for each command because a SqlParameter cannot
                ' belong to two commands' collections.
                Dim command As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)
                command.Parameters.Add("@Sistema", SqlDbType.Int).Value = sistema
                command.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                If mes <> "" Then command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command.Parameters.Add("@tributo", SqlDbType.Int).Value = dr("tributo")
                ' Each date parameter is added under its own test. A single date therefore adds a
                ' parameter the text never references, and no range is applied.
                If dataini <> "" Then command.Parameters.Add("@dataini", SqlDbType.Date).Value = dataini
                If datafin <> "" Then command.Parameters.Add("@datafin", SqlDbType.Date).Value = datafin
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' SUM returns NULL when no row matches, and that is mapped to 0 here. The value
                ' itself comes from running the command a second time.
                If Not IsDBNull(command.ExecuteScalar()) Then
                    pago = command.ExecuteScalar()
                    ' lancado keeps the bare paid sum, shown in the paid-original column, before
                    ' pago is adjusted below.
                    lancado = pago
                Else
                    pago = 0
                    lancado = 0
                End If
                ' conn is closed after every scalar so the next command's state check reopens it.
                ' The loop therefore opens the connection six times per tributo.
                conn.Close()

                If sistema = 1 Then
                    ' Sums valor_multa over the same paid rows and filters as the paid base.
                    sql = "SELECT SUM ( dbo.tb_cadastro_financeiro_seq.valor_multa ) FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                Else
                    sql = "SELECT SUM ( dbo.tb_cadastro_financeiro_seq.valor_multa ) FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                End If
                If mes <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.mes=@mes"
                End If
                If pgvencimento Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento <= dbo.tb_cadastro_financeiro_seq.vencimento"
                End If
                If dataini <> "" And datafin <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento BETWEEN @dataini and @datafin"
                End If

                Dim command2 As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)
                command2.Parameters.Add("@Sistema", SqlDbType.Int).Value = sistema
                command2.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                If mes <> "" Then command2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command2.Parameters.Add("@tributo", SqlDbType.Int).Value = dr("tributo")
                If dataini <> "" Then command2.Parameters.Add("@dataini", SqlDbType.Date).Value = dataini
                If datafin <> "" Then command2.Parameters.Add("@datafin", SqlDbType.Date).Value = datafin
                If conn.State = ConnectionState.Closed Then conn.Open()
                If Not IsDBNull(command2.ExecuteScalar()) Then
                    multa = command2.ExecuteScalar()
                Else
                    multa = 0
                End If
                conn.Close()

                If sistema = 1 Then
                    ' Same rows and filters, summing valor_juros.
                    sql = "SELECT SUM ( dbo.tb_cadastro_financeiro_seq.valor_juros ) FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                Else
                    sql = "SELECT SUM ( dbo.tb_cadastro_financeiro_seq.valor_juros ) FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                End If
                If mes <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.mes=@mes"
                End If
                If pgvencimento Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento <= dbo.tb_cadastro_financeiro_seq.vencimento"
                End If
                If dataini <> "" And datafin <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento BETWEEN @dataini and @datafin"
                End If

                Dim command3 As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)
                command3.Parameters.Add("@Sistema", SqlDbType.Int).Value = sistema
                command3.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                If mes <> "" Then command3.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command3.Parameters.Add("@tributo", SqlDbType.Int).Value = dr("tributo")
                If dataini <> "" Then command3.Parameters.Add("@dataini", SqlDbType.Date).Value = dataini
                If datafin <> "" Then command3.Parameters.Add("@datafin", SqlDbType.Date).Value = datafin
                If conn.State = ConnectionState.Closed Then conn.Open()
                If Not IsDBNull(command3.ExecuteScalar()) Then
                    juros = command3.ExecuteScalar()
                Else
                    juros = 0
                End If
                conn.Close()

                If sistema = 1 Then
                    ' Same rows and filters, summing valor_correcao.
                    sql = "SELECT SUM ( dbo.tb_cadastro_financeiro_seq.valor_correcao ) FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                Else
                    sql = "SELECT SUM ( dbo.tb_cadastro_financeiro_seq.valor_correcao ) FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                End If
                If mes <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.mes=@mes"
                End If
                If pgvencimento Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento <= dbo.tb_cadastro_financeiro_seq.vencimento"
                End If
                If dataini <> "" And datafin <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento BETWEEN @dataini and @datafin"
                End If

                Dim command4 As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)
                command4.Parameters.Add("@Sistema", SqlDbType.Int).Value = sistema
                command4.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                If mes <> "" Then command4.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command4.Parameters.Add("@tributo", SqlDbType.Int).Value = dr("tributo")
                If dataini <> "" Then command4.Parameters.Add("@dataini", SqlDbType.Date).Value = dataini
                If datafin <> "" Then command4.Parameters.Add("@datafin", SqlDbType.Date).Value = datafin
                If conn.State = ConnectionState.Closed Then conn.Open()
                If Not IsDBNull(command4.ExecuteScalar()) Then
                    correcao = command4.ExecuteScalar()
                Else
                    correcao = 0
                End If
                conn.Close()


                If sistema = 1 Then
                    ' Same rows and filters, summing valor_desconto, which is later subtracted.
                    sql = "SELECT SUM ( dbo.tb_cadastro_financeiro_seq.valor_desconto ) FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                Else
                    sql = "SELECT SUM ( dbo.tb_cadastro_financeiro_seq.valor_desconto ) FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 AND dbo.tb_cadastro_financeiro_seq.valor_pago > 0 AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and not dbo.tb_cadastro_financeiro_seq.pagamento is null"
                End If
                If mes <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.mes=@mes"
                End If
                If pgvencimento Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento <= dbo.tb_cadastro_financeiro_seq.vencimento"
                End If
                If dataini <> "" And datafin <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.pagamento BETWEEN @dataini and @datafin"
                End If

                Dim command5 As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)
                command5.Parameters.Add("@Sistema", SqlDbType.Int).Value = sistema
                command5.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                If mes <> "" Then command5.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command5.Parameters.Add("@tributo", SqlDbType.Int).Value = dr("tributo")
                If dataini <> "" Then command5.Parameters.Add("@dataini", SqlDbType.Date).Value = dataini
                If datafin <> "" Then command5.Parameters.Add("@datafin", SqlDbType.Date).Value = datafin
                If conn.State = ConnectionState.Closed Then conn.Open()
                If Not IsDBNull(command5.ExecuteScalar()) Then
                    desconto = command5.ExecuteScalar()
                Else
                    desconto = 0
                End If
                conn.Close()


                ' To-receive sum: valor of installments from 1 upward, with no upper cap unlike
                ' the launched query, that still count as open. For sistema 1 with pgvencimento
                ' set, open means unpaid or paid after vencimento, the complement of the on-time
                ' filter above. Without pgvencimento it means unpaid only. For other systems, rows
                ' paid in a year after @ano also count as open.
                If sistema = 1 Then
                    If pgvencimento Then
                        sql = "SELECT SUM (dbo.tb_cadastro_financeiro_seq.valor)  FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 and dbo.tb_cadastro_financeiro_seq.parcela > 0  AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and (dbo.tb_cadastro_financeiro_seq.pagamento is null or dbo.tb_cadastro_financeiro_seq.pagamento > dbo.tb_cadastro_financeiro_seq.vencimento)"
                    Else
                        sql = "SELECT SUM (dbo.tb_cadastro_financeiro_seq.valor)  FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 and dbo.tb_cadastro_financeiro_seq.parcela > 0  AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and dbo.tb_cadastro_financeiro_seq.pagamento is null"
                    End If
                Else
                    sql = "SELECT SUM (dbo.tb_cadastro_financeiro_seq.valor)  FROM dbo.tb_cadastro_financeiro_seq WHERE dbo.tb_cadastro_financeiro_seq.sistema = @Sistema AND dbo.tb_cadastro_financeiro_seq.cddivida = 0 AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = 0 and dbo.tb_cadastro_financeiro_seq.parcela > 0  AND dbo.tb_cadastro_financeiro_seq.ano=@ano and dbo.tb_cadastro_financeiro_seq.tributo = @tributo and (dbo.tb_cadastro_financeiro_seq.pagamento is null or year(dbo.tb_cadastro_financeiro_seq.pagamento) > @ano)"
                End If
                ' Only mes narrows this sum. The payment date range is not applied, so the
                ' to-receive column does not change with dataini and datafin.
                If mes <> "" Then
                    sql = sql & " and dbo.tb_cadastro_financeiro_seq.mes=@mes"
                End If

                Dim command6 As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)
                command6.Parameters.Add("@Sistema", SqlDbType.Int).Value = sistema
                command6.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                If mes <> "" Then command6.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command6.Parameters.Add("@tributo", SqlDbType.Int).Value = dr("tributo")
                If conn.State = ConnectionState.Closed Then conn.Open()
                If Not IsDBNull(command6.ExecuteScalar()) Then
                    ' devolucao is a String, so the sum is held as text and converted back to
                    ' Decimal when it is passed to AdicionarGrid.
                    devolucao = command6.ExecuteScalar()
                Else
                    devolucao = 0
                End If
                conn.Close()


                ' A NULL name from the left join is replaced by the tributo code with a
                ' not-registered note, so every tributo still gets a row.
                If Not IsDBNull(dr("tributo_nome")) Then
                    cad = dr("tributo_nome")
                Else
                    cad = dr("tributo") & " - Não Cadastrado no exercicio acima"
                End If

                ' Adjusted paid = base + valor_multa + valor_correcao + valor_juros -
                ' valor_desconto. For example, 100 + 3 + 3 + 1 - 5 gives 102, while the
                ' paid-original column still shows 100.
                pago = pago + multa
                pago = pago + correcao
                pago = pago + juros
                pago = pago - desconto

                ' The arguments are launched total, paid original (lancado), adjusted paid and
                ' to-receive, and AdicionarGrid reorders them into its cell layout.
                AdicionarGrid(cad, dr("valor_lancado"), lancado, pago, devolucao)
                Application.DoEvents()
            Next
        Catch ex As Exception
            ' Closes conn when a query fails partway through the loop. Rows already added stay in
            ' the grid, and the totals are not recomputed here.
            conn.Close()
            MsgBox("Erro na Consulta!")
        End Try
    End Sub
End Class
