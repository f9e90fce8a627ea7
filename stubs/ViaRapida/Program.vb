' Stand-in for the services of the Via Rápida part, which can't be reached from here: the REDESIM
' protocol API (REST, JSON) that dbViaRapidaImportaProtocolos calls, and the state licensing and
' viability web services (SOAP 1.1) that the company queries call (the GalmeVel, SILOperacionais
' and JucespViabilidade clients). It listens on http://127.0.0.1:{port}/ (argument, default 8097).
' REST, at the addresses the Via Rápida API settings screen stores (each call is told by the last
' segment of its path):
'   POST .../token      {"usuario","senha"}          -> {"token"}
'   GET  .../inscricoes?dataInicial=&dataFinal=      -> the numbers of the protocols requested then
'   GET  .../consulta?protocolo=N                    -> the protocol's details as held
'   POST .../analise    {"protocolo","resultado",...} -> {"protocolo","validacao":{"codigo","mensagens"}}
'   POST .../protocolos  a protocol's details         -> held (as the REDESIM would receive a request)
' The three calls after the token need "Authorization: Bearer <token>". An analysis is checked as
' the screen's rules say (5 approved needs the inscription; 5, 6 and 8 need reason, complement and
' description; one analysis a protocol) and lands in the protocol: its inscription number and a new
' situation with the reason sent.
' SOAP (POST, the operation is the body's first element, less a "Request" ending):
' ConsultarNumeroProtocolos, ConsultarProtocolo and ConsultarStatusLicenciamento answer from the
' licensing requests held (each sent as a Solicitacao in a SOAP body to .../solicitacoes);
' ListarProtcolosViabilidade, ConsultarDadosProtocoloViabilidade and ConsultarStatusViabilidade from
' the viability protocols held (each a ConsultarDadosProtocoloViabilidadeOut sent to
' .../viabilidades, dated on arrival). Users: a user keeps the first password it used, for the token
' and for the SOAP services' AuthenticationHeader alike (a refused one gets ResultCode 99, or a fault
' from the viability service). What it holds lives in memory; a second argument may name a JSON
' file with an array of protocols' details to hold from the start.
Imports System.Net
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports System.Text.Encodings.Web

Module Program

    Private ReadOnly Senhas As New Dictionary(Of String, String)
    Private ReadOnly Tokens As New HashSet(Of String)
    Private ReadOnly Protocolos As New SortedDictionary(Of String, JsonObject)
    Private ReadOnly Solicitacoes As New List(Of XElement)
    Private ReadOnly Viabilidades As New List(Of (Chegada As Date, Dados As XElement))
    Private ReadOnly Opcoes As New JsonSerializerOptions With {.Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping}
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Resultados As New Dictionary(Of Integer, String) From {{5, "Aprovada"}, {6, "Indeferida"}, {7, "Não se aplica"}, {8, "Baixada"}}

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8097)
        If args.Length > 1 Then
            For Each p In JsonNode.Parse(File.ReadAllText(args(1))).AsArray()
                Guardar(p.AsObject())
            Next
        End If
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/")
        ouvinte.Start()
        Console.WriteLine($"Via Rápida stand-in on http://127.0.0.1:{porta}/")
        Do
            Dim ctx = ouvinte.GetContext()
            Try
                Atender(ctx)
            Catch ex As Exception
                Console.WriteLine("falha: " & ex.Message)
                Responder(ctx, 500, "application/json", Json(New JsonObject From {{"mensagem", ex.Message}}))
            End Try
        Loop
    End Sub

    Private Function Json(no As JsonNode) As String
        Return no.ToJsonString(Opcoes)
    End Function

    Private Function Erro(mensagem As String) As String
        Return Json(New JsonObject From {{"mensagem", mensagem}})
    End Function

    Private Sub Atender(ctx As HttpListenerContext)
        Dim corpo As String
        Using leitor As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            corpo = leitor.ReadToEnd()
        End Using
        Dim recurso = ctx.Request.Url.AbsolutePath.TrimEnd("/"c).Split("/"c).Last().ToLowerInvariant()
        Dim metodo = ctx.Request.HttpMethod
        ' Any POST whose body begins with "<" is taken as SOAP whatever its path, and the
        ' SOAPAction header that SOAP 1.1 clients send is ignored, so the operation comes from the
        ' body alone.
        If metodo = "POST" AndAlso corpo.TrimStart().StartsWith("<") Then
            SoapPedido(ctx, recurso, corpo)
        ElseIf metodo = "POST" AndAlso recurso = "token" Then
            Token(ctx, corpo)
        ElseIf Not Autorizado(ctx) Then
            Responder(ctx, 401, "application/json", Erro("Token inválido ou ausente."))
        ElseIf metodo = "GET" AndAlso recurso = "inscricoes" Then
            Inscricoes(ctx)
        ElseIf metodo = "GET" AndAlso recurso = "consulta" Then
            Dim numero = If(ctx.Request.QueryString("protocolo"), "")
            If Protocolos.ContainsKey(numero) Then
                Responder(ctx, 200, "application/json", Json(Protocolos(numero)))
            Else
                Responder(ctx, 404, "application/json", Erro("Protocolo não encontrado: " & numero))
            End If
        ElseIf metodo = "POST" AndAlso recurso = "analise" Then
            Analise(ctx, JsonNode.Parse(corpo).AsObject())
        ElseIf metodo = "POST" AndAlso recurso = "protocolos" Then
            Dim numero = Guardar(JsonNode.Parse(corpo).AsObject())
            Responder(ctx, If(numero = "", 400, 201), "application/json", If(numero = "", Erro("Protocolo sem solicitacao.protocoloRedesim."), Json(New JsonObject From {{"protocolo", numero}})))
        Else
            Responder(ctx, 404, "application/json", Erro("Recurso não encontrado: " & ctx.Request.Url.AbsolutePath))
        End If
    End Sub

    Private Function Guardar(protocolo As JsonObject) As String
        Dim numero = CStr(protocolo("solicitacao")?("protocoloRedesim"))
        If String.IsNullOrEmpty(numero) Then Return ""
        If protocolo("solicitacao")("dataSolicitacao") Is Nothing Then
            protocolo("solicitacao")("dataSolicitacao") = If(CStr(protocolo("dadosEmpresa")?("dataSolicitacao")), Today.ToString("yyyy-MM-dd"))
        End If
        Protocolos(numero) = protocolo
        Return numero
    End Function

    Private Sub Token(ctx As HttpListenerContext, corpo As String)
        Dim pedido = JsonNode.Parse(corpo)
        Dim usuario = CStr(pedido("usuario")), senha = CStr(pedido("senha"))
        If String.IsNullOrEmpty(usuario) OrElse String.IsNullOrEmpty(senha) Then
            Responder(ctx, 400, "application/json", Erro("Usuário e senha são obrigatórios."))
            Return
        End If
        If Not Credencial(usuario, senha) Then
            Responder(ctx, 401, "application/json", Erro("Usuário ou senha inválidos."))
            Return
        End If
        Dim novo = Guid.NewGuid().ToString("N")
        Tokens.Add(novo)
        Responder(ctx, 200, "application/json", Json(New JsonObject From {{"token", novo}}))
    End Sub

    ''' <summary>A user keeps the first password it used; an empty user or password is refused.</summary>
    Private Function Credencial(usuario As String, senha As String) As Boolean
        If String.IsNullOrEmpty(usuario) OrElse String.IsNullOrEmpty(senha) Then Return False
        If Senhas.ContainsKey(usuario) AndAlso Senhas(usuario) <> senha Then Return False
        Senhas(usuario) = senha
        Return True
    End Function

    Private Function Autorizado(ctx As HttpListenerContext) As Boolean
        Dim autorizacao = If(ctx.Request.Headers("Authorization"), "")
        Return autorizacao.StartsWith("Bearer ") AndAlso Tokens.Contains(autorizacao.Substring(7).Trim())
    End Function

    Private Sub Inscricoes(ctx As HttpListenerContext)
        Dim inicio, fim As Date
        If Not Date.TryParse(ctx.Request.QueryString("dataInicial"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, inicio) OrElse
           Not Date.TryParse(ctx.Request.QueryString("dataFinal"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fim) Then
            Responder(ctx, 400, "application/json", Erro("dataInicial e dataFinal (aaaa-mm-dd) são obrigatórias."))
            Return
        End If
        Dim lista As New JsonArray
        For Each kv In Protocolos
            Dim data As Date
            If Date.TryParse(CStr(kv.Value("solicitacao")("dataSolicitacao")), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, data) AndAlso
               data.Date >= inicio.Date AndAlso data.Date <= fim.Date Then lista.Add(kv.Key)
        Next
        Responder(ctx, 200, "application/json", Json(lista))
    End Sub

    Private Sub Analise(ctx As HttpListenerContext, pedido As JsonObject)
        Dim numero = CStr(pedido("protocolo"))
        Dim resultado = If(pedido("resultado") Is Nothing, 0, CInt(pedido("resultado").ToString()))
        Dim texto = Function(nome As String) Trim(CStr(pedido(nome)))
        Dim falhas As New List(Of String)
        If numero Is Nothing OrElse Not Protocolos.ContainsKey(numero) Then
            Responder(ctx, 404, "application/json", Erro("Protocolo não encontrado: " & numero))
            Return
        End If
        Dim protocolo = Protocolos(numero)
        If Not Resultados.ContainsKey(resultado) Then falhas.Add("Resultado de análise inválido: " & resultado)
        If resultado = 5 AndAlso texto("nrInscricao") = "" Then falhas.Add("Inscrição municipal obrigatória para aprovação.")
        If resultado = 5 OrElse resultado = 6 OrElse resultado = 8 Then
            If texto("codigoMotivo") = "" Then falhas.Add("Código do motivo obrigatório.")
            If texto("codigoComplemento") = "" Then falhas.Add("Código do complemento obrigatório.")
            If texto("descricaoComplemento") = "" Then falhas.Add("Descrição do complemento obrigatória.")
        End If
        If protocolo("analise") IsNot Nothing Then falhas.Add("Análise do protocolo " & numero & " já recebida.")
        If falhas.Count > 0 Then
            Responder(ctx, 422, "application/json", Json(New JsonObject From {{"protocolo", numero}, {"validacao", New JsonObject From {{"codigo", 422}, {"mensagens", New JsonArray(falhas.Select(Function(f) CType(JsonValue.Create(f), JsonNode)).ToArray())}}}}))
            Return
        End If
        protocolo("analise") = pedido.DeepClone()
        If texto("nrInscricao") <> "" Then protocolo("solicitacao")("nrInscricao") = texto("nrInscricao")
        If protocolo("situacoesInscricao") Is Nothing Then protocolo("situacoesInscricao") = New JsonArray
        Dim motivos As New JsonArray
        If texto("codigoMotivo") <> "" Then
            motivos.Add(New JsonObject From {{"codigo", texto("codigoMotivo")}, {"descricao", texto("descricaoComplemento")},
                                             {"tipo", New JsonObject From {{"codigo", texto("codigoComplemento")}, {"descricao", Resultados(resultado)}}}})
        End If
        protocolo("situacoesInscricao").AsArray().Add(New JsonObject From {{"codigoSituacao", resultado.ToString()}, {"descricaoSituacao", Resultados(resultado)},
                                                                         {"dataSituacao", Now.ToString("yyyy-MM-ddTHH:mm:ss")}, {"motivoSituacao", motivos}})
        Dim mensagens As New JsonArray From {JsonValue.Create("Análise do protocolo " & numero & " recebida: " & Resultados(resultado) & ".")}
        Responder(ctx, 200, "application/json", Json(New JsonObject From {{"protocolo", numero}, {"validacao", New JsonObject From {{"codigo", 200}, {"mensagens", mensagens}}}}))
    End Sub

    ' ---- SOAP ----

    Private Function Filho(e As XElement, nome As String) As XElement
        Return e?.Elements().FirstOrDefault(Function(x) x.Name.LocalName = nome)
    End Function

    Private Function Valor(e As XElement, nome As String) As String
        Return Filho(e, nome)?.Value
    End Function

    ''' <summary>An entity's Id, written as an attribute (as the licensing contracts do) or an element.</summary>
    Private Function Ident(e As XElement) As String
        Return If(e?.Attribute("Id")?.Value, Valor(e, "Id"))
    End Function

    Private Sub SoapPedido(ctx As HttpListenerContext, recurso As String, corpo As String)
        Dim pedido = XDocument.Parse(corpo)
        Dim operacao = pedido.Root.Element(Soap + "Body")?.Elements().FirstOrDefault()
        If recurso = "solicitacoes" OrElse recurso = "viabilidades" Then
            ' Held as sent: a licensing request (Solicitacao) or a viability protocol (its data).
            If recurso = "solicitacoes" Then Solicitacoes.Add(operacao) Else Viabilidades.Add((Now, operacao))
            Responder(ctx, 200, "text/xml", Envelope(New XElement(operacao.Name.Namespace + "Guardado", "1")))
            Return
        End If
        If operacao Is Nothing Then
            Falhar(ctx, "Pedido SOAP sem corpo.")
            Return
        End If
        Dim ns = operacao.Name.Namespace
        ' The licensing services' request wrappers are named after their contracts (...Request).
        Dim nome = operacao.Name.LocalName
        If nome.EndsWith("Request") Then nome = nome.Substring(0, nome.Length - 7)
        Dim resposta As New XElement(ns + (nome & "Response"))
        If operacao.Name.NamespaceName = "http://tempuri.org/" Then
            Dim cabecalho = pedido.Root.Element(Soap + "Header")?.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = "AuthenticationHeader")
            ' The header comes as its properties (Username, Password) or, as Mono writes it, its fields.
            Dim campo = Function(chave As String) cabecalho?.Elements().FirstOrDefault(Function(x) x.Name.LocalName.Equals(chave, StringComparison.OrdinalIgnoreCase) OrElse x.Name.LocalName.Equals(chave & "Field", StringComparison.OrdinalIgnoreCase))?.Value
            If Not Credencial(campo("Username"), campo("Password")) Then
                resposta.Add(New XElement(ns + "ResultCode", 99), New XElement(ns + "ResultDescription", "Usuário ou senha inválidos"))
                Responder(ctx, 200, "text/xml", Envelope(resposta))
                Return
            End If
        ElseIf Not Credencial(Valor(Filho(Filho(operacao, "request"), "AuthenticationHeader"), "Username"), Valor(Filho(Filho(operacao, "request"), "AuthenticationHeader"), "Password")) Then
            Falhar(ctx, "Usuário ou senha inválidos.")
            Return
        End If
        Select Case nome
            Case "ConsultarNumeroProtocolos"
                Dim inicio = Date.Parse(Valor(operacao, "DataInicial"), Globalization.CultureInfo.InvariantCulture)
                Dim fim = Date.Parse(Valor(operacao, "DataFinal"), Globalization.CultureInfo.InvariantCulture)
                Dim status = Valor(operacao, "StatusLicenca"), situacao = Valor(operacao, "StatusSolicitacao")
                Dim achadas = Solicitacoes.Where(Function(s)
                                                     Dim d = Date.Parse(Valor(s, "DataHoraInclusao"), Globalization.CultureInfo.InvariantCulture)
                                                     Return d.Date >= inicio.Date AndAlso d.Date <= fim.Date AndAlso
                                                            (String.IsNullOrEmpty(status) OrElse s.Descendants().Any(Function(x) x.Name.LocalName = "SituacaoLicenca" AndAlso Ident(x) = status)) AndAlso
                                                            (String.IsNullOrEmpty(situacao) OrElse Ident(Filho(s, "StatusSolicitacao")) = situacao)
                                                 End Function)
                resposta.Add(New XElement(ns + "solicitacoes", achadas.Select(Function(s) New XElement(ns + "string", Valor(s, "NumeroProtocolo")))))
                Resultado(resposta, ns)
            Case "ConsultarProtocolo"
                Dim pedidos = Filho(operacao, "protocolos")?.Elements().Select(Function(x) x.Value).ToList()
                resposta.Add(New XElement(ns + "solicitacoes",
                                          Solicitacoes.Where(Function(s) pedidos IsNot Nothing AndAlso pedidos.Contains(Valor(s, "NumeroProtocolo"))).Select(Function(s) Renomear(s, ns + "Solicitacao"))))
                Resultado(resposta, ns)
            Case "ConsultarStatusLicenciamento"
                Dim situacoes = Solicitacoes.SelectMany(Function(s) s.Descendants().Where(Function(x) x.Name.LocalName = "SituacaoLicenca")).
                                GroupBy(Function(x) Ident(x)).Select(Function(g) Renomear(g.First(), ns + "StatusInformarLicenca"))
                resposta.Add(New XElement(ns + "StatusLicencimento", situacoes))
                Resultado(resposta, ns)
            Case "ListarProtcolosViabilidade", "ConsultarDadosProtocoloViabilidade", "ConsultarStatusViabilidade"
                Viabilidade(operacao, resposta, ns)
            Case Else
                Falhar(ctx, "Operação desconhecida: " & nome)
                Return
        End Select
        Responder(ctx, 200, "text/xml", Envelope(resposta))
    End Sub

    Private Function Renomear(e As XElement, nome As XName) As XElement
        Return New XElement(nome, e.Attributes().Where(Function(a) Not a.IsNamespaceDeclaration),
                            e.Elements().Select(Function(x) Renomear(x, nome.Namespace + x.Name.LocalName)), If(e.HasElements, Nothing, e.Value))
    End Function

    Private Sub Resultado(resposta As XElement, ns As XNamespace)
        resposta.Add(New XElement(ns + "ResultCode", 100), New XElement(ns + "ResultDescription", "Sucesso"))
    End Sub

    ''' <summary>
    ''' The viability service: its request is one "request" element, its answer one "...Result". The
    ''' protocols are held as sent (a ConsultarDadosProtocoloViabilidadeOut) and dated on arrival.
    ''' </summary>
    Private Sub Viabilidade(operacao As XElement, resposta As XElement, ns As XNamespace)
        Dim pedido = Filho(operacao, "request")
        Dim resultado As New XElement(ns + (operacao.Name.LocalName & "Result"))
        Select Case operacao.Name.LocalName
            Case "ListarProtcolosViabilidade"
                Dim inicio = Date.Parse(Valor(pedido, "DataInicial"), Globalization.CultureInfo.InvariantCulture)
                Dim fim = Date.Parse(Valor(pedido, "DataFinal"), Globalization.CultureInfo.InvariantCulture)
                Dim arr As XNamespace = "http://schemas.microsoft.com/2003/10/Serialization/Arrays"
                resultado.Add(New XElement(ns + "Protocolos", Viabilidades.Where(Function(v) v.Chegada.Date >= inicio.Date AndAlso v.Chegada.Date <= fim.Date).
                                                               Select(Function(v) New XElement(arr + "string", Valor(v.Dados, "ProtocoloViabilidade")))))
            Case "ConsultarDadosProtocoloViabilidade", "ConsultarStatusViabilidade"
                Dim achado = Viabilidades.FirstOrDefault(Function(v) Valor(v.Dados, "ProtocoloViabilidade") = Valor(pedido, "Protocolo"))
                Dim campos = If(operacao.Name.LocalName = "ConsultarStatusViabilidade", {"Eventos", "ProtocoloViabilidade", "ValidadeViabilidade"}, Nothing)
                If achado.Dados IsNot Nothing Then resultado.Add(achado.Dados.Elements().Where(Function(x) campos Is Nothing OrElse campos.Contains(x.Name.LocalName)))
        End Select
        resposta.Add(resultado)
    End Sub

    Private Function Envelope(conteudo As XElement) As String
        Return New XDocument(New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soapenv", Soap), New XElement(Soap + "Body", conteudo))).ToString(SaveOptions.DisableFormatting)
    End Function

    Private Sub Falhar(ctx As HttpListenerContext, mensagem As String)
        Responder(ctx, 500, "text/xml", Envelope(New XElement(Soap + "Fault", New XElement("faultcode", "soapenv:Client"), New XElement("faultstring", mensagem))))
    End Sub

    Private Sub Responder(ctx As HttpListenerContext, codigo As Integer, tipo As String, texto As String)
        Dim bytes = Encoding.UTF8.GetBytes(texto)
        ctx.Response.StatusCode = codigo
        ctx.Response.ContentType = tipo & "; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.OutputStream.Close()
    End Sub

End Module
