Imports Arrecadacao

''' <summary>
''' An invoice sent, printed and cancelled through the municipality's client (firm 15's,
''' SeldeLia) against the NFS-e stand-in (stubs/NfseWs, on the port the program's app.config names),
''' the print going through the movements screen's data class as its print button calls it. What the
''' stand-in was asked and answered is read from its log (its standard output).
''' </summary>
<Collection("Database")>
Public Class NotaEletronicaWebServiceTests
    Implements IDisposable

    Private Const Porta As Integer = 8095
    Private ReadOnly servidor As Process
    Private ReadOnly registro As New List(Of String)

    Public Sub New()
        CadSis.WkCodFirma = 15
        DatabaseFixture.Scalar("delete from tb_configuracao_web where nome = 'notaeletronica'; insert into tb_configuracao_web (nome, versao) values ('notaeletronica', 'NFS')")
        Dim raiz = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.Directory.Exists(IO.Path.Combine(raiz.FullName, "stubs", "NfseWs"))
            raiz = raiz.Parent
        End While
        Dim projeto = IO.Path.Combine(raiz.FullName, "stubs", "NfseWs")
        Dim dll = IO.Path.Combine(projeto, "bin", "Debug", "net10.0", "NfseWs.dll")
        If Not IO.File.Exists(dll) Then Process.Start("dotnet", "build """ & projeto & """ -nologo -v q").WaitForExit()
        servidor = Process.Start(New ProcessStartInfo("dotnet", """" & dll & """ " & Porta) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler servidor.OutputDataReceived, Sub(o, e)
                                                    SyncLock registro
                                                        If e.Data IsNot Nothing Then registro.Add(e.Data)
                                                    End SyncLock
                                                End Sub
        servidor.BeginOutputReadLine()
        For i = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", Porta)
                    Exit For
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(200)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        servidor.Kill()
        DatabaseFixture.Scalar("delete from tb_configuracao_web where nome = 'notaeletronica'")
    End Sub

    ''' <summary>The stand-in's last answer to a print of the invoice given.</summary>
    Private Function Impressao(chave As String) As String
        For i = 1 To 50
            SyncLock registro
                Dim linha = registro.LastOrDefault(Function(l) l.Contains("Wsimpnota(" & chave & ")"))
                If linha IsNot Nothing Then Return linha.Substring(linha.IndexOf("-> ") + 3)
            End SyncLock
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    ' Sent, printed, cancelled: the service numbers the invoice and takes its item; the print reaches
    ' the service, which answers with the address of the invoice's text, and the program opens that
    ' address (this machine has no browser to open it with, so that step may fail here); once
    ' cancelled the service answers the print with an error, on which the program opens nothing.
    <Fact>
    Public Sub InvoiceIsSentPrintedAndCancelled()
        Dim prestador = "15" & DateTime.Now.Ticks.ToString.Substring(8)
        Dim cliente As New SeldeLia.NFSServicesClient
        Dim numero = cliente.Wsinserirnota(prestador & "|77|Tomador Teste|150,00")
        Assert.Equal("1", numero)
        Assert.Equal("1", cliente.Wsinseriritem(prestador & "|" & numero & "|Consultoria|150,00"))
        Dim db As New dbNotaEletronica_Movimentacao
        Dim chave = prestador & "|77|" & numero
        Dim abrir = Record.Exception(Sub() db.Imprimir(chave, db.BuscaCodigoSistemaOnline()))
        Assert.True(abrir Is Nothing OrElse TypeOf abrir Is ComponentModel.Win32Exception, If(abrir Is Nothing, "", abrir.ToString))
        Dim resposta = Impressao(chave)
        Assert.StartsWith("Nota 1 impressa: http://", resposta)
        Dim texto = New Net.WebClient().DownloadString(resposta.Substring(resposta.IndexOf("http")))
        Assert.Contains("Tomador Teste", texto)
        Assert.Contains("Consultoria", texto)
        Assert.Equal("Nota 1 cancelada", cliente.Wscancelanota(prestador & "|1|Erro de digitação"))
        SyncLock registro
            registro.Clear()
        End SyncLock
        Assert.Equal("", db.Imprimir(chave, "NFS"))
        Assert.StartsWith("Erro", Impressao(chave))
    End Sub

    ' A request the service can't read (no provider) comes back as a SOAP fault to the caller.
    <Fact>
    Public Sub UnreadableRequestIsAFault()
        Dim cliente As New SeldeLia.NFSServicesClient
        Assert.Throws(Of ServiceModel.FaultException)(Function() cliente.Wsinserirnota("|77|Tomador|1,00"))
    End Sub

End Class
