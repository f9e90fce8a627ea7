''' <summary>
''' Menu routines of part AGUA-1 whose screens wait on the general registers' search forms
''' (FrmPesquisaContribuinte, FrmPesquisaLogradouro, FrmContribuinte, FrmCadastros); the rest and
''' are in MdiPrincipal.Agua1.vb.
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
