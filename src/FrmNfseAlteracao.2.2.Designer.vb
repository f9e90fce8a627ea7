Partial Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

End Class
