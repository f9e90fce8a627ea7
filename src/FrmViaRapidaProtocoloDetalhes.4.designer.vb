Partial Class FrmViaRapidaProtocoloDetalhes
    Inherits System.Windows.Forms.Form

End Class
