Imports System.Reflection
Imports System.Data.SqlClient

''' <summary>
''' Every method opens the shared conn only when it is closed and closes it again after the
''' command.
''' </summary>
Public Class dbSinterApi

    ''' <summary>
    ''' Carrega a configuração da API Sinter do banco de dados.
    ''' O método utiliza reflexão para mapear dinamicamente os campos retornados
    ''' do banco de dados para as propriedades do objeto <see cref="dbSinterApiMap.SinterApiConfig"/>.
    ''' Isso garante que novas colunas da tabela possam ser adicionadas sem exigir
    ''' alteração neste método, bastando apenas atualizar o model.
    ''' </summary>
    Public Function CarregarConfiguracao() As dbSinterApiMap.SinterApiConfig
        Dim config As dbSinterApiMap.SinterApiConfig = Nothing
        Try
            ' Only the first row returned is mapped. Columns with no matching writable
            ' property are ignored.
            Dim cmd As New SqlCommand("SELECT * FROM tb_parametros_sinter WHERE data_exclusao IS NULL", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    config = New dbSinterApiMap.SinterApiConfig()

                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim columnName As String = reader.GetName(i)
                        Dim value As Object = reader(i)

                        ' A NULL column leaves the property at its default, for example data =
                        ' DateTime.MinValue.
                        If value IsNot DBNull.Value Then
                            Dim propInfo As PropertyInfo = config.GetType().GetProperty(columnName)
                            If propInfo IsNot Nothing AndAlso propInfo.CanWrite Then
                                ' If a column value cannot be converted to the property type,
                                ' this throws. The whole load then returns Nothing.
                                propInfo.SetValue(config, Convert.ChangeType(value, propInfo.PropertyType), Nothing)
                            End If
                        End If
                    Next
                End If
            End Using
            conn.Close()
        Catch ex As Exception
            ' Any failure ends up here. A failed load looks the same to callers as an empty
            ' table; the insert in SalvarConfiguracao then writes nothing while an active row
            ' exists.
            config = Nothing
        End Try

        Return config
    End Function

    ''' <summary>
    ''' Salva a configuração da API Sinter no banco de dados.
    ''' Se já existir uma configuração registrada, ela é atualizada pelo ID;
    ''' caso contrário, um novo registro é inserido.
    ''' </summary>
    Public Function SalvarConfiguracao(config As dbSinterApiMap.SinterApiConfig) As Integer
        ' Returns the rows affected, 0 when nothing was written, or -1 on an exception.
        Try
            Dim ret As Integer = 0
            Dim cfg As dbSinterApiMap.SinterApiConfig = Me.CarregarConfiguracao()

            If Not IsNothing(cfg) Then

                ' A different clientId retires the current rows by stamping data_exclusao and
                ' then inserts a new row. The same clientId updates the stored row in place.
                If Not config.clientId = cfg.clientId Then

                    ' Retiring and inserting run in one transaction: if either fails, closing the
                    ' connection rolls both back and -1 is returned. Otherwise the new row is
                    ' inserted.
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    Dim tran As SqlTransaction = conn.BeginTransaction()
                    RetirarAtivas(tran)

                    Dim cmdInsert As New SqlCommand("INSERT INTO tb_parametros_sinter (urlApi, tokenEndpoint, clientId, clientSecret, data) " &
                                                "VALUES (@urlApi, @tokenEndpoint, @clientId, @clientSecret, @data)", conn, tran)
                    cmdInsert.Parameters.Add("@urlApi", SqlDbType.VarChar).Value = config.urlApi
                    cmdInsert.Parameters.Add("@tokenEndpoint", SqlDbType.VarChar).Value = config.tokenEndpoint
                    cmdInsert.Parameters.Add("@clientId", SqlDbType.VarChar).Value = config.clientId
                    cmdInsert.Parameters.Add("@clientSecret", SqlDbType.VarChar).Value = config.clientSecret
                    ' The stored date is always the local time of saving. config.data is
                    ' ignored.
                    cmdInsert.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now

                    ret = cmdInsert.ExecuteNonQuery()
                    tran.Commit()
                    conn.Close()
                Else

                    Dim cmdUpdate As New SqlCommand("UPDATE tb_parametros_sinter SET urlApi = @urlApi, tokenEndpoint = @tokenEndpoint, clientId = @clientId, clientSecret = @clientSecret, data = @data WHERE id = @id", conn)
                    ' The update is keyed by config.id, so the caller must pass the id of the
                    ' stored row. If no row matches, the method returns 0.
                    cmdUpdate.Parameters.Add("@id", SqlDbType.VarChar).Value = config.id
                    cmdUpdate.Parameters.Add("@urlApi", SqlDbType.VarChar).Value = config.urlApi
                    cmdUpdate.Parameters.Add("@tokenEndpoint", SqlDbType.VarChar).Value = config.tokenEndpoint
                    cmdUpdate.Parameters.Add("@clientId", SqlDbType.VarChar).Value = config.clientId
                    cmdUpdate.Parameters.Add("@clientSecret", SqlDbType.VarChar).Value = config.clientSecret
                    cmdUpdate.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now

                    If conn.State = ConnectionState.Closed Then conn.Open()
                    ret = cmdUpdate.ExecuteNonQuery()
                    conn.Close()
                End If
            Else

                ' No stored configuration was found, so the first row is inserted.
                Dim cmdInsert As New SqlCommand("INSERT INTO tb_parametros_sinter (urlApi, tokenEndpoint, clientId, clientSecret, data) " &
                                                    "SELECT @urlApi, @tokenEndpoint, @clientId, @clientSecret, @data " &
                                                    "WHERE NOT EXISTS (SELECT 1 FROM tb_parametros_sinter WHERE data_exclusao IS NULL)", conn)
                cmdInsert.Parameters.Add("@urlApi", SqlDbType.VarChar).Value = config.urlApi
                cmdInsert.Parameters.Add("@tokenEndpoint", SqlDbType.VarChar).Value = config.tokenEndpoint
                cmdInsert.Parameters.Add("@clientId", SqlDbType.VarChar).Value = config.clientId
                cmdInsert.Parameters.Add("@clientSecret", SqlDbType.VarChar).Value = config.clientSecret
                cmdInsert.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now

                If conn.State = ConnectionState.Closed Then conn.Open()
                ret = cmdInsert.ExecuteNonQuery()
                conn.Close()
            End If

            Return ret
        Catch ex As Exception
            conn.Close()
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Stamps every row whose data_exclusao is NULL with the current time. Returns the count
    ''' stamped, or -1 on an error.
    ''' </summary>
    Function SetDataExclusao() As Integer

        Try
            Dim ret As Integer = 0
            Dim cmdUpdate As New SqlCommand("Update tb_parametros_sinter SET data_exclusao = @data_exclusao WHERE data_exclusao IS NULL", conn)
            cmdUpdate.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            ret = cmdUpdate.ExecuteNonQuery()
            conn.Close()

            Return ret
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Stamps every active row inside the given transaction and returns the count.
    ''' </summary>
    Private Function RetirarAtivas(tran As SqlTransaction) As Integer
        Dim cmdUpdate As New SqlCommand("Update tb_parametros_sinter SET data_exclusao = @data_exclusao WHERE data_exclusao IS NULL", conn, tran)
        cmdUpdate.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now
        Return cmdUpdate.ExecuteNonQuery()
    End Function

End Class
