''' <summary>
''' Fills and resets the installment-plan statistics screen on FrmParcelamentoEstatistica by running
''' aggregate SQL queries over tb_parcelamento and the linked tb_cadastro_financeiro installments,
''' using the shared connection conn. AlimentaLei loads the law filter combo, and Limpar or Limpar1
''' put the totals back to zero. Consultar then calls each total method in turn, and each one writes
''' straight into its own text box. All queries share the same filter: plans not excluded, plan date
''' inclusive between the two dates, and optionally one law. Most also compare installment due or
''' payment dates against a reference date.
''' </summary>
Public Class dbParcelamentoEstatistica
    Sub AlimentaLei()
        Try
            ' DISTINCT gives one row per law value, so each law appears once in the combo.
            Dim Adpt As New SqlClient.SqlDataAdapter("SELECT distinct lei  FROM tb_parcelamento_parametros", conn)
            Dim Ds As New DataSet

            Adpt.Fill(Ds)
            ' The combo binds to the table's DefaultView, and the lei column is both shown and
            ' returned as SelectedValue, so a selected item yields the law string itself.
            FrmParcelamentoEstatistica.CmbLei.DataSource = Ds.Tables(0).DefaultView
            FrmParcelamentoEstatistica.CmbLei.DisplayMember = "lei"
            FrmParcelamentoEstatistica.CmbLei.ValueMember = "lei"
        Catch ex As Exception
            ' A failed load only shows the message and leaves the combo as it was.
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Full reset of the screen: it clears the date filters, sets the reference date to today,
    ''' zeroes every total, clears the law selection and empties the forecast grid.
    ''' </summary>
    Sub Limpar()
        FrmParcelamentoEstatistica.TxtDataInicial.Text = ""
        FrmParcelamentoEstatistica.TxtDataFinal.Text = ""
        ' Now.Date drops the time part, so the reference starts at midnight of the current day.
        FrmParcelamentoEstatistica.TxtReferencia.Value = Now.Date
        FrmParcelamentoEstatistica.TxtOrigem.Text = "0,00"
        FrmParcelamentoEstatistica.TxtValorAtualizado.Text = "0,00"
        FrmParcelamentoEstatistica.TxtValorNaoPagas.Text = "0,00"
        FrmParcelamentoEstatistica.TxtValorPago.Text = "0,00"
        FrmParcelamentoEstatistica.TxtValorVencer.Text = "0,00"
        FrmParcelamentoEstatistica.TxtMultaJuros.Text = "0,00"
        FrmParcelamentoEstatistica.TxtCanceladoReparcelado.Text = "0,00"
        FrmParcelamentoEstatistica.TxtReceber.Text = "0,00"
        FrmParcelamentoEstatistica.TxtAntecipada.Text = "0,00"
        FrmParcelamentoEstatistica.TxtQuantidade.Text = "0"
        FrmParcelamentoEstatistica.lblInadimplencia.Text = "0%"
        FrmParcelamentoEstatistica.CmbLei.SelectedValue = -1
        FrmParcelamentoEstatistica.GridSimulacao.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Partial reset that zeroes only the totals, the percentage label and the grid, and keeps the
    ''' date range, reference date and law selection. This lets a new query reuse the current
    ''' filters.
    ''' </summary>
    Sub Limpar1()
        FrmParcelamentoEstatistica.TxtOrigem.Text = "0,00"
        FrmParcelamentoEstatistica.TxtValorAtualizado.Text = "0,00"
        FrmParcelamentoEstatistica.TxtValorNaoPagas.Text = "0,00"
        FrmParcelamentoEstatistica.TxtValorPago.Text = "0,00"
        FrmParcelamentoEstatistica.TxtValorVencer.Text = "0,00"
        FrmParcelamentoEstatistica.TxtMultaJuros.Text = "0,00"
        FrmParcelamentoEstatistica.TxtCanceladoReparcelado.Text = "0,00"
        FrmParcelamentoEstatistica.TxtReceber.Text = "0,00"
        FrmParcelamentoEstatistica.TxtAntecipada.Text = "0,00"
        FrmParcelamentoEstatistica.TxtQuantidade.Text = "0"
        FrmParcelamentoEstatistica.lblInadimplencia.Text = "0%"
        FrmParcelamentoEstatistica.GridSimulacao.Rows.Clear()

    End Sub
    ''' <summary>
    ''' Runs every statistic for one period, reference date and law. An empty law means all laws.
    ''' Each called method fills its own control and catches and shows its own errors, so one failed
    ''' query does not stop the rest. The result is an empty string, or "Erro" if an exception
    ''' reaches this method.
    ''' </summary>
    Function Consultar(ByVal Data_Inicial As Date, ByVal Data_Final As Date, ByVal Referencia As Date, ByVal lei As String)
        Dim Erro As String = ""

        Try

            ' DoEvents between the synchronous queries lets the form repaint and handle input
            ' while the long run of database calls goes on the UI thread.
            My.Application.DoEvents()
            ' A total method changes its box only when its SUM is not NULL, so a period with no
            ' matches keeps the old value unless Limpar or Limpar1 ran first.
            ValorParcelado(Data_Inicial, Data_Final, lei)
            My.Application.DoEvents()
            ParcelasAVencer(Data_Inicial, Data_Final, Referencia, lei)
            My.Application.DoEvents()
            ParcelasVencidas(Data_Inicial, Data_Final, Referencia, lei)
            My.Application.DoEvents()
            ValorPago(Data_Inicial, Data_Final, Referencia, lei)
            My.Application.DoEvents()
            CanceladoReparcelado(Data_Inicial, Data_Final, Referencia, lei)
            My.Application.DoEvents()
            Receber(Data_Inicial, Data_Final, Referencia, lei)
            My.Application.DoEvents()
            Antecipada(Data_Inicial, Data_Final, Referencia, lei)
            My.Application.DoEvents()
            ValorPagoMultaJurosDesconto(Data_Inicial, Data_Final, Referencia, lei)
            ' The forecast grid is rebuilt last. It does not take the reference date because it
            ' groups every unpaid installment by due month.
            GridPrevRecebimento(Data_Inicial, Data_Final, lei)


            Return Erro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Builds a month-by-month forecast of unpaid installment values (pagamento is null) for plans
    ''' in the period, grouped and ordered by the due date's year and then month.
    ''' </summary>
    Sub GridPrevRecebimento(ByVal data_ini As Date, ByVal data_final As Date, ByVal LEI As String)
        Dim Adpt As SqlClient.SqlDataAdapter
        Dim Ds As New DataSet
        Dim Cell As DataGridViewCell


        Dim Cell1 As DataGridViewCell

        ' The join matches each installment to its plan on four columns: sistema, the registry
        ' sequence against cadastro, and the debt and sub-debt codes against the plan's _parc
        ' codes.
        Dim comando As String = "SELECT year(finan.vencimento),month(finan.vencimento),sum(finan.valor) from tb_cadastro_financeiro as finan inner join tb_parcelamento as parc on finan.sistema=parc.sistema and finan.seqsistema=parc.cadastro and finan.cddivida=parc.cddivida_parc and finan.cdsubdivida=parc.cdsubdivida_parc where parc.data_exclusao is null and parc.data_parcelamento BETWEEN @data_ini AND @data_fin and finan.pagamento is null "
        ' An empty law string leaves out the law condition completely, so all laws are summed. The
        ' parameter is added under the same test so that the placeholders and parameters always
        ' match.
        If LEI <> "" Then
            comando = comando & " and parc.lei=@lei"
        End If
        comando = comando & " group by year(finan.vencimento),month(finan.vencimento) order by year(finan.vencimento),month(finan.vencimento)"
        Try

            Adpt = New SqlClient.SqlDataAdapter(comando, conn)
            ' SqlDbType.Date sends only the date part, so BETWEEN takes in both end days whole.
            Adpt.SelectCommand.Parameters.Add("@data_ini", SqlDbType.Date).Value = data_ini
            Adpt.SelectCommand.Parameters.Add("@data_fin", SqlDbType.Date).Value = data_final
            If LEI <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = LEI
            End If

            Adpt.Fill(Ds)
            ' Existing rows are cleared before filling, so repeated queries never pile up rows
            ' from earlier runs.
            FrmParcelamentoEstatistica.GridSimulacao.Rows.Clear()


            For Each Row As DataRow In Ds.Tables(0).Rows

                Dim NewRow As New DataGridViewRow
                Cell = New DataGridViewTextBoxCell
                ' The first cell joins year and month with a backslash and no zero padding, so
                ' month 3 of year Y shows as "Y\3".
                Cell.Value = Row(0).ToString & "\" & Row(1).ToString
                NewRow.Cells.Add(Cell)

                Cell1 = New DataGridViewTextBoxCell
                ' The month's sum is shown as plain ToString text, not through FormatCurrency like
                ' the text boxes.
                Cell1.Value = Row(2).ToString
                NewRow.Cells.Add(Cell1)

                FrmParcelamentoEstatistica.GridSimulacao.Rows.Add(NewRow)
                ' DoEvents after each added row keeps the grid visibly updating while many months
                ' load.
                My.Application.DoEvents()
                NewRow = Nothing

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the original plan value, the corrected value and the number of plans. It reads
    ''' tb_parcelamento alone, so it counts plans rather than installments.
    ''' </summary>
    Sub ValorParcelado(ByVal data_inicial As Date, ByVal data_final As Date, ByVal lei As String)
        Try
            Dim valor As Decimal = 0

            ' The three columns come back in order (sum of valor, sum of valor_corrigido, count),
            ' and Row(0) to Row(2) below depend on that order.
            Dim Comando As String = "Select sum(valor),sum(valor_corrigido),count(*) from tb_parcelamento where data_exclusao is null and data_parcelamento BETWEEN @data_inicial AND @data_final"

            If lei <> "" Then
                Comando = Comando & " and lei=@lei"
            End If
            Dim Ds As New DataSet

            Dim Adpt As New SqlClient.SqlDataAdapter(Comando, conn)
            Adpt.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            Adpt.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            If lei <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
            End If
            Adpt.Fill(Ds)
            ' An aggregate without GROUP BY returns one row even when nothing matches. In that
            ' case the sums are NULL, and the IsDBNull checks leave the boxes unchanged.
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow

                Row = Ds.Tables(0).Rows(0)
                If IsDBNull(Row(0)) = False Then
                    FrmParcelamentoEstatistica.TxtOrigem.Text = FormatCurrency(Row(0), 2)
                End If
                If IsDBNull(Row(1)) = False Then
                    FrmParcelamentoEstatistica.TxtValorAtualizado.Text = FormatCurrency(Row(1), 2)
                End If
                If IsDBNull(Row(2)) = False Then
                    ' count(*) is never NULL, so the quantity box is always overwritten, with 0
                    ' when no plan matches.
                    FrmParcelamentoEstatistica.TxtQuantidade.Text = Row(2)
                End If
            Else
                valor = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sums the value of unpaid installments falling due strictly after the reference date.
    ''' </summary>
    Sub ParcelasAVencer(ByVal data_inicial As Date, ByVal data_final As Date, ByVal DataReferencia As Date, ByVal lei As String)
        Try

            Dim valor As Decimal = 0

            ' Due date > reference here and due date <= reference in ParcelasVencidas split the
            ' unpaid installments. An installment due on the reference day itself counts as
            ' overdue, not upcoming.
            Dim comando As String = "SELECT sum(finan.valor) from tb_cadastro_financeiro as finan inner join tb_parcelamento as parc on finan.sistema=parc.sistema and finan.seqsistema=parc.cadastro and finan.cddivida=parc.cddivida_parc and finan.cdsubdivida=parc.cdsubdivida_parc where parc.data_exclusao is null and parc.data_parcelamento BETWEEN @data_inicial AND @data_final and finan.vencimento > @referencia and finan.pagamento is null"

            If lei <> "" Then
                comando = comando & " and parc.lei=@lei"
            End If
            Dim Ds As New DataSet

            Dim Adpt As New SqlClient.SqlDataAdapter(comando, conn)
            Adpt.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            Adpt.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            Adpt.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = DataReferencia
            If lei <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
            End If
            Adpt.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow

                Row = Ds.Tables(0).Rows(0)
                If IsDBNull(Row(0)) = False Then
                    FrmParcelamentoEstatistica.TxtValorVencer.Text = FormatCurrency(Row(0), 2)
                End If
            Else
                valor = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sums the value of unpaid installments whose due date is on or before the reference date, the
    ''' overdue part of the plans.
    ''' </summary>
    Sub ParcelasVencidas(ByVal data_inicial As Date, ByVal data_final As Date, ByVal DataReferencia As Date, ByVal lei As String)
        Try

            Dim valor As Decimal = 0

            Dim comando As String = "SELECT sum(finan.valor) from tb_cadastro_financeiro as finan inner join tb_parcelamento as parc on finan.sistema=parc.sistema and finan.seqsistema=parc.cadastro and finan.cddivida=parc.cddivida_parc and finan.cdsubdivida=parc.cdsubdivida_parc where parc.data_exclusao is null and parc.data_parcelamento BETWEEN @data_inicial AND @data_final and finan.vencimento <= @referencia and finan.pagamento is null"

            If lei <> "" Then
                comando = comando & " and parc.lei=@lei"
            End If
            Dim Ds As New DataSet

            Dim Adpt As New SqlClient.SqlDataAdapter(comando, conn)
            Adpt.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            Adpt.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            Adpt.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = DataReferencia
            If lei <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
            End If
            Adpt.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow

                Row = Ds.Tables(0).Rows(0)
                If IsDBNull(Row(0)) = False Then
                    FrmParcelamentoEstatistica.TxtValorNaoPagas.Text = FormatCurrency(Row(0), 2)
                End If
            Else
                valor = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sums the face value (finan.valor, not valor_pago) of installments paid on or before the
    ''' reference date with a positive paid amount.
    ''' </summary>
    Sub ValorPago(ByVal data_inicial As Date, ByVal data_final As Date, ByVal DataReferencia As Date, ByVal lei As String)
        Try

            Dim valor As Decimal = 0

            ' pagamento <= @referencia leaves out unpaid rows, because a NULL payment date fails
            ' the comparison.
            Dim comando As String = "SELECT sum(finan.valor) from tb_cadastro_financeiro as finan inner join tb_parcelamento as parc on finan.sistema=parc.sistema and finan.seqsistema=parc.cadastro and finan.cddivida=parc.cddivida_parc and finan.cdsubdivida=parc.cdsubdivida_parc where parc.data_exclusao is null and parc.data_parcelamento BETWEEN @data_inicial AND @data_final and finan.pagamento <= @referencia and finan.valor_pago>0"

            If lei <> "" Then
                comando = comando & " and parc.lei=@lei"
            End If
            Dim Ds As New DataSet

            Dim Adpt As New SqlClient.SqlDataAdapter(comando, conn)
            Adpt.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            Adpt.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            Adpt.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = DataReferencia
            If lei <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
            End If
            Adpt.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow

                Row = Ds.Tables(0).Rows(0)
                If IsDBNull(Row(0)) = False Then
                    FrmParcelamentoEstatistica.TxtValorPago.Text = FormatCurrency(Row(0), 2)
                End If
            Else
                valor = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the net extra charged on paid installments: correction, fine, interest and other
    ''' charges added together, less discounts. It uses the same paid-installment filter as
    ''' ValorPago.
    ''' </summary>
    Sub ValorPagoMultaJurosDesconto(ByVal data_inicial As Date, ByVal data_final As Date, ByVal DataReferencia As Date, ByVal lei As String)
        Try

            Dim valor As Decimal = 0
            Dim desconto As Decimal = 0
            Dim multa As Decimal = 0
            Dim juros As Decimal = 0
            Dim correcao As Decimal = 0
            Dim outros As Decimal = 0

            ' The five sums come back as discount, interest, fine, correction, others, and the Row
            ' indexes below follow that order.
            Dim comando As String = "SELECT sum(finan.valor_desconto),sum(finan.valor_juros),sum(finan.valor_multa),sum(finan.valor_correcao),sum(finan.valor_outros) from tb_cadastro_financeiro as finan inner join tb_parcelamento as parc on finan.sistema=parc.sistema and finan.seqsistema=parc.cadastro and finan.cddivida=parc.cddivida_parc and finan.cdsubdivida=parc.cdsubdivida_parc where parc.data_exclusao is null and parc.data_parcelamento BETWEEN @data_inicial AND @data_final and finan.pagamento <= @referencia and finan.valor_pago>0"

            If lei <> "" Then
                comando = comando & " and parc.lei=@lei"
            End If
            Dim Ds As New DataSet

            Dim Adpt As New SqlClient.SqlDataAdapter(comando, conn)
            Adpt.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            Adpt.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            Adpt.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = DataReferencia
            If lei <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
            End If
            Adpt.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow

                Row = Ds.Tables(0).Rows(0)
                ' Each NULL sum stays at its zero default, so one missing component does not make
                ' the total fail.
                If IsDBNull(Row(0)) = False Then
                    desconto = Row(0)
                End If
                If IsDBNull(Row(1)) = False Then
                    juros = Row(1)
                End If
                If IsDBNull(Row(2)) = False Then
                    multa = Row(2)
                End If
                If IsDBNull(Row(3)) = False Then
                    correcao = Row(3)
                End If
                If IsDBNull(Row(4)) = False Then
                    outros = Row(4)
                End If

                ' Worked example: correction 10, fine 5, interest 3, others 2 and discount 4 give
                ' (10+5+3+2)-4 = 16. A negative result appears when discounts are larger than the
                ' charges.
                FrmParcelamentoEstatistica.TxtMultaJuros.Text = FormatCurrency(((correcao + multa + juros + outros) - desconto), 2)
            Else
                valor = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sums installments paid in advance: paid by the reference date with a positive amount, but
    ''' falling due after it. This is a subset of what ValorPago totals.
    ''' </summary>
    Sub Antecipada(ByVal data_inicial As Date, ByVal data_final As Date, ByVal DataReferencia As Date, ByVal lei As String)
        Try

            Dim valor As Decimal = 0

            ' Both date checks use the same @referencia. A payment on or before day R for an
            ' installment due after R counts, and one due on R does not.
            Dim comando As String = "SELECT sum(finan.valor) from tb_cadastro_financeiro as finan inner join tb_parcelamento as parc on finan.sistema=parc.sistema and finan.seqsistema=parc.cadastro and finan.cddivida=parc.cddivida_parc and finan.cdsubdivida=parc.cdsubdivida_parc where parc.data_exclusao is null and parc.data_parcelamento BETWEEN @data_inicial AND @data_final and finan.pagamento <= @referencia and finan.valor_pago>0 and finan.vencimento > @referencia"

            If lei <> "" Then
                comando = comando & " and parc.lei=@lei"
            End If
            Dim Ds As New DataSet

            Dim Adpt As New SqlClient.SqlDataAdapter(comando, conn)
            Adpt.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            Adpt.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            Adpt.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = DataReferencia
            If lei <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
            End If
            Adpt.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow

                Row = Ds.Tables(0).Rows(0)
                If IsDBNull(Row(0)) = False Then
                    FrmParcelamentoEstatistica.TxtAntecipada.Text = FormatCurrency(Row(0), 2)
                End If
            Else
                valor = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sums installments that have a payment date on or before the reference but no positive paid
    ''' amount (valor_pago NULL or zero). These are rows closed without money coming in.
    ''' </summary>
    Sub CanceladoReparcelado(ByVal data_inicial As Date, ByVal data_final As Date, ByVal DataReferencia As Date, ByVal lei As String)
        Try

            Dim valor As Decimal = 0

            ' The valor_pago column here has no table alias, unlike in the other queries, so it
            ' resolves by name alone.
            Dim comando As String = "SELECT sum(finan.valor) from tb_cadastro_financeiro as finan inner join tb_parcelamento as parc on finan.sistema=parc.sistema and finan.seqsistema=parc.cadastro and finan.cddivida=parc.cddivida_parc and finan.cdsubdivida=parc.cdsubdivida_parc where parc.data_exclusao is null and parc.data_parcelamento BETWEEN @data_inicial AND @data_final and finan.pagamento <= @referencia and (valor_pago is null or valor_pago=0)"

            If lei <> "" Then
                comando = comando & " and parc.lei=@lei"
            End If
            Dim Ds As New DataSet

            Dim Adpt As New SqlClient.SqlDataAdapter(comando, conn)
            Adpt.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            Adpt.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            Adpt.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = DataReferencia
            If lei <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
            End If
            Adpt.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow

                Row = Ds.Tables(0).Rows(0)
                If IsDBNull(Row(0)) = False Then
                    FrmParcelamentoEstatistica.TxtCanceladoReparcelado.Text = FormatCurrency(Row(0), 2)
                End If
            Else
                valor = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sums the installments due on or before the reference date that have no renegotiation date
    ''' (finan.data_parcelamento) and no cancellation date. Payment status is not tested, so paid
    ''' installments are counted too.
    ''' </summary>
    Sub Receber(ByVal data_inicial As Date, ByVal data_final As Date, ByVal DataReferencia As Date, ByVal lei As String)
        Try

            Dim valor As Decimal = 0

            ' finan.data_parcelamento is the installment's own column, separate from
            ' parc.data_parcelamento, which sets the plan period.
            Dim comando As String = "SELECT sum(finan.valor) from tb_cadastro_financeiro as finan inner join tb_parcelamento as parc on finan.sistema=parc.sistema and finan.seqsistema=parc.cadastro and finan.cddivida=parc.cddivida_parc and finan.cdsubdivida=parc.cdsubdivida_parc where parc.data_exclusao is null and parc.data_parcelamento BETWEEN @data_inicial AND @data_final and finan.vencimento <= @referencia and finan.data_parcelamento is null and finan.data_cancelamento is null"

            If lei <> "" Then
                comando = comando & " and parc.lei=@lei"
            End If
            Dim Ds As New DataSet

            Dim Adpt As New SqlClient.SqlDataAdapter(comando, conn)
            Adpt.SelectCommand.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            Adpt.SelectCommand.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            Adpt.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = DataReferencia
            If lei <> "" Then
                Adpt.SelectCommand.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
            End If
            Adpt.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim Row As DataRow

                Row = Ds.Tables(0).Rows(0)
                If IsDBNull(Row(0)) = False Then
                    ' As in the other total methods, the box is written only for a non-NULL sum,
                    ' and formatted with two decimals by FormatCurrency.
                    FrmParcelamentoEstatistica.TxtReceber.Text = FormatCurrency(Row(0), 2)
                End If
            Else
                valor = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
