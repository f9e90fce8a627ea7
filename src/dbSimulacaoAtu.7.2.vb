' Simulates installment plans for the debt items selected in FrmSimulacaoAtu and applies the
' discount and interest parameters they depend on. CalculaParametros picks the parameter row for
' the requested installment count and due date. It fills the shared WkJuros_Parcelamento,
' WkJuros_Parc_Parcela and wlei values, then runs GerarDesconto to write discounts into GridItens
' and the form totals. SimularSeq reads those shared interest values, so it needs
' CalculaParametros to have run first. The certificate helpers and MarcarTodos read or set the
' seleciona column that GerarDesconto also filters on.
Imports System.Data.SqlClient
Partial Public Class dbSimulacaoAtu
    ''' <summary>
    ''' Builds the simulation for every tributo in #temp_tributos. With one installment it records
    ''' the financial entry through objGeral and leaves GridSimulacao empty. With more, it splits
    ''' each tributo into installments and sums them per installment number into GridSimulacao.
    ''' Returns "" on success and "Erro" on any exception, in which case the grid may be partly
    ''' filled.
    ''' </summary>
    Public Function SimularSeq(ByVal Sistema As Integer, ByVal SeqSistema As Double, ByVal Vencimento As Date, ByVal ParcCdDivida As Integer, ByVal ParcCdSubDivida As Integer, ByVal QtdParcela As Integer, ByVal honorario As Decimal)
        Dim wParcseq As String
        Dim Total_parcela As Decimal
        Dim WTotalJuros_Parc As Decimal
        Dim TotalJurosParcela As Decimal
        Dim TotalJurosParc As Decimal
        Dim Wnr_parcela_juros As Integer
        Dim WJuros_Parcelamento As Decimal
        Dim WJuros_parcela As Decimal

        Total_parcela = 0
        WTotalJuros_Parc = 0
        TotalJurosParcela = 0
        TotalJurosParc = 0
        Wnr_parcela_juros = 0
        WJuros_Parcelamento = 0
        WJuros_parcela = 0

        ' The grid must start empty because later steps add into existing rows by position, so
        ' leftover rows would inflate the totals.
        FrmSimulacaoAtu.GridSimulacao.Rows.Clear()
        Dim TGrid As DataGridViewCell
        Dim TGridSimulação As DataGridViewCell
        Try
            Dim dt_trib As New DataSet
            ' A local temp table is visible only on the SQL Server session that created it, so
            ' this query must go through conn_temp.
            Dim dr_trib As New SqlDataAdapter("Select * from #temp_tributos order by tributo", conn_temp)
            dr_trib.Fill(dt_trib)
            For Each row As DataRow In dt_trib.Tables(0).Rows
                ' Reset per tributo so interest worked out for one tributo never carries into the
                ' next.
                Wnr_parcela_juros = 0
                WJuros_Parcelamento = 0
                WJuros_parcela = 0
                TotalJurosParcela = 0
                TotalJurosParc = 0

                If QtdParcela = 1 Then
                    ' For a single installment, interest applies only when it starts at
                    ' installment 1. Example: rate 2 and valorcorrigido 1000 give
                    ' round(1000*2/100+1000, 2) = 1020.00, so TotalJurosParc is 20.00.
                    If WkJuros_Parcelamento > 0 And WkJuros_Parc_Parcela = 1 Then
                        WJuros_Parcelamento = WkJuros_Parcelamento * 1
                        WJuros_parcela = CDec(row.Item("valorcorrigido"))
                        TotalJurosParcela = Math.Round(((WJuros_parcela * WJuros_Parcelamento) / 100) + WJuros_parcela, 2)
                        TotalJurosParc = TotalJurosParcela - WJuros_parcela
                    End If


                    ' The added interest goes into both the installment total and the interest
                    ' figure passed on to be recorded.
                    Total_parcela = row.Item("valorcorrigido") + TotalJurosParc
                    WTotalJuros_Parc = row.Item("juros_parcelamento") + TotalJurosParc


                    ' The entry is stored as installment 1 in the year and month of Vencimento.
                    wParcseq = objGeral.GravarFinanceiroSeqParcelamento(Sistema, SeqSistema, Year(Vencimento), Month(Vencimento), 1, ParcCdDivida, ParcCdSubDivida, row.Item("tributo").ToString, Total_parcela, Vencimento, row.Item("correcao_parcelamento").ToString, row.Item("multa_parcelamento").ToString, WTotalJuros_Parc, row.Item("desconto_parcelamento"), row.Item("honorario_parcelamento"))

                Else
                    Dim Valor_parcela As New ArrayList
                    Dim Parcela As Integer
                    Dim Correcao As Decimal = 0
                    Dim valor_cor As Decimal = 0
                    Dim multa As Decimal = 0
                    Dim valor_mult As Decimal = 0
                    Dim HonorParc As Decimal = 0
                    Dim valor_HonorParc As Decimal = 0
                    Dim juros As Decimal = 0
                    Dim valor_ju As Decimal = 0

                    Dim Vencimento1 As Date
                    Vencimento1 = Vencimento

                    ' Each amount is split by objGeral.ValorParcelas. The code uses element 0 for
                    ' installment 1 and element 1 for every later installment, as the interest and
                    ' grid steps below show for Correcao and valor_cor.
                    Valor_parcela = objGeral.ValorParcelas(row.Item("valorcorrigido").ToString, QtdParcela, 0)
                    Correcao = Valor_parcela(0)
                    valor_cor = Valor_parcela(1)

                    Valor_parcela = objGeral.ValorParcelas(row.Item("correcao_parcelamento").ToString, QtdParcela, 0)
                    multa = Valor_parcela(0)
                    valor_mult = Valor_parcela(1)

                    Valor_parcela = objGeral.ValorParcelas(row.Item("multa_parcelamento").ToString, QtdParcela, 0)
                    HonorParc = Valor_parcela(0)
                    valor_HonorParc = Valor_parcela(1)

                    Valor_parcela = objGeral.ValorParcelas(row.Item("juros_parcelamento").ToString, QtdParcela, 0)
                    juros = Valor_parcela(0)
                    valor_ju = Valor_parcela(1)

                    For Parcela = 1 To QtdParcela
                        Dim NewRow As New DataGridViewRow()
                        Wnr_parcela_juros = 0
                        WJuros_Parcelamento = 0
                        WJuros_parcela = 0
                        TotalJurosParcela = 0
                        TotalJurosParc = 0
                        Dim a As Decimal = 0
                        Dim parc_remov As Integer = 0

                        ' Position Parcela - 1 in the grid holds installment Parcela once an
                        ' earlier tributo has added it.
                        If FrmSimulacaoAtu.GridSimulacao.Rows.Count >= Parcela Then
                            parc_remov = FrmSimulacaoAtu.GridSimulacao.Rows(Parcela - 1).Cells("n_parcela").Value
                            a = FrmSimulacaoAtu.GridSimulacao.Rows(Parcela - 1).Cells("p_valor").Value
                        End If

                        ' For installment 1, interest passes only when WkJuros_Parc_Parcela is at
                        ' most 1. Wnr is then 1 - WkJuros_Parc_Parcela, so the multiplier (Parcela
                        ' - Wnr) equals WkJuros_Parc_Parcela, which is one period's rate when it
                        ' is 1.
                        If Parcela = 1 Then
                            '''''' Carrega Juros na 1 Parcela 
                            If WkJuros_Parcelamento > 0 And Parcela >= WkJuros_Parc_Parcela Then
                                Wnr_parcela_juros = Parcela - WkJuros_Parc_Parcela
                                WJuros_Parcelamento = WkJuros_Parcelamento * (Parcela - Wnr_parcela_juros)
                                WJuros_parcela = Correcao
                                TotalJurosParcela = Math.Round(((WJuros_parcela * WJuros_Parcelamento) / 100) + WJuros_parcela, 2)
                                TotalJurosParc = TotalJurosParcela - WJuros_parcela
                            End If

                            TGridSimulação = New DataGridViewTextBoxCell()
                            TGridSimulação.Value = Parcela
                            NewRow.Cells.Add(TGridSimulação)

                            TGrid = New DataGridViewTextBoxCell()
                            ' The new cell starts with no value, so this evaluates to Correcao
                            ' plus its interest.
                            TGrid.Value = TGrid.Value + Correcao + TotalJurosParc
                            NewRow.Cells.Add(TGrid)
                            ' Installments add up across tributos. If tributo A gives 100 and
                            ' tributo B gives 50 for installment 1, the first tributo appends a
                            ' row and the second raises its p_valor to 150.
                            If FrmSimulacaoAtu.GridSimulacao.Rows.Count >= Parcela Then
                                parc_remov = FrmSimulacaoAtu.GridSimulacao.Rows(Parcela - 1).Cells("n_parcela").Value
                                a = FrmSimulacaoAtu.GridSimulacao.Rows(Parcela - 1).Cells("p_valor").Value
                                FrmSimulacaoAtu.GridSimulacao.Rows(Parcela - 1).Cells("p_valor").Value = a + Correcao + TotalJurosParc
                            Else
                                FrmSimulacaoAtu.GridSimulacao.Rows.Add(NewRow)
                            End If
                            NewRow = Nothing
                        Else

                            '''''' Carrega Juros nas demais Parcelas.
                            If WkJuros_Parcelamento > 0 And Parcela >= WkJuros_Parc_Parcela Then
                                ' Interest grows linearly from the starting installment: Wnr =
                                ' Parcela - WkJuros_Parc_Parcela + 1. Example: start 3, rate 1,
                                ' installment 5 gives Wnr 3, so 3%. With valor_cor 100 that is
                                ' 103.00, and TotalJurosParc is 3.00.
                                Wnr_parcela_juros = Parcela - WkJuros_Parc_Parcela
                                Wnr_parcela_juros = Wnr_parcela_juros + 1
                                WJuros_Parcelamento = WkJuros_Parcelamento * Wnr_parcela_juros
                                WJuros_parcela = valor_cor
                                TotalJurosParcela = Math.Round(((WJuros_parcela * WJuros_Parcelamento) / 100) + WJuros_parcela, 2)
                                TotalJurosParc = TotalJurosParcela - WJuros_parcela
                            End If

                            TGridSimulação = New DataGridViewTextBoxCell()
                            TGridSimulação.Value = Parcela
                            NewRow.Cells.Add(TGridSimulação)

                            TGrid = New DataGridViewTextBoxCell()
                            TGrid.Value = TGrid.Value + valor_cor + TotalJurosParc
                            NewRow.Cells.Add(TGrid)

                            If FrmSimulacaoAtu.GridSimulacao.Rows.Count >= Parcela Then
                                parc_remov = FrmSimulacaoAtu.GridSimulacao.Rows(Parcela - 1).Cells("n_parcela").Value
                                a = FrmSimulacaoAtu.GridSimulacao.Rows(Parcela - 1).Cells("p_valor").Value
                                ' Same accumulation as for installment 1, using the
                                ' later-installment share valor_cor.
                                FrmSimulacaoAtu.GridSimulacao.Rows(Parcela - 1).Cells("p_valor").Value = a + valor_cor + TotalJurosParc
                            Else
                                FrmSimulacaoAtu.GridSimulacao.Rows.Add(NewRow)
                            End If
                            NewRow = Nothing
                        End If
                        Vencimento1 = Vencimento.AddMonths(Parcela)
                    Next
                End If
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns "S" only when the selected rows mix items with a certificate number and items
    ''' without one. It returns "" when all selected items fall on one side, when none are selected,
    ''' or on an exception.
    ''' </summary>
    Public Function VerificaCertidao()
        Try
            Dim certidao As String = ""
            Dim sNotcertidao As String = ""
            Dim wdevolve As String = ""

            For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If (row.Cells("seleciona").Value = True) Then
                    ' A number counts as present when it is neither "0" nor empty.
                    ' Convert.ToString turns Nothing and DBNull into an empty string, so blank
                    ' cells count as absent.
                    If (Convert.ToString(row.Cells("numero_certidao").Value) <> "0" And Convert.ToString(row.Cells("numero_certidao").Value) <> "") Then

                        If certidao = "" Then
                            certidao = "S"
                        End If
                    Else
                        If sNotcertidao = "" Then
                            sNotcertidao = "S"
                        End If

                    End If
                End If
            Next

            If certidao = "S" And sNotcertidao = "S" Then
                wdevolve = "S"
            End If

            Return wdevolve

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Collects the first non-empty certificate number and, separately, the first non-empty
    ''' certificate year among selected rows. The two values may therefore come from different rows.
    ''' </summary>
    Public Function BuscaNCertidao()
        Try
            Dim certidao As String = ""
            Dim ano As String = ""
            Dim dados As New ArrayList

            For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If (row.Cells("seleciona").Value = True) Then
                    If (Convert.ToString(row.Cells("numero_certidao").Value) <> "0" And Convert.ToString(row.Cells("numero_certidao").Value) <> "") Then

                        If certidao = "" Then
                            certidao = row.Cells("numero_certidao").Value
                        End If
                    End If
                    If (Convert.ToString(row.Cells("ano_certidao").Value) <> "0" And Convert.ToString(row.Cells("ano_certidao").Value) <> "") Then
                        If ano = "" Then
                            ano = row.Cells("ano_certidao").Value
                        End If
                    End If
                End If
            Next

            ' The list always holds the number at index 0 and the year at index 1, with 0 standing
            ' in for whichever was not found.
            If (certidao <> "") Then
                dados.Add(certidao)
            Else
                dados.Add(0)
            End If
            If (ano <> "") Then
                dados.Add(ano)
            Else
                dados.Add(0)
            End If
            Return dados

        Catch ex As Exception
            ' On any exception the result is an empty string rather than a list.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sets seleciona on every row of GridItens, then calls SomarValorGrid so it runs against the
    ''' new selection.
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
    ''' Returns "S" when tb_parcelamento_parametros has at least one row for this sistema whose
    ''' data_limite is on or after the due date. Returns "N" when there is none or when the query
    ''' fails.
    ''' </summary>
    Public Function VerSistemaParametro(ByVal sistema As Integer, ByVal vencimento As Date)
        Try
            Dim val As String = ""
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_parcelamento_parametros where sistema=@sistema and data_limite >= @vencimento"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Connection = conn
            ' A connection already open is reused. It is closed after a successful query either
            ' way.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            If cmd.ExecuteScalar() > 0 Then
                val = "S"
            Else
                val = "N"
            End If
            conn.Close()
            Return val
        Catch ex As Exception
            Return "N"
        End Try
    End Function
    ''' <summary>
    ''' Loads the single parameter row that governs this installment count and due date for the
    ''' exercicio in WkExercicio, then publishes its values to the form and shared fields.
    ''' </summary>
    Public Sub CalculaParametros(ByVal qtd_parcela As Integer, ByVal vencimento As Date, ByVal sistema As String)
        Dim desc_multa As Decimal = 0
        Dim desc_juros As Decimal = 0
        Dim desc_correcao As Decimal = 0
        Dim corrente As String = ""
        Dim parcelamento As String = ""
        Dim valor_limite As Decimal = 0

        ' atribui desconto de Juros, correção e multa  desconto de acordo com o parcelamento 03/03/2021
        Dim WSQL As String = ""
        Dim vldSistema As String = "N"
        ' Taking the first row ordered by max_parcela selects the smallest bracket that still
        ' allows the requested count. Brackets of 6, 12 and 24 with qtd_parcela 10 select the 12
        ' row.
        WSQL = "SELECT top 1 * from tb_parcelamento_parametros where exercicio=@exercicio and data_limite >= @vencimento and max_parcela >= @parcela"
        If sistema <> "" Then vldSistema = VerSistemaParametro(sistema, vencimento)
        ' Rows for the given sistema are used when any exist for this due date. Otherwise the
        ' query falls back to the generic rows whose sistema is null.
        If vldSistema = "S" Then
            WSQL = WSQL & " and sistema = @sistema"
        Else
            WSQL = WSQL & " and sistema is null"
        End If
        WSQL = WSQL & " order by max_parcela"
        Dim dtParc As New DataSet
        Dim drParc As New SqlDataAdapter(WSQL, conn)
        drParc.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        drParc.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        drParc.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        ' The @sistema parameter is added only when the SQL text refers to it.
        If vldSistema = "S" Then drParc.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        drParc.Fill(dtParc)
        If dtParc.Tables(0).Rows.Count > 0 Then
            Dim c As DataRow = dtParc.Tables(0).Rows(0)
            ' These string-to-Decimal assignments are parsed under the current culture, which is
            ' also the format of the "0,00" default below.
            If Not IsDBNull(c("desc_correcao")) Then
                desc_correcao = c("desc_correcao").ToString()
            End If
            If Not IsDBNull(c("desc_multa")) Then
                desc_multa = c("desc_multa").ToString()
            End If
            If Not IsDBNull(c("desc_juros")) Then
                desc_juros = c("desc_juros").ToString()
                FrmSimulacaoAtu.TxtDesconto.Text = desc_juros
            Else
                FrmSimulacaoAtu.TxtDesconto.Text = "0,00"
            End If
            If Not IsDBNull(c("corrente")) Then
                corrente = c("corrente").ToString()
            End If
            If Not IsDBNull(c("parcelamento")) Then
                parcelamento = c("parcelamento").ToString()
            End If
            If Not IsDBNull(c("valor_limite")) Then
                valor_limite = c("valor_limite").ToString()
            End If
            ' These shared values drive interest in SimularSeq. A missing parc_moratorio means
            ' interest starts at installment 1. A missing juros_moratorio sets the rate to 0,
            ' which turns interest off and leaves WkJuros_Parc_Parcela as it was.
            If Not IsDBNull(c("juros_moratorio")) Then
                WkJuros_Parcelamento = c("juros_moratorio").ToString()
                If Not IsDBNull(c("parc_moratorio")) Then
                    WkJuros_Parc_Parcela = c("parc_moratorio")
                Else
                    WkJuros_Parc_Parcela = 1
                End If
            Else
                WkJuros_Parcelamento = 0
            End If
            If Not IsDBNull(c("lei")) Then
                wlei = c("lei").ToString()
            Else
                wlei = ""
            End If
            FrmSimulacaoAtu.TxtValorLimite.Text = valor_limite
            ' Discounts are regenerated only when a parameter row was found.
            GerarDesconto(desc_correcao, desc_multa, desc_juros, corrente, parcelamento)
        Else
            ' With no matching row, the earlier discounts and shared interest values stay as they
            ' were. Only the limit is zeroed.
            MsgBox("Numero de Parcela Inválida para este vencimento!")
            FrmSimulacaoAtu.TxtValorLimite.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Recomputes desconto and corrigido for each selected row that has a divida or when corrente
    ''' is "S", then totals the discount into the form. Rates are percentages, and each amount is
    ''' rounded to 2 decimals.
    ''' </summary>
    Public Sub GerarDesconto(ByVal DescCorrecao As Decimal, ByVal DescMulta As Decimal, ByVal DescJuros As Decimal, ByVal corrente As String, ByVal parcelamento As String)
        Dim vdescontoCorrecao As Decimal = 0
        Dim vdescontoMulta As Decimal = 0
        Dim vdescontoJuros As Decimal = 0
        Dim vlrcorrigito As Decimal = 0
        Dim Novo_correcao As Decimal = 0
        Dim Novo_multa As Decimal = 0
        Dim Novo_juros As Decimal = 0
        Dim Novo_honorario As Decimal = 0
        Dim TvlrDesconto As Decimal = 0

        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If (row.Cells("divida").Value <> "" Or corrente = "S") Then
                    ' The discount amounts are not reset per row. Because the rates are the same
                    ' for every row, a positive rate is recomputed each time and a zero rate
                    ' leaves its amount at 0.
                    If DescCorrecao > 0 Then
                        vdescontoCorrecao = Math.Round(CDec(row.Cells("correcao").Value) * DescCorrecao / 100, 2)
                    End If
                    If DescMulta > 0 Then
                        vdescontoMulta = Math.Round(CDec(row.Cells("multa").Value) * DescMulta / 100, 2)
                    End If
                    If DescJuros > 0 Then
                        vdescontoJuros = Math.Round(CDec(row.Cells("juros").Value) * DescJuros / 100, 2)
                    End If
                    'atribui desconto parcelamento 03/03/2021 desconto de Juros, correção e multa  desconto 
                    If parcelamento = "S" Then
                        ' The shared installment discount rates are set only when at least one row
                        ' qualifies.
                        wDesc_CorreParcto = DescCorrecao
                        wDesc_MultaParcto = DescMulta
                        wDesc_JurosParcto = DescJuros
                    End If
                    ' Installment items with a cddivida also get a discount on their original
                    ' amounts. It is stored in the nova_*_parcto columns and added into desconto.
                    If CInt(row.Cells("cddivida").Value) > 0 And parcelamento = "S" Then
                        If DescCorrecao > 0 Then
                            Novo_correcao = Math.Round(CDec(row.Cells("correcao_origem").Value) * DescCorrecao / 100, 2)
                            row.Cells("nova_corre_parcto").Value = Novo_correcao
                        Else
                            ' With a zero rate the column keeps the full original amount, while
                            ' Novo_correcao stays 0 and adds nothing to desconto.
                            row.Cells("nova_corre_parcto").Value = CDec(row.Cells("correcao_origem").Value)
                        End If
                        If DescMulta > 0 Then
                            Novo_multa = Math.Round(CDec(row.Cells("multa_origem").Value) * DescMulta / 100, 2)
                            row.Cells("nova_multa_parcto").Value = Novo_multa
                        Else
                            row.Cells("nova_multa_parcto").Value = CDec(row.Cells("multa_origem").Value)
                        End If
                        If DescJuros > 0 Then
                            Novo_juros = Math.Round(CDec(row.Cells("juros_origem").Value) * DescJuros / 100, 2)
                            row.Cells("nova_juros_parcto").Value = Novo_juros
                        Else
                            row.Cells("nova_juros_parcto").Value = CDec(row.Cells("juros_origem").Value)
                        End If
                    Else
                        Novo_correcao = 0
                        Novo_multa = 0
                        Novo_juros = 0
                        Novo_honorario = 0
                    End If
                    ' Example: correcao 50 and correcao_origem 40 at a 10% rate, with no multa or
                    ' juros rates, give 5 + 4 = 9.
                    row.Cells("desconto").Value = vdescontoMulta + vdescontoJuros + vdescontoCorrecao + Novo_correcao + Novo_multa + Novo_juros
                    vlrcorrigito = vdescontoMulta + vdescontoJuros + vdescontoCorrecao + Novo_multa + Novo_juros + Novo_correcao
                    TvlrDesconto = TvlrDesconto + vlrcorrigito
                    ' corrigido is valor plus correcao, multa and juros minus desconto. It has no
                    ' honorario term.
                    row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)
                End If
            End If
        Next
        FrmSimulacaoAtu.TxtVlDesc.Text = TvlrDesconto
        ' The form total adds the honorario box to the summed boxes before subtracting the total
        ' discount, so it is not simply the sum of the rows' corrigido values.
        FrmSimulacaoAtu.TxtValorCorrigido.Text = CDec(FrmSimulacaoAtu.TxtValor.Text) + CDec(FrmSimulacaoAtu.TxtCorrecao.Text) + CDec(FrmSimulacaoAtu.TxtMulta.Text) + CDec(FrmSimulacaoAtu.TxtJuros.Text) + CDec(FrmSimulacaoAtu.TxtHonorario.Text) - CDec(FrmSimulacaoAtu.TxtVlDesc.Text)
    End Sub
End Class
