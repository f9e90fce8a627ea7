Imports System.Data.SqlClient

''' <summary>
''' Reads users, taxpayers and log entries for the taxpayer change log and writes new entries, all
''' through conn. On a caught error each method shows a message box and returns 0 instead of a
''' table, so callers must check the type of the result.
''' </summary>
Public Class dbContribuinteLog

    ''' <summary>
    ''' Returns every user with the name upper-cased and ordered by name. Fill opens and closes conn
    ''' itself when conn starts closed.
    ''' </summary>
    Public Function BuscarUsuarios()
        Try
            Dim dt As DataTable = New DataTable()

            Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter("SELECT U.id, UPPER(U.usuario) AS usuario FROM [dbo].[tb_usuario] U ORDER BY U.usuario", conn)
            dataAdapter.Fill(dt)
            BuscarUsuarios = dt
        Catch ex As Exception
            MsgBox("Erro ao buscar os usuários no banco de dados: " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the code and name of every taxpayer, ordered by name. On failure it returns 0 like
    ''' the user lookup.
    ''' </summary>
    Public Function BuscarContribuintes()
        Try
            Dim dt As DataTable = New DataTable()

            Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter("SELECT C.codigo, C.nome FROM [dbo].[tb_contribuinte] C ORDER BY C.nome", conn)
            dataAdapter.Fill(dt)
            BuscarContribuintes = dt
        Catch ex As Exception
            MsgBox("Erro ao buscar os contribuintes no banco de dados: " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Only SqlException is caught here, so any other error reaches the caller.
    ''' </summary>
    Public Function BuscarLogs(ByVal data_inicial As Date, ByVal data_final As Date, ByVal contribuinte As Integer)
        Dim dt As DataTable = New DataTable()

        Try
            ' Dates are written into the text as year-month-day without zero padding, with times
            ' 00:00:00 and 23:59:59, so both end days are included whole. A parameter of 0 makes
            ' its CASE yield the row's own column, which matches every row with a non-null value;
            ' any other value filters on equality. The inner joins drop entries whose user or
            ' taxpayer no longer exists.
            Dim dataAdapterCadIcms As SqlDataAdapter = New SqlDataAdapter("SELECT C.data, C.usuario, UPPER (U.usuario) AS UsuarioNome, C.contribuinte, CB.nome AS ContribuinteNome, C.cadastro, C.contribuinte_status, C.cad_fiscal_status, C.log_mensagem FROM [dbo].[tb_contribuinte_log] C INNER JOIN [dbo].[tb_usuario] U ON C.usuario = U.id INNER JOIN [dbo].[tb_contribuinte] CB ON C.contribuinte = CB.codigo WHERE C.data BETWEEN ('" & data_inicial.Year & "-" & data_inicial.Month & "-" & data_inicial.Day & " 00:00:00' AND '" & data_final.Year & "-" & data_final.Month & "-" & data_final.Day & " 23:59:59') AND C.usuario = CASE WHEN @usuario = 0 THEN C.usuario ELSE	@usuario END AND C.contribuinte = CASE WHEN @contribuinte = 0 THEN C.contribuinte ELSE	@contribuinte END", conn)
            ' The user filter is always 0 here, so entries by every user are returned.
            dataAdapterCadIcms.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = 0
            ' A contribuinte of 0 returns entries for all taxpayers; 15, for example, returns only
            ' taxpayer 15's entries.
            dataAdapterCadIcms.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            dataAdapterCadIcms.Fill(dt)
            ' Closed explicitly because Fill leaves conn open when it was already open.
            conn.Close()

            Return dt
        Catch ex As SqlException
            MsgBox("Erro ao buscar os logs no banco de dados: " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns 1 after the insert and 0 after a SqlException; other exceptions propagate.
    ''' </summary>
    Public Function InserirLog(ByVal data As Date, ByVal usuario As Integer, ByVal cadastro As Double, ByVal contribuinte As Double, ByVal contribuinte_status As String, ByVal cad_fiscal_status As String, ByVal log_mensagem As String)
        Try
            Dim xComando As SqlCommand = New SqlCommand("INSERT INTO [dbo].[tb_contribuinte_log](data, usuario, contribuinte, cadastro, contribuinte_status, cad_fiscal_status, log_mensagem) VALUES (@data, @usuario, @contribuinte, @cadastro, @contribuinte_status, @cad_fiscal_status, @log_mensagem)", conn)
            xComando.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            xComando.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            ' The Double values for contribuinte and cadastro are sent as BigInt parameters.
            xComando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            xComando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            xComando.Parameters.Add("@contribuinte_status", SqlDbType.VarChar).Value = contribuinte_status
            xComando.Parameters.Add("@cad_fiscal_status", SqlDbType.VarChar).Value = cad_fiscal_status
            xComando.Parameters.Add("@log_mensagem", SqlDbType.VarChar).Value = log_mensagem
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The insert returns no rows, so the scalar result is discarded.
            xComando.ExecuteScalar()

            Return 1
        Catch ex As SqlException
            MsgBox("Erro ao gravar o log no banco de dados: " & ex.Message, MsgBoxStyle.Critical)
            Return 0
        Finally
            ' Closed even when conn was found open before the insert, and after an error.
            conn.Close()
        End Try
    End Function

End Class
