' Stand-in for the public CEP (postal code) service that dbLogradouroBairro.ValidarCep asks, which
' can't be reached from here. It answers GET /ws/{cep}/json/ as that service does: a CEP of eight
' digits that the list holds gets its address as JSON (cep, logradouro, complemento, bairro,
' localidade, uf, ibge), one it does not hold gets {"erro": "true"}, anything else 400. The list is
' the text file of the second argument (default "ceps.txt" beside this program), read at each
' request, one CEP a line: cep;logradouro;bairro;localidade;uf[;ibge] (e.g.
' "13000-100;Rua das Palmeiras;Centro;Cidade Teste;SP;3500000"). It listens on
' http://127.0.0.1:{port}/ (first argument, default 8099); the setting url_cep (BWarrecadacao/Padrao)
' points the program at it: http://127.0.0.1:8099/ws/.
Imports System.Net
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports System.Text.Encodings.Web

Module Program

    Private ReadOnly Opcoes As New JsonSerializerOptions With {.Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping, .WriteIndented = True}

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8099)
        Dim lista = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppContext.BaseDirectory, "ceps.txt")))
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/")
        ouvinte.Start()
        Console.WriteLine($"CEP service stand-in on http://127.0.0.1:{porta}/ws/, CEPs from {lista}")
        Do
            Dim ctx = ouvinte.GetContext()
            Dim status = 200, corpo As String
            Try
                corpo = Consultar(ctx.Request, lista, status)
            Catch ex As Exception
                status = 500 : corpo = ex.Message
            End Try
            Console.WriteLine($"{ctx.Request.HttpMethod} {ctx.Request.Url.AbsolutePath} {status}")
            Dim bytes = Encoding.UTF8.GetBytes(corpo)
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = If(status = 200, "application/json; charset=utf-8", "text/plain; charset=utf-8")
            ctx.Response.ContentLength64 = bytes.Length
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub

    Private Function Consultar(req As HttpListenerRequest, lista As String, ByRef status As Integer) As String
        Dim partes = req.Url.AbsolutePath.Split("/"c, StringSplitOptions.RemoveEmptyEntries)
        If req.HttpMethod <> "GET" OrElse partes.Length <> 3 OrElse partes(0) <> "ws" OrElse partes(2) <> "json" Then
            status = 404 : Return "Não encontrado: " & req.Url.AbsolutePath
        End If
        Dim cep = partes(1)
        If cep.Length <> 8 OrElse Not cep.All(AddressOf Char.IsDigit) Then
            status = 400 : Return "CEP inválido: " & cep
        End If
        If File.Exists(lista) Then
            For Each linha In File.ReadAllLines(lista, Encoding.UTF8)
                Dim campos = linha.Split(";"c)
                If campos.Length >= 5 AndAlso New String(campos(0).Where(AddressOf Char.IsDigit).ToArray()) = cep Then
                    Return New JsonObject From {
                        {"cep", cep.Substring(0, 5) & "-" & cep.Substring(5)}, {"logradouro", campos(1).Trim()}, {"complemento", ""},
                        {"bairro", campos(2).Trim()}, {"localidade", campos(3).Trim()}, {"uf", campos(4).Trim()},
                        {"ibge", If(campos.Length > 5, campos(5).Trim(), "")}}.ToJsonString(Opcoes)
                End If
            Next
        End If
        Return New JsonObject From {{"erro", "true"}}.ToJsonString(Opcoes)
    End Function

End Module
