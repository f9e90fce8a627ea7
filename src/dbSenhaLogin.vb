' Checks user credentials against tb_usuario and looks up the name of the user whose id is held in
' WkCodUsuario. Each method opens the shared conn only when it is closed and closes it afterwards,
' including on error.
Imports System.Data.SqlClient
Public Class dbSenhaLogin
    ''' <summary>
    ''' Returns True when at least one tb_usuario row matches both usuario and senha exactly as
    ''' passed. Any exception closes conn and returns False.
    ''' </summary>
    Public Function VerificaLogin(ByVal usuario As String, ByVal senha As String)
        Try
            Dim result As Integer = 0
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_usuario where usuario = @usuario and senha = @senha"

            cmd.Parameters.Add("@usuario", SqlDbType.VarChar).Value = usuario
            cmd.Parameters.Add("@senha", SqlDbType.VarChar).Value = senha

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            result = cmd.ExecuteScalar
            conn.Close()

            If result > 0 Then
                Return True

            Else
                Return False
            End If
        Catch ex As Exception
            conn.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Depends on WkCodUsuario being set before the call. Any error returns an empty string.
    ''' </summary>
    Public Function CarregaNomeUser()
        Try
            Dim retorno As String = ""
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            cmd.CommandText = "Select usuario from tb_usuario where id = @id"
            cmd.Parameters.Add("id", SqlDbType.Int).Value = WkCodUsuario
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            retorno = cmd.ExecuteScalar
            conn.Close()

            Return retorno
        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function

End Class
