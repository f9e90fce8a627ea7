' Copies payment dates for system 8 from the local SQL Server financial table to the boletos table
' in the MySQL web database. VerificaConexao reads the "notaeletronica" web settings and hands
' them to ConectaInternet. sincronizar selects the payments in a date range and calls pagamentoweb
' once per row. pagamentoweb opens conn_internet, runs one update and closes the connection. Every
' method reports failure as the string "Erro" and not as an exception.
Imports Arrecadacao.CadSis
Imports MySql.Data.MySqlClient

Public Class dbNotaEletronica_PagamentoBoletos

    ''' <summary>
    ''' Returns "" when every row updates or when no row is in the range. It returns "Erro" after
    ''' the first failing row, where the loop stops after a message, or on any exception.
    ''' </summary>
    Public Function sincronizar(ByVal dataini As Date, ByVal datafinal As Date)
        Try
            Dim dtrel As New DataSet
            Dim Str As String
            Dim dataconexao As Date
            Dim nossonumero1 As String = ""
            Dim valor_a_pagar As Decimal = 0.0
            Dim wk_err As String = ""
            Str = "Select * from tb_cadastro_financeiro where sistema=8 and pagamento BETWEEN @dataini AND @datafin order by pagamento"
            Dim da = New SqlClient.SqlDataAdapter(Str, conn)
            da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = dataini
            da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
            da.Fill(dtrel)
            For Each row As DataRow In dtrel.Tables(0).Rows
                nossonumero1 = (row("nossonumero").ToString())
                ' The date and the amount go through ToString and are converted back implicitly.
                ' Parsing therefore depends on the current culture settings.
                dataconexao = row("pagamento").ToString()
                nossonumero1 = row("nossonumero").ToString()
                valor_a_pagar = row("valor").ToString()
                wk_err = pagamentoweb(nossonumero1, dataconexao, valor_a_pagar)
                ' Lets the UI process pending events between rows of a long sync.
                My.Application.DoEvents()
                If wk_err <> "" Then MsgBox("Ocorreu algum erro, entre em contato com o suporte técnico!") : Exit For
            Next
            Return wk_err
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    Public Function pagamentoweb(ByVal nossonumero As String, ByVal pagamento As Date, ByVal valor As Decimal)
        Try
            Dim cmd As New MySqlCommand("", conn_internet)
            ' A boleto matches only if the amount is equal and the number is in either nossonumero
            ' or processamento. When nothing matches, zero rows change and the call still returns
            ' "".
            cmd.CommandText = "update boletos set dtpagamento=@pagamento where valortotal=@valor and (nossonumero=@nossonumero or processamento=@nossonumero)"
            cmd.Parameters.Add("@valor", MySqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@pagamento", MySqlDbType.Date).Value = pagamento
            cmd.Parameters.Add("@nossonumero", MySqlDbType.VarChar).Value = nossonumero
            cmd.Connection = conn_internet
            conn_internet.Open()
            cmd.ExecuteNonQuery()
            conn_internet.Close()
            Return ""
        Catch ex As Exception
            ' Closing here as well keeps conn_internet from staying open after a failed update, so
            ' the next call's Open can succeed.
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function


    Public Function VerificaConexao()
        Dim wUsuario As String = ""
        Dim wSenha As String = ""
        Dim wHost As String = ""
        Dim wPorta As String = ""
        Dim wBanco As String = ""

        Dim wkmsg As String = ""
        Try
            Dim dtcidade As New DataSet
            Dim Str As String = "Select * from tb_configuracao_web where nome = @nome"
            Dim da = New SqlClient.SqlDataAdapter(Str, conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(dtcidade)

            ' Only the first matching configuration row is used.
            If dtcidade.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = dtcidade.Tables(0).Rows(0)

                wHost = row("host_name").ToString()
                wBanco = row("data_base").ToString()
                wPorta = row("porta").ToString()
                wUsuario = row("usuario").ToString()
                wSenha = Crypt(row("senha"))
                ' The port is not checked, so it may be empty when passed on. The password is
                ' tested after Crypt.
                If wHost = "" Or wBanco = "" Or wUsuario = "" Or wSenha = "" Then
                    wkmsg = "Parâmetros de configuração inválido!"
                Else
                    wkmsg = ConectaInternet(wHost, wUsuario, wSenha, wBanco, wPorta)
                End If
            Else
                wkmsg = "Configurar conexão com o banco de dados web"
            End If
            Return wkmsg
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
