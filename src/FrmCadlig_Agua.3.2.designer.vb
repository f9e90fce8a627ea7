Partial Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form

End Class
