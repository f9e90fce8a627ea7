Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Export
''' <summary>
''' Back end of the bulk-cancellation form. Every method reads or writes FrmCancelamentoParametros
''' controls directly and shares the global conn. Commands open conn when it is closed and close it
''' afterwards, while adapters' Fill manages it on its own. Work flows in a fixed order:
''' ConsultaDivida stages open debts in tb_consulta_debito under the current WkCodUsuario,
''' DeletaDivida keeps and lists only the chosen taxpayers, and GerarCancelamento or
''' GerarCancelamentoCadastro turns each remaining staged row into a cancellation.
''' </summary>
Public Class dbCancelamentoParametros
    ''' <summary>
    ''' Provides CalculaCorrecao, CalculaMulta and CalculaJuros, which ConsultaDivida uses to bring
    ''' each balance up to the payment date. It is created with the instance, so each
    ''' dbCancelamentoParametros has its own dbGeral.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Binds the cancellation-reason combo to tb_motivo_cancelamento. The visible text is built in
    ''' SQL as code, dash and description, and SelectedValue yields the numeric codigo. Any
    ''' exception is swallowed, which leaves the combo as it was.
    ''' </summary>
    Sub AlimentaMotivo()

        Try

            Dim DaMotivo_Cancelamento As New System.Data.SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_motivo_cancelamento order by codigo", conn)

            Dim dsMotivo_Cancelamento As New DataSet
            ' SqlDataAdapter.Fill opens conn when it is closed and closes it again afterwards, so
            ' no explicit Open is needed here.
            DaMotivo_Cancelamento.Fill(dsMotivo_Cancelamento)
            FrmCancelamentoParametros.CmbMotivo_Cancelamento.DataSource = dsMotivo_Cancelamento.Tables(0).DefaultView
            FrmCancelamentoParametros.CmbMotivo_Cancelamento.DisplayMember = "coluna12"
            FrmCancelamentoParametros.CmbMotivo_Cancelamento.ValueMember = "codigo"

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Looks up the taxpayer code of a registration. For sistema 2 the lookup goes to
    ''' tb_cadastro_iptu in the working exercise WkExercicio. Every other sistema is looked up in
    ''' tb_cadastro_financeiro by sistema and seqsistema. Returns 0 when no row matches. When
    ''' several rows match, the first one returned wins.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim DsTemp As New DataSet
        Dim rowTemp As DataRow
        Dim DaTemp As SqlDataAdapter
        Dim descricao As String = ""

        If sistema = 2 Then
            DaTemp = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            DaTemp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            DaTemp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            DaTemp = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            DaTemp.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            DaTemp.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

        End If
        DaTemp.Fill(DsTemp)
        If DsTemp.Tables(0).Rows.Count > 0 Then
            rowTemp = DsTemp.Tables(0).Rows(0)
            ' The column's text is converted into the Integer. A null column gives an empty
            ' string, which cannot be converted. The method has no Try, so that exception reaches
            ' the caller.
            contribuinte = rowTemp("contribuinte").ToString
        End If
        Return contribuinte
    End Function
    
    ''' <summary>
    ''' Sets the seleciona checkbox of every grid row to opcao. It does not refresh TxtQtd;
    ''' SomarValorGrid is what counts the ticked rows.
    ''' </summary>
    Sub MarcarTodos(opcao As Boolean)
        For Each linha As DataGridViewRow In FrmCancelamentoParametros.GridItens.Rows
            If opcao = True Then
                linha.Cells("seleciona").Value = True
            Else
                linha.Cells("seleciona").Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the whole form to its starting state. All filters are emptied, the due date goes
    ''' back to today and the combos are cleared. The grid is emptied, the counter is zeroed and
    ''' Button3 is enabled again.
    ''' </summary>
    Sub Limpar()
        FrmCancelamentoParametros.TxtConsulta.Text = ""
        FrmCancelamentoParametros.TxtContribuinte.Text = ""
        FrmCancelamentoParametros.TxtVencimento.Value = Now
        FrmCancelamentoParametros.CmbMotivo_Cancelamento.SelectedValue = -1
        FrmCancelamentoParametros.CmbContribuinte.SelectedValue = -1
        FrmCancelamentoParametros.CmbSistema.SelectedValue = -1

        FrmCancelamentoParametros.TxtCadastro.Text = ""
        FrmCancelamentoParametros.TxtCadastroFinal.Text = ""
        FrmCancelamentoParametros.TxtAno.Text = ""
        FrmCancelamentoParametros.TxtMes.Text = ""
        FrmCancelamentoParametros.TxtParcela.Text = ""

        FrmCancelamentoParametros.TxtCodDivida.Text = ""
        FrmCancelamentoParametros.TxtCodSubDivida.Text = ""
        FrmCancelamentoParametros.TxtRetorno.Text = ""
        ' The amount box is reset in comma-decimal form.
        FrmCancelamentoParametros.TxtValor.Text = "0,00"

        FrmCancelamentoParametros.GridItens.Rows.Clear()
        FrmCancelamentoParametros.TxtQtd.Text = "0"
        FrmCancelamentoParametros.Button3.Enabled = True
    End Sub

    ''' <summary>
    ''' Partial reset. It clears only the period, installment and debt-code filters and the grid,
    ''' and keeps taxpayer, sistema, registration range and reason, so the next query can reuse
    ''' them.
    ''' </summary>
    Sub Limpar1()


        FrmCancelamentoParametros.TxtVencimento.Value = Now
        FrmCancelamentoParametros.TxtAno.Text = ""
        FrmCancelamentoParametros.TxtMes.Text = ""
        FrmCancelamentoParametros.TxtParcela.Text = ""

        FrmCancelamentoParametros.TxtCodDivida.Text = ""
        FrmCancelamentoParametros.TxtCodSubDivida.Text = ""
        FrmCancelamentoParametros.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Returns a tribute's description for the given exercise, sistema and code through
    ''' ExecuteScalar. With no matching row ExecuteScalar returns Nothing, so descricao is Nothing.
    ''' conn is closed at the end even if it was already open when the method started.
    ''' </summary>
    Function BuscaTributo(exercicio As Integer, sistema As Integer, Tributo As Integer)
        Dim tmp1 As New SqlCommand("", conn)
        tmp1.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        tmp1.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        tmp1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        tmp1.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        tmp1.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim descricao As String = tmp1.ExecuteScalar()
        conn.Close()
        Return descricao
    End Function

    ''' <summary>
    ''' Fills the taxpayer combo with taxpayers whose dt_exclusao is null, sorted by name.
    ''' SelectedValue yields codigo. Errors are swallowed and leave the combo unbound.
    ''' </summary>
    Sub AlimentaContribuinte()

        Try

            Dim DaContribuinte As New System.Data.SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)

            Dim dsContribuinte As New DataSet
            DaContribuinte.Fill(dsContribuinte)
            FrmCancelamentoParametros.CmbContribuinte.DataSource = dsContribuinte.Tables(0).DefaultView

            FrmCancelamentoParametros.CmbContribuinte.DisplayMember = "nome"

            FrmCancelamentoParametros.CmbContribuinte.ValueMember = "codigo"


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Fills the sistema combo with each system shown as code, dash and description, with codigo
    ''' as the value. Errors are swallowed.
    ''' </summary>
    Sub AlimentaSistema()

        Try

            Dim DaSistema As New System.Data.SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)

            Dim dsSistema As New DataSet
            DaSistema.Fill(dsSistema)
            FrmCancelamentoParametros.CmbSistema.DataSource = dsSistema.Tables(0).DefaultView
            FrmCancelamentoParametros.CmbSistema.DisplayMember = "coluna12"
            FrmCancelamentoParametros.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Checks that a taxpayer code exists by counting matching rows. It returns the string "Erro"
    ''' when none exists and an empty string otherwise, the same ""/"Erro" convention that Gravar
    ''' and the settlement functions use.
    ''' </summary>
    Function BuscaContribuinte(codigo As Integer)
        Dim tmp1 As New SqlCommand("", conn)
        tmp1.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        tmp1.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        tmp1.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim res As Integer = tmp1.ExecuteScalar()
        conn.Close()
        If res = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Stages the user's open debts. It builds a filtered query over tb_cadastro_financeiro and,
    ''' when Receber is on, computes correction, fine and interest up to Pagamento for each row.
    ''' Each row with a non-zero balance is inserted into tb_consulta_debito under codigo_geracao
    ''' through GravaExtrato. An empty string turns a filter off. Processing stops at the first row
    ''' whose insert fails.
    ''' </summary>
    Sub ConsultaDivida(contribuinte As String, sistema As String, cadastro As String, cadastrofinal As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Todos As Boolean, Pago As Boolean, Receber As Boolean, ByVal Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, ch_divida As Boolean, maiores As String, ByVal codigo_geracao As Integer)
        ' Comparing a String with Nothing in VB is True for both Nothing and "", so a missing
        ' sistema becomes "" and its filter is skipped rather than failing on a null.
        If sistema = Nothing Then
            sistema = ""
        End If

        Dim VlJuros As Integer = 0
        Dim VlMaiores As Integer = 0
        Dim VlDiasAtraso As Integer = 0
        ' These amount variables are declared outside the row loop, so each keeps its value from
        ' one row to the next unless the loop recalculates it.
        Dim VlCorrecao As Decimal = 0
        Dim VlMulta As Decimal = 0
        Dim VlTotal As Decimal = 0
        Dim VlValorJuros As Decimal = 0
        Dim vlAux As Decimal = 0
        Dim ValorCorrecao As Decimal = 0
        Dim data_inscricao_divida As String = ""
        Dim dataParam As Date
        Dim Resultado As String = ""

        ' A non-empty maiores is converted to Integer before the Try, so non-numeric text throws
        ' straight to the caller.
        If maiores <> "" Then
            VlMaiores = maiores
        End If
        Dim dsConsulta As New DataSet
        ' The base query already requires pagamento is null, so only unsettled installments are
        ' candidates. Each optional filter below appends an AND clause with its own named
        ' parameter.
        Dim wsql As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null and pagamento is null"
        If contribuinte <> "" Then
            wsql = wsql + " and contribuinte = @contribuinte"
        End If

        If sistema <> "" Then

            wsql = wsql + " and sistema = @sistema"
        End If

        ' cadastro and cadastrofinal bound an inclusive seqsistema range, and either end can be
        ' given alone. For example, cadastro 100 with no cadastrofinal selects every seqsistema
        ' from 100 upward.
        If cadastro <> "" Then
            wsql = wsql + " and seqsistema >= @cadastro"
        End If

        If cadastrofinal <> "" Then
            wsql = wsql + " and seqsistema <= @cadastrofinal"
        End If
        If ano <> "" Then
            wsql = wsql + " and ano = @ano"
        End If
        If mes <> "" Then
            wsql = wsql + " and mes = @mes"
        End If
        If parcela <> "" Then
            wsql = wsql + " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            wsql = wsql + " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            wsql = wsql + " and cdsubdivida = @codsubdivida"
        End If
        If Pago Then
            wsql = wsql + " and not pagamento is null and data_parcelamento is null and data_cancelamento is null"
        End If
        ' Receber also leaves out installment 0. It is the flag that turns on the correction, fine
        ' and interest calculation inside the loop.
        If Receber Then
            wsql = wsql + " and pagamento is null and parcela > 0"
        End If
        ' ch_divida keeps only installments that have a data_inscricao_divida.
        If ch_divida Then
            wsql = wsql + " and not data_inscricao_divida is null"
        End If

        ' Rows come back ordered by taxpayer and registration, so staged rows are inserted in that
        ' order.
        wsql = wsql + " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"

        Try

            Dim da As New SqlDataAdapter(wsql, conn)
            ' Parameters are added under exactly the same conditions as the clauses above. A
            ' clause without its parameter, or a parameter whose text is not numeric, makes Fill
            ' throw, and the Catch shows only a generic message.
            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastrofinal <> "" Then
                da.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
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

            da.Fill(dsConsulta)
            ' The grid is emptied here and not refilled by this method. Results stay in
            ' tb_consulta_debito until DeletaDivida loads them.
            FrmCancelamentoParametros.GridItens.Rows.Clear()
            For Each row As DataRow In dsConsulta.Tables(0).Rows

                ' Rows with no valor_pago and parcela 0 are skipped, so an installment numbered 0
                ' takes part only when it has a valor_pago. The parcela text is compared with 0 as
                ' a number.
                If IsDBNull(row("valor_pago")) And row("parcela").ToString = 0 Then

                Else

                    Dim valorpago As Decimal
                    ' valor_cancelado holds what has already been cancelled on this installment.
                    ' It is subtracted below so that only the remaining balance is processed.
                    If Not IsDBNull(row("valor_cancelado")) Then
                        valorpago = row("valor_cancelado").ToString
                    Else
                        valorpago = 0
                    End If


                    Dim valorOriginal As Decimal
                    If Not IsDBNull(row("valor")) Then
                        valorOriginal = row("valor").ToString
                    Else
                        valorOriginal = 0
                    End If

                    If Not IsDBNull(row("data_inscricao_divida")) Then
                        data_inscricao_divida = row("data_inscricao_divida").ToString
                    Else
                        data_inscricao_divida = ""
                    End If

                    ' Example: valor 150.00 with valor_cancelado 50.00 leaves a balance of 100.00.
                    ' When the two are equal the balance is 0 and the row is not staged.
                    valorOriginal = valorOriginal - valorpago

                    ' When Receber is False none of this block runs. VlCorrecao, VlMulta and
                    ' VlValorJuros then keep whatever an earlier row left (zero before the first
                    ' row) and are written with those values, and VlTotal is set to the balance.
                    If Receber Then

                        dataParam = CDate(row("vencimento").ToString)
                        ' Charges accrue only when Pagamento is later than the due date. On or
                        ' before the due date the row is staged at its balance with every charge
                        ' set to zero.
                        If Pagamento > dataParam Then
                            If chcorrecao = True Then
                                ' Correction is applied to the remaining balance from the due date
                                ' to Pagamento, and VlTotal becomes balance plus correction.
                                VlCorrecao = objGeral.CalculaCorrecao(dataParam, Pagamento, valorOriginal)
                                VlTotal = valorOriginal + VlCorrecao
                            Else
                                VlTotal = valorOriginal
                            End If

                            ' The delay is counted in whole calendar days between the due date and
                            ' Pagamento.
                            VlDiasAtraso = DateDiff(DateInterval.Day, dataParam, Pagamento)

                            ' When the delay is 2 days or less, a due date on Sunday (Weekday 1)
                            ' loses one day and one on Saturday (Weekday 7) loses two. Example:
                            ' due on Saturday and paid on Monday gives 2 days, which reach
                            ' CalculaMulta and CalculaJuros as 0. Due on Sunday and paid on Monday
                            ' gives 1, reduced to 0.
                            If VlDiasAtraso <= 2 Then
                                Dim dia As Integer = Weekday(dataParam)
                                If dia = 1 Then
                                    VlDiasAtraso = VlDiasAtraso - 1
                                End If
                                If dia = 7 Then
                                    VlDiasAtraso = VlDiasAtraso - 2
                                End If
                            End If

                            If chmulta = True Then
                                ' The fine is computed on VlTotal, which already includes the
                                ' correction when chcorrecao is on. The plain balance is passed
                                ' separately as the last argument.
                                VlMulta = objGeral.CalculaMulta(dataParam, Pagamento, VlTotal, VlDiasAtraso, data_inscricao_divida, 0, valorOriginal)
                            Else
                                VlMulta = 0

                            End If

                            VlTotal = VlTotal + VlMulta
                            If chjuros = True Then
                                ' The first character of the global WkAcumulaMulta chooses the
                                ' interest base. With "1" the fine is taken out (VlTotal -
                                ' VlMulta); otherwise interest is computed on the total that
                                ' includes the fine. Example: balance 100.00, correction 5.00 and
                                ' fine 2.10 give VlTotal 107.10. The interest base is then 105.00
                                ' with "1" and 107.10 otherwise.
                                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                                    VlValorJuros = objGeral.CalculaJuros(dataParam, Pagamento, VlTotal - VlMulta, VlDiasAtraso, data_inscricao_divida, 0)

                                Else
                                    VlValorJuros = objGeral.CalculaJuros(dataParam, Pagamento, VlTotal, VlDiasAtraso, data_inscricao_divida, 0)
                                End If
                            Else
                                VlValorJuros = 0


                            End If
                            ' VlTotal ends as balance plus correction, fine and interest, and is
                            ' stored as valor_corrigido.
                            VlTotal = VlTotal + VlValorJuros
                        Else

                            VlDiasAtraso = 0
                            VlCorrecao = 0
                            VlMulta = 0
                            VlValorJuros = 0
                            VlTotal = valorOriginal
                        End If

                    Else
                        VlTotal = valorOriginal
                    End If
                    ' Only rows with a non-zero balance are staged. For a zero balance Resultado
                    ' keeps the previous row's outcome, and the check below reads that older
                    ' value.
                    If valorOriginal <> 0 Then
                        ' TxtVencimento supplies the row's atualizado_ate date. Row values pass as
                        ' text and are converted to GravaExtrato's numeric parameters, so a null
                        ' column makes the conversion throw into the Catch.
                        Resultado = GravaExtrato(CDate(FrmCancelamentoParametros.TxtVencimento.Text), row("contribuinte").ToString, row("sistema").ToString, row("seqsistema").ToString, row("ano").ToString, row("mes").ToString, row("parcela").ToString, row("cddivida").ToString, row("cdsubdivida").ToString, valorOriginal, CDate(row("vencimento").ToString), VlCorrecao, VlMulta, VlValorJuros, VlTotal, codigo_geracao)
                    End If


                    ' GravaExtrato returns codigo_geracao on success and "Erro" on failure. The
                    ' first failure shows a message and ends the loop, and rows staged before it
                    ' stay in the table.
                    If Resultado = "Erro" Then
                        MsgBox("Erro na Geração dos dados, entre em contato com o suporte técnico!")
                        Exit For
                    Else
                        ' DoEvents lets the form repaint and handle input between rows during a
                        ' long run.
                        My.Application.DoEvents()
                    End If
                End If

            Next
        Catch e As Exception
            MsgBox("Erro na Consulta!")
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one staged debt row for the current user, WkCodUsuario, with its charges. It returns
    ''' codigo_geracao, or "Erro" when anything inside the Try throws. Every row starts with zero
    ''' valor_pago, no payment date, situacao "em Débito" and an empty parcelado. DeletaDivida later
    ''' sets parcelado to 'S' on the rows it keeps.
    ''' </summary>
    Public Function GravaExtrato(atualizado As Date, contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date, valor_correcao As Decimal, valor_multa As Decimal, valor_juros As Decimal, valor_sugerido As Decimal, codigo_geracao As Integer)
        Dim Retorno As String = ""
        Dim endereco_localizacao As String = ""


        Try
            Retorno = ""
            Dim Tmp1 As New SqlCommand("", conn)
            Tmp1.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"

            Tmp1.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            Tmp1.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            Tmp1.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            Tmp1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Tmp1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Tmp1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Tmp1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Tmp1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Tmp1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Tmp1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Tmp1.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            Tmp1.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            Tmp1.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
            Tmp1.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
            Tmp1.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
            Tmp1.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
            ' endereco_localizacao is always written as an empty string.
            Tmp1.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_localizacao
            Tmp1.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
            Tmp1.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = 0
            Tmp1.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
            ' parcelado starts as an empty string rather than NULL, so the parcelado <> 'S' test
            ' in deleta_registro matches rows that were not kept.
            Tmp1.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = ""
            Tmp1.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = "em Débito"
            If conn.State = ConnectionState.Closed Then conn.Open()
            Tmp1.ExecuteNonQuery()
            conn.Close()
            Tmp1 = Nothing
            Return codigo_geracao
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function


    ''' <summary>
    ''' Removes every staged row of id_usuario, whatever its codigo_geracao. DeletaDivida sums by
    ''' usuario, so rows left over from an earlier query would otherwise be added into the next
    ''' totals.
    ''' </summary>
    Public Sub DeletaDados(id_usuario As Integer, codigo_geracao As Integer)
        Dim tmp1 As New SqlCommand("", conn)
        tmp1.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        tmp1.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        tmp1.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Counts the grid rows whose seleciona checkbox is ticked and writes that count to TxtQtd. No
    ''' amount is totalled.
    ''' </summary>
    Sub SomarValorGrid()
        Dim TotalGrid As Decimal = 0
        Dim VlQtd As Integer = 0
        Dim total As Integer = 0
        Dim QtdSelecionado As Integer = 0
        For Each linha As DataGridViewRow In FrmCancelamentoParametros.GridItens.Rows
            If linha.Cells("seleciona").Value = True Then
                QtdSelecionado = QtdSelecionado + 1
            End If
            VlQtd = VlQtd + 1
        Next
        FrmCancelamentoParametros.TxtQtd.Text = QtdSelecionado
    End Sub

    ''' <summary>
    ''' Chooses which staged taxpayers to keep and lists them. It sums the user's staged rows per
    ''' taxpayer when agrupar is True, or per taxpayer and registration when it is False. The sum
    ''' uses valor when tipo is "valor" and valor_corrigido for any other tipo. With devedores above
    ''' zero, only groups whose total is at most devedores return; with zero or less, every group
    ''' returns, smallest total first. Each group is listed ticked, its own staged rows are marked
    ''' kept, and unmarked rows are then deleted.
    ''' </summary>
    Sub DeletaDivida(tipo As String, devedores As Decimal, codigo_geracao As Integer, ByVal agrupar As Boolean)
        Dim dsDebitoParam As New DataSet
        Dim WSQL As String

        Dim DataParam As Date
        Dim datadecorrente As String = ""
        Dim parcialCorrigidoPeriodo As Double
        Dim parcialCorrigidoExercicio As Double
        Dim parcialCorrigidoIPTU As Double
        Dim pmulta As Double = 0
        Dim contlinhas As Integer = 0
        If agrupar = True Then
            If devedores > 0 Then
                If tipo = "valor" Then
                    ' Example: with devedores 100, a taxpayer with staged rows of 40.00 and 50.00
                    ' totals 90.00 and is kept. One with 70.00 and 60.00 totals 130.00, is left
                    ' out, and loses its staged rows in deleta_registro.
                    WSQL = "WITH UL1 AS (select usuario,contribuinte,sum(valor) as total from tb_consulta_debito group by usuario,contribuinte) SELECT UL1.usuario,UL1.contribuinte, UL1.total FROM UL1 WHERE total <= @valor and usuario=@usuario"
                Else
                    WSQL = "WITH UL1 AS (select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito group by usuario,contribuinte) SELECT UL1.usuario,UL1.contribuinte, UL1.total FROM UL1 WHERE total <= @valor and usuario=@usuario"
                End If
            Else
                If tipo = "valor" Then
                    WSQL = "select usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario=@usuario group by usuario,contribuinte order by total"
                Else
                    WSQL = "select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario=@usuario group by usuario,contribuinte order by total"
                End If
            End If
        Else
            If devedores > 0 Then
                If tipo = "valor" Then
                    WSQL = "WITH UL1 AS (select usuario,contribuinte,sistema,seqsistema,sum(valor) as total from tb_consulta_debito group by usuario,contribuinte,sistema,seqsistema) SELECT UL1.usuario,UL1.contribuinte,UL1.sistema,UL1.seqsistema, UL1.total FROM UL1 WHERE total <= @valor and usuario=@usuario"
                Else
                    WSQL = "WITH UL1 AS (select usuario,contribuinte,sistema,seqsistema,sum(valor_corrigido) as total from tb_consulta_debito group by usuario,contribuinte,sistema,seqsistema) SELECT UL1.usuario,UL1.contribuinte,UL1.sistema,UL1.seqsistema, UL1.total FROM UL1 WHERE total <= @valor and usuario=@usuario"
                End If
            Else
                If tipo = "valor" Then
                    WSQL = "select usuario,contribuinte,sistema,seqsistema,sum(valor) as total from tb_consulta_debito where usuario=@usuario group by usuario,contribuinte,sistema,seqsistema order by total"
                Else
                    WSQL = "select usuario,contribuinte,sistema,seqsistema,sum(valor_corrigido) as total from tb_consulta_debito where usuario=@usuario group by usuario,contribuinte,sistema,seqsistema order by total"
                End If
            End If
        End If


        Try

            Dim daDebitoParam As New SqlDataAdapter(WSQL, conn)
            ' @valor is bound only when devedores > 0, because only the threshold queries
            ' reference it.
            If devedores > 0 Then
                daDebitoParam.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = devedores
            End If

            ' Filtering uses the global WkCodUsuario, so each operator sees only the rows staged
            ' under their own code.
            daDebitoParam.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            daDebitoParam.Fill(dsDebitoParam)
            FrmCancelamentoParametros.GridItens.Rows.Clear()
            For Each row As DataRow In dsDebitoParam.Tables(0).Rows

                ' Cells are added in the grid's column order: the seleciona checkbox, taxpayer
                ' code, name, sistema, seqsistema and total. Any change to the grid's columns must
                ' be mirrored in this sequence.
                Dim dgv As New DataGridViewRow


                'Adicionando a checkbox
                Dim meucheck As New DataGridViewCheckBoxCell()
                ' Each row starts ticked, so every listed group counts as selected until the user
                ' unticks it.
                meucheck.Value = True
                dgv.Cells.Add(meucheck)

                Dim celContri As New DataGridViewTextBoxCell()
                celContri.Value = row("contribuinte").ToString
                dgv.Cells.Add(celContri)

                Dim celNomeContri As New DataGridViewTextBoxCell()
                ' The name is fetched with one query per row. An unknown code or any failure shows
                ' an empty name.
                celNomeContri.Value = BuscaNomeContribuinte(row("contribuinte"))
                dgv.Cells.Add(celNomeContri)

                If agrupar = False Then
                    Dim celCadastro As New DataGridViewTextBoxCell()
                    celCadastro.Value = row("sistema").ToString
                    dgv.Cells.Add(celCadastro)

                    Dim celSeq As New DataGridViewTextBoxCell()
                    celSeq.Value = row("seqsistema").ToString
                    dgv.Cells.Add(celSeq)
                Else
                    ' A grouped row has no single registration, so sistema and seqsistema are
                    ' shown as 0.
                    Dim celCadastro As New DataGridViewTextBoxCell()
                    celCadastro.Value = 0
                    dgv.Cells.Add(celCadastro)

                    Dim celSeq As New DataGridViewTextBoxCell()
                    celSeq.Value = 0
                    dgv.Cells.Add(celSeq)
                End If


                Dim celvalor As New DataGridViewTextBoxCell()
                celvalor.Value = row("total").ToString
                dgv.Cells.Add(celvalor)

                My.Application.DoEvents()
                FrmCancelamentoParametros.GridItens.Rows.Add(dgv)
                
                ' Marks this taxpayer's staged rows as kept and sets their codigo_geracao to
                ' contlinhas, the zero-based position of the row in the result, not to the
                ' method's codigo_geracao. In ungrouped mode only the rows of the listed
                ' registration are marked.
                atualiza_registro(row("contribuinte").ToString, contlinhas, If(agrupar, "", row("sistema").ToString), If(agrupar, "", row("seqsistema").ToString))
                contlinhas = contlinhas + 1

                dgv = Nothing
            Next
            ' This runs after the loop, so every listed taxpayer is already marked. Whatever the
            ' user staged that was not marked is deleted, leaving only the listed taxpayers in
            ' tb_consulta_debito. If an error stops the loop, this delete does not run.
            deleta_registro(codigo_geracao)
        Catch
            MsgBox("Erro na Consulta!")
        End Try

    End Sub

    ''' <summary>
    ''' Sets parcelado to 'S' and stamps codigo_geracao on the staged rows of one taxpayer for the
    ''' current user, across every sistema and seqsistema unless one registration is given.
    ''' </summary>
    Sub atualiza_registro(contribuinte As Double, codigo_geracao As Integer, Optional sistema As String = "", Optional seqsistema As String = "")
        Dim tmp1 As New SqlCommand("", conn)
        tmp1.CommandText = "update tb_consulta_debito set parcelado = 'S',codigo_geracao=@codigo_geracao where  contribuinte = @contribuinte and usuario = @usuario"
        If sistema <> "" Then
            tmp1.CommandText = tmp1.CommandText & " and sistema = @sistema and seqsistema = @seqsistema"
            tmp1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            tmp1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        tmp1.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
        tmp1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        tmp1.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        tmp1.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        tmp1.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Deletes the current user's staged rows whose parcelado is not 'S'. Rows with a NULL
    ''' parcelado are not matched by &lt;&gt;, but GravaExtrato always writes an empty string, so
    ''' every unmarked row qualifies.
    ''' </summary>
    Sub deleta_registro(codigo_geracao As Integer)
        Dim tmp1 As New SqlCommand("", conn)
        tmp1.CommandText = "delete from tb_consulta_debito where parcelado <> 'S' and usuario = @usuario"
        tmp1.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        tmp1.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        tmp1.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Returns the taxpayer's name. It returns an empty string when no row matches, when the name
    ''' is null, or when the query throws.
    ''' </summary>
    Public Function BuscaNomeContribuinte(codigo As Integer)
        Try
            Dim resultado = ""

            Dim DsTemp As New DataSet

            Dim DaTemp As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            DaTemp.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            DaTemp.Fill(DsTemp)

            If DsTemp.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = DsTemp.Tables(0).Rows(0)
                If Not IsDBNull(row("nome")) Then
                    resultado = row("nome").ToString
                End If
            End If
            Return resultado
        Catch
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Writes the audit record of one cancellation to tb_cancelamento_divida. The record carries
    ''' the moment it was written (data, hora), the operator and the reason code. Returns "" on
    ''' success and "Erro" if anything throws; callers use the result to decide whether to settle
    ''' the installment. Empty strings for cadastro, mes, parcela, coddivida and codsubdivida are
    ''' stored as NULL.
    ''' </summary>
    Public Function Gravar(data As Date, hora As String, usuario As String, data_cancelamento As Date, codigo_motivo As Integer, sistema As Integer, cadastro As String, ano As Integer, mes As String, parcela As String, coddivida As String, codsubdivida As String, valor_cancelado As Decimal)
        Dim Tmp As New SqlCommand("", conn)
        Try

            Tmp.CommandText = "INSERT INTO tb_cancelamento_divida(data,hora,usuario,data_cancelamento,codigo_motivo,sistema,cadastro,ano,mes,parcela,coddivida,codsubdivida,valor_cancelado) VALUES (@data,@hora,@usuario,@data_cancelamento,@codigo_motivo,@sistema,@cadastro,@ano,@mes,@parcela,@coddivida,@codsubdivida,@valor_cancelado)"

            Tmp.Parameters.Add("@data", SqlDbType.Date).Value = data
            ' hora is text of up to 10 characters. The callers pass TimeOfDay, which is converted
            ' to its string form here.
            Tmp.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = hora
            Tmp.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
            Tmp.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento

            Tmp.Parameters.Add("@codigo_motivo", SqlDbType.Int).Value = codigo_motivo
            Tmp.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro = "" Then
                Tmp.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = DBNull.Value
            Else
                Tmp.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If

            Tmp.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            If mes = "" Then
                Tmp.Parameters.Add("@mes", SqlDbType.Int).Value = DBNull.Value
            Else
                Tmp.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela = "" Then
                Tmp.Parameters.Add("@parcela", SqlDbType.Int).Value = DBNull.Value
            Else
                Tmp.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida = "" Then
                Tmp.Parameters.Add("@coddivida", SqlDbType.Int).Value = DBNull.Value
            Else
                Tmp.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida = "" Then
                Tmp.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = DBNull.Value
            Else
                Tmp.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            Tmp.Parameters.Add("@valor_cancelado", SqlDbType.Decimal).Value = valor_cancelado
            If conn.State = ConnectionState.Closed Then conn.Open()
            Tmp.ExecuteNonQuery()

            conn.Close()

            Return ""

        Catch ex As Exception
            Return "Erro"

        End Try


    End Function

    ''' <summary>
    ''' Settles matching open installments in tb_cadastro_financeiro. It sets pagamento and
    ''' data_cancelamento to the cancellation date, adds valor_cancelado to the amount already
    ''' cancelled and records the reason code. Only rows with a null pagamento are touched, so a
    ''' second run for the same installment changes nothing. Once pagamento is set, ConsultaDivida
    ''' no longer lists the row. Returns "" or "Erro".
    ''' </summary>
    Public Function GravaCancelamentoFinan(sistema As Integer, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, valor_cancelado As Decimal, data_cancelamento As String, codigo_isencao_cancelamento As String)

        Dim Tmp1 As New SqlCommand("", conn)
        Dim wSql As String = ""
        Try
            ' sistema is always required, and each other non-empty argument adds an equality
            ' filter.
            wSql = "update tb_cadastro_financeiro set pagamento = @data_cancelamento,valor_cancelado = isnull(valor_cancelado,0) + @valor_cancelado,data_cancelamento=@data_cancelamento,codigo_isencao_cancelamento=@codigo_isencao_cancelamento where pagamento is null and sistema = @sistema"
            If cadastro <> "" Then
                wSql = wSql + " and seqsistema = @cadastro"
            End If
            If ano <> "" Then
                wSql = wSql + " and ano = @ano"
            End If
            If mes <> "" Then
                wSql = wSql + " and mes = @mes"
            End If

            ' With no parcela, every installment numbered above 0 matches and installment 0 is
            ' left alone. Example: sistema 1 and seqsistema 500 with an empty parcela settles
            ' parcelas 1, 2, 3 and so on of that registration, but not parcela 0.
            If parcela <> "" Then
                wSql = wSql + " and parcela = @parcela"
            Else
                wSql = wSql + " and parcela > 0"
            End If

            If coddivida <> "" Then
                wSql = wSql + " and cddivida = @coddivida"
            End If

            If codsubdivida <> "" Then
                wSql = wSql + " and cdsubdivida = @codsubdivida"
            End If

            Tmp1.CommandText = wSql

            Tmp1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro <> "" Then
                Tmp1.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                Tmp1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                Tmp1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela <> "" Then
                Tmp1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida <> "" Then
                Tmp1.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida <> "" Then
                Tmp1.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            Tmp1.Parameters.Add("@valor_cancelado", SqlDbType.Decimal).Value = valor_cancelado

            ' The date arrives as text. An empty string stores NULL in both pagamento and
            ' data_cancelamento.
            If data_cancelamento = "" Then
                Tmp1.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value

            Else
                Tmp1.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento

            End If

            If codigo_isencao_cancelamento = "" Then
                Tmp1.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = DBNull.Value
            Else
                Tmp1.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = codigo_isencao_cancelamento
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            Tmp1.ExecuteNonQuery()

            conn.Close()

            Return ""

        Catch ex As Exception
            Return "Erro"

        End Try

    End Function

    ''' <summary>
    ''' Applies the same settlement to tb_cadastro_financeiro_seq with the same filters and the same
    ''' parcela &gt; 0 rule. It sets pagamento, data_cancelamento and the reason code but no
    ''' cancelled amount. Returns "" or "Erro".
    ''' </summary>
    Public Function GravaCancelamentoFinanSeq(sistema As Integer, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, data_cancelamento As String, codigo_isencao_cancelamento As String)


        Try
            Dim Tmp1 As New SqlCommand("", conn)
            Dim wSql As String = ""

            wSql = "update tb_cadastro_financeiro_seq set pagamento = @data_cancelamento,data_cancelamento=@data_cancelamento,codigo_isencao_cancelamento=@codigo_isencao_cancelamento where pagamento is null and sistema = @sistema"
            If cadastro <> "" Then
                wSql = wSql + " and seqsistema = @cadastro"
            End If
            If ano <> "" Then
                wSql = wSql + " and ano = @ano"
            End If
            If mes <> "" Then
                wSql = wSql + " and mes = @mes"
            End If

            If parcela <> "" Then
                wSql = wSql + " and parcela = @parcela"
            Else
                wSql = wSql + " and parcela > 0"
            End If

            If coddivida <> "" Then
                wSql = wSql + " and cddivida = @coddivida"
            End If

            If codsubdivida <> "" Then
                wSql = wSql + " and cdsubdivida = @codsubdivida"
            End If

            Tmp1.CommandText = wSql

            Tmp1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro <> "" Then
                Tmp1.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                Tmp1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                Tmp1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela <> "" Then
                Tmp1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida <> "" Then
                Tmp1.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida <> "" Then
                Tmp1.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            If data_cancelamento = "" Then
                Tmp1.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value

            Else
                Tmp1.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento

            End If

            If codigo_isencao_cancelamento = "" Then
                Tmp1.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = DBNull.Value
            Else
                Tmp1.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = codigo_isencao_cancelamento
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            Tmp1.ExecuteNonQuery()

            conn.Close()
            Tmp1 = Nothing

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

   
    ''' <summary>
    ''' Cancels every staged row of one taxpayer for the current user, in registration, year, month
    ''' and installment order. For each row with a positive valor it first records the cancellation
    ''' through Gravar. Only if that succeeds does it settle the installment in
    ''' tb_cadastro_financeiro and then in tb_cadastro_financeiro_seq. The amount cancelled is the
    ''' staged valor, the balance without charges, not valor_corrigido. An error ends the loop
    ''' silently.
    ''' </summary>
    Public Sub GerarCancelamento(contribuinte As Double, data_cancelamento As Date, motivo As Integer)
        Dim dsConsultaCancelamento As New DataSet
        Dim WSQL As String = ""

        Dim resultado As String = ""

        Try
            WSQL = "Select * from tb_consulta_debito where contribuinte = @contribuinte and usuario = @usuario"
            WSQL = WSQL & " order by contribuinte,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"

            Dim daCancelamento As New SqlDataAdapter(WSQL, conn)
            daCancelamento.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            daCancelamento.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            daCancelamento.Fill(dsConsultaCancelamento)

            For Each row As DataRow In dsConsultaCancelamento.Tables(0).Rows

                ' The text of valor is compared with 0 as a number, so rows with a zero or
                ' negative balance are skipped.
                If row("valor").ToString > 0 Then
                    resultado = Gravar(Now, TimeOfDay, WkCodUsuario, data_cancelamento, motivo, row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), row("valor"))
                    If resultado = "" Then
                        ' data_cancelamento and motivo are converted into the callee's String
                        ' parameters, so they are never empty and its NULL branches do not apply
                        ' here.
                        GravaCancelamentoFinan(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), row("valor"), data_cancelamento, motivo)

                    End If

                    ' This check reads Gravar's result again. The strings returned by the two
                    ' settlement calls are not captured, so the second update runs whatever the
                    ' first returned.
                    If resultado = "" Then
                        GravaCancelamentoFinanSeq(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), data_cancelamento, motivo)

                    End If

                End If

                ' DoEvents keeps the form responsive while a taxpayer with many staged rows is
                ' processed.
                My.Application.DoEvents()

            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Runs the same cancellation sequence as GerarCancelamento, limited to one taxpayer's staged
    ''' rows for a single sistema and seqsistema. That matches the rows listed when DeletaDivida ran
    ''' with agrupar set to False.
    ''' </summary>
    Public Sub GerarCancelamentoCadastro(contribuinte As Double, sistema As Integer, seqsistema As Double, data_cancelamento As Date, motivo As Integer)
        Dim dsConsultaCancelamento As New DataSet
        Dim WSQL As String = ""

        Dim resultado As String = ""

        Try
            WSQL = "Select * from tb_consulta_debito where contribuinte = @contribuinte and sistema=@sistema and seqsistema = @seqsistema and usuario = @usuario"
            WSQL = WSQL & " order by contribuinte,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
            Dim daCancelamento As New SqlDataAdapter(WSQL, conn)
            daCancelamento.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            daCancelamento.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daCancelamento.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            daCancelamento.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            daCancelamento.Fill(dsConsultaCancelamento)

            For Each row As DataRow In dsConsultaCancelamento.Tables(0).Rows

                If row("valor").ToString > 0 Then
                    resultado = Gravar(Now, TimeOfDay, WkCodUsuario, data_cancelamento, motivo, row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), row("valor"))
                    If resultado = "" Then
                        GravaCancelamentoFinan(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), row("valor"), data_cancelamento, motivo)

                    End If

                    If resultado = "" Then
                        GravaCancelamentoFinanSeq(row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), data_cancelamento, motivo)

                    End If
                End If

                ' DoEvents keeps the form responsive between rows.
                My.Application.DoEvents()

            Next
        Catch ex As Exception
        End Try

    End Sub
End Class
