''' <summary>
''' Reads and writes the change log of taxpayer records through the shared connection conn.
''' BuscarUsuarios and BuscarContribuintes return DataTables of users and taxpayers sorted by name,
''' and BuscarLogs returns log rows joined to the user and taxpayer names for a range of whole days.
''' InserirLog appends one log row and returns 1. When one of these methods catches an error, it
''' shows a message box and returns 0 instead of its normal result, so callers must check what they
''' got before using it as a table.
''' </summary>
Public Class dbContribuinteLog

    'Carrega lista de usuários que fizeram alterações
    Public Function BuscarUsuarios()

        Try

            Dim table As New DataTable
            Dim command As New SqlClient.SqlDataAdapter("SELECT U.id, UPPER(U.usuario) AS usuario FROM [dbo].[tb_usuario] U ORDER BY U.usuario", conn)

            command.Fill(table)

            Return table

        Catch ex As Exception
            MsgBox("Erro ao buscar os usuários no banco de dados: " & ex.Message)
            Return 0
        End Try

    End Function

    'Carrega lista de contribuintes
    Public Function BuscarContribuintes()

        Try

            Dim table As New DataTable
            Dim command As New SqlClient.SqlDataAdapter("SELECT C.codigo, C.nome FROM [dbo].[tb_contribuinte] C ORDER BY C.nome", conn)

            command.Fill(table)

            Return table

        Catch ex As Exception
            MsgBox("Erro ao buscar os contribuintes no banco de dados: " & ex.Message)
            Return 0
        End Try

    End Function

    Public Function BuscarLogs(ByVal data_inicial As Date, data_final As Date, ByVal contribuinte As Integer)

        Dim table As New DataTable

        Try

            ' The range covers whole days, from 00:00:00 on the start date to 23:59:59 on the end
            ' date, so passing the same date twice returns that single day. Each CASE returns the
            ' row's own column when its parameter is 0, which makes that condition always true and
            ' removes that filter.
            Dim command As New SqlClient.SqlDataAdapter("SELECT C.data, C.usuario, UPPER (U.usuario) AS UsuarioNome, C.contribuinte, CB.nome AS ContribuinteNome, C.cadastro, C.contribuinte_status, C.cad_fiscal_status, C.log_mensagem FROM [dbo].[tb_contribuinte_log] C INNER JOIN [dbo].[tb_usuario] U ON C.usuario = U.id INNER JOIN [dbo].[tb_contribuinte] CB ON C.contribuinte = CB.codigo WHERE C.data BETWEEN ('" & data_inicial.Year & "-" & data_inicial.Month & "-" & data_inicial.Day & " 00:00:00' AND '" & data_final.Year & "-" & data_final.Month & "-" & data_final.Day & " 23:59:59') AND C.usuario = CASE WHEN @usuario = 0 THEN C.usuario ELSE" & vbTab & "@usuario END AND C.contribuinte = CASE WHEN @contribuinte = 0 THEN C.contribuinte ELSE" & vbTab & "@contribuinte END", conn)
            ' With @usuario fixed at 0, the user condition keeps every row, so only the dates and
            ' the taxpayer code filter the result. A contribuinte of 0 likewise returns logs for
            ' all taxpayers.
            command.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = 0
            command.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte

            command.Fill(table)
            ' Fill opens and closes the connection by itself when it starts closed, and this Close
            ' also shuts it if it was already open before the call.
            conn.Close()

            Return table

        Catch ex As SqlClient.SqlException
            MsgBox("Erro ao buscar os logs no banco de dados: " & ex.Message)
            Return 0
        End Try

    End Function

    Public Function InserirLog(ByVal data As Date, ByVal usuario As Integer, ByVal cadastro As Double, ByVal contribuinte As Double, ByVal contribuinte_status As String, ByVal cad_fiscal_status As String, ByVal log_mensagem As String)

        Dim command As SqlClient.SqlCommand

        Try

            command = New SqlClient.SqlCommand("INSERT INTO [dbo].[tb_contribuinte_log](data, usuario, contribuinte, cadastro, contribuinte_status, cad_fiscal_status, log_mensagem) VALUES (@data, @usuario, @contribuinte, @cadastro, @contribuinte_status, @cad_fiscal_status, @log_mensagem)", conn)

            command.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            command.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            ' Both codes arrive as Double but are typed as BigInt for the database.
            command.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            command.Parameters.Add("@contribuinte_status", SqlDbType.VarChar).Value = contribuinte_status
            command.Parameters.Add("@cad_fiscal_status", SqlDbType.VarChar).Value = cad_fiscal_status
            command.Parameters.Add("@log_mensagem", SqlDbType.VarChar).Value = log_mensagem

            ' The connection is opened only if it is closed, and it is closed after the insert
            ' whatever its earlier state was.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            command.ExecuteScalar()
            conn.Close()

            Return 1

        Catch ex As SqlClient.SqlException
            ' Closing here keeps a failed insert from leaving the shared connection open.
            conn.Close()
            MsgBox("Erro ao gravar o log no banco de dados: " & ex.Message, MsgBoxStyle.Critical)
            Return 0
        End Try

    End Function

End Class
