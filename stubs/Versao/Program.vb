' Stand-in for the site that publishes the program's current version, which can't be reached from
' here. The version check (MdiPrincipal's BackgroundWorker1, CadSis.VerificaVersao) downloads the
' published version file with a GET and compares its text with the running version. This server
' listens on http://127.0.0.1:{port}/ (first argument, default 8098) and answers each GET with the
' file of that path in the folder of the second argument (default "site" beside this program), read
' at each request, so publishing a version is writing it there: versao_sis/versao.php holds it, e.g.
' "1.0.0.1". A path with no file gets 404. The setting url_versao (BWarrecadacao/Padrao) points the
' program at it: http://127.0.0.1:8098/versao_sis/versao.php.
Imports System.Net

Module Program

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8098)
        Dim pasta = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppContext.BaseDirectory, "site")))
        Directory.CreateDirectory(pasta)
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/")
        ouvinte.Start()
        Console.WriteLine($"Version site stand-in on http://127.0.0.1:{porta}/, files from {pasta}")
        Do
            Dim ctx = ouvinte.GetContext()
            Dim arquivo = Path.GetFullPath(Path.Combine(pasta, Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath).TrimStart("/"c)))
            Dim status = 200, corpo As Byte()
            If ctx.Request.HttpMethod <> "GET" Then
                status = 405 : corpo = Encoding.UTF8.GetBytes("Método não permitido")
            ElseIf Not arquivo.StartsWith(pasta & Path.DirectorySeparatorChar) OrElse Not File.Exists(arquivo) Then
                status = 404 : corpo = Encoding.UTF8.GetBytes("Não encontrado: " & ctx.Request.Url.AbsolutePath)
            Else
                corpo = File.ReadAllBytes(arquivo)
            End If
            Console.WriteLine($"{ctx.Request.HttpMethod} {ctx.Request.Url.AbsolutePath} {status}")
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = "text/plain; charset=utf-8"
            ctx.Response.ContentLength64 = corpo.Length
            ctx.Response.OutputStream.Write(corpo, 0, corpo.Length)
            ctx.Response.Close()
        Loop
    End Sub

End Module
