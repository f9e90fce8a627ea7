Partial Class FrmCadastro_Iptu
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

#Region "Declaracoes e Propriedades"
#End Region

End Class
