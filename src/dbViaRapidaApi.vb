' Reads and writes the settings kept in viarapida_config (user, password and endpoint URLs), where
' a row counts as active while its data_exclusao is null. CarregarConfiguracao maps the newest
' active row onto a ViaRapidaConfig by reflection. SalvarConfiguracao loads first, then updates
' that row, retires the active rows and inserts a new one, or just inserts, depending on what it
' found. Every method uses the shared CadSis.conn, and the public ones open it when closed, close
' it when done, and report any error as Nothing or -1.
Imports System.Data.SqlClient
Imports Arrecadacao.dbViaRapidaApiMap

Public Class dbViaRapidaApi
    ' Set when the last CarregarConfiguracao call failed with an error.
    Private falhaCarregar As Boolean = False

    ''' <summary>
    ''' Picks the active row with the largest id, so with active rows 3 and 7 the result is built
    ''' from row 7.
    ''' </summary>
    Public Function CarregarConfiguracao() As ViaRapidaConfig
        Dim config As ViaRapidaConfig = Nothing
        ' Cleared on entry so the flag describes only this call, which SalvarConfiguracao reads
        ' right after calling.
        falhaCarregar = False
        Try
            Dim udtComando As SqlCommand = New SqlCommand("SELECT TOP 1 * FROM viarapida_config WHERE data_exclusao IS NULL ORDER BY id DESC", CadSis.conn)

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            Using reader As SqlDataReader = udtComando.ExecuteReader()
                If reader.Read() Then
                    config = New ViaRapidaConfig()

                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim name As String = reader.GetName(i)
                        Dim value As Object = reader(i)

                        ' A null column is skipped, so the property keeps whatever value a new
                        ' ViaRapidaConfig gives it.
                        If value Is DBNull.Value Then
                            Continue For
                        End If

                        ' Columns map to properties by name, in any letter case (the SQL Server
                        ' stand-in may spell a result column as another table writes it). A column
                        ' with no matching writable property is ignored.
                        Dim prop = config.GetType().GetProperty(name, Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                        If prop IsNot Nothing AndAlso prop.CanWrite Then
                            ' A varchar holding "12" becomes 12 for an Integer property, but "abc"
                            ' throws. The throw is caught below, and the whole load then returns
                            ' Nothing with falhaCarregar set.
                            Dim converted As Object = Convert.ChangeType(value, prop.PropertyType)
                            prop.SetValue(config, converted, Nothing)
                        End If
                    Next
                End If
            End Using
        Catch ex As Exception
            ' Any error returns Nothing, the same as when no active row exists; the flag lets
            ' SalvarConfiguracao tell the two apart.
            config = Nothing
            falhaCarregar = True
        Finally
            ' The shared connection is closed on every exit, even if it was already open on entry,
            ' so later steps must reopen it.
            CadSis.conn.Close()
        End Try

        Return config
    End Function

    ''' <summary>
    ''' Returns the number of rows affected, 0 when the retire step touched no row, or -1 on a
    ''' failed load or any error. With no active row it inserts. With an active row of the same
    ''' user_criacao it updates. Otherwise it retires and inserts.
    ''' </summary>
    Public Function SalvarConfiguracao(config As ViaRapidaConfig) As Integer
        Try
            Dim retorno As Integer = 0
            Dim configDb As ViaRapidaConfig = CarregarConfiguracao()
            ' Stops here only for a load error. A load that found no active row returns Nothing
            ' with the flag clear and falls through to the plain insert.
            If falhaCarregar Then Return -1

            If Not IsNothing(configDb) Then
                ' Example: the active row has user_criacao 5 and the argument has 7, so the rows
                ' are retired and a new one is inserted. With 5 in both, the existing row is
                ' updated instead.
                If Not config.user_criacao = configDb.user_criacao Then
                    ' CarregarConfiguracao closed the connection, so it must be open again before
                    ' BeginTransaction.
                    If CadSis.conn.State = ConnectionState.Closed Then
                        CadSis.conn.Open()
                    End If
                    Dim transacao As SqlTransaction = CadSis.conn.BeginTransaction()
                    ' This is the private overload. It joins this transaction and does not catch,
                    ' so its errors reach the Catch below and give -1.
                    Dim retornoDataExclusao As Integer = SetDataExclusao(transacao)

                    ' The new row is inserted only after at least one row was retired. On 0
                    ' nothing is written and 0 is returned. Both run in one transaction: an insert
                    ' that fails is rolled back with the retiring when the connection closes.
                    If retornoDataExclusao > 0 Then
                        Dim udtComando As SqlCommand = New SqlCommand("INSERT INTO viarapida_config (usuario, senha, url_token, url_inscricao, url_consulta, url_analise, user_criacao, data) VALUES (@usuario, @senha, @url_token, @url_inscricao, @url_consulta, @url_analise, @user_criacao, @data)", CadSis.conn, transacao)
                        udtComando.Parameters.Add("@usuario", SqlDbType.VarChar).Value = config.usuario
                        udtComando.Parameters.Add("@senha", SqlDbType.VarChar).Value = config.senha
                        udtComando.Parameters.Add("@url_token", SqlDbType.VarChar).Value = config.url_token
                        udtComando.Parameters.Add("@url_inscricao", SqlDbType.VarChar).Value = config.url_inscricao
                        udtComando.Parameters.Add("@url_consulta", SqlDbType.VarChar).Value = config.url_consulta
                        udtComando.Parameters.Add("@url_analise", SqlDbType.VarChar).Value = config.url_analise
                        udtComando.Parameters.Add("@user_criacao", SqlDbType.Int).Value = config.user_criacao
                        ' The data column is stamped with the time of saving. No date is taken
                        ' from the argument.
                        udtComando.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now

                        retorno = udtComando.ExecuteNonQuery()
                        transacao.Commit()
                    End If
                Else
                    ' The row is chosen by the argument's id. configDb serves only for the
                    ' user_criacao comparison.
                    Dim udtComando As SqlCommand = New SqlCommand("UPDATE viarapida_config SET usuario = @usuario, senha = @senha, url_token = @url_token, url_inscricao = @url_inscricao, url_consulta = @url_consulta, url_analise = @url_analise, user_criacao = @user_criacao, data = @data WHERE id = @id", CadSis.conn)
                    udtComando.Parameters.Add("@id", SqlDbType.VarChar).Value = config.id
                    udtComando.Parameters.Add("@usuario", SqlDbType.VarChar).Value = config.usuario
                    udtComando.Parameters.Add("@senha", SqlDbType.VarChar).Value = config.senha
                    udtComando.Parameters.Add("@url_token", SqlDbType.VarChar).Value = config.url_token
                    udtComando.Parameters.Add("@url_inscricao", SqlDbType.VarChar).Value = config.url_inscricao
                    udtComando.Parameters.Add("@url_consulta", SqlDbType.VarChar).Value = config.url_consulta
                    udtComando.Parameters.Add("@url_analise", SqlDbType.VarChar).Value = config.url_analise
                    udtComando.Parameters.Add("@user_criacao", SqlDbType.Int).Value = config.user_criacao
                    udtComando.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now

                    If CadSis.conn.State = ConnectionState.Closed Then
                        CadSis.conn.Open()
                    End If

                    retorno = udtComando.ExecuteNonQuery()
                End If
            Else
                ' data_exclusao is not in the column list, so the new row gets the table's default
                ' for it. This insert runs without a transaction.
                Dim udtComando As SqlCommand = New SqlCommand("INSERT INTO viarapida_config (usuario, senha, url_token, url_inscricao, url_consulta, url_analise, user_criacao, data) VALUES (@usuario, @senha, @url_token, @url_inscricao, @url_consulta, @url_analise, @user_criacao, @data)", CadSis.conn)
                udtComando.Parameters.Add("@usuario", SqlDbType.VarChar).Value = config.usuario
                udtComando.Parameters.Add("@senha", SqlDbType.VarChar).Value = config.senha
                udtComando.Parameters.Add("@url_token", SqlDbType.VarChar).Value = config.url_token
                udtComando.Parameters.Add("@url_inscricao", SqlDbType.VarChar).Value = config.url_inscricao
                udtComando.Parameters.Add("@url_consulta", SqlDbType.VarChar).Value = config.url_consulta
                udtComando.Parameters.Add("@url_analise", SqlDbType.VarChar).Value = config.url_analise
                udtComando.Parameters.Add("@user_criacao", SqlDbType.Int).Value = config.user_criacao
                udtComando.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now

                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                retorno = udtComando.ExecuteNonQuery()
            End If

            Return retorno
        Catch ex As Exception
            Return -1
        Finally
            ' Finally also runs after the Return -1 at the load check and after the Return in the
            ' Catch, so the connection is closed on each of those paths.
            CadSis.conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Retires every active row in one statement, stamping the current time. It returns how many
    ''' were retired (0 when none were active) or -1 on error. It opens and closes the connection
    ''' itself and uses no transaction.
    ''' </summary>
    Public Function SetDataExclusao() As Integer
        Try
            Dim retorno As Integer = 0
            Dim udtComando As SqlCommand = New SqlCommand("Update viarapida_config SET data_exclusao = @data_exclusao WHERE data_exclusao IS NULL", CadSis.conn)
            udtComando.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = DateTime.Now

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            retorno = udtComando.ExecuteNonQuery()

            Return retorno
        Catch ex As Exception
            Return -1
        Finally
            CadSis.conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Expects the caller to have opened the connection and begun the transaction, and leaves the
    ''' commit and closing to that caller.
    ''' </summary>
    Private Function SetDataExclusao(transacao As SqlTransaction) As Integer
        Using udtComando As SqlCommand = New SqlCommand("Update viarapida_config SET data_exclusao = @data_exclusao WHERE data_exclusao IS NULL", CadSis.conn, transacao)
            udtComando.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = DateTime.Now
            Return udtComando.ExecuteNonQuery()
        End Using
    End Function
End Class
