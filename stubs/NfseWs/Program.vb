' Stand-in for the municipal NFS-e web services (SOAP 1.1, RPC style) that the program's clients in the
' web-service folders call (src/ASPwebservice ... src/TFRwebservice; endpoints in src/app.config). The
' municipalities' servers can't be reached from here. It listens on http://127.0.0.1:{port}/ (argument,
' default 8095) and takes each service at the path that follows, the service's namespace without its
' scheme (the app.config addresses), answering in that namespace as the service itself does. Every
' operation takes one string, its fields separated by "|", and answers one string:
'   Wsinserirnota  "prestador|controle|tomador|valor"  -> the number the invoice gets (1, 2, ... by provider)
'   Wsinseriritem  "prestador|número|descrição|valor"  -> how many items the invoice has
'   Wsimpnota      "prestador|controle|número"          -> "Nota N impressa: " and the address of its text
'   Wscancelanota  "prestador|número|motivo"           -> "Nota N cancelada"
' An invoice it doesn't hold, or one cancelled, is answered "Erro: ..."; a request it can't read (no
' provider, a number that isn't one, an unknown operation) gets a SOAP fault. GET on the address that
' Wsimpnota gives returns the invoice's text. What it holds lives in memory, one store per service.
Imports System.Net
Imports System.Xml

Module Program

    Private Class Nota
        Public Prestador, Controle, Tomador, Valor, Motivo As String
        Public Numero As Integer
        Public Cancelada As Boolean
        Public ReadOnly Itens As New List(Of String)
    End Class

    ' Service path -> "prestador|número" -> invoice.
    Private ReadOnly Servicos As New Dictionary(Of String, Dictionary(Of String, Nota))
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"

    Private Class Falha
        Inherits Exception
        Public Sub New(mensagem As String)
            MyBase.New(mensagem)
        End Sub
    End Class

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8095)
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/")
        ouvinte.Start()
        Console.WriteLine($"NFS-e stand-in on http://127.0.0.1:{porta}/")
        Do
            Dim ctx = ouvinte.GetContext()
            Try
                Atender(ctx)
            Catch ex As Exception
                Console.WriteLine("falha: " & ex.Message)
                Responder(ctx, 500, "text/xml", Envelope(New XElement(Soap + "Fault",
                    New XElement("faultcode", "soapenv:" & If(TypeOf ex Is Falha, "Client", "Server")), New XElement("faultstring", ex.Message))))
            End Try
        Loop
    End Sub

    Private Sub Atender(ctx As HttpListenerContext)
        Dim caminho = Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath).TrimEnd("/"c)
        If ctx.Request.HttpMethod = "GET" AndAlso caminho.Contains("/nota/") Then
            Dim partes = caminho.Split("/nota/")
            Dim chave = partes(1).Replace("/", "|")
            Dim notas = Loja(partes(0))
            If notas.ContainsKey(chave) Then
                Responder(ctx, 200, "text/plain", Texto(notas(chave)))
            Else
                Responder(ctx, 404, "text/plain", "Nota não encontrada: " & chave)
            End If
            Return
        End If
        If ctx.Request.HttpMethod <> "POST" Then
            Responder(ctx, 405, "text/plain", "Use POST (SOAP) ou GET do endereço de uma nota.")
            Return
        End If
        Dim pedido As XDocument
        Try
            pedido = XDocument.Load(ctx.Request.InputStream)
        Catch ex As XmlException
            Throw New Falha("Pedido SOAP ilegível: " & ex.Message)
        End Try
        Dim operacao = pedido.Root.Element(Soap + "Body")?.Elements().FirstOrDefault()
        If operacao Is Nothing Then Throw New Falha("Pedido SOAP sem corpo.")
        Dim parametro = operacao.Elements().FirstOrDefault()
        If parametro Is Nothing OrElse parametro.Value = "" Then Throw New Falha("Parâmetro ausente em " & operacao.Name.LocalName & ".")
        Dim nome = operacao.Name.LocalName
        Dim resposta = Executar(caminho, nome, parametro.Value.Split("|"c).Select(Function(c) c.Trim()).ToArray(),
                                $"http://{ctx.Request.Url.Authority}{ctx.Request.Url.AbsolutePath.TrimEnd("/"c)}/nota/")
        Console.WriteLine($"{caminho} {nome}({parametro.Value}) -> {resposta}")
        ' The service's namespace is its own address; the return element is qualified as the
        ' client qualified its parameter.
        Dim ns As XNamespace = "http:/" & caminho
        Dim nsRetorno = If(parametro.Name.Namespace = operacao.Name.Namespace, ns, XNamespace.None)
        Responder(ctx, 200, "text/xml", Envelope(New XElement(ns + (nome & "Response"), New XElement(nsRetorno + (nome & "Return"), resposta))))
    End Sub

    Private Function Executar(servico As String, operacao As String, campos As String(), endereco As String) As String
        Dim notas = Loja(servico)
        Dim prestador = campos(0)
        If prestador = "" Then Throw New Falha("Prestador não informado.")
        If operacao = "Wsinserirnota" Then
            Dim nota As New Nota With {.Prestador = prestador, .Controle = Campo(campos, 1), .Tomador = Campo(campos, 2), .Valor = Campo(campos, 3)}
            nota.Numero = notas.Values.Where(Function(n) n.Prestador = prestador).Select(Function(n) n.Numero).DefaultIfEmpty(0).Max() + 1
            notas(prestador & "|" & nota.Numero) = nota
            Return nota.Numero.ToString()
        End If
        Dim posicao = If(operacao = "Wsimpnota", 2, 1)
        Dim numero As Integer
        If Not Integer.TryParse(Campo(campos, posicao), numero) Then Throw New Falha("Número da nota inválido: '" & Campo(campos, posicao) & "'.")
        Dim chave = prestador & "|" & numero
        If Not notas.ContainsKey(chave) Then Return $"Erro: nota {numero} do prestador {prestador} não encontrada."
        Dim achada = notas(chave)
        Select Case operacao
            Case "Wsinseriritem"
                If achada.Cancelada Then Return $"Erro: nota {numero} cancelada."
                achada.Itens.Add(Campo(campos, 2) & " " & Campo(campos, 3))
                Return achada.Itens.Count.ToString()
            Case "Wsimpnota"
                If achada.Cancelada Then Return $"Erro: nota {numero} cancelada."
                Return $"Nota {numero} impressa: {endereco}{prestador}/{numero}"
            Case "Wscancelanota"
                If achada.Cancelada Then Return $"Erro: nota {numero} já cancelada."
                achada.Cancelada = True
                achada.Motivo = Campo(campos, 2)
                Return $"Nota {numero} cancelada"
        End Select
        Throw New Falha("Operação desconhecida: " & operacao & ".")
    End Function

    Private Function Loja(servico As String) As Dictionary(Of String, Nota)
        If Not Servicos.ContainsKey(servico) Then Servicos(servico) = New Dictionary(Of String, Nota)
        Return Servicos(servico)
    End Function

    Private Function Campo(campos As String(), i As Integer) As String
        Return If(i < campos.Length, campos(i), "")
    End Function

    Private Function Texto(nota As Nota) As String
        Dim t As New StringBuilder
        t.AppendLine($"NFS-e nº {nota.Numero}{If(nota.Cancelada, " - CANCELADA: " & nota.Motivo, "")}")
        t.AppendLine($"Prestador: {nota.Prestador}   Controle: {nota.Controle}")
        t.AppendLine($"Tomador: {nota.Tomador}")
        For Each item In nota.Itens
            t.AppendLine("  " & item)
        Next
        t.AppendLine($"Valor: {nota.Valor}")
        Return t.ToString()
    End Function

    Private Function Envelope(corpo As XElement) As String
        Return New XDocument(New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soapenv", Soap.NamespaceName),
                                          New XElement(Soap + "Body", corpo))).ToString()
    End Function

    Private Sub Responder(ctx As HttpListenerContext, status As Integer, tipo As String, texto As String)
        Dim bytes = Encoding.UTF8.GetBytes(texto)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = tipo & "; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

End Module
