' Stand-in for the Bematech MP-2032 printer, which the program drives through the maker's Windows
' DLL (module MP2032). There is no printer here: what would be printed is kept in a text file,
' one per port, in the folder named by MP2032_SAIDA (the temporary folder when unset), as
' mp2032-<port>.txt. Functions answer 1 on success and 0 on failure, as the DLL does.
Public Module MP2032

    Private modelo As Integer = -1
    Private arquivo As String = Nothing

    ''' <summary>The path the text sent to a port is kept in.</summary>
    Public Function Saida(ByVal porta As String) As String
        Dim pasta As String = Environment.GetEnvironmentVariable("MP2032_SAIDA")
        If String.IsNullOrEmpty(pasta) Then pasta = IO.Path.GetTempPath()
        Return IO.Path.Combine(pasta, "mp2032-" & porta.Trim().ToLowerInvariant() & ".txt")
    End Function

    Public Function ConfiguraModeloImpressora(ByVal modeloImpressora As Integer) As Integer
        If modeloImpressora < 0 Then Return 0
        modelo = modeloImpressora
        Return 1
    End Function

    Public Function IniciaPorta(ByVal porta As String) As Integer
        If modelo < 0 OrElse String.IsNullOrWhiteSpace(porta) Then Return 0
        arquivo = Saida(porta)
        Return 1
    End Function

    Public Function BematechTX(ByVal comando As String) As Integer
        If arquivo Is Nothing Then Return 0
        Try
            IO.File.AppendAllText(arquivo, comando)
            Return 1
        Catch ex As IO.IOException
            Return 0
        End Try
    End Function

    Public Function FechaPorta() As Integer
        If arquivo Is Nothing Then Return 0
        arquivo = Nothing
        Return 1
    End Function

End Module
