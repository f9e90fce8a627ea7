''' <summary>
''' Menu routines of the water connection register and the property import, whose screens use the
''' general registers' search forms (FrmPesquisaContribuinte, FrmPesquisaLogradouro, FrmContribuinte,
''' FrmCadastros); the rest are in MdiPrincipal.AguaLeituras.vb.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' The water connection register (FrmMenu's quick access and Água > Cadastro de Ligação).
    ''' </summary>
    Public Sub CadLig_Agua()
        Abrir(FrmCadlig_Agua)
    End Sub

    Public Sub AguaImportaImoveis()
        Abrir(frmAguaImportaImoveis)
    End Sub

    Private Sub CadastroDeLigaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroDeLigaçãoToolStripMenuItem.Click
        CadLig_Agua()
    End Sub

End Class
