Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' Keeps the registry API credentials in tb_parametros_sinter as a history: a row with a null
''' data_exclusao is active, and older rows are retired by stamping that column rather than being
''' deleted.
''' </summary>
Public Class dbSinterApi
    ''' <summary>
    ''' Returns Nothing both when no active row exists and when any step throws, so callers cannot
    ''' tell an empty table from a read failure.
    ''' </summary>
    Public Function CarregarConfiguracao() As dbSinterApiMap.SinterApiConfig
        Dim config As dbSinterApiMap.SinterApiConfig = Nothing

        Try
            Dim cmd As New SqlClient.SqlCommand("SELECT * FROM tb_parametros_sinter WHERE data_exclusao IS NULL", conn)

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    config = New dbSinterApiMap.SinterApiConfig()

                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim columnName As String = reader.GetName(i)
                        Dim value As Object = reader(i)

                        ' Null columns are skipped, leaving the property at the default of a new
                        ' SinterApiConfig.
                        If value Is DBNull.Value Then
                            Continue For
                        End If

                        ' The lookup is case-sensitive, so a column is copied only when its name
                        ' matches a writable property exactly; other columns are ignored, and a
                        ' value Convert.ChangeType cannot turn into the property type throws and
                        ' makes the whole load return Nothing.
                        Dim prop As PropertyInfo = config.GetType().GetProperty(columnName)

                        If prop IsNot Nothing AndAlso prop.CanWrite Then
                            prop.SetValue(config, Convert.ChangeType(value, prop.PropertyType), Nothing)
                        End If
                    Next
                End If
            End Using

            conn.Close()
        Catch ex As Exception
            config = Nothing
        End Try

        Return config
    End Function
    ''' <summary>
    ''' Returns the number of rows written, or -1 on any exception; which statement runs depends on
    ''' the row that is active now.
    ''' </summary>
    Public Function SalvarConfiguracao(config As dbSinterApiMap.SinterApiConfig) As Integer
        Dim tran As SqlClient.SqlTransaction = Nothing
        Try
            Dim affectedRows As Integer = 0
            ' A read failure here also yields Nothing, which sends the call down the insert path at
            ' the end; that insert writes nothing while an active row exists.
            Dim currentConfig As dbSinterApiMap.SinterApiConfig = CarregarConfiguracao()
            If Not IsNothing(currentConfig) Then
                ' A new clientId starts a new history row: every active row is retired first, then
                ' the new settings are inserted with the current time.
                If config.clientId <> currentConfig.clientId Then
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    tran = conn.BeginTransaction()
                    Dim oldVerRow = RetirarAtivas(tran)

                    ' If nothing was retired (0), the insert is skipped and the method returns 0
                    ' without saving; if either statement fails, both are rolled back and -1 is returned.
                    If oldVerRow > 0 Then
                        Dim cmd As New SqlClient.SqlCommand( _
                                        "INSERT INTO tb_parametros_sinter (urlApi, tokenEndpoint, clientId, clientSecret, data) " &
                                        "VALUES (@urlApi, @tokenEndpoint, @clientId, @clientSecret, @data)",
                                        conn, tran)
                        cmd.Parameters.Add("@urlApi", SqlDbType.VarChar).Value = config.urlApi
                        cmd.Parameters.Add("@tokenEndpoint", SqlDbType.VarChar).Value = config.tokenEndpoint
                        cmd.Parameters.Add("@clientId", SqlDbType.VarChar).Value = config.clientId
                        cmd.Parameters.Add("@clientSecret", SqlDbType.VarChar).Value = config.clientSecret
                        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now

                        affectedRows = cmd.ExecuteNonQuery
                    End If
                    tran.Commit()
                    conn.Close()
                Else
                    ' Same clientId: the row is overwritten in place, matched by config.id rather
                    ' than currentConfig.id, so the caller must pass the id of the loaded row or a
                    ' different row, or none, is updated.
                    Dim cmd As New SqlClient.SqlCommand( _
                                        "UPDATE tb_parametros_sinter " &
                                        "SET urlApi = @urlApi, tokenEndpoint = @tokenEndpoint, " &
                                        "clientId = @clientId, clientSecret = @clientSecret, data = @data " &
                                        "WHERE id = @id",
                                        conn)
                    cmd.Parameters.Add("@id", SqlDbType.VarChar).Value = config.id
                    cmd.Parameters.Add("@urlApi", SqlDbType.VarChar).Value = config.urlApi
                    cmd.Parameters.Add("@tokenEndpoint", SqlDbType.VarChar).Value = config.tokenEndpoint
                    cmd.Parameters.Add("@clientId", SqlDbType.VarChar).Value = config.clientId
                    cmd.Parameters.Add("@clientSecret", SqlDbType.VarChar).Value = config.clientSecret
                    cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now

                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If

                    affectedRows = cmd.ExecuteNonQuery
                    conn.Close()
                End If
            Else
                ' No active row was found, so the settings become the first active row.
                Dim cmd As New SqlClient.SqlCommand( _
                            "INSERT INTO tb_parametros_sinter (urlApi, tokenEndpoint, clientId, clientSecret, data) " &
                            "SELECT @urlApi, @tokenEndpoint, @clientId, @clientSecret, @data " &
                            "WHERE NOT EXISTS (SELECT 1 FROM tb_parametros_sinter WHERE data_exclusao IS NULL)",
                            conn)
                cmd.Parameters.Add("@urlApi", SqlDbType.VarChar).Value = config.urlApi
                cmd.Parameters.Add("@tokenEndpoint", SqlDbType.VarChar).Value = config.tokenEndpoint
                cmd.Parameters.Add("@clientId", SqlDbType.VarChar).Value = config.clientId
                cmd.Parameters.Add("@clientSecret", SqlDbType.VarChar).Value = config.clientSecret
                cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                affectedRows = cmd.ExecuteNonQuery
                conn.Close()
            End If
            Return affectedRows
        Catch ex As Exception
            ' Closing the connection rolls back a transaction that was not committed.
            If tran IsNot Nothing AndAlso tran.Connection IsNot Nothing Then
                conn.Close()
            End If
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Retires every active row at once by stamping data_exclusao with the current time and returns
    ''' the count, or -1 on an exception; until a new row is inserted, CarregarConfiguracao then
    ''' returns Nothing.
    ''' </summary>
    Public Function SetDataExclusao() As Integer
        Try
            Dim affectedRows As Integer = 0
            Dim cmd As New SqlClient.SqlCommand( _
                                        "Update tb_parametros_sinter " &
                                        "SET data_exclusao = @data_exclusao " &
                                        "WHERE data_exclusao IS NULL",
                                        conn)
            cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            affectedRows = cmd.ExecuteNonQuery
            conn.Close()
            Return affectedRows
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Retires every active row inside the given transaction and returns the count.
    ''' </summary>
    Private Function RetirarAtivas(tran As SqlClient.SqlTransaction) As Integer
        Dim cmd As New SqlClient.SqlCommand( _
                                    "Update tb_parametros_sinter " &
                                    "SET data_exclusao = @data_exclusao " &
                                    "WHERE data_exclusao IS NULL",
                                    conn, tran)
        cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now
        Return cmd.ExecuteNonQuery
    End Function
End Class
