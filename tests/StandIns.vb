''' <summary>
''' Starts a stand-in server of stubs/ (a net10.0 program, built first if need be) on 127.0.0.1, on
''' the port given or, with none (0), on a free one, with the arguments given after the port, and
''' waits until it listens.
''' </summary>
Friend Module StandIns

    ''' <summary>
    ''' For the job about to open the slip printer (FrmEmissaoBoleto, a dialog): once it is open, the collection
    ''' type of id tipo is chosen, the message typed when one is given, the carnê printed and the dialog closed.
    ''' </summary>
    Friend Sub NoImpressorDeBoletos(tipo As Integer, Optional mensagem As String = Nothing)
        Dim relogio As New Timer With {.Interval = 300}
        AddHandler relogio.Tick, Sub()
                                     relogio.Stop()
                                     Dim b = Global.Arrecadacao.My.MyProject.Forms.FrmEmissaoBoleto
                                     b.CmbArrecadacao.SelectedIndex = b.CmbArrecadacao.Items.Cast(Of DataRowView).ToList().FindIndex(Function(x) CInt(x("id")) = tipo)
                                     If mensagem IsNot Nothing Then b.TxtMensagem.Text = mensagem
                                     b.BtCarne.PerformClick()
                                     b.Close()
                                 End Sub
        relogio.Start()
    End Sub

    ''' <summary>Leaving a box, as the user does with Tab: its LostFocus handler runs.</summary>
    Friend Sub Sair(caixa As Control)
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(caixa, {EventArgs.Empty})
    End Sub

    Friend Function NoAr(projeto As String, ByRef porta As Integer, Optional argumentos As String = "") As Process
        If porta = 0 Then
            Dim livre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            livre.Start()
            porta = CType(livre.LocalEndpoint, Net.IPEndPoint).Port
            livre.Stop()
        End If
        Dim raiz = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.Directory.Exists(IO.Path.Combine(raiz.FullName, "stubs", projeto))
            raiz = raiz.Parent
        End While
        Dim pasta = IO.Path.Combine(raiz.FullName, "stubs", projeto)
        Dim dll = IO.Path.Combine(pasta, "bin", "Debug", "net10.0", projeto & ".dll")
        If Not IO.File.Exists(dll) Then Process.Start("dotnet", "build """ & pasta & """ -nologo -v q").WaitForExit()
        Dim servidor = Process.Start(New ProcessStartInfo("dotnet", """" & dll & """ " & porta & " " & argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        servidor.BeginOutputReadLine()
        For i = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", porta)
                    Exit For
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Return servidor
    End Function

End Module
