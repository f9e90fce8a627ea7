Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Partial Public Class dbSimulacaoAtu
    Public Sub CalculaParametrosSimulacao(ByVal qtd_parcela As Integer, ByVal vencimento As Date, ByVal sistema As String, chave As String)
        Dim vldesc_multa As Decimal = 0
        Dim vldesc_juros As Decimal = 0
        Dim vldesc_atu As Decimal = 0
        Dim wcorrente As String = ""
        Dim wparcelamento As String = ""
        Dim wlimite As Decimal = 0
        Dim wsql As String = ""
        ' Stays "N" when sistema is empty, so the query then matches only the generic rows whose
        ' sistema column is null.
        Dim wsistema_tabela As String = "N"
        wsql = "SELECT top 1 * from tb_parcelamento_parametros where exercicio=@exercicio and data_limite >= @vencimento and max_parcela >= @parcela"
        If sistema <> "" Then wsistema_tabela = VerSistemaParametro(sistema, vencimento)
        If wsistema_tabela = "S" Then
            wsql += " and sistema = @sistema"
        Else
            wsql += " and sistema is null"
        End If
        ' With top 1, this ordering picks the tightest rule that still allows the requested count:
        ' for rows with max_parcela 6, 12 and 24 and a request for 10 installments, the 12 row
        ' wins.
        wsql += " order by max_parcela"
        Dim ds As New DataSet
        Dim cmd As New SqlClient.SqlDataAdapter(wsql, conn)
        cmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        cmd.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        If wsistema_tabela = "S" Then
            ' Added only when the sistema clause was appended, so the query text and the parameter
            ' list stay in step.
            cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        cmd.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("desc_correcao")) Then vldesc_atu = CDec(.Item("desc_correcao").ToString)
                If Not IsDBNull(.Item("desc_multa")) Then vldesc_multa = CDec(.Item("desc_multa").ToString)
                If Not IsDBNull(.Item("desc_juros")) Then
                    vldesc_juros = CDec(.Item("desc_juros").ToString)
                    FrmSimulacaoAtu.TxtDesconto.Text = vldesc_juros
                Else
                    FrmSimulacaoAtu.TxtDesconto.Text = "0,00"
                End If

                If Not IsDBNull(.Item("corrente")) Then wcorrente = .Item("corrente").ToString
                If Not IsDBNull(.Item("parcelamento")) Then wparcelamento = .Item("parcelamento").ToString
                If Not IsDBNull(.Item("valor_limite")) Then wlimite = CDec(.Item("valor_limite").ToString)
                If Not IsDBNull(.Item("juros_moratorio")) Then
                    WkJuros_Parcelamento = CDec(.Item("juros_moratorio").ToString)
                    ' A null parc_moratorio sets WkJuros_Parc_Parcela to 1, but a null
                    ' juros_moratorio zeroes only WkJuros_Parcelamento and leaves
                    ' WkJuros_Parc_Parcela as an earlier call set it.
                    If Not IsDBNull(.Item("parc_moratorio")) Then
                        WkJuros_Parc_Parcela = .Item("parc_moratorio")
                    Else
                        WkJuros_Parc_Parcela = 1
                    End If
                Else
                    WkJuros_Parcelamento = 0
                End If
                If Not IsDBNull(.Item("lei")) Then wlei = .Item("lei").ToString Else wlei = ""

                FrmSimulacaoAtu.TxtValorLimite.Text = wlimite
                ' Runs only when a row matched; null percentages arrive here as 0 and null
                ' corrente or parcelamento as empty strings.
                GerarDescontoSimulacao(vldesc_atu, vldesc_multa, vldesc_juros, wcorrente, wparcelamento, chave, qtd_parcela, wlei)
            End With
        Else
            ' With no matching row the limit box shows 0 and GerarDescontoSimulacao is not called,
            ' while TxtDesconto and the Wk values keep what an earlier lookup left.
            MsgBox("Numero de Parcela Inválida para este vencimento!")
            FrmSimulacaoAtu.TxtValorLimite.Text = 0
        End If

        Return
    End Sub
End Class
