Imports System.Data.SqlClient
Imports System.Math

Partial Public Class dbSimulacaoAtu

    ''Função para gerar o parcelamento 
    Public Function SimularSeq(ByVal Sistema As Integer, ByVal SeqSistema As Double, ByVal Vencimento As Date, ByVal ParcCdDivida As Integer, ByVal ParcCdSubDivida As Integer, ByVal QtdParcela As Integer, ByVal honorario As Decimal)
        ' Receives the return of GravarFinanceiroSeqParcelamento in the single-instalment branch.
        Dim wDivida As String
        Dim wnovo_principal_ano As Decimal = 0
        Dim wnovo_juros_ano As Decimal = 0
        ' The grid is cleared once per call, so instalment rows build up only from the tributes
        ' read in this call.
        FrmSimulacaoAtu.GridSimulacao.Rows.Clear()
        Try
            Dim CellC As DataGridViewCell
            Dim CellJ As DataGridViewCell
            Dim wPercentual As Decimal
            Dim wmeses As Integer
            Dim wnovo_juros As Decimal
            Dim wnovo_principal_mes As Decimal
            Dim wvalor_juros As Decimal

            Dim dtset As New DataSet
            ' A # table is session-local in SQL Server, so #temp_tributos must already exist and
            ' be filled on the conn_temp session. Ordering by tributo fixes the order in which
            ' tributes are added into the grid.
            Dim da As New SqlClient.SqlDataAdapter("Select * from #temp_tributos order by tributo", conn_temp)
            da.Fill(dtset)
            ' Each tribute row is handled on its own, but all tributes share the same instalment
            ' grid rows. The first tribute creates row N for instalment N, and every later tribute
            ' adds its share to that row's "p_valor".
            For Each Row As DataRow In dtset.Tables(0).Rows
                wmeses = 0
                wPercentual = 0
                wnovo_juros = 0
                wnovo_principal_mes = 0
                wvalor_juros = 0
                ' With a single instalment, nothing is shown in the grid; the entry is recorded
                ' directly through objGeral instead.
                If QtdParcela = 1 Then
                    ' Interest applies only when the global parameter rate is positive and starts
                    ' at instalment 1. Example: valorcorrigido 200.00 at 2% gives 204.00, so
                    ' wvalor_juros is 4.00.
                    If WkJuros_Parcelamento > 0 And WkJuros_Parc_Parcela = 1 Then
                        wPercentual = WkJuros_Parcelamento
                        wnovo_principal_mes = Row("valorcorrigido")
                        wnovo_juros = Round((((wnovo_principal_mes * (wPercentual)) / 100) + wnovo_principal_mes), 2)
                        wvalor_juros = wnovo_juros - wnovo_principal_mes
                    End If
                    ' The added interest is included both in the principal and in the interest
                    ' amount passed for recording. Continuing the example, principal 204.00 and
                    ' juros_parcelamento plus 4.00.
                    wnovo_principal_ano = Row("valorcorrigido") + wvalor_juros
                    wnovo_juros_ano = Row("juros_parcelamento") + wvalor_juros
                    ''Gravar o Financeiro dos Sistemas
                    wDivida = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Vencimento), Month(Vencimento), 1, ParcCdDivida, ParcCdSubDivida, CType(Row("tributo").ToString(), Integer), wnovo_principal_ano, Vencimento, CType(Row("correcao_parcelamento").ToString(), Decimal), CType(Row("multa_parcelamento").ToString(), Decimal), wnovo_juros_ano, CType(Row("desconto_parcelamento"), Decimal), CType(Row("honorario_parcelamento"), Decimal))
                Else
                    Dim wArr As New ArrayList
                    Dim wnovo_descorrecao As Decimal = 0
                    Dim wnovo_resto_descorrecao As Decimal = 0
                    Dim wnovo_descmulta As Decimal = 0
                    Dim wnovo_resto_descmulta As Decimal = 0
                    Dim wnovo_descjuros As Decimal = 0
                    Dim wnovo_resto_descjuros As Decimal = 0
                    Dim wnovo_deschonorario As Decimal = 0
                    Dim wnovo_resto_deschonorario As Decimal = 0
                    Dim wvenc_prox As Date = Vencimento
                    ''Buscar os valores de cada parcela do principal
                    wArr = objGeral.ValorParcelas(CType(Row("valorcorrigido").ToString(), Decimal), QtdParcela, 0)
                    wnovo_descorrecao = wArr(0)
                    wnovo_resto_descorrecao = wArr(1)
                    ''Buscar os valores de cada parcela da Correção
                    wArr = objGeral.ValorParcelas(CType(Row("correcao_parcelamento").ToString(), Decimal), QtdParcela, 0)
                    wnovo_descmulta = wArr(0)
                    wnovo_resto_descmulta = wArr(1)
                    ''Buscar os valores de cada parcela da multa
                    wArr = objGeral.ValorParcelas(CType(Row("multa_parcelamento").ToString(), Decimal), QtdParcela, 0)
                    wnovo_descjuros = wArr(0)
                    wnovo_resto_descjuros = wArr(1)
                    ''Buscar os valores de cada parcela dos juros
                    wArr = objGeral.ValorParcelas(CType(Row("juros_parcelamento").ToString(), Decimal), QtdParcela, 0)
                    wnovo_deschonorario = wArr(0)
                    wnovo_resto_deschonorario = wArr(1)
                    Dim wMeP As Integer
                    ' Builds or updates one grid row per instalment, each with an instalment
                    ' number cell and a value cell.
                    For wMeP = 1 To QtdParcela
                        Dim NovoRow As New DataGridViewRow
                        wmeses = 0
                        wPercentual = 0
                        wnovo_juros = 0
                        wnovo_principal_mes = 0
                        wvalor_juros = 0
                        Dim wvalorp As Decimal = 0
                        Dim wnparcelap As Integer = 0
                        ' The row for this instalment exists only if an earlier tribute in this
                        ' call has already created it.
                        If FrmSimulacaoAtu.GridSimulacao.Rows.Count < wMeP Then
                        Else
                            wnparcelap = FrmSimulacaoAtu.GridSimulacao.Rows(wMeP - 1).Cells("n_parcela").Value
                            wvalorp = FrmSimulacaoAtu.GridSimulacao.Rows(wMeP - 1).Cells("p_valor").Value
                        End If
                        ' Instalment 1 uses the first-instalment value from ValorParcelas; all
                        ' others use the remaining-instalment value.
                        If wMeP = 1 Then '' Tratando o Principal
                            ' The condition only holds here when WkJuros_Parc_Parcela is 1 or
                            ' less. The two steps below reduce wmeses to WkJuros_Parc_Parcela
                            ' itself, so with a 1% rate starting at instalment 1 the percentage is
                            ' 1%.
                            If WkJuros_Parcelamento > 0 And wMeP >= WkJuros_Parc_Parcela Then
                                wmeses = wMeP - WkJuros_Parc_Parcela
                                wmeses = wMeP - wmeses
                                wPercentual = WkJuros_Parcelamento * wmeses
                                wnovo_principal_mes = wnovo_descorrecao
                                wnovo_juros = Round((((wnovo_principal_mes * (wPercentual)) / 100) + wnovo_principal_mes), 2)
                                wvalor_juros = wnovo_juros - wnovo_principal_mes
                            End If
                            CellC = New DataGridViewTextBoxCell
                            CellC.Value = wMeP
                            NovoRow.Cells.Add(CellC)
                            CellJ = New DataGridViewTextBoxCell
                            ' The new cell starts empty, so the value is simply this instalment's
                            ' amount plus its interest.
                            CellJ.Value = CellJ.Value + wnovo_descorrecao + wvalor_juros
                            NovoRow.Cells.Add(CellJ)
                            ' When the row already exists, the amount is added to its current
                            ' "p_valor" instead of creating a new row. This is how several
                            ' tributes add up into one instalment total.
                            If FrmSimulacaoAtu.GridSimulacao.Rows.Count < wMeP Then
                            Else
                                wnparcelap = FrmSimulacaoAtu.GridSimulacao.Rows(wMeP - 1).Cells("n_parcela").Value
                                wvalorp = FrmSimulacaoAtu.GridSimulacao.Rows(wMeP - 1).Cells("p_valor").Value
                                FrmSimulacaoAtu.GridSimulacao.Rows(wMeP - 1).Cells("p_valor").Value = (wvalorp + wnovo_descorrecao + wvalor_juros)
                            End If
                            ' The new row is only added when no row exists yet for this instalment
                            ' number. Otherwise NovoRow is discarded, because its value was
                            ' already added above.
                            If Not (FrmSimulacaoAtu.GridSimulacao.Rows.Count < wMeP) Then

                            Else
                                FrmSimulacaoAtu.GridSimulacao.Rows.Add(NovoRow)
                            End If
                            NovoRow = Nothing
                        Else
                            ' Interest grows by one rate step per instalment from the starting
                            ' instalment onward. Example: rate 1%, starting instalment 2,
                            ' instalment 4 gives wmeses = 4-2+1 = 3, so 3%. On 100.00 that yields
                            ' 103.00 and 3.00 interest. Instalments before the start carry no
                            ' interest.
                            If WkJuros_Parcelamento > 0 And wMeP >= WkJuros_Parc_Parcela Then
                                wmeses = wMeP - WkJuros_Parc_Parcela
                                wmeses = wmeses + 1
                                wPercentual = WkJuros_Parcelamento * wmeses
                                wnovo_principal_mes = wnovo_resto_descorrecao
                                wnovo_juros = Round((((wnovo_principal_mes * (wPercentual)) / 100) + wnovo_principal_mes), 2)
                                wvalor_juros = wnovo_juros - wnovo_principal_mes
                            End If
                            CellC = New DataGridViewTextBoxCell
                            CellC.Value = wMeP
                            NovoRow.Cells.Add(CellC)
                            CellJ = New DataGridViewTextBoxCell
                            CellJ.Value = CellJ.Value + wnovo_resto_descorrecao + wvalor_juros
                            NovoRow.Cells.Add(CellJ)
                            If FrmSimulacaoAtu.GridSimulacao.Rows.Count < wMeP Then
                            Else
                                wnparcelap = FrmSimulacaoAtu.GridSimulacao.Rows(wMeP - 1).Cells("n_parcela").Value
                                wvalorp = FrmSimulacaoAtu.GridSimulacao.Rows(wMeP - 1).Cells("p_valor").Value
                                FrmSimulacaoAtu.GridSimulacao.Rows(wMeP - 1).Cells("p_valor").Value = (wvalorp + wnovo_resto_descorrecao + wvalor_juros)
                            End If
                            If Not (FrmSimulacaoAtu.GridSimulacao.Rows.Count < wMeP) Then

                            Else
                                FrmSimulacaoAtu.GridSimulacao.Rows.Add(NovoRow)
                            End If
                            NovoRow = Nothing
                        End If
                        wvenc_prox = Vencimento.AddMonths(wMeP)
                    Next
                End If
            Next
            ' Returns an empty string on success. Any exception while reading or filling the grid
            ' returns "Erro" instead, and leaves the grid partly filled.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns "S" only when the selected items mix ones that have a court certificate with ones
    ''' that do not. A certificate value of "0" or an empty string counts as having none. With no
    ''' selection, or a uniform one, the result is an empty string.
    ''' </summary>
    Public Function VerificaCertidao()
        Try
            Dim certidao As String = ""
            Dim certidao_zerado As String = ""
            Dim resultado As String = ""

            ' Each flag is set once and never reset, so one item of each kind is enough to make
            ' the result "S".
            For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If row.Cells("seleciona").Value = True Then
                    If Convert.ToString(row.Cells("numero_certidao").Value) <> "0" And Convert.ToString(row.Cells("numero_certidao").Value) <> "" Then
                        If certidao = "" Then
                            certidao = "S"
                        End If
                    Else
                        If certidao_zerado = "" Then
                            certidao_zerado = "S"
                        End If
                    End If
                End If
            Next
            If certidao = "S" And certidao_zerado = "S" Then
                resultado = "S"
            End If
            Return resultado
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns a two-element ArrayList of the certificate number and the certificate year, with 0
    ''' in place of any value not found. On an exception it returns an empty string instead of a
    ''' list, so callers must handle both types.
    ''' </summary>
    Public Function BuscaNCertidao()
        Try
            Dim certidao As String = ""
            Dim ano As String = ""

            Dim valor As New ArrayList
            For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                ' The number and the year are each taken from the first selected row that has a
                ' value other than "0" or empty. They may therefore come from different rows.
                If row.Cells("seleciona").Value = True Then
                    If Convert.ToString(row.Cells("numero_certidao").Value) <> "0" And Convert.ToString(row.Cells("numero_certidao").Value) <> "" Then
                        If certidao = "" Then
                            certidao = row.Cells("numero_certidao").Value
                        End If
                    End If
                    If Convert.ToString(row.Cells("ano_certidao").Value) <> "0" And Convert.ToString(row.Cells("ano_certidao").Value) <> "" Then
                        If ano = "" Then
                            ano = row.Cells("ano_certidao").Value
                        End If
                    End If
                End If
            Next
            If certidao <> "" Then
                valor.Add(certidao)
            Else
                valor.Add(0)
            End If
            If ano <> "" Then
                valor.Add(ano)
            Else
                valor.Add(0)
            End If
            Return valor
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Sets the selection box of every item row to the given value. SomarValorGrid is then called
    ''' once, after the loop, rather than once for each row.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If opcao Then
                row.Cells("seleciona").Value = True
            Else
                row.Cells("seleciona").Value = False
            End If
        Next
        SomarValorGrid()
    End Sub
    ''' <summary>
    ''' Returns "S" when at least one parameter row exists for the system with a date limit on or
    ''' after the due date, and "N" otherwise. It opens the shared connection only if it is closed,
    ''' then closes it afterwards. Any exception yields "N".
    ''' </summary>
    Public Function VerSistemaParametro(ByVal sistema As Integer, ByVal vencimento As Date)
        Try
            Dim resultado As String = ""
            Dim Cmd As New SqlClient.SqlCommand("", conn)
            Cmd.CommandText = "Select count(*) from tb_parcelamento_parametros where sistema=@sistema and data_limite >= @vencimento"
            Cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            Cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            If Cmd.ExecuteScalar > 0 Then
                resultado = "S"
            Else
                resultado = "N"
            End If
            conn.Close()
            Return resultado
        Catch ex As Exception
            Return "N"
        End Try
    End Function
    ''' <summary>
    ''' Loads the instalment rule for the current exercise and due date, and sets the global
    ''' interest values that SimularSeq reads. It must therefore run before SimularSeq for the
    ''' simulation to use the current rule. It then applies the discounts through GerarDesconto.
    ''' </summary>
    Public Sub CalculaParametros(ByVal qtd_parcela As Integer, ByVal vencimento As Date, ByVal sistema As String)
        Dim desc_multa As Decimal = 0
        Dim desc_correcao As Decimal = 0
        Dim desc_juros As Decimal = 0
        Dim corrente As String = ""
        Dim parcelamento As String = ""
        Dim limite As Decimal = 0
        Dim SQL As String = ""
        Dim sistema_existe As String = "N"
        SQL = "SELECT top 1 * from tb_parcelamento_parametros where exercicio=@exercicio and data_limite >= @vencimento and max_parcela >= @parcela"
        ' System-specific rules are used only when the system has one valid for this due date.
        ' Otherwise only the general rules, those with a null system, are considered.
        If sistema <> "" Then
            sistema_existe = VerSistemaParametro(sistema, vencimento)
        End If
        If sistema_existe = "S" Then
            SQL = SQL + " and sistema = @sistema"
        Else
            SQL = SQL + " and sistema is null"
        End If
        ' Ordering by max_parcela with TOP 1 picks the smallest ceiling that still allows the
        ' requested count. Example: rules for 6, 12 and 24 instalments with 10 requested select
        ' the 12 rule.
        SQL = SQL + " order by max_parcela"
        Dim Dt As New DataSet
        Dim Da As New SqlDataAdapter(SQL, conn)
        Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        Da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        Da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        If sistema_existe = "S" Then
            Da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        Da.Fill(Dt)
        If Dt.Tables(0).Rows.Count > 0 Then
            Dim Rw As DataRow = Dt.Tables(0).Rows(0)
            If Not IsDBNull(Rw("desc_correcao")) Then
                desc_correcao = Rw("desc_correcao").ToString
            End If
            If Not IsDBNull(Rw("desc_multa")) Then
                desc_multa = Rw("desc_multa").ToString
            End If
            If Not IsDBNull(Rw("desc_juros")) Then
                ' Text values from the row are converted to Decimal by the current culture when
                ' assigned. The juros discount percentage is also shown in TxtDesconto, and a null
                ' shows "0,00".
                desc_juros = Rw("desc_juros").ToString
                FrmSimulacaoAtu.TxtDesconto.Text = desc_juros
            Else
                FrmSimulacaoAtu.TxtDesconto.Text = "0,00"
            End If
            If Not IsDBNull(Rw("corrente")) Then
                corrente = Rw("corrente").ToString
            End If
            If Not IsDBNull(Rw("parcelamento")) Then
                parcelamento = Rw("parcelamento").ToString
            End If
            If Not IsDBNull(Rw("valor_limite")) Then
                limite = Rw("valor_limite").ToString
            End If
            ' When juros_moratorio is null, the rate becomes 0 and WkJuros_Parc_Parcela keeps its
            ' previous value. When the rate is present but parc_moratorio is null, interest starts
            ' at instalment 1.
            If Not IsDBNull(Rw("juros_moratorio")) Then
                WkJuros_Parcelamento = Rw("juros_moratorio").ToString
                If Not IsDBNull(Rw("parc_moratorio")) Then
                    WkJuros_Parc_Parcela = Rw("parc_moratorio")
                Else
                    WkJuros_Parc_Parcela = 1
                End If
            Else
                WkJuros_Parcelamento = 0
            End If
            If Not IsDBNull(Rw("lei")) Then
                wlei = Rw("lei").ToString
            Else
                wlei = ""
            End If
            FrmSimulacaoAtu.TxtValorLimite.Text = limite
            GerarDesconto(desc_correcao, desc_multa, desc_juros, corrente, parcelamento)
        Else
            MsgBox("Numero de Parcela Inválida para este vencimento!")
            FrmSimulacaoAtu.TxtValorLimite.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the discounts and the corrected total of each selected item from the given
    ''' percentages. It then refreshes the discount and corrected-value totals in the form.
    ''' </summary>
    Public Sub GerarDesconto(ByVal DescCorrecao As Decimal, ByVal DescMulta As Decimal, ByVal DescJuros As Decimal, ByVal corrente As String, ByVal parcelamento As String)
        Dim DescontoCorrecao As Decimal = 0
        Dim DescontoJuros As Decimal = 0
        Dim DescontoMulta As Decimal = 0
        Dim DescontoTotal As Decimal = 0
        Dim NovaCorrecaoParcto As Decimal = 0
        Dim NovoJurosParcto As Decimal = 0
        Dim NovaMultaParcto As Decimal = 0
        Dim TotalDesconto As Decimal = 0
        Dim TlDescontado As Decimal = 0
        For Each Row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If Row.Cells("seleciona").Value = True Then
                ' Only items with a non-empty "divida", or any item when the rule is marked
                ' "corrente", receive a discount. Other selected items keep their previous cell
                ' values.
                If (Row.Cells("divida").Value <> "" Or corrente = "S") Then
                    If DescCorrecao > 0 Then
                        ' Discounts are percentages of the item's current amounts, rounded to 2
                        ' places. Example: correcao 50.00 at 10% gives 5.00.
                        DescontoCorrecao = Round(((CDec(Row.Cells("correcao").Value) * DescCorrecao) / 100), 2)
                    End If
                    If DescMulta > 0 Then
                        DescontoMulta = Round(((CDec(Row.Cells("multa").Value) * DescMulta) / 100), 2)
                    End If
                    If DescJuros > 0 Then
                        DescontoJuros = Round(((CDec(Row.Cells("juros").Value) * DescJuros) / 100), 2)
                    End If
                    If parcelamento = "S" Then
                        wDesc_CorreParcto = DescCorrecao
                        wDesc_MultaParcto = DescMulta
                        wDesc_JurosParcto = DescJuros
                    End If
                    ' Items with a positive cddivida under a "parcelamento" rule also get a share
                    ' of their original correction, fine and interest. With a zero percentage, the
                    ' full original amount is written to the cell instead.
                    If CInt(Row.Cells("cddivida").Value) > 0 And parcelamento = "S" Then
                        If DescCorrecao > 0 Then
                            NovaCorrecaoParcto = Round(((CDec(Row.Cells("correcao_origem").Value) * DescCorrecao) / 100), 2)
                            Row.Cells("nova_corre_parcto").Value = NovaCorrecaoParcto
                        Else
                            Row.Cells("nova_corre_parcto").Value = CDec(Row.Cells("correcao_origem").Value)
                        End If

                        If DescMulta > 0 Then
                            NovaMultaParcto = Round(((CDec(Row.Cells("multa_origem").Value) * DescMulta) / 100), 2)
                            Row.Cells("nova_multa_parcto").Value = NovaMultaParcto
                        Else
                            Row.Cells("nova_multa_parcto").Value = CDec(Row.Cells("multa_origem").Value)
                        End If

                        If DescJuros > 0 Then
                            NovoJurosParcto = Round(((CDec(Row.Cells("juros_origem").Value) * DescJuros) / 100), 2)
                            Row.Cells("nova_juros_parcto").Value = NovoJurosParcto
                        Else
                            Row.Cells("nova_juros_parcto").Value = CDec(Row.Cells("juros_origem").Value)
                        End If
                    Else
                        NovaCorrecaoParcto = 0
                        NovaMultaParcto = 0
                        NovoJurosParcto = 0
                        TotalDesconto = 0
                    End If
                    ' The item's discount adds the current-amount discounts and the
                    ' original-amount shares.
                    Row.Cells("desconto").Value = DescontoMulta + DescontoJuros + DescontoCorrecao + NovaCorrecaoParcto + NovaMultaParcto + NovoJurosParcto
                    TotalDesconto = DescontoMulta + DescontoJuros + DescontoCorrecao + NovaMultaParcto + NovoJurosParcto + NovaCorrecaoParcto
                    TlDescontado = TlDescontado + TotalDesconto
                    ' Corrected value = valor + correcao + multa + juros − desconto. Example: 100
                    ' + 50 + 10 + 20 − 8 = 172.
                    Row.Cells("corrigido").Value = CDec(Row.Cells("valor").Value) + CDec(Row.Cells("correcao").Value) + CDec(Row.Cells("multa").Value) + CDec(Row.Cells("juros").Value) - CDec(Row.Cells("desconto").Value)
                End If
            End If
        Next
        FrmSimulacaoAtu.TxtVlDesc.Text = TlDescontado
        ' The form total also includes the fee from TxtHonorario, which has no per-item
        ' counterpart above. Every text box must hold a valid decimal for CDec to succeed.
        FrmSimulacaoAtu.TxtValorCorrigido.Text = (CDec(FrmSimulacaoAtu.TxtValor.Text) + CDec(FrmSimulacaoAtu.TxtCorrecao.Text) + CDec(FrmSimulacaoAtu.TxtMulta.Text) + CDec(FrmSimulacaoAtu.TxtJuros.Text) + CDec(FrmSimulacaoAtu.TxtHonorario.Text) - CDec(FrmSimulacaoAtu.TxtVlDesc.Text))
    End Sub
End Class
