Partial Class FrmCadastro_Fiscal
    Inherits System.Windows.Forms.Form

End Class
