' Stand-in for the notaries' protest web service (SOAP 1.1, RPC style, namespace
' http://www.protesto.com.br/cra/webservice/protesto_v2.php) that the protest screens call through the
' address in tb_empresa.url_protesto (Cadastros/Empresa). The service itself can't be reached from
' here. It listens on http://127.0.0.1:{port}/ (argument, default 8096); any user and password are
' taken. Operations, by the body's element:
'   Remessa      uf, nome_arquivo, conteudo_arquivo (the remittance as XML: comarca, hd, tr, tl):
'                keeps each title (tr) under its bearer (t02), gives it office 01, the next protocol
'                number and today's protocol date; answers "** REGISTROS OK - AGUARDANDO
'                DISTRIBUICAO.... **" (code 0000), or an error code and text for a file name sent
'                before or a remittance without titles.
'   Cancelamento / Desistencia   uf, user_arq, user_dados (the batch as XML): each title named by its
'                protocol number (t02 or numero_protocolo) must be held; answers code 00000 and marks
'                them, else code 00001 naming the unknown protocol.
'   Retorno      uf, apresentante, data_movimento (yyyy-MM-dd): the bearer's titles received that day,
'                as <confirmacao><titulo>... with the fields the confirmation screen reads.
' Answers go in <ns1:XResponse><resposta>, the report as escaped text, as the service does. What it
' holds lives in memory.
Imports System.Net
Imports System.Xml

Module Program

    Private Class Titulo
        Public Arquivo, Apresentante, NossoNumero, Numero, Valor, Saldo, Protocolo, Situacao As String
        Public Recebido As Date
    End Class

    Private ReadOnly Titulos As New List(Of Titulo)
    Private ReadOnly Arquivos As New HashSet(Of String)
    Private Protocolos As Integer = 0
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const Ns As String = "http://www.protesto.com.br/cra/webservice/protesto_v2.php"

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8096)
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/")
        ouvinte.Start()
        Console.WriteLine($"Protest stand-in on http://127.0.0.1:{porta}/")
        Do
            Dim ctx = ouvinte.GetContext()
            Dim resposta As String
            Try
                resposta = Atender(XDocument.Parse(New StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()))
                ctx.Response.StatusCode = 200
            Catch ex As Exception
                Console.WriteLine("falha: " & ex.Message)
                resposta = Envelope(New XElement(Soap + "Fault", New XElement("faultcode", "soapenv:Client"), New XElement("faultstring", ex.Message)))
                ctx.Response.StatusCode = 500
            End Try
            Dim bytes = Encoding.UTF8.GetBytes(resposta)
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub

    Private Function Envelope(corpo As XElement) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "SOAP-ENV", Soap.NamespaceName), New XElement(Soap + "Body", corpo)).ToString(SaveOptions.DisableFormatting)
    End Function

    ''' <summary>The report as the service writes it, escaped inside resposta.</summary>
    Private Function Relatorio(operacao As String, uf As String, arquivo As String, comarca As String, codigo As String, texto As String, total As Integer) As String
        Dim agora = Now.ToString("dd/MM/yyyy HH:mm:ss")
        Dim rel As New XElement("relatorio", New XAttribute("uf", uf), New XAttribute("nome_arquivo", arquivo),
            New XElement("comarcas", New XElement("comarca", New XAttribute("codigo", comarca), New XElement("datahora", agora),
                New XElement("ocorrencias", New XElement("ocorrencia", New XElement("datahora", agora), New XElement("codigo", codigo),
                    New XElement("ocorrencia", texto), New XElement("total_titulos", total))))))
        Return Resposta(operacao, rel)
    End Function

    Private Function Resposta(operacao As String, conteudo As XElement) As String
        Dim texto = "<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & conteudo.ToString(SaveOptions.DisableFormatting)
        Dim ns1 As XNamespace = Ns
        ' The clients look for RemessaResponse whatever the operation, as the service answers.
        Return Envelope(New XElement(ns1 + "RemessaResponse", New XAttribute(XNamespace.Xmlns + "ns1", Ns), New XAttribute("operacao", operacao),
                        New XElement("resposta", New XAttribute(XNamespace.Xmlns + "xsi", "http://www.w3.org/2001/XMLSchema-instance"),
                                     New XAttribute(XName.Get("type", "http://www.w3.org/2001/XMLSchema-instance"), "xsd:string"), texto)))
    End Function

    Private Function Campo(op As XElement, nome As String) As String
        Dim el = op.Elements().FirstOrDefault(Function(e) e.Name.LocalName = nome)
        If el Is Nothing Then Throw New Exception("falta o campo " & nome)
        Return el.Value
    End Function

    ''' <summary>The inner document, its ISO-8859-1 declaration (which XDocument.Parse refuses inside a string) left out.</summary>
    Private Function Interno(texto As String) As XElement
        Return XElement.Parse(Text.RegularExpressions.Regex.Replace(texto, "^\s*<\?xml[^>]*\?>", ""))
    End Function

    Private Function Atender(pedido As XDocument) As String
        Dim op = pedido.Descendants(Soap + "Body").Elements().First()
        Dim uf = Campo(op, "uf")
        Select Case op.Name.LocalName
            Case "Remessa"
                Dim arquivo = Campo(op, "nome_arquivo")
                Dim remessa = Interno(Campo(op, "conteudo_arquivo"))
                Dim comarca = remessa.Element("comarca")?.Attribute("CodMun")?.Value
                Dim trs = remessa.Descendants("tr").ToList()
                If Arquivos.Contains(arquivo) Then Return Relatorio("Remessa", uf, arquivo, comarca, "0002", "ARQUIVO " & arquivo & " JA ENVIADO", 0)
                If trs.Count = 0 Then Return Relatorio("Remessa", uf, arquivo, comarca, "0001", "ARQUIVO SEM TITULOS", 0)
                Arquivos.Add(arquivo)
                For Each tr In trs
                    Protocolos += 1
                    Titulos.Add(New Titulo With {.Arquivo = arquivo, .Apresentante = tr.Attribute("t02").Value, .NossoNumero = tr.Attribute("t11").Value,
                        .Numero = tr.Attribute("t13").Value, .Valor = tr.Attribute("t17").Value, .Saldo = tr.Attribute("t18").Value,
                        .Protocolo = Protocolos.ToString(), .Recebido = Today, .Situacao = ""})
                Next
                Return Relatorio("Remessa", uf, arquivo, comarca, "0000", "** REGISTROS OK - AGUARDANDO DISTRIBUICAO.... **", trs.Count)
            Case "Cancelamento", "Desistencia"
                Dim arquivo = Campo(op, "user_arq")
                Dim lote = Interno(Campo(op, "user_dados"))
                Dim protocolos = lote.Descendants("tr").Select(Function(t) t.Attribute("t02").Value).
                    Concat(lote.Descendants("numero_protocolo").Select(Function(e) e.Value)).Select(Function(p) CInt(p).ToString()).ToList()
                Dim desconhecido = protocolos.FirstOrDefault(Function(p) Not Titulos.Any(Function(t) t.Protocolo = p))
                If protocolos.Count = 0 OrElse desconhecido IsNot Nothing Then
                    Return Relatorio(op.Name.LocalName, uf, arquivo, "", "00001", "PROTOCOLO " & If(desconhecido, "") & " NAO ENCONTRADO", 0)
                End If
                For Each t In Titulos.Where(Function(x) protocolos.Contains(x.Protocolo))
                    t.Situacao = op.Name.LocalName
                Next
                Return Relatorio(op.Name.LocalName, uf, arquivo, "", "00000", "** SOLICITACAO RECEBIDA **", protocolos.Count)
            Case "Retorno"
                Dim apresentante = Campo(op, "apresentante")
                Dim dia = Date.ParseExact(Campo(op, "data_movimento"), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                Dim conf As New XElement("confirmacao")
                For Each t In Titulos.Where(Function(x) x.Apresentante = apresentante And x.Recebido = dia)
                    conf.Add(New XElement("titulo", New XElement("nome_arquivo", t.Arquivo), New XElement("numero_titulo", t.Numero), New XElement("numero_cartorio", "01"),
                        New XElement("numero_protocolo", t.Protocolo.PadLeft(10, "0"c)), New XElement("data_protocolo", t.Recebido.ToString("ddMMyyyy")),
                        New XElement("apresentante", t.Apresentante), New XElement("nosso_numero", t.NossoNumero), New XElement("valor", t.Valor.PadLeft(14, "0"c)),
                        New XElement("saldo", t.Saldo.PadLeft(14, "0"c)), New XElement("tipo_ocorrencia", "0"), New XElement("complemento_irregularidade", "")))
                Next
                Return Resposta("Retorno", conf)
            Case Else
                Throw New Exception("operação desconhecida: " & op.Name.LocalName)
        End Select
    End Function

End Module
