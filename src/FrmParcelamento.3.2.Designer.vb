Partial Class FrmParcelamento
    Inherits System.Windows.Forms.Form

End Class
