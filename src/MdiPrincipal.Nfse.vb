''' <summary>
''' The main window's electronic service invoice menus (Nota Eletrônica / NFS-e): the routines its
''' handlers call and the handlers of the items that had none. Each opens its screen as a child of
''' the main window. The screens' data classes fill the forms' default instances, so those are the
''' ones shown.
''' </summary>
Partial Class MdiPrincipal

    Private Sub AbrirNfse(ByVal tela As Form)
        tela.MdiParent = Me
        tela.Show()
        tela.BringToFront()
    End Sub

    Sub Nota_RelNotasEmitidas()
        AbrirNfse(FrmRelNotasEmitidas)
    End Sub

    Sub Nota_RelEscrituracoes()
        AbrirNfse(frmRelEscrituracaoFiscal)
    End Sub

    Sub Nota_RelDeclaracao()
        AbrirNfse(FrmRelDeclaracaoServicos)
    End Sub

    Sub NotaEletronica_Termo()
        AbrirNfse(FrmNotaEletronica_Termo)
    End Sub

    Sub nota_eletronica_termo()
        AbrirNfse(FrmNotaEletronica_Termo)
    End Sub

    Sub EscrituracaoNota()
        AbrirNfse(Frm_NotaEletronica_Escrituracao)
    End Sub

    Sub NotaEletronicaConsBoleto()
        AbrirNfse(FrmNotaEletronica_ConsBoleto)
    End Sub

    Sub NotaEletronica_SoliFechamento()
        AbrirNfse(FrmNotaEletronica_SoliFechamento)
    End Sub

    Sub NotaEletronica_Declaracao()
        AbrirNfse(FrmNotaEletronica_Declaracao)
    End Sub

    Sub NotaEletronica_PagamentoBoletos()
        AbrirNfse(FrmNotaEletronica_PagamentoBoletos)
    End Sub

    Sub NotaEletronica_Fiscaliza()
        AbrirNfse(FrmNotaEletronica_Fiscaliza)
    End Sub

    Sub NFseAlteracaoNota()
        AbrirNfse(FrmNfseAlteracao)
    End Sub

    Sub NFseFiscaliza()
        AbrirNfse(FrmNfseFiscaliza)
    End Sub

    Sub EncerramentoMovimento()
        AbrirNfse(FrmEncerramentoMovimento)
    End Sub

    Sub FiscalNotasEmitidas()
        AbrirNfse(FrmFiscalNotasEmitidas)
    End Sub

    Sub NotaFiscalDeclaracao()
        AbrirNfse(FrmNotaFiscalDeclaracao)
    End Sub

    Sub NotaFiscalEscrituracao()
        AbrirNfse(FrmNotaFiscalEscrituracao)
    End Sub

    Sub NfseBoletos()
        AbrirNfse(FrmNfseBoletos)
    End Sub

    Sub NFseMovimento()
        AbrirNfse(FrmNfseMovimento)
    End Sub

    Sub ConfiguracaoADN()
        AbrirNfse(FrmConfigADN)
    End Sub

    Private Sub GeraçãoDeSenhaParaInternetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoDeSenhaParaInternetToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_Senha_Prestador)
    End Sub

    Private Sub ConfiguraçõesDoServidorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesDoServidorToolStripMenuItem.Click
        AbrirNfse(FrmConfiguracaoWeb)
    End Sub

    Private Sub IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_Incorporacao)
    End Sub

    Private Sub ListaDeBloqueioAcessoWEBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListaDeBloqueioAcessoWEBToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_Bloqueados)
    End Sub

    Private Sub FechamentoMensalGeraçãoDeBoletoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechamentoMensalGeraçãoDeBoletoToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_FaturaMensal)
    End Sub

    Private Sub ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_ExclusaoFaturamento)
    End Sub

    Private Sub NotificaçãoDeCadastramentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificaçãoDeCadastramentoToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_Notificacao)
    End Sub

    Private Sub InclusãoManualNúmeroNotaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InclusãoManualNúmeroNotaToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_NumeroNota)
    End Sub

    Private Sub MovimentaçõesEscrituraçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçõesEscrituraçãoToolStripMenuItem.Click
        AbrirNfse(FrmNotaEletronica_Escrituracao)
    End Sub

End Class
