' Fills the water-billing query form with one month's totals and a per-street consumption grid.
' Limpar puts zeros back in every total box and empties the grid. Consultar calls six aggregate
' functions in turn, each running its own SUM for the given year and month on the shared
' connection `conn`, and writes each result into a text box. consumoLogradouro fills the grid on
' its own and is not called by Consultar. Every query function catches its own errors and returns
' 0 (or "Erro"), so one failed query leaves that box at zero without stopping the rest.
Imports System.Data.SqlClient
Public Class dbAguaConsultaLancamento
    Sub Limpar()
        ' Consumption is shown as a plain number, while the money boxes below use the "0,00"
        ' comma-decimal text.
        FrmAguaConsultaLancamento.TxtConsumo.Text = 0
        FrmAguaConsultaLancamento.TxtValorLancado.Text = "0,00"
        FrmAguaConsultaLancamento.TxtPagtoVencto.Text = "0,00"
        FrmAguaConsultaLancamento.TxtPagtoAposVencto.Text = "0,00"
        FrmAguaConsultaLancamento.TxtCorreMulJur.Text = "0,00"
        FrmAguaConsultaLancamento.TxtDescontos.Text = "0,00"
        FrmAguaConsultaLancamento.TxtTotalRecebido.Text = "0,00"
        FrmAguaConsultaLancamento.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Runs the six totals in a fixed order and returns "" on both success and failure, so callers
    ''' cannot tell from the result whether the form was filled.
    ''' </summary>
    Function Consultar(Exercicio As Integer, mes As Integer)
        Try
            Dim retorno As String = ""
            Dim TotConsumo As Decimal = 0
            Dim TotLancado As Decimal = 0
            Dim TotPagoVencto As Decimal = 0
            Dim TotPagoAposVencto As Decimal = 0
            Dim TotCorrMulJur As Decimal = 0
            Dim TotDescontos As Decimal = 0
            ' The helpers are declared without a return type, so they return Object; assigning to
            ' Decimal converts the boxed value.
            TotConsumo = consumo(Exercicio, mes)
            FrmAguaConsultaLancamento.TxtConsumo.Text = TotConsumo

            TotLancado = Lancamento(Exercicio, mes)
            FrmAguaConsultaLancamento.TxtValorLancado.Text = FormatCurrency(TotLancado, 2)

            TotPagoVencto = PagoAteVencto(Exercicio, mes)
            FrmAguaConsultaLancamento.TxtPagtoVencto.Text = FormatCurrency(TotPagoVencto, 2)

            TotPagoAposVencto = PagoAposVencto(Exercicio, mes)
            FrmAguaConsultaLancamento.TxtPagtoAposVencto.Text = FormatCurrency(TotPagoAposVencto, 2)

            TotCorrMulJur = CorreMulJur(Exercicio, mes)
            FrmAguaConsultaLancamento.TxtCorreMulJur.Text = FormatCurrency(TotCorrMulJur, 2)

            TotDescontos = Desconto(Exercicio, mes)
            FrmAguaConsultaLancamento.TxtDescontos.Text = FormatCurrency(TotDescontos, 2)

            ' Total received is paid on time plus paid late plus charges minus discounts. For
            ' example, 100,00 + 50,00 + 5,00 - 2,00 gives 153,00. Billed value is not part of this
            ' sum.
            FrmAguaConsultaLancamento.TxtTotalRecebido.Text = FormatCurrency(TotPagoVencto + TotPagoAposVencto + TotCorrMulJur - TotDescontos, 2)

            Return retorno
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sums metered consumption from readings, not from the financial table. If no reading matches,
    ''' SUM returns NULL and there is no IsDBNull guard here. Converting that DBNull to Decimal
    ''' throws, and the Catch returns 0.
    ''' </summary>
    Function consumo(exercicio As Integer, mes As Integer)
        Try

            Dim Retorno As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sum(consumo) from tb_cadleitura_agua where exercicio=@exercicio and mes=@mes", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            ' An aggregate query without GROUP BY always yields exactly one row, so the count test
            ' passes. The NULL case is what actually matters.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                Retorno = row(0)
            Else
                Retorno = 0
            End If
            Return Retorno

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Billed amount for the month. Rows are limited to sistema=1 with cddivida and cdsubdivida
    ''' both 0, the same filter every financial total here uses.
    ''' </summary>
    Function Lancamento(exercicio As Integer, mes As Integer)
        Try

            Dim Retorno As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro where sistema=1 and ano=@exercicio and mes=@mes and cddivida=0 and cdsubdivida=0", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                ' The guard keeps the initial 0 when SUM finds no rows and returns NULL.
                If Not IsDBNull(row(0)) Then Retorno = row(0)
            Else
                Retorno = 0
            End If
            Return Retorno

        Catch ex As Exception
            Return 0
        End Try
    End Function

    Function PagoAteVencto(exercicio As Integer, mes As Integer)
        Try

            Dim Retorno As Decimal = 0
            Dim ds As New DataSet
            ' Counts only paid rows whose payment date is on or before the due date. Rows with a
            ' NULL due date fail the comparison and are excluded.
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro where sistema=1 and ano=@exercicio and mes=@mes and cddivida=0 and cdsubdivida=0 and not pagamento is null and pagamento <=vencimento", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(row(0)) Then Retorno = row(0)
            Else
                Retorno = 0
            End If
            Return Retorno

        Catch ex As Exception
            Return 0
        End Try
    End Function

    Function PagoAposVencto(exercicio As Integer, mes As Integer)
        Try

            Dim Retorno As Decimal = 0
            Dim ds As New DataSet
            ' The strict ">" complements the "<=" in PagoAteVencto. Together they split paid rows
            ' with a due date into on-time and late, with no row in both.
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro where sistema=1 and ano=@exercicio and mes=@mes and cddivida=0 and cdsubdivida=0 and not pagamento is null and pagamento > vencimento", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(row(0)) Then Retorno = row(0)
            Else
                Retorno = 0
            End If
            Return Retorno

        Catch ex As Exception
            Return 0
        End Try
    End Function

    Function CorreMulJur(exercicio As Integer, mes As Integer)
        Try

            Dim Retorno As Decimal = 0
            Dim ds As New DataSet
            ' Adds four charge columns per paid row. Under SQL rules, a NULL in any one of them
            ' makes that row's sum NULL, and SUM skips it.
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor_juros+valor_multa+valor_correcao+valor_outros) from tb_cadastro_financeiro where sistema=1 and ano=@exercicio and mes=@mes and cddivida=0 and cdsubdivida=0 and not pagamento is null", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(row(0)) Then Retorno = row(0)
            Else
                Retorno = 0
            End If
            Return Retorno

        Catch ex As Exception
            Return 0
        End Try
    End Function

    Function Desconto(exercicio As Integer, mes As Integer)
        Try

            Dim Retorno As Decimal = 0
            Dim ds As New DataSet
            ' Discounts count only on paid rows, matching the rows used for charges. That is why
            ' Consultar can subtract them from the received total.
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor_desconto) from tb_cadastro_financeiro where sistema=1 and ano=@exercicio and mes=@mes and cddivida=0 and cdsubdivida=0 and not pagamento is null", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(row(0)) Then Retorno = row(0)
            Else
                Retorno = 0
            End If
            Return Retorno

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Groups one month's reading consumption by street. It goes from each reading to its
    ''' connection through cadastro, and from the connection to the street through cod_logradouro,
    ''' ordered by street name. It returns "" on success and "Erro" on failure.
    ''' </summary>
    Function consumoLogradouro(exercicio As Integer, mes As Integer)
        Try

            Dim Retorno As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select ligacao.cod_logradouro,logradouro.nome,  sum(leitura.consumo) from tb_cadleitura_agua as leitura inner join tb_cadlig_agua as ligacao on leitura.cadastro=ligacao.cadastro inner join tb_logradouro as logradouro on ligacao.cod_logradouro=logradouro.codigo where exercicio=@exercicio and mes=@mes group by ligacao.cod_logradouro,logradouro.nome order by logradouro.nome", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            ' The grid is cleared only after Fill succeeds. If the query throws, the previous rows
            ' stay on screen.
            FrmAguaConsultaLancamento.GridItens.Rows.Clear()

            ' Each grid row gets three cells in result-column order: street code, street name,
            ' summed consumption. The grid must have at least three columns.
            For Each rw As DataRow In ds.Tables(0).Rows
                ' Lets the form repaint and handle input while many rows are added one by one.
                My.Application.DoEvents()
                Dim r As New DataGridViewRow
                Dim cellcod_cat As New DataGridViewTextBoxCell
                cellcod_cat.Value = rw(0).ToString
                r.Cells.Add(cellcod_cat)
                Dim cellcod_ligacao As New DataGridViewTextBoxCell
                cellcod_ligacao.Value = rw(1)
                r.Cells.Add(cellcod_ligacao)

                Dim cellnomeDependente As New DataGridViewTextBoxCell
                cellnomeDependente.Value = rw(2).ToString
                r.Cells.Add(cellnomeDependente)


                FrmAguaConsultaLancamento.GridItens.Rows.Add(r)
                r = Nothing
            Next

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
