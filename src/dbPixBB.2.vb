' Sends requests to two bank HTTP APIs with RestSharp and builds and reads JSON with Json.NET.
' GerarQrCodePix and GerarBBCobranca each ping to check connectivity, get a client-credentials
' token from GetAccessToken with a scope picked by tipo, POST the serialized request object and
' return QR code text. These three return either the wanted value or text starting with "Erro", so
' callers must inspect the string rather than catch exceptions. The Sicred pair stands apart:
' GetAccessTokenSicred returns a parsed token object and RegistrarDadosBoletoSicredAPI returns the
' raw response, and neither catches errors.
Imports RestSharp
Imports System.Net
Imports Newtonsoft.Json
Imports System.Text
Imports System.Net.NetworkInformation

Public Class dbPixBB
    ''' <summary>
    ''' Password-grant token request: the credentials and the fixed scope cobranca go as form
    ''' fields, and the key and the context COBRANCA go as headers. The content is deserialized
    ''' without checking the status, so an error reply yields only the TokenSicredGet fields that
    ''' happen to match, and empty content yields Nothing.
    ''' </summary>
    Public Function GetAccessTokenSicred(wappkey As String, wusername As String, wpassword As String, wtokEndPoint As String) As TokenSicredGet
        Dim appKey As String = wappkey
        Dim username = wusername
        Dim password = wpassword
        Dim tokEndPoint = wtokEndPoint
        ' ServicePointManager.SecurityProtocol is process-wide, so this assignment applies to
        ' every later HTTPS connection in the program, not only this request.
        ServicePointManager.SecurityProtocol = 3072
        Dim clientToken As RestClient = New RestClient(tokEndPoint)
        Dim requestToken = New RestRequest(Method.POST)
        requestToken.AddHeader("x-api-key", appKey)
        requestToken.AddHeader("context", "COBRANCA")
        requestToken.AddHeader("Content-Type", "application/x-www-form-urlencoded")
        requestToken.AddParameter("grant_type", "password")
        requestToken.AddParameter("username", username)
        requestToken.AddParameter("password", password)
        requestToken.AddParameter("scope", "cobranca")
        Dim responseToken As IRestResponse = clientToken.Execute(requestToken)
        Dim map As TokenSicredGet = JsonConvert.DeserializeObject(Of TokenSicredGet)(responseToken.Content)
        Return map
    End Function
    ''' <summary>
    ''' Posts an already built JSON boleto body with the bearer token, key, cooperativa and posto
    ''' headers; wponto is sent as the posto header. The response is returned unchecked, so the
    ''' caller reads the status and content.
    ''' </summary>
    Public Function RegistrarDadosBoletoSicredAPI(token As String, json As String, wappkey As String, wcooperativa As String, wponto As String, wurlapi As String) As IRestResponse
        Dim appKey As String = wappkey
        Dim cooperativa = wcooperativa
        Dim posto = wponto
        Dim urlApi As String = wurlapi
        ServicePointManager.SecurityProtocol = 3072
        Dim clientApi As RestClient = New RestClient(urlApi)
        Dim requestApi = New RestRequest(Method.POST)
        requestApi.AddHeader("x-api-key", appKey)
        requestApi.AddHeader("Authorization", "Bearer " & token)
        requestApi.AddHeader("Content-Type", "application/json")
        requestApi.AddHeader("cooperativa", cooperativa)
        requestApi.AddHeader("posto", posto)
        ' With ParameterType.RequestBody, RestSharp takes the parameter name as the body's content
        ' type and the value as the raw body.
        requestApi.AddParameter("application/json", json, ParameterType.RequestBody)
        Dim reponseApi As IRestResponse = clientApi.Execute(requestApi)
        Return reponseApi
    End Function

    ''' <summary>
    ''' Sets the Pix request's expiry to the seconds left until vencimento, gets an arrecadacao
    ''' token, appends appKey to urlApi and posts the object with null properties left out. Example:
    ''' a vencimento two hours ahead gives 7200 seconds; a vencimento already past gives a negative
    ''' count, which is sent unchanged.
    ''' </summary>
    Public Function GerarQrCodePix(pixBancoBrasil As dbPixBBMap, vencimento As DateTime, clientId As String,
                               clientSecret As String, tokenEndPoint As String, urlApi As String, appKey As String) As String
        Try
            Dim validaInternet As Boolean = VerificaConexaoInternet()
            If validaInternet = False Then
                Return "Erro: Sem conexão com a internet"
            End If
            Dim dataCorrente As DateTime = Now
            Dim result As TimeSpan = vencimento.Subtract(dataCorrente)
            ' TotalSeconds is a Double, and the assignment rounds it to the nearest whole number,
            ' so 7199.6 becomes 7200.
            Dim seconds As Integer = result.TotalSeconds
            pixBancoBrasil.quantidadeSegundoExpiracao = seconds
            Dim tokenAcesso As String = GetAccessToken(clientId, clientSecret, tokenEndPoint, "arrecadacao")
            If tokenAcesso.Contains("Erro") Then Return tokenAcesso
            ' appKey is appended with nothing between, so urlApi must already end at the point
            ' where the key belongs.
            urlApi = urlApi + appKey
            ServicePointManager.SecurityProtocol = 3072
            Dim clientApi As RestClient = New RestClient(urlApi)
            Dim requestApi = New RestRequest(Method.POST)
            requestApi.AddHeader("Authorization", "Bearer " & tokenAcesso)
            requestApi.AddHeader("Content-Type", "application/json")
            Dim json As String = JsonConvert.SerializeObject(pixBancoBrasil, Formatting.None, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
            requestApi.AddParameter("application/json", json, ParameterType.RequestBody)
            Dim reponseApi As IRestResponse = clientApi.Execute(requestApi)
            ' Only 200 and 201 count as success; any other status returns the response body and
            ' status code inside an Erro message.
            If reponseApi.StatusCode = HttpStatusCode.OK Or reponseApi.StatusCode = HttpStatusCode.Created Then
                Dim resultPixBBGet As PixBBGet = JsonConvert.DeserializeObject(Of PixBBGet)(reponseApi.Content)
                Dim _retQRCODE = resultPixBBGet.qrCode
                Return _retQRCODE
            Else
                Return "Erro ao gerar qrCode: " + reponseApi.Content + ", Status: " & reponseApi.StatusCode
            End If
        Catch ex As Exception
            Return "Erro: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Same flow as GerarQrCodePix for a boleto. No expiry is computed, the token scope is
    ''' cobranca, and the endpoint is urlApi plus boletos with the key passed as gw-dev-app-key. The
    ''' value returned is the emv text of the response's qrCode.
    ''' </summary>
    Public Function GerarBBCobranca(pixBancoBrasil As dbCobrancaBBApi, vencimento As DateTime, clientId As String,
                               clientSecret As String, tokenEndPoint As String, urlApi As String, appKey As String) As String
        Try
            Dim validaInternet As Boolean = VerificaConexaoInternet()
            If validaInternet = False Then
                Return "Erro: Sem conexão com a internet"
            End If
            Dim tokenAcesso As String = GetAccessToken(clientId, clientSecret, tokenEndPoint, "cobranca")
            If tokenAcesso.Contains("Erro") Then Return tokenAcesso
            urlApi = urlApi + String.Format("boletos?gw-dev-app-key={0}", appKey)
            ServicePointManager.SecurityProtocol = 3072
            Dim clientApi As RestClient = New RestClient(urlApi)
            Dim requestApi = New RestRequest(Method.POST)
            requestApi.AddHeader("Authorization", "Bearer " & tokenAcesso)
            requestApi.AddHeader("Content-Type", "application/json")
            Dim json As String = JsonConvert.SerializeObject(pixBancoBrasil, Formatting.None, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
            requestApi.AddParameter("application/json", json, ParameterType.RequestBody)
            Dim reponseApi As IRestResponse = clientApi.Execute(requestApi)
            If reponseApi.StatusCode = HttpStatusCode.OK Or reponseApi.StatusCode = HttpStatusCode.Created Then
                Dim resultPixBBGet As CobrancaBBGet = JsonConvert.DeserializeObject(Of CobrancaBBGet)(reponseApi.Content)
                ' A success response without qrCode throws here, and the Catch turns that into an
                ' Erro message.
                Dim _retQRCODE = resultPixBBGet.qrCode.emv
                Return _retQRCODE
            Else
                Return "Erro ao registrar e gerar qrCode: " + reponseApi.Content + ", Status: " & reponseApi.StatusCode
            End If
        Catch ex As Exception
            Return "Erro: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Client-credentials token request. clientId and clientSecret are joined with a colon, UTF-8
    ''' encoded and Base64-encoded into a Basic Authorization header; for example, id abc and secret
    ''' xyz give "Basic YWJjOnh5eg==". tipo "cobranca" selects the boleto scopes, and any other
    ''' value, such as "arrecadacao", selects the Pix scopes.
    ''' </summary>
    Private Function GetAccessToken(clientId As String, clientSecret As String, tokenEndpoint As String, tipo As String) As String
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim request = New RestRequest(Method.POST)
            request.AddParameter("grant_type", "client_credentials")
            If tipo = "cobranca" Then
                request.AddParameter("scope", "cobrancas.boletos-requisicao cobranca.boletos-info")
            Else
                request.AddParameter("scope", "pix.arrecadacao-requisicao pix.arrecadacao-info")
            End If

            Dim credentials As String = String.Format("{0}:{1}", clientId, clientSecret)
            ' ASCIIEncoding.UTF8 is the shared Encoding.UTF8, so characters outside ASCII in the
            ' secret are encoded as UTF-8 bytes.
            Dim credentialsBytes As Byte() = System.Text.ASCIIEncoding.UTF8.GetBytes(credentials)
            Dim base64Credentials As String = Convert.ToBase64String(credentialsBytes)
            Dim authorizationHeader As String = String.Format("Basic {0}", base64Credentials)
            request.AddHeader("Authorization", authorizationHeader)

            Dim client As New RestClient(tokenEndpoint)
            Dim response As IRestResponse = client.Execute(request)
            If response.StatusCode = HttpStatusCode.OK Or response.StatusCode = HttpStatusCode.Created Then
                Dim resultTokenBBGet As TokenBBGet = JsonConvert.DeserializeObject(Of TokenBBGet)(response.Content)
                ' Only the access_token text is returned; the other fields of the token reply are
                ' dropped.
                Return resultTokenBBGet.access_token
            Else
                Return "Erro ao gerar token de acesso: " + response.Content + ", Status: " & response.StatusCode
            End If
        Catch ex As Exception
            Return "Erro: " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Treats one successful ping with a one-second timeout as being online. Any exception, such as
    ''' a failed name lookup, counts as offline, so the callers return their no-connection message.
    ''' </summary>
    Private Function VerificaConexaoInternet() As Boolean
        Try
            Using ping As System.Net.NetworkInformation.Ping = New System.Net.NetworkInformation.Ping()
            Dim pingAddress As String = "google.com"
            ' The VB array bound is the upper index, so Byte(31) makes a 32-byte ping buffer.
            Dim buffer As Byte() = New Byte(31) {}
            Dim timeout As Integer = 1000
            Dim pingOptions As PingOptions = New PingOptions()
            Dim pingReply As PingReply = ping.Send(pingAddress, timeout, buffer, pingOptions)

            Return (pingReply.Status = IPStatus.Success)
            End Using

        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
''' <summary>
''' Request body for GerarQrCodePix, serialized with null properties left out; only the String
''' properties can be null, so the numeric ones are always sent.
''' </summary>
Public Class dbPixBBMap
    Public Property numeroConvenio As Integer
    Public Property indicadorCodigoBarras As String
    Public Property codigoGuiaRecebimento As String
    Public Property codigoSolicitacaoBancoCentralBrasil As String
    Public Property valorOriginalSolicitacao As Decimal
    Public Property nomeDevedor As String
    ''' <summary>
    ''' GerarQrCodePix overwrites this with the seconds left until vencimento, so a value set
    ''' beforehand is replaced.
    ''' </summary>
    Public Property quantidadeSegundoExpiracao As Decimal
End Class
