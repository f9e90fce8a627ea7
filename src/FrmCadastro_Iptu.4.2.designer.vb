Partial Class FrmCadastro_Iptu
    Inherits System.Windows.Forms.Form

End Class
