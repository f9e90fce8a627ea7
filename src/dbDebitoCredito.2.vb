' Reads and writes rows of tb_param_debitocredito, which pair a sistema code and a vencimento date
' range with debito, credito and observacoes text, and also lists the sistemas that code is chosen
' from. Every method shares conn. The command-based methods open it only when it is closed and
' close it after executing. The DataTable loaders leave opening and closing to
' SqlDataAdapter.Fill. Deletion is logical: Deletar stamps data_exclusao, and BuscarID,
' BuscarPorSistema and BuscarTodos skip stamped rows, while BuscarSistema and BuscarUltimo read by
' id regardless.
Imports System.Data
Imports System.Data.SqlClient

Public Class dbDebitoCredito

    ''' <summary>
    ''' Inserts one row and returns its new id. SELECT SCOPE_IDENTITY() in the same batch yields the
    ''' identity just generated, and ExecuteScalar hands it back as a decimal that the assignment
    ''' narrows to Integer. usuario_cadastro is not a parameter; it always comes from WkCodUsuario.
    ''' Only SqlException is caught and turned into 0; other exceptions reach the caller after
    ''' Finally closes conn.
    ''' </summary>
    Public Function Gravar(ByVal sistema As Integer, ByVal vencimento_inicial As DateTime, ByVal vencimento_final As DateTime, ByVal debito As String, ByVal credito As String, ByVal observacoes As String, ByVal data_cadastro As DateTime)
        Dim resultado As Integer = 0

        Try

            Dim mSQL As New SqlCommand("", conn)

            'insere
            mSQL.CommandText = "INSERT INTO [dbo].[tb_param_debitocredito](sistema, vencimento_inicial, vencimento_final, debito, credito, observacoes, usuario_cadastro, data_cadastro) VALUES " &
                "(@sistema, @vencimento_inicial, @vencimento_final, @debito, @credito, @observacoes, @usuario_cadastro, @data_cadastro); SELECT SCOPE_IDENTITY()"

            mSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' SqlDbType.Date keeps only the date part, so a vencimento carrying a 14:30 time is
            ' stored without it, while data_cadastro uses DateTime and keeps the time.
            mSQL.Parameters.Add("@vencimento_inicial", SqlDbType.Date).Value = vencimento_inicial
            mSQL.Parameters.Add("@vencimento_final", SqlDbType.Date).Value = vencimento_final
            mSQL.Parameters.Add("@debito", SqlDbType.VarChar).Value = debito
            mSQL.Parameters.Add("@credito", SqlDbType.VarChar).Value = credito
            mSQL.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
            mSQL.Parameters.Add("@usuario_cadastro", SqlDbType.Int).Value = WkCodUsuario
            mSQL.Parameters.Add("@data_cadastro", SqlDbType.DateTime).Value = data_cadastro

            mSQL.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            resultado = mSQL.ExecuteScalar()

            conn.Close()

            ' Reached only when the insert succeeded, since any SqlException jumps to the Catch
            ' first.
            MsgBox("Operação concluída")

        Catch ex As SqlException
            MsgBox("Não foi possível gravar os parâmetros: " & ex.Message, MsgBoxStyle.Critical)
            resultado = 0
        Finally
            conn.Close()
        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Soft-deletes by id: the row stays in the table with data_exclusao set to the current time
    ''' and usuario_exclusao set to WkCodUsuario. It returns rows affected, which is 1 for an
    ''' existing id and 0 for an unknown id or after a SqlException. A row that is already excluded
    ''' is stamped again.
    ''' </summary>
    Public Function Deletar(ByVal id As Integer)

        Dim resultado As Integer = 0

        Try

            Dim mSQL As New SqlCommand("", conn)

            'deleta
            mSQL.CommandText = "UPDATE [dbo].[tb_param_debitocredito] SET [data_exclusao] = @data_exclusao, [usuario_exclusao] = @usuario_exclusao WHERE id = @id"

            mSQL.Parameters.Add("@id", SqlDbType.Int).Value = id
            mSQL.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = DateTime.Now
            mSQL.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario

            mSQL.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            resultado = mSQL.ExecuteNonQuery()

        Catch ex As SqlException
            MsgBox("Erro ao tentar deletar o registro anterior: " & ex.Message, MsgBoxStyle.Critical)
            resultado = 0
        Finally
            conn.Close()
        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Overwrites every editable column of the row with this id. It also resets usuario_cadastro to
    ''' WkCodUsuario and data_cadastro to the passed value, so the stored user becomes whoever last
    ''' edited. It returns rows affected, which is 0 for an unknown id. Unlike Gravar it catches
    ''' every exception type, shows the message and returns 0.
    ''' </summary>
    Public Function Atualizar(ByVal id As Integer, ByVal sistema As Integer, ByVal vencimento_inicial As DateTime, ByVal vencimento_final As DateTime, ByVal debito As String, ByVal credito As String, ByVal observacoes As String, ByVal data_cadastro As DateTime)
        Dim resultado As Integer = 0

        Try

            Dim mSQL As New SqlCommand("", conn)

            'Update
            mSQL.CommandText = "UPDATE [dbo].[tb_param_debitocredito] SET sistema = @sistema, vencimento_inicial = @vencimento_inicial, vencimento_final = @vencimento_final, debito = @debito, " &
                "credito = @credito, observacoes = @observacoes, usuario_cadastro = @usuario_cadastro, data_cadastro = @data_cadastro WHERE id = @id"

            mSQL.Parameters.Add("@id", SqlDbType.Int).Value = id
            mSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            mSQL.Parameters.Add("@vencimento_inicial", SqlDbType.Date).Value = vencimento_inicial
            mSQL.Parameters.Add("@vencimento_final", SqlDbType.Date).Value = vencimento_final
            mSQL.Parameters.Add("@debito", SqlDbType.VarChar).Value = debito
            mSQL.Parameters.Add("@credito", SqlDbType.VarChar).Value = credito
            mSQL.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
            mSQL.Parameters.Add("@usuario_cadastro", SqlDbType.Int).Value = WkCodUsuario
            mSQL.Parameters.Add("@data_cadastro", SqlDbType.DateTime).Value = data_cadastro

            mSQL.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            resultado = mSQL.ExecuteNonQuery()
            conn.Close()

            MsgBox("Operação concluída", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox("Não foi possível atualizar os parâmetros: " & ex.Message, MsgBoxStyle.Critical)
            resultado = 0
        Finally
            conn.Close()
        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Finds the id of an active row that is equal on every stored field. Dates are compared as
    ''' Date, so their time parts are ignored. With no match ExecuteScalar returns Nothing, which
    ''' converts to 0. With several matches the first returned id is taken, in no set order. Any
    ''' error also gives 0, silently.
    ''' </summary>
    Public Function BuscarID(ByVal sistema As Integer, ByVal vencimento_inicial As DateTime, ByVal vencimento_final As DateTime, ByVal debito As String, ByVal credito As String, ByVal observacoes As String)

        Dim resultado As Integer = 0

        Try

            Dim mSQL As New SqlCommand("", conn)

            mSQL.CommandText = "SELECT d.id FROM [dbo].[tb_param_debitocredito] d WHERE d.sistema = @sistema AND " &
                "d.vencimento_inicial = @vencimento_inicial AND d.vencimento_final = @vencimento_final AND d.debito = @debito AND " &
                "d.credito = @credito AND d.observacoes = @observacoes AND d.data_exclusao IS NULL"

            mSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            mSQL.Parameters.Add("@vencimento_inicial", SqlDbType.Date).Value = vencimento_inicial
            mSQL.Parameters.Add("@vencimento_final", SqlDbType.Date).Value = vencimento_final
            mSQL.Parameters.Add("@debito", SqlDbType.VarChar).Value = debito
            mSQL.Parameters.Add("@credito", SqlDbType.VarChar).Value = credito
            mSQL.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes

            mSQL.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            resultado = mSQL.ExecuteScalar()

        Catch ex As Exception
            resultado = 0
        Finally
            conn.Close()
        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Returns the sistema of the row with this id whether or not it is soft-deleted. It gives 0
    ''' when the id is unknown, because Nothing converts to 0, or when the query fails.
    ''' </summary>
    Public Function BuscarSistema(ByVal id As Integer)

        Dim resultado As Integer = 0

        Try

            Dim mSQL As New SqlCommand("", conn)

            mSQL.CommandText = "SELECT d.sistema FROM [dbo].[tb_param_debitocredito] d WHERE d.id = @id"

            mSQL.Parameters.Add("@id", SqlDbType.Int).Value = id

            mSQL.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            resultado = mSQL.ExecuteScalar()

            conn.Close()

        Catch ex As Exception
            resultado = 0
        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Loads the row with this id into a DataTable, excluded or not, with usuario_cadastro as the
    ''' raw number. Errors are swallowed and leave the table empty, so an empty result covers both
    ''' an unknown id and a failure.
    ''' </summary>
    Public Function BuscarUltimo(id As Integer)

        Dim dt As New DataTable

        Try
            Dim da As New SqlDataAdapter("SELECT p.id, p.sistema, p.vencimento_inicial, p.vencimento_final, p.debito, p.credito, p.observacoes, p.usuario_cadastro, p.data_cadastro " &
                                         "FROM [dbo].[tb_param_debitocredito] p WHERE p.id = @id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id

            da.Fill(dt)

        Catch ex As Exception

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns an id of an active row for this sistema, or 0 when there is none. If several active
    ''' rows share the sistema, only the first returned id is given. Errors are swallowed and leave
    ''' 0.
    ''' </summary>
    Public Function BuscarPorSistema(sistema As Integer)

        Dim resultado As Integer = 0

        Try

            Dim mSQL As New SqlCommand("SELECT p.id FROM [dbo].[tb_param_debitocredito] p WHERE p.sistema = @sistema AND p.data_exclusao IS NULL", conn)
            mSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            resultado = mSQL.ExecuteScalar()

            conn.Close()

        Catch ex As Exception

        End Try

        Return resultado

    End Function

    Public Function BuscarTodos()

        Dim dt As New DataTable

        Try
            ' Active rows come ordered by sistema, then vencimento_inicial, then vencimento_final.
            ' usuario_cadastro is replaced by the text code, dash, user name, for example code 12
            ' with name X gives "12-X". The INNER JOIN drops any row whose usuario_cadastro has no
            ' tb_usuario match.
            Dim da As New SqlDataAdapter("SELECT p.id, p.sistema, p.vencimento_inicial, p.vencimento_final, p.debito, p.credito, p.observacoes, CAST ( p.usuario_cadastro AS VARCHAR ) + '-' + u.usuario AS usuario_cadastro, " &
                                         "p.data_cadastro FROM [dbo].[tb_param_debitocredito] p INNER JOIN [dbo].[tb_usuario] u ON p.usuario_cadastro = u.id WHERE p.data_exclusao IS NULL ORDER BY p.sistema, " &
                                         "p.vencimento_inicial, p.vencimento_final", conn)

            da.Fill(dt)

        Catch ex As Exception
            MsgBox("Não foi possível carregar os parâmetros: " & ex.Message, MsgBoxStyle.Critical)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns codigo plus a coluna12 label of the form codigo, " - ", descricao, ordered by
    ''' codigo. On failure it shows a message and returns an empty table.
    ''' </summary>
    Public Function BuscarSistemas()

        Dim dt As New DataTable

        Try

            Dim _Query As String = ""

            ' When wkUsuarioAgua is the text "Sim", the list is limited to codigo 1 and 6; any
            ' other value lists every sistema.
            If wkUsuarioAgua = "Sim" Then
                ' CAST to varchar(max) keeps the whole descricao in the label, for example "6 - "
                ' followed by all of it.
                _Query = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                ' Produces the same two columns as the restricted query, so callers get the same
                ' shape either way.
                _Query = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If

            Dim da As New SqlDataAdapter(_Query, conn)

            da.Fill(dt)

        Catch ex As Exception
            MsgBox("Não foi possível carregar os sistemas: " & ex.Message, MsgBoxStyle.Critical)
        End Try

        Return dt

    End Function

End Class
