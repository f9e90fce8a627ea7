' Keeps per-user temporary simulation data for installment plans in SQL Server and looks up the
' parameter row that governs a simulation. GravarTmpSimulacaoDet inserts detail rows tagged with
' WkCodUsuario, and DeletarTmpSimulacao removes both the header and detail rows for that same
' user. CalculaParametrosSimulacao selects one parameter row for the current WkExercicio, due date
' and installment count. It writes some of that row's values to FrmParcelamento and to shared
' fields, then passes the discounts on to GerarDescontoSimulacao. The insert and delete methods
' open the shared conn only if it is closed and always close it in Finally.
Imports System
Imports System.Data
Imports Arrecadacao.Utilitarios
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Partial Public Class dbParcelamento

#Region "Tabela Temporaria de Simulação"
    ''' <summary>
    ''' The user column is filled from WkCodUsuario rather than from a parameter, so each row
    ''' belongs to the current user and is removed by DeletarTmpSimulacao.
    ''' </summary>
    Public Sub GravarTmpSimulacaoDet(ByVal chave As String, _
                                     ByVal parcela_limite As Integer, _
                                     ByVal lei As String, _
                                     ByVal valor As Decimal, _
                                     ByVal correcao As Decimal, _
                                     ByVal multa As Decimal, _
                                     ByVal juros As Decimal, _
                                     ByVal outros As Decimal, _
                                     ByVal desconto As Decimal, _
                                     ByVal valor_corrigido As Decimal, _
                                     ByVal desconto_correcao As Decimal, _
                                     ByVal desconto_multa As Decimal, _
                                     ByVal desconto_juros As Decimal)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "insert into tb_tmp_simulacao_parc_det(chave,parcela_limite,lei,valor,correcao,multa,juros,outros,desconto,valor_corrigido,usuario,desconto_correcao,desconto_multa,desconto_juros) values " & _
                            "(@chave,@parcela_limite,@lei,@valor,@correcao,@multa,@juros,@outros,@desconto,@valor_corrigido,@usuario,@desconto_correcao,@desconto_multa,@desconto_juros)"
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
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@desconto_correcao", SqlDbType.Decimal).Value = desconto_correcao
        cmd.Parameters.Add("@desconto_multa", SqlDbType.Decimal).Value = desconto_multa
        cmd.Parameters.Add("@desconto_juros", SqlDbType.Decimal).Value = desconto_juros
        ' Open is skipped when conn is already open, but Finally closes it anyway, so a caller
        ' that had conn open gets it back closed.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
            cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs two deletes through one command: first the header table, then the detail table, each
    ''' filtered by the current user and each closing conn afterwards.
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
        ' Clearing first means the second statement carries exactly one @usuario.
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
            cmd.Dispose()
        End Try
        cmd = Nothing
    End Sub
    ''' <summary>
    ''' Takes the first matching row by data_limite, which is the earliest limit date on or after
    ''' vencimento. A row matches when max_parcela &lt;= qtd_parcela &lt;= parcela_final. For
    ''' example, 12 installments match a row with max_parcela 1 and parcela_final 24, but not a row
    ''' whose parcela_final is 10.
    ''' </summary>
    Public Sub CalculaParametrosSimulacao(ByVal qtd_parcela As Integer, _
                                          ByVal vencimento As Date, _
                                          ByVal sistema As String, ByVal chave As String)
        Dim wdesconto_multa As Decimal = 0
        Dim wdesconto_juros As Decimal = 0
        Dim wdesconto_correcao As Decimal = 0
        Dim wcorrente As String = ""
        Dim wparcelamento As String = ""
        Dim wvalor_limite As Decimal = 0
        Dim ws As String = ""
        Dim wsistemadesconto As String = "N"
        ws = "SELECT top 1 * from tb_parcelamento_parametros where data_exclusao is null and exercicio=@exercicio and data_limite >= @vencimento and max_parcela <= @parcela and parcela_final >= @parcela"
        'Verifica se existe Desconto pelo Sistema
        If sistema <> "" Then
            ' An empty sistema skips this lookup and keeps only rows with a null sistema. A
            ' non-numeric value makes CInt throw.
            wsistemadesconto = VerSistemaParametro(CInt(sistema), vencimento)
        End If
        If wsistemadesconto = "S" Then
            ws = ws + " and sistema = @sistema"
        Else
            ws = ws + " and sistema is null"
        End If

        ws = ws + " order by data_limite"

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter(ws, conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        ' @sistema is added only when the SQL text contains the sistema filter, so the parameter
        ' list always matches the query.
        If wsistemadesconto = "S" Then
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        ' Fill opens and closes conn by itself when it is closed.
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim dw As DataRow = ds.Tables(0).Rows.Item(0)
            If Not IsDBNull(dw.Item("desc_correcao")) Then
                ' These Decimal fields are assigned from strings, so the conversion follows the
                ' current culture's number format.
                wdesconto_correcao = dw.Item("desc_correcao").ToString
            End If
            If Not IsDBNull(dw.Item("desc_multa")) Then
                wdesconto_multa = dw.Item("desc_multa").ToString
            End If
            If Not IsDBNull(dw.Item("desc_juros")) Then
                wdesconto_juros = dw.Item("desc_juros").ToString
                ' The juros discount is also shown on the form, and "0,00" is shown when the
                ' column is null.
                FrmParcelamento.TxtDesconto.Text = wdesconto_juros
            Else
                FrmParcelamento.TxtDesconto.Text = "0,00"
            End If
            If Not IsDBNull(dw.Item("corrente")) Then
                wcorrente = dw.Item("corrente").ToString
            End If
            If Not IsDBNull(dw.Item("parcelamento")) Then
                wparcelamento = dw.Item("parcelamento").ToString
            End If
            If Not IsDBNull(dw.Item("valor_limite")) Then
                wvalor_limite = dw.Item("valor_limite").ToString
            End If
            ' WkJuros_Parc_Parcela defaults to 1 when parc_moratorio is null. When juros_moratorio
            ' is null, only WkJuros_Parcelamento is reset to 0, and WkJuros_Parc_Parcela keeps its
            ' previous value.
            If Not IsDBNull(dw.Item("juros_moratorio")) Then
                WkJuros_Parcelamento = dw.Item("juros_moratorio").ToString
                If Not IsDBNull(dw.Item("parc_moratorio")) Then
                    WkJuros_Parc_Parcela = dw.Item("parc_moratorio")
                Else
                    WkJuros_Parc_Parcela = 1
                End If
            Else
                WkJuros_Parcelamento = 0
            End If
            If Not IsDBNull(dw.Item("lei")) Then
                wlei = dw.Item("lei").ToString
            Else
                wlei = ""
            End If
            FrmParcelamento.TxtValorLimite.Text = wvalor_limite
            ' valor_limite only reaches the form. The three discounts, corrente, parcelamento and
            ' lei are what drive GerarDescontoSimulacao.
            GerarDescontoSimulacao(wdesconto_correcao, wdesconto_multa, wdesconto_juros, wcorrente, wparcelamento, chave, qtd_parcela, wlei)
        Else
            ' With no matching row, no discounts are generated and the limit is shown as 0. The
            ' installment count is lowered by one, for example from 5 to 4, but never below 1.
            MsgBox("Numero de Parcela Inválida para este vencimento!")
            If FrmParcelamento.TxtQtdParcela.Value > 1 Then
                FrmParcelamento.TxtQtdParcela.Value = FrmParcelamento.TxtQtdParcela.Value - 1
            End If
            FrmParcelamento.TxtValorLimite.Text = 0
        End If
    End Sub
#End Region

End Class
