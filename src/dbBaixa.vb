Imports System.Data.SqlClient

''' <summary>
''' Drives the payment screen frmBaixa directly: its methods read and write the form's text boxes,
''' combos and item grid instead of returning data. Each database call opens the shared conn when it
''' is closed and closes it afterwards. Importar is the end-to-end path; the Busca, Calcula and
''' Verifica methods are its steps and assume the grid already holds one row per tax item.
''' </summary>
Public Class dbBaixa
    ''' <summary>
    ''' Supplies the correction, fine and interest calculations and the write of the bill-level
    ''' payment row, used by CalculaValorSugerido and Importar.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Loads every financial row for one debt code into the given grid and sizes its nine columns
    ''' by position, so the widths below follow the column order of the SELECT. The outer Try has an
    ''' empty Catch, so any failure, including a missing table after a failed Fill, leaves the grid
    ''' unchanged without a message.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)
        Try
            Dim ds As New DataSet
            Dim strSQL As String = "SELECT sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento FROM tb_cadastro_financeiro WHERE cod_divida = @codigo ORDER BY sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"

            Dim cmd As New SqlCommand(strSQL, conn)
            Try
                ' A State of 0 is ConnectionState.Closed.
                If conn.State = 0 Then conn.Open()

                ' The string is converted to BigInt only when the command runs, so non-numeric
                ' text fails inside Fill and reaches the generic Catch below, which shows a
                ' message box.
                cmd.Parameters.Add("codigo", SqlDbType.BigInt).Value = parametro

                Dim da As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex1 As Exception
                MsgBox(ex1.Message)
            Finally
                ' Runs whether Fill succeeded or not, so the shared connection is left closed for
                ' the next method.
                conn.Close()
                cmd.Dispose()

            End Try

            ' DataMember takes the name of the table Fill created; if Fill threw, the DataSet has
            ' no table and the indexing fails into the outer empty Catch.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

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
    ''' Returns the desconto_unica value for the given exercise and system as an Object. When no row
    ''' matches, ExecuteScalar yields Nothing, which becomes 0 in the Decimal; a NULL column cannot
    ''' be assigned and throws. There is no Try, so errors go to the caller.
    ''' </summary>
    Public Function BuscaVencimento(ByVal exercicio As Integer, ByVal sistema As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim desconto As Decimal
        cmd.CommandText = "select desconto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema = @sistema"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        desconto = cmd.ExecuteScalar()
        conn.Close()

        Return desconto
    End Function

    ''' <summary>
    ''' Returns desconto_parcela_unica for the exercise as text. Any exception, including a NULL
    ''' value that cannot become a String, returns "Não"; when no row matches, ExecuteScalar gives
    ''' Nothing and that is what is returned.
    ''' </summary>
    Public Function BuscaDesconto(ByVal exercicio As Integer)
        Try
            Dim valor As String = ""
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "select desconto_parcela_unica from tb_parametros WHERE exercicio = @exercicio"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            valor = cmd.ExecuteScalar()
            conn.Close()

            Return valor
        Catch ex As Exception
            Return "Não"
        End Try
    End Function

    ''' <summary>
    ''' Settles one bank slip end to end. It loads the bill for the slip number onto the screen and
    ''' can check the slip's original value. It then computes correction, fine, interest, discount
    ''' and overpayment and spreads them over the grid items. Finally it writes the bill row, the
    ''' item rows and, for parcela 0, the later installments. Returns "" on success, an error text
    ''' otherwise, or "Erro" after showing any exception.
    ''' </summary>
    Public Function Importar(ByVal nossonumero As Double, ByVal pagamento As Date, ByVal credito As Date, ByVal valor_pago As Decimal, ByVal banco As String, ByVal valor_original As Decimal, ByVal ver_valor As String, ByVal vencimento As String, ByVal tipo_baixa As String, ByVal wsobrescrever As String)
        Try
            Dim retorno As String = ""

            Dim parcela As Integer = 0

            ' Reloads the system combo first so the sistema value that BuscaNossoNumero assigns to
            ' it can be selected.
            AlimentaSistema()

            ' Must run before the lookup: BuscaNossoNumero only writes fields whose column is not
            ' NULL, so without clearing, values from the previous slip would carry into this
            ' settlement.
            Limpar()

            retorno = BuscaNossoNumero(nossonumero, vencimento, valor_original, wsobrescrever, ver_valor)

            ' Any text from the lookup, such as the not-found message or "Erro", skips every
            ' calculation and write and is returned as is.
            If retorno = "" Then
                ' A bill with cddivida 0 whose year is at or after the current exercise
                ' WkExercicio is exempt from the value check below. These CInt calls rely on the
                ' lookup having filled both boxes, which Limpar otherwise leaves empty.
                If CInt(frmBaixa.TxtCodDivida.Text) = 0 And CInt(frmBaixa.TxtAno.Text) >= WkExercicio Then
                    ver_valor = "N"

                End If

                ' Compares the slip's original value with the bill value only when a value was
                ' supplied and the check is not turned off. On a mismatch the operator must type a
                ' fixed code. Any other entry, including the empty string InputBox returns on
                ' Cancel, ends with "valor diferente" and nothing written.
                If valor_original <> 0 And ver_valor <> "N" Then
                    If CDec(frmBaixa.TxtValor.Text) <> valor_original Then
                        Dim digite As String = InputBox("Valor original diferente da guia, digite uma senha para continuar: ")
                        If digite <> CStr(My.Settings.SenhaLiberacao) Then
                            retorno = "valor diferente"
                            GoTo div
                        End If
                    End If
                End If

                ' The test is on the exact text Limpar writes. While the bill value still reads
                ' "0,00", no charges are computed, and correction, fine and interest keep Limpar's
                ' zeros.
                If frmBaixa.TxtValor.Text <> "0,00" Then
                    ' Calcula valor sugerido
                    CalculaValorSugerido(CDate(frmBaixa.TxtVencimento.Text), pagamento, CDec(frmBaixa.TxtValor.Text), frmBaixa.TxtDivida.Text)
                    CalculaGeral(CDec(frmBaixa.TxtValor.Text), CDec(frmBaixa.TxtValorSugerido.Text), valor_pago, CDec(frmBaixa.TxtCorrecao.Text), CDec(frmBaixa.TxtMulta.Text), CDec(frmBaixa.TxtJuros.Text), CDec(frmBaixa.TxtDesconto.Text))

                    ' CalculaGeral recomputes the discount by its own rules and rewrites the
                    ' correction, fine and interest boxes only to zero them when less than the value
                    ' is paid, so this second call gives the same grid and totals. A bill of value 0
                    ' is not shared out, as its items would be divided by that value.
                    CalculaGeral(CDec(frmBaixa.TxtValor.Text), CDec(frmBaixa.TxtValorSugerido.Text), valor_pago, CDec(frmBaixa.TxtCorrecao.Text), CDec(frmBaixa.TxtMulta.Text), CDec(frmBaixa.TxtJuros.Text), CDec(frmBaixa.TxtDesconto.Text))
                End If

                ' Writes the bill-level row with the amount actually paid (valor_pago, not the
                ' suggested value) and the totals now in the text boxes; the result is compared
                ' with "Erro" below.
                retorno = objGeral.GravarPagamentoFinanceiro(CInt(frmBaixa.CmbSistema.SelectedValue), CDbl(frmBaixa.TxtCadastro.Text), CInt(frmBaixa.TxtAno.Text), CInt(frmBaixa.TxtMes.Text), CInt(frmBaixa.TxtParcela.Text), _
                        CInt(frmBaixa.TxtCodDivida.Text), CInt(frmBaixa.TxtCodSubDivida.Text), valor_pago, CDec(frmBaixa.TxtDesconto.Text), CDec(frmBaixa.TxtJuros.Text), _
                        CDec(frmBaixa.TxtMulta.Text), CDec(frmBaixa.TxtCorrecao.Text), CDec(frmBaixa.TxtOutros.Text), pagamento, CInt(banco), WkCodUsuario, credito, _
                            CDec(frmBaixa.TxtValorSugerido.Text), CInt(tipo_baixa), CDate(frmBaixa.TxtVencimento.Text), CStr(nossonumero), 0, "individual", 0)

                ' When the bill row fails, the per-item update is skipped, and so is the parcela 0
                ' step below.
                If retorno = "Erro" Then
                    MsgBox("Erro na gravação do financeiro, contate o suporte técnico urgente!")
                Else
                    ' Copies each grid row's split onto its item row; a non-empty result means at
                    ' least one item update threw.
                    retorno = GravaPamentoSeq(CInt(frmBaixa.CmbSistema.SelectedValue), CDbl(frmBaixa.TxtCadastro.Text), CInt(frmBaixa.TxtAno.Text), CInt(frmBaixa.TxtMes.Text), CInt(frmBaixa.TxtParcela.Text), CInt(frmBaixa.TxtCodDivida.Text), CInt(frmBaixa.TxtCodSubDivida.Text), pagamento)
                    If retorno <> "" Then
                        MsgBox("Erro crítico no pagamento do seqsistema, entre em contato com o suporte técnico urgente!")
                    End If
                End If
                ' Parcela 0 is the single-payment slip. Passing 0 makes GravaPagamentoParcelas'
                ' "parcela greater than" filter match every numbered installment of the same year
                ' and debt, so those get the same payment date. Its result replaces retorno.
                parcela = CInt(frmBaixa.TxtParcela.Text)
                If parcela = 0 And retorno = "" Then
                    retorno = GravaPagamentoParcelas(pagamento, CInt(frmBaixa.CmbSistema.SelectedValue), CDbl(frmBaixa.TxtCadastro.Text), CInt(frmBaixa.TxtAno.Text), CInt(frmBaixa.TxtMes.Text), CInt(frmBaixa.TxtParcela.Text), CInt(frmBaixa.TxtCodDivida.Text), CInt(frmBaixa.TxtCodSubDivida.Text))
                End If
            End If
' Reached both after a normal settlement and by the jump from the value check, so retorno holds
' either the write result or "valor diferente".
div:
100:        Return retorno
        Catch ex As Exception
            ' Any exception, for example a CInt or CDec on an empty box, shows its message and
            ' returns "Erro"; writes already done stay in place.
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Stamps the payment date on the installments after the given one, first on their tax-item
    ''' rows, then on the bill rows. Both updates match sistema, seqsistema, ano, cddivida and
    ''' cdsubdivida, require parcela greater than the argument and skip bills with
    ''' data_inclusao_divida set; mes is accepted but used in neither filter. Only the date is set,
    ''' no amounts. Example: parcela 0 with installments 1 to 10 of that year marks all ten.
    ''' </summary>
    Public Function GravaPagamentoParcelas(ByVal pagamento As Date, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Try
            Dim cmd As New SqlCommand("", conn)

            ' The item rows are filtered through a join to their bill row on the full seven-column
            ' key, so the parcela and data_inclusao_divida conditions are those of the bill.
            cmd.CommandText = "update tb_cadastro_financeiro_seq set tb_cadastro_financeiro_seq.pagamento = @pagamento from tb_cadastro_financeiro_seq inner join tb_cadastro_financeiro on tb_cadastro_financeiro_seq.sistema = tb_cadastro_financeiro.sistema and tb_cadastro_financeiro_seq.seqsistema = tb_cadastro_financeiro.seqsistema and tb_cadastro_financeiro_seq.ano = tb_cadastro_financeiro.ano and tb_cadastro_financeiro_seq.mes = tb_cadastro_financeiro.mes and tb_cadastro_financeiro_seq.parcela = tb_cadastro_financeiro.parcela and tb_cadastro_financeiro_seq.cddivida = tb_cadastro_financeiro.cddivida and tb_cadastro_financeiro_seq.cdsubdivida = tb_cadastro_financeiro.cdsubdivida where tb_cadastro_financeiro.sistema=@sistema and tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano and tb_cadastro_financeiro.parcela>@parcela and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.data_inclusao_divida is null"

            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

            If conn.State = 0 Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            cmd = Nothing

            ' The two updates are separate commands with no transaction; if this second one
            ' throws, the first stays applied and "Erro" is returned.
            Dim cmd1 As New SqlCommand("", conn)

            cmd1.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_inclusao_divida is null"

            cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd1.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

            If conn.State = 0 Then conn.Open()
            cmd1.ExecuteNonQuery()
            conn.Close()

            cmd = Nothing

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Looks for a paid row with the full key. With Select *, ExecuteScalar returns the first
    ''' column of the first matching row, converted to Integer. With no paid row it returns Nothing,
    ''' which becomes 0. There is no Try, so errors go to the caller.
    ''' </summary>
    Public Function VerificaPagamento(ByVal sistema As Integer, ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal coddivida As Integer, ByVal codsubdivida As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim pagto As Integer
        cmd.CommandText = "Select * from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@cadastro and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@coddivida and cdsubdivida = @codsubdivida and not pagamento is null"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
        cmd.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        pagto = cmd.ExecuteScalar()
        conn.Close()

        Return pagto
    End Function

    ''' <summary>
    ''' Resets every field of the payment screen for a new slip. The "0,00" text in the amount boxes
    ''' is what Importar tests and what its CDec calls read when nothing was calculated.
    ''' </summary>
    Public Sub Limpar()
        frmBaixa.TxtNossoNumero.Text = ""
        frmBaixa.CmbSistema.SelectedValue = -1
        frmBaixa.CmbBanco.SelectedValue = -1
        frmBaixa.TxtCadastro.Text = ""
        frmBaixa.TxtAno.Text = ""
        frmBaixa.TxtMes.Text = ""
        frmBaixa.TxtParcela.Text = ""
        frmBaixa.TxtCodDivida.Text = ""
        frmBaixa.TxtCodSubDivida.Text = ""
        frmBaixa.TxtContribuinte.Text = ""
        frmBaixa.TxtValor.Text = "0,00"
        frmBaixa.TxtVencimento.Text = ""

        frmBaixa.TxtPagamento.Value = Now
        frmBaixa.TxtData_Credito.Value = Now
        frmBaixa.TxtValorSugerido.Text = "0,00"
        frmBaixa.TxtValorPago.Text = "0,00"
        frmBaixa.TxtCorrecao.Text = "0,00"
        frmBaixa.TxtMulta.Text = "0,00"
        frmBaixa.TxtJuros.Text = "0,00"
        frmBaixa.TxtDesconto.Text = "0,00"
        frmBaixa.TxtOutros.Text = "0,00"
        frmBaixa.TxtData_Inscricao.Text = ""
        frmBaixa.TxtData_Inscricao1.Text = ""

        frmBaixa.GroupDivida.Enabled = True

        ' The grid is filled row by row in ConsultaDivida rather than bound to a source, which is
        ' what allows Rows.Clear here.
        frmBaixa.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Same reset as Limpar, except that the bank combo and TxtData_Inscricao1 keep their current
    ''' values.
    ''' </summary>
    Public Sub Limpar1()
        frmBaixa.TxtNossoNumero.Text = ""
        frmBaixa.CmbSistema.SelectedValue = -1
        frmBaixa.TxtCadastro.Text = ""
        frmBaixa.TxtAno.Text = ""
        frmBaixa.TxtMes.Text = ""
        frmBaixa.TxtParcela.Text = ""
        frmBaixa.TxtCodDivida.Text = ""
        frmBaixa.TxtCodSubDivida.Text = ""
        frmBaixa.TxtContribuinte.Text = ""
        frmBaixa.TxtValor.Text = "0,00"
        frmBaixa.TxtVencimento.Text = ""

        frmBaixa.TxtPagamento.Value = Now
        frmBaixa.TxtData_Credito.Value = Now
        frmBaixa.TxtValorSugerido.Text = "0,00"
        frmBaixa.TxtValorPago.Text = "0,00"
        frmBaixa.TxtCorrecao.Text = "0,00"
        frmBaixa.TxtMulta.Text = "0,00"
        frmBaixa.TxtJuros.Text = "0,00"
        frmBaixa.TxtDesconto.Text = "0,00"
        frmBaixa.TxtOutros.Text = "0,00"

        frmBaixa.GroupDivida.Enabled = True

        frmBaixa.GridItens.Rows.Clear()

        frmBaixa.TxtData_Inscricao.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the system combo with "codigo - descricao" as display and codigo as value. CAST to
    ''' varchar(max) keeps the whole description in the display. Fill opens and closes the
    ''' connection itself, and errors leave the combo unchanged without a message.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As SqlDataAdapter
            Dim ds As DataSet

            da = New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            ds = New DataSet

            da.Fill(ds)

            frmBaixa.CmbSistema.DataSource = ds.Tables(0).DefaultView

            frmBaixa.CmbSistema.DisplayMember = "coluna12"
            frmBaixa.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the item grid for one bill from its tax-item rows. Filters are added only for
    ''' non-empty arguments. The parameter block below adds exactly the same names under the same
    ''' tests, so every placeholder in the SQL has a value.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal sistema As Integer, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String)
        Try
            Dim da4 As SqlDataAdapter
            Dim ds4 As New DataSet
            Dim strSQL1 As String
            Dim valor_pagoA As Decimal

            strSQL1 = "Select ano,tributo,valor,data_cancelamento from tb_cadastro_financeiro_seq where sistema = @sistema"
            If cadastro <> "" Then
                strSQL1 += " and seqsistema = @cadastro"
            End If
            If ano <> "" Then
                strSQL1 += " and ano = @ano"
            End If
            If mes <> "" Then
                strSQL1 += " and mes = @mes"
            End If
            If parcela <> "" Then
                strSQL1 += " and parcela = @parcela"
            End If
            If coddivida <> "" Then
                strSQL1 += " and cddivida = @coddivida"
            End If
            If codsubdivida <> "" Then
                strSQL1 += " and cdsubdivida = @codsubdivida"
            End If

            da4 = New SqlDataAdapter(strSQL1, conn)

            da4.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema

            If cadastro <> "" Then
                da4.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                da4.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                da4.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                da4.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                da4.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                da4.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            da4.Fill(ds4)
            ' Cleared before the loop so a repeated lookup does not append to the previous bill's
            ' rows.
            frmBaixa.GridItens.Rows.Clear()
            For Each drow As DataRow In ds4.Tables(0).Rows
                ' A cancelled item is not listed; its value is subtracted from the bill total on
                ' screen instead. Example: TxtValor 150,00 with a cancelled item of 30,00 becomes
                ' 120,00, so the total matches the sum of the listed items.
                If Not IsDBNull(drow("data_cancelamento")) Then
                    valor_pagoA = CDec(frmBaixa.TxtValor.Text)
                    valor_pagoA = valor_pagoA - (CDbl(drow("valor").ToString))

                    frmBaixa.TxtValor.Text = FormatNumber(valor_pagoA, 2)
                Else

                    Dim row As New DataGridViewRow

                    Dim cell0 As New DataGridViewTextBoxCell()

                    cell0.Value = drow("tributo").ToString

                    row.Cells.Add(cell0)

                    Dim cell0A As New DataGridViewTextBoxCell()

                    ' The description is looked up for the current exercise WkExercicio, not for
                    ' the bill's year. If the lookup throws, the loop ends and the exception goes
                    ' to the caller.
                    cell0A.Value = BuscaTributo(WkExercicio, sistema, CInt(drow("tributo").ToString))

                    row.Cells.Add(cell0A)

                    Dim cell As New DataGridViewTextBoxCell()

                    cell.Value = drow("valor").ToString

                    row.Cells.Add(cell)

                    ' The five amount cells start at "0,00" and fill the grid's remaining columns
                    ' in order; the Calcula and Verifica methods later find them by column name.
                    Dim cell1 As New DataGridViewTextBoxCell()

                    cell1.Value = "0,00"

                    row.Cells.Add(cell1)

                    Dim cell2 As New DataGridViewTextBoxCell()

                    cell2.Value = "0,00"

                    row.Cells.Add(cell2)

                    Dim cell3 As New DataGridViewTextBoxCell()

                    cell3.Value = "0,00"
                    row.Cells.Add(cell3)

                    Dim cell4 As New DataGridViewTextBoxCell()

                    cell4.Value = "0,00"
                    row.Cells.Add(cell4)

                    Dim cell5 As New DataGridViewTextBoxCell()

                    cell5.Value = "0,00"
                    row.Cells.Add(cell5)

                    frmBaixa.GridItens.Rows.Add(row)

                    row = Nothing
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns the tax description, or Nothing when no row matches; a NULL description cannot be
    ''' assigned to the String and throws. There is no Try, so failures reach the caller.
    ''' </summary>
    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim trib As String
        cmd.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        trib = cmd.ExecuteScalar()
        conn.Close()

        Return trib
    End Function

    ''' <summary>
    ''' Fills the bank combo with "banco - agencia - descricao" sorted by description and keyed by
    ''' id. Under SQL Server's default null concatenation, a NULL in any of the three columns makes
    ''' that bank's whole display text NULL.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim da As SqlDataAdapter
            Dim ds As DataSet

            da = New SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            ds = New DataSet

            da.Fill(ds)

            frmBaixa.CmbBanco.DataSource = ds.Tables(0).DefaultView

            frmBaixa.CmbBanco.DisplayMember = "nomeadd"
            frmBaixa.CmbBanco.ValueMember = "id"

        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first bill carrying the slip number and copies its key, value, due date,
    ''' contributor and debt dates onto the screen, then rebuilds the item grid. Returns "" on
    ''' success, the not-found text when no row qualifies, or "Erro" on any exception.
    ''' </summary>
    Public Function BuscaNossoNumero(ByVal nossonumero As Double, ByVal vencimento As String, ByVal valor_origem As Decimal, ByVal sobrescrever As String, ByVal ver_valor As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String = ""

            strsql = "Select * from tb_cadastro_financeiro where nossonumero = @nossonumero"
            ' For WkCodFirma 60 with a due date given, the due date must match as well; every
            ' other case goes by the slip number, with the optional filters below.
            If WkCodFirma = 60 And vencimento <> "" Then
                strsql = "Select * from tb_cadastro_financeiro where nossonumero = @nossonumero and vencimento=@vencimento"
                ' With an empty sobrescrever only unpaid bills are found; any other value also
                ' returns bills that already have a payment date.
                If sobrescrever = "" Then
                    strsql += " and pagamento is null"
                End If
            Else
                strsql = "Select * from tb_cadastro_financeiro where nossonumero = @nossonumero "
                If sobrescrever = "" Then
                    strsql += " and pagamento is null"
                End If
                ' For WkCodFirma 113 with ver_valor empty, the bill value must equal the slip's
                ' original value, except that parcela 0 rows always pass.
                If WkCodFirma = 113 And ver_valor = "" Then
                    strsql += " and (valor=@valor or parcela=0)"
                End If
            End If

            Dim da As SqlDataAdapter

            da = New SqlDataAdapter(strsql, conn)

            da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            ' Each parameter is added under the same condition that added its placeholder above,
            ' so the command never has an unbound or extra name.
            If WkCodFirma = 113 And ver_valor = "" Then
                da.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor_origem
            End If
            If WkCodFirma = 60 And vencimento <> "" Then
                da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            End If
            da.Fill(ds)
            ' Only the first returned row is used; the query has no ORDER BY, so with several
            ' matches the server decides which one.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim drow As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(drow("sistema")) Then
                    frmBaixa.CmbSistema.SelectedValue = drow("sistema")
                End If
                If Not IsDBNull(drow("seqsistema")) Then
                    frmBaixa.TxtCadastro.Text = drow("seqsistema").ToString
                End If
                If Not IsDBNull(drow("ano")) Then
                    frmBaixa.TxtAno.Text = drow("ano").ToString
                End If
                If Not IsDBNull(drow("mes")) Then
                    frmBaixa.TxtMes.Text = drow("mes").ToString
                End If
                If Not IsDBNull(drow("parcela")) Then
                    frmBaixa.TxtParcela.Text = drow("parcela").ToString
                End If
                If Not IsDBNull(drow("cddivida")) Then
                    frmBaixa.TxtCodDivida.Text = drow("cddivida").ToString
                End If
                If Not IsDBNull(drow("cdsubdivida")) Then
                    frmBaixa.TxtCodSubDivida.Text = drow("cdsubdivida").ToString
                End If
                If Not IsDBNull(drow("valor")) Then
                    frmBaixa.TxtValor.Text = drow("valor").ToString
                End If
                If Not IsDBNull(drow("vencimento")) Then
                    ' Keeps the first ten characters of the date's text, which under a dd/MM/yyyy
                    ' culture is the date without its time part; Importar later reads it back with
                    ' CDate.
                    frmBaixa.TxtVencimento.Text = Mid(drow("vencimento").ToString, 1, 10)
                End If
                If Not IsDBNull(drow("contribuinte")) Then
                    ' On success BuscaContribuinte writes the name itself; on failure the box
                    ' shows the not-registered text. A NULL contributor leaves the box as Limpar
                    ' cleared it.
                    If BuscaContribuinte(CInt(drow("contribuinte"))) = "Erro" Then
                        frmBaixa.TxtContribuinte.Text = "Contribuinte Não Cadastrado!"
                    End If
                End If

                ' TxtDivida carries the debt-inclusion date, or empty, and Importar passes it on
                ' to CalculaValorSugerido.
                If Not IsDBNull(drow("data_inclusao_divida")) Then
                    frmBaixa.TxtDivida.Text = Mid(drow("data_inclusao_divida").ToString, 1, 10)
                Else
                    frmBaixa.TxtDivida.Text = ""
                End If

                ' Only the flag "S" is shown here; BuscaDivida also shows the date itself in
                ' TxtData_Inscricao1.
                If Not IsDBNull(drow("data_inscricao_divida")) Then
                    frmBaixa.TxtData_Inscricao.Text = "S"
                Else
                    frmBaixa.TxtData_Inscricao.Text = ""
                End If

                ' Uses the row's own key columns, so the grid matches the bill just loaded even if
                ' a box above was skipped for a NULL column.
                ConsultaDivida(drow("sistema"), drow("seqsistema"), drow("ano"), drow("mes"), drow("parcela"), drow("cddivida"), drow("cdsubdivida"))
            Else
                ' Both a missing slip and one already paid produce this text, since the unpaid
                ' filter is part of the query when sobrescrever is empty.
                Return "Erro - Nosso Numero Não Encontrado ou Divida já Baixada"
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Loads an unpaid bill by its full key and writes its value, due date, contributor and debt
    ''' fields, but not the key boxes, then rebuilds the grid. With no match, Rows(0) throws and the
    ''' result is "Erro"; success returns "".
    ''' </summary>
    Public Function BuscaDivida(ByVal sistema As Integer, ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal coddivida As Integer, ByVal codsubdivida As Integer)
        Try
            Dim ds As New DataSet
            Dim da As SqlDataAdapter

            da = New SqlDataAdapter("Select * from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@cadastro and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@coddivida and cdsubdivida = @codsubdivida  and pagamento is null", conn)

            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            da.Fill(ds)

            Dim drow As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(drow("valor")) Then
                frmBaixa.TxtValor.Text = drow("valor").ToString
            End If
            If Not IsDBNull(drow("vencimento")) Then
                frmBaixa.TxtVencimento.Text = Mid(drow("vencimento").ToString, 1, 10)
            End If
            If Not IsDBNull(drow("contribuinte")) Then
                If BuscaContribuinte(CInt(drow("contribuinte"))) = "Erro" Then
                    frmBaixa.TxtContribuinte.Text = "Contribuinte Não Cadastrado!"
                End If
            End If

            If Not IsDBNull(drow("data_inclusao_divida")) Then
                frmBaixa.TxtDivida.Text = Mid(drow("data_inclusao_divida").ToString, 1, 10)
            Else
                frmBaixa.TxtDivida.Text = ""
            End If

            If Not IsDBNull(drow("data_inscricao_divida")) Then
                frmBaixa.TxtData_Inscricao.Text = "S"
            Else
                frmBaixa.TxtData_Inscricao.Text = ""
            End If

            If Not IsDBNull(drow("data_inscricao_divida")) Then
                ' Unlike TxtDivida, the value's full string form is kept rather than cut to ten
                ' characters.
                frmBaixa.TxtData_Inscricao1.Text = drow("data_inscricao_divida")
            Else
                frmBaixa.TxtData_Inscricao1.Text = ""
            End If

            ConsultaDivida(drow("sistema"), drow("seqsistema"), drow("ano"), drow("mes"), drow("parcela"), drow("cddivida"), drow("cdsubdivida"))
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Writes the contributor's name onto the screen and returns "". With no matching row, Rows(0)
    ''' throws and "Erro" is returned; a NULL name leaves the box unchanged and still returns "".
    ''' </summary>
    Public Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim ds As New DataSet
            Dim da As SqlDataAdapter

            da = New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)

            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim drow As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(drow("nome")) Then
                frmBaixa.TxtContribuinte.Text = drow("nome").ToString
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Computes what the bill should cost on the payment date and shows correction, fine, interest
    ''' and the suggested total, also proposing that total as the amount paid. Charges apply only
    ''' when payment is after the due date and the value is positive; otherwise the suggestion is
    ''' the value itself and all charges are zero.
    ''' </summary>
    Public Sub CalculaValorSugerido(ByVal Vencimento As Date, ByVal Pagamento As Date, ByVal Valor As Decimal, ByVal divida As String)
        Dim ws_DifGuia As Integer = 0
        Dim WsCorrecao As Decimal = 0
        Dim WsMulta As Decimal = 0
        Dim WsJuros As Decimal = 0
        Dim WsParte1 As Decimal = 0
        Dim ValorSugerido As Decimal = 0


        If Pagamento > Vencimento And Valor > 0 Then
            ' Correction is computed on the original value; fine and interest below are built on
            ' value plus correction. Example: Valor 100,00 and correction 2,00 give WsParte1
            ' 102,00.
            WsCorrecao = CDec(objGeral.CalculaCorrecao(Vencimento, Pagamento, Valor))
            WsParte1 = Valor + WsCorrecao
            ValorSugerido = WsParte1
            ws_DifGuia = CInt(DateDiff(DateInterval.Day, Vencimento, Pagamento))

            ' Grace for a due date on a weekend. With the default first day, Weekday returns 1 for
            ' Sunday and 7 for Saturday, and a payment at most two days late then counts as zero
            ' days late. Example: due Saturday and paid Monday, DateDiff gives 2 and ws_DifGuia
            ' becomes 0. Only the day count changes; CalculaMulta and CalculaJuros still receive
            ' both dates.
            If ws_DifGuia <= 2 Then
                Dim dia_sem As Integer = Weekday(Vencimento)
                If dia_sem = 1 Or dia_sem = 7 Then
                    ws_DifGuia = 0
                End If
            End If

            WsMulta = CDec(objGeral.CalculaMulta(Vencimento, Pagamento, WsParte1, ws_DifGuia, divida, 0, Valor))
            ValorSugerido = ValorSugerido + WsMulta


            ' When WkAcumulaMulta starts with "1", interest is charged on value plus correction
            ' only; otherwise the fine is included. Example: 102,00 plus a fine of 2,04 is 104,04;
            ' the interest base is 102,00 in the first case and 104,04 in the second.
            If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                WsJuros = CDec(objGeral.CalculaJuros(Vencimento, Pagamento, ValorSugerido - WsMulta, ws_DifGuia, divida, 0))
            Else
                WsJuros = CDec(objGeral.CalculaJuros(Vencimento, Pagamento, ValorSugerido, ws_DifGuia, divida, 0))
            End If
            ValorSugerido = ValorSugerido + WsJuros
        Else
            ws_DifGuia = 0
            WsCorrecao = 0
            WsMulta = 0
            WsJuros = 0

            ValorSugerido = Valor
        End If

        frmBaixa.TxtCorrecao.Text = FormatNumber(WsCorrecao, 2)
        frmBaixa.TxtMulta.Text = FormatNumber(WsMulta, 2)
        frmBaixa.TxtJuros.Text = FormatNumber(WsJuros, 2)
        frmBaixa.TxtValorSugerido.Text = FormatNumber(ValorSugerido, 2)
        frmBaixa.TxtValorPago.Text = FormatNumber(ValorSugerido, 2)

    End Sub

    ''' <summary>
    ''' Decides discount and overpayment from the amount paid, then spreads correction, fine,
    ''' interest, discount and overpayment across the grid items. Each column is made to add up to
    ''' its total. Discount and overpayment are never both non-zero, because one needs ValorPago
    ''' below ValorSugerido and the other needs it above.
    ''' </summary>
    Public Sub CalculaGeral(ByVal Valor As Decimal, ByVal ValorSugerido As Decimal, ByVal ValorPago As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal desconto As Decimal)
        'Verifica qual valor
        Dim OutrosAB As Decimal = 0


        ' Paying less than the original value drops all charges; the local copies and their
        ' text boxes are zeroed.
        If ValorPago < Valor Then
            correcao = 0
            multa = 0
            juros = 0
            frmBaixa.TxtCorrecao.Text = "0,00"
            frmBaixa.TxtMulta.Text = "0,00"
            frmBaixa.TxtJuros.Text = "0,00"
        End If


        ' Example with Valor 100,00 and ValorSugerido 110,00: paying 90,00 gives a discount of
        ' 10,00, the shortfall against the value with charges dropped. Paying 105,00 gives a
        ' discount of 5,00, the shortfall against the suggestion. Paying 115,00 gives no discount
        ' and 5,00 of overpayment below.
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
            OutrosAB = ValorPago - ValorSugerido
        Else
            OutrosAB = 0
        End If

        frmBaixa.TxtDesconto.Text = FormatNumber(desconto, 2)
        frmBaixa.TxtOutros.Text = FormatNumber(OutrosAB, 2)

        ' Each charge is first split in proportion to the item values, then corrected for rounding
        ' on the first row; a zero charge just resets its column.
        If correcao <> 0 Then
            CalculaCorrecao(Valor, correcao)
            VerificaCorrecao(correcao)
        Else
            Dim RowA As DataGridViewRow
            For Each RowA In frmBaixa.GridItens.Rows
                RowA.Cells("correcao").Value = "0,00"
            Next
        End If

        If multa <> 0 Then
            CalculaMulta(Valor, multa)
            VerificaMulta(multa)
        Else
            Dim RowB As DataGridViewRow
            For Each RowB In frmBaixa.GridItens.Rows
                RowB.Cells("multa").Value = "0,00"
            Next
        End If

        If juros <> 0 Then
            CalculaJuros(Valor, juros)
            VerificaJuros(juros)
        Else
            Dim RowC As DataGridViewRow
            For Each RowC In frmBaixa.GridItens.Rows
                RowC.Cells("juros").Value = "0,00"
            Next
        End If

        ' Must run after the correction, fine and interest columns are set, because the discount
        ' split reads them from the grid. The outros cells it reads still hold zeros here, since a
        ' discount rules out overpayment.
        If desconto <> 0 Then
            ' This total equals the sum over all rows of the per-row base CalculaDesconto uses
            ' (value plus correction, fine, interest and outros), so the row shares add back to
            ' the discount before rounding.
            Dim total As Decimal = Valor + correcao + juros + multa + OutrosAB
            CalculaDesconto(total, desconto)
            VerificaDesconto(desconto, total, ValorPago)
        Else
            Dim RowD As DataGridViewRow
            For Each RowD In frmBaixa.GridItens.Rows
                RowD.Cells("desconto").Value = "0,00"
            Next
        End If


        If OutrosAB <> 0 Then
            CalculaOutros(Valor, OutrosAB)
            VerificaOutros(OutrosAB)
        Else
            Dim RowE As DataGridViewRow
            For Each RowE In frmBaixa.GridItens.Rows
                RowE.Cells("outros").Value = "0,00"
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sums the correction column and moves any rounding gap onto the first row so the column
    ''' equals the correction exactly. Example: 1,00 over items of 33,33, 33,33 and 33,34 rounds to
    ''' 0,33 each, which sums to 0,99, so the first row becomes 0,34. Requires at least one grid
    ''' row.
    ''' </summary>
    Public Sub VerificaCorrecao(ByVal correcao As Decimal)
        Dim correcaoA As Decimal = 0
        Dim correcao_dif As Decimal = 0

        Dim RowCor As DataGridViewRow
        For Each RowCor In frmBaixa.GridItens.Rows
            correcaoA = correcaoA + RowCor.Cells("correcao").Value
        Next

        If correcaoA <> correcao Then
            correcao_dif = correcaoA - correcao
            frmBaixa.GridItens.Rows(0).Cells("correcao").Value = frmBaixa.GridItens.Rows(0).Cells("correcao").Value - correcao_dif
        End If
    End Sub

    ''' <summary>
    ''' Same rounding adjustment for the fine column: the gap between the summed cells and the fine
    ''' total goes on the first row.
    ''' </summary>
    Public Sub VerificaMulta(ByVal multa As Decimal)
        Dim multaA As Decimal = 0
        Dim multa_dif As Decimal = 0

        Dim RowMal As DataGridViewRow
        For Each RowMal In frmBaixa.GridItens.Rows
            multaA = multaA + RowMal.Cells("multa").Value
        Next

        If multaA <> multa Then
            multa_dif = multaA - multa
            frmBaixa.GridItens.Rows(0).Cells("multa").Value = frmBaixa.GridItens.Rows(0).Cells("multa").Value - multa_dif
        End If
    End Sub

    ''' <summary>
    ''' Same rounding adjustment for the interest column, placed on the first row.
    ''' </summary>
    Public Sub VerificaJuros(ByVal juros As Decimal)
        Dim jurosA As Decimal = 0
        Dim juros_dif As Decimal = 0

        Dim RowJur As DataGridViewRow
        For Each RowJur In frmBaixa.GridItens.Rows
            jurosA = jurosA + RowJur.Cells("juros").Value
        Next

        If jurosA <> juros Then
            juros_dif = jurosA - juros
            frmBaixa.GridItens.Rows(0).Cells("juros").Value = frmBaixa.GridItens.Rows(0).Cells("juros").Value - juros_dif
        End If
    End Sub

    ''' <summary>
    ''' Reassigns the discount so it consumes each row's charges (correction, fine, interest and
    ''' outros) in grid order, capping each row at its own charges until the discount is used up.
    ''' Rows with no charges, and rows reached after the budget runs out, keep their proportional
    ''' share from CalculaDesconto. The final pass then puts the remaining gap on the first row so
    ''' the column totals the discount exactly.
    ''' </summary>
    Public Sub VerificaDesconto(ByVal desconto As Decimal, ByVal valor As Decimal, ByVal valorpago As Decimal)
        Dim desconto_d As Decimal = 0
        Dim desconto_dif As Decimal = 0
        Dim desc_ind As Decimal = 0
        Dim desconto_id As Decimal = 0
        desconto_id = desconto

        Dim row_ As DataGridViewRow
        For Each row_ In frmBaixa.GridItens.Rows
            If desconto_id > 0 Then
                desconto_d = CDec(row_.Cells("correcao").Value) + CDec(row_.Cells("multa").Value) + CDec(row_.Cells("juros").Value) + CDec(row_.Cells("outros").Value)
                If desconto_d <> 0 Then
                    ' Example: a discount of 5,00 over rows with charges of 3,00 and 4,00 gives
                    ' 3,00 to the first and 2,00 to the second.
                    If desconto_d > desconto_id Then
                        row_.Cells("desconto").Value = desconto_id
                        desconto_id = 0
                    Else
                        row_.Cells("desconto").Value = desconto_d
                        desconto_id = desconto_id - desconto_d
                    End If
                End If
            End If
        Next
        ' In an underpayment every charge column is zero, so the loop above changes nothing: the
        ' discount stays split by item value and only the rounding gap is corrected below.
        desconto_d = 0
        Dim row5 As DataGridViewRow
        For Each row5 In frmBaixa.GridItens.Rows
            desconto_d = desconto_d + row5.Cells("desconto").Value
        Next

        If desconto_d <> desconto Then
            desconto_dif = desconto_d - desconto
            frmBaixa.GridItens.Rows(0).Cells("desconto").Value = frmBaixa.GridItens.Rows(0).Cells("desconto").Value - desconto_dif
        End If
    End Sub

    ''' <summary>
    ''' Same rounding adjustment for the overpayment column, placed on the first row.
    ''' </summary>
    Public Sub VerificaOutros(ByVal outros As Decimal)
        Dim outrosA As Decimal = 0
        Dim outros_dif As Decimal = 0

        Dim RowOu As DataGridViewRow
        For Each RowOu In frmBaixa.GridItens.Rows
            outrosA = outrosA + RowOu.Cells("outros").Value
        Next

        If outrosA <> outros Then
            outros_dif = outrosA - outros
            frmBaixa.GridItens.Rows(0).Cells("outros").Value = frmBaixa.GridItens.Rows(0).Cells("outros").Value - outros_dif
        End If
    End Sub

    ''' <summary>
    ''' Turns the correction into a percentage of the bill value and gives each item that percentage
    ''' of its own value, rounded to cents. Example: a correction of 3,00 on 100,00 is 3%, so items
    ''' of 60,00 and 40,00 get 1,80 and 1,20. valor must be non-zero, since Decimal division by zero
    ''' throws.
    ''' </summary>
    Public Sub CalculaCorrecao(ByVal valor As Decimal, ByVal correcao As Decimal)
        Dim correcaototal As Decimal = 0
        Dim corr_cal As Decimal = 0
        Dim celula As Decimal = 0

        correcaototal = correcao * 100 / valor
        Dim RowCor As DataGridViewRow
        For Each RowCor In frmBaixa.GridItens.Rows
            celula = RowCor.Cells("valor").Value
            corr_cal = Math.Round((celula / 100) * correcaototal, 2)
            RowCor.Cells("correcao").Value = FormatNumber(corr_cal, 2)
        Next

    End Sub

    ''' <summary>
    ''' Same proportional split for the fine, by item value, with the same non-zero valor
    ''' requirement.
    ''' </summary>
    Public Sub CalculaMulta(ByVal valor As Decimal, ByVal multa As Decimal)
        Dim multatotal As Decimal = 0
        Dim mult_cal As Decimal = 0
        Dim celula As Decimal = 0
        multatotal = multa * 100 / valor

        Dim RowCor As DataGridViewRow
        For Each RowCor In frmBaixa.GridItens.Rows
            celula = RowCor.Cells("valor").Value
            mult_cal = Math.Round((celula / 100) * multatotal, 2)
            RowCor.Cells("multa").Value = FormatNumber(mult_cal, 2)
        Next

    End Sub

    ''' <summary>
    ''' Same proportional split for interest, by item value.
    ''' </summary>
    Public Sub CalculaJuros(ByVal valor As Decimal, ByVal juros As Decimal)
        Dim jurostotal As Decimal = 0
        Dim jur_cal As Decimal = 0
        Dim celula As Decimal = 0
        jurostotal = juros * 100 / valor

        Dim RowCor As DataGridViewRow
        For Each RowCor In frmBaixa.GridItens.Rows
            celula = RowCor.Cells("valor").Value
            jur_cal = Math.Round((celula / 100) * jurostotal, 2)
            RowCor.Cells("juros").Value = FormatNumber(jur_cal, 2)
        Next

    End Sub

    ''' <summary>
    ''' Splits the discount in proportion to each item's full amount (value plus its correction,
    ''' fine, interest and outros) rather than its value alone; valor is the matching grand total
    ''' from CalculaGeral.
    ''' </summary>
    Public Sub CalculaDesconto(ByVal valor As Decimal, ByVal desconto As Decimal)
        Dim descontototal As Decimal = 0
        Dim desco_cal As Decimal = 0
        Dim valorrefcal As Decimal = 0
        descontototal = desconto * 100 / valor

        Dim RowCor As DataGridViewRow
        For Each RowCor In frmBaixa.GridItens.Rows
            valorrefcal = CDec(RowCor.Cells("valor").Value) + CDec(RowCor.Cells("correcao").Value) + CDec(RowCor.Cells("multa").Value) + CDec(RowCor.Cells("juros").Value) + CDec(RowCor.Cells("outros").Value)
            desco_cal = Math.Round((valorrefcal / 100) * descontototal, 2)
            RowCor.Cells("desconto").Value = FormatNumber(desco_cal, 2)
        Next

    End Sub

    ''' <summary>
    ''' Same proportional split for overpayment, by item value.
    ''' </summary>
    Public Sub CalculaOutros(ByVal valor As Decimal, ByVal outros As Decimal)
        Dim outrostotal As Decimal = 0
        Dim outro_cal As Decimal = 0
        Dim celula As Decimal = 0
        outrostotal = outros * 100 / valor

        Dim RowCor As DataGridViewRow
        For Each RowCor In frmBaixa.GridItens.Rows
            celula = RowCor.Cells("valor").Value
            outro_cal = Math.Round((celula / 100) * outrostotal, 2)
            RowCor.Cells("outros").Value = FormatNumber(outro_cal, 2)
        Next

    End Sub

    ''' <summary>
    ''' Writes each grid row's split onto its tax-item row, matched by the bill key plus tributo,
    ''' together with the payment date. valor_pago receives the item's original value, while the
    ''' added and discounted parts go to their own columns. Each row is a separate command, so an
    ''' exception part-way leaves earlier items updated and returns "Erro".
    ''' </summary>
    Public Function GravaPamentoSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal pagamento As Date)

        Try
            Dim tributo As Integer = 0
            Dim valor1 As Decimal = 0
            Dim desconto As Decimal = 0
            Dim correcao As Decimal = 0
            Dim multa As Decimal = 0
            Dim juros As Decimal = 0
            Dim outros As Decimal = 0

            Dim row_ As DataGridViewRow
            For Each row_ In frmBaixa.GridItens.Rows
                ' The cells hold formatted text; these assignments convert it to Integer and
                ' Decimal under the current culture.
                tributo = row_.Cells("tributo").Value
                valor1 = row_.Cells("valor").Value
                desconto = row_.Cells("desconto").Value
                correcao = row_.Cells("correcao").Value
                multa = row_.Cells("multa").Value
                juros = row_.Cells("juros").Value
                outros = row_.Cells("outros").Value


                Dim cmd As New SqlCommand("", conn)

                cmd.CommandText = "update tb_cadastro_financeiro_seq set valor_pago=@valor_pago,valor_desconto=@valor_desconto,valor_juros=@valor_juros,valor_multa=@valor_multa,valor_correcao=@valor_correcao,valor_outros=@valor_outros,pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"

                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo

                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor1
                cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = desconto
                cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = juros
                cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = multa
                cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = correcao
                cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = outros
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

                If conn.State = 0 Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()

                cmd = Nothing
            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
