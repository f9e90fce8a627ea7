''' <summary>
''' Menu routines of the data conversion (part CONV). Each opens its screen as an MDI child; the
''' menu handler asks for the release password before Conversao.
''' </summary>
Partial Class MdiPrincipal

    Public Sub Conversao()
        FrmConversao.MdiParent = Me
        FrmConversao.Show()
        FrmConversao.BringToFront()
    End Sub

    Public Sub ConversaoNota()
        FrmConversaoNota.MdiParent = Me
        FrmConversaoNota.Show()
        FrmConversaoNota.BringToFront()
    End Sub

End Class
