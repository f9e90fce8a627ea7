' Stand-in for the FTP server that holds the web portal's attachments (dbFiscalWeb's import of the
' opening requests' files, through the address, user and password of FrmConfiguracaoWeb_Adm's
' "administracao" row), which can't be had here. It speaks plain FTP on 127.0.0.1:{port} (first
' argument, default 2121) over the folder of the second argument (default "ftp" beside this
' program): USER and PASS (any account is taken), SYST, FEAT, OPTS, NOOP, TYPE, PWD, CWD, CDUP,
' PASV, EPSV, NLST, LIST, RETR, SIZE, DELE, RMD, QUIT. Each request's folder is a folder under it:
' the files put there are what the program lists and downloads, and what it deletes goes.
Module Program

    Private raiz As String

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 2121)
        raiz = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppContext.BaseDirectory, "ftp")))
        Directory.CreateDirectory(raiz)
        Dim ouvinte As New TcpListener(IPAddress.Loopback, porta)
        ouvinte.Start()
        Console.WriteLine($"FTP stand-in on 127.0.0.1:{porta}, serving {raiz}")
        Do
            Dim cliente = ouvinte.AcceptTcpClient()
            Dim t As New Thread(Sub() Atender(cliente)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Sub Atender(cliente As TcpClient)
        Dim passivo As TcpListener = Nothing
        Using cliente
            Dim fluxo = cliente.GetStream()
            Dim leitor As New StreamReader(fluxo, Encoding.UTF8)
            Dim escritor As New StreamWriter(fluxo, New UTF8Encoding(False)) With {.NewLine = vbCrLf, .AutoFlush = True}
            Dim atual As String = "/"
            escritor.WriteLine("220 FTP stand-in")
            Do
                Dim linha = leitor.ReadLine()
                If linha Is Nothing Then Exit Do
                Dim espaco = linha.IndexOf(" "c)
                Dim comando = If(espaco < 0, linha, linha.Substring(0, espaco)).ToUpperInvariant()
                Dim argumento = If(espaco < 0, "", linha.Substring(espaco + 1).Trim())
                Dim caminho = Local(Combinar(atual, argumento))
                Console.WriteLine(If(comando = "PASS", "PASS ***", linha))
                Select Case comando
                    Case "USER" : escritor.WriteLine("331 Password required")
                    Case "PASS" : escritor.WriteLine("230 Logged in")
                    Case "SYST" : escritor.WriteLine("215 UNIX Type: L8")
                    Case "FEAT" : escritor.WriteLine("211 No features")
                    Case "OPTS", "NOOP" : escritor.WriteLine("200 OK")
                    Case "TYPE" : escritor.WriteLine("200 Type set")
                    Case "PWD" : escritor.WriteLine($"257 ""{atual}"" is the current directory")
                    Case "CWD", "CDUP"
                        Dim destino = Combinar(atual, If(comando = "CDUP", "..", argumento))
                        If Directory.Exists(Local(destino)) Then
                            atual = destino
                            escritor.WriteLine("250 Directory changed")
                        Else
                            escritor.WriteLine("550 No such directory")
                        End If
                    Case "PASV", "EPSV"
                        passivo?.Stop()
                        passivo = New TcpListener(IPAddress.Loopback, 0)
                        passivo.Start()
                        Dim p = CType(passivo.LocalEndpoint, IPEndPoint).Port
                        escritor.WriteLine(If(comando = "PASV", $"227 Entering Passive Mode (127,0,0,1,{p \ 256},{p Mod 256})",
                                                                $"229 Entering Extended Passive Mode (|||{p}|)"))
                    Case "NLST", "LIST"
                        If Directory.Exists(caminho) Then
                            Dim nomes = Directory.GetFileSystemEntries(caminho).Select(Function(n) Path.GetFileName(n) & vbCrLf).OrderBy(Function(n) n, StringComparer.Ordinal)
                            Enviar(escritor, passivo, Encoding.UTF8.GetBytes(String.Concat(nomes)))
                        Else
                            escritor.WriteLine("550 No such directory")
                        End If
                    Case "RETR"
                        If File.Exists(caminho) Then Enviar(escritor, passivo, File.ReadAllBytes(caminho)) Else escritor.WriteLine("550 No such file")
                    Case "SIZE"
                        escritor.WriteLine(If(File.Exists(caminho), $"213 {New FileInfo(caminho).Length}", "550 No such file"))
                    Case "DELE"
                        If File.Exists(caminho) Then
                            File.Delete(caminho)
                            escritor.WriteLine("250 File deleted")
                        Else
                            escritor.WriteLine("550 No such file")
                        End If
                    Case "RMD"
                        ' As FTP servers do, a folder that still holds files is not removed.
                        If Directory.Exists(caminho) AndAlso Not Directory.EnumerateFileSystemEntries(caminho).Any() AndAlso caminho <> raiz Then
                            Directory.Delete(caminho)
                            escritor.WriteLine("250 Directory removed")
                        Else
                            escritor.WriteLine("550 Directory not removed")
                        End If
                    Case "QUIT"
                        escritor.WriteLine("221 Bye")
                        Exit Do
                    Case Else
                        escritor.WriteLine("502 Command not implemented")
                End Select
            Loop
        End Using
        passivo?.Stop()
    End Sub

    ''' <summary>Sends the bytes on the data connection the client opened after PASV or EPSV.</summary>
    Private Sub Enviar(escritor As StreamWriter, ByRef passivo As TcpListener, dados As Byte())
        If passivo Is Nothing Then
            escritor.WriteLine("425 Use PASV first")
            Return
        End If
        escritor.WriteLine("150 Opening data connection")
        Using conexao = passivo.AcceptTcpClient()
            conexao.GetStream().Write(dados, 0, dados.Length)
        End Using
        passivo.Stop()
        passivo = Nothing
        escritor.WriteLine("226 Transfer complete")
    End Sub

    ''' <summary>The server path an argument names from the current folder: "a/../b" from "/x" is "/x/b".</summary>
    Private Function Combinar(atual As String, argumento As String) As String
        Dim partes As New List(Of String)
        For Each parte In (If(argumento.StartsWith("/"), argumento, atual & "/" & argumento)).Split("/"c)
            If parte = ".." Then
                If partes.Count > 0 Then partes.RemoveAt(partes.Count - 1)
            ElseIf parte <> "" AndAlso parte <> "." Then
                partes.Add(parte)
            End If
        Next
        Return "/" & String.Join("/", partes)
    End Function

    ''' <summary>The file or folder under the served folder that a server path stands for.</summary>
    Private Function Local(caminho As String) As String
        Return Path.Combine(raiz, caminho.TrimStart("/"c))
    End Function

End Module
