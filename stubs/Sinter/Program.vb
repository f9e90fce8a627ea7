' Stand-in for SINTER, the federal property register's API, which can't be reached from here. It
' answers the two calls the program makes (dbValidacaoImovel): the OAuth token (POST to the token
' address, form fields grant_type=client_credentials, client_id, client_secret) and the inclusion of
' property units (POST {urlApi}/v1/{ibge}/uis, one JSON unit a line, bearer token). It listens on
' http://127.0.0.1:{port}/ (argument, default 8089); the address goes into the program through the
' SINTER configuration screen (token address http://127.0.0.1:8089/token, API http://127.0.0.1:8089).
' What it holds lives in memory: the secret each client first used, the tokens it issued and the
' CIB it gave each municipality's registration number.
Imports System.Net
Imports System.Text.Json
Imports System.Text.Encodings.Web
Imports System.Text.Json.Nodes

Module Program

    Private ReadOnly Segredos As New Dictionary(Of String, String)
    Private ReadOnly Tokens As New Dictionary(Of String, Date)
    Private ReadOnly Cibs As New Dictionary(Of String, String)
    Private Const Validade As Integer = 172800
    Private ReadOnly Opcoes As New JsonSerializerOptions With {.Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping}

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8089)
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/")
        ouvinte.Start()
        Console.WriteLine($"SINTER stand-in on http://127.0.0.1:{porta}/")
        Do
            Dim ctx = ouvinte.GetContext()
            Try
                Atender(ctx)
            Catch ex As Exception
                Responder(ctx, 500, JsonSerializer.Serialize(New With {.mensagem = ex.Message}, Opcoes))
            End Try
        Loop
    End Sub

    Private Sub Atender(ctx As HttpListenerContext)
        Dim caminho = ctx.Request.Url.AbsolutePath.TrimEnd("/"c)
        Dim corpo As String
        Using leitor As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            corpo = leitor.ReadToEnd()
        End Using
        Dim partes = caminho.Split("/"c, StringSplitOptions.RemoveEmptyEntries)
        If ctx.Request.HttpMethod = "POST" AndAlso partes.Length = 3 AndAlso partes(0) = "v1" AndAlso partes(2) = "uis" Then
            Unidades(ctx, partes(1), corpo)
        ElseIf ctx.Request.HttpMethod = "POST" AndAlso ctx.Request.ContentType IsNot Nothing AndAlso ctx.Request.ContentType.StartsWith("application/x-www-form-urlencoded") Then
            Token(ctx, corpo)
        Else
            Responder(ctx, 404, JsonSerializer.Serialize(New With {.mensagem = "Recurso não encontrado: " & caminho}, Opcoes))
        End If
    End Sub

    ''' <summary>
    ''' Client credentials: a client's first secret is the one it keeps; a wrong secret is refused.
    ''' </summary>
    Private Sub Token(ctx As HttpListenerContext, corpo As String)
        Dim campos As New Dictionary(Of String, String)
        For Each par In corpo.Split("&"c, StringSplitOptions.RemoveEmptyEntries)
            Dim kv = par.Split("="c, 2)
            campos(WebUtility.UrlDecode(kv(0))) = If(kv.Length > 1, WebUtility.UrlDecode(kv(1)), "")
        Next
        Dim cliente = If(campos.ContainsKey("client_id"), campos("client_id"), "")
        Dim segredo = If(campos.ContainsKey("client_secret"), campos("client_secret"), "")
        ' A missing grant_type is also answered with unsupported_grant_type, where OAuth 2.0 (RFC
        ' 6749) calls for invalid_request.
        If Not campos.ContainsKey("grant_type") OrElse campos("grant_type") <> "client_credentials" Then
            Responder(ctx, 400, JsonSerializer.Serialize(New With {.error = "unsupported_grant_type"}))
            Return
        End If
        ' Any client_id not seen before gets a token with whatever secret it brings, while an
        ' OAuth 2.0 authorization server issues tokens only to clients registered with it
        ' beforehand.
        If cliente = "" OrElse segredo = "" OrElse (Segredos.ContainsKey(cliente) AndAlso Segredos(cliente) <> segredo) Then
            Responder(ctx, 401, JsonSerializer.Serialize(New With {.error = "invalid_client"}))
            Return
        End If
        Segredos(cliente) = segredo
        Dim novo = Guid.NewGuid().ToString("N")
        Tokens(novo) = Now.AddSeconds(Validade)
        Dim resposta As New JsonObject From {{"access_token", novo}, {"expires_in", Validade}, {"refresh_expires_in", 0},
                                              {"token_type", "Bearer"}, {"not-before-policy", 0}, {"scope", "sinter"}}
        Responder(ctx, 200, resposta.ToJsonString(Opcoes))
    End Sub

    ''' <summary>
    ''' Includes the units of one municipality, answering each line in order with its CIB or with the
    ''' fields it refused.
    ''' </summary>
    Private Sub Unidades(ctx As HttpListenerContext, ibge As String, corpo As String)
        Dim autorizacao = If(ctx.Request.Headers("Authorization"), "")
        Dim tk = If(autorizacao.StartsWith("Bearer "), autorizacao.Substring(7).Trim(), "")
        If tk = "" OrElse Not Tokens.ContainsKey(tk) OrElse Tokens(tk) < Now Then
            Responder(ctx, 401, JsonSerializer.Serialize(New With {.mensagem = "Token inválido ou expirado."}, Opcoes))
            Return
        End If
        If Not ibge.All(AddressOf Char.IsDigit) OrElse ibge.Length <> 7 Then
            Responder(ctx, 400, JsonSerializer.Serialize(New With {.mensagem = "Código IBGE inválido: " & ibge}, Opcoes))
            Return
        End If
        Dim retornos As New JsonArray
        Dim linhas = corpo.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
        For i = 0 To linhas.Length - 1
            Dim falhas As New JsonArray
            Dim inscricao As String = ""
            Try
                Dim ui = JsonNode.Parse(linhas(i))
                inscricao = Validar(ui, falhas)
            Catch ex As JsonException
                Falha(falhas, "", "JSON inválido: " & ex.Message)
            End Try
            Dim chave = ibge & "|" & inscricao
            If falhas.Count = 0 AndAlso Cibs.ContainsKey(chave) Then
                Falha(falhas, "inscricaoImobiliaria", "Unidade imobiliária já incluída com o CIB " & Cibs(chave) & ".")
            End If
            Dim retorno As New JsonObject From {{"id", i + 1}}
            If falhas.Count = 0 Then
                Cibs(chave) = NovoCib()
                retorno("uiIncluida") = New JsonObject From {{"cib", New JsonObject From {{"situacao", "ATIVO"}, {"valor", Cibs(chave)}}},
                                                             {"inscricaoImobiliaria", inscricao}}
                retorno("mensagem") = "Unidade imobiliária incluída."
            Else
                retorno("camposInvalidos") = falhas
                retorno("mensagem") = "Unidade imobiliária não incluída."
            End If
            retornos.Add(retorno)
        Next
        Responder(ctx, 200, retornos.ToJsonString(Opcoes))
    End Sub

    ''' <summary>
    ''' The unit's rules: registration number, type 1 (land), 2 (building) or 3 (other) with the
    ''' fields each type needs, land area, street and an eight-digit CEP. Returns the registration
    ''' number.
    ''' </summary>
    Private Function Validar(ui As JsonNode, falhas As JsonArray) As String
        Dim dados = ui("DadosGeraisImovel")
        Dim endereco = ui("EnderecoImovel")
        If dados Is Nothing Then Falha(falhas, "DadosGeraisImovel", "Bloco obrigatório.") : Return ""
        Dim inscricao = Texto(dados("inscricaoImobiliaria"))
        If inscricao = "" Then Falha(falhas, "inscricaoImobiliaria", "Campo obrigatório.")
        Dim tipo = Numero(dados("tipoImovel"))
        If tipo < 1 OrElse tipo > 3 Then Falha(falhas, "tipoImovel", "Valor deve ser 1, 2 ou 3.")
        If Numero(dados("areaTerreno")) < 0 Then Falha(falhas, "areaTerreno", "Valor não pode ser negativo.")
        Dim destinacao = Numero(dados("destinacaoImovel"))
        If dados("destinacaoImovel") IsNot Nothing AndAlso Not ((destinacao >= 1 AndAlso destinacao <= 17) OrElse destinacao = 99) Then
            Falha(falhas, "destinacaoImovel", "Valor fora da tabela de destinações.")
        End If
        If tipo = 2 Then
            If Numero(dados("areaConstruida")) <= 0 Then Falha(falhas, "areaConstruida", "Obrigatória para imóvel predial.")
            If Numero(dados("tpArquitetonico")) <= 0 Then Falha(falhas, "tpArquitetonico", "Obrigatório para imóvel predial.")
            If dados("destinacaoImovel") Is Nothing Then Falha(falhas, "destinacaoImovel", "Obrigatória para imóvel predial.")
        End If
        If tipo = 3 AndAlso (Numero(dados("bice")) < 1 OrElse Numero(dados("bice")) > 12) Then Falha(falhas, "bice", "Valor deve estar entre 1 e 12.")
        If endereco Is Nothing Then
            Falha(falhas, "EnderecoImovel", "Bloco obrigatório.")
        Else
            If Numero(endereco("tipoLogradouro")) <= 0 Then Falha(falhas, "tipoLogradouro", "Campo obrigatório.")
            If Texto(endereco("nomeLogradouro")) = "" Then Falha(falhas, "nomeLogradouro", "Campo obrigatório.")
            Dim cep = Texto(endereco("cep"))
            If cep.Length <> 8 OrElse Not cep.All(AddressOf Char.IsDigit) Then Falha(falhas, "cep", "CEP deve possuir 8 dígitos.")
            If dados("temBairro") IsNot Nothing AndAlso dados("temBairro").GetValue(Of Boolean)() AndAlso Texto(endereco("bairro")) = "" Then
                Falha(falhas, "bairro", "Informado temBairro sem bairro.")
            End If
        End If
        Return inscricao
    End Function

    Private Function Texto(n As JsonNode) As String
        Return If(n Is Nothing, "", n.ToString().Trim())
    End Function

    Private Function Numero(n As JsonNode) As Decimal
        Dim v As Decimal
        Return If(n IsNot Nothing AndAlso Decimal.TryParse(n.ToString(), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, v), v, 0)
    End Function

    Private Sub Falha(falhas As JsonArray, campo As String, erro As String)
        falhas.Add(New JsonObject From {{"campo", campo}, {"erro", erro}, {"idFalha", (falhas.Count + 1).ToString()}})
    End Sub

    ''' <summary>
    ''' Seven base-36 characters in sequence and a check character (sum of the values weighted by
    ''' position, modulo 36): eight characters, as the register stores them.
    ''' </summary>
    Private Function NovoCib() As String
        Const digitos As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim n = Cibs.Count + 1
        Dim corpo As New StringBuilder
        For i = 1 To 7
            corpo.Insert(0, digitos(n Mod 36))
            n \= 36
        Next
        Dim soma = 0
        For i = 0 To 6
            soma += digitos.IndexOf(corpo(i)) * (i + 2)
        Next
        Return corpo.ToString() & digitos(soma Mod 36)
    End Function

    Private Sub Responder(ctx As HttpListenerContext, status As Integer, json As String)
        Dim bytes = Encoding.UTF8.GetBytes(json)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "application/json; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

End Module
