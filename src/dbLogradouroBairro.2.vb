' Lists and deletes rows of tb_logradouro_bairro over the shared connection conn, and checks a CEP
' against the public ViaCEP service. Each database method closes conn in its Finally block, so the
' connection is left closed after every call whether it succeeded or threw. The database methods
' have no Catch, so SQL errors reach the caller. ValidarCep instead turns every failure into
' False.
Imports System.Data.SqlClient
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Net

Public Class dbLogradouroBairro

    Public Function Listar(codigoLogradouro As Integer) As DataTable
        Dim dt As New DataTable
        Try

            ' The connection is not opened here because SqlDataAdapter.Fill opens a closed
            ' connection itself and closes it again afterwards.
            Using cmd As New SqlCommand("SELECT codigo, codigo_logradouro, bairro, cep FROM tb_logradouro_bairro WHERE codigo_logradouro = @codigo ORDER BY bairro", conn)
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigoLogradouro
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using

            Return dt
        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Function

    Public Sub Excluir(codigo As Integer)
        Try

            ' Removes a single neighbourhood row by its own key. ExcluirPorLogradouro below
            ' removes every row of one street.
            Using cmd As New SqlCommand("DELETE FROM tb_logradouro_bairro WHERE codigo = @codigo", conn)
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                If conn.State <> ConnectionState.Open Then conn.Open()
                cmd.ExecuteNonQuery()
            End Using

        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    Public Sub ExcluirPorLogradouro(codigoLogradouro As Integer)
        Try

            Using cmd As New SqlCommand("DELETE FROM tb_logradouro_bairro WHERE codigo_logradouro = @codigo", conn)
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigoLogradouro
                If conn.State <> ConnectionState.Open Then conn.Open()
                cmd.ExecuteNonQuery()
            End Using

        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    Public Function ValidarCep(cep As String) As Boolean
        Try
            ' Keeps only the digits, so "01310-100" becomes "01310100" (8 digits) and passes the
            ' length check. A null cep throws here and ends up as False.
            Dim cepLimpo = New String(cep.Where(Function(c) Char.IsDigit(c)).ToArray())
            If cepLimpo.Length <> 8 Then Return False

            ' Changes the security protocol for the whole process, not just this request, before
            ' the HTTPS call.
            ServicePointManager.SecurityProtocol = DirectCast(3072, SecurityProtocolType)
            Dim apiUrl = "https://viacep.com.br/ws/" & cepLimpo & "/json/"

            Dim client As New RestClient(apiUrl)
            Dim request As New RestRequest(Method.GET)
            request.AddHeader("Accept", "application/json")

            Dim response = client.Execute(request)
            ' A missing response, any status outside 200–299 or an empty body all count as an
            ' invalid CEP.
            If response Is Nothing OrElse response.StatusCode < 200 OrElse response.StatusCode >= 300 OrElse String.IsNullOrWhiteSpace(response.Content) Then
                Return False
            End If

            Dim dados = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(response.Content)
            ' Any body containing an "erro" key counts as invalid.
            If dados Is Nothing OrElse dados.ContainsKey("erro") Then Return False

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
