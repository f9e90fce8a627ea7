' Records a payment received for a bill found by its nossonumero, using the FrmBaixa form both as
' input and as working storage between steps. Importar is the main path. It binds the system combo
' and clears the form, then lets BuscaNossoNumero and ConsultaDivida fill the header fields and
' one GridItens row per uncancelled item. CalculaValorSugerido and CalculaGeral then derive
' correction, fine, interest, discount and other amounts and spread them across those rows. The
' payment is written through objGeral, per item by GravaPamentoSeq and, for installment 0, onto
' the year's later installments by GravaPagamentoParcelas. All database access goes through conn,
' and amounts move between steps as form text in "0,00" form.
Imports System.Data.SqlClient
Public Class dbBaixa
    ''' <summary>
    ''' objGeral supplies CalculaCorrecao, CalculaMulta, CalculaJuros and GravarPagamentoFinanceiro,
    ''' which the payment path below relies on for the formulas and the main record write.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Binds the grid to the tb_cadastro_financeiro rows whose cod_divida equals parametro, ordered
    ''' by the seven-part key, and then sets fixed widths for the nine selected columns by position.
    ''' Errors reaching the outer block are swallowed, so the grid may simply stay as it was.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)
        Try
            Dim dstitens As New DataSet()
            Dim sqlcomando As String = "SELECT sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento FROM tb_cadastro_financeiro " & _
                                       "WHERE cod_divida = @codigo " & _
                                       "ORDER BY sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
            Dim Parcelas As New SqlCommand(sqlcomando, conn)
            Try
                ' conn.State 0 is ConnectionState.Closed, so the connection is opened only when it
                ' is not already open; the same check recurs in every command below.
                If conn.State = 0 Then
                    conn.Open()
                End If
                ' parametro is a string handed to a BigInt parameter, so a non-numeric value fails
                ' at Fill and lands in the generic Catch, which shows a message box.
                Parcelas.Parameters.Add("codigo", SqlDbType.BigInt).Value = parametro
                Dim adaptersistema As New SqlDataAdapter(Parcelas)
                ' With constraints off, Fill loads the rows without the data set checking keys or
                ' nullability on them.
                dstitens.EnforceConstraints = False
                adaptersistema.Fill(dstitens)

            Catch ex As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch e As Exception
                MsgBox(e.Message)
            Finally
                ' Finally closes conn whether or not Fill succeeded, so the binding below works
                ' only from the in-memory copy.
                conn.Close()
                Parcelas.Dispose()
            End Try
            grid.DataSource = dstitens
            ' If Fill failed, the data set has no table, Tables(0) throws here, and the outer
            ' Catch ends the method silently.
            grid.DataMember = dstitens.Tables(0).ToString
            ' Widths are set by index and follow the nine columns in SELECT order, sistema through
            ' vencimento, so changing the SELECT list means changing these indices too.
            grid.Columns(0).Width = 30
            grid.Columns(1).Width = 100
            grid.Columns(2).Width = 50
            grid.Columns(3).Width = 30
            grid.Columns(4).Width = 30
            grid.Columns(5).Width = 30
            grid.Columns(6).Width = 30
            grid.Columns(7).Width = 80
            grid.Columns(8).Width = 80
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns desconto_unica from tb_vencimento for one exercise year and system as a Decimal. No
    ''' matching row gives 0, since ExecuteScalar then returns Nothing. There is no Try, so query
    ''' errors propagate to the caller.
    ''' </summary>
    Public Function BuscaVencimento(ByVal exercicio As Integer, ByVal sistema As Integer)
        Dim tributo As Decimal
        Dim sqlcmd As New SqlCommand("", conn)
        sqlcmd.CommandText = "select desconto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema = @sistema"
        sqlcmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sqlcmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sqlcmd.Connection = conn
        If conn.State = 0 Then
            conn.Open()
        End If
        tributo = sqlcmd.ExecuteScalar
        conn.Close()
        Return tributo
    End Function
    ''' <summary>
    ''' Returns desconto_parcela_unica from tb_parametros for the year as a string. Any exception,
    ''' including a database error, makes it return "Não" instead.
    ''' </summary>
    Public Function BuscaDesconto(ByVal exercicio As Integer)
        Try
            Dim desconto As String = ""
            Dim sqlcmd As New SqlCommand("", conn)
            sqlcmd.CommandText = "select desconto_parcela_unica from tb_parametros WHERE exercicio = @exercicio"
            sqlcmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlcmd.Connection = conn
            If conn.State = 0 Then
                conn.Open()
            End If
            desconto = sqlcmd.ExecuteScalar
            conn.Close()
            Return desconto

        Catch ex As Exception

            Return "Não"
        End Try
    End Function
    ''' <summary>
    ''' Imports one payment line. It finds the bill by nossonumero, recomputes the amounts on the
    ''' form, and then writes the financial record, its items and, for installment 0, the later
    ''' installments. Returns "" on success, BuscaNossoNumero's message when no bill is found,
    ''' "valor diferente" when the release password is wrong, "Erro" on exception, or whatever the
    ''' write steps returned.
    ''' </summary>
    Public Function Importar(ByVal nossonumero As Double, ByVal pagamento As Date, ByVal credito As Date, ByVal valor_pago As Decimal, ByVal banco As String, ByVal valor_original As Decimal, ByVal ver_valor As String, ByVal vencimento As String, ByVal tipo_baixa As String, ByVal wsobrescrever As String)
        Try
            Dim result As String = ""
            Dim pula As Integer = 0
            ' AlimentaSistema must run before Limpar and BuscaNossoNumero, because both assign
            ' CmbSistema.SelectedValue, which depends on the combo being bound to tb_sistemas.
            AlimentaSistema()
            ' Limpar resets TxtValor to "0,00" and empties the grid. A bill found with a null
            ' valor therefore keeps "0,00" and skips the calculation below, while ConsultaDivida
            ' starts from the bill's own valor.
            Limpar()
            ' BuscaNossoNumero fills the form fields and the item grid; a result of "" means a
            ' bill row was found.
            result = BuscaNossoNumero(nossonumero, vencimento, valor_original, wsobrescrever, ver_valor)
            If result = "" Then
                ' For a bill with cddivida 0 whose year is at least WkExercicio, the
                ' original-value check is switched off. Example: TxtCodDivida "0" and TxtAno equal
                ' to WkExercicio give ver_valor "N". An empty TxtAno or TxtCodDivida makes CInt
                ' throw, and the result becomes "Erro".
                If CInt(FrmBaixa.TxtCodDivida.Text) = 0 And CInt(FrmBaixa.TxtAno.Text) >= WkExercicio Then
                    ver_valor = "N"
                End If
                ' When the file's original value differs from the bill's valor, the import
                ' continues only if the typed text equals My.Settings.SenhaLiberacao. Otherwise
                ' nothing is written.
                If valor_original <> 0 And ver_valor <> "N" Then
                    If CDec(FrmBaixa.TxtValor.Text) <> valor_original Then
                        Dim senha As String = InputBox("Valor original diferente da guia, digite uma senha para continuar: ")
                        If (senha <> CStr(My.Settings.SenhaLiberacao)) Then
                            result = "valor diferente"
                            ' Jumps straight to the Return at label 100, skipping every
                            ' calculation and write.
                            GoTo 100
                        End If
                    End If
                End If
                ' "0,00" marks a bill with no value, so calculation is skipped and the zeros left
                ' by Limpar are recorded. The proportional splits in CalculaGeral divide by Valor.
                If FrmBaixa.TxtValor.Text <> "0,00" Then
                    ' Form text is passed to Date and Decimal parameters and converted by Visual
                    ' Basic with the current culture. CalculaValorSugerido writes correction,
                    ' fine, interest and the suggested value back to the form, where CalculaGeral
                    ' reads them.
                    CalculaValorSugerido(FrmBaixa.TxtVencimento.Text, pagamento, FrmBaixa.TxtValor.Text, FrmBaixa.TxtDivida.Text)
                    ' CalculaGeral compares the amount actually paid with the bill value and the
                    ' suggested value to derive discount and other amounts, then spreads every
                    ' component over the grid rows that GravaPamentoSeq later reads.
                    CalculaGeral(FrmBaixa.TxtValor.Text, FrmBaixa.TxtValorSugerido.Text, valor_pago, FrmBaixa.TxtCorrecao.Text, FrmBaixa.TxtMulta.Text, FrmBaixa.TxtJuros.Text, FrmBaixa.TxtDesconto.Text)
                    CalculaGeral(FrmBaixa.TxtValor.Text, FrmBaixa.TxtValorSugerido.Text, valor_pago, FrmBaixa.TxtCorrecao.Text, FrmBaixa.TxtMulta.Text, FrmBaixa.TxtJuros.Text, FrmBaixa.TxtDesconto.Text)
                End If
                ' GravarPagamentoFinanceiro writes the main payment record from the form values.
                ' Only its "Erro" result counts as failure here; any other result goes on to the
                ' per-item write, whose result replaces it.
                result = objGeral.GravarPagamentoFinanceiro(FrmBaixa.CmbSistema.SelectedValue, FrmBaixa.TxtCadastro.Text, FrmBaixa.TxtAno.Text, FrmBaixa.TxtMes.Text, FrmBaixa.TxtParcela.Text, FrmBaixa.TxtCodDivida.Text, FrmBaixa.TxtCodSubDivida.Text, valor_pago, FrmBaixa.TxtDesconto.Text, FrmBaixa.TxtJuros.Text, FrmBaixa.TxtMulta.Text, FrmBaixa.TxtCorrecao.Text, FrmBaixa.TxtOutros.Text, pagamento, banco, WkCodUsuario, credito, FrmBaixa.TxtValorSugerido.Text, tipo_baixa, FrmBaixa.TxtVencimento.Text, nossonumero, 0, "individual", 0)
                If result = "Erro" Then
                    MsgBox("Erro na gravação do financeiro, contate o suporte técnico urgente!")
                Else
                    ' GravaPamentoSeq writes each grid row's split amounts to its
                    ' tb_cadastro_financeiro_seq item. Its result decides whether the installment
                    ' step below runs.
                    result = GravaPamentoSeq(FrmBaixa.CmbSistema.SelectedValue, FrmBaixa.TxtCadastro.Text, FrmBaixa.TxtAno.Text, FrmBaixa.TxtMes.Text, FrmBaixa.TxtParcela.Text, FrmBaixa.TxtCodDivida.Text, FrmBaixa.TxtCodSubDivida.Text, pagamento)
                    If result <> "" Then
                        MsgBox("Erro crítico no pagamento do seqsistema, entre em contato com o suporte técnico urgente!")
                    End If
                End If
                ' Parcela 0 is the single payment, which, once the bill and its items are recorded,
                ' also marks the year's later installments as paid. result then holds the outcome of that step.
                pula = FrmBaixa.TxtParcela.Text
                ' The step runs only when both earlier writes returned "". After an "Erro" from
                ' GravarPagamentoFinanceiro, result is still "Erro", so the later installments
                ' stay unpaid.
                If pula = 0 AndAlso result = "" Then
                    result = GravaPagamentoParcelas(pagamento, FrmBaixa.CmbSistema.SelectedValue, FrmBaixa.TxtCadastro.Text, FrmBaixa.TxtAno.Text, FrmBaixa.TxtMes.Text, FrmBaixa.TxtParcela.Text, FrmBaixa.TxtCodDivida.Text, FrmBaixa.TxtCodSubDivida.Text)
                End If
            End If
100:
            ' Reached both by falling through and from the password GoTo.
            Return result
        Catch ex As Exception
            ' Any exception, such as CInt on an empty form field, is shown to the user and
            ' reported as "Erro". Writes already made by that point stay in the database.
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Sets pagamento on the installments of the same system, record, year, debt and sub-debt whose
    ''' parcela is greater than the one given and that have no data_inclusao_divida, first on the
    ''' item table and then on the financial table. The month is not part of either filter, so with
    ''' parcela 0, installments 1, 2, 3 and on of that year match whatever their month. Returns ""
    ''' or "Erro".
    ''' </summary>
    Public Function GravaPagamentoParcelas(ByVal pagamento As Date, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim SqlCmd As New SqlCommand("", conn)
            ' The item rows are selected through their parent rows. The join matches all seven key
            ' columns, and the year, parcela and data_inclusao_divida conditions are read from
            ' tb_cadastro_financeiro.
            SqlCmd.CommandText = "update tb_cadastro_financeiro_seq set tb_cadastro_financeiro_seq.pagamento = @pagamento from tb_cadastro_financeiro_seq inner join tb_cadastro_financeiro " & _
                                 "on tb_cadastro_financeiro_seq.sistema = tb_cadastro_financeiro.sistema and tb_cadastro_financeiro_seq.seqsistema = tb_cadastro_financeiro.seqsistema and tb_cadastro_financeiro_seq.ano = tb_cadastro_financeiro.ano and " & _
                                 "tb_cadastro_financeiro_seq.mes = tb_cadastro_financeiro.mes and tb_cadastro_financeiro_seq.parcela = tb_cadastro_financeiro.parcela and tb_cadastro_financeiro_seq.cddivida = tb_cadastro_financeiro.cddivida and" & _
                                 " tb_cadastro_financeiro_seq.cdsubdivida = tb_cadastro_financeiro.cdsubdivida where tb_cadastro_financeiro.sistema=@sistema and tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano" & _
                                 " and tb_cadastro_financeiro.parcela>@parcela and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.data_inclusao_divida is null"

            SqlCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' seqsistema arrives as a Double and is sent as BigInt, so it has to hold a whole
            ' number.
            SqlCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            SqlCmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            SqlCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            SqlCmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            SqlCmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            SqlCmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            If conn.State = 0 Then
                conn.Open()
            End If
            ' The two updates are separate statements with no transaction. If the second one
            ' throws, "Erro" is returned with the item rows already updated.
            SqlCmd.ExecuteNonQuery()
            conn.Close()
            SqlCmd = Nothing

            Dim cmd As New SqlCommand("", conn)
            ' Same filter as the join above, applied directly to the parent rows. pagamento is not
            ' tested, so rows that already carry a payment date get the new one.
            cmd.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_inclusao_divida is null"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            If conn.State = 0 Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            SqlCmd = Nothing
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Looks for the row with all seven key values that already has a pagamento and returns its
    ''' first column converted to Integer. It returns 0 when no paid row matches, because
    ''' ExecuteScalar then returns Nothing.
    ''' </summary>
    Public Function VerificaPagamento(ByVal sistema As Integer, ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal coddivida As Integer, ByVal codsubdivida As Integer)
        Dim consultaBD As New SqlCommand("", conn)
        consultaBD.CommandText = "Select * from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@cadastro and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@coddivida and cdsubdivida = @codsubdivida and not pagamento is null"
        consultaBD.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        consultaBD.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        consultaBD.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        consultaBD.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        consultaBD.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        consultaBD.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
        consultaBD.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
        consultaBD.Connection = conn
        If conn.State = 0 Then
            conn.Open()
        End If
        Dim valor As Integer = consultaBD.ExecuteScalar
        conn.Close()
        Return valor
    End Function
    ''' <summary>
    ''' Resets every payment field to empty or "0,00", both dates to now, and the system and bank
    ''' combos to -1, then empties the item grid. The "0,00" left in TxtValor is what Importar tests
    ''' to skip calculation.
    ''' </summary>
    Public Sub Limpar()
        FrmBaixa.TxtNossoNumero.Text = ""
        FrmBaixa.CmbSistema.SelectedValue = -1
        FrmBaixa.CmbBanco.SelectedValue = -1
        FrmBaixa.TxtCadastro.Text = ""
        FrmBaixa.TxtAno.Text = ""
        FrmBaixa.TxtMes.Text = ""
        FrmBaixa.TxtParcela.Text = ""
        FrmBaixa.TxtCodDivida.Text = ""
        FrmBaixa.TxtCodSubDivida.Text = ""
        FrmBaixa.TxtContribuinte.Text = ""
        FrmBaixa.TxtValor.Text = "0,00"
        FrmBaixa.TxtVencimento.Text = ""
        FrmBaixa.TxtPagamento.Value = Now
        FrmBaixa.TxtData_Credito.Value = Now
        FrmBaixa.TxtValorSugerido.Text = "0,00"
        FrmBaixa.TxtValorPago.Text = "0,00"
        FrmBaixa.TxtCorrecao.Text = "0,00"
        FrmBaixa.TxtMulta.Text = "0,00"
        FrmBaixa.TxtJuros.Text = "0,00"
        FrmBaixa.TxtDesconto.Text = "0,00"
        FrmBaixa.TxtOutros.Text = "0,00"
        FrmBaixa.TxtData_Inscricao.Text = ""
        FrmBaixa.TxtData_Inscricao1.Text = ""
        FrmBaixa.GroupDivida.Enabled = True
        FrmBaixa.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Same reset as Limpar, except that the bank combo and TxtData_Inscricao1 keep their values.
    ''' </summary>
    Public Sub Limpar1()
        FrmBaixa.TxtNossoNumero.Text = ""
        FrmBaixa.CmbSistema.SelectedValue = -1
        FrmBaixa.TxtCadastro.Text = ""
        FrmBaixa.TxtAno.Text = ""
        FrmBaixa.TxtMes.Text = ""
        FrmBaixa.TxtParcela.Text = ""
        FrmBaixa.TxtCodDivida.Text = ""
        FrmBaixa.TxtCodSubDivida.Text = ""
        FrmBaixa.TxtContribuinte.Text = ""
        FrmBaixa.TxtValor.Text = "0,00"
        FrmBaixa.TxtVencimento.Text = ""
        FrmBaixa.TxtPagamento.Value = Now
        FrmBaixa.TxtData_Credito.Value = Now
        FrmBaixa.TxtValorSugerido.Text = "0,00"
        FrmBaixa.TxtValorPago.Text = "0,00"
        FrmBaixa.TxtCorrecao.Text = "0,00"
        FrmBaixa.TxtMulta.Text = "0,00"
        FrmBaixa.TxtJuros.Text = "0,00"
        FrmBaixa.TxtDesconto.Text = "0,00"
        FrmBaixa.TxtOutros.Text = "0,00"
        FrmBaixa.GroupDivida.Enabled = True
        FrmBaixa.GridItens.Rows.Clear()
        FrmBaixa.TxtData_Inscricao.Text = ""

    End Sub
    ''' <summary>
    ''' Binds CmbSistema to tb_sistemas, showing "codigo - descricao" and using codigo as the
    ''' selected value. Failures are swallowed and leave the combo as it was.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' In SQL Server, CAST to varchar(max) keeps the whole description in the list.
            Dim adapterSis As New SqlDataAdapter("SELECT  codigo," + _
                                               "(cast(codigo as varchar) + ' - ' +  " + _
                                               "cast(descricao as varchar(max))) as coluna12  " + _
                                               " FROM tb_sistemas order by codigo", conn)
            Dim dssistema As New DataSet()
            adapterSis.Fill(dssistema)
            FrmBaixa.CmbSistema.DataSource = dssistema.Tables(0).DefaultView
            FrmBaixa.CmbSistema.DisplayMember = "coluna12"
            FrmBaixa.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the items of one bill from tb_cadastro_financeiro_seq into GridItens. sistema is
    ''' always a filter. Each other key is added to the WHERE clause, and as a parameter, only when
    ''' its string is non-empty, so an empty argument widens the match.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal sistema As Integer, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String)
        Dim dscontribuinte As New DataSet()
        Dim sqlcomando As String = "Select ano,tributo,valor,data_cancelamento from tb_cadastro_financeiro_seq where sistema = @sistema"
        Dim tribcancel As Decimal
        Dim dscadastro As SqlDataAdapter
        If cadastro <> "" Then
            sqlcomando &= " and seqsistema = @cadastro"
        End If
        If ano <> "" Then
            sqlcomando &= " and ano = @ano"
        End If
        If mes <> "" Then
            sqlcomando &= " and mes = @mes"
        End If
        If parcela <> "" Then
            sqlcomando &= " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            sqlcomando &= " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            sqlcomando &= " and cdsubdivida = @codsubdivida"
        End If
        Try
            ' The parameters below mirror the conditions appended above one for one. Adding a
            ' filter means adding both, or the command fails on an undeclared variable.
            dscadastro = New SqlDataAdapter(sqlcomando, conn)
            dscadastro.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro <> "" Then
                dscadastro.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                dscadastro.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                dscadastro.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                dscadastro.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                dscadastro.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                dscadastro.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            dscadastro.Fill(dscontribuinte)
            ' Clearing first means a repeated lookup replaces the grid rows instead of adding to
            ' them.
            FrmBaixa.GridItens.Rows.Clear()
            For Each row As DataRow In dscontribuinte.Tables(0).Rows
                ' A cancelled item is left out of the grid, and its valor is taken off the bill
                ' value already in TxtValor, so the caller must set TxtValor before calling.
                ' Example: TxtValor "150,00" with a cancelled item of 50 becomes "100,00".
                If Not IsDBNull(row("data_cancelamento")) Then
                    tribcancel = FrmBaixa.TxtValor.Text
                    tribcancel -= row("valor").ToString
                    FrmBaixa.TxtValor.Text = FormatNumber(tribcancel, 2)
                Else
                    ' Cells are added by position: tributo, description and valor, then desconto,
                    ' correcao, multa, juros and outros at "0,00". The grid's column order must
                    ' match, since the calculation methods read these cells by column name.
                    Dim rowitem As New DataGridViewRow
                    Dim tributocell As DataGridViewCell = New DataGridViewTextBoxCell
                    tributocell.Value = row("tributo").ToString
                    rowitem.Cells.Add(tributocell)
                    Dim dstributo As DataGridViewCell = New DataGridViewTextBoxCell
                    ' The description is looked up for WkExercicio, not for the item's own ano.
                    ' When no description row exists, the cell is left with no value.
                    dstributo.Value = BuscaTributo(WkExercicio, sistema, CInt(row("tributo").ToString))
                    rowitem.Cells.Add(dstributo)
                    Dim valorcell As DataGridViewCell = New DataGridViewTextBoxCell
                    valorcell.Value = row("valor").ToString
                    rowitem.Cells.Add(valorcell)
                    Dim descontocell As DataGridViewCell = New DataGridViewTextBoxCell
                    descontocell.Value = "0,00"
                    rowitem.Cells.Add(descontocell)
                    Dim correcaocell As DataGridViewCell = New DataGridViewTextBoxCell
                    correcaocell.Value = "0,00"
                    rowitem.Cells.Add(correcaocell)
                    Dim multacell As DataGridViewCell = New DataGridViewTextBoxCell
                    multacell.Value = "0,00"
                    rowitem.Cells.Add(multacell)
                    Dim jurosCell As DataGridViewCell = New DataGridViewTextBoxCell
                    jurosCell.Value = "0,00"
                    rowitem.Cells.Add(jurosCell)
                    Dim outrosCell As DataGridViewCell = New DataGridViewTextBoxCell
                    outrosCell.Value = "0,00"
                    rowitem.Cells.Add(outrosCell)
                    FrmBaixa.GridItens.Rows.Add(rowitem)
                    rowitem = Nothing
                End If
            Next
        Catch ex As Exception
            ' Rethrowing lets BuscaNossoNumero and BuscaDivida turn a failure here into their own
            ' "Erro" result.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns the description of one tribute for an exercise and system, or Nothing when no row
    ''' matches, since ExecuteScalar returns Nothing for an empty result.
    ''' </summary>
    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)
        Dim pesquisa As New SqlCommand("", conn)
        pesquisa.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        pesquisa.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        pesquisa.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        pesquisa.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        pesquisa.Connection = conn
        If conn.State = 0 Then
            conn.Open()
        End If
        Dim dsTributo As String = pesquisa.ExecuteScalar
        conn.Close()
        Return dsTributo
    End Function
    ''' <summary>
    ''' Binds CmbBanco to tb_cadbanc ordered by description, showing "banco - agencia - descricao"
    ''' and using id as the value. Errors leave the combo unchanged.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim adapterbanco As New SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim dsbanco As New DataSet()
            adapterbanco.Fill(dsbanco)
            FrmBaixa.CmbBanco.DataSource = dsbanco.Tables(0).DefaultView
            FrmBaixa.CmbBanco.DisplayMember = "nomeadd"
            FrmBaixa.CmbBanco.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Finds a bill row by nossonumero and copies its key, value, due date and debt markers into
    ''' the form. It then fills the contributor name and loads the item grid. Returns "" when a row
    ''' is found, a not-found message when none matches, or "Erro" on any exception, including one
    ''' rethrown by ConsultaDivida.
    ''' </summary>
    Public Function BuscaNossoNumero(ByVal nossonumero As Double, ByVal vencimento As String, ByVal valor_origem As Decimal, ByVal sobrescrever As String, ByVal ver_valor As String)
        Try
            Dim dsnumero As New DataSet()
            Dim sqlcomando As String = ""
            sqlcomando = "Select * from tb_cadastro_financeiro where nossonumero = @nossonumero"
            ' When WkCodFirma is 60 and a due date is given, the due date must also match.
            ' Otherwise, with WkCodFirma 113 and ver_valor empty, the row must have the given
            ' value unless it is installment 0. In both branches an empty sobrescrever limits the
            ' search to rows without pagamento, and any other value lets an already paid bill be
            ' found again.
            If WkCodFirma = 60 And vencimento <> "" Then
                sqlcomando = "Select * from tb_cadastro_financeiro where nossonumero = @nossonumero and vencimento=@vencimento"
                If sobrescrever = "" Then
                    sqlcomando &= " and pagamento is null"
                End If
            Else
                sqlcomando = "Select * from tb_cadastro_financeiro where nossonumero = @nossonumero "
                If sobrescrever = "" Then
                    sqlcomando &= " and pagamento is null"
                End If
                If WkCodFirma = 113 And ver_valor = "" Then
                    sqlcomando &= " and (valor=@valor or parcela=0)"
                End If
            End If
            Dim adaptercadastro As New SqlDataAdapter(sqlcomando, conn)
            adaptercadastro.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            If WkCodFirma = 113 And ver_valor = "" Then
                ' @valor and @vencimento are added under the same conditions that put them in the
                ' query text, so each condition pair must change together.
                adaptercadastro.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor_origem
            End If
            If WkCodFirma = 60 And vencimento <> "" Then
                ' vencimento is a string converted to Date through the parameter, so it has to
                ' parse as a date.
                adaptercadastro.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            End If
            adaptercadastro.Fill(dsnumero)
            ' Only the first matching row is used; the query has no ORDER BY, so with several
            ' matches the row picked follows the database's result order.
            If dsnumero.Tables(0).Rows.Count > 0 Then
                Dim dsrow As DataRow = dsnumero.Tables(0).Rows(0)
                If Not IsDBNull(dsrow("sistema")) Then
                    FrmBaixa.CmbSistema.SelectedValue = dsrow("sistema").ToString
                End If
                If Not IsDBNull(dsrow("seqsistema")) Then
                    FrmBaixa.TxtCadastro.Text = dsrow("seqsistema").ToString
                End If
                If Not IsDBNull(dsrow("ano")) Then
                    FrmBaixa.TxtAno.Text = dsrow("ano").ToString
                End If
                If Not IsDBNull(dsrow("mes")) Then
                    FrmBaixa.TxtMes.Text = dsrow("mes").ToString
                End If
                If Not IsDBNull(dsrow("parcela")) Then
                    FrmBaixa.TxtParcela.Text = dsrow("parcela").ToString
                End If
                If Not IsDBNull(dsrow("cddivida")) Then
                    FrmBaixa.TxtCodDivida.Text = dsrow("cddivida").ToString
                End If
                If Not IsDBNull(dsrow("cdsubdivida")) Then
                    FrmBaixa.TxtCodSubDivida.Text = dsrow("cdsubdivida").ToString
                End If
                If Not IsDBNull(dsrow("valor")) Then
                    FrmBaixa.TxtValor.Text = dsrow("valor").ToString
                End If
                If Not IsDBNull(dsrow("vencimento")) Then
                    ' Mid keeps the first ten characters of the date's string form, dropping the
                    ' time part.
                    FrmBaixa.TxtVencimento.Text = Mid(dsrow("vencimento").ToString, 1, 10)
                End If
                If Not IsDBNull(dsrow("contribuinte")) Then
                    ' BuscaContribuinte writes the name itself; this branch only replaces it with
                    ' the not-registered text when the lookup fails.
                    If BuscaContribuinte(dsrow("contribuinte")) = "Erro" Then
                        FrmBaixa.TxtContribuinte.Text = "Contribuinte Não Cadastrado!"
                    End If
                End If
                If Not IsDBNull(dsrow("data_inclusao_divida")) Then
                    ' TxtDivida holds data_inclusao_divida as text, or is empty. Importar passes
                    ' it to CalculaValorSugerido as divida for the fine and interest formulas.
                    FrmBaixa.TxtDivida.Text = Mid(dsrow("data_inclusao_divida").ToString, 1, 10)
                Else
                    FrmBaixa.TxtDivida.Text = ""
                End If
                If Not IsDBNull(dsrow("data_inscricao_divida")) Then
                    ' Only whether data_inscricao_divida is present is kept, as "S" or empty.
                    FrmBaixa.TxtData_Inscricao.Text = "S"
                Else
                    FrmBaixa.TxtData_Inscricao.Text = ""
                End If
                ' Row values go to String parameters, so they arrive as text, and each non-empty
                ' one becomes a filter. A null key column cannot convert to String and ends in
                ' "Erro".
                ConsultaDivida(dsrow("sistema"), dsrow("seqsistema"), dsrow("ano"), dsrow("mes"), dsrow("parcela"), dsrow("cddivida"), dsrow("cdsubdivida"))
            Else
                Return "Erro - Nosso Numero Não Encontrado ou Divida já Baixada"
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Looks up one unpaid bill by its full seven-part key and fills the same form fields as
    ''' BuscaNossoNumero, plus the inscription date in TxtData_Inscricao1, then loads its items.
    ''' With no unpaid row, Rows(0) throws and the result is "Erro"; otherwise it is "".
    ''' </summary>
    Public Function BuscaDivida(ByVal sistema As Integer, ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal coddivida As Integer, ByVal codsubdivida As Integer)
        Try
            Dim dscadastro As New DataSet()
            Dim adaptercadastro As New SqlDataAdapter("Select * from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@cadastro and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@coddivida and cdsubdivida = @codsubdivida  and pagamento is null", conn)
            adaptercadastro.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adaptercadastro.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adaptercadastro.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adaptercadastro.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adaptercadastro.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adaptercadastro.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            adaptercadastro.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            adaptercadastro.Fill(dscadastro)
            Dim rowcadastro As DataRow = dscadastro.Tables(0).Rows(0)
            If Not IsDBNull(rowcadastro("valor")) Then
                FrmBaixa.TxtValor.Text = rowcadastro("valor").ToString
            End If
            If Not IsDBNull(rowcadastro("vencimento")) Then
                FrmBaixa.TxtVencimento.Text = Mid(rowcadastro("vencimento").ToString, 1, 10)
            End If
            If Not IsDBNull(rowcadastro("contribuinte")) Then
                If BuscaContribuinte(rowcadastro("contribuinte")) = "Erro" Then
                    FrmBaixa.TxtContribuinte.Text = "Contribuinte Não Cadastrado!"
                End If
            End If
            If Not IsDBNull(rowcadastro("data_inclusao_divida")) Then
                FrmBaixa.TxtDivida.Text = Mid(rowcadastro("data_inclusao_divida").ToString, 1, 10)
            Else
                FrmBaixa.TxtDivida.Text = ""
            End If
            If Not IsDBNull(rowcadastro("data_inscricao_divida")) Then
                FrmBaixa.TxtData_Inscricao.Text = "S"
            Else
                FrmBaixa.TxtData_Inscricao.Text = ""
            End If
            If Not IsDBNull(rowcadastro("data_inscricao_divida")) Then
                ' TxtData_Inscricao1 gets the date value itself, while TxtData_Inscricao above
                ' only holds "S" or empty.
                FrmBaixa.TxtData_Inscricao1.Text = rowcadastro("data_inscricao_divida")
            Else
                FrmBaixa.TxtData_Inscricao1.Text = ""
            End If
            ConsultaDivida(rowcadastro("sistema"), rowcadastro("seqsistema"), rowcadastro("ano"), rowcadastro("mes"), rowcadastro("parcela"), rowcadastro("cddivida"), rowcadastro("cdsubdivida"))
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Puts the contributor's name into TxtContribuinte and returns "". Returns "Erro" when the
    ''' code has no row, since Rows(0) then throws.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim dscontribuinte As New DataSet()
            Dim adaptercontribuinte As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            adaptercontribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            adaptercontribuinte.Fill(dscontribuinte)
            Dim rowcontribuinte As DataRow = dscontribuinte.Tables(0).Rows(0)
            If Not IsDBNull(rowcontribuinte("nome")) Then
                FrmBaixa.TxtContribuinte.Text = rowcontribuinte("nome").ToString
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Works out the amount due on the payment date and writes correction, fine, interest and the
    ''' total to the form, also pre-filling TxtValorPago with that total. Nothing is added unless
    ''' the payment is after the due date and the value is positive.
    ''' </summary>
    Public Sub CalculaValorSugerido(ByVal Vencimento As Date, ByVal Pagamento As Date, ByVal Valor As Decimal, ByVal divida As String)
        Dim dias As Integer = 0
        Dim correcao As Decimal = 0
        Dim total As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        If Pagamento > Vencimento And Valor > 0 Then
            ' Correction is computed first, and the fine below is computed on value plus
            ' correction.
            correcao = objGeral.CalculaCorrecao(Vencimento, Pagamento, Valor)
            total = Valor + correcao
            ' dias counts calendar days late. A payment one or two days after a due date that fell
            ' on Sunday (Weekday 1) or Saturday (Weekday 7) counts as zero days late. Example: due
            ' Saturday and paid Monday gives dias 2, which is reset to 0.
            dias = DateDiff(DateInterval.Day, Vencimento, Pagamento)
            If dias <= 2 Then
                If Weekday(Vencimento) = 1 Or Weekday(Vencimento) = 7 Then
                    dias = 0
                End If
            End If
            ' The fine is added to the running total before interest, so the interest base depends
            ' on WkAcumulaMulta.
            multa = objGeral.CalculaMulta(Vencimento, Pagamento, total, dias, divida, 0, Valor)
            total += multa
            ' When WkAcumulaMulta starts with "1", interest is computed on value plus correction;
            ' otherwise it is computed on value plus correction plus fine. Example: value 100,
            ' correction 2 and fine 2 give a base of 102 in the first case and 104 in the second.
            If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                juros = objGeral.CalculaJuros(Vencimento, Pagamento, (total - multa), dias, divida, 0)
            Else
                juros = objGeral.CalculaJuros(Vencimento, Pagamento, total, dias, divida, 0)
            End If
            total += juros
        Else
            dias = 0
            correcao = 0
            multa = 0
            juros = 0
            total = Valor
        End If
        FrmBaixa.TxtCorrecao.Text = FormatNumber(correcao, 2)
        FrmBaixa.TxtMulta.Text = FormatNumber(multa, 2)
        FrmBaixa.TxtJuros.Text = FormatNumber(juros, 2)
        FrmBaixa.TxtValorSugerido.Text = FormatNumber(total, 2)
        FrmBaixa.TxtValorPago.Text = FormatNumber(total, 2)
    End Sub
    ''' <summary>
    ''' Settles the totals from the amount actually paid and spreads each component over the item
    ''' rows in proportion to their value. A payment below the bill value drops correction, fine and
    ''' interest and turns the shortfall into discount. A payment below the suggested value turns
    ''' the gap into discount. Anything above the suggested value goes to outros.
    ''' </summary>
    Public Sub CalculaGeral(ByVal Valor As Decimal, ByVal ValorSugerido As Decimal, ByVal ValorPago As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal desconto As Decimal)
        Dim outros As Decimal = 0
        If ValorPago < Valor Then
            correcao = 0
            multa = 0
            juros = 0
            FrmBaixa.TxtCorrecao.Text = "0,00"
            FrmBaixa.TxtMulta.Text = "0,00"
            FrmBaixa.TxtJuros.Text = "0,00"
        End If
        ' Examples with Valor 100 and ValorSugerido 110: paying 90 gives desconto 10 with all
        ' additions zero; paying 105 gives desconto 5; paying 115 gives outros 5 and desconto 0.
        If ValorPago < Valor Then
            If ValorPago < ValorSugerido Then
                desconto = Valor - ValorPago
            Else
                desconto = 0
            End If
        Else
            If ValorPago < ValorSugerido Then
                desconto = ValorSugerido - ValorPago
            Else
                desconto = 0
            End If
        End If
        If ValorPago > ValorSugerido Then
            outros = (ValorPago - ValorSugerido)
        Else
            outros = 0
        End If
        FrmBaixa.TxtDesconto.Text = FormatNumber(desconto, 2)
        FrmBaixa.TxtOutros.Text = FormatNumber(outros, 2)
        ' Each component is either spread proportionally and then corrected for rounding, or set
        ' to zero in every row. Correction, fine and interest are placed before the discount
        ' because the discount split reads them from the rows.
        If correcao <> 0 Then
            Call CalculaCorrecao(Valor, correcao)
            Call VerificaCorrecao(correcao)
        Else
            For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
                row.Cells("correcao").Value = "0,00"
            Next
        End If
        'multa
        If multa <> 0 Then
            Call CalculaMulta(Valor, multa)
            Call VerificaMulta(multa)
        Else
            For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
                row.Cells("multa").Value = "0,00"
            Next
        End If
        'juros
        If juros <> 0 Then
            Call CalculaJuros(Valor, juros)
            Call VerificaJuros(juros)
        Else
            For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
                row.Cells("juros").Value = "0,00"
            Next
        End If
        'desconto
        If desconto <> 0 Then
            Dim cor As Decimal
            ' The discount is spread over each item's full total, so its base is value plus all
            ' additions. Example: value 100, correcao 2, multa 2, juros 1 and outros 0 give cor
            ' 105.
            cor = Valor + correcao + juros + multa + outros
            Call CalculaDesconto(cor, desconto)
            Call VerificaDesconto(desconto, cor, ValorPago)
        Else
            For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
                row.Cells("desconto").Value = "0,00"
            Next
        End If
        'outros
        If outros <> 0 Then
            Call CalculaOutros(Valor, outros)
            Call VerificaOutros(outros)
        Else
            For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
                row.Cells("outros").Value = "0,00"
            Next
        End If
    End Sub
    ''' <summary>
    ''' Makes the per-row corrections add up exactly to the total by charging the rounding
    ''' difference to the first row. Example: three items of 100 sharing 1,00 get 0,33 each, summing
    ''' to 0,99, so row 0 becomes 0,34.
    ''' </summary>
    Public Sub VerificaCorrecao(ByVal correcao As Decimal)
        Dim total As Decimal = 0
        Dim diferenca As Decimal = 0
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            total += row.Cells("correcao").Value
        Next
        If total <> correcao Then
            diferenca = total - correcao
            FrmBaixa.GridItens.Rows(0).Cells("correcao").Value -= diferenca
        End If
    End Sub
    ''' <summary>
    ''' Same rounding reconciliation as VerificaCorrecao, applied to the fine column and adjusting
    ''' only row 0.
    ''' </summary>
    Public Sub VerificaMulta(ByVal multa As Decimal)
        Dim total As Decimal = 0
        Dim diferenca As Decimal = 0
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            total += row.Cells("multa").Value
        Next
        If total <> multa Then
            diferenca = total - multa
            FrmBaixa.GridItens.Rows(0).Cells("multa").Value -= diferenca
        End If
    End Sub
    ''' <summary>
    ''' Same rounding reconciliation, applied to the interest column.
    ''' </summary>
    Public Sub VerificaJuros(ByVal juros As Decimal)
        Dim total As Decimal = 0
        Dim diferenca As Decimal = 0
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            total += row.Cells("juros").Value
        Next
        If total <> juros Then
            diferenca = total - juros
            FrmBaixa.GridItens.Rows(0).Cells("juros").Value -= diferenca
        End If
    End Sub
    ''' <summary>
    ''' Reassigns the discount first to rows that carry additions, giving each row at most its
    ''' correction plus fine plus interest plus outros until the discount runs out. It then adjusts
    ''' row 0 so the column sums to desconto. Rows skipped by the first pass keep the proportional
    ''' value from CalculaDesconto. Example: desconto 5 over rows with additions 3 and 4 gives 3 and
    ''' 2.
    ''' </summary>
    Public Sub VerificaDesconto(ByVal desconto As Decimal, ByVal valor As Decimal, ByVal valorpago As Decimal)
        Dim total As Decimal = 0
        Dim diferenca As Decimal = 0
        Dim desc As Decimal = 0
        desc = desconto
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            If desc > 0 Then
                total = CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) + CDec(row.Cells("outros").Value)
                If total <> 0 Then
                    If total > desc Then
                        row.Cells("desconto").Value = desc
                        desc = 0
                    Else
                        row.Cells("desconto").Value = total
                        desc = desc - total
                    End If
                End If

            End If
        Next
        ' The second pass reconciles the mix of reassigned and proportional values, putting the
        ' whole difference on row 0.
        total = 0

        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            total += row.Cells("desconto").Value
        Next
        If total <> desconto Then
            diferenca = total - desconto
            FrmBaixa.GridItens.Rows(0).Cells("desconto").Value -= diferenca
        End If
    End Sub
    ''' <summary>
    ''' Same rounding reconciliation, applied to the outros column.
    ''' </summary>
    Public Sub VerificaOutros(ByVal outros As Decimal)
        Dim total As Decimal = 0
        Dim diferenca As Decimal = 0
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            total += row.Cells("outros").Value
        Next
        If total <> outros Then
            diferenca = total - outros
            FrmBaixa.GridItens.Rows(0).Cells("outros").Value -= diferenca
        End If
    End Sub
    ''' <summary>
    ''' Splits the correction over the items by each item's share of the bill value. Example: valor
    ''' 200 with correcao 10 gives 5 percent, so items of 120 and 80 get 6,00 and 4,00. valor must
    ''' be nonzero, since the percentage divides by it.
    ''' </summary>
    Public Sub CalculaCorrecao(ByVal valor As Decimal, ByVal correcao As Decimal)
        Dim porcentagem As Decimal = 0
        Dim valordesc As Decimal = 0
        Dim valoritem As Decimal = 0
        porcentagem = (correcao * 100) / (valor)
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            valoritem = row.Cells("valor").Value
            valordesc = Math.Round(((valoritem / 100) * porcentagem), 2)
            row.Cells("correcao").Value = FormatNumber(valordesc, 2)
        Next
    End Sub
    ''' <summary>
    ''' Same proportional split for the fine; the two-place rounding of each row is corrected
    ''' afterwards by VerificaMulta.
    ''' </summary>
    Public Sub CalculaMulta(ByVal valor As Decimal, ByVal multa As Decimal)
        Dim porcentagem As Decimal = 0
        Dim valordesc As Decimal = 0
        Dim valoritem As Decimal = 0
        porcentagem = (multa * 100) / (valor)
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            valoritem = row.Cells("valor").Value
            valordesc = Math.Round(((valoritem / 100) * porcentagem), 2)
            row.Cells("multa").Value = FormatNumber(valordesc, 2)
        Next
    End Sub
    ''' <summary>
    ''' Same proportional split for interest, reconciled afterwards by VerificaJuros.
    ''' </summary>
    Public Sub CalculaJuros(ByVal valor As Decimal, ByVal juros As Decimal)
        Dim porcentagem As Decimal = 0
        Dim valordesc As Decimal = 0
        Dim valoritem As Decimal = 0
        porcentagem = (juros * 100) / (valor)
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            valoritem = row.Cells("valor").Value
            valordesc = Math.Round(((valoritem / 100) * porcentagem), 2)
            row.Cells("juros").Value = FormatNumber(valordesc, 2)
        Next
    End Sub
    ''' <summary>
    ''' Spreads the discount by each row's value plus the correction, fine, interest and outros
    ''' already in that row, instead of by value alone. Example: desconto 5 over cor 105 gives about
    ''' 4.76 percent, so a row totalling 63 gets 3,00.
    ''' </summary>
    Public Sub CalculaDesconto(ByVal valor As Decimal, ByVal desconto As Decimal)
        Dim porcentagem As Decimal = 0
        Dim valordesc As Decimal = 0
        Dim valtotal As Decimal = 0
        porcentagem = (desconto * 100) / (valor)
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            valtotal = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) + CDec(row.Cells("outros").Value)
            valordesc = Math.Round(((valtotal / 100) * porcentagem), 2)
            row.Cells("desconto").Value = FormatNumber(valordesc, 2)
        Next
    End Sub
    ''' <summary>
    ''' Same proportional split for outros by item value, reconciled afterwards by VerificaOutros.
    ''' </summary>
    Public Sub CalculaOutros(ByVal valor As Decimal, ByVal outros As Decimal)
        Dim porcentagem As Decimal = 0
        Dim valordesc As Decimal = 0
        Dim valoritem As Decimal = 0
        porcentagem = (outros * 100) / (valor)
        For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
            valoritem = row.Cells("valor").Value
            valordesc = Math.Round(((valoritem / 100) * porcentagem), 2)
            row.Cells("outros").Value = FormatNumber(valordesc, 2)
        Next
    End Sub
    ''' <summary>
    ''' Writes each grid row's amounts to the matching tb_cadastro_financeiro_seq item, found by the
    ''' bill key plus tributo, and stamps the payment date. valor_pago receives the item's value,
    ''' with discount and additions stored in their own columns. Returns "" or "Erro".
    ''' </summary>
    Public Function GravaPamentoSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal pagamento As Date)
        Dim tributo As Integer = 0
        Dim valor As Decimal = 0
        Dim desconto As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim outros As Decimal = 0
        Try
            For Each row As DataGridViewRow In FrmBaixa.GridItens.Rows
                ' Cells hold formatted text here, converted to Integer and Decimal with the
                ' current culture when assigned.
                tributo = row.Cells("tributo").Value
                valor = row.Cells("valor").Value
                desconto = row.Cells("desconto").Value
                correcao = row.Cells("correcao").Value
                multa = row.Cells("multa").Value
                juros = row.Cells("juros").Value
                outros = row.Cells("outros").Value
                Dim SqlCmd As New SqlCommand("", conn)
                SqlCmd.CommandText = "update tb_cadastro_financeiro_seq set valor_pago=@valor_pago,valor_desconto=@valor_desconto,valor_juros=@valor_juros,valor_multa=@valor_multa,valor_correcao=@valor_correcao,valor_outros=@valor_outros,pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
                SqlCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                SqlCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                SqlCmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                SqlCmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                SqlCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                SqlCmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                SqlCmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                SqlCmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                SqlCmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor
                SqlCmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = desconto
                SqlCmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = juros
                SqlCmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = multa
                SqlCmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = correcao
                SqlCmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = outros
                SqlCmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                If conn.State = 0 Then
                    conn.Open()
                End If
                ' Each row is its own statement with no transaction, so an error partway through
                ' returns "Erro" with the earlier rows already written; Importar then only shows a
                ' message.
                SqlCmd.ExecuteNonQuery()
                conn.Close()
                SqlCmd = Nothing
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
