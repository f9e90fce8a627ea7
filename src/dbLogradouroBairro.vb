Imports System.Data.SqlClient
Imports System.Net
Imports System.Linq
Imports Newtonsoft.Json
Imports RestSharp

Public Class dbLogradouroBairro

    ''' <summary>
    ''' Retorna todos os bairros relacionados ao logradouro
    ''' </summary>
    Public Function Listar(ByVal codigoLogradouro As Integer) As DataTable
        Dim dt As New DataTable

        Try
            ' Rows come back ordered by bairro; a street with no neighbourhoods yields an empty
            ' table, not an error.
            Using Command As New SqlCommand("SELECT codigo, codigo_logradouro, bairro, cep FROM tb_logradouro_bairro WHERE codigo_logradouro = @codigo ORDER BY bairro", conn)
                Command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigoLogradouro
                Using DataAdapter As New SqlDataAdapter(Command)
                    DataAdapter.Fill(dt)
                End Using
            End Using

            Return dt
        Finally
            ' The Finally leaves the shared connection closed whether or not the query failed, and
            ' any exception still reaches the caller.
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Exclui um bairro pelo código
    ''' </summary>
    Public Sub Excluir(ByVal codigo As Integer)
        Try
            ' Deleting a codigo that does not exist affects no rows and raises no error.
            Using Command As New SqlCommand("DELETE FROM tb_logradouro_bairro WHERE codigo = @codigo", conn)
                Command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                If conn.State <> ConnectionState.Open Then conn.Open()
                Command.ExecuteNonQuery()
            End Using
        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Exclui todos os bairros relacionados ao logradouro
    ''' </summary>
    Public Sub ExcluirPorLogradouro(ByVal codigoLogradouro As Integer)
        Try
            ' Removes every neighbourhood row of the street in one statement; a street without any
            ' is left unchanged.
            Using Command As New SqlCommand("DELETE FROM tb_logradouro_bairro WHERE codigo_logradouro = @codigo", conn)
                Command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigoLogradouro
                If conn.State <> ConnectionState.Open Then conn.Open()
                Command.ExecuteNonQuery()
            End Using
        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Verifica se um CEP é válido usando a API ViaCEP
    ''' </summary>
    Public Function ValidarCep(ByVal cep As String) As Boolean
        Try
            ' Keeps only the digits, so "12345-678" becomes "12345678". A Nothing cep throws here
            ' and ends in the Catch, which returns False.
            Dim cepSomenteNumeros As String = New String(cep.Where(Function(c) Char.IsDigit(c)).ToArray())

            ' Anything other than exactly eight digits is rejected without calling the service.
            If cepSomenteNumeros.Length <> 8 Then Return False

            ' This sets the protocol for the whole process, not just this request, so later HTTPS
            ' calls anywhere in the application also use TLS 1.2.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim baseUrl As String = GetSetting("BWarrecadacao", "Padrao", "url_cep", "https://viacep.com.br/ws/") & cepSomenteNumeros & "/json/"
            Dim client As New RestClient(baseUrl)
            Dim request As New RestRequest(Method.GET)
            request.AddHeader("Accept", "application/json")

            Dim response As IRestResponse = client.Execute(request)

            If response Is Nothing Then Return False
            ' Only 2xx status codes are accepted; the status enum is compared by its numeric
            ' value.
            If response.StatusCode < 200 OrElse response.StatusCode >= 300 Then Return False
            If String.IsNullOrWhiteSpace(response.Content) Then Return False

            Dim dados As Dictionary(Of String, String) = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(response.Content)

            If dados Is Nothing Then Return False
            ' A body containing an erro key is treated as an unknown postal code.
            If dados.ContainsKey("erro") Then Return False

            Return True
        Catch
            Return False
        End Try
    End Function

End Class
