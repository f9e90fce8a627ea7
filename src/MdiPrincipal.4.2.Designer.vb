Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

End Class
