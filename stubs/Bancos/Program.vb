' Stand-in for the banks' HTTP APIs that the program calls through dbPixBB, which can't be reached from
' here: Banco do Brasil's OAuth token, collection registration (slip with Pix) and Pix charge on a
' collection agreement's bar code, and Sicredi's token and slip registration; and Caixa's SOAP slip
' registration (INCLUI_BOLETO, hybrid slip with Pix) that dbPixControle.RegistroWebServiceCaixa posts.
' It listens on http://127.0.0.1:{port}/ (first argument, default 8097); the program reaches it
' through the addresses each collection type holds (tb_tipo_arrecadacao: tokenEndpoint, urlApi,
' appKey), for example
'   Banco do Brasil  token http://127.0.0.1:8097/oauth/token
'                    urlApi http://127.0.0.1:8097/cobrancas/v2/  (the program adds "boletos?gw-dev-app-key=...")
'                    Pix: urlApi http://127.0.0.1:8097/pix-bb/v1/arrecadacao-qrcodes?gw-dev-app-key=  (it adds the key)
'   Sicredi          token http://127.0.0.1:8097/auth/openapi/token, urlApi http://127.0.0.1:8097/cobranca/boleto/v1/boletos
'   Caixa            http://127.0.0.1:8097/sibar/ManutencaoCobrancaBancaria/Boleto/Externo (the setting url_caixa)
' Caixa knows the beneficiaries it was started with, each argument after the port one
' CODIGO_BENEFICIARIO=CNPJ of the entity (e.g. 234705=12345678000190): a slip of another beneficiary is
' refused (35), one whose AUTENTICACAO is not the SHA-256 of beneficiary, nosso número, due date, value
' in cents and that CNPJ is refused, a nosso número already registered is refused (38).
' Tokens: client credentials with the client in a Basic header (Banco do Brasil) or a password grant
' with x-api-key (Sicredi); a client or user keeps the secret it first used, another is refused.
' Calls answer from what was sent: a registered slip gets its number, bar code and typed line (FEBRABAN
' layout of the bank), a Pix charge a location (GET on it returns the charge) and its copy-and-paste
' code (BR Code EMV with CRC16). Refusals come in each bank's error form. All is kept in memory.
Imports System.Globalization
Imports System.Net
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports System.Text.Encodings.Web
Imports System.Xml
Imports System.Security.Cryptography

Module Program

    Private Class Token
        Public Banco, Escopo, Usuario As String
    End Class

    Private ReadOnly Segredos As New Dictionary(Of String, String)
    Private ReadOnly Tokens As New Dictionary(Of String, Token)
    Private ReadOnly Titulos As New Dictionary(Of String, JsonObject)
    Private ReadOnly Cobrancas As New Dictionary(Of String, JsonObject)
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly Opcoes As New JsonSerializerOptions With {.Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping}
    Private Porta As Integer

    Private Class Recusa
        Inherits Exception
        Public ReadOnly Status As Integer, Corpo As JsonObject
        Public Sub New(status As Integer, corpo As JsonObject)
            MyBase.New(corpo.ToJsonString())
            Me.Status = status : Me.Corpo = corpo
        End Sub
    End Class

    Sub Main(args As String())
        Porta = If(args.Length > 0, CInt(args(0)), 8097)
        For Each a In args.Skip(1)
            Dim par = a.Split("="c, 2)
            BeneficiariosCaixa(par(0).PadLeft(7, "0"c)) = If(par.Length > 1, par(1), "")
        Next
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add($"http://127.0.0.1:{Porta}/")
        ouvinte.Start()
        Console.WriteLine($"Banks' stand-in on http://127.0.0.1:{Porta}/")
        Do
            Dim ctx = ouvinte.GetContext()
            Try
                Atender(ctx)
            Catch ex As Recusa
                Responder(ctx, ex.Status, ex.Corpo)
            Catch ex As Exception
                Responder(ctx, 500, New JsonObject From {{"mensagem", ex.Message}})
            End Try
        Loop
    End Sub

    Private Sub Atender(ctx As HttpListenerContext)
        Dim req = ctx.Request
        Dim caminho = req.Url.AbsolutePath.TrimEnd("/"c)
        Dim corpo As String
        Using leitor As New StreamReader(req.InputStream, Encoding.UTF8)
            corpo = leitor.ReadToEnd()
        End Using
        Console.WriteLine($"{req.HttpMethod} {req.Url.PathAndQuery} {corpo}")
        If req.HttpMethod = "GET" AndAlso caminho.StartsWith("/pix/") AndAlso Cobrancas.ContainsKey(caminho.Substring(5)) Then
            Responder(ctx, 200, Cobrancas(caminho.Substring(5)))
        ElseIf req.HttpMethod <> "POST" Then
            Throw New Recusa(404, New JsonObject From {{"mensagem", "Recurso não encontrado: " & caminho}})
        ElseIf If(req.ContentType, "").StartsWith("application/x-www-form-urlencoded") Then
            Dim campos = Formulario(corpo)
            Responder(ctx, 200, If(Campo(campos, "grant_type") = "password", TokenSicredi(req, campos), TokenBB(req, campos)))
        ElseIf caminho.EndsWith("/Boleto/Externo") Then
            Dim bytes = Encoding.UTF8.GetBytes(BoletoCaixa(corpo))
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.ContentLength64 = bytes.Length
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        ElseIf caminho.EndsWith("/arrecadacao-qrcodes") Then
            Responder(ctx, 201, PixArrecadacao(req, Objeto(corpo)))
        ElseIf caminho.EndsWith("/boletos") AndAlso req.Headers("cooperativa") IsNot Nothing Then
            Responder(ctx, 201, BoletoSicredi(req, Objeto(corpo)))
        ElseIf caminho.EndsWith("/boletos") Then
            Responder(ctx, 201, BoletoBB(req, Objeto(corpo)))
        Else
            Throw New Recusa(404, New JsonObject From {{"mensagem", "Recurso não encontrado: " & caminho}})
        End If
    End Sub

    ' ---- tokens ----

    Private Function TokenBB(req As HttpListenerRequest, campos As Dictionary(Of String, String)) As JsonObject
        Dim cabecalho = If(req.Headers("Authorization"), "")
        Dim cliente = "", segredo = ""
        If cabecalho.StartsWith("Basic ") Then
            Dim par = Encoding.UTF8.GetString(Convert.FromBase64String(cabecalho.Substring(6))).Split(":"c, 2)
            cliente = par(0) : segredo = If(par.Length > 1, par(1), "")
        End If
        If Campo(campos, "grant_type") <> "client_credentials" OrElse cliente = "" OrElse Not Confere("001:" & cliente, segredo) Then
            Throw New Recusa(401, New JsonObject From {{"error", "invalid_client"}, {"error_description", "Client authentication failed"}})
        End If
        Return Emitir(New Token With {.Banco = "001", .Escopo = Campo(campos, "scope"), .Usuario = cliente}, 600)
    End Function

    Private Function TokenSicredi(req As HttpListenerRequest, campos As Dictionary(Of String, String)) As JsonObject
        Dim usuario = Campo(campos, "username")
        If String.IsNullOrEmpty(req.Headers("x-api-key")) OrElse req.Headers("context") <> "COBRANCA" OrElse usuario = "" OrElse
            Not Confere("748:" & usuario, Campo(campos, "password")) Then
            Throw New Recusa(401, New JsonObject From {{"error", "invalid_grant"}, {"error_description", "Invalid user credentials"}})
        End If
        Dim resposta = Emitir(New Token With {.Banco = "748", .Escopo = Campo(campos, "scope"), .Usuario = usuario}, 300)
        ' This stub hands out a refresh token but handles no refresh_token grant. Such a request
        ' falls through to TokenBB and is refused as invalid_client, whereas an OAuth server that
        ' issues a refresh token accepts it back at its token endpoint.
        resposta("refresh_token") = Guid.NewGuid().ToString("N")
        resposta("refresh_expires_in") = 1800
        Return resposta
    End Function

    ''' <summary>
    ''' Any client or user not seen before is accepted here with whatever secret it sends, and that
    ''' secret is stored. The banks' token servers, by contrast, refuse credentials that are not
    ''' registered with them.
    ''' </summary>
    Private Function Confere(cliente As String, segredo As String) As Boolean
        If Not Segredos.ContainsKey(cliente) Then Segredos(cliente) = segredo
        Return Segredos(cliente) = segredo
    End Function

    Private Function Emitir(t As Token, validade As Integer) As JsonObject
        Dim chave = Guid.NewGuid().ToString("N")
        Tokens(chave) = t
        Return New JsonObject From {{"access_token", chave}, {"token_type", "Bearer"}, {"expires_in", validade}, {"scope", t.Escopo}}
    End Function

    ''' <summary>
    ''' This stub checks a token only for its bank and scope, and the token never expires, even
    ''' though Emitir announces 600 or 300 seconds. The banks' servers refuse a bearer token once
    ''' its expires_in has passed.
    ''' </summary>
    Private Function Portador(req As HttpListenerRequest, banco As String, escopo As String) As Token
        Dim cabecalho = If(req.Headers("Authorization"), "")
        Dim t As Token = Nothing
        If Not cabecalho.StartsWith("Bearer ") OrElse Not Tokens.TryGetValue(cabecalho.Substring(7), t) OrElse t.Banco <> banco OrElse
            Not (" " & t.Escopo & " ").Contains(" " & escopo & " ") Then
            Throw New Recusa(401, New JsonObject From {{"error", "invalid_token"}, {"error_description", "Token ausente, inválido ou sem o escopo " & escopo}})
        End If
        Return t
    End Function

    ' ---- Banco do Brasil ----

    Private Function BoletoBB(req As HttpListenerRequest, b As JsonObject) As JsonObject
        If String.IsNullOrEmpty(req.QueryString("gw-dev-app-key")) Then ErroBB(401, "gw-dev-app-key", "Chave de aplicação (gw-dev-app-key) não informada.")
        Portador(req, "001", "cobrancas.boletos-requisicao")
        Dim convenio = Texto(b, "numeroConvenio")
        If Not Digitos(convenio, 7) Then ErroBB(400, "numeroConvenio", "Número do convênio inválido: " & convenio)
        Dim titulo = Texto(b, "numeroTituloCliente")
        If Not Digitos(titulo, 20) OrElse Not titulo.StartsWith("000" & convenio) Then ErroBB(400, "numeroTituloCliente", "Número do título do cliente inválido (000, o convênio e o número em 10 dígitos): " & titulo)
        Dim emissao, vencimento As Date
        If Not Date.TryParseExact(Texto(b, "dataEmissao"), "dd.MM.yyyy", Inv, DateTimeStyles.None, emissao) OrElse
            Not Date.TryParseExact(Texto(b, "dataVencimento"), "dd.MM.yyyy", Inv, DateTimeStyles.None, vencimento) Then ErroBB(400, "dataVencimento", "Datas devem vir no formato dd.mm.aaaa.")
        If vencimento < emissao Then ErroBB(400, "dataVencimento", "Data de vencimento anterior à data de emissão.")
        Dim valor = Numero(b, "valorOriginal")
        If valor <= 0 Then ErroBB(400, "valorOriginal", "Valor original deve ser maior que zero.")
        Dim pagador = TryCast(b("pagador"), JsonObject)
        Dim tipo = Texto(pagador, "tipoInscricao"), documento = Texto(pagador, "numeroInscricao")
        If Not ((tipo = "1" AndAlso Digitos(documento, 11)) OrElse (tipo = "2" AndAlso Digitos(documento, 14))) Then ErroBB(400, "pagador.numeroInscricao", "CPF/CNPJ do pagador inválido para o tipo de inscrição " & tipo & ".")
        If Texto(pagador, "nome") = "" Then ErroBB(400, "pagador.nome", "Nome do pagador não informado.")
        If Titulos.ContainsKey(titulo) Then ErroBB(400, "numeroTituloCliente", "Nosso Número já incluído anteriormente.")

        Dim carteira = Texto(b, "numeroCarteira").PadLeft(2, "0"c)
        Dim barras = CodigoBarras("001", valor, vencimento, "000000" & titulo.Substring(3) & carteira)
        Dim resposta As New JsonObject From {
            {"numero", titulo}, {"numeroCarteira", CInt(carteira)}, {"numeroVariacaoCarteira", CInt(Numero(b, "numeroVariacaoCarteira"))},
            {"codigoCliente", CLng(convenio)}, {"linhaDigitavel", LinhaDigitavel(barras)}, {"codigoBarraNumerico", barras},
            {"numeroContratoCobranca", CLng(convenio)}}
        If Texto(b, "indicadorPix") = "S" Then resposta("qrCode") = Pix(valor, Texto(pagador, "nome"))
        Titulos(titulo) = resposta
        Return resposta
    End Function

    Private Function PixArrecadacao(req As HttpListenerRequest, b As JsonObject) As JsonObject
        If String.IsNullOrEmpty(req.QueryString("gw-dev-app-key")) Then ErroBB(401, "gw-dev-app-key", "Chave de aplicação (gw-dev-app-key) não informada.")
        Portador(req, "001", "pix.arrecadacao-requisicao")
        If Numero(b, "numeroConvenio") <= 0 Then ErroBB(400, "numeroConvenio", "Número do convênio não informado.")
        If Texto(b, "codigoSolicitacaoBancoCentralBrasil") = "" Then ErroBB(400, "codigoSolicitacaoBancoCentralBrasil", "Chave Pix do recebedor não informada.")
        Dim valor = Numero(b, "valorOriginalSolicitacao")
        If valor <= 0 Then ErroBB(400, "valorOriginalSolicitacao", "Valor da solicitação deve ser maior que zero.")
        If Numero(b, "quantidadeSegundoExpiracao") <= 0 Then ErroBB(400, "quantidadeSegundoExpiracao", "Expiração da solicitação já vencida.")
        Dim guia = Texto(b, "codigoGuiaRecebimento")
        If Texto(b, "indicadorCodigoBarras") = "S" AndAlso Not Digitos(guia, 44) Then ErroBB(400, "codigoGuiaRecebimento", "Código de barras da guia deve ter 44 dígitos: " & guia)
        Dim qr = Pix(valor, Texto(b, "nomeDevedor"))
        Return New JsonObject From {
            {"timestampCriacaoSolicitacao", Now.ToString("yyyy-MM-ddTHH:mm:ss.ff", Inv)}, {"estadoSolicitacao", "A_PAGAR"},
            {"codigoConciliacaoSolicitante", qr("txId").GetValue(Of String)()}, {"numeroVersaoSolicitacaoPagamento", 1},
            {"linkQrCode", qr("url").GetValue(Of String)()}, {"qrCode", qr("emv").GetValue(Of String)()}}
    End Function

    Private Sub ErroBB(status As Integer, campo As String, mensagem As String)
        Throw New Recusa(status, New JsonObject From {{"erros", New JsonArray(New JsonObject From {
            {"codigo", If(status = 401, "401", "4874915")}, {"versao", "1"}, {"mensagem", mensagem}, {"ocorrencia", campo}})}})
    End Sub

    ''' <summary>A Pix charge: its location (GET returns it), txid and BR Code (EMV) copy-and-paste text.</summary>
    Private Function Pix(valor As Decimal, devedor As String) As JsonObject
        Dim id = Guid.NewGuid().ToString("N")
        Dim local = $"127.0.0.1:{Porta}/pix/{id}"
        Dim emv = Tlv("00", "01") & Tlv("01", "12") & Tlv("26", Tlv("00", "br.gov.bcb.pix") & Tlv("25", local)) & Tlv("52", "0000") &
            Tlv("53", "986") & Tlv("54", valor.ToString("0.00", Inv)) & Tlv("58", "BR") & Tlv("59", "RECEBEDOR") & Tlv("60", "BRASIL") &
            Tlv("62", Tlv("05", "***")) & "6304"
        emv &= Crc16(emv).ToString("X4")
        Dim cobranca As New JsonObject From {{"url", "http://" & local}, {"txId", id}, {"emv", emv}}
        Cobrancas(id) = New JsonObject From {{"txid", id}, {"status", "ATIVA"}, {"valor", valor.ToString("0.00", Inv)}, {"devedor", devedor}, {"pixCopiaECola", emv}}
        Return cobranca
    End Function

    Private Function Tlv(id As String, valor As String) As String
        Return id & valor.Length.ToString("00") & valor
    End Function

    ' CRC-16/CCITT-FALSE (polynomial 1021, start FFFF), as the BR Code's field 63 takes it.
    Private Function Crc16(texto As String) As Integer
        Dim crc = &HFFFF
        For Each b In Encoding.UTF8.GetBytes(texto)
            crc = crc Xor (CInt(b) << 8)
            For i = 1 To 8
                crc = If((crc And &H8000) <> 0, ((crc << 1) Xor &H1021), crc << 1) And &HFFFF
            Next
        Next
        Return crc
    End Function

    ' ---- Sicredi ----

    Private ReadOnly NossosNumerosSicredi As New HashSet(Of String)

    Private Function BoletoSicredi(req As HttpListenerRequest, b As JsonObject) As JsonObject
        If String.IsNullOrEmpty(req.Headers("x-api-key")) Then ErroSicredi(401, "x-api-key", "Chave de acesso não informada.")
        Dim t = Portador(req, "748", "cobranca")
        Dim cooperativa = If(req.Headers("cooperativa"), ""), posto = If(req.Headers("posto"), "")
        Dim beneficiario = Texto(b, "codigoBeneficiario")
        If Not Digitos(cooperativa, 4) OrElse Not Digitos(posto, 2) Then ErroSicredi(400, "cooperativa", "Cooperativa (4 dígitos) e posto (2) devem vir no cabeçalho.")
        If Not Digitos(beneficiario, 5) OrElse t.Usuario <> beneficiario & cooperativa Then ErroSicredi(403, "codigoBeneficiario", "Beneficiário " & beneficiario & " não pertence ao usuário do token.")
        Dim tipo = Texto(b, "tipoCobranca")
        If tipo <> "NORMAL" AndAlso tipo <> "HIBRIDO" Then ErroSicredi(400, "tipoCobranca", "Tipo de cobrança deve ser NORMAL ou HIBRIDO.")
        Dim pagador = TryCast(b("pagador"), JsonObject)
        Dim documento = Texto(pagador, "documento")
        If Not Digitos(documento, 11) AndAlso Not Digitos(documento, 14) Then ErroSicredi(422, "pagador.documento", "Documento do pagador inválido.")
        If Texto(pagador, "nome") = "" Then ErroSicredi(422, "pagador.nome", "Nome do pagador não informado.")
        Dim vencimento As Date
        If Not Date.TryParseExact(Texto(b, "dataVencimento"), "yyyy-MM-dd", Inv, DateTimeStyles.None, vencimento) Then ErroSicredi(400, "dataVencimento", "Data de vencimento deve vir no formato aaaa-mm-dd.")
        Dim valor = Numero(b, "valor")
        If valor <= 0 Then ErroSicredi(422, "valor", "Valor deve ser maior que zero.")
        Dim nosso = New String(Texto(b, "nossoNumero").Where(AddressOf Char.IsDigit).ToArray())
        If nosso = "" Then nosso = Now.ToString("yy") & "2" & (NossosNumerosSicredi.Count + 1).ToString("00000") & "0"
        nosso = nosso.PadLeft(9, "0"c)
        If nosso.Length > 9 Then ErroSicredi(422, "nossoNumero", "Nosso número deve ter até 9 dígitos.")
        If Not NossosNumerosSicredi.Add(cooperativa & posto & beneficiario & nosso) Then ErroSicredi(422, "nossoNumero", "Título já cadastrado para este beneficiário: " & nosso)

        Dim livre = "11" & nosso & cooperativa & posto & beneficiario & "10"
        livre &= Modulo11(livre, 0)
        Dim barras = CodigoBarras("748", valor, vencimento, livre)
        Dim resposta As New JsonObject From {
            {"linhaDigitavel", LinhaDigitavel(barras)}, {"codigoBarras", barras}, {"cooperativa", cooperativa}, {"posto", posto}, {"nossoNumero", nosso}}
        If tipo = "HIBRIDO" Then
            Dim qr = Pix(valor, Texto(pagador, "nome"))
            resposta("txid") = qr("txId").GetValue(Of String)()
            resposta("qrCode") = qr("emv").GetValue(Of String)()
        End If
        Return resposta
    End Function

    Private Sub ErroSicredi(status As Integer, parametro As String, mensagem As String)
        Throw New Recusa(status, New JsonObject From {{"codigo", status.ToString()}, {"mensagem", mensagem}, {"parametro", parametro}})
    End Sub

    ' ---- Caixa ----

    Private ReadOnly BeneficiariosCaixa As New Dictionary(Of String, String)
    Private ReadOnly NossosNumerosCaixa As New HashSet(Of String)

    ''' <summary>INCLUI_BOLETO: the SOAP reply, with the slip's bar code, typed line and (hybrid) Pix, or the refusal.</summary>
    Private Function BoletoCaixa(corpo As String) As String
        Dim xml As New XmlDocument()
        xml.LoadXml(corpo)
        Dim campo = Function(nome As String) If(xml.SelectSingleNode("//*[local-name()='" & nome & "']")?.InnerText, "").Trim()
        Dim beneficiario = campo("CODIGO_BENEFICIARIO"), nosso = campo("NOSSO_NUMERO"), cnpj As String = Nothing
        Dim vencimento As Date, valor As Decimal
        If campo("OPERACAO") <> "INCLUI_BOLETO" Then Return RespostaCaixa(1, "(1) OPERACAO INVALIDA: " & campo("OPERACAO"), "")
        If Not BeneficiariosCaixa.TryGetValue(beneficiario, cnpj) Then Return RespostaCaixa(1, "(35) BENEFICIARIO INFORMADO NAO CADASTRADO", "")
        If Not Digitos(nosso, 17) Then Return RespostaCaixa(1, "(8) NOSSO NUMERO INVALIDO", "")
        If Not Date.TryParseExact(campo("DATA_VENCIMENTO"), "yyyy-MM-dd", Inv, DateTimeStyles.None, vencimento) Then Return RespostaCaixa(1, "(10) DATA DE VENCIMENTO INVALIDA", "")
        If Not Decimal.TryParse(campo("VALOR"), NumberStyles.Number, Inv, valor) OrElse valor <= 0 Then Return RespostaCaixa(1, "(11) VALOR DO TITULO INVALIDO", "")
        Dim esperada = Convert.ToBase64String(SHA256.HashData(Encoding.UTF8.GetBytes(
            beneficiario & nosso & vencimento.ToString("ddMMyyyy") & CLng(valor * 100).ToString("000000000000000") & cnpj)))
        If campo("AUTENTICACAO") <> esperada Then Return RespostaCaixa(1, "(2) AUTENTICACAO INVALIDA", "")
        Dim cpf = campo("CPF"), cnpjPagador = campo("CNPJ")
        If Not (Digitos(cpf, 11) AndAlso campo("NOME") <> "") AndAlso Not (Digitos(cnpjPagador, 14) AndAlso campo("RAZAO_SOCIAL") <> "") Then Return RespostaCaixa(1, "(19) PAGADOR INVALIDO", "")
        If Not NossosNumerosCaixa.Add(beneficiario & nosso) Then Return RespostaCaixa(1, "(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO", "")

        ' Free field of the SIGCB layout: beneficiary (6) and its digit, the nosso número's digits 3-5,
        ' its first digit, digits 6-8, its second digit, digits 9-17, and the field's own digit.
        Dim livre = beneficiario.Substring(1) & Modulo11(beneficiario.Substring(1), 0) & nosso.Substring(2, 3) & nosso(0) &
            nosso.Substring(5, 3) & nosso(1) & nosso.Substring(8, 9)
        livre &= Modulo11(livre, 0)
        Dim barras = CodigoBarras("104", valor, vencimento, livre)
        Dim dados = $"<CODIGO_BARRAS>{barras}</CODIGO_BARRAS><LINHA_DIGITAVEL>{LinhaDigitavel(barras)}</LINHA_DIGITAVEL><NOSSO_NUMERO>{nosso}</NOSSO_NUMERO>"
        If campo("TIPO") = "HIBRIDO" Then
            Dim qr = Pix(valor, If(cpf <> "", campo("NOME"), campo("RAZAO_SOCIAL")))
            dados &= $"<URL>{qr("url").GetValue(Of String)()}</URL><QRCODE>{qr("emv").GetValue(Of String)()}</QRCODE>"
        End If
        Return RespostaCaixa(0, "(0) OPERACAO EFETUADA", $"<INCLUI_BOLETO>{dados}</INCLUI_BOLETO>")
    End Function

    Private Function RespostaCaixa(codigo As Integer, mensagem As String, dados As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/""><soapenv:Body>" &
            "<manutencaocobrancabancaria:SERVICO_SAIDA xmlns:manutencaocobrancabancaria=""http://caixa.gov.br/sibar/manutencao_cobranca_bancaria/boleto/externo"">" &
            $"<COD_RETORNO>{codigo:00}</COD_RETORNO><ORIGEM_RETORNO>MANUTENCAO_COBRANCA_BANCARIA</ORIGEM_RETORNO><MSG_RETORNO></MSG_RETORNO>" &
            $"<DADOS><CONTROLE_NEGOCIAL><ORIGEM_RETORNO>SIGCB</ORIGEM_RETORNO><COD_RETORNO>{codigo}</COD_RETORNO><MENSAGENS><RETORNO>{mensagem}</RETORNO></MENSAGENS></CONTROLE_NEGOCIAL>{dados}</DADOS>" &
            "</manutencaocobrancabancaria:SERVICO_SAIDA></soapenv:Body></soapenv:Envelope>"
    End Function

    ' ---- bar code and typed line (FEBRABAN) ----

    Private Function CodigoBarras(banco As String, valor As Decimal, vencimento As Date, livre As String) As String
        Dim fator = (vencimento - #10/7/1997#).Days
        While fator > 9999
            fator -= 9000
        End While
        Dim semDv = banco & "9" & fator.ToString("0000") & CLng(valor * 100).ToString("0000000000") & livre
        Return semDv.Substring(0, 4) & Modulo11(semDv, 1) & semDv.Substring(4)
    End Function

    Private Function LinhaDigitavel(barras As String) As String
        Dim c1 = barras.Substring(0, 4) & barras.Substring(19, 5), c2 = barras.Substring(24, 10), c3 = barras.Substring(34, 10)
        Return c1 & Modulo10(c1) & c2 & Modulo10(c2) & c3 & Modulo10(c3) & barras.Substring(4, 1) & barras.Substring(5, 14)
    End Function

    Private Function Modulo10(s As String) As String
        Dim soma = 0, peso = 2
        For i = s.Length - 1 To 0 Step -1
            Dim p = (AscW(s(i)) - 48) * peso
            soma += p \ 10 + p Mod 10
            peso = 3 - peso
        Next
        Return ((10 - soma Mod 10) Mod 10).ToString()
    End Function

    ' Weights 2 to 9 from the right; a result of 0, 10 or 11 becomes dvAlto (1 for the bar code's
    ' general digit, 0 for Sicredi's free field).
    Private Function Modulo11(s As String, dvAlto As Integer) As String
        Dim soma = 0, peso = 2
        For i = s.Length - 1 To 0 Step -1
            soma += (AscW(s(i)) - 48) * peso
            peso = If(peso = 9, 2, peso + 1)
        Next
        Dim dv = 11 - soma Mod 11
        Return If(dv = 0 OrElse dv > 9, dvAlto, dv).ToString()
    End Function

    ' ---- plumbing ----

    Private Function Formulario(corpo As String) As Dictionary(Of String, String)
        Dim campos As New Dictionary(Of String, String)
        For Each par In corpo.Split("&"c, StringSplitOptions.RemoveEmptyEntries)
            Dim kv = par.Split("="c, 2)
            campos(WebUtility.UrlDecode(kv(0))) = If(kv.Length > 1, WebUtility.UrlDecode(kv(1)), "")
        Next
        Return campos
    End Function

    Private Function Campo(campos As Dictionary(Of String, String), nome As String) As String
        Return If(campos.ContainsKey(nome), campos(nome), "")
    End Function

    Private Function Objeto(corpo As String) As JsonObject
        Try
            Return JsonNode.Parse(corpo).AsObject()
        Catch ex As Exception
            Throw New Recusa(400, New JsonObject From {{"mensagem", "Corpo JSON ilegível: " & ex.Message}})
        End Try
    End Function

    Private Function Texto(o As JsonObject, nome As String) As String
        If o Is Nothing OrElse o(nome) Is Nothing Then Return ""
        Dim v = o(nome).AsValue()
        Dim s As String = Nothing
        Return If(v.TryGetValue(s), s, v.ToJsonString())
    End Function

    Private Function Numero(o As JsonObject, nome As String) As Decimal
        Dim d As Decimal
        Return If(Decimal.TryParse(Texto(o, nome), NumberStyles.Number, Inv, d), d, 0D)
    End Function

    Private Function Digitos(s As String, n As Integer) As Boolean
        Return s.Length = n AndAlso s.All(AddressOf Char.IsDigit)
    End Function

    Private Sub Responder(ctx As HttpListenerContext, status As Integer, corpo As JsonObject)
        Dim bytes = Encoding.UTF8.GetBytes(corpo.ToJsonString(Opcoes))
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "application/json; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

End Module
