Imports System.Data.SqlClient

Partial Public Class dbParcelamento
    ''' <summary>
    ''' Inserts one detail row of a simulation under the given chave, with the amounts and their
    ''' discounts passed in as they are.
    ''' </summary>
    Public Sub GravarTmpSimulacaoDet(ByVal chave As String, ByVal parcela_limite As Integer, ByVal lei As String, _
           ByVal valor As Decimal, ByVal correcao As Decimal, _
           ByVal multa As Decimal, ByVal juros As Decimal, ByVal outros As Decimal, ByVal desconto As Decimal, ByVal valor_corrigido As Decimal, _
           ByVal desconto_correcao As Decimal, ByVal desconto_multa As Decimal, ByVal desconto_juros As Decimal)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "insert into tb_tmp_simulacao_parc_det(chave,parcela_limite,lei,valor,correcao,multa,juros,outros,desconto,valor_corrigido,usuario,desconto_correcao,desconto_multa,desconto_juros) values (@chave,@parcela_limite,@lei,@valor,@correcao,@multa,@juros,@outros,@desconto,@valor_corrigido,@usuario,@desconto_correcao,@desconto_multa,@desconto_juros)"
        cmd.Parameters.Add("@chave", SqlDbType.VarChar, 10).Value = chave
        cmd.Parameters.Add("@parcela_limite", SqlDbType.Int).Value = parcela_limite
        cmd.Parameters.Add("@lei", SqlDbType.VarChar, 50).Value = lei
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
        cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        cmd.Parameters.Add("@outros", SqlDbType.Decimal).Value = outros
        cmd.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
        cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
        ' The user is taken from WkCodUsuario rather than from a parameter, so every detail row
        ' belongs to the current user, which is the key DeletarTmpSimulacao clears by.
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@desconto_correcao", SqlDbType.Decimal).Value = desconto_correcao
        cmd.Parameters.Add("@desconto_multa", SqlDbType.Decimal).Value = desconto_multa
        cmd.Parameters.Add("@desconto_juros", SqlDbType.Decimal).Value = desconto_juros
        ' An already open connection is reused; the connection is closed after the insert either
        ' way.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Removes all of the current user's simulation rows, first from tb_tmp_simulacao_parc and then
    ''' from tb_tmp_simulacao_parc_det, with one command object used for both deletes.
    ''' </summary>
    Public Sub DeletarTmpSimulacao()
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_tmp_simulacao_parc where usuario=@usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        ' The parameters are cleared before the command is reused, so the second delete carries
        ' only the one @usuario parameter.
        cmd.Parameters.Clear()
        cmd.CommandText = "delete from tb_tmp_simulacao_parc_det where usuario=@usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        cmd = Nothing
    End Sub
    ''' <summary>
    ''' Finds the single rule that covers qtd_parcela for this due date, puts its juros discount and
    ''' value limit on FrmParcelamento, sets the moratorium interest globals, and passes the
    ''' discounts on to GerarDescontoSimulacao.
    ''' </summary>
    Public Sub CalculaParametrosSimulacao(ByVal qtd_parcela As Integer, ByVal vencimento As Date, ByVal sistema As String, ByVal chave As String)
        Dim wdesconto_multa As Decimal = 0
        Dim wdesconto_juros As Decimal = 0
        Dim wdesconto_correcao As Decimal = 0
        Dim wcorrente As String = ""
        Dim wparcelamento As String = ""
        Dim wvalor_limite As Decimal = 0
        Dim cmd As String = ""
        Dim wtem_sistema As String = "N"
        ' A rule matches when it is not deleted, is for the current exercicio, has a deadline on
        ' or after the due date, and has max_parcela <= qtd_parcela <= parcela_final. For example,
        ' 10 installments match a rule with the range 7 to 12.
        cmd = "SELECT top 1 * from tb_parcelamento_parametros where data_exclusao is null and exercicio=@exercicio and data_limite >= @vencimento and max_parcela <= @parcela and parcela_final >= @parcela"
        ' An empty sistema skips the VerSistemaParametro lookup. The query then keeps only rules
        ' whose sistema is null.
        If sistema <> "" Then
            wtem_sistema = VerSistemaParametro(sistema, vencimento)
        End If
        If wtem_sistema = "S" Then
            cmd = cmd & " and sistema = @sistema"
        Else
            cmd = cmd & " and sistema is null"
        End If
        ' Together with TOP 1, this ordering picks the matching rule with the earliest deadline
        ' that is still on or after the due date.
        cmd = cmd & " order by data_limite"
        Dim myDS As New DataSet
        Dim adapter As New SqlDataAdapter(cmd, conn)
        adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        adapter.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        adapter.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        If wtem_sistema = "S" Then
            adapter.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        adapter.Fill(myDS)
        If myDS.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = myDS.Tables(0).Rows(0)
            ' Each nullable column keeps its declared default of 0 or an empty string when it is
            ' null in the row.
            If Not IsDBNull(row.Item("desc_correcao")) Then
                wdesconto_correcao = CDec(row.Item("desc_correcao").ToString)
            End If
            If Not IsDBNull(row.Item("desc_multa")) Then
                wdesconto_multa = CDec(row.Item("desc_multa").ToString)
            End If
            If Not IsDBNull(row.Item("desc_juros")) Then
                wdesconto_juros = CDec(row.Item("desc_juros").ToString)
                ' TxtDesconto shows only the juros discount, not the correction or fine discounts.
                FrmParcelamento.TxtDesconto.Text = wdesconto_juros
            Else
                FrmParcelamento.TxtDesconto.Text = "0,00"
            End If
            If Not IsDBNull(row.Item("corrente")) Then
                wcorrente = row.Item("corrente").ToString
            End If
            If Not IsDBNull(row.Item("parcelamento")) Then
                wparcelamento = row.Item("parcelamento").ToString
            End If
            If Not IsDBNull(row.Item("valor_limite")) Then
                wvalor_limite = CDec(row.Item("valor_limite").ToString)
            End If
            ' When juros_moratorio is set, the installment count for moratorium interest defaults
            ' to 1 if parc_moratorio is null. When juros_moratorio is null, the rate becomes 0 and
            ' WkJuros_Parc_Parcela keeps whatever value it had before.
            If Not IsDBNull(row.Item("juros_moratorio")) Then
                WkJuros_Parcelamento = CDec(row.Item("juros_moratorio").ToString)
                If Not IsDBNull(row.Item("parc_moratorio")) Then
                    WkJuros_Parc_Parcela = CInt(row.Item("parc_moratorio"))
                Else
                    WkJuros_Parc_Parcela = 1
                End If
            Else
                WkJuros_Parcelamento = 0
            End If
            If Not IsDBNull(row.Item("lei")) Then
                wlei = row.Item("lei").ToString
            Else
                wlei = ""
            End If
            FrmParcelamento.TxtValorLimite.Text = wvalor_limite
            ' The three discounts, the corrente and parcelamento flags, chave, the installment
            ' count and the law all go on to GerarDescontoSimulacao.
            GerarDescontoSimulacao(wdesconto_correcao, wdesconto_multa, wdesconto_juros, wcorrente, wparcelamento, chave, qtd_parcela, wlei)
        Else
            ' When no rule matches, the user is told the count is invalid and the count is stepped
            ' down by one. For example, 5 becomes 4, but 1 stays at 1. The value limit is reset to
            ' 0.
            MsgBox("Numero de Parcela Inválida para este vencimento!")
            If FrmParcelamento.TxtQtdParcela.Value > 1 Then
                FrmParcelamento.TxtQtdParcela.Value = FrmParcelamento.TxtQtdParcela.Value - 1
            End If
            FrmParcelamento.TxtValorLimite.Text = 0
        End If
    End Sub

End Class
