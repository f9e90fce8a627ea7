''' <summary>
''' Menu routines of the data conversion. Each opens its screen as an MDI child; the
''' menu handler asks for the release password before Conversao.
''' </summary>
Partial Class MdiPrincipal

    Public Sub Conversao()
        Abrir(FrmConversao)
    End Sub

    Public Sub ConversaoNota()
        Abrir(FrmConversaoNota)
    End Sub

End Class
