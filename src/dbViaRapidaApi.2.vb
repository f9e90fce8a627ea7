''' <summary>
''' Reads and writes the single active row of viarapida_config through the shared connection conn,
''' where active means data_exclusao is null and the highest id wins. CarregarConfiguracao maps that
''' row onto a ViaRapidaConfig by matching column names to property names. SalvarConfiguracao loads
''' first and then updates the active row, inserts a first row, or soft-deletes the active rows and
''' inserts a replacement in one transaction. The public methods open conn only when it is closed
''' and close it on success or error. Failures come back as Nothing or -1 instead of exceptions.
''' </summary>
Public Class dbViaRapidaApi

    ' Set when the last CarregarConfiguracao call failed with an error.
    Private _falhaCarregar As Boolean = False

    Public Function CarregarConfiguracao() As dbViaRapidaApiMap.ViaRapidaConfig
        Try
            ' Reset at the start so the flag describes only this call, not an earlier failure.
            _falhaCarregar = False
            Dim _config As dbViaRapidaApiMap.ViaRapidaConfig = Nothing

            ' TOP 1 with ORDER BY id DESC returns only the newest undeleted row when several are
            ' active.
            Dim cmd As New SqlClient.SqlCommand("SELECT TOP 1 * FROM viarapida_config WHERE data_exclusao IS NULL ORDER BY id DESC", conn)

            If (conn.State = ConnectionState.Closed) Then
                conn.Open()
            End If

            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    _config = New dbViaRapidaApiMap.ViaRapidaConfig

                    ' Percorre todas as colunas retornadas pela query
                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim colName As String = reader.GetName(i)
                        Dim colValue = reader.Item(i)

                        If Not colValue Is DBNull.Value Then
                            ' GetProperty matches the exact public property name, so a column with
                            ' no matching writable property is skipped without error.
                            Dim prop = _config.GetType().GetProperty(colName)
                            If prop IsNot Nothing AndAlso prop.CanWrite Then
                                ' ChangeType converts the database value to the property's type,
                                ' such as an Int64 column into an Integer property. A conversion
                                ' that throws reaches the Catch, which returns Nothing and sets
                                ' the flag.
                                prop.SetValue(_config, Convert.ChangeType(colValue, prop.PropertyType), Nothing)
                            End If
                        End If
                    Next
                End If
            End Using

            conn.Close()

            Return _config

        Catch ex As Exception
            ' Any error returns Nothing, as having no active row does; the flag tells the two apart.
            _falhaCarregar = True
            conn.Close()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows affected, which is 1 for a single insert or update. It returns 0 when the
    ''' transactional path marked nothing and -1 on any failure, including a failed load.
    ''' </summary>
    Public Function SalvarConfiguracao(config As dbViaRapidaApiMap.ViaRapidaConfig) As Integer
        Try
            Dim response As Integer = 0

            Dim config_banco = CarregarConfiguracao()
            ' Stops before writing so that a load error is not treated as an empty table and
            ' followed by a second insert.
            If _falhaCarregar Then Return -1
            If Not IsNothing(config_banco) Then

                ' A different creating user replaces the row, while the same user edits it in
                ' place. For example, if the active row has user_criacao 5 and config has 7, the
                ' old row gets data_exclusao and a new row is inserted, returning 1. If config
                ' also has 5, the UPDATE below runs instead.
                If (config.user_criacao <> config_banco.user_criacao) Then
                    If (conn.State = ConnectionState.Closed) Then
                        conn.Open()
                    End If
                    Dim transacao As SqlClient.SqlTransaction = conn.BeginTransaction()
                    Dim setDataExclusao As Integer = Me.SetDataExclusao(transacao)
                    ' The insert runs only if at least one row was marked. If none was marked,
                    ' nothing is written and 0 is returned. Both run in one transaction: if either
                    ' fails, closing the connection rolls both back and -1 is returned.
                    If (setDataExclusao > 0) Then

                        Dim cmd As New SqlClient.SqlCommand("INSERT INTO viarapida_config (usuario, senha, url_token, url_inscricao, url_consulta, url_analise, user_criacao, data) VALUES (@usuario, @senha, @url_token, @url_inscricao, @url_consulta, @url_analise, @user_criacao, @data)", conn, transacao)
                        cmd.Parameters.Add("@usuario", SqlDbType.VarChar).Value = config.usuario
                        cmd.Parameters.Add("@senha", SqlDbType.VarChar).Value = config.senha
                        cmd.Parameters.Add("@url_token", SqlDbType.VarChar).Value = config.url_token
                        cmd.Parameters.Add("@url_inscricao", SqlDbType.VarChar).Value = config.url_inscricao
                        cmd.Parameters.Add("@url_consulta", SqlDbType.VarChar).Value = config.url_consulta
                        cmd.Parameters.Add("@url_analise", SqlDbType.VarChar).Value = config.url_analise
                        cmd.Parameters.Add("@user_criacao", SqlDbType.Int).Value = config.user_criacao
                        ' The timestamp is the local clock of the machine running this code, not
                        ' the database server's.
                        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now

                        response = cmd.ExecuteNonQuery()
                        transacao.Commit()

                    End If
                    conn.Close()

                Else
                    ' The WHERE uses config.id, not config_banco.id, so the caller must pass the
                    ' id of the active row. If it matches no row, nothing changes and 0 is
                    ' returned.
                    Dim cmd As New SqlClient.SqlCommand("UPDATE viarapida_config SET usuario = @usuario, senha = @senha, url_token = @url_token, url_inscricao = @url_inscricao, url_consulta = @url_consulta, url_analise = @url_analise, user_criacao = @user_criacao, data = @data WHERE id = @id", conn)
                    cmd.Parameters.Add("@id", SqlDbType.VarChar).Value = config.id
                    cmd.Parameters.Add("@usuario", SqlDbType.VarChar).Value = config.usuario
                    cmd.Parameters.Add("@senha", SqlDbType.VarChar).Value = config.senha
                    cmd.Parameters.Add("@url_token", SqlDbType.VarChar).Value = config.url_token
                    cmd.Parameters.Add("@url_inscricao", SqlDbType.VarChar).Value = config.url_inscricao
                    cmd.Parameters.Add("@url_consulta", SqlDbType.VarChar).Value = config.url_consulta
                    cmd.Parameters.Add("@url_analise", SqlDbType.VarChar).Value = config.url_analise
                    cmd.Parameters.Add("@user_criacao", SqlDbType.Int).Value = config.user_criacao
                    cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now


                    If (conn.State = ConnectionState.Closed) Then
                        conn.Open()
                    End If

                    response = cmd.ExecuteNonQuery()

                    conn.Close()

                End If
            Else
                ' This is reached when no active row exists, such as for an empty table or after
                ' every row was soft-deleted. It inserts without a transaction.
                Dim cmd As New SqlClient.SqlCommand("INSERT INTO viarapida_config (usuario, senha, url_token, url_inscricao, url_consulta, url_analise, user_criacao, data) VALUES (@usuario, @senha, @url_token, @url_inscricao, @url_consulta, @url_analise, @user_criacao, @data)", conn)
                cmd.Parameters.Add("@usuario", SqlDbType.VarChar).Value = config.usuario
                cmd.Parameters.Add("@senha", SqlDbType.VarChar).Value = config.senha
                cmd.Parameters.Add("@url_token", SqlDbType.VarChar).Value = config.url_token
                cmd.Parameters.Add("@url_inscricao", SqlDbType.VarChar).Value = config.url_inscricao
                cmd.Parameters.Add("@url_consulta", SqlDbType.VarChar).Value = config.url_consulta
                cmd.Parameters.Add("@url_analise", SqlDbType.VarChar).Value = config.url_analise
                cmd.Parameters.Add("@user_criacao", SqlDbType.Int).Value = config.user_criacao
                cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now

                If (conn.State = ConnectionState.Closed) Then
                    conn.Open()
                End If

                response = cmd.ExecuteNonQuery()

                conn.Close()

            End If


            Return response
        Catch ex As Exception
            conn.Close()
            Return -1
        End Try
    End Function


    ''' <summary>
    ''' Soft-deletes every active row on its own, outside any transaction, with all rows sharing one
    ''' timestamp. It returns how many were marked, 0 when none were active, or -1 on error.
    ''' </summary>
    Public Function SetDataExclusao() As Integer
        Try
            Dim response As Integer = 0
            Dim cmd As New SqlClient.SqlCommand("Update viarapida_config SET data_exclusao = @data_exclusao WHERE data_exclusao IS NULL", conn)
            cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now


            If (conn.State = ConnectionState.Closed) Then
                conn.Open()
            End If

            response = cmd.ExecuteNonQuery()

            conn.Close()

            Return response
        Catch ex As Exception
            conn.Close()
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Soft-deletes every active row inside the given transaction and returns the count.
    ''' </summary>
    Private Function SetDataExclusao(transacao As SqlClient.SqlTransaction) As Integer
        ' The command must carry transacao because SqlClient rejects commands on a connection with
        ' a pending transaction otherwise. This method neither opens nor closes conn and lets
        ' exceptions reach the caller's Catch.
        Dim cmd As New SqlClient.SqlCommand("Update viarapida_config SET data_exclusao = @data_exclusao WHERE data_exclusao IS NULL", conn, transacao)
        cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now
        Return cmd.ExecuteNonQuery()
    End Function

End Class
