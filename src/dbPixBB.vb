Imports RestSharp
Imports Newtonsoft.Json
Imports System.Net
Imports System.Text

Public Class dbPixBB

    ''' <summary>
    ''' Requests a token with a password grant sent as a form body, the app key in x-api-key and the
    ''' fixed COBRANCA context. The status code is not checked, so an error reply is deserialized as
    ''' it is, and the caller must inspect the returned TokenSicredGet.
    ''' </summary>
    Public Function GetAccessTokenSicred(ByVal wappkey As String, ByVal wusername As String, ByVal wpassword As String, ByVal wtokEndPoint As String) As TokenSicredGet
        Dim _appkeycoop As String = wappkey
        Dim _username As String = wusername
        Dim _password As String = wpassword
        Dim _wtokEndPoint As String = wtokEndPoint

        ' ServicePointManager is process-wide, so every request method here sets TLS 1.2 again
        ' before creating its client.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12


        Dim client = New RestClient(_wtokEndPoint)
        Dim request = New RestRequest(Method.POST)

        request.AddHeader("x-api-key", _appkeycoop)
        request.AddHeader("context", "COBRANCA")
        request.AddHeader("Content-Type", "application/x-www-form-urlencoded")

        request.AddParameter("grant_type", "password")

        request.AddParameter("username", _username)
        request.AddParameter("password", _password)
        request.AddParameter("scope", "cobranca")

        Dim response As IRestResponse = client.Execute(request)
        Return JsonConvert.DeserializeObject(Of TokenSicredGet)(response.Content)

    End Function
    ''' <summary>
    ''' Posts an already built JSON body to wurlapi with the bearer token, the app key and the
    ''' cooperativa and posto headers. The raw response is returned unchecked, so status and body
    ''' handling belong to the caller.
    ''' </summary>
    Public Function RegistrarDadosBoletoSicredAPI(ByVal token As String, ByVal json As String, ByVal wappkey As String, ByVal wcooperativa As String, ByVal wponto As String, ByVal wurlapi As String) As IRestResponse

        Dim _appkeycoop As String = wappkey
        Dim _cooperativa As String = wcooperativa
        Dim _ponto As String = wponto
        Dim _wgateWay As String = wurlapi

        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12


        Dim client = New RestClient(_wgateWay)
        Dim request = New RestRequest(Method.POST)

        request.AddHeader("x-api-key", _appkeycoop)
        request.AddHeader("Authorization", "Bearer " + token)
        request.AddHeader("Content-Type", "application/json")

        request.AddHeader("cooperativa", _cooperativa)
        request.AddHeader("posto", _ponto)
        request.AddParameter("application/json", json, ParameterType.RequestBody)

        Dim response As IRestResponse = client.Execute(request)

        Return response

    End Function

    ''' <summary>
    ''' Returns either the QR code text or a message beginning with "Erro", so callers tell them
    ''' apart by that prefix. The steps run in order: a connectivity ping, the expiry in seconds
    ''' from vencimento, a pix-scoped token, then the POST of the serialized map.
    ''' </summary>
    Public Function GerarQrCodePix(pixBancoBrasil As dbPixBBMap, vencimento As Date, clientId As String, clientSecret As String, tokenEndPoint As String, urlApi As String, appKey As String) As String

        Try

            Dim conexaoInternet As Boolean = VerificaConexaoInternet()
            If conexaoInternet = False Then
                Return "Erro: Sem conexão com a internet"
            End If
            Dim currentDateTime As DateTime = Now
            Dim _vencimento As DateTime = vencimento
            Dim timeDifference As TimeSpan = _vencimento.Subtract(currentDateTime)
            ' CInt rounds the seconds left until vencimento; a due date two hours ahead gives
            ' 7200, and a past due date gives a negative count.
            Dim timeDifferenceInSeconds As Integer = CInt(timeDifference.TotalSeconds)

            pixBancoBrasil.quantidadeSegundoExpiracao = timeDifferenceInSeconds

            Dim accessToken As String = GetAccessToken(clientId, clientSecret, tokenEndPoint, "arrecadacao")

            ' This check works because every failure text from GetAccessToken starts with "Erro".
            If accessToken.Contains("Erro") Then
                Return accessToken
            End If

            ' appKey is appended with no separator, so urlApi must already end exactly where the
            ' key belongs.
            urlApi += appKey

            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim client As New RestClient(urlApi)
            Dim request As New RestRequest(Method.POST)

            request.AddHeader("Authorization", "Bearer " & accessToken)
            request.AddHeader("Content-Type", "application/json")

            ' Properties whose value is Nothing are left out of the body, while numeric properties
            ' such as numeroConvenio are always sent, as 0 when unset.
            Dim body As String = JsonConvert.SerializeObject(pixBancoBrasil, Formatting.None, New JsonSerializerSettings With {
    .NullValueHandling = NullValueHandling.Ignore
})
            request.AddParameter("application/json", body, ParameterType.RequestBody)

            Dim response As IRestResponse = client.Execute(request)

            ' Only 200 and 201 count as success; any other status returns the reply body and
            ' status code inside an "Erro" message.
            If response.StatusCode = HttpStatusCode.OK Or response.StatusCode = HttpStatusCode.Created Then
                Dim qrCode As PixBBGet = JsonConvert.DeserializeObject(Of PixBBGet)(response.Content)
                Return qrCode.qrCode
            Else
                Return "Erro ao gerar qrCode: " & response.Content & ", Status: " & response.StatusCode
            End If

        Catch ex As Exception
            Return "Erro: " & ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Same flow as GerarQrCodePix with the boleto scope, posting to the boletos resource with the
    ''' key as a gw-dev-app-key query value. On success it returns the emv text of the reply's
    ''' qrCode; a reply without qrCode raises a null reference that the Catch turns into an "Erro: "
    ''' message.
    ''' </summary>
    Public Function GerarBBCobranca(pixBancoBrasil As dbCobrancaBBApi, vencimento As Date, clientId As String, clientSecret As String, tokenEndPoint As String, urlApi As String, appKey As String) As String

        Try
            Dim conexaoInternet As Boolean = VerificaConexaoInternet()
            If conexaoInternet = False Then
                Return "Erro: Sem conexão com a internet"
            End If

            Dim accessToken As String = GetAccessToken(clientId, clientSecret, tokenEndPoint, "cobranca")

            If accessToken.Contains("Erro") Then
                Return accessToken
            End If

            ' urlApi must end with the path separator, since "boletos" is appended directly.
            urlApi += String.Format("boletos?gw-dev-app-key={0}", appKey)
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim client As New RestClient(urlApi)
            Dim request As New RestRequest(Method.POST)

            request.AddHeader("Authorization", "Bearer " & accessToken)
            request.AddHeader("Content-Type", "application/json")
            Dim body As String = JsonConvert.SerializeObject(pixBancoBrasil, Formatting.None, New JsonSerializerSettings With {
        .NullValueHandling = NullValueHandling.Ignore
    })

            request.AddParameter("application/json", body, ParameterType.RequestBody)

            Dim response As IRestResponse = client.Execute(request)

            If response.StatusCode = HttpStatusCode.OK Or response.StatusCode = HttpStatusCode.Created Then
                Return JsonConvert.DeserializeObject(Of CobrancaBBGet)(response.Content).qrCode.emv
            Else

                Return "Erro ao registrar e gerar qrCode: " & response.Content & ", Status: " & response.StatusCode
            End If

        Catch ex As Exception
            Return "Erro: " & ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Gets an OAuth2 client-credentials token: the credentials go in a Basic Authorization header,
    ''' and the scope depends on tipo, where "cobranca" picks the boleto scopes and any other value
    ''' picks the pix collection scopes. Returns the token, or an "Erro" message for a non-success
    ''' status or an exception.
    ''' </summary>
    Private Function GetAccessToken(clientId As String, clientSecret As String, tokenEndpoint As String, tipo As String) As String

        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim request As New RestRequest(Method.POST)
            request.AddParameter("grant_type", "client_credentials")
            If tipo = "cobranca" Then
                request.AddParameter("scope", "cobrancas.boletos-requisicao cobrancas.boletos-info")
            Else
                request.AddParameter("scope", "pix.arrecadacao-requisicao pix.arrecadacao-info")
            End If


            ' Example: clientId "a" and clientSecret "b" give "a:b", whose UTF-8 bytes encode to
            ' "YTpi", so the header is "Basic YTpi".
            Dim authString As String = String.Format("{0}:{1}", clientId, clientSecret)
            Dim authBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(authString)
            Dim base64 As String = Convert.ToBase64String(authBytes)
            Dim authen As String = String.Format("Basic {0}", base64)

            request.AddHeader("Authorization", authen)


            Dim client As New RestClient(tokenEndpoint)
            Dim response As IRestResponse = client.Execute(request)
            If response.StatusCode = HttpStatusCode.OK Or response.StatusCode = HttpStatusCode.Created Then
                Return JsonConvert.DeserializeObject(Of TokenBBGet)(response.Content).access_token
            Else
                Return "Erro ao gerar token de acesso: " & response.Content & ", Status: " & response.StatusCode
            End If
        Catch ex As Exception
            Return "Erro: " & ex.Message
        End Try


    End Function


    ''' <summary>
    ''' Reports connectivity from one ICMP ping with a 32-byte buffer and a one-second timeout, to
    ''' google.com unless the program's setting host_internet (BWarrecadacao/Padrao) names another
    ''' host. Only a Success reply returns True; a timeout, an unreachable host or an exception
    ''' such as a failed name lookup returns False.
    ''' </summary>
    Private Function VerificaConexaoInternet() As Boolean

        Try
            Using ping As New System.Net.NetworkInformation.Ping()
            Dim hostNameOrAddress As String = GetSetting("BWarrecadacao", "Padrao", "host_internet", "google.com")
            Dim buffer As Byte() = New Byte(31) {}
            Dim timeout As Integer = 1000
            Dim pingOptions As New System.Net.NetworkInformation.PingOptions()
            Return ping.Send(hostNameOrAddress, timeout, buffer, pingOptions).Status = System.Net.NetworkInformation.IPStatus.Success
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
