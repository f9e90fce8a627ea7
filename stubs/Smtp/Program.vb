' Stand-in for the mail server that the program's e-mail goes to (System.Net.Mail, through the
' server, port and account of FrmConfiguracaoWeb_Adm's "administracao" row), which can't be had here.
' It speaks plain SMTP on 127.0.0.1:{port} (first argument, default 2525): EHLO/HELO, AUTH LOGIN or
' PLAIN (any account is taken), MAIL FROM, RCPT TO, DATA, RSET, NOOP, QUIT. Each message it receives
' is kept as it came, one .eml file a message, in the folder of the second argument (default "mail"
' beside this program), so what the program sent can be read back.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    Private pasta As String
    Private contador As Integer

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 2525)
        pasta = If(args.Length > 1, args(1), Path.Combine(AppContext.BaseDirectory, "mail"))
        Directory.CreateDirectory(pasta)
        Dim ouvinte As New TcpListener(IPAddress.Loopback, porta)
        ouvinte.Start()
        Console.WriteLine($"SMTP stand-in on 127.0.0.1:{porta}, messages kept in {pasta}")
        Do
            Dim cliente = ouvinte.AcceptTcpClient()
            Dim t As New Thread(Sub() Atender(cliente)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Sub Atender(cliente As TcpClient)
        Using cliente
            Dim fluxo = cliente.GetStream()
            Dim leitor As New StreamReader(fluxo, Encoding.UTF8)
            Dim escritor As New StreamWriter(fluxo, New UTF8Encoding(False)) With {.NewLine = vbCrLf, .AutoFlush = True}
            escritor.WriteLine("220 127.0.0.1 SMTP stand-in")
            Dim destinatarios As New List(Of String)
            Dim remetente As String = ""
            Do
                Dim linha = leitor.ReadLine()
                If linha Is Nothing Then Exit Do
                Dim comando = linha.ToUpperInvariant()
                If comando.StartsWith("EHLO") Then
                    escritor.WriteLine("250-127.0.0.1")
                    escritor.WriteLine("250-AUTH LOGIN PLAIN")
                    escritor.WriteLine("250 8BITMIME")
                ElseIf comando.StartsWith("HELO") Then
                    escritor.WriteLine("250 127.0.0.1")
                ElseIf comando.StartsWith("AUTH LOGIN") Then
                    ' The account is asked for unless it came with the command, then the password.
                    If linha.Trim().Split(" "c).Length < 3 Then
                        escritor.WriteLine("334 VXNlcm5hbWU6")
                        leitor.ReadLine()
                    End If
                    escritor.WriteLine("334 UGFzc3dvcmQ6")
                    leitor.ReadLine()
                    escritor.WriteLine("235 2.7.0 Authentication successful")
                ElseIf comando.StartsWith("AUTH PLAIN") Then
                    If linha.Trim().Split(" "c).Length < 3 Then
                        escritor.WriteLine("334 ")
                        leitor.ReadLine()
                    End If
                    escritor.WriteLine("235 2.7.0 Authentication successful")
                ElseIf comando.StartsWith("MAIL FROM:") Then
                    remetente = linha.Substring(10).Trim()
                    destinatarios.Clear()
                    escritor.WriteLine("250 OK")
                ElseIf comando.StartsWith("RCPT TO:") Then
                    destinatarios.Add(linha.Substring(8).Trim())
                    escritor.WriteLine("250 OK")
                ElseIf comando = "DATA" Then
                    If destinatarios.Count = 0 Then
                        escritor.WriteLine("554 No valid recipients")
                        Continue Do
                    End If
                    escritor.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                    Dim texto As New StringBuilder
                    Do
                        Dim l = leitor.ReadLine()
                        If l Is Nothing OrElse l = "." Then Exit Do
                        texto.Append(If(l.StartsWith(".."), l.Substring(1), l)).Append(vbCrLf)
                    Loop
                    Guardar(remetente, destinatarios, texto.ToString())
                    destinatarios.Clear()
                    escritor.WriteLine("250 OK queued")
                ElseIf comando = "RSET" Then
                    remetente = ""
                    destinatarios.Clear()
                    escritor.WriteLine("250 OK")
                ElseIf comando = "NOOP" Then
                    escritor.WriteLine("250 OK")
                ElseIf comando = "QUIT" Then
                    escritor.WriteLine("221 Bye")
                    Exit Do
                Else
                    escritor.WriteLine("502 Command not implemented")
                End If
            Loop
        End Using
    End Sub

    ''' <summary>Keeps one message with its envelope, under a name that sorts in the order received.</summary>
    Private Sub Guardar(remetente As String, destinatarios As List(Of String), texto As String)
        Dim n = Interlocked.Increment(contador)
        Dim nome = Path.Combine(pasta, $"{Date.Now:yyyyMMddHHmmssfff}-{n:D4}.eml")
        File.WriteAllText(nome, $"X-Envelope-From: {remetente}{vbCrLf}X-Envelope-To: {String.Join(", ", destinatarios)}{vbCrLf}" & texto)
        Console.WriteLine($"kept {nome}")
    End Sub

End Module
