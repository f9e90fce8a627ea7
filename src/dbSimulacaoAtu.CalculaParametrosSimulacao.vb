' Finds the installment-plan parameter row for the current fiscal year (CadSis.WkExercicio) that
' accepts the given due date and installment count. It copies that row's discounts and limits onto
' FrmSimulacaoAtu and the shared CadSis interest settings, then passes them to
' GerarDescontoSimulacao with the caller's chave. A non-empty system code narrows the search only
' when VerSistemaParametro answers "S". If no row qualifies, the user is warned and nothing is
' generated.
Imports System.Data.SqlClient
Partial Public Class dbSimulacaoAtu

#Region "Grid Titulos"

    Public Sub CalculaParametrosSimulacao(ByVal qtd_parcela As Integer, ByVal vencimento As Date, sistema As String, ByVal chave As String)

        Dim wp_desc_multa As Decimal = 0
        Dim wp_desc_juros As Decimal = 0
        Dim wp_desc_correcao As Decimal = 0
        Dim w_corrente As String = ""
        Dim w_parcelamento As String = ""
        Dim w_valor_limite As Decimal = 0
        Dim wsql As String = ""
        Dim wver As String = "N"
        ' Together with TOP 1 and ORDER BY max_parcela, this picks the tightest tier that still
        ' fits. For example, with tiers of 3, 6 and 12 and qtd_parcela 5, the tier of 3 fails the
        ' >= test, so the tier of 6 is used.
        wsql = "SELECT top 1 * from tb_parcelamento_parametros where exercicio=@exercicio and data_limite >= @vencimento and max_parcela >= @parcela"
        If sistema <> "" Then
            wver = VerSistemaParametro(sistema, vencimento)
        End If
        ' wver stays "N" when sistema is empty, so only rows with no system are searched.
        If wver = "S" Then
            wsql = wsql & " and sistema = @sistema"
        Else
            wsql = wsql & " and sistema is null"
        End If

        wsql = wsql + " order by max_parcela"

        Dim dsP As New DataSet
        Dim daP As New SqlDataAdapter(wsql, conn)
        daP.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
        daP.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        daP.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        ' @sistema is added only when the query text contains it, keeping parameters and SQL in
        ' step.
        If wver = "S" Then
            daP.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        daP.Fill(dsP)

        If dsP.Tables(0).Rows.Count > 0 Then
            Dim row_p As DataRow = dsP.Tables(0).Rows(0)
            If Not IsDBNull(row_p("desc_correcao")) Then
                wp_desc_correcao = row_p("desc_correcao").ToString
            End If
            If Not IsDBNull(row_p("desc_multa")) Then
                wp_desc_multa = row_p("desc_multa").ToString()
            End If
            ' The interest discount is also shown on the form; a null value shows "0,00" and
            ' leaves wp_desc_juros at 0.
            If Not IsDBNull(row_p("desc_juros")) Then
                wp_desc_juros = row_p("desc_juros").ToString()
                FrmSimulacaoAtu.TxtDesconto.Text = wp_desc_juros
            Else
                FrmSimulacaoAtu.TxtDesconto.Text = "0,00"
            End If
            If Not IsDBNull(row_p("corrente")) Then
                w_corrente = row_p("corrente").ToString
            End If
            If Not IsDBNull(row_p("parcelamento")) Then
                w_parcelamento = row_p("parcelamento").ToString
            End If

            If Not IsDBNull(row_p("valor_limite")) Then
                w_valor_limite = row_p("valor_limite").ToString
            End If
            ' A null juros_moratorio resets WkJuros_Parcelamento to 0 but leaves
            ' WkJuros_Parc_Parcela as it was; when present, a null parc_moratorio defaults to 1.
            If Not IsDBNull(row_p("juros_moratorio")) Then
                CadSis.WkJuros_Parcelamento = row_p("juros_moratorio").ToString
                If Not IsDBNull(row_p("parc_moratorio")) Then
                    CadSis.WkJuros_Parc_Parcela = row_p("parc_moratorio")
                Else
                    CadSis.WkJuros_Parc_Parcela = 1
                End If
            Else
                CadSis.WkJuros_Parcelamento = 0
            End If
            ' wlei is reset on every match, so a previous row's law never carries over.
            If Not IsDBNull(row_p("lei")) Then
                wlei = row_p("lei").ToString
            Else
                wlei = ""
            End If


            FrmSimulacaoAtu.TxtValorLimite.Text = w_valor_limite
            GerarDescontoSimulacao(wp_desc_correcao, wp_desc_multa, wp_desc_juros, w_corrente, w_parcelamento, chave, qtd_parcela, wlei)
        Else
            ' With no matching row, the displayed limit is zeroed and no discount is generated.
            MsgBox("Numero de Parcela Inválida para este vencimento!")
            FrmSimulacaoAtu.TxtValorLimite.Text = 0
        End If

    End Sub

#End Region


End Class
