''' <summary>
''' Menu routines of the property register and the IPTU service orders; MdiPrincipal.IptuTabelasSinter.vb holds the rest; screens open through Abrir (MdiPrincipal.Inicio.vb).
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' The property register of one fiscal year (FrmMenu asks the year before calling).
    ''' </summary>
    Public Sub Cadastro_Iptu(ByVal exercicio As String)
        FrmCadastro_Iptu.TxtExercicio.Text = exercicio
        Abrir(FrmCadastro_Iptu)
    End Sub

    Public Sub IptuDuplicarCadastro()
        Abrir(FrmIptuDuplicarCadastro)
    End Sub

    Public Sub IptuOS()
        Abrir(FrmIptuOS)
    End Sub

    Public Sub ConsultaIptuOS()
        Abrir(FrmIptuOSConsulta)
    End Sub

    Public Sub EncerramentoIptuOS()
        Abrir(FrmIptuOSEncerramento)
    End Sub

    Private Sub CadastroImobiliárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroImobiliárioToolStripMenuItem.Click
        Dim exercicio As String = InputBox("Digite o Exercício", "Cadastro Imobiliário", CadSis.WkExercicio)
        If exercicio Like "####" Then Cadastro_Iptu(exercicio)
    End Sub

End Class
